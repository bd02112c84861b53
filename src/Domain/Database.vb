Imports System.Configuration
Imports System.Data
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Runs SQL against the database of the connection string "CAS" in web.config. Values go in as parameters
    ''' @p0, @p1, ... in the order given; Nothing goes in as NULL.
    ''' </summary>
    Friend Module Database

        Function Connect() As NpgsqlConnection
            Dim conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            conn.Open()
            Return conn
        End Function

        Function Command(ByVal conn As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal sql As String, ByVal ParamArray values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, conn, tx)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim table As New DataTable()
            Using conn As NpgsqlConnection = Connect(), adapter As New NpgsqlDataAdapter(Command(conn, Nothing, sql, values))
                adapter.Fill(table)
            End Using
            Return table
        End Function

    End Module

End Namespace
