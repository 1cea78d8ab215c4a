Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Runs parameterised SQL against the EMR's PostgreSQL database (connection string "EMR" in Web.config).</summary>
    Friend Module DataAccess
        Private Function NewCommand(sql As String, values As Object()) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, New NpgsqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString))
            For i As Integer = 0 To values.Length - 1
                ' A Nothing argument is replaced by DBNull.Value, so it is sent as SQL NULL.
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            cmd.Connection.Open()
            Return cmd
        End Function

        Public Function GetTable(sql As String, ParamArray values As Object()) As DataTable
            Dim dt As New DataTable
            ' The connection is declared in the same Using block, so the connection NewCommand
            ' opened is disposed together with the command.
            Using cmd As NpgsqlCommand = NewCommand(sql, values), conn As NpgsqlConnection = cmd.Connection
                ' DataTable.Load reads the reader to its end before the connection is closed.
                dt.Load(cmd.ExecuteReader())
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' Returns the affected row count, which the callers compare with 1.
        ''' </summary>
        Public Function Execute(sql As String, ParamArray values As Object()) As Integer
            Using cmd As NpgsqlCommand = NewCommand(sql, values), conn As NpgsqlConnection = cmd.Connection
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Module
End Namespace
