''' <summary>
''' Tags tree nodes as areas or as Visio or Excel systems and subsystems.
''' </summary>
Public Enum SiteManagerTreeNodeType
  None
  Area
  VisioSystem
  VisioSubSystem
  ExcelSystem
  ExcelSubSystem
End Enum
