Option Strict On
Option Explicit On

Imports Aldenor.Data
Imports Aldenor.IO

''' <summary>
''' The program's shared state: application settings (INI, paths, licence), the open project, and
''' its folder type table. Main makes one and keeps it in gDsGlobals and Current.
''' </summary>
Partial Public Class DsGlobals

    Private Shared mvarCurrent As DsGlobals

    Private mvarApplication As DsApplication
    Private mvarProject As DsProjectInfo
    Private mvarFolderTypeTable As DsFolderTypeTable

    Public Shared Property Current() As DsGlobals
        Get
            Return mvarCurrent
        End Get
        Set(ByVal Value As DsGlobals)
            mvarCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' With blnLoadSettings, the application paths come from the INI and the licence information is
    ''' read; otherwise the defaults of the application folder are used.
    ''' </summary>
    Public Sub New(ByVal blnLoadSettings As Boolean)
        mvarApplication = New DsApplication(blnLoadSettings)
        mvarProject = New DsProjectInfo
    End Sub

    Public ReadOnly Property Application() As DsApplication
        Get
            Return mvarApplication
        End Get
    End Property

    Public ReadOnly Property Project() As DsProjectInfo
        Get
            Return mvarProject
        End Get
    End Property

    Public Property tblFolderTypeTable() As DsFolderTypeTable
        Get
            Return mvarFolderTypeTable
        End Get
        Set(ByVal Value As DsFolderTypeTable)
            mvarFolderTypeTable = Value
        End Set
    End Property

#Region " Database Connections "

    Public Function GetDs2Connection() As SwDbConnection
        Return New SwDbConnection(Project.Ds2FileFullPath)
    End Function

    Public Function GetDs2Command(ByRef strError As String) As SwDbCommand
        Return GetDs2Connection().Open(strError)
    End Function

    Public Function GetProjectDbConnection() As SwDbConnection
        Return New SwDbConnection(Project.ProjectDbFullPath)
    End Function

    Public Function GetProjectDbCommand(ByRef strError As String) As SwDbCommand
        Return GetProjectDbConnection().Open(strError)
    End Function

    ''' <summary>The project's systems (from the project database), by name; none when it can't be read.</summary>
    Public Function GetProjectSystemNames() As String()
        Dim strError As String = String.Empty
        Dim cmd As SwDbCommand = GetProjectDbCommand(strError)
        If cmd Is Nothing Then Return New String() {}
        Dim dt As DataTable = cmd.ExecuteDataTable("SELECT DISTINCT System FROM VsdSystems ORDER BY System", "Systems", strError)
        cmd.CloseConnection()
        If dt Is Nothing Then Return New String() {}
        Return dt.Rows.Cast(Of DataRow).Select(Function(dr) SwDataRow.GetStringValue(dr, "System", "", "")).ToArray()
    End Function

    Public Function GetPartsDbConnection() As SwDbConnection
        Return New SwDbConnection(Application.PartsDatabasePath)
    End Function

    Public Function GetPartsDbCommand(ByRef strError As String) As SwDbCommand
        Return GetPartsDbConnection().Open(strError)
    End Function

    ''' <summary>
    ''' The part properties (system library) database in the application's Db folder.
    ''' </summary>
    Public Shared Function GetPartPropsDbFileName() As String
        Return SwFile.ApplicationPathWithTrailingSlash() & "Db\System Library.mdb"
    End Function

#End Region

#Region " Dialog Parameters "

    ''' <summary>
    ''' Saves the form's window state, location and size to the INI [Dialogs] section under the
    ''' form's name, and returns that name.
    ''' </summary>
    Public Function SaveDialogParametersToIni(ByVal frm As System.Windows.Forms.Form) As String
        Dim strDialog As String = frm.Name
        With Application.IniFile
            .WriteEntry("Dialogs", strDialog & "WindowState", CInt(frm.WindowState).ToString)
            ' A minimized or maximized form reports its restored bounds.
            Dim rect As System.Drawing.Rectangle = frm.Bounds
            If frm.WindowState <> System.Windows.Forms.FormWindowState.Normal Then rect = frm.RestoreBounds
            .WriteEntry("Dialogs", strDialog & "Left", rect.Left.ToString)
            .WriteEntry("Dialogs", strDialog & "Top", rect.Top.ToString)
            .WriteEntry("Dialogs", strDialog & "Width", rect.Width.ToString)
            .WriteEntry("Dialogs", strDialog & "Height", rect.Height.ToString)
        End With
        Return strDialog
    End Function

    ''' <summary>
    ''' Restores what SaveDialogParametersToIni wrote for this form, if anything, and returns the
    ''' form's name.
    ''' </summary>
    Public Function LoadDialogParametersFromIni(ByVal frm As System.Windows.Forms.Form) As String
        Dim strDialog As String = frm.Name
        With Application.IniFile
            If .EntryExists("Dialogs", strDialog & "Width") Then
                frm.StartPosition = System.Windows.Forms.FormStartPosition.Manual
                frm.Bounds = New System.Drawing.Rectangle( _
                    .ReadInteger("Dialogs", strDialog & "Left", frm.Left), _
                    .ReadInteger("Dialogs", strDialog & "Top", frm.Top), _
                    .ReadInteger("Dialogs", strDialog & "Width", frm.Width), _
                    .ReadInteger("Dialogs", strDialog & "Height", frm.Height))
                frm.WindowState = CType(.ReadInteger("Dialogs", strDialog & "WindowState", 0), System.Windows.Forms.FormWindowState)
            End If
        End With
        Return strDialog
    End Function

#End Region

End Class
