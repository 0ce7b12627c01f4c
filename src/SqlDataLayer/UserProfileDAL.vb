Imports Cylaza.Sysatro.CAS.Domain

Namespace Cylaza.Sysatro.CAS.SqlDataLayer
    Public Class UserProfileDAL
        ''' <summary>
        ''' Reads the add, edit and delete flags of one user on one form of one module in one
        ''' hospital. With no matching row every flag stays False, and with several rows only the
        ''' first counts. CBool on a DBNull column throws InvalidCastException.
        ''' </summary>
        Public Function GetUserRightsByUniqueid(ByVal userCode As String, ByVal moduleCode As String, ByVal formCode As String, ByVal hoCode As String) As UserRightsDto
            Dim rights As New UserRightsDto()
            Dim dt As DataTable = SqlHelper.GetTable("SELECT UR_ADD, UR_EDIT, UR_DELETE FROM user_rights WHERE USER_CODE = ? AND MODULE_CODE = ? AND FORM_CODE = ? AND HO_CODE = ?", userCode, moduleCode, formCode, hoCode)
            If dt.Rows.Count > 0 Then
                rights.Add = CBool(dt.Rows(0).Item("UR_ADD"))
                rights.Edit = CBool(dt.Rows(0).Item("UR_EDIT"))
                rights.Delete = CBool(dt.Rows(0).Item("UR_DELETE"))
            End If
            Return rights
        End Function
    End Class
End Namespace
