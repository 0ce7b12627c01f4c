Namespace Cylaza.Sysatro.CAS.SqlDataLayer
    'Runs SQL against the database named by the EMR connection string; each ? takes the next value.
    Public Class SqlHelper
        ''' <summary>
        ''' Fill opens and closes the connection itself. Each call opens its own connection from the
        ''' EMR setting, so separate calls share no transaction.
        ''' </summary>
        Public Shared Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable()
            Using con As New MySqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
                Using da As New MySqlDataAdapter(Command(con, sql, values))
                    da.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' Gives the number of rows affected; callers treat more than zero as success.
        ''' </summary>
        Public Shared Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using con As New MySqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
                con.Open()
                Return Command(con, sql, values).ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Parameters are unnamed and added in the order of values, so that order must follow the ?
        ''' markers in sql.
        ''' </summary>
        Private Shared Function Command(ByVal con As MySqlConnection, ByVal sql As String, ByVal values() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(sql, con)
            For Each value As Object In values
                cmd.Parameters.Add(New MySqlParameter() With {.Value = value})
            Next
            Return cmd
        End Function
    End Class
End Namespace
