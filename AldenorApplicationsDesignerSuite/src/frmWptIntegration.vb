' Builds WorkPlace Tech control applications from the devices and points of the open Designer
' Suite project. It either sends them to a newly launched WorkPlace Tech process or saves them as
' a .wxp import file. The user picks which devices to use (all, by drawing file, or by area
' system), a target (new project, existing project or import file) and document properties, and
' UpdateControls recomputes which inputs and the generate button are enabled after each change. On
' generate, the selected devices pass duplicate-tag, part-number and overwrite checks. Each device
' then becomes one application in a WPTApImp importer, and each usable point row becomes a sensor
' or a control object with an address and type properties. Logged errors stop the run and logged
' warnings need confirmation before anything is saved or sent.
Option Explicit On

Imports System.Data.SqlClient
Imports Aldenor.Forms
Imports Aldenor.Types
Imports Aldenor.Data
Imports Aldenor.IO
Imports WPTApImp
Imports System.IO
Imports Aldenor.Strings
Imports SwCommonClasses

''' <summary>
''' Form state is shared between the event handlers. Initialize must set mdsGlobals before
''' btnGenerateApp_Click runs, because that handler takes its project connection and one log path
''' from it. The Load handler and the device query use the shared gDsGlobals instead.
''' </summary>
Public Class frmWptIntegration
#Region "Member Variables"
    ''' <summary>
    ''' Set only by Initialize. It stays Nothing until then, and the generate handler dereferences
    ''' it without a check.
    ''' </summary>
    Private mdsGlobals As DsGlobals
    ''' <summary>
    ''' Lookup of software tag rows keyed by the computed LookupKey column. It stays Nothing if the
    ''' load query returns no table, and GetSoftwareTagDescription then returns an empty
    ''' description.
    ''' </summary>
    Private mvarSoftwareTags As SwLookupTable

    ''' <summary>
    ''' These three read-only fields are "no mapping" markers made by casting -1 to each enum. The
    ''' mapping functions return them, and callers compare against them to skip a point or a device.
    ''' </summary>
    Public ReadOnly WPTControlObjectTypeNull As WPTApImp.WPTControlObjectType = CType(-1, WPTApImp.WPTControlObjectType)
    Public ReadOnly WPTIOTypeNull As WPTApImp.WPTIOType = CType(-1, WPTApImp.WPTIOType)
    Public ReadOnly WPTControllerModelNull As WPTApImp.WPTControllerModel = CType(-1, WPTApImp.WPTControllerModel)

#End Region
#Region " Public Enums "
    ''' <summary>
    ''' Result codes reported by PartNumberToControllerMode. NotSupported means the part number is
    ''' not in the table at all. Obsolete means it is listed but has no controller model of its own.
    ''' </summary>
    Public Enum PartNumberCheckErrorCode
        OK = 0
        NotSupported = 1
        Obsolete = 2
    End Enum
#End Region
#Region "Constructor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

#Region " Public Properties "
    Public Property SoftwareTags() As SwLookupTable
        Get
            Return Me.mvarSoftwareTags
        End Get
        Set(ByVal Value As SwLookupTable)
            Me.mvarSoftwareTags = Value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Stores the globals object used by the generate handler. Call it before the user can click
    ''' generate.
    ''' </summary>
    Public Sub Initialize(ByVal dsGlobals As DsGlobals)
        Me.mdsGlobals = dsGlobals
    End Sub
#End Region


#Region "Form Event Handlers"

    ''' <summary>
    ''' Sets up the form in this order: the default new-project folder, the software tag lookup, the
    ''' document properties form, and finally the enabled state of every control.
    ''' </summary>
    Private Sub frmDsWptIntegration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSql As String
        Dim strErrorMessage As String = String.Empty
        Dim datSoftwareTags As DataTable
        ' The folder comes from the current user's WorkPlace Tech registry setting. If that value
        ' is missing or empty, the current project's root path is used instead.
        Dim strPath As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Invensys\WPTech5\application", "SystemPersonalProjectFolder", String.Empty))
        If strPath = String.Empty Then
            strPath = gDsGlobals.Project.ProjectRootPath
        End If
        fnbNewProjectFolder.FolderName = strPath

        Dim datSoftTags As SwDbConnection
        datSoftTags = New Aldenor.Data.SwDbConnection(gDsGlobals.Application.UserDatabasePath)

        ' The SQL builds LookupKey as point type, a colon, then the software name.
        ' GetSoftwareTagDescription rebuilds the same key shape from a point's IoType and software
        ' tag, so the two formats must stay in step.
        strSql = "SELECT *, strPtType & ':' & strSoftware AS LookupKey FROM tblSoftwareTags"

        datSoftwareTags = datSoftTags.ExecuteDataTable(strSql, "SoftwareTags", strErrorMessage)
        ' When the query fails, strErrorMessage is filled but not shown. SoftwareTags stays unset,
        ' and point descriptions simply come out empty.
        If Not datSoftwareTags Is Nothing Then
            Me.SoftwareTags = New SwLookupTable(datSoftwareTags)
        End If

        ' The document properties form is created here. It must exist before generate, which reads
        ' every property from it without a Nothing check.
        InitializeDocumentProperties()
        UpdateControls()
    End Sub

    ''' <summary>
    ''' The full-path label's text depends on its width, so it is rebuilt whenever the form is
    ''' resized.
    ''' </summary>
    Private Sub frmWptIntegration_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        UpdateNewProjectFullPathLabel()
    End Sub

    Private Sub btnCancelClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelClose.Click
        Me.Close()
    End Sub

    Private Sub optNewProject_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optNewProject.CheckedChanged
        UpdateControls()
    End Sub

    Private Sub optAddToProject_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAddToProject.CheckedChanged
        UpdateControls()
    End Sub

    Private Sub fnbNewProjectFolder_FolderNameChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fnbNewProjectFolder.FolderNameChanged
        UpdateControls()
    End Sub

    Private Sub txtNewProjectName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewProjectName.TextChanged
        UpdateControls()
    End Sub

    Private Sub fnbExistingFileName_FileNameChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fnbExistingFileName.FileNameChanged
        UpdateControls()
    End Sub

    Private Sub optGenerateXml_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGenerateXml.CheckedChanged
        UpdateControls()
    End Sub

    Private Sub txtOfflineProjectName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateControls()
    End Sub
#End Region

