Imports System.IO

Namespace Global.briretor.Common.Data

    ''' <summary>
    ''' The named connections of connections.ini beside the program, one "name=connection string" a
    ''' line; lines that start with # are comments.
    ''' </summary>
    Public Class ConnectionManager

        Public Const SETTINGS_FILE As String = "connections.ini"

        Private mobjConnections As New Dictionary(Of String, ConnectionString)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            Dim strPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, SETTINGS_FILE)
            Dim intSplit As Integer

            If Not File.Exists(strPath) Then Exit Sub

            For Each strLine As String In File.ReadAllLines(strPath)
                intSplit = strLine.IndexOf("="c)
                If Not strLine.TrimStart.StartsWith("#") AndAlso intSplit > 0 Then
                    mobjConnections(strLine.Substring(0, intSplit).Trim) = New ConnectionString(strLine.Substring(intSplit + 1).Trim)
                End If
            Next
        End Sub

        Public ReadOnly Property ConnectionNames() As ICollection(Of String)
            Get
                Return mobjConnections.Keys
            End Get
        End Property

        Public Function GetConnection(ByVal Name As String) As ConnectionString
            If Not mobjConnections.ContainsKey(Name) Then
                Throw New Exception("There is no connection named '" & Name & "' in " & SETTINGS_FILE & ".")
            End If

            Return mobjConnections(Name)
        End Function

    End Class

    Public Class ConnectionString

        Private mstrConnectionString As String

        Public Sub New(ByVal Value As String)
            mstrConnectionString = Value
        End Sub

        Public Overrides Function ToString() As String
            Return mstrConnectionString
        End Function

    End Class

End Namespace
