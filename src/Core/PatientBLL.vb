Namespace Cylaza.Sysatro.CAS.Core
    Public Class PatientBLL
        'Patient numbers are stored as 10 characters, with leading zeros.
        Public Function PatientNumberConvert(ByVal patNo As String) As String
            Return patNo.Trim().PadLeft(10, "0"c)
        End Function
    End Class
End Namespace
