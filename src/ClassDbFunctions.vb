''' <summary>
''' The site's database connection (connection string "Insurance" in web.config) and the
''' parameterised query helpers that the BLL classes share. Values are passed as @p0, @p1, ...
''' in the order given.
''' </summary>
Public Class ClassDbFunctions

    Private Function OpenCommand(ByVal sql As String, ByVal values() As Object) As NpgsqlCommand
        Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Insurance").ConnectionString)
        Dim cmd As New NpgsqlCommand(sql, con)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
        Next
        con.Open()
        Return cmd
    End Function

    Public Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using cmd As NpgsqlCommand = OpenCommand(sql, values), con As NpgsqlConnection = cmd.Connection, da As New NpgsqlDataAdapter(cmd)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Public Function GetValue(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using cmd As NpgsqlCommand = OpenCommand(sql, values), con As NpgsqlConnection = cmd.Connection
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Using cmd As NpgsqlCommand = OpenCommand(sql, values), con As NpgsqlConnection = cmd.Connection
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

End Class
