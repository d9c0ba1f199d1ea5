' Connects Visio drawing events and menu commands to the project database and the design dialogs.
' Each Document_ method finds the project database in the folder of the Ds2 file, sets the
' application paths, and loads the folder type table from the Ds2 file. It then builds a ProjectDb
' and runs one operation on it. Any non-empty status string is shown in a message box and also
' returned. Document_OnLoad stores the Visio application in a shared field that
' CurrentVisioApplication returns. CallDs5 sends a dotted feature name to a dialog that acts on
' the first shape selected in the active window.
Imports Visio = Microsoft.Office.Interop.Visio
Imports Aldenor.DsClasses.DsClass
Imports Aldenor.DsClasses.ProjectDb
Imports Aldenor.Applications.DesignerSuite.DsProject
Imports Aldenor.Data
Imports Aldenor.IO.SwFile

<CLSCompliant(False)> Public Class DsForDrawings
  Implements IDsForDrawings

  ''' <summary>
  ''' Shared by all instances and set only by Document_OnLoad, so it holds the application from the
  ''' most recent load.
  ''' </summary>
  Private Shared mvisApplication As Visio.Application

  ''' <summary>
  ''' Returns Nothing until some Document_OnLoad call has run.
  ''' </summary>
  Public Shared Function CurrentVisioApplication() As Visio.Application
    Return mvisApplication
  End Function

  ''' <summary>
  ''' Scans the drawing into the project database and returns the scan's status string, where empty
  ''' means there is nothing to report.
  ''' </summary>
  Public Function Document_Scan(ByVal visDoc As Visio.Document, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal strPartsDbFileName As String) As String Implements IDsForDrawings.Document_Scan
    Dim dtScanBegin As DateTime
    dtScanBegin = Now()
    Dim strResult As String = String.Empty           ' Will hold the possible return status message
    Dim strProjectDbFileName, strProjectFolder As String
    Dim db As ProjectDb                         ' Project database object
    strProjectFolder = FileSpecPath(strDs2FileName, False)
    ' The database file name is fixed, so each Ds2 file's folder has exactly one project database.
    strProjectDbFileName = strProjectFolder & "\Project Database.mdb"
    ApplicationPathSet(strAppPath)              ' Setup internal applicaiton path variables
    Dim connDs2 As New SwDbConnection(strDs2FileName)
    ' The OleDb provider is set before the connection is passed to LoadFolderTypeTable.
    connDs2.NetProvider = SwDbNetProvider.ADOnetOleDb
    Dim tblFolderType As DsFolderTypeTable = LoadFolderTypeTable(connDs2, strResult, Nothing)
    ' A Nothing table means no ProjectDb is built and no scan runs; strResult is returned as
    ' LoadFolderTypeTable left it.
    If tblFolderType Is Nothing Then
    Else
      connDs2 = Nothing
      db = New ProjectDb(strProjectDbFileName, strProjectFolder, tblFolderType, strPartsDbFileName, True)
      strResult = db.ScanVsdFile(visDoc, True, Nothing, Nothing, -1, False)
    End If

    ' Forced collection after the scan, as in Document_OnLoad, so the database objects dropped
    ' above get finalized.
    GC.Collect()

    Dim dtScanFinish As DateTime
    dtScanFinish = Now()
    Dim tsScanTotal As TimeSpan
    tsScanTotal = dtScanFinish.Subtract(dtScanBegin)

    ' The same text is shown to the user and returned, so callers can also test it.
    If strResult <> "" Then
      MessageBox.Show(strResult, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If
    Return strResult
  End Function
  ''' <summary>
  ''' Runs when a drawing opens: it loads and synchronizes the VsdFile table, finds this drawing's
  ''' record by its full path, and pushes the system list to the drawing only if the record exists
  ''' and has been scanned.
  ''' </summary>
  Public Function Document_OnLoad(ByVal visDoc As Visio.Document, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal strPartsDbFileName As String) As String Implements IDsForDrawings.Document_OnLoad
    Dim dtScanBegin As DateTime
    dtScanBegin = Now
    Dim strResult As String = String.Empty           ' Will hold the possible return status message
    Dim strProjectDbFileName, strProjectFolder As String
    Dim db As ProjectDb                         ' Project database object
    Dim tblVsdFileTable As ProjectDbVsdFileTable
    Dim vsdFile As ProjectDbVsdFile

    ' Stored before any database work, so CurrentVisioApplication works even if the steps below
    ' fail.
    mvisApplication = visDoc.Application   ' Save a copy of the Visio application object

    strProjectFolder = FileSpecPath(strDs2FileName, False)
    strProjectDbFileName = strProjectFolder & "\Project Database.mdb"
    ApplicationPathSet(strAppPath)              ' Setup internal applicaiton path variables
    Dim connDs2 As New SwDbConnection(strDs2FileName)
    connDs2.NetProvider = SwDbNetProvider.ADOnetOleDb

    Dim tblFolderType As DsFolderTypeTable = LoadFolderTypeTable(connDs2, strResult, Nothing)
    ' The Ds2 connection reference is dropped once the folder types are read, before ProjectDb
    ' opens the project database.
    connDs2 = Nothing
    If tblFolderType Is Nothing Then
    Else
      db = New ProjectDb(strProjectDbFileName, strProjectFolder, tblFolderType, strPartsDbFileName, True)
      ' Load the entire vsdFile Table.
      tblVsdFileTable = db.LoadAndSynchVsdFileTable(strResult)
      ' If loading the table reported an error, the lookup is skipped and that error is returned.
      If strResult <> "" Then
      Else
        ' Find the record for this file in VsdFile Table.
        vsdFile = tblVsdFileTable.FindByFileNameFullPath(db.SnapshotTreeRoot, visDoc.FullName, strResult)
      End If

      ' A drawing with no record, or with a pages-scanned timestamp before the cutoff, is left
      ' unchanged; only drawings scanned after the cutoff get UpdateSystemListToVsd.
      If vsdFile Is Nothing Then
      ElseIf vsdFile.TSPagesLastScanned < #1/1/1980# Then
      Else
        strResult = db.UpdateSystemListToVsd(visDoc, vsdFile.FileID)
      End If
    End If

    Dim dtScanFinish As DateTime
    dtScanFinish = Now()
    Dim tsScanTotal As TimeSpan
    tsScanTotal = dtScanFinish.Subtract(dtScanBegin)

    If strResult <> "" Then
      MessageBox.Show(strResult, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If

    ' Garbage Collect to make sure connections are closed.
    GC.Collect()
    Return strResult
  End Function
  ''' <summary>
  ''' Stores dtTimestamp as the page scan time of this drawing's VsdFile record. Unlike the other
  ''' entry points, it passes an empty parts database name to ProjectDb and finds the record through
  ''' FindVsdFile instead of by full path.
  ''' </summary>
  Public Function Document_SetPageScanTimestamp(ByVal visDoc As Visio.Document, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal dtTimestamp As Date) As String Implements IDsForDrawings.Document_SetPageScanTimestamp
    Dim strResult As String = String.Empty           ' Will hold the possible return status message
    Dim strProjectDbFileName, strProjectFolder As String
    Dim db As ProjectDb                         ' Project database object
    Dim vsdFile As ProjectDbVsdFile

    strProjectFolder = FileSpecPath(strDs2FileName, False)
    strProjectDbFileName = strProjectFolder & "\Project Database.mdb"
    ApplicationPathSet(strAppPath)              ' Setup internal applicaiton path variables
    Dim connDs2 As New SwDbConnection(strDs2FileName)
    connDs2.NetProvider = SwDbNetProvider.ADOnetOleDb

    GC.Collect()

    Dim tblFolderType As DsFolderTypeTable = LoadFolderTypeTable(connDs2, strResult, Nothing)
    If tblFolderType Is Nothing Then
    Else
      db = New ProjectDb(strProjectDbFileName, strProjectFolder, tblFolderType, "", True)
      vsdFile = db.FindVsdFile(visDoc, strResult)
      ' A lookup error skips the update and is reported instead.
      If strResult <> "" Then
      Else
        strResult = db.UpdateVsdPageScanTimestamp(vsdFile.FileID, dtTimestamp)
      End If
    End If

    If strResult <> "" Then
      MessageBox.Show(strResult, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If

    GC.Collect()
    Return strResult
  End Function

  ''' <summary>
  ''' The values are powers of two, so they combine as bit flags; for example, Scan Or
  ''' UpdateTimestamps gives 3.
  ''' </summary>
  Public Enum DocumentScanFlags
    Scan = 1
    UpdateTimestamps = 2
  End Enum

  ''' <summary>
  ''' The text before the first dot of strFunctionName picks the feature, and only SmartClone reads
  ''' the text after it. For example, "SmartClone.Generic" runs SmartClone with clone type Generic.
  ''' </summary>
  Public Function CallDs5(ByVal visApp As Visio.Application, ByVal strFunctionName As String, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal strPartsDbFileName As String) As String Implements IDsForDrawings.CallDs5
    Dim visDoc As Visio.Document = visApp.ActiveDocument
    Dim shpColdStart As Visio.Shape = Nothing
    Dim intShapeCount As Integer = 0
    ' The selection is read inside Try, so any failure leaves the count at 0 and shpColdStart as
    ' Nothing. The property features below then ask the user to select a shape. Only the first
    ' selected shape is used.
    If CType(visApp.ActiveWindow, Visio.Window) IsNot Nothing Then
      Try
        intShapeCount = CType(visApp.ActiveWindow, Visio.Window).Selection.Count
        If intShapeCount > 0 Then
          shpColdStart = CType(visApp.ActiveWindow, Visio.Window).Selection(1)
        End If
      Catch ex As System.Exception
      End Try
    End If
    ' Every dialog receives this DsGlobals. Its project path and open flag are set before the
    ' folder type table is loaded through its Ds2 connection.
    Dim g As New DsGlobals(True)
    g.Project.Ds2FileFullPath = strDs2FileName
    g.Project.IsProjectOpen = True
    Dim strResult As String = String.Empty
    g.tblFolderTypeTable = LoadFolderTypeTable(g.GetDs2Connection, strResult, Nothing)
    Dim nameParts As String() = strFunctionName.Split("."c)
    ' The property features edit the selected shape; with none selected they change nothing.
    If shpColdStart Is Nothing AndAlso Array.IndexOf(New String() {"BomShapeProperties", "PartProperties", "AutoOvProperties", "PanelDeviceProperties"}, nameParts(0)) >= 0 Then
      MessageBox.Show("Please select a shape to edit its properties.", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.None)
      GoTo ExitCallDs5
    End If
    Select Case nameParts(0)
      Case "BomShapeProperties"
        Dim bomForm As New frmBillOfMaterials
        bomForm.Initialize(shpColdStart, g)
        CType(bomForm, Form).ShowDialog()
        bomForm.Dispose()
      Case "PartProperties"
        Dim ds As New DsShape(shpColdStart)
        Dim partForm As frmDsPartProperties = frmDsPartProperties.CreatePartPropertiesForm(ds)
        partForm.Initialize(shpColdStart, g, False)
        ' If the shape already has a diagnostic part number, the form fills from the database part
        ' and saves to the shape without being shown.
        Dim strPartNumber As String = ds.GetCellStringValue("Prop.DiagnosticPartNumber")
        If strPartNumber <> String.Empty Then
          partForm.SetPartNumber(strPartNumber)
          partForm.PopulateFieldsFromDatabasePart(strPartNumber, "", "")
          partForm.SavePartPropertiesToShape()
          partForm.CloseFormImmediately = True
        End If
        If Not partForm.CloseFormImmediately Then
          partForm.ShowDialog()
        End If
        partForm.Dispose()
        GC.Collect()

      Case "SxwModuleOrder"
        Dim ds As New DsShape(shpColdStart)
        Dim dlg As New DsUcFormSxwModuleOrder
        ' Module order applies to a whole document, so with nothing selected the active document
        ' is used.
        If shpColdStart Is Nothing Then
          dlg.Initialize(visDoc)
        Else
          dlg.Initialize(shpColdStart.Document)
        End If
        dlg.ShowDialog()
        dlg.Dispose()
        GC.Collect()

      Case "CioModuleOrder"
        Dim ds As New DsShape(shpColdStart)
        Dim dlg As New DsUcFormCioModuleOrder
        dlg.Initialize(shpColdStart)
        dlg.ShowDialog()
        dlg.Dispose()
        GC.Collect()

      Case "SmartClone"
        ' Taken from the second dotted part of the feature name.
        Dim strCloneType As String = nameParts(1)
        If shpColdStart Is Nothing Then
          MessageBox.Show("Please select a shape to Smart Clone.", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.None)
          GoTo ExitCallDs5
        ElseIf intShapeCount > 1 Then
          If Not strCloneType.StartsWith("Ungroup") Then
            If MessageBox.Show("There are multiple shapes selected.  Do you want to group these together to make a single Smart Clone Shape?", "Designer Suite 2005", MessageBoxButtons.OKCancel, MessageBoxIcon.None) = System.Windows.Forms.DialogResult.Cancel Then
              GoTo ExitCallDs5
            End If
          End If
          shpColdStart = CType(visApp.ActiveWindow, Visio.Window).Selection.Group()
        End If
        Dim frm As New frmDsSmartClone
        Dim strCloneResult As String = frm.Initialize(shpColdStart, g, strCloneType)
        ' An empty result means Initialize succeeded. Only the Generic type leaves the form open,
        ' and it is shown modeless; other types dispose it right after Initialize.
        If strCloneResult = String.Empty Then
          If strCloneType = "Generic" Then
            frm.Show()
          Else
            frm.Dispose()
          End If
        Else
          ' A failed initialization is both shown and returned as the result.
          frm.Dispose()
          strResult = strCloneResult
          MessageBox.Show(strResult, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

      Case "AutoOvProperties"
        Dim dlg As New DsUcAutoOvShapeForm
        dlg.Initialize(shpColdStart, g)
        dlg.ShowDialog()
        dlg.Dispose()

      Case "PanelDeviceProperties"
        Dim dlg As New DsUcPanelDeviceForm
        dlg.Initialize(shpColdStart, g)
        dlg.ShowDialog()
        dlg.Dispose()

      Case Else
        ' An unknown feature only shows an error; this branch does not set strResult.
        MessageBox.Show("The following feature was not found: '" & strFunctionName & "'", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Select

' A cancelled Smart Clone or a property feature with nothing selected jumps here, so it still
' collects and returns strResult.
ExitCallDs5:
    ' Every exit path, including the jumps, collects and returns here.
    GC.Collect()
    Return strResult
  End Function
End Class

<CLSCompliant(False)> Public Interface IDsForDrawings
  Function Document_OnLoad(ByVal visDoc As Visio.Document, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal strPartsDbFileName As String) As String
  Function Document_Scan(ByVal visDoc As Visio.Document, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal strPartsDbFileName As String) As String
  Function Document_SetPageScanTimestamp(ByVal visDoc As Visio.Document, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal dtTimestamp As Date) As String
  Function CallDs5(ByVal visApp As Visio.Application, ByVal strFunctionName As String, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal strPartsDbFileName As String) As String
End Interface
