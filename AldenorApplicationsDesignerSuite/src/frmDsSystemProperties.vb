Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Office
Imports Aldenor.Windows.Forms

''' <summary>
''' The system properties of a drawing: its title and its place in the System Library's categories
''' (tblSystemLibraryCategories/Properties/PropertyValues). They are kept in the file's document
''' properties: the title as the summary Title, the rest as the custom property
''' "Ds.System.PropertyCodeString" = two-digit category ID, then a two-character value code for
''' each of the category's properties in display order (blank when not chosen).
''' Mode 1 edits them; mode 2 (sending a drawing to the library) also requires a category.
''' </summary>
Partial Public Class frmDsSystemProperties

    Public Const PROPERTY_CODE_STRING As String = "Ds.System.PropertyCodeString"

    Dim mvarFileName As String = ""
    Dim mvarMode As Integer
    Dim mvarTitle As String = ""
    Dim mvarCodeString As String = ""
    Dim mtblCategories As DataTable
    Dim mtblProperties As DataTable
    Dim mtblValues As DataTable
    Dim mcolValueCombos As New List(Of ComboBox)

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads the file's properties and the library categories. Called again to reuse the form for
    ''' another file.
    ''' </summary>
    Public Sub Initialize(ByVal objGlobals As DsGlobals, ByVal strFileName As String, ByVal intMode As Integer)
        Dim strError As String = ""
        Dim cn As New SwDbConnection(DsGlobals.GetPartPropsDbFileName())
        Dim cm As SwDbCommand = cn.Open(strError)
        Dim row As DataRow

        mvarFileName = strFileName
        mvarMode = intMode
        ' The code string is read before the categories are listed, so the loop below can
        ' preselect the file's own category by its first two characters.
        mvarCodeString = SwOleFileProperties.GetCustomPropertyValueString(strFileName, PROPERTY_CODE_STRING)
        mvarTitle = FileTitle(strFileName)

        ' When the database cannot be opened, cm is Nothing and strError holds the reason; the
        ' queries are skipped.
        If Not cm Is Nothing Then
            mtblCategories = cm.ExecuteDataTable("SELECT * FROM tblSystemLibraryCategories ORDER BY CategoryDisplayOrder", "Categories", strError)
            mtblProperties = cm.ExecuteDataTable("SELECT * FROM tblSystemLibraryProperties ORDER BY PropertyDisplayOrder", "Properties", strError)
            mtblValues = cm.ExecuteDataTable("SELECT * FROM tblSystemLibraryPropertyValues ORDER BY PropertyValueDisplayOrder", "Values", strError)
            cn.Close()
        End If
        ' If any of the three tables failed to load, all three are replaced by empty tables, so
        ' the later Select calls and row loops still work and only "(None)" is offered.
        If mtblCategories Is Nothing OrElse mtblProperties Is Nothing OrElse mtblValues Is Nothing Then
            mtblCategories = New DataTable : mtblProperties = New DataTable : mtblValues = New DataTable
            lblError.Text = "Unable to read the System Library categories: " & strError
        End If

        Me.Text = "System Properties - " & SwFile.FileSpecFileName(strFileName)
        txtTitle.Text = mvarTitle
        cbxCategory.Items.Clear()
        ' Value "0" stands for no category: an empty or non-numeric code string also yields 0 from
        ' CategoryID.
        cbxCategory.Items.Add(New SwListBoxItem("(None)", "0"))
        ' Setting SelectedIndex raises SelectedIndexChanged, which rebuilds the property combos;
        ' the explicit call after the loop builds them for the final selection.
        cbxCategory.SelectedIndex = 0
        For Each row In mtblCategories.Rows
            cbxCategory.Items.Add(New SwListBoxItem(SwDataRow.GetStringValue(row, "CategoryName"), SwDataRow.GetStringValue(row, "CategoryID")))
            ' Val compares the IDs as numbers, so a stored "07" matches a CategoryID of 7.
            If Val(SwDataRow.GetStringValue(row, "CategoryID")) = CategoryID(mvarCodeString) Then cbxCategory.SelectedIndex = cbxCategory.Items.Count - 1
        Next
        LoadPropertyCombos()
    End Sub

    ' The summary Title of the file; "" when it has none.
    Friend Shared Function FileTitle(ByVal strFileName As String) As String
        Dim objProps As New SwOleFileProperties

        FileTitle = ""
        If SwOleFileProperties.HasOleFileProperties(strFileName) Then
            objProps.OpenFile(strFileName, True)
            FileTitle = objProps.SummaryProperties.Title
            objProps.CloseFile()
        End If
    End Function

    Friend Shared Function CategoryID(ByVal strCodeString As String) As Integer
        ' Val of the first two characters, so "03A1B2" gives 3, and an empty or unreadable prefix
        ' gives 0.
        CategoryID = Val(Aldenor.Types.SwString.StrLeft(strCodeString, 2))
    End Function

    ' The value code of the category's intIndex-th property in the code string.
    Private Shared Function ValueCode(ByVal strCodeString As String, ByVal intIndex As Integer) As String
        ' Property i's code sits at characters 3+2i and 4+2i; for "03A1B2", index 1 gives "B2". A
        ' string too short to reach it returns "", the same as an unset property.
        If strCodeString.Length < 2 + intIndex * 2 + 1 Then Return ""
        ' Trim turns the two-space code of an unset property into "".
        ValueCode = Mid(strCodeString, 3 + intIndex * 2, 2).Trim()
    End Function

    Private Function CategoryProperties(ByVal intCategoryID As Integer) As DataRow()
        ' The display order here must match the order btnOK_Click writes the codes and ValueCode
        ' reads them, or the codes land on the wrong property.
        CategoryProperties = mtblProperties.Select("CategoryID = " & intCategoryID, "PropertyDisplayOrder")
    End Function

    Private Function PropertyValues(ByVal intCategoryID As Integer, ByVal rowProperty As DataRow) As DataRow()
        PropertyValues = mtblValues.Select("CategoryID = " & intCategoryID & " AND PropertyID = " & _
            SwDataRow.GetIntegerValue(rowProperty, "PropertyID"), "PropertyValueDisplayOrder")
    End Function

    ' One label and value list per property of the chosen category, set from the file's codes when
    ' the category is the file's own.
    Private Sub LoadPropertyCombos()
        Dim intCategoryID As Integer = Val(CType(cbxCategory.SelectedItem, SwListBoxItem).ValueText)
        Dim rowProperty As DataRow
        Dim rowValue As DataRow
        Dim lbl As Label
        Dim cbx As ComboBox
        Dim intIndex As Integer = 0

        pnlProperties.Controls.Clear()
        mcolValueCombos.Clear()
        For Each rowProperty In CategoryProperties(intCategoryID)
            lbl = New Label
            lbl.Text = SwDataRow.GetStringValue(rowProperty, "PropertyName") & ":"
            lbl.SetBounds(0, intIndex * 28 + 4, 120, 16)
            cbx = New ComboBox
            cbx.DropDownStyle = ComboBoxStyle.DropDownList
            cbx.SetBounds(128, intIndex * 28, 232, 21)
            ' The blank first item means "not chosen"; its empty value is padded to two spaces on
            ' save.
            cbx.Items.Add(New SwListBoxItem("", ""))
            cbx.SelectedIndex = 0
            For Each rowValue In PropertyValues(intCategoryID, rowProperty)
                cbx.Items.Add(New SwListBoxItem(SwDataRow.GetStringValue(rowValue, "PropertyValueDisplayText"), SwDataRow.GetStringValue(rowValue, "PropertyValue")))
                ' A stored code is applied only when the listed category is the file's own; the
                ' same intIndex positions it in the code string.
                If intCategoryID = CategoryID(mvarCodeString) AndAlso ValueCode(mvarCodeString, intIndex) = SwDataRow.GetStringValue(rowValue, "PropertyValue") Then
                    cbx.SelectedIndex = cbx.Items.Count - 1
                End If
            Next
            pnlProperties.Controls.Add(lbl)
            pnlProperties.Controls.Add(cbx)
            ' mcolValueCombos keeps the combos in property display order; btnOK_Click writes one
            ' code per combo in this order.
            mcolValueCombos.Add(cbx)
            intIndex = intIndex + 1
        Next
    End Sub

    ''' <summary>
    ''' The file's title, category and property values as RTF for the main window's properties pane.
    ''' </summary>
    Public Function GetPropertiesForRtfDisplay() As String
        ' Built from the title and code string as last read or saved, not from unsaved edits in
        ' the dialog; Initialize must have loaded the tables first.
        Dim sb As New System.Text.StringBuilder
        Dim intCategoryID As Integer = CategoryID(mvarCodeString)
        Dim rowCategory() As DataRow = mtblCategories.Select("CategoryID = " & intCategoryID)
        Dim rowProperty As DataRow
        Dim rowValue As DataRow
        Dim strValue As String
        Dim intIndex As Integer = 0

        sb.Append("{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\f0\fs18 ")
        sb.Append("\b Title:\b0  " & RtfText(mvarTitle) & "\par ")
        If rowCategory.Length > 0 Then
            sb.Append("\b System:\b0  " & RtfText(SwDataRow.GetStringValue(rowCategory(0), "CategoryName")) & "\par ")
            For Each rowProperty In CategoryProperties(intCategoryID)
                strValue = ValueCode(mvarCodeString, intIndex)
                For Each rowValue In PropertyValues(intCategoryID, rowProperty)
                    ' When no value row matches the stored code, the raw code is shown; an unset
                    ' property shows blank.
                    If SwDataRow.GetStringValue(rowValue, "PropertyValue") = strValue Then strValue = SwDataRow.GetStringValue(rowValue, "PropertyValueDisplayText")
                Next
                sb.Append("\b " & RtfText(SwDataRow.GetStringValue(rowProperty, "PropertyName")) & ":\b0  " & RtfText(strValue) & "\par ")
                intIndex = intIndex + 1
            Next
        End If
        sb.Append("}")
        Return sb.ToString()
    End Function

    Private Shared Function RtfText(ByVal strText As String) As String
        ' Backslashes are escaped first so the backslashes added before braces are not doubled.
        RtfText = strText.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function

    Private Sub cbxCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCategory.SelectedIndexChanged
        LoadPropertyCombos()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strCategoryID As String = CType(cbxCategory.SelectedItem, SwListBoxItem).ValueText
        Dim sbCode As New System.Text.StringBuilder
        Dim cbx As ComboBox
        Dim strError As String
        Dim objProps As New SwOleFileProperties

        ' Only mode 2, sending to the library, insists on a category; mode 1 may save "(None)".
        If mvarMode = 2 AndAlso Val(strCategoryID) = 0 Then
            MessageBox.Show("Please choose the system's category before sending it to the library.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The category ID is written as two digits, so 3 becomes "03".
        sbCode.Append(Format(CInt(Val(strCategoryID)), "00"))
        For Each cbx In mcolValueCombos
            ' PadRight(2) keeps each property's slot two characters wide even when unset, so later
            ' codes stay at their positions.
            sbCode.Append(CType(cbx.SelectedItem, SwListBoxItem).ValueText.PadRight(2))
        Next

        ' TrimEnd drops trailing unset slots: codes A1, blank, B2 in category 3 give "03A1  B2",
        ' while A1, B2, blank give "03A1B2". ValueCode treats the missing tail as blank.
        strError = SwOleFileProperties.SetCustomPropertyValue(mvarFileName, PROPERTY_CODE_STRING, sbCode.ToString().TrimEnd())
        If strError = "" Then
            Try
                ' The title is written only after the code string was saved, so a failure here
                ' leaves the new code string in place with the old title.
                objProps.OpenFile(mvarFileName, False)
                objProps.SummaryProperties.Title = txtTitle.Text
                objProps.SaveFile()
                objProps.CloseFile()
            Catch ex As Exception
                strError = ex.Message
            End Try
        End If
        If strError <> "" Then
            MessageBox.Show(strError, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The cached title and code string change only after both writes succeed, so
        ' GetPropertiesForRtfDisplay shows what is in the file.
        mvarTitle = txtTitle.Text
        mvarCodeString = sbCode.ToString().TrimEnd()
        Me.DialogResult = DialogResult.OK
        ' Hide rather than Close keeps the instance, so the caller can read DialogResult and call
        ' Initialize again for another file.
        Me.Hide()
    End Sub

End Class
