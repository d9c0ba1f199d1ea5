#Region " Imports "
Imports Aldenor.Applications.DesignerSuite.IDrawingType
Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite.modMain
Imports Aldenor.Applications.DesignerSuite.drawing
Imports Aldenor.Applications.DesignerSuite.ItemData
Imports Aldenor.Applications.DesignerSuite.modPreviewer
Imports Aldenor.Applications.DesignerSuite.goObjects_DS
Imports vb = Microsoft.VisualBasic
#End Region

Partial Public Class frmProjectExplorer
	Inherits System.Windows.Forms.Form
	Implements IProjectExplorerForm


	' Menubar
End Class
