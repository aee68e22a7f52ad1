' Option kinds; EnumSQLSource starts at 1, so its default value zero matches neither member.
Option Explicit On 

Public Enum IISLocationType

    Local = 0
    Remote = 1

End Enum

Public Enum ItemType

    File = 0
    Directory = 1

End Enum

Public Enum ActionType
    IISStop = 0
    IISStart = 1
    IISRestart = 2
    CommandLine = 3
    RemoteCommandLine = 4
    SQL = 5
End Enum

Public Enum EnumSQLSource
    File = 1
    Text = 2
End Enum
