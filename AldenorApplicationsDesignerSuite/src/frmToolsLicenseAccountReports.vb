' Builds a query over the chosen .mdb license database, either listing active accounts with their
' current key, site and user, or counting active accounts per site. Optional filters are appended
' to the WHERE clause before the GROUP BY and ORDER BY. The result can lose rows for a fixed set
' of site numbers, then gains four integer product columns read from the reversed AccessFlags
' string. It is finally handed to one of two Excel report templates, picked by the same totals
' checkbox that shaped the query.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic
Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Office.DseReports
Imports Aldenor.Types

Public Class frmToolsLicenseAccountReports

    Private Sub frmToolsLicenseAccountReports_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.fnbLicenseDatabase.FileName = "E:\Jordan Miller 2\Databases\DS2002 Licenses.mdb"
        ' The expiry filter defaults to three months before today, with the time part cut to
        ' midnight.
        Me.dtpExpiresAfter.Value = Now.AddMonths(-3).Date
    End Sub

    Private Sub btnRunReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunReport.Click
        Dim strError As String = String.Empty
        Dim strSelectName As String = String.Empty
        ' The connection is built from whatever file name the box holds at click time, so editing
        ' the path after load takes effect.
        Dim cnxn As SwDbConnection = New SwDbConnection(Me.fnbLicenseDatabase.FileName)
        Dim dt As DataTable

        ' Run the report 
        If (Me.chkTotalByCompany.Checked = False) Then
            ' The LEFT JOINs keep accounts that lack a current key, site or user. NextExpires is
            ' the expiry of the key whose seq equals CurrentSeq.
            strSelectName = "SELECT LicenseKeys.ExpiryDate AS NextExpires, LicenseAccts.*, Sites.Company, Sites.City, Sites.State, Sites.Zip, Sites.Phone, Users.FirstName, Users.LastName, Users.Email " & _
            "FROM ((LicenseAccts LEFT JOIN LicenseKeys ON LicenseAccts.CurrentSeq = LicenseKeys.seq) LEFT JOIN Sites ON LicenseAccts.SiteNumber = Sites.SiteNumber) LEFT JOIN Users ON LicenseKeys.UserNumber = Users.UserNumber " & _
            "WHERE (LicenseAccts.Active = True) "

        Else
            ' Every non-aggregate column here must also appear in the GROUP BY that is added at
            ' the end.
            strSelectName = "SELECT Sites.SiteNumber, Sites.Company, Sites.City, Sites.State, Count(LicenseAccts.AcctNumber) AS LicenseCount " & _
                "FROM (LicenseAccts LEFT JOIN LicenseKeys ON LicenseAccts.CurrentSeq = LicenseKeys.seq) LEFT JOIN Sites ON LicenseAccts.SiteNumber = Sites.SiteNumber " & _
                "WHERE (LicenseAccts.Active = True) "
        End If
        ' The extra conditions are appended straight after the WHERE clause, so they must come
        ' before the GROUP BY and ORDER BY text.
        If (Me.chkOnlyLicensesInUse.Checked) Then
            strSelectName += " AND (LicenseAccts.CurrentSeq > 0)"
        End If
        If (Me.dtpExpiresAfter.Checked) Then
            ' Accounts with no matching key have a null ExpiryDate, so this comparison drops them.
            strSelectName += " AND (LicenseKeys.ExpiryDate > " & StrSqlDate(Me.dtpExpiresAfter.Value, True) & ") "
        End If

        If (Me.chkTotalByCompany.Checked) Then
            strSelectName += " GROUP BY Sites.SiteNumber, Sites.Company, Sites.City, Sites.State "
        End If

        ' Always order by company name
        strSelectName += " ORDER BY Sites.Company"

        dt = cnxn.ExecuteDataTable(strSelectName, "Accounts", strError)

        If (strError <> String.Empty) Then
            ' Error querying the table

        Else
            ' Table was opened successfully so will run a report
            '----------------------------------------------------
            If (Me.chkExcludeFenratraAndOtherExceptions.Checked) Then
                ' Filter out FENRATRA and other exceptions
                Dim bt() As Integer = {40, 185, 189}
                Dim drSite As DataRow
                Dim lngSite As Integer

                ' Delete only marks each matching row, and AcceptChanges then removes the marked
                ' rows from the table.
                For Each drSite In dt.Rows
                    lngSite = SwDataRow.GetIntegerValue(drSite, "SiteNumber", 0, 0)
                    If (Array.IndexOf(bt, lngSite) >= 0) Then
                        drSite.Delete()
                    End If
                Next
                dt.AcceptChanges()
            End If

            ' Since a report line can have either DS, IAS or OAE (or all), there needs to be flags indicating 
            ' if DS, IAS or OAE is there.
            ' AccessFlags is reversed string of flags.
            dt.Columns.Add("IsDsAcct", GetType(Integer), "")
            dt.Columns.Add("IsWpuAcct", GetType(Integer), "")
            dt.Columns.Add("IsIasAcct", GetType(Integer), "")
            dt.Columns.Add("IsOaeAcct", GetType(Integer), "")

            Dim dr As DataRow
            Dim strFlags As String

            For Each dr In dt.Rows
                ' Reversing makes position 1 the last character of AccessFlags. Mid past the end
                ' returns an empty string, so a flag beyond a short string reads as 0.
                strFlags = StrReverse(SwDataRow.GetStringValue(dr, "AccessFlags", "", ""))

                dr("IsDsAcct") = IIf(Mid(strFlags, 1, 1) = "1", 1, 0)
                ' Either bit 10 or bit 17 sets WPU, so every row flagged IAS is also flagged WPU.
                dr("IsWpuAcct") = IIf((Mid(strFlags, 10, 1) = "1" Or Mid(strFlags, 17, 1) = "1"), 1, 0)
                dr("IsIasAcct") = IIf(Mid(strFlags, 17, 1) = "1", 1, 0)
                dr("IsOaeAcct") = IIf(Mid(strFlags, 25, 1) = "1", 1, 0)
            Next

            Dim fn As String = String.Empty
            If (Me.chkTotalByCompany.Checked) Then
                ' The template must match the query's column set, so it follows the same checkbox.
                fn = SwFile.ApplicationPathWithTrailingSlash & "Reports\Admin\License Account Totals.xls"
            Else
                fn = SwFile.ApplicationPathWithTrailingSlash & "Reports\Admin\License Accounts.xls"
            End If

            Dim r As New DseReport(fn, dt)
            Dim wb As Excel.Workbook = r.RunReport(DseReportFlags.SaveFileOnNewFileName Or DseReportFlags.CloseWhenComplete)

        End If

        ' This check sits outside the report branch, so a failed query skips the report and shows
        ' the error together with the SQL text.
        If (strError <> String.Empty) Then
            ' Error querying the table
            MessageBox.Show(StrSqlErrorMsg("Unable to query table", strError, strSelectName))
        End If

    End Sub

End Class
