Namespace Global.briretor.Common.Enums

    Public Enum EnumLoggingMode
        Normal = 0
        DiagnosticLogging = 1
    End Enum

End Namespace

Namespace Global.briretor.Common

    ''' <summary>
    ''' Settings that hold for the whole program while it runs.
    ''' </summary>
    Public Class AppControl

        Private Shared mobjInstance As New AppControl

        Private menmLoggingMode As Enums.EnumLoggingMode = Enums.EnumLoggingMode.Normal

        Public Shared ReadOnly Property Instance() As AppControl
            Get
                Return mobjInstance
            End Get
        End Property

        Public Property LoggingMode() As Enums.EnumLoggingMode
            Get
                Return menmLoggingMode
            End Get
            Set(ByVal Value As Enums.EnumLoggingMode)
                menmLoggingMode = Value
            End Set
        End Property

    End Class

End Namespace
