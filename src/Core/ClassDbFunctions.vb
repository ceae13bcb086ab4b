Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Database access for the business classes: every statement runs on a new connection to the
    ''' database that the connection string "Vitals" in Web.config names, with its values as parameters.
    ''' </summary>
    Public Class ClassDbFunctions

        ''' <summary>
        ''' Creates the command on a new connection built from the "Vitals" connection string and
        ''' opens that connection before returning. The caller then owns both the command and its
        ''' connection and must dispose of both, as the three public methods do in their Using
        ''' blocks.
        ''' </summary>
        Private Function OpenCommand(ByVal sql As String, ByVal parameters() As NpgsqlParameter) As NpgsqlCommand
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Vitals").ConnectionString)
            Dim cmd As New NpgsqlCommand(sql, con)
            For Each param As NpgsqlParameter In parameters
                ' A parameter left as Nothing is sent as DBNull.Value, so the statement receives
                ' SQL NULL.
                If param.Value Is Nothing Then param.Value = DBNull.Value
                cmd.Parameters.Add(param)
            Next
            con.Open()
            Return cmd
        End Function

        Public Function GetDataTable(ByVal sql As String, ByVal ParamArray parameters() As NpgsqlParameter) As DataTable
            Dim dt As New DataTable
            ' Disposing the connection in the same Using closes it even when Fill throws. Because
            ' the connection is already open, the adapter does not close it itself.
            Using cmd As NpgsqlCommand = OpenCommand(sql, parameters), con As NpgsqlConnection = cmd.Connection
                Using adapter As New NpgsqlDataAdapter(cmd)
                    adapter.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

        Public Function ExecuteNonQuery(ByVal sql As String, ByVal ParamArray parameters() As NpgsqlParameter) As Integer
            Using cmd As NpgsqlCommand = OpenCommand(sql, parameters), con As NpgsqlConnection = cmd.Connection
                ' Returns the affected-row count; SaveNSVitalSigns compares it with 1.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar(ByVal sql As String, ByVal ParamArray parameters() As NpgsqlParameter) As Object
            Using cmd As NpgsqlCommand = OpenCommand(sql, parameters), con As NpgsqlConnection = cmd.Connection
                ' ExecuteScalar gives the first column of the first row, or Nothing when no row
                ' matches.
                Return cmd.ExecuteScalar()
            End Using
        End Function

    End Class
End Namespace
