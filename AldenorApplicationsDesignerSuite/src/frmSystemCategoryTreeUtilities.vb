' Provides a utility form that reads the system library categories, properties and property values
' from the part properties database and dumps them as comma-separated text, both into the
' txtOutput box and into the file named in fnbCsvOutput. The dump button clears the box, runs the
' dump and shows any error text it returns.
Imports Aldenor.Data
Imports Aldenor.IO

Public Class frmSystemCategoryTreeUtilities

    Private Sub frmSystemCategoryTreeUtilities_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Default output path; the file name box can change it before the dump runs.
        fnbCsvOutput.FileName = "C:\Temp\System Categories.csv"

    End Sub

    Private Sub btnDump_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDump.Click

        Dim strError As String

        Me.txtOutput.Clear()
        strError = DumpSystemCategoryTree()
        If strError <> String.Empty Then
            MessageBox.Show(strError)
        End If

    End Sub

    ''' <summary>
    ''' Returns an empty string on success, otherwise the error text; any failed open, query or
    ''' write skips to Done, which closes the connection on every path.
    ''' </summary>
    Private Function DumpSystemCategoryTree() As String

        Dim strError As String = String.Empty
        Dim strSql As String
        Dim tblCategory As DataTable
        Dim tblProperty As DataTable
        Dim tblPropertyValue As DataTable
        Dim viewProperties As DataView
        Dim viewPropertyValues As DataView
        Dim rowCategory As DataRow
        Dim strCategoryID As String
        Dim strCategoryName As String
        Dim rowProperty As DataRow
        Dim drvProperty As DataRowView
        Dim strPropertyID As String
        Dim strPropertyName As String
        Dim rowPropertyValue As DataRow
        Dim drvPropertyValue As DataRowView
        Dim strText As System.Text.StringBuilder
        Dim cn As SwDbConnection

        cn = New SwDbConnection(DsGlobals.GetPartPropsDbFileName())
        Dim cm As SwDbCommand = cn.Open(strError)
        If cm Is Nothing Then
            GoTo Done
        End If

        strSql = "SELECT * FROM tblSystemLibraryCategories ORDER BY CategoryDisplayOrder"
        tblCategory = cm.ExecuteDataTable(strSql, "Categories", strError)
        If tblCategory Is Nothing Then
            GoTo Done
        End If

        strSql = "SELECT * FROM tblSystemLibraryProperties ORDER BY PropertyDisplayOrder"
        tblProperty = cm.ExecuteDataTable(strSql, "Properties", strError)
        If tblProperty Is Nothing Then
            GoTo Done
        End If
        viewProperties = New DataView(tblProperty)

        strSql = "SELECT * FROM tblSystemLibraryPropertyValues ORDER BY PropertyValueDisplayOrder"
        tblPropertyValue = cm.ExecuteDataTable(strSql, "Properties", strError)
        If tblPropertyValue Is Nothing Then
            GoTo Done
        End If
        viewPropertyValues = New DataView(tblPropertyValue)

        ' All three tables are already loaded in memory, so the connection can close before the
        ' rows are walked through the DataViews.
        cn.Close()

        strText = New System.Text.StringBuilder

        ' Enumerate Categories:
        For Each rowCategory In tblCategory.Rows

            strCategoryID = SwDataRow.GetStringValue(rowCategory, "CategoryID")
            strCategoryName = SwDataRow.GetStringValue(rowCategory, "CategoryName")

            ' Properties are narrowed to the current category here, and values further down to
            ' both the category and the property ID.
            viewProperties.RowFilter = "CategoryID = '" & strCategoryID & "'"
            For Each drvProperty In viewProperties
                rowProperty = drvProperty.Row
                strPropertyID = SwDataRow.GetStringValue(rowProperty, "PropertyID")
                strPropertyName = SwDataRow.GetStringValue(rowProperty, "PropertyName")
                viewPropertyValues.RowFilter = "CategoryID = '" & strCategoryID & "' AND PropertyID = '" & strPropertyID & "'"
                ' Each property yields one line of category, property and then each value followed
                ' by " ;", e.g. Pumps,Size,Small ;Large ; and a blank line separates categories.
                strText.Append(strCategoryName & "," & strPropertyName & ",")
                For Each drvPropertyValue In viewPropertyValues
                    rowPropertyValue = drvPropertyValue.Row
                    strText.Append(SwDataRow.GetStringValue(rowPropertyValue, "PropertyValueDisplayText") & " ;")
                Next
                strText.Append(vbCrLf)
            Next

            strText.Append(vbCrLf)
        Next

        Me.txtOutput.Text = strText.ToString

        ' Write details to a file:
        strError = SwFile.FileWriteAll(Me.fnbCsvOutput.FileName, strText.ToString)
        ' The success message shows only when FileWriteAll returns an empty string; any other text
        ' goes back to btnDump_Click, which shows it.
        If strError = String.Empty Then
            System.Windows.Forms.MessageBox.Show("File Exported to '" & Me.fnbCsvOutput.FileName & "'")
        End If

Done:
        cn.Close()
        Return strError

    End Function

End Class
