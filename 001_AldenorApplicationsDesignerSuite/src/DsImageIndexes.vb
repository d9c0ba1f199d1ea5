''' <summary>
''' Tags of the main toolbar buttons that only work while a project is open.
''' </summary>
Public Enum DsImageIndexes
    NewFolder = 20
    ProjectSetup = 21
    Find = 22
End Enum
