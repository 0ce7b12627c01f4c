Namespace Cylaza.Sysatro.CAS.Core
    Public Class MenuBLL
    End Class
End Namespace
