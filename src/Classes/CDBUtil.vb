Namespace POSMySQL.POSControl
    Public Class CDBUtil
        'Opens the database that web.config's connection string POSMySQL names
        Public Function EstablishConnection() As MySqlConnection
            ' The connection comes back open and belongs to the caller, who must close it; List
            ' and Execute only run commands on a connection they are given and never open or close
            ' one.
            Dim objCnn As New MySqlConnection(ConfigurationManager.ConnectionStrings("POSMySQL").ConnectionString)
            objCnn.Open()
            Return objCnn
        End Function

        'Rows that the SQL selects; values are bound to @p0, @p1, ... in their order
        Public Function List(ByVal strSQL As String, ByVal objCnn As MySqlConnection, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            Using adapter As New MySqlDataAdapter(NewCommand(strSQL, objCnn, values))
                adapter.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' Returns the count of rows the statement changed, so 0 means its WHERE clause matched
        ''' nothing.
        ''' </summary>
        Public Function Execute(ByVal strSQL As String, ByVal objCnn As MySqlConnection, ByVal ParamArray values() As Object) As Integer
            Return NewCommand(strSQL, objCnn, values).ExecuteNonQuery()
        End Function

        Private Function NewCommand(ByVal strSQL As String, ByVal objCnn As MySqlConnection, ByVal values() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(strSQL, objCnn)
            ' Parameter names follow position: values (5, 1) bind @p0 = 5 and @p1 = 1, and the SQL
            ' may use a name more than once; with no values the loop is skipped and no parameters
            ' are added.
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd
        End Function
    End Class
End Namespace
