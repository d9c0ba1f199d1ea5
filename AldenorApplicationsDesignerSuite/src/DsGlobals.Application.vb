Option Strict On
Option Explicit On

Imports Aldenor.IO
Imports Aldenor.Licensing

Partial Public Class DsGlobals

    ''' <summary>
    ''' Application-wide settings. Each folder or file path is read from the INI key the Options
    ''' dialog writes, and defaults to its place in the application folder.
    ''' </summary>
    Partial Public Class DsApplication

        ''' <summary>
        ''' The constructor both opens the INI and tests for it under this name, so a change here
        ''' makes every folder that holds only the old file look like a first launch.
        ''' </summary>
        Public Const INI_FILE_NAME As String = "Designer Suite 2005.ini"

        Private mvarApplicationPath As String
        Private mvarIniFile As SwIniFile
        Private mvarLicenseInfo As LicenseInfo
        Private mvarPartsDb As PartsDb
        Private mvarPartsDatabasePath As String
        Private mvarDefaultProjectsPath As String
        Private mvarLibraryPath As String
        Private mvarDbManagerPath As String
        Private mvarDsreReportPath As String
        Private mvarUserDatabasePath As String
        Private mvarPdfPath As String
        Private mvarIsFirstTimeLaunch As Boolean
        Private mvarSpawnedByAldenorStudo As Boolean
        ''' <summary>
        ''' Starts True and changes only through the TrapExceptions setter.
        ''' </summary>
        Private mvarTrapExceptions As Boolean = True

        Public Sub New(ByVal blnLoadSettings As Boolean)
            mvarApplicationPath = SwFile.ApplicationPathWithTrailingSlash()
            ' mvarIniFile is set whether or not the file exists yet, and the existence test comes
            ' after it.
            mvarIniFile = New SwIniFile(mvarApplicationPath & INI_FILE_NAME)
            ' No INI yet means the program has never run from this folder.
            mvarIsFirstTimeLaunch = Not System.IO.File.Exists(mvarApplicationPath & INI_FILE_NAME)

            ' Defaults are set first, whatever blnLoadSettings is, and become the fallback values
            ' handed to ReadEntry below; folders end in a backslash while the database files and
            ' the Pdf folder do not, e.g. "C:\Apps\DS\" gives "C:\Apps\DS\Projects\" and
            ' "C:\Apps\DS\Pdf".
            mvarDefaultProjectsPath = mvarApplicationPath & "Projects\"
            mvarLibraryPath = mvarApplicationPath & "Library\"
            mvarDbManagerPath = mvarApplicationPath & "DbManager\"
            mvarDsreReportPath = mvarApplicationPath & "Reports\"
            mvarPartsDatabasePath = mvarApplicationPath & "Db\Parts.mdb"
            mvarUserDatabasePath = mvarApplicationPath & "Db\User.mdb"
            mvarPdfPath = mvarApplicationPath & "Pdf"

            If blnLoadSettings Then
                With mvarIniFile
                    ' Folder paths live in the [application] section and database files in
                    ' [database]; key names are used exactly as they stand.
                    mvarDefaultProjectsPath = .ReadEntry("application", "ProjectPath", mvarDefaultProjectsPath, False)
                    mvarLibraryPath = .ReadEntry("application", "LibraryPath", mvarLibraryPath, False)
                    mvarDbManagerPath = .ReadEntry("application", "DbManagerPath", mvarDbManagerPath, False)
                    mvarDsreReportPath = .ReadEntry("application", "dsrereportpath", mvarDsreReportPath, False)
                    ' The inner read of [pdf] LocalPath1, itself defaulting to the built-in Pdf
                    ' folder, is the default for [application] PdfPath, so PdfPath wins when
                    ' present, then LocalPath1, then the application's Pdf folder.
                    mvarPdfPath = .ReadEntry("application", "PdfPath", .ReadEntry("pdf", "LocalPath1", mvarPdfPath, False), False)
                    mvarPartsDatabasePath = .ReadEntry("database", "Parts", mvarPartsDatabasePath, False)
                    mvarUserDatabasePath = .ReadEntry("database", "User", mvarUserDatabasePath, False)
                End With
                ' Clapton.GetLicenseInfo is called only when settings are loaded; otherwise a
                ' newly constructed LicenseInfo is kept.
                mvarLicenseInfo = Clapton.GetLicenseInfo()
            Else
                mvarLicenseInfo = New LicenseInfo
            End If

            ' Runs on every construction, with or without settings; TempFilePath depends on
            ' mvarApplicationPath, which is why that field is assigned first.
            If Not System.IO.Directory.Exists(TempFilePath) Then System.IO.Directory.CreateDirectory(TempFilePath)
        End Sub

        ''' <summary>
        ''' The folder the program runs from, with a trailing backslash.
        ''' </summary>
        Public ReadOnly Property ApplicationPath() As String
            Get
                Return mvarApplicationPath
            End Get
        End Property

        ''' <summary>
        ''' The same text is written out in the workbook's Document_OnLoad message box, so the two
        ''' change together.
        ''' </summary>
        Public ReadOnly Property ApplicationTitle() As String
            Get
                Return "Designer Suite 2005"
            End Get
        End Property

        Public ReadOnly Property TempFilePath() As String
            Get
                ' Derived from the application folder on each read and never from the INI, so
                ' settings cannot move it.
                Return mvarApplicationPath & "Temp\"
            End Get
        End Property

        Public ReadOnly Property IniFile() As SwIniFile
            Get
                Return mvarIniFile
            End Get
        End Property

        Public Property LicenseInfo() As LicenseInfo
            Get
                Return mvarLicenseInfo
            End Get
            Set(ByVal Value As LicenseInfo)
                mvarLicenseInfo = Value
            End Set
        End Property

        ''' <summary>
        ''' The setters of this and the next three paths change only the in-memory value; nothing
        ''' here writes them to the INI, so a later DsApplication(True) reads the INI values again.
        ''' </summary>
        Public Property DefaultProjectsPath() As String
            Get
                Return mvarDefaultProjectsPath
            End Get
            Set(ByVal Value As String)
                mvarDefaultProjectsPath = Value
            End Set
        End Property

        Public Property LibraryPath() As String
            Get
                Return mvarLibraryPath
            End Get
            Set(ByVal Value As String)
                mvarLibraryPath = Value
            End Set
        End Property

        Public Property DbManagerPath() As String
            Get
                Return mvarDbManagerPath
            End Get
            Set(ByVal Value As String)
                mvarDbManagerPath = Value
            End Set
        End Property

        Public Property DsreReportPath() As String
            Get
                Return mvarDsreReportPath
            End Get
            Set(ByVal Value As String)
                mvarDsreReportPath = Value
            End Set
        End Property

        ''' <summary>
        ''' Setting the path, even to the same value, reopens PartsDb on it.
        ''' </summary>
        Public Property PartsDatabasePath() As String
            Get
                Return mvarPartsDatabasePath
            End Get
            Set(ByVal Value As String)
                mvarPartsDatabasePath = Value
                ' Dropping the cached PartsDb instead of building one here defers the new PartsDb
                ' until the PartsDb property is next read.
                mvarPartsDb = Nothing
            End Set
        End Property

        Public ReadOnly Property PartsDb() As PartsDb
            Get
                ' Built on first read from the current path and cached; the same instance comes
                ' back until PartsDatabasePath is set again.
                If mvarPartsDb Is Nothing Then mvarPartsDb = New PartsDb(mvarPartsDatabasePath)
                Return mvarPartsDb
            End Get
        End Property

        ''' <summary>
        ''' Has no setter, unlike PartsDatabasePath, so only the constructor fixes this value.
        ''' </summary>
        Public ReadOnly Property UserDatabasePath() As String
            Get
                Return mvarUserDatabasePath
            End Get
        End Property

        Public ReadOnly Property PdfPath() As String
            Get
                Return mvarPdfPath
            End Get
        End Property

        ''' <summary>
        ''' Fixed when DsApplication is built, from whether the INI existed then; writing the INI
        ''' later in the run leaves it unchanged.
        ''' </summary>
        Public ReadOnly Property IsFirstTimeLaunch() As Boolean
            Get
                Return mvarIsFirstTimeLaunch
            End Get
        End Property

        Public Property SpawnedByAldenorStudo() As Boolean
            Get
                Return mvarSpawnedByAldenorStudo
            End Get
            Set(ByVal Value As Boolean)
                mvarSpawnedByAldenorStudo = Value
            End Set
        End Property

        Public Property TrapExceptions() As Boolean
            Get
                Return mvarTrapExceptions
            End Get
            Set(ByVal Value As Boolean)
                mvarTrapExceptions = Value
            End Set
        End Property

        ''' <summary>
        ''' The template file for a key (case does not matter) from the INI [templates] section, by
        ''' default the one shipped under the application folder. With blnRelative the path is
        ''' given relative to the application folder when it lies inside it.
        ''' </summary>
        Public Function GetTemplateFileName(ByVal strKey As String, ByVal blnRelative As Boolean) As String
            Dim strDefault As String
            ' Keys are compared in lower case, so "TOC" maps to Templates\Drawings\TOC.vst; an
            ' unknown key has no default and returns "" unless the INI names a file.
            Select Case strKey.ToLower
                Case "blankdrawing" : strDefault = "Templates\Drawings\BlankDrawing.vst"
                Case "toc" : strDefault = "Templates\Drawings\TOC.vst"
                Case "valvedetails" : strDefault = "Templates\Drawings\ValveDetails.vst"
                Case "valvewizard" : strDefault = "Templates\Schedules\Valve Schedule.xls"
                Case "dampers" : strDefault = "Templates\Schedules\Damper Schedule.xls"
                Case "airflow" : strDefault = "Templates\Schedules\Air Flow Schedule.xls"
                Case "pdfreport" : strDefault = "Reports\PDF Report.xls"
                Case "pdfreportonpartsdatabase" : strDefault = "Reports\PDF Report on Parts Database.xls"
                Case Else : strDefault = ""
            End Select
            ' The INI key is lowercased here as in SetTemplateFileName, so a name saved under
            ' "ValveWizard" is found with any casing.
            Dim strFileName As String = mvarIniFile.ReadEntry("templates", strKey.ToLower, "", False)
            ' A non-empty INI value always wins; only an empty one falls back to the shipped file,
            ' whose relative default is joined to the trailing-slash application path.
            If strFileName = "" AndAlso strDefault <> "" Then strFileName = mvarApplicationPath & strDefault
            ' The prefix test ignores case, and because mvarApplicationPath ends in a backslash,
            ' cutting its length leaves no leading one: "C:\Apps\DS\Reports\PDF Report.xls" with
            ' "c:\apps\ds\" gives "Reports\PDF Report.xls"; a path outside the folder, or an INI
            ' value already relative, is returned unchanged.
            If blnRelative AndAlso strFileName.ToLower.StartsWith(mvarApplicationPath.ToLower) Then
                strFileName = strFileName.Substring(mvarApplicationPath.Length)
            End If
            Return strFileName
        End Function

        Public Sub SetTemplateFileName(ByVal strKey As String, ByVal strFileName As String)
            ' The name is stored exactly as given, and GetTemplateFileName prefixes no base folder
            ' to a relative INI value, so it is read back as written.
            mvarIniFile.WriteEntry("templates", strKey.ToLower, strFileName)
        End Sub

    End Class

End Class
