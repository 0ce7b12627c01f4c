Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' Rights of a user on one form; each flag is False unless loaded.
    ''' </summary>
    Public Class UserRightsDto
        Public Property Add As Boolean
        Public Property Edit As Boolean
        Public Property Delete As Boolean
    End Class
End Namespace
