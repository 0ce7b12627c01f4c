<%-- Stand-in for the sign-in of the rest of the records system: no password; it puts the user and the hospital in the session. --%>
<%@ Page Language="VB" AutoEventWireup="false" Inherits="Login" CodeBehind="Login.aspx.vb" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Sign in (stand-in)</title>
</head>
<body>
    <form id="form1" runat="server">
        User <asp:TextBox ID="txtUserCode" runat="server"></asp:TextBox>
        Hospital <asp:TextBox ID="txtHoCode" runat="server"></asp:TextBox>
        <asp:Button ID="btnSignIn" runat="server" Text="Sign in" />
    </form>
</body>
</html>
