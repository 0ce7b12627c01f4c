Namespace Cylaza.Sysatro.CAS.Core
    Public Class BillingBLL
    End Class
End Namespace
