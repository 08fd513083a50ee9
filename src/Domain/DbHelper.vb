Namespace Cylaza.Sysatro.CAS.Domain
    ' Runs parameterised SQL on the hospital database named "CASConnection" in web.config.
    Friend Class DbHelper

        ''' <summary>
        ''' Each call opens its own connection from the "CASConnection" string. Npgsql's pooling
        ''' reuses the physical connections.
        ''' </summary>
        Private Shared Function Open() As NpgsqlConnection
            Dim connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CASConnection").ConnectionString)
            connection.Open()
            Return connection
        End Function

        Private Shared Function Prepare(ByVal connection As NpgsqlConnection, ByVal sql As String, ByVal values() As Object) As NpgsqlCommand
            Dim command As New NpgsqlCommand(sql, connection)
            ' With no values the loop runs zero times (0 To -1), and the SQL must then hold no
            ' parameters.
            For i As Integer = 0 To values.Length - 1
                ' The name "p" & i must match the @p0, @p1 placeholders in the SQL, in the same
                ' order.
                command.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return command
        End Function

        ' Parameters are named @p0, @p1, … in the order of values.
        Public Shared Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim table As New DataTable
            ' Load reads the whole result before the Using block disposes the reader, command and
            ' connection.
            Using connection As NpgsqlConnection = Open(), command As NpgsqlCommand = Prepare(connection, sql, values), reader As NpgsqlDataReader = command.ExecuteReader()
                table.Load(reader)
            End Using
            Return table
        End Function

        Public Shared Function GetValue(ByVal sql As String, ByVal ParamArray values() As Object) As Object
            Using connection As NpgsqlConnection = Open(), command As NpgsqlCommand = Prepare(connection, sql, values)
                ' ExecuteScalar returns the first column of the first row, or Nothing when there
                ' are no rows.
                Return command.ExecuteScalar()
            End Using
        End Function

        Public Shared Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using connection As NpgsqlConnection = Open(), command As NpgsqlCommand = Prepare(connection, sql, values)
                ' Returns the number of rows affected, for example 0 when no PUN_SLNO matches.
                Return command.ExecuteNonQuery()
            End Using
        End Function
    End Class
End Namespace
