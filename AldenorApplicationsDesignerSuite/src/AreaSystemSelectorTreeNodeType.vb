' Tags tree nodes by kind: area, Visio or Excel system and subsystem, or part.
Imports System.Windows.Forms

Public Enum AreaSystemSelectorTreeNodeType
  None
  Area
  VisioSystem
  VisioSubSystem
  ExcelSystem
  ExcelSubSystem
  VsdPart
End Enum
