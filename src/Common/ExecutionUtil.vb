Namespace Global.briretor.Common.Util

    Public Class ExecutionUtil

        ''' <summary>
        ''' Starts the command line with Visual Basic's Shell, waiting for it to end when asked.
        ''' </summary>
        Public Sub ExecuteShell(ByVal Command As String, ByVal WaitForComplete As Boolean, ByVal ShowWindow As Boolean)
            Shell(Command, If(ShowWindow, AppWinStyle.NormalFocus, AppWinStyle.Hide), WaitForComplete)
        End Sub

    End Class

End Namespace
