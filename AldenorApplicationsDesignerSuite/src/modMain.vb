' Startup and shutdown for a desktop designer application. Main runs a fixed sequence: it stores
' the arguments, creates the shared DsGlobals, registers a DLL in a separate process and unzips
' the working database. It then enforces licensing, points the DAO engine at the workgroup file,
' clears temp files, runs INI-dated update checks and shows several startup dialogs before
' entering the message loop. gDsGlobals is created near the start because every later step reads
' it. After the main window closes, OnApplicationExit restores the Jet registry value and exports
' discount multipliers, while HandleException writes a text dump, shows an error dialog and exits.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Text
Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Types
Imports Aldenor.Math
Imports Aldenor.Geometry.Simple

Module modMain

	''' <summary>
	''' Shared application state, also published through DsGlobals.Current in Main.
	''' </summary>
	Public gDsGlobals As DsGlobals
	''' <summary>
	''' Arguments passed to Main; only index 1 is inspected, for the /AldenorStudio switch.
	''' </summary>
	Public gstrCmdArgs() As String

	''' <summary>
	''' Compared with the INI value LastReleaseNotesVersionShown. While the stored value is smaller,
	''' the release notes PDF opens at startup; a missing entry reads as 0, and 0 &lt; 304131, so it
	''' is shown.
	''' </summary>
	Public Const RELEASE_NOTES_VERSION_CURRENT As Integer = 304131

	Public Const DBUSERNAME As String = "<db-user>"
	Public Const DBPASSWORD As String = "<db-password>"
	''' <summary>
	''' When True, Main shows message boxes "A" through "N" between startup steps, so the last box
	''' seen tells how far startup got.
	''' </summary>
	Public DisplayStartupMarkers As Boolean = False
	Public DAODBEngine_definst As New dao.DBEngine

	Sub Main(ByVal CmdArgs() As String)

		Dim strReleaseNotesReportFilespec As String

		Dim strNewInstallFilespec As String = String.Empty		' If non-null, then a new build is available
		Dim strReason As String

		Dim nReleaseNotesVersionShown As Integer

		Dim strAppPath As String
		Dim strMsjroDllFilespec As String
		Dim myProcess As Process

		Dim objForm As frmProjectExplorer
		Dim objFormJustUpdated As frmCheckForJustUpdated
		Dim objFormPdfDownload As frmPdfDownload
		Dim vstrFilespecs() As String
		Dim strFilespec As String
		Dim strJunk As String
		Dim blnAutoUpdate As Boolean
		Dim blnAutoUpdateDb As Boolean
		Dim ex As Exception
		Dim frmLic As frmLicense
		Dim objPartPropsDb As PartPropsDb

		' The setting is parsed only when non-empty, so a missing setting leaves markers off.
		If SwFile.AppSetting("DisplayStartupMarkers", "") <> String.Empty Then
			DisplayStartupMarkers = SwBoolean.Parse(SwFile.AppSetting("DisplayStartupMarkers", ""))
		End If
		If DisplayStartupMarkers Then
			MsgBox("A")
		End If

		gstrCmdArgs = CmdArgs
		gDsGlobals = New DsGlobals(True)
		DsGlobals.Current = gDsGlobals
		' Length must exceed 1 because index 1 is read; index 0 is never examined here.
		If gstrCmdArgs.Length > 1 Then
			If gstrCmdArgs(1) = "/AldenorStudio" Then
				gDsGlobals.Application.SpawnedByAldenorStudo = True
			End If
		End If

		If DisplayStartupMarkers Then
			MsgBox("B")
		End If

		strAppPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
		strMsjroDllFilespec = SwFile.FileSpecWithTrailingSlash(strAppPath) & "Common Files\System\ado\msjro.dll"
		' This operation takes too long to execute on the spot, so launch in a
		' separate process.  The call will complete by the time the user presses
		' the button to execute the Transfer Database function.
		Try
			' Any failure to start regsvr32 is swallowed. WaitForExit(2000) waits at most two
			' seconds, so registration may still be running when startup moves on.
			myProcess = Process.Start("regsvr32.exe", " /s """ & strMsjroDllFilespec & """")
			myProcess.WaitForExit(2000)
		Catch ex
		End Try

		' The returned error text is ignored here, so a failed unzip does not stop startup.
		UnzipDs2005Mdb()

		If DisplayStartupMarkers Then
			MsgBox("C")
		End If

		' If the license dialog still leaves the product unlicensed, End terminates the process at
		' once and none of the later steps run.
		If Not gDsGlobals.Application.LicenseInfo.IsLicensed Then
			frmLic = New frmLicense
			frmLic.ShowDialog()
			frmLic.Dispose()
			gDsGlobals.Application.LicenseInfo = GetLicenseInfo()
			If Not gDsGlobals.Application.LicenseInfo.IsLicensed Then
				End
			End If
			MessageBox.Show("Thank you for using Designer Suite 2005.  Your license has been registered.", _
				"Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If

		If DisplayStartupMarkers Then
			MsgBox("D")
		End If

		' Set the current directory so DaoDatabase.Open() works
		Directory.SetCurrentDirectory(gDsGlobals.Application.ApplicationPath)
		InitializeDaoDatabase()

		If DisplayStartupMarkers Then
			MsgBox("E")
		End If

		' Remove old temp files from App.Temp directory
		vstrFilespecs = SwDirectory.DirectoryGetFiles(gDsGlobals.Application.TempFilePath(), "*.*")
		' DirectoryGetFiles can return Nothing, which is guarded so the delete loop is simply
		' skipped.
		If Not vstrFilespecs Is Nothing Then
			For Each strFilespec In vstrFilespecs
				SwFile.FileDelete(strFilespec, False, "")
			Next
		End If

		If DisplayStartupMarkers Then
			MsgBox("F")
		End If

		' The program update check runs only when AutoUpdate is true and AutoUpdateCheckAfter is
		' either absent or earlier than now. A non-empty result is later passed to each PDF
		' download dialog.
		If gDsGlobals.Application.IniFile.ReadBoolean("misc", "AutoUpdate", False) Then
			If gDsGlobals.Application.IniFile.EntryExists("misc", "AutoUpdateCheckAfter") Then
				If gDsGlobals.Application.IniFile.ReadDate("misc", "AutoUpdateCheckAfter", DateTime.MinValue) < Now Then
					blnAutoUpdate = True
				End If
			Else
				blnAutoUpdate = True
			End If
			If blnAutoUpdate Then
				' 1) Auto Update of Installation is enabled
				' 2) AND it's time to check for new build

				Dim o As New frmCheckForProgramUpdates
				strNewInstallFilespec = o.CheckForUpdatedInstall()
				o.Dispose()
			End If
		End If

		If DisplayStartupMarkers Then
			MsgBox("G")
		End If
		' The form is shown modeless here, but its message loop only starts in RunMainWindow,
		' after the remaining startup dialogs.
		objForm = New frmProjectExplorer
		objForm.Show()

		If DisplayStartupMarkers Then
			MsgBox("H")
		End If

		' Same date rule as the program update check, but keyed on the PartsDbSubscription
		' section. It is skipped when SubscribeTo reads "None", which is also the default when the
		' entry is missing.
		If gDsGlobals.Application.IniFile.ReadEntry("PartsDbSubscription", "SubscribeTo", "None", False) <> "None" Then
			If gDsGlobals.Application.IniFile.EntryExists("PartsDbSubscription", "AutoUpdateCheckAfter") Then
				If gDsGlobals.Application.IniFile.ReadDate("PartsDbSubscription", "AutoUpdateCheckAfter", DateTime.MinValue) < Now Then
					blnAutoUpdateDb = True
				End If
			Else
				blnAutoUpdateDb = True
			End If
			If blnAutoUpdateDb Then
				' 1) Parts database subscription is enabled
				' 2) AND it's time to check for new database

				Dim o As New frmCheckForDatabaseUpdates
				o.CheckForUpdatedDatabase("")
				o.Dispose()
			End If
		End If

		If DisplayStartupMarkers Then
			MsgBox("I")
		End If

		objFormJustUpdated = New frmCheckForJustUpdated

		' The dialog is shown only when Initialize returns True.
		If objFormJustUpdated.Initialize Then
			objFormJustUpdated.ShowDialog()
		End If

		If DisplayStartupMarkers Then
			MsgBox("J")
		End If

		strReason = String.Empty

		' Since this will most likely be first access to parts db in the
		' session, let it revert to read only if it is already open
		' and user needs to update
		If Not gDsGlobals.Application.PartsDb.ValidateVersion(6, strReason) Then
			MessageBox.Show(strReason, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Warning)
		Else
			' Make sure Product Properties database (design info) is up to date
			objPartPropsDb = New PartPropsDb(gDsGlobals)
		End If

		If DisplayStartupMarkers Then
			MsgBox("K")
		End If

		objFormPdfDownload = New frmPdfDownload

		' The TAC download dialog is always initialized, while the Belimo one runs only when the
		' parts database includes BELIMO. Close is called whether or not the dialog was shown.
		If objFormPdfDownload.Initialize("TAC PDF", "AutoUpdateCheckAfter", "PDF Manifest.csv", "Download TAC PDF Cutsheets", strNewInstallFilespec) Then
			objFormPdfDownload.ShowDialog()
		End If

		objFormPdfDownload.Close()

		If gDsGlobals.Application.PartsDb.IncludesDatabaseName("BELIMO") Then
			objFormPdfDownload = New frmPdfDownload

			If objFormPdfDownload.Initialize("Belimo PDF", "AutoUpdateBelimoCheckAfter", "PDF Manifest-Belimo.csv", "Download Belimo PDF Cutsheets", strNewInstallFilespec) Then
				objFormPdfDownload.ShowDialog()
			End If

			objFormPdfDownload.Close()
		End If

		If DisplayStartupMarkers Then
			MsgBox("L")
		End If
		nReleaseNotesVersionShown = gDsGlobals.Application.IniFile.ReadInteger("application", "LastReleaseNotesVersionShown", 0)
		If nReleaseNotesVersionShown < RELEASE_NOTES_VERSION_CURRENT Then
			strReleaseNotesReportFilespec = SwFile.ApplicationPathWithTrailingSlash() & "Designer Suite 2005 - Release Notes.pdf"
			strJunk = SwFile.ShowPdfFile(strReleaseNotesReportFilespec)
			' The version is recorded only when ShowPdfFile returns an empty string, so a PDF that
			' fails to open is tried again on the next start.
			If strJunk = String.Empty Then
				gDsGlobals.Application.IniFile.WriteEntry("application", "LastReleaseNotesVersionShown", RELEASE_NOTES_VERSION_CURRENT.ToString())
			End If
		End If

		' Blocks until the main form closes; OnApplicationExit runs only afterwards.
		RunMainWindow(objForm)

		If DisplayStartupMarkers Then
			MsgBox("M")
		End If

		OnApplicationExit()

		If DisplayStartupMarkers Then
			MsgBox("N")
		End If

	End Sub

	''' <summary>
	''' Writes the workgroup file path to the Jet 3.5 SystemDB value under HKLM and sets the same
	''' path and default credentials on the shared engine. OnApplicationExit later writes
	''' "System.mdw" back.
	''' </summary>
	Public Sub InitializeDaoDatabase()
		RegistryWrite(RegistryRoots.HKLM, "Software\Microsoft\Jet\3.5\Engines\", "SystemDB", SwFile.ApplicationPath(2) & "db\ICS.MDW")
		DAODBEngine_definst.SystemDB = SwFile.ApplicationPath(2) & "db\ICS.MDW"
		DAODBEngine_definst.DefaultUser = DBUSERNAME
		DAODBEngine_definst.DefaultPassword = DBPASSWORD
	End Sub

	''' <summary>
	''' Reads every DiscountMultipliers row, ordered by VendorID then DiscountCode, and writes one
	''' unquoted CSV line per row: DatabaseName,VendorID,DiscountCode,Multiplier. The invariant
	''' culture keeps a period as the decimal mark, e.g. 0.85. If the query returns Nothing, no file
	''' is written and strErrMsg is not reported; an empty table writes an empty file.
	''' </summary>
	Public Sub SaveDefaultDiscountMultipliers()
		Dim strErrMsg As String
		Dim strDbFilename As String
		Dim strSql As String
		Dim conDs2003 As SwDbConnection
		Dim tbl As DataTable
		Dim row As DataRow
		Dim sb As StringBuilder
		Dim strPath As String

		strErrMsg = String.Empty

		strDbFilename = SwFile.ApplicationPathWithTrailingSlash() & "Db\Parts.mdb"
		conDs2003 = New SwDbConnection(strDbFilename)
		strSql = "SELECT * FROM DiscountMultipliers ORDER BY VendorID, DiscountCode"
		tbl = conDs2003.ExecuteDataTable(strSql, "Multipliers", strErrMsg)

		If tbl Is Nothing Then Exit Sub

		sb = New System.Text.StringBuilder()
		For Each row In tbl.Rows
			sb.Append(SwDataRow.GetStringValue(row, "DatabaseName", "", "") & "," & _
				SwDataRow.GetStringValue(row, "VendorID", "", "") & "," & _
				SwDataRow.GetStringValue(row, "DiscountCode", "", "") & "," & _
				SwDataRow.GetDoubleValue(row, "DiscountMultiplier", 0.0, 0.0).ToString(System.Globalization.CultureInfo.InvariantCulture) & vbNewLine)
		Next

		strPath = SwFile.ApplicationPathWithTrailingSlash() & "Db\Parts_DiscountMultipliers.csv"

		SwFile.FileWriteAll(strPath, sb.ToString())
	End Sub

	''' <summary>
	''' Restores the Jet SystemDB value first, then exports the multipliers.
	''' </summary>
	Public Sub OnApplicationExit()
		RegistryWrite(RegistryRoots.HKLM, "Software\Microsoft\Jet\3.5\Engines\", "SystemDB", "System.mdw")
		SaveDefaultDiscountMultipliers()
	End Sub

	''' <summary>
	''' Returns an empty string on success or when the zip is absent; otherwise it returns the
	''' exception message. The Finally block closes the zip even when extraction fails.
	''' </summary>
	Public Function UnzipDs2005Mdb() As String
		Dim ex As Exception
		Dim strZipFilespec, strDs2005MdbFilespec As String
		Dim objZip As SwZipFile

		' The Ds2005.mdb file is not shipped unzipped with the install program.
		' At runtime, we make sure the user has a Ds2005.mdb file by unzipping
		' the zip file.

		strZipFilespec = SwFile.FileSpecWithTrailingSlash(gDsGlobals.Application.ApplicationPath) & "Db\Ds2005.zip"
		If Not SwFile.FileExists(strZipFilespec) Then
			Return String.Empty
		End If
		strDs2005MdbFilespec = SwFile.FileSpecWithTrailingSlash(gDsGlobals.Application.ApplicationPath) & "Db\Ds2005.mdb"
		objZip = New SwZipFile
		Try
			objZip.Open(strZipFilespec)
			objZip.Entries.Extract("DS2005.MDB", strDs2005MdbFilespec)
			UnzipDs2005Mdb = String.Empty
		Catch ex
			UnzipDs2005Mdb = ex.Message
		Finally
			objZip.Close()
		End Try
	End Function

	' Runs the main window. With TrapExceptions, what it throws, in its message loop's handlers too,
	' goes to HandleException.
	Friend Sub RunMainWindow(ByVal objForm As Form)
		If gDsGlobals.Application.TrapExceptions Then
			' The handler is attached before Application.Run so it is in place for the whole
			' message loop.
			AddHandler Application.ThreadException, Sub(sender, e) HandleException(e.Exception)
			Try
				Application.Run(objForm)
			Catch ex As Exception
				HandleException(ex)
			End Try
		Else
			Application.Run(objForm)
		End If
	End Sub

	''' <summary>
	''' Builds a text dump of the time, message and stack trace, then adds detail for each frame.
	''' Each frame is indented two spaces per depth, so frame 2 gets four spaces. The dump goes to
	''' "Core Dump.txt" in the application folder, then a dialog naming the file is shown and the
	''' application exits.
	''' </summary>
	Public Sub HandleException(ByVal ex As Exception)

		Dim strCoreDumpFilename As String
		Dim sb As System.Text.StringBuilder
		Dim frm As frmApplicationException
		Dim st As StackTrace
		Dim sf As StackFrame
		Dim iFrame As Integer
		Dim strStackMargin As String

		strCoreDumpFilename = SwFile.ApplicationPathWithTrailingSlash() & "Core Dump.txt"

		sb = New System.Text.StringBuilder
		sb.AppendLine("Core Dumped on " & Now.ToString())
		sb.AppendLine()
		sb.AppendLine(ex.Message)
		sb.AppendLine()
		sb.AppendLine(ex.StackTrace)
		sb.AppendLine()

		' Passing True asks for file and line data. GetFileLineNumber returns 0 when that data is
		' unavailable.
		st = New StackTrace(ex, True)

		For iFrame = 0 To st.FrameCount - 1

			sf = st.GetFrame(iFrame)
			strStackMargin = SwString.StrRepeat("  ", iFrame)
			' The null-conditional yields Nothing when no method is available, which concatenates
			' as an empty string.
			sb.AppendLine(strStackMargin & "Method: " & sf.GetMethod()?.ToString)
			sb.AppendLine(strStackMargin & "Line Number: " & sf.GetFileLineNumber())
			sb.AppendLine(strStackMargin & "sf.ToString(): " & sf.ToString)
			sb.AppendLine()
		Next

		SwFile.FileWriteAll(strCoreDumpFilename, sb.ToString())

		frm = New frmApplicationException
		frm.CoreDumpFileName = strCoreDumpFilename
		frm.ShowDialog()
		frm.Close()

		Application.Exit()

	End Sub

End Module
