' Stand-in for the sign-in of the rest of the records system: no password; it puts the user
' and the hospital in the session, as that sign-in does, and opens the room booking form.
Partial Class Login
    Inherits System.Web.UI.Page

    Protected Sub btnSignIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSignIn.Click
        Session.Item("UserCode") = txtUserCode.Text.Trim
        Session.Item("HoCode") = txtHoCode.Text.Trim
        Response.Redirect("IP/RoomBooking.aspx")
    End Sub
End Class
