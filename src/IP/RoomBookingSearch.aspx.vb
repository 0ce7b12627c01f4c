Imports Cylaza.Sysatro.CAS.Core

Partial Class IP_RoomBookingSearch
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every load, postbacks included, listing the bookings of the hospital that
        ' sign-in put in the session.
        gvRoomBooking.DataSource = New IPAdmissionBLL().GetRoomBookingList(CType(Session.Item("HoCode"), String))
        gvRoomBooking.DataBind()
    End Sub
End Class
