<%@ Page Language="VB" AutoEventWireup="false" Inherits="IP_RoomBooking" CodeBehind="RoomBooking.aspx.vb" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta name="viewport" content="width=device-width, initial-scale=1.0, maximum-scale=1.0, user-scalable=0" />
    <title>IP - Easy to Use Web EMR for your clinical requirements.</title>

    <link rel="shortcut icon" href="../Img/favicon.ico"  />
    <link href="../css/FDStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
   
        <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" />

    <link href="../CSS/LaundryStyle.css" rel="stylesheet" type="text/css" />
       
    <link href="../CSS/jquery.datetimepicker.css" rel="stylesheet" type="text/css" />

    <script language="javascript" src="../Script/jquery-1.7.1.js" type="text/javascript"></script>
    <script type="text/javascript" src="../Script/userManagement.js"></script>
    <script language="javascript" src="../Script/EMRCommon.js" type="text/javascript"></script>

    <script type="text/javascript" src="../Script/jquery.watermarkinput.js"></script>
    <script type="text/javascript" language="javascript" src="../Script/RoomBook.js"></script>

    <script src="../Script/jquery.datetimepicker.js" type="text/javascript"></script>

    <style type="text/css">
        #add-order select
        {
            width: 200px;
        }
        #add-order label, input
        {
            display: block;
        }
    </style>
</head>
<body>
    <form id="form1" runat="server">
    <div>
        <asp:ScriptManager ID="ScriptManager1" runat="server">
        </asp:ScriptManager>

            <asp:UpdateProgress ID="UpdateProgess1" runat="server">
                <ProgressTemplate>
                    <div class="divLoadStatus">
                        Processing.. Please Wait...</div>
                </ProgressTemplate>
            </asp:UpdateProgress>

        <asp:UpdatePanel ID="UpdatePanelRoomBooking" runat="server" UpdateMode="Conditional">
            
            <ContentTemplate>
               
                <table cellspacing="0" cellpadding="1" border="0">
                            
                            <tr >
                                <td  >Res.No
                                </td>
                                <td >
                                    <asp:Label ID="txtDate" runat="server" Text="Label"></asp:Label>
                                </td>
                                <td>
                                    Pat.No 
                                </td>
                                <td >
                                    <asp:TextBox ID="txtPatientNo" runat="server" 
                                        class="AppSearchText Mandatory" style="width:230px;" 
                                        MaxLength="10" AutoComplete="off" ></asp:TextBox>
                                    <asp:HiddenField ID="hdPatNo" runat="server" />
                                    <asp:Button ID="btnPatName" runat="server"  Text="Button" style="display:none;"/>
                                    <input type="hidden" id="hdSlno" runat="server" />
                                    <input type="hidden" id="hdSaveMode" runat="server" />
                                    <input type="hidden" id="hidPTDDATE" runat="server" />
                                    <input type="hidden" id="hidPTTime" runat="server" />
                                </td>
                                <td>
                                 Patient Name
                                </td>
                                <td>
                                      <asp:TextBox ID="txtName" runat="server" 
                                          class="AppSearchText Mandatory" style="width:231px;" AutoComplete="off" 
                                          ReadOnly="true"></asp:TextBox>
                                </td>
                            </tr>
                           <tr >
                                <td >Room Type
                                </td>
                                <td  >
                                    <asp:TextBox ID="txtRoomType" runat="server" 
                                        class="AppSearchText Mandatory" style="width:230px;" 
                                        AutoComplete="off"></asp:TextBox>
                                    <asp:HiddenField ID="HdRoomtypeCode" runat="server" />
                                </td>
                                <td>
                                    Doctor
                                </td>
                                <td>
                                    <asp:DropDownList ID="ddlDoctor" runat="server" 
                                         class="AppSearchText Mandatory" style="width:240px;"></asp:DropDownList>
                                   
                                </td>
                                <td >
                                    Reason
                                </td>
                                <td >
                                     <asp:DropDownList ID="ddlReason" runat="server" 
                                         style="width:240px;"></asp:DropDownList>
                                </td>
                                <td>
                                    Res. Date
                                </td>
                                <td>
                                        <asp:TextBox ID="txtResDate" runat="server" 
                                        style="width:230px;" CssClass="Mandatory"></asp:TextBox>
                                </td>
                                <td colspan="3">
                                    <label id="cancelLBL" runat="server"  style=" display:none;  color:Red">Cancelled!</label>
                                </td>
                            </tr>
                            
                             <tr>
                                <td colspan="7" width="100%">
                                     <table width="100%">
                                     <tr>
                                      <td>
                                </td>
                                <td><asp:Button ID="btSave" runat="server" class="NewButton" 
                                        type="button" UseSubmitBehavior="False" Text="Save [Alt+S]" AccessKey="s" 
                                        ToolTip="Save  [Alt+S]" 
                                        Style="height:30px;
                            width: 100px;"/>
                                 </td>
                                <td>
                                    
                            <asp:Button ID="btnSearch" runat="server" 
                                class="NewButton" type="button" Text="Search[Alt+R]" AccessKey="R" 
                                ToolTip="Search" Style="height:30px;
                            width: 100px;" />
                                </td>
                                 <td>
                                       <asp:Button ID="btnClear" runat="server" 
                                           class="NewButton" type="button" Text="Clear [Alt+C]" ToolTip="Clear" 
                                           AccessKey="C" Style="width: 100px;height:30px;" />
                                 </td>
                                 <td>
                            <asp:Button ID="btnDelete" runat="server" 
                                class="NewButton" type="button" Text="Delete [Alt+L]" AccessKey="L" 
                                ToolTip="Cancel" Style="height:30px;
                            width: 100px;" />
                                 </td>
                                 <td>
                                      <asp:Button ID="btnClose" runat="server" class="NewButton" 
                                          type="button" Text="Close [Alt+O]" AccessKey="O" ToolTip="Close" 
                                          Style=" width: 100px;height:30px;" />
                        <input type="button" id="btnadvsav" runat="server" style="display: none;" value="button" />
                                 </td>
                              
                                </tr>
                                </table>
                                </td>
                    </tr>
                        </table>
            
            </ContentTemplate>
           
        </asp:UpdatePanel>

    </div>
    </form>
</body>
</html>