#Region " Private Methods and Functions "
    ''' <summary>
    ''' Shows folder plus name plus ".wtp", the same path the generate handler builds for a new
    ''' project. The label control itself is passed so the text can be fitted to its current width.
    ''' </summary>
    Private Sub UpdateNewProjectFullPathLabel()
        lblNewProjectFullPath.Text = SwFile.FileSpecFitControlWidth(SwFile.FileSpecWithTrailingSlash(fnbNewProjectFolder.FolderName) & txtNewProjectName.Text & ".wtp", lblNewProjectFullPath, "", -1)
    End Sub

    ''' <summary>
    ''' Central refresh called from nearly every input handler. Only the controls for the chosen
    ''' target are enabled, and the generate button's caption and enabled state are then derived
    ''' from the current inputs.
    ''' </summary>
    Private Sub UpdateControls()
        fnbNewProjectFolder.Enabled = optNewProject.Checked
        lblNewProjectName.Enabled = optNewProject.Checked
        txtNewProjectName.Enabled = optNewProject.Checked
        lblNewProjectNameExt.Enabled = optNewProject.Checked
        lblNewProjectFullPath.Enabled = optNewProject.Checked

        fnbExistingFileName.Enabled = optAddToProject.Checked

        UpdateNewProjectFullPathLabel()

        ' This calls GetSelectedDeviceList on every refresh. With Select All chosen, each
        ' keystroke in the project name box runs the project device query again.
        Dim blnItemsAreChecked As Boolean = (GetSelectedDeviceList().Count <> 0)

        If optNewProject.Checked Then
            btnGenerateApp.Text = "Generate WorkPlace Tech Project"
            ' A new project needs at least one device, a folder and a name. For example, a blank
            ' name keeps the button disabled even when devices are selected.
            btnGenerateApp.Enabled = (blnItemsAreChecked AndAlso fnbNewProjectFolder.FolderName <> String.Empty AndAlso txtNewProjectName.Text <> String.Empty)
        ElseIf optAddToProject.Checked Then
            btnGenerateApp.Text = "Generate WorkPlace Tech Applications"
            btnGenerateApp.Enabled = (blnItemsAreChecked AndAlso fnbExistingFileName.FileName <> String.Empty)
        ElseIf optGenerateXml.Checked Then
            btnGenerateApp.Text = "Generate Import File"
            ' The import-file target is always enabled, even with nothing selected. In that case
            ' the click handler's device-count check is what stops the run.
            btnGenerateApp.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks two fixed install locations in order and returns the first file that exists. It
    ''' returns an empty string when neither exists, and the generate handler turns that into a
    ''' launch error.
    ''' </summary>
    Public Function WorkPlaceTechExeFileFullPath() As String
        Dim astrPaths() As String = New String() {"C:\Program Files\Invensys\WorkPlaceTech\WPTech.exe", "C:\Program Files\WorkPlace Tech\WPTech.exe"}
        Dim strPath As String
        For Each strPath In astrPaths
            If SwFile.FileExists(strPath) Then
                Return strPath
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' The generate handler runs checks that can abort early, builds the importer content, lets the
    ''' message log stop or confirm the run, and then saves or sends. Failures after the checks jump
    ''' to Cleanup with strErrorMessage set; Cleanup then resets the cursor and reports either the
    ''' error or success.
    ''' </summary>
    Private Sub btnGenerateApp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateApp.Click
        Dim datDevices As List(Of ProjectDbVsdPart)
        Dim datDevicePoints As DataTable
        Dim strSQL As String

        Dim strErrorMessage As String = String.Empty
        Dim strMessage As String
        Dim objMessageLogList As New Aldenor.Types.SwMessageCollection

        Dim dbProject As Aldenor.Data.SwDbConnection
        Dim objWptServer As WPTApImp.Server
        Dim objImporter As Importer
        Dim strWptApplicationFilePath As String

        ' The target path feeds both the overwrite check and CreateImporter. For the import-file
        ' option it is left empty, and the save path is asked for later.
        If optAddToProject.Checked Then
            strWptApplicationFilePath = fnbExistingFileName.FileName
        ElseIf optNewProject.Checked Then
            strWptApplicationFilePath = SwFile.FileSpecWithTrailingSlash(fnbNewProjectFolder.FolderName) & txtNewProjectName.Text & ".wtp"
        Else 'generate xml file
            strWptApplicationFilePath = String.Empty
        End If
        datDevices = GetSelectedDeviceList()

        ' This re-query uses the same selection the button state was based on, so it also covers
        ' the always-enabled import-file option.
        If datDevices.Count = 0 Then
            MessageBox.Show("There are no devices selected.", "Designer Suite 2005", MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' check for duplicate BOM Tags (Case insensitive)
        Dim sDuplicateBomTags As String = CheckForDuplicateBomTags(datDevices)
        ' Device BOM tags become application names, so tags that differ only in case would
        ' collide. The list names each duplicated tag with its count.
        If sDuplicateBomTags <> String.Empty Then
            MessageBox.Show("There are duplicate BOM Tags among the selected devices: " & sDuplicateBomTags _
                            , "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Rejects devices whose part number has no controller model before any WorkPlace Tech
        ' object is created. This also means the later per-device lookup normally succeeds.
        strMessage = CheckForInvalidPartNumbers(datDevices)
        If strMessage <> String.Empty Then
            MessageBox.Show("There are unsupported Part Numbers: " & vbCrLf & strMessage, "Designer Suite 2005", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Existing application files are only a warning. The user can accept overwriting with OK,
        ' while Cancel ends the run with no changes.
        strMessage = CheckForExistingApplications(datDevices, strWptApplicationFilePath)
        If strMessage <> String.Empty Then
            strMessage = strMessage & vbCrLf & "Continue?"
            If MessageBox.Show(strMessage, "Designer Suite 2005", MessageBoxButtons.OKCancel, _
                                MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' From here on, mdsGlobals must already be set by Initialize.
        dbProject = mdsGlobals.GetProjectDbConnection()

        Try
            ' Constructing the WPTApImp server is the test for whether the WorkPlace Tech
            ' automation library is available. Any exception is reported as the feature not being
            ' installed.
            objWptServer = New Server
        Catch ex As Exception
            strErrorMessage = "This feature requires WorkPlace Tech 5.3 or later, which does not seem to be installed"
            GoTo Cleanup
        End Try

        ' One importer collects every application. Nothing reaches WorkPlace Tech or disk until
        ' Save or SendToWPT further down.
        objImporter = objWptServer.CreateImporter(strWptApplicationFilePath)

        Dim dtrDevice As ProjectDbVsdPart
        Dim drProjDevice As DataRow
        Dim intVsdPartID As Integer
        Dim strBomTag As String
        Dim strPartNumber As String

        Dim dtrPoint As DataRow

        ' Each selected device produces one control application named after its BOM tag, filled
        ' with that device's points.
        For Each dtrDevice In datDevices
            drProjDevice = dtrDevice.DataRow
            intVsdPartID = dtrDevice.VsdPartID
            strBomTag = dtrDevice.BomTag
            strPartNumber = dtrDevice.PartNumber

            ' The points query is filtered by the device's integer VsdPartID, which is
            ' concatenated into the SQL as a number.
            strSQL = "SELECT * FROM qryVsdDevicePoints " & _
                     "WHERE VsdPartID = " & intVsdPartID.ToString

            datDevicePoints = dbProject.ExecuteDataTable(strSQL, "Points", strErrorMessage)
            If datDevicePoints Is Nothing Then
                strErrorMessage = "Unable to get Device Points from Project Database"
                GoTo Cleanup
            End If

            ' Make sure that none of the Devices have invalid Part Numbers
            Dim objControllerModel As WPTControllerModel
            ' The part-number pre-check already ran, so a null model here is unexpected. If it
            ' happens, the lookup fills strErrorMessage and the whole run ends at Cleanup.
            objControllerModel = PartNumberToControllerMode(strPartNumber, strErrorMessage)
            If objControllerModel = WPTControllerModelNull Then
                GoTo Cleanup
            End If

            Dim objApplication As WPTApImp.ControlApplication
            ' The application's name is the BOM tag, which is why duplicates were rejected
            ' earlier.
            objApplication = objImporter.ControlApplications.Add(objControllerModel, strBomTag)

            ' Every application gets the same document properties, taken from the shared
            ' properties form as it stands at this moment.
            With objApplication
                .Author = DocumentPropertiesForm.Author
                .Company = DocumentPropertiesForm.Company
                .Description = DocumentPropertiesForm.Description
                .Manager = DocumentPropertiesForm.Manager
                .Subject = DocumentPropertiesForm.Subject
                .Title = DocumentPropertiesForm.Title
                .WPTArchitect = DocumentPropertiesForm.Architect
                .WPTCheckedByInitials = DocumentPropertiesForm.CheckedByInitials
                .WPTContractor = DocumentPropertiesForm.Contractor
                .WPTEngineer = DocumentPropertiesForm.Engineer
                .WPTEngineerInitials = DocumentPropertiesForm.EngineerInitials
                .WPTJobCode = DocumentPropertiesForm.JobCode
                .WPTWorkProject = DocumentPropertiesForm.WorkProject
            End With

            Dim strIoType As String
            Dim strPointName As String
            Dim strPointSoftwareTag As String
            Dim intPointType As Integer
            Dim strDescription As String

            ' Point rows fall into three groups: S-LK rows with an IoType become sensors, other
            ' rows with an IoType become control objects, and rows with a blank IoType are skipped
            ' silently.
            For Each dtrPoint In datDevicePoints.Rows
                strIoType = SwDataRow.GetStringValue(dtrPoint, "IoType", "", "")
                strPointName = SwDataRow.GetStringValue(dtrPoint, "PointName", "", "")
                strPointSoftwareTag = SwDataRow.GetStringValue(dtrPoint, "PointSoftwareTag", "", "")
                intPointType = SwDataRow.GetIntegerValue(dtrPoint, "PointType", 0, 0)
                ' The description is looked up by IoType and software tag. It is empty when there
                ' is no match or no lookup table.
                strDescription = GetSoftwareTagDescription(strIoType, strPointSoftwareTag)

                ' A point named exactly "S-LK" is a sensor slot. Its own part number, not the
                ' device's, selects the sensor model.
                If strPointName = "S-LK" Then
                    If strIoType <> String.Empty Then
                        ' This is an S-LK Sensor
                        Dim strSensorPartNumber As String = SwDataRow.GetStringValue(dtrPoint, "PointPartNumber", "", "")
                        Dim objSensor As WPTApImp.WPTSensor = SensorPartNumberToWptSensor(strSensorPartNumber)
                        ' SensorPartNumberToWptSensor returns 0 for unknown part numbers. An
                        ' unknown sensor therefore adds only a warning, and the run can still
                        ' continue after confirmation.
                        If objSensor <> 0 Then
                            Dim objWptSensor As WPTApImp.Sensor
                            objWptSensor = objApplication.Sensors.Add(objSensor)
                        Else
                            objMessageLogList.AddMessage("Unsupported S-Link Sensor Part Number '" & strSensorPartNumber & "'", SwMessageType.Warning, 0, 0)
                        End If
                    End If
                ElseIf strIoType <> String.Empty Then
                    Dim objControlObjectType As WPTApImp.WPTControlObjectType
                    ' PointType 22 overrides the IoType mapping and always produces a status point
                    ' group.
                    If intPointType = 22 Then
                        objControlObjectType = WPTControlObjectType.ctStatusPointGroup
                    Else
                        objControlObjectType = IoTypeToControlObjectType(strIoType)
                    End If
                    ' An IoType with no control object type skips the point and logs nothing.
                    If objControlObjectType <> WPTControlObjectTypeNull Then
                        Dim objWptIoType As WPTIOType
                        Dim intWptIoTypeIndex As Integer

                        ' The point name is parsed into a WorkPlace Tech I/O type and index. A
                        ' null I/O type means the object is never created, and an error is logged
                        ' below.
                        PointNameToWptAddress(strPointName, objWptIoType, intWptIoTypeIndex)
                        If objWptIoType <> WPTIOTypeNull Then
                            Dim objControlObject As WPTApImp.ControlObject
                            ' The control object's name is the point's software tag. Its
                            ' description comes from the software tag lookup.
                            objControlObject = objApplication.ControlObjects.Add(objControlObjectType, strPointSoftwareTag)
                            objControlObject.Description = strDescription
                            If objControlObjectType = WPTControlObjectType.ctAnalogIO Then
                                Dim dblCheckLowValue As Double
                                Dim dblCheckHighValue As Double
                                ' Runs the point-type mapping before the address is set, so an
                                ' analog point with an unmapped type skips its location and range.
                                ' The message is logged as a warning, so the user is asked before
                                ' anything is saved or sent. The GoTo resumes at
                                ' ErrorOccurred with the next point.
                                If DsPointTypeToAiType(intPointType, dblCheckLowValue, dblCheckHighValue) = -1 Then
                                    ' this is not an Analog Input or Analog Output point
                                    objMessageLogList.AddMessage(strBomTag & "." & strPointName & " (" & strPointSoftwareTag & "): " _
                                        & "The Point Type is Unknown", SwMessageType.Warning, 0, 0)
                                    GoTo ErrorOccurred
                                End If

                            End If
                            Dim objWptProperty As WPTApImp.Property
                            objWptProperty = objControlObject.Properties.ItemFromID(WPTPropertyID.wpiLocation)
                            ' Sets the location property from the parsed I/O type and index. O24H
                            ' and C24H names get a fixed index of 1 or 2 instead of the parsed
                            ' one.
                            objWptProperty.SetAddr(objWptIoType, intWptIoTypeIndex, 0)

                            ' Only analog I/O, digital I/O and binary output objects get extra
                            ' properties. Other types, such as analog output or status point
                            ' groups, carry only their location and description.
                            Select Case objControlObjectType
                                Case WPTControlObjectType.ctAnalogIO
                                    Dim dblLowValue As Double
                                    Dim dblHighValue As Double
                                    ' The mapping is called again here, this time to use its range
                                    ' outputs. For example, point type 10 yields the 4 to 20 input
                                    ' type with low 4 and high 20.
                                    Dim objAiType As WPTAnalogInputType = DsPointTypeToAiType(intPointType, dblLowValue, dblHighValue)

                                    If objAiType <> -1 Then
                                        With objControlObject
                                            Dim objWptProp As WPTApImp.Property
                                            objWptProp = objControlObject.Properties.ItemFromID(WPTPropertyID.wpiAiType)

                                            objWptProp.Value = objAiType
                                            objControlObject.Properties.ItemFromID(WPTPropertyID.wpiLowValue).Value = dblLowValue
                                            objControlObject.Properties.ItemFromID(WPTPropertyID.wpiHighValue).Value = dblHighValue
                                        End With
                                    Else
                                        ' this is not an Analog Input or Analog Output point
                                        objMessageLogList.AddMessage(strBomTag & "." & strPointName & " (" & strPointSoftwareTag & "): " _
                                            & "The Point Type is Unknown", SwMessageType.Information, 0, 0)
                                    End If
                                Case WPTControlObjectType.ctDigitalIO
                                    ' Digital inputs are always typed as dry contact. Note that
                                    ' this is written through the wpiAiType property ID.
                                    objControlObject.Properties.ItemFromID(WPTPropertyID.wpiAiType).Value = WPTBinaryInputType.bitDryContact
                                Case WPTControlObjectType.ctBinaryOutput
                                    ' Binary outputs are always given the turn-on action.
                                    objControlObject.Properties.ItemFromID(WPTPropertyID.wpiAction).Value = WPTBinaryAction.baTurnOn
                            End Select
                        Else
                            ' Logging at Error level means the run stops after the loop, before
                            ' anything is saved or sent.
                            objMessageLogList.AddMessage("Unable to determine Point Type for " & strPointName, Aldenor.Types.SwMessageType.Error, 0, 0)
                        End If
                    End If
                End If
' The target of the GoTo for an analog point whose type does not map. Jumping here moves on to the
' next point of the same device.
ErrorOccurred:
            Next
        Next

        ' Any error shows the log from the temp folder and exits. Cleanup is bypassed, so no
        ' success prompt appears and nothing is sent.
        If objMessageLogList.ErrorCount > 0 Then
            Dim strLogFilePath As String
            strLogFilePath = SwFile.FileSpecWithTrailingSlash(gDsGlobals.Application.TempFilePath) _
              & "WorkPlace Tech Application Generation Errors.txt"
            objMessageLogList.ShowMessageLog(strLogFilePath, "", False, "Display Messages", False)
            Exit Sub
        ElseIf objMessageLogList.WarningCount > 0 Then
            Dim strLogFilePath As String
            strLogFilePath = SwFile.FileSpecWithTrailingSlash(gDsGlobals.Application.TempFilePath) _
              & "WorkPlace Tech Application Generation Warnings.txt"
            objMessageLogList.ShowMessageLog(strLogFilePath, "", False, "Display Messages", False)
            If MessageBox.Show("There were warnings generated while creating the WorkPlace Tech Application.  " & _
                                "Continue anyway?", "Designer Suite 2005", _
                                MessageBoxButtons.OKCancel, _
                                MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The import-file option only saves the importer to a user-chosen .wxp file. WorkPlace
        ' Tech is not launched.
        If optGenerateXml.Checked Then
            Dim strFileName As String = SwFile.GetFileSave(gDsGlobals.Application.ApplicationPath & "\Temp", _
                "WptImport.wxp", "Save WorkPlace Tech Import File As", _
                "WorkPlace Tech Import File (*.wxp)|*.wxp", ".wxp")
            ' Cancelling the save dialog jumps to Cleanup with no error. Because neither project
            ' option is checked, no confirmation prompt follows.
            If strFileName = String.Empty Then
                GoTo Cleanup
            End If
            Try
                objImporter.Save(strFileName, 1)
            Catch ex As Exception
                strErrorMessage = "Unable to save to '" & strFileName & "': " & ex.Message
                GoTo Cleanup
            End Try
            MessageBox.Show("File Saved to '" & strFileName & "'.  You can now have WorkPlace Tech run the import script by clicking the Import button in the WorkPlace Tech Open Project dialog and browsing to this file.", _
                "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Launching is refused while any VISIO process exists. That is why any VISIO processes
            ' found after a successful send must have started since this check.
            Dim aProcesses() As System.Diagnostics.Process
            aProcesses = System.Diagnostics.Process.GetProcessesByName("VISIO")
            If aProcesses.Length > 0 Then
                MessageBox.Show("Visio is currently running.  If WorkPlace Tech is running, or if you have any " _
                   & "Designer Suite 2005 Drawing Files open, please close them now.", "Designer Suite 2005", _
                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim strWptExeFileName As String = WorkPlaceTechExeFileFullPath()
            If strWptExeFileName = String.Empty Then
                strErrorMessage = "Unable to Launch WorkPlace Tech:  It is not installed in an expected location.  Please contact Aldenor Technologies."
                GoTo Cleanup
            End If
            ' WorkPlace Tech is started minimized with the "/s" argument. The importer then
            ' connects to that process through SendToWPT.
            Dim psiWpt As New ProcessStartInfo(strWptExeFileName, "/s")
            psiWpt.WindowStyle = ProcessWindowStyle.Minimized

            Try
                System.Diagnostics.Process.Start(psiWpt)
            Catch ex As Exception
                strErrorMessage = "Unable to Launch WorkPlace Tech: " & ex.Message
                GoTo Cleanup
            End Try

            ' Wait up to 90 seconds for the WptServer instance
            Dim dtmClockStopsAt As Date
            Dim dtmClockStartedAt As Date
            Dim blnConnectedToWPTech As Boolean = False

            ' The retry loop allows 90 seconds in total. dtmClockStartedAt holds the earliest time
            ' of the next attempt, so the first attempt runs at once and later ones run about
            ' every 10 seconds, which gives roughly nine tries.
            dtmClockStopsAt = Now.AddSeconds(90)
            dtmClockStartedAt = Now

            Me.Cursor = Cursors.WaitCursor

            Dim dtmTryToConnectUntil As Date

            ' The inner loop spins on DoEvents until the next attempt time, so the form keeps
            ' repainting while WorkPlace Tech starts up.
            Do While Now < dtmClockStopsAt
                ' Give the WPTech.exe application a chance to initialize before the next attempt
                Do While Now < dtmClockStartedAt
                    System.Windows.Forms.Application.DoEvents()
                Loop

                Try
                    objImporter.SendToWPT()
                    blnConnectedToWPTech = True
                    Exit Do
                Catch ex As Exception
                    ' Only this exact message text counts as "not started yet" and causes a retry.
                    ' Any other exception ends the run with that message.
                    If ex.Message = "WorkPlace Tech is not running." Then
                    Else
                        strErrorMessage = "Unable to Export to WorkPlace Tech: " & ex.Message
                        GoTo Cleanup
                    End If
                End Try

                dtmTryToConnectUntil = Now
                ' After a failed attempt, the next one is scheduled 10 seconds from now.
                dtmClockStartedAt = dtmTryToConnectUntil.AddSeconds(10)
            Loop

            ' When the 90 seconds run out without a successful send, the server is reported as not
            ' responding.
            If Not blnConnectedToWPTech Then
                strErrorMessage = "Unable to Start WorkPlace Tech: The Server didn't respond"
            Else
                ' Kill the Visio background processes
                For Each objProcess As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName("VISIO")
                    ' Failures to kill a process are ignored, because each kill is only a
                    ' best-effort cleanup after the send has already succeeded.
                    Try
                        objProcess.Kill()
                    Catch ex As Exception
                        ' it doesn't matter if we can't kill the background processes
                    End Try
                Next
            End If

        End If
' The shared exit for both success and failure. The cursor is always reset here because the wait
' loop may have left it as the wait cursor.
Cleanup:
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

        ' Error text from any GoTo takes priority. Success is assumed only when both the error
        ' string and the log's error count are empty.
        If strErrorMessage <> String.Empty Then
            MessageBox.Show(strErrorMessage, "Designer Suite 2005", _
             MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf objMessageLogList.ErrorCount > 0 Then
            objMessageLogList.ShowMessageLog(mdsGlobals.Application.TempFilePath & "WptErrors.txt", "", False, "Display Messages", False)
        Else
            ' On success the cancel button is relabelled Close. Only the two project targets go on
            ' to offer opening the project.
            btnCancelClose.Text = "Close"
            Dim strConfirmMessage As String
            If optNewProject.Checked Then
                strConfirmMessage = "WorkPlace Tech Project Created."
            ElseIf optAddToProject.Checked Then
                strConfirmMessage = "WorkPlace Tech Project Updated."
            Else
                strConfirmMessage = String.Empty
            End If
            If strConfirmMessage <> String.Empty Then
                strConfirmMessage = strConfirmMessage & "  Would you like to open the Project in WorkPlace Tech now?"
                If MessageBox.Show(strConfirmMessage, "Designer Suite 2005", _
                      MessageBoxButtons.YesNo, _
                      MessageBoxIcon.Information) = DialogResult.Yes Then
                    ' This is called before opening the project, and only when the user answers
                    ' Yes.
                    DsVisioDrawing.RemoveDs2005StencilPath()
                    Try
                        ' Opening the .wtp path with Process.Start relies on the file association
                        ' for that extension. Failures are reported, and the cursor is restored on
                        ' both paths.
                        Me.Cursor = Cursors.WaitCursor
                        ' open wpt project file
                        System.Diagnostics.Process.Start(strWptApplicationFilePath)
                        Me.Cursor = Cursors.Default
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                        MessageBox.Show("Unable to Open WorkPlace Tech Project: " & ex.Message, "Designer Suite 2005", _
                                         MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try


                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the same "type:tag" key as the LookupKey column and matches it without regard to
    ''' case. It returns the strDescription value, or an empty string when there is no table, no
    ''' match or any exception.
    ''' </summary>
    Public Function GetSoftwareTagDescription(ByVal strPointType As String, ByVal strSoftwareTag As String) As String
        Dim strErrorMessage As String = String.Empty
        Dim datTableRow As DataRow
        Dim strKey As String

        Try
            If Not Me.SoftwareTags Is Nothing Then
                strKey = strPointType & ":" & strSoftwareTag
                datTableRow = Me.SoftwareTags.FindRowCaseInsensitive( _
                                                  "LookupKey", strKey, strErrorMessage)

                If Not datTableRow Is Nothing Then
                    Return SwDataRow.GetStringValue(datTableRow, "strDescription", "", "")
                End If
            End If
        Catch exErrorException As Exception
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Groups tags case-insensitively and returns "Tag (count)" entries joined by "; ", or an empty
    ''' string when nothing repeats. For example, AHU-1, ahu-1 and VAV-2 give "AHU-1 (2)". The order
    ''' of entries follows the Hashtable and is not guaranteed.
    ''' </summary>
    Private Function CheckForDuplicateBomTags(ByVal listDevices As List(Of ProjectDbVsdPart)) As String
        Dim bReturn As Boolean = False
        Dim hashBomTags As New Hashtable
        For Each Device As ProjectDbVsdPart In listDevices
            Dim sBomTag As String
            sBomTag = Device.BomTag
            ' Blank or whitespace-only tags are grouped under one placeholder, so two untagged
            ' devices are reported as duplicates.
            If sBomTag.Trim = String.Empty Then
                sBomTag = "[Empty BOM Tag]"
            End If

            ' The lower-cased key drives the grouping. The stored entry keeps the first spelling
            ' that was seen for display.
            Dim sHashKey As String = sBomTag.ToLower
            If hashBomTags.ContainsKey(sHashKey) Then
                Dim objHashEntry As CheckForDuplicateBomTagsHashEntry
                objHashEntry = CType(hashBomTags(sHashKey), CheckForDuplicateBomTagsHashEntry)
                objHashEntry.Count += 1
                bReturn = True
            Else
                hashBomTags.Add(sHashKey, New CheckForDuplicateBomTagsHashEntry(sBomTag))
            End If
        Next

        ' Now, see if there are actual duplicates:
        Dim sDuplicateBomTags As New System.Text.StringBuilder
        For Each objHashEntry As CheckForDuplicateBomTagsHashEntry In hashBomTags.Values
            If objHashEntry.Count > 1 Then
                If sDuplicateBomTags.Length > 0 Then
                    sDuplicateBomTags.Append("; ")
                End If
                sDuplicateBomTags.Append(objHashEntry.BomTag & " (" & objHashEntry.Count.ToString & ")")
            End If
        Next
        Return sDuplicateBomTags.ToString
    End Function

    ''' <summary>
    ''' A mutable counter per distinct tag. Count starts at 1 for the first occurrence and is
    ''' incremented in place through the Hashtable reference.
    ''' </summary>
    Private Class CheckForDuplicateBomTagsHashEntry
        Public BomTag As String
        Public Count As Integer = 1
        Public Sub New(ByVal strBomTag As String)
            BomTag = strBomTag
        End Sub
    End Class

    ''' <summary>
    ''' Returns one line per device whose part number has no controller model, separated by CRLF.
    ''' The wording distinguishes unsupported part numbers from obsolete ones. It returns an empty
    ''' string when every device maps.
    ''' </summary>
    Private Function CheckForInvalidPartNumbers(ByVal listDevices As List(Of ProjectDbVsdPart)) As String
        Const c_strCrLf As String = vbCrLf

        Dim objErrorCode As PartNumberCheckErrorCode
        Dim sbReturn As New System.Text.StringBuilder

        For Each Device As ProjectDbVsdPart In listDevices
            Dim strBomTag As String = Device.BomTag
            Dim strPartNumber As String = Device.PartNumber

            ' Only the error code is used here. The error text goes into a throwaway ByRef
            ' argument.
            If PartNumberToControllerMode(strPartNumber, String.Empty, objErrorCode) = WPTControllerModelNull Then
                If sbReturn.Length > 0 Then sbReturn.Append(c_strCrLf)

                Select Case objErrorCode
                    Case PartNumberCheckErrorCode.NotSupported
                        sbReturn.Append("Device '" & strBomTag & "' is an unsupported Part Number (" & strPartNumber & ")")
                    Case PartNumberCheckErrorCode.Obsolete
                        sbReturn.Append("Device '" & strBomTag & "' is an OBSOLETE Part Number (" & strPartNumber & ")")
                End Select
            End If
        Next
        Return sbReturn.ToString
    End Function

    ''' <summary>
    ''' For each device, builds "&lt;target file's folder&gt;&lt;BOM tag&gt;.vsd" and lists every
    ''' such file that already exists. It returns an empty string when none do.
    ''' </summary>
    Public Function CheckForExistingApplications(ByVal listDevices As List(Of ProjectDbVsdPart), _
                                ByVal strWptFilePath As String) As String
        Const c_strCrLf As String = vbCrLf

        Dim sbReturn As New System.Text.StringBuilder

        For Each Device As ProjectDbVsdPart In listDevices
            Dim drDevice As DataRow = Device.DataRow
            Dim sBomTag As String = Device.BomTag
            Dim strApplicationFilePath As String = SwFile.FileSpecPath(strWptFilePath, True) & sBomTag & ".vsd"

            If Aldenor.IO.SwFile.FileExists(strApplicationFilePath) Then
                If sbReturn.Length > 0 Then sbReturn.Append(c_strCrLf)
                sbReturn.Append("Application '" & sBomTag & "' aleady exists and will be OVERWRITTEN.")
            End If
        Next
        Return sbReturn.ToString
    End Function

    ''' <summary>
    ''' Only AI, AO, DI and DO map; anything else returns WPTControlObjectTypeNull.
    ''' </summary>
    Private Function IoTypeToControlObjectType(ByVal strIoType As String) As WPTApImp.WPTControlObjectType
        Select Case strIoType
            Case "AI"
                Return WPTApImp.WPTControlObjectType.ctAnalogIO
            Case "AO"
                ' AO maps to analog output, which the generate loop gives only a location and
                ' description.
                Return WPTApImp.WPTControlObjectType.ctAnalogOutput
            Case "DI"
                Return WPTApImp.WPTControlObjectType.ctDigitalIO
            Case "DO"
                Return WPTApImp.WPTControlObjectType.ctBinaryOutput
            Case Else
                Return WPTControlObjectTypeNull
        End Select
    End Function

    ''' <summary>
    ''' Turns a point name into a WorkPlace Tech I/O type and index through ByRef outputs. The index
    ''' comes from parsing the name and can be overridden below. Any prefix not listed here yields
    ''' the null I/O type, and the caller then logs an error.
    ''' </summary>
    Private Sub PointNameToWptAddress(ByVal strPointName As String, ByRef wptIoType As WPTApImp.WPTIOType, _
                                    ByRef wptIoTypeIndex As Integer)
        Dim strPrefix As String = String.Empty
        ' The parse fills both the prefix and wptIoTypeIndex. The Select below only decides the
        ' I/O type, except for the two 24H cases.
        SwString.StrParsePrefixAndIndex(strPointName, strPrefix, wptIoTypeIndex)
        Select Case strPrefix
            Case "AO"
                wptIoType = WPTApImp.WPTIOType.ioAO
            Case "UI"
                wptIoType = WPTApImp.WPTIOType.ioUI
            Case "UO"
                wptIoType = WPTApImp.WPTIOType.ioUO
            Case "DI"
                wptIoType = WPTApImp.WPTIOType.ioDI
            Case "DO"
                wptIoType = WPTApImp.WPTIOType.ioDO
            Case "TO"
                wptIoType = WPTApImp.WPTIOType.ioTO
            ' NO, NC and H prefixes all address digital outputs, so the contact style is not
            ' carried into the address.
            Case "NO"
                wptIoType = WPTApImp.WPTIOType.ioDO
            Case "NC"
                wptIoType = WPTApImp.WPTIOType.ioDO
            Case "IN"
                wptIoType = WPTApImp.WPTIOType.ioUI
            ' An AI prefix deliberately maps to the null I/O type, so such points are logged as
            ' errors rather than addressed.
            Case "AI"
                wptIoType = WPTIOTypeNull
            Case "H"
                wptIoType = WPTApImp.WPTIOType.ioDO
            ' O24H and C24H share the TO I/O type. They are told apart only by the fixed index, 1
            ' for O24H and 2 for C24H.
            Case "O24H"
                wptIoType = WPTApImp.WPTIOType.ioTO
                wptIoTypeIndex = 1
            Case "C24H"
                wptIoType = WPTApImp.WPTIOType.ioTO
                wptIoTypeIndex = 2
            Case Else
                wptIoType = WPTIOTypeNull
        End Select
    End Sub

    ''' <summary>
    ''' Maps a device part number to a controller model and reports why when there is no model.
    ''' strError is set only on failure, while intErrorCode is reset to OK on entry and changed only
    ''' on failure.
    ''' </summary>
    Private Function PartNumberToControllerMode(ByVal strPartNumber As String, ByRef strError As String, Optional ByRef intErrorCode As PartNumberCheckErrorCode = PartNumberCheckErrorCode.OK) As WPTApImp.WPTControllerModel
        intErrorCode = PartNumberCheckErrorCode.OK
        Select Case strPartNumber.ToString
            Case "MNB-1000"
                Return WPTApImp.WPTControllerModel.MNB_1000
            Case "MNB-300"
                Return WPTApImp.WPTControllerModel.MNB_300
            Case "MNB-V1"
                Return WPTApImp.WPTControllerModel.MNB_V1
            Case "MNB-V2"
                Return WPTApImp.WPTControllerModel.MNB_V2
            ' An empty Case does not fall through to the next Case in Visual Basic. Older
            ' revisions such as MNL-10RF2 therefore leave the Select and reach the Obsolete result
            ' below, while MNL-10RF3 returns its model.
            Case "MNL-10RF2"
            Case "MNL-10RF3"
                Return WPTApImp.WPTControllerModel.MNL_10RF3
            Case "MNL-10RH2"
            Case "MNL-10RH3"
                Return WPTApImp.WPTControllerModel.MNL_10RH3
            Case "MNL-10RR2"
            Case "MNL-10RR3"
                Return WPTApImp.WPTControllerModel.MNL_10RR3
            Case "MNL-10RS1"
            Case "MNL-10RS2"
            Case "MNL-10RS3"
                Return WPTApImp.WPTControllerModel.MNL_10RS3
            Case "MNL-10RS4"
                Return WPTApImp.WPTControllerModel.MNL_10RS4
            Case "MNL-11RF2"
            Case "MNL-11RF3"
                Return WPTApImp.WPTControllerModel.MNL_11RF3
            Case "MNL-13RF2"
            Case "MNL-13RF3"
                Return WPTApImp.WPTControllerModel.MNL_13RF3
            Case "MNL-15RF2"
            Case "MNL-15RF3"
                Return WPTApImp.WPTControllerModel.MNL_15RF3
            Case "MNL-15RH2"
            Case "MNL-15RH3"
                Return WPTApImp.WPTControllerModel.MNL_15RH3
            Case "MNL-15RR2"
            Case "MNL-15RR3"
                Return WPTApImp.WPTControllerModel.MNL_15RR3
            Case "MNL-15RS1"
            Case "MNL-15RS2"
            Case "MNL-15RS3"
                Return WPTApImp.WPTControllerModel.MNL_15RS3
            Case "MNL-15RS4"
                Return WPTApImp.WPTControllerModel.MNL_15RS4
            Case "MNL-20RF2"
            Case "MNL-20RF3"
                Return WPTApImp.WPTControllerModel.MNL_20RF3
            Case "MNL-20RH2"
            Case "MNL-20RH3"
                Return WPTApImp.WPTControllerModel.MNL_20RH3
            Case "MNL-20RR2"
            Case "MNL-20RR3"
                Return WPTApImp.WPTControllerModel.MNL_20RR3
            Case "MNL-20RS1"
            Case "MNL-20RS2"
            Case "MNL-20RS3"
                Return WPTApImp.WPTControllerModel.MNL_20RS3
            Case "MNL-20RS4"
                Return WPTApImp.WPTControllerModel.MNL_20RS4
            Case "MNL-5RF2"
            Case "MNL-5RF3"
                Return WPTApImp.WPTControllerModel.MNL_5RF3
            Case "MNL-5RH2"
            Case "MNL-5RH3"
                Return WPTApImp.WPTControllerModel.MNL_5RH3
            Case "MNL-5RR2"
            Case "MNL-5RR3"
                Return WPTApImp.WPTControllerModel.MNL_5RR3
            Case "MNL-5RS1"
            Case "MNL-5RS2"
            Case "MNL-5RS3"
                Return WPTApImp.WPTControllerModel.MNL_5RS3
            Case "MNL-5RS4"
                Return WPTApImp.WPTControllerModel.MNL_5RS4
            Case "MNL-800-101"
                Return WPTApImp.WPTControllerModel.MNL_800_101
            Case "MNL-V1RV2"
            Case "MNL-V1RV3"
                Return WPTApImp.WPTControllerModel.MNL_V1RV3
            Case "MNL-V2RV2"
            Case "MNL-V2RV3"
                Return WPTApImp.WPTControllerModel.MNL_V2RV3
            Case "MNL-V3RV2"
            Case "MNL-V3RV3"
                Return WPTApImp.WPTControllerModel.MNL_V3RV3
            ' Any part number that is not listed, including differences in case or spacing, is
            ' reported as NotSupported.
            Case Else
                intErrorCode = PartNumberCheckErrorCode.NotSupported
                strError = "The Part Number '" & strPartNumber & "' is not supported by WorkPlace Tech"
                Return WPTControllerModelNull
        End Select
        ' Reached only by the empty Case entries, that is, recognized but obsolete part numbers.
        intErrorCode = PartNumberCheckErrorCode.Obsolete
        strError = "The Part Number '" & strPartNumber & "' is obsolete and not supported by the WorkPlace Tech Interface"
        Return WPTControllerModelNull
    End Function

    ''' <summary>
    ''' Maps an S-Link sensor part number to a sensor model by exact string match.
    ''' </summary>
    Private Function SensorPartNumberToWptSensor(ByVal strSensorPartNumber As String) As WPTApImp.WPTSensor
        Select Case strSensorPartNumber.ToString
            Case "MN-S1"
                Return WPTApImp.WPTSensor.MN_S1
            Case "MN-S1HT"
                Return WPTApImp.WPTSensor.MN_S1HT
            Case "MN-S2"
                Return WPTApImp.WPTSensor.MN_S2
            Case "MN-S2HT"
                Return WPTApImp.WPTSensor.MN_S2HT
            Case "MN-S3"
                Return WPTApImp.WPTSensor.MN_S3
            Case "MN-S3HT"
                Return WPTApImp.WPTSensor.MN_S3HT
            Case "MN-S4"
                Return WPTApImp.WPTSensor.MN_S4
            Case "MN-S4-FCS"
                Return WPTApImp.WPTSensor.MN_S4FCS
            Case "MN-S4HT"
                Return WPTApImp.WPTSensor.MN_S4HT
            Case "MN-S4HT-FCS"
                Return WPTApImp.WPTSensor.MN_S4HTFCS
            Case "MN-S5"
                Return WPTApImp.WPTSensor.MN_S5
            Case "MN-S5HT"
                Return WPTApImp.WPTSensor.MN_S5HT
            Case Else
                ' 0 is the "no sensor" result that the generate loop tests for.
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Maps a Designer Suite point type to an analog input type, with the low and high range as
    ''' ByRef outputs. Both ranges are reset to 0 first, so types without a range report 0 to 0.
    ''' Unknown types return -1.
    ''' </summary>
    Private Function DsPointTypeToAiType(ByVal intDsPointType As Integer, ByRef dblLowValue As Double, _
                                    ByRef dblHighValue As Double) As WPTAnalogInputType
        dblLowValue = 0
        dblHighValue = 0
        Select Case intDsPointType
            ' Point types 1, 2 and 17 all map to the same balanced damper type.
            Case 1, 2, 17
                Return WPTAnalogInputType.aitBalancedDamper
            Case 3
                Return WPTAnalogInputType.aitTemperature
            Case 6
                Return WPTAnalogInputType.aitDamperActuator
            Case 9
                dblLowValue = 0
                dblHighValue = 20
                Return WPTAnalogInputType.aitSupp4To20
            ' Types 9, 10 and 7 share the same 4 to 20 input type and differ only in range. Type 9
            ' gives 0 to 20, type 10 gives 4 to 20, and type 7 gives 0.45 to 5.
            Case 10
                dblLowValue = 4
                dblHighValue = 20
                Return WPTAnalogInputType.aitSupp4To20
            Case 7
                dblLowValue = 0.45
                dblHighValue = 5
                Return WPTAnalogInputType.aitSupp4To20
            Case 11
                dblLowValue = 0
                dblHighValue = 5
                Return WPTAnalogInputType.aitSupp0To5
            ' Types 11 and 12 share the 0 to 5 input type, with ranges of 0 to 5 and 0 to 10
            ' respectively.
            Case 12
                dblLowValue = 0
                dblHighValue = 10
                Return WPTAnalogInputType.aitSupp0To5
            Case 48
                Return WPTAnalogInputType.ait2PositionCharPlug
            Case 49
                Return WPTAnalogInputType.ait2PositionCharSensor
            Case Else
                ' -1 is the value the generate loop compares against to detect an unmapped analog
                ' point.
                Return -1
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Holds the file-based selector once it has been created. GetSelectedDeviceList reads the
    ''' current selection from this same instance.
    ''' </summary>
    Public Property SelectFilesForm() As frmVsdSelector
        Get
            Return Me.mvarSelectFilesForm
        End Get
        Set(ByVal Value As frmVsdSelector)
            Me.mvarSelectFilesForm = Value
        End Set
    End Property
    Private mvarSelectFilesForm As frmVsdSelector

    Public Property SelectSystemsForm() As frmAreaSystemSelector
        Get
            Return Me.mvarSelectSystemsForm
        End Get
        Set(ByVal Value As frmAreaSystemSelector)
            Me.mvarSelectSystemsForm = Value
        End Set
    End Property
    Private mvarSelectSystemsForm As frmAreaSystemSelector

    ''' <summary>
    ''' Creates and configures the selector only once, then reuses it, so earlier choices stay in
    ''' place when the dialog is opened again.
    ''' </summary>
    Private Sub btnSelectFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectFiles.Click
        Dim objForm As frmVsdSelector
        If SelectFilesForm Is Nothing Then
            objForm = New frmVsdSelector
            SelectFilesForm = objForm
            With objForm
                .Text = "Select Devices To Include in WPT Project"
                .AutoSetIsDsreSelected = False
                .IncludeExcelFiles = False
                .AddDevicePartsToFileNodes = True
            End With
        Else
            objForm = SelectFilesForm
        End If
        ' Cancel leaves the earlier selection and label untouched.
        If objForm.ShowDialog = DialogResult.Cancel Then Exit Sub
        If objForm.ErrorMessage <> "" Then
            MessageBox.Show(objForm.ErrorMessage, "Designer Suite 2005", MessageBoxButtons.OK, _
                         MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim listSelectedDeviceParts As List(Of ProjectDbVsdPart) = objForm.GetSelectedDeviceParts

        ' The label shows the selector's device count, for example "There are 3 devices selected".
        lblSelectFiles.Text = "There " & SwString.StrIsArePlural(listSelectedDeviceParts.Count, "device") & " selected"

        UpdateControls()
    End Sub

    ''' <summary>
    ''' The same create-once pattern as the file selector, but for area systems.
    ''' </summary>
    Private Sub btnSelectAreaSystems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectSystems.Click
        Dim objForm As frmAreaSystemSelector
        If SelectSystemsForm Is Nothing Then
            objForm = New frmAreaSystemSelector
            SelectSystemsForm = objForm
            With objForm
                .Text = "Select Devices To Include in WPT Project"
                .AutoSetIsDsreSelected = False
                .AddDevicePartsToSystemNodes = True
            End With
        Else
            objForm = SelectSystemsForm
        End If
        If objForm.ShowDialog = DialogResult.Cancel Then Exit Sub
        If objForm.ErrorMessage <> "" Then
            MessageBox.Show(objForm.ErrorMessage, "Designer Suite 2005", MessageBoxButtons.OK, _
                         MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim listSelectedDeviceParts As List(Of ProjectDbVsdPart) = objForm.GetSelectedDeviceParts

        lblSelectSystems.Text = "There " & SwString.StrIsArePlural(listSelectedDeviceParts.Count, "device") & " selected"

        UpdateControls()
    End Sub

    Private Sub optSelectAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSelectAll.CheckedChanged
        OnSelectionRadioButtonCheckedChange()
    End Sub

    Private Sub otpSelectFiles_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSelectFiles.CheckedChanged
        OnSelectionRadioButtonCheckedChange()
    End Sub

    Private Sub optSelectSystems_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSelectSystems.CheckedChanged
        OnSelectionRadioButtonCheckedChange()
    End Sub

    ''' <summary>
    ''' Shared by all three selection radio buttons. It first enables the picker that matches the
    ''' chosen mode, then refreshes the generate button.
    ''' </summary>
    Private Sub OnSelectionRadioButtonCheckedChange()
        EnableSelectionControls()
        UpdateControls()
    End Sub

    Private Sub EnableSelectionControls()
        btnSelectSystems.Enabled = optSelectSystems.Checked
        lblSelectSystems.Enabled = optSelectSystems.Checked

        btnSelectFiles.Enabled = optSelectFiles.Checked
        lblSelectFiles.Enabled = optSelectFiles.Checked
    End Sub

    ''' <summary>
    ''' Returns the devices for the current selection mode. Select All queries the project database
    ''' every time it is called. The other two modes return an empty list until their selector has
    ''' been opened at least once.
    ''' </summary>
    Private Function GetSelectedDeviceList() As List(Of ProjectDbVsdPart)
        Dim sErrorMessage As String
        Dim listDevices As New List(Of ProjectDbVsdPart)

        If optSelectAll.Checked Then
            Dim strSQL As String = Aldenor.Applications.DesignerSuite.ProjectDb.qryVsdDevices_GetDevicePartList
            Dim dbProject As Aldenor.Data.SwDbConnection = gDsGlobals.GetProjectDbConnection
            ' If the query fails, the error text is discarded and an empty list is returned, which
            ' disables generation.
            Dim datDevices As DataTable = dbProject.ExecuteDataTable(strSQL, "Devices", sErrorMessage)
            If Not datDevices Is Nothing Then
                Dim drDevice As DataRow
                For Each drDevice In datDevices.Rows
                    listDevices.Add(ProjectDbVsdPartGeneratedBase.LoadFromDatabase(drDevice))
                Next
            End If
        ElseIf optSelectFiles.Checked Then
            If Not SelectFilesForm Is Nothing Then
                listDevices = SelectFilesForm.GetSelectedDeviceParts()
            End If
        ElseIf optSelectSystems.Checked Then
            If Not SelectSystemsForm Is Nothing Then
                listDevices = SelectSystemsForm.GetSelectedDeviceParts()
            End If
        End If
        Return listDevices
    End Function

    ''' <summary>
    ''' The document properties form whose values are copied into every generated application.
    ''' </summary>
    Public Property DocumentPropertiesForm() As frmWptIntegrationDocProps
        Get
            Return Me.mvarDocumentPropertiesForm
        End Get
        Set(ByVal Value As frmWptIntegrationDocProps)
            Me.mvarDocumentPropertiesForm = Value
        End Set
    End Property
    Private mvarDocumentPropertiesForm As frmWptIntegrationDocProps

    ''' <summary>
    ''' Called from the Load handler. It creates a new properties form, fills it with defaults from
    ''' the current project (name, number, owner, architect, contractor, engineer), and leaves the
    ''' person-specific fields blank.
    ''' </summary>
    Private Sub InitializeDocumentProperties()
        Dim objForm As New frmWptIntegrationDocProps
        DocumentPropertiesForm = objForm

        With objForm
            .txtAuthor.Text = String.Empty
            .txtCompany.Text = gDsGlobals.Project.ProjectOwner
            .txtDescription.Text = gDsGlobals.Project.ProjectName
            .txtManager.Text = String.Empty
            .txtSubject.Text = gDsGlobals.Project.ProjectNumber
            .txtTitle.Text = gDsGlobals.Project.ProjectName
            .txtArchitect.Text = gDsGlobals.Project.ProjectArchitect
            .txtCheckedByInitials.Text = String.Empty
            .txtContractor.Text = gDsGlobals.Project.ProjectContractor
            .txtEngineer.Text = gDsGlobals.Project.ProjectEngineer
            .txtEngineerInitials.Text = String.Empty
            .txtJobCode.Text = gDsGlobals.Project.ProjectNumber
            .txtWorkProject.Text = gDsGlobals.Project.ProjectNumber
            ' Pushes the text box defaults into the form's properties. Without this step, generate
            ' would read the properties before the user ever opens the dialog.
            .UpdatePropertiesFromTextBoxes()
        End With
    End Sub

    ''' <summary>
    ''' Shows the same instance created at load, so edits the user makes persist for the next
    ''' generate.
    ''' </summary>
    Private Sub btnDocumentProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDocumentProperties.Click
        Me.DocumentPropertiesForm.ShowDialog()
    End Sub
End Class
