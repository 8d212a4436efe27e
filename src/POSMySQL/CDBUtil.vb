Namespace POSMySQL.POSControl
    Public Class CDBUtil

        Public Function EstablishConnection() As MySqlConnection
            ' Reads the "POSMySQL" connection string from configuration; the caller owns the
            ' opened connection and must close it.
            Dim objCnn As New MySqlConnection(ConfigurationManager.ConnectionStrings("POSMySQL").ConnectionString)
            objCnn.Open()
            Return objCnn
        End Function

        ' Values are bound in order to @p0, @p1, ...
        Private Function CreateCommand(ByVal SQL As String, ByVal objCnn As MySqlConnection, ByVal Values() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(SQL, objCnn)
            For i As Integer = 0 To Values.Length - 1
                ' The name comes from the index, so the third value becomes @p2. A query may use
                ' one placeholder twice, as GetCategoryList does with @p0.
                cmd.Parameters.AddWithValue("@p" & i, Values(i))
            Next
            Return cmd
        End Function

        Public Function List(ByVal SQL As String, ByVal objCnn As MySqlConnection, ByVal ParamArray Values() As Object) As DataTable
            Dim dt As New DataTable
            ' The adapter runs the command on the caller's connection, and the Using disposes only
            ' the adapter.
            Using da As New MySqlDataAdapter(CreateCommand(SQL, objCnn, Values))
                da.Fill(dt)
            End Using
            Return dt
        End Function

        Public Function sqlExecute(ByVal SQL As String, ByVal objCnn As MySqlConnection, ByVal ParamArray Values() As Object) As Integer
            ' Returns the affected row count, for example 0 when UpdateCategory names a category
            ' from another section.
            Return CreateCommand(SQL, objCnn, Values).ExecuteNonQuery()
        End Function
    End Class
End Namespace
