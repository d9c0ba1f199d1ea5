' Tags tree nodes as folders, Visio files, pages or parts, with Unknown first.
Imports System.Windows.Forms

Public Enum VsdSelectorTreeNodeType
  Unknown
  Folder
  VisioFile
  VisioPage
  VsdPart
End Enum
