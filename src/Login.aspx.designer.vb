' Controls of the sign-in stand-in (Login.aspx).
Partial Public Class Login
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents txtUserCode As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtHoCode As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents btnSignIn As Global.System.Web.UI.WebControls.Button
End Class
