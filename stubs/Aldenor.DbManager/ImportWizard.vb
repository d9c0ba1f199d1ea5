' Stand-in for the maker's parts-database manager (DbManager) import wizard: a dialog that picks a
' source parts database (starting in the DbManager folder, last choice kept in the INI section),
' lets the caller's callback validate it, and imports the chosen parts tables of it into the
' target parts database through Aldenor.Data: each chosen table's rows replace the target's.
Namespace Aldenor.DbManager

    Public Class ImportWizard

        Public Delegate Function PreImportValidateSourceDatabaseCallbackDelegate(ByVal strDatabaseFileName As String) As String

        Public PreImportValidateSourceDatabaseCallback As PreImportValidateSourceDatabaseCallbackDelegate

        Private mstrTitle As String
        Private micoIcon As Icon
        Private mstrTargetDatabase As String
        Private mobjIniFile As Aldenor.IO.SwIniFile
        Private mstrIniSection As String
        Private mstrDbManagerPath As String

        Private WithEvents frmWizard As Form
        Private txtSource As TextBox
        Private WithEvents btnBrowse As Button
        Private clbTables As CheckedListBox
        Private WithEvents btnImport As Button
        Private lblStatus As Label
        Private mstrResult As String = String.Empty

        Public Sub New(ByVal strTitle As String, ByVal icoIcon As Icon, ByVal strTargetDatabase As String, _
                       ByVal objIniFile As Aldenor.IO.SwIniFile, ByVal strIniSection As String, ByVal strDbManagerPath As String)
            mstrTitle = strTitle
            micoIcon = icoIcon
            mstrTargetDatabase = strTargetDatabase
            mobjIniFile = objIniFile
            mstrIniSection = strIniSection
            mstrDbManagerPath = strDbManagerPath
            BuildForm()
        End Sub

        Public Property SourceDatabase() As String
            Get
                Return txtSource.Text
            End Get
            Set(ByVal Value As String)
                txtSource.Text = Value
            End Set
        End Property

        ' Shows the wizard; returns the error text of the last import tried, or "".
        Public Function ShowImportWizardDialog() As String
            If mobjIniFile IsNot Nothing Then SourceDatabase = mobjIniFile.ReadEntry(mstrIniSection, "LastSourceDatabase", "", False)
            frmWizard.ShowDialog()
            frmWizard.Dispose()
            Return mstrResult
        End Function

        Private Sub BuildForm()
            frmWizard = New Form()
            frmWizard.Text = mstrTitle & " - Database Manager Import"
            If micoIcon IsNot Nothing Then frmWizard.Icon = micoIcon
            frmWizard.FormBorderStyle = FormBorderStyle.FixedDialog
            frmWizard.StartPosition = FormStartPosition.CenterParent
            frmWizard.ClientSize = New Size(460, 330)
            Dim lblSource As New Label() With {.Text = "Source parts database:", .Bounds = New Rectangle(12, 12, 300, 18)}
            txtSource = New TextBox() With {.Bounds = New Rectangle(12, 32, 350, 20)}
            btnBrowse = New Button() With {.Text = "Browse...", .Bounds = New Rectangle(370, 30, 78, 24)}
            Dim lblTables As New Label() With {.Text = "Parts tables to import into " & mstrTargetDatabase & ":", .Bounds = New Rectangle(12, 64, 436, 18)}
            clbTables = New CheckedListBox() With {.Bounds = New Rectangle(12, 84, 436, 180), .CheckOnClick = True}
            lblStatus = New Label() With {.Bounds = New Rectangle(12, 270, 436, 18)}
            btnImport = New Button() With {.Text = "Import", .Bounds = New Rectangle(290, 295, 75, 25)}
            Dim btnClose As New Button() With {.Text = "Close", .DialogResult = DialogResult.Cancel, .Bounds = New Rectangle(373, 295, 75, 25)}
            frmWizard.Controls.AddRange(New Control() {lblSource, txtSource, btnBrowse, lblTables, clbTables, lblStatus, btnImport, btnClose})
            frmWizard.CancelButton = btnClose
            AddHandler txtSource.Leave, Sub() ListSourceTables()
        End Sub

        Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
            Using dlgOpen As New OpenFileDialog()
                dlgOpen.Title = "Select the Source Parts Database"
                dlgOpen.Filter = "Parts Databases (*.mdb)|*.mdb|All Files (*.*)|*.*"
                dlgOpen.InitialDirectory = mstrDbManagerPath
                If dlgOpen.ShowDialog(frmWizard) = DialogResult.OK Then
                    SourceDatabase = dlgOpen.FileName
                    ListSourceTables()
                End If
            End Using
        End Sub

        ' Lists the source's parts tables (Parts and Parts_*), all checked.
        Public Function ListSourceTables() As String
            clbTables.Items.Clear()
            Dim strError As String = String.Empty
            If Not File.Exists(SourceDatabase) Then Return "The source database '" & SourceDatabase & "' cannot be found."
            Dim objSource As New Aldenor.Data.SwDbConnection(SourceDatabase)
            Dim dtTables As DataTable = objSource.ExecuteDataTable("SELECT name FROM sqlite_master WHERE type = 'table' AND (name = 'Parts' OR name LIKE 'Parts!_%' ESCAPE '!') ORDER BY name", "Tables", strError)
            If dtTables Is Nothing Then Return strError
            For Each drTable As DataRow In dtTables.Rows
                clbTables.Items.Add(CStr(drTable(0)), True)
            Next
            Return String.Empty
        End Function

        Private Sub btnImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImport.Click
            frmWizard.Cursor = Cursors.WaitCursor
            mstrResult = Import()
            frmWizard.Cursor = Cursors.Default
            If mstrResult <> String.Empty Then
                lblStatus.Text = "Import failed."
                MessageBox.Show(mstrResult, frmWizard.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                lblStatus.Text = "Imported " & clbTables.CheckedItems.Count & " table(s) from " & Path.GetFileName(SourceDatabase) & "."
            End If
        End Sub

        ' Validates the source through the callback, then copies each checked table into the target.
        Public Function Import() As String
            If clbTables.Items.Count = 0 Then
                Dim strListError As String = ListSourceTables()
                If strListError <> String.Empty Then Return strListError
            End If
            If clbTables.CheckedItems.Count = 0 Then Return "There are no parts tables selected to import."
            If PreImportValidateSourceDatabaseCallback IsNot Nothing Then
                Dim strValidation As String = PreImportValidateSourceDatabaseCallback(SourceDatabase)
                If strValidation <> String.Empty Then Return strValidation
            End If
            For Each strTable As String In clbTables.CheckedItems
                lblStatus.Text = "Importing " & strTable & "..."
                Application.DoEvents()
                Dim strError As String = Aldenor.Data.SwOleDb.CopyIntoTable(SourceDatabase, mstrTargetDatabase, "SELECT * FROM [" & strTable & "]", strTable)
                If strError <> String.Empty Then Return "Unable to import " & strTable & ": " & strError
            Next
            If mobjIniFile IsNot Nothing Then mobjIniFile.WriteEntry(mstrIniSection, "LastSourceDatabase", SourceDatabase)
            Return String.Empty
        End Function

    End Class

End Namespace
