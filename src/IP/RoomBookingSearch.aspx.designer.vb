Partial Public Class IP_RoomBookingSearch
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents gvRoomBooking As Global.System.Web.UI.WebControls.GridView
End Class
