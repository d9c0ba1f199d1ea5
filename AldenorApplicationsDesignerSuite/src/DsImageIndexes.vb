''' <summary>
''' Tags of the main toolbar buttons that only work while a project is open: Show Preview, Show All
''' Files and Start Reporting Engine.
''' </summary>
Public Enum DsImageIndexes
    NewFolder = frmProjectExplorer.ToolbarButtonTags.ShowPreview
    ProjectSetup = frmProjectExplorer.ToolbarButtonTags.ShowAllFiles
    Find = frmProjectExplorer.ToolbarButtonTags.ReportingEngine
End Enum
