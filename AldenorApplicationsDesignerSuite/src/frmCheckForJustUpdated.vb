Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Types

Public Class frmCheckForJustUpdated

    ''' <summary>
    ''' Returns False when the version check fails or on a first launch, and True only after the
    ''' form's controls have been filled, so the result tells the caller whether there is anything
    ''' to show.
    ''' </summary>
    Public Function Initialize() As Boolean

        Dim strVersionNumberLastLaunched As String
        Dim strLastKnownDefaultPartsDatabasePath As String
        Dim blnPartsDatabaseIsPointedToDefaultPartsDatabase As Boolean

        ' -----------------------------------------------------------------------------------------
        ' Copy the default parts database using "Parts_Original.mdb" to "Parts.mdb"
        ' -----------------------------------------------------------------------------------------
        ' When a new parts database is shipped, it has to overwrite the "Parts.mdb" file so that we
        ' would lose the modified prices.  Therefore, we take a different approach by having a default
        ' parts database called "Parts_Original.mdb" and have Designer Suite read and write to 
        ' "Parts.mdb" database.  Therefore, when a parts database change occurs, we just copy the
        ' "Parts_Original.mdb" to "Parts.mdb" which just brings in whatever changes that were
        ' done to the original database.."

        strVersionNumberLastLaunched = gDsGlobals.Application.IniFile.ReadEntry("application", _
                                                                                "LastVersionLaunched", _
                                                                                "3.0.53", _
                                                                                False)

        ' The version is recorded before the comparison below. Later launches therefore read this
        ' build's number back, whether or not this launch goes on to copy the database.
        gDsGlobals.Application.IniFile.WriteEntry("application", _
                                                  "LastVersionLaunched", _
                                                  "3.8.176")

        ' -----------------------------------------------------------------------------------------
        ' If the version check is not met then end the function and return to the caller.
        ' -----------------------------------------------------------------------------------------
        If Not SwString.StrVersionNumberIsLater(strVersionNumberLastLaunched, "3.8.176") Then Return False

        ' -----------------------------------------------------------------------------------------
        ' Copy over the Parts_Original.mdb over Parts.mdb when an a new version is installed
        ' -----------------------------------------------------------------------------------------
        Dim strAppPath As String = SwFile.ApplicationPathWithTrailingSlash() & "Db\"

        ' Replacing Parts.mdb discards any prices edited in it. This is why the multiplier
        ' defaults are reapplied further down.
        SwFile.FileCopy(strAppPath & "Parts_Original.mdb", strAppPath & "Parts.mdb", True)

        ' -----------------------------------------------------------------------------------------
        ' Check if the database path has changed.  If so, take care of these details:
        '   1. Discount multipliers have changed...
        ' -----------------------------------------------------------------------------------------

        If gDsGlobals.Application.IsFirstTimeLaunch Then Return False


        '-------------------------------------------------
        ' If we get here, it means that the parts database had been changed
        '-------------------------------------------------

        ' Load in the default discount multipliers.  This is relaying on the fact
        ' that any parts database changes will have "Parts_DiscountMultipliers.csv".
        ' If not, the LoadDefaultDiscountMultipliers() will not have anything to read
        ' and will do nothing.
        Dim strLoadError As String = LoadDefaultDiscountMultipliers()
        ' Only a non-empty error text is reported. When the CSV cannot be read the loader returns
        ' Nothing, which VB string comparison treats as equal to "", so no message appears.
        If strLoadError <> "" Then MessageBox.Show(strLoadError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)


        ' Populate the discount multipliers table
        txtDefaultDatabase.Text = gDsGlobals.Application.ApplicationPath & "Db\Parts.mdb"
        txtCurrentDatabase.Text = gDsGlobals.Application.PartsDatabasePath

        ' The paths are compared without regard to case, so "C:\App\Db\Parts.mdb" and
        ' "c:\app\db\parts.mdb" count as the same database.
        blnPartsDatabaseIsPointedToDefaultPartsDatabase = (txtDefaultDatabase.Text.ToLower = txtCurrentDatabase.Text.ToLower)
        ' Only the option matching the actual state is checked and enabled, so these options
        ' report the state and cannot be used to change it.
        optUsingDefault.Checked = blnPartsDatabaseIsPointedToDefaultPartsDatabase
        optUsingDefault.Enabled = blnPartsDatabaseIsPointedToDefaultPartsDatabase
        optUsingNonDefault.Checked = (Not blnPartsDatabaseIsPointedToDefaultPartsDatabase)
        optUsingNonDefault.Enabled = (Not blnPartsDatabaseIsPointedToDefaultPartsDatabase)

        ' Edits are saved to the default database file, so they are offered only when that file is
        ' the one in use.
        grpDiscountMultipliers.Enabled = blnPartsDatabaseIsPointedToDefaultPartsDatabase

        If blnPartsDatabaseIsPointedToDefaultPartsDatabase Then

            '----------------------------------------------
            ' Show the vendor discount multipliers 
            ' that we have in the database.
            '----------------------------------------------
            PopulateDiscountMultipliers()

        End If

        Return True

    End Function

    ''' <summary>
    ''' Reloads the list view from the DiscountMultipliers table, sorted by vendor and then code.
    ''' </summary>
    Private Sub PopulateDiscountMultipliers()

        Dim strDefaultMdbConnectionString As String
        Dim defaultMdbDbConnection As SwDbConnection
        Dim sql As String
        Dim dt As DataTable
        Dim dr As DataRow
        Dim lvItem As ListViewItem
        Dim command As SwDbCommand
        Dim strError As String

        ' The default database path in the text box serves directly as the connection string.
        strDefaultMdbConnectionString = txtDefaultDatabase.Text

        defaultMdbDbConnection = New SwDbConnection(strDefaultMdbConnectionString)
        ' Open reports failure through strError, and an empty string means success.
        command = defaultMdbDbConnection.Open(strError)

        If strError = "" Then

            sql = "SELECT * FROM DiscountMultipliers " & _
                  "ORDER BY VendorID, DiscountCode"
            dt = command.ExecuteDataTable(sql, "Multipliers", strError)
            ' A Nothing table means the query failed, and the current list is left untouched.
            If dt IsNot Nothing Then

                lvxDiscountMultipliers.Items.Clear()

                For Each dr In dt.Rows

                    lvItem = New ListViewItem(SwDataRow.GetStringValue(dr, "VendorID"))
                    lvItem.SubItems.Add(SwDataRow.GetStringValue(dr, "DiscountCode"))
                    ' The multiplier is shown with four decimals, so 0.85 appears as "0.8500".
                    lvItem.SubItems.Add(SwDouble.Format(SwDataRow.GetDoubleValue(dr, "DiscountMultiplier"), "0.0000"))

                    lvxDiscountMultipliers.Items.Add(lvItem)

                Next

            End If

        End If

        ' Close runs whether or not the open or the query succeeded.
        defaultMdbDbConnection.Close()

    End Sub

    Private Sub lvxDiscountMultipliers_SubItemClicked(ByVal sender As Object, _
                                        ByVal e As Aldenor.Windows.Forms.Controls.ListViewEx.SubItemEventArgs) _
                                                Handles lvxDiscountMultipliers.SubItemClicked

        ' Column 2 holds the multiplier, and it is the only column the user may edit. Vendor and
        ' code stay fixed because they identify the row to update.
        If e.SubItem = 2 Then
            ' This will let you edit the discount multiplier
            lvxDiscountMultipliers.StartEditing(txtDiscountMultiplierListViewEditField, e.Item, e.SubItem)
        End If

    End Sub

    Private Sub lvxDiscountMultipliers_SubItemAfterEditing(ByVal sender As Object, _
                                                           ByVal e As Aldenor.Windows.Forms.Controls.ListViewEx.SubItemEndEditingEventArgs) _
                                                           Handles lvxDiscountMultipliers.SubItemAfterEditing

        Dim strError As String

        If e.SubItem = 2 Then

            If e.Changed Then

                Dim dblDiscountMultipler As Double
                Dim sql As String
                Dim mdbConnectionString As SwDbConnection
                Dim command As SwDbCommand

                ' Text that does not parse as a number yields the -1 fallback, which then fails
                ' the range check below.
                dblDiscountMultipler = SwDouble.Parse(e.Item.SubItems(2).Text, -1)

                ' Only values from 0 to 2 are accepted. For example, "1.25" passes, while "2.5" or
                ' "-0.1" cancels the edit and the cell keeps its old value.
                If dblDiscountMultipler < 0 OrElse dblDiscountMultipler > 2 Then
                    e.Cancel = True
                    Return
                End If

                ' Start the action...
                mdbConnectionString = New SwDbConnection(txtDefaultDatabase.Text)
                command = mdbConnectionString.Open(strError)
                ' If the connection fails, setting e.Cancel rejects the edit, so the cell never
                ' shows a value that was not saved.
                If strError <> "" Then e.Cancel = True : Exit Sub

                ' The invariant culture keeps the decimal point a period whatever the locale, so
                ' 0.85 never becomes "0,85" inside the SQL. The row is matched on vendor and code
                ' only, so every row with that pair is set.
                sql = "UPDATE DiscountMultipliers SET DiscountMultiplier = " & dblDiscountMultipler.ToString(System.Globalization.CultureInfo.InvariantCulture) & " " & _
                      "WHERE VendorID = " & SwString.StrSql(e.Item.Text) & " " & _
                      "AND DiscountCode = " & SwString.StrSql(e.Item.SubItems(1).Text)
                command.ExecuteNonQuery(sql, strError)
                ' A failed update also cancels the edit, and the connection is closed before
                ' leaving.
                If strError <> "" Then
                    e.Cancel = True
                    mdbConnectionString.Close()
                    Exit Sub
                End If

                ' The stored value is shown in the list's own format, so typing ".9" displays
                ' "0.9000".
                e.Item.SubItems(2).Text = SwDouble.Format(dblDiscountMultipler, "0.0000")

                mdbConnectionString.Close()

            End If

        End If

    End Sub

    Private Sub btnRunDatabaseManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunDatabaseManager.Click

        Dim NewImportWizard As DbManager.ImportWizard
        Dim mdb As String

        NewImportWizard = New DbManager.ImportWizard("Designer Suite 2005", _
                                                     Me.Icon, _
                                                     txtCurrentDatabase.Text, _
                                                     gDsGlobals.Application.IniFile, _
                                                     "DbManager", _
                                                     gDsGlobals.Application.DbManagerPath)
        ' A non-empty string returned from the wizard is shown to the user as a message.
        mdb = NewImportWizard.ShowImportWizardDialog()

        If mdb <> String.Empty Then
            System.Windows.Forms.MessageBox.Show(mdb, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The form is hidden, not closed, so the same instance and its field values can be shown
        ' again.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Applies the shipped CSV of default multipliers to Parts.mdb. It returns the last error text,
    ''' or an empty string when every update succeeded.
    ''' </summary>
    Public Function LoadDefaultDiscountMultipliers() As String

        Dim strCsvFile As String
        Dim strCsv As String
        Dim strError As String

        strError = String.Empty
        strCsvFile = SwFile.ApplicationPathWithTrailingSlash() & "Db\Parts_DiscountMultipliers.csv"
        strCsv = SwFile.FileReadAll(strCsvFile, strError)
        ' When the CSV is missing or unreadable, the function exits without touching the database.
        If strError <> String.Empty Then Exit Function

        Dim mdb As String
        Dim dbConnection As SwDbConnection
        Dim lines() As String
        Dim strLine As String
        Dim strDatabaseName As String
        Dim strVendorID As String
        Dim strDiscountCode As String
        Dim strNewDiscountMultiplier As String
        Dim strSQL As String

        ' Updates go to Parts.mdb in the application's Db folder, the copy made in Initialize, and
        ' not to the configured parts database path.
        mdb = SwFile.ApplicationPathWithTrailingSlash() & "Db\Parts.mdb"

        dbConnection = New SwDbConnection(mdb)

        lines = SwString.SplitLines(strCsv, True)
        For Each strLine In lines
            If strLine <> String.Empty Then
                ' Each call takes the next comma-separated field from strLine. The line
                ' "Main,V10,C2,0.85" yields database Main, vendor V10, code C2 and multiplier
                ' 0.85.
                strDatabaseName = SwString.StrStripValue(strLine, ",")
                strVendorID = SwString.StrStripValue(strLine, ",")
                strDiscountCode = SwString.StrStripValue(strLine, ",")
                strNewDiscountMultiplier = SwString.StrStripValue(strLine, ",")

                ' Lines with an empty field or a non-numeric multiplier, such as
                ' "Main,V10,C2,abc", are skipped without any error.
                If strDatabaseName <> String.Empty AndAlso _
                   strVendorID <> String.Empty AndAlso _
                   strDiscountCode <> String.Empty AndAlso _
                   strNewDiscountMultiplier <> String.Empty AndAlso _
                   IsNumeric(strNewDiscountMultiplier) = True Then


                    ' Rows are matched on database name, vendor and code together.
                    strSQL = "UPDATE DiscountMultipliers SET DiscountMultiplier = " & strNewDiscountMultiplier & " " & _
                             "WHERE DatabaseName = " & SwString.StrSql(strDatabaseName) & " " & _
                             "AND VendorID = " & SwString.StrSql(strVendorID) & " " & _
                             "AND DiscountCode = " & SwString.StrSql(strDiscountCode)
                    dbConnection.ExecuteNonQuery(strSQL, strError)
                    ' The first failed update stops processing of the remaining lines. Updates
                    ' already made stay in place.
                    If strError <> String.Empty Then Exit For
                End If
            End If
        Next

        Return strError

    End Function


End Class
