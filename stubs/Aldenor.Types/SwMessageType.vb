' Stands in for the maker's Aldenor.Types.SwMessageType: how serious a logged message is.
Namespace Aldenor.Types

    Public Enum SwMessageType
        Information = 0
        Warning = 1
        [Error] = 2
    End Enum

End Namespace
