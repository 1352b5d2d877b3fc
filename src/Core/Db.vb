Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Runs SQL against the "EMR" connection string; the values are passed as @p0, @p1, ...</summary>
    Friend Module Db
        ''' <summary>
        ''' Each call opens a fresh connection from the "EMR" connection string. The returned
        ''' command is the only handle on that connection, so the caller must dispose both.
        ''' </summary>
        Private Function Open(ByVal sql As String, ByVal values() As Object) As NpgsqlCommand
            Dim conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
            conn.Open()
            Dim cmd As New NpgsqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                ' The parameter name comes from the array position, so the first value binds @p0.
                ' Nothing is sent as DBNull.Value, which is SQL NULL.
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        Public Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            Using cmd As NpgsqlCommand = Open(sql, values), conn As NpgsqlConnection = cmd.Connection
                ' Load reads every row before the Using block closes the connection, so the table
                ' is still usable after it returns.
                dt.Load(cmd.ExecuteReader())
            End Using
            Return dt
        End Function

        Public Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using cmd As NpgsqlCommand = Open(sql, values), conn As NpgsqlConnection = cmd.Connection
                ' Returns the number of affected rows. The save methods in PatientBLL treat a
                ' count above 0 as success.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Module
End Namespace
