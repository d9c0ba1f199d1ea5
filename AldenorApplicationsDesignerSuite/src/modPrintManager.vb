' Holds shared print-manager types. An enum tags tree nodes as folders, Visio files or pages. A
' callback type receives a status form and returns a string. A structure holds one page's
' title-block text fields, keyed by the Visio page ID and the ID of the title block shape active
' on that page.
Imports System.Windows.Forms
Imports Aldenor.IO


Public Enum PrintManagerTreeNodeType
  Unknown
  Folder
  VisioFile
  VisioPage
End Enum

Public Delegate Function VisioFileStatusActionCallback( _
    ByVal frmStatus As frmVisioFileStatus _
) As String

Module modPrintManager
  Public Structure TitleBlockInfo
    Public intPageID As Int16  'Visio page ID
    Public intTBShapeID As Int32  'Unique Title Block ID identifies which title block is alive and active on a page
    Public PageName As String
    Public PageNum As String
    Public PageSystem As String
    Public TotalCount As String
    Public ProjectName As String
    Public ProjectNumber As String
    Public Architect As String
    Public Engineer As String
    Public Contractor As String
    Public Addr1 As String
    Public Addr2 As String
    Public DesBy As String
    Public SoftBy As String
    Public CheckBy As String
    Public Des As String
    Public Soft As String
    Public Check As String
  End Structure

End Module
