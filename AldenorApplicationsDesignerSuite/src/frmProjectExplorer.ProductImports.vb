Imports Aldenor.Applications.VisioPlugin
Imports Aldenor.Updates

Imports Aldenor.Data
Imports Aldenor.Data.Classes
Imports Aldenor.Math
Imports Aldenor.Libraries.Engineering
Imports Aldenor.Data.ProjectObjects
Imports Aldenor.Applications.TrimTab
Imports Aldenor.Data.ProjectGroups
Imports Aldenor.Libraries.Articles
Imports Aldenor.Updates.Common
Imports Aldenor.Updates.Services
Imports C1.C1Zip


Partial Public Class frmProjectExplorer
    Inherits System.Windows.Forms.Form
    Implements IProjectExplorerForm




#Region " Windows Form Designer generated code "

#End Region


End Class
