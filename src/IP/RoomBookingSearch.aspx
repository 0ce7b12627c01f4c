<%@ Page Language="VB" AutoEventWireup="false" Inherits="IP_RoomBookingSearch" CodeBehind="RoomBookingSearch.aspx.vb" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>IP - Room Booking Search</title>
</head>
<body>
    <form id="form1" runat="server">
    <div>
        <asp:GridView ID="gvRoomBooking" runat="server" AutoGenerateColumns="False" CellPadding="3">
            <Columns>
                <asp:HyperLinkField HeaderText="Res.No" DataTextField="BK_SLNO" DataNavigateUrlFields="BK_SLNO"
                    DataNavigateUrlFormatString="RoomBooking.aspx?Slno={0}" />
                <asp:BoundField HeaderText="Booked On" DataField="BKD_DATE" />
                <asp:BoundField HeaderText="Pat.No" DataField="PT_NO" />
                <asp:BoundField HeaderText="Patient Name" DataField="PTC_PTNAME" />
                <asp:BoundField HeaderText="Room Type" DataField="RTC_DESC" />
                <asp:BoundField HeaderText="Res. Date" DataField="BKD_BOOKING" />
                <asp:BoundField HeaderText="Status" DataField="BK_STATUS" />
            </Columns>
        </asp:GridView>
    </div>
    </form>
</body>
</html>
