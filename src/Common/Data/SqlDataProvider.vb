Imports System.Text.RegularExpressions
Imports Npgsql

Namespace Global.briretor.Common.Data

    ''' <summary>
    ''' Runs SQL scripts on a database server; here PostgreSQL, through Npgsql, stands in for SQL
    ''' Server.
    ''' </summary>
    Public Class SqlDataProvider

        Private mstrConnectionString As String

        Public Sub New(ByVal ConnectionString As String)
            mstrConnectionString = ConnectionString
        End Sub

        ''' <summary>
        ''' Runs the script batch by batch on one connection; a line that reads GO ends a batch.
        ''' </summary>
        Public Sub ExecuteSQLSMO(ByVal Script As String)
            Using objConnection As New NpgsqlConnection(mstrConnectionString)
                objConnection.Open()

                For Each strBatch As String In _splitBatches(Script)
                    Using objCommand As New NpgsqlCommand(strBatch, objConnection)
                        objCommand.ExecuteNonQuery()
                    End Using
                Next
            End Using
        End Sub

        Private Shared Function _splitBatches(ByVal Script As String) As List(Of String)
            Dim objBatches As New List(Of String)

            For Each strBatch As String In Regex.Split(Script, "^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                If strBatch.Trim.Length > 0 Then objBatches.Add(strBatch)
            Next

            Return objBatches
        End Function

    End Class

End Namespace
