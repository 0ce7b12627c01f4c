Namespace Cylaza.Sysatro.CAS.Core
    Public Class GenFunction
        'Runs the script in the browser after this request, full page load or partial postback.
        'onReady: the script waits until the document is ready; else it runs as soon as it arrives.
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal onReady As Boolean)
            If onReady Then script = "$(function () { " & script & " });"
            ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), script, True)
        End Sub

        Public Function GetDateString(ByVal value As DateTime, ByVal format As String) As String
            Return value.ToString(format, CultureInfo.InvariantCulture)
        End Function

        Public Sub ConvertToDate(ByVal text As String, ByRef value As DateTime, ByVal format As String)
            DateTime.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
        End Sub
    End Class
End Namespace
