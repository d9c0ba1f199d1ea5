Imports System.Data
Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite
Imports Aldenor.Data
Imports Excel = Microsoft.Office.Interop.Excel

' Jobs J41-J44: Tools > Options on the main window opened behind the licence.
Public Class OptionsJobsTests

    ' Runs actDialog on the Options dialog as Tools > Options opens it.
    Private Shared Sub InOptions(ByVal actDialog As Action(Of frmOptions))
        StartBehindLicence()
        Dim frm As frmProjectExplorer = OpenMainWindow()
        WhileShown(Of frmOptions)(actDialog, Sub() frm.mnuToolsOptions.PerformClick())
    End Sub

    ' Clicks a button as the user does, on its tab (and the tabs holding that) of the dialog.
    Private Shared Sub Click(ByVal btn As Button)
        Dim ctl As Control = btn
        While ctl.Parent IsNot Nothing
            If TypeOf ctl Is TabPage Then CType(ctl.Parent, TabControl).SelectedTab = CType(ctl, TabPage)
            ctl = ctl.Parent
        End While
        btn.PerformClick()
    End Sub

    Private Shared Function Column(ByVal strDatabase As String, ByVal strSql As String) As String()
        Dim strError As String = ""
        Dim dt As DataTable = New SwDbConnection(strDatabase).Open(strError).ExecuteDataTable(strSql, "T", strError)
        Assert.Equal("", strError)
        Return dt.Rows.Cast(Of DataRow).Select(Function(dr) dr(0).ToString).ToArray
    End Function

    ' J41: OK writes the application settings to the INI and rebuilds the MRU menu.
    <Fact>
    Public Sub J41_OptionsOkWritesTheSettingsToTheIni()
        InOptions(Sub(dlg)
                      dlg.nudMruFiles.Value = 6
                      dlg.chkAutoScanOnSave.Checked = True
                      dlg.btnOK.PerformClick()
                  End Sub)
        With gDsGlobals.Application.IniFile
            Assert.Equal({"6", "OnSave", "False"}, {.ReadEntry("misc", "mrucount", ""), .ReadEntry("misc", "AutoScanVisioDrawings", ""), .ReadEntry("misc", "AutoScanVisioDrawingsPrompt", "")})
            Assert.Equal(gDsGlobals.Application.DefaultProjectsPath, .ReadEntry("application", "ProjectPath", ""))
            Assert.Equal("None", .ReadEntry("PartsDbSubscription", "SubscribeTo", ""))
        End With
    End Sub

    ' J42: a trade and a software tag are added to the user database and removed again; a trade
    ' already listed is refused with a message.
    <Fact>
    Public Sub J42_TradesAndSoftwareTagsAreAddedAndRemovedInTheUserDatabase()
        Dim listSeen As New List(Of String)
        Using objAnswer As New MessageBoxAnswer("OK")
            InOptions(Sub(dlg)
                          Dim strUser As String = gDsGlobals.Application.UserDatabasePath
                          dlg.txtTradeToAdd.Text = "Millwright"
                          Click(dlg.btnTradeAdd)
                          dlg.txtTradeToAdd.Text = "millwright"
                          Click(dlg.btnTradeAdd)
                          WhileShown(Of frmOptionsAddEditSoftwareTag)(
                              Sub(dlgTag)
                                  dlgTag.cbxPointType.Text = "AI"
                                  dlgTag.txtSoftwareTag.Text = "OA-T"
                                  dlgTag.btnOK.PerformClick()
                              End Sub, Sub() Click(dlg.btnSoftwareTagAdd))
                          listSeen.AddRange(Column(strUser, "SELECT strTrade FROM tblTrades WHERE strTrade = 'Millwright'"))
                          listSeen.AddRange(Column(strUser, "SELECT strPtType FROM tblSoftwareTags WHERE strSoftware = 'OA-T'"))
                          dlg.lvTrades.Items.Cast(Of ListViewItem).Last.Selected = True
                          Click(dlg.btnTradeRemove)
                          dlg.lvSoftwareTags.Items.Cast(Of ListViewItem).Last.Selected = True
                          Click(dlg.btnSoftwareTagRemove)
                          listSeen.AddRange(Column(strUser, "SELECT strTrade FROM tblTrades WHERE strTrade = 'Millwright' UNION SELECT strSoftware FROM tblSoftwareTags WHERE strSoftware = 'OA-T'"))
                          dlg.Close()
                      End Sub)
            Assert.Equal({"Millwright", "AI"}, listSeen.ToArray)
            Assert.Equal({"That Installing Trade is already in the list"}, objAnswer.Texts.ToArray)
        End Using
    End Sub

    ' J43: a multiplier edited in the list is stored in the parts database; one out of range
    ' (above 2) is refused, and one typed with a decimal comma under de-DE is stored too.
    <Fact>
    Public Sub J43_DiscountMultiplierEditIsStoredInThePartsDatabase()
        Dim strSql As String = "SELECT DiscountMultiplier FROM DiscountMultipliers WHERE VendorID = 'TAC' AND DiscountCode = 'B'"
        Dim astrSeen() As String = Nothing
        InOptions(Sub(dlg)
                      Dim lvi As ListViewItem = dlg.lvxDiscountMultipliers.Items.Cast(Of ListViewItem).Single(Function(x) x.Text = "TAC" AndAlso x.SubItems(1).Text = "B")
                      For Each strValue As String In {"2.5", "0.6", "0,5"}
                          WithCulture(If(strValue.Contains(","), "de-DE", ""),
                                      Sub()
                                          dlg.lvxDiscountMultipliers.StartEditing(dlg.txtDiscountMultiplierListViewEditField, lvi, 2)
                                          dlg.txtDiscountMultiplierListViewEditField.Text = strValue
                                          dlg.lvxDiscountMultipliers.EndEditing(True)
                                      End Sub)
                          astrSeen = If(astrSeen, {}).Concat(Column(gDsGlobals.Application.PartsDatabasePath, strSql)).Concat({lvi.SubItems(2).Text}).ToArray
                      Next
                      dlg.Close()
                  End Sub)
        Assert.Equal({"0.5", "0.5000", "0.6", "0.6000", "0.5", "0,5000"}, astrSeen)
    End Sub

    ' J44: Find All saves the PDF folder, looks up every PDF the parts database names there and
    ' opens the PdfReportOnPartsDatabase report in Excel.
    <Fact>
    Public Sub J44_FindAllPdfsReportsThePartsDatabasePdfs()
        Dim strPdfs As String = NewFolder("J44 Pdf")
        File.WriteAllText(Path.Combine(strPdfs, "F-27292.pdf"), "%PDF-1.4")
        InOptions(Sub(dlg)
                      dlg.fnbPdfLocal1.FolderName = strPdfs
                      Click(dlg.btnPdfFindAll)
                      dlg.Close()
                  End Sub)
        Assert.Equal(strPdfs, gDsGlobals.Application.IniFile.ReadEntry("pdf", "LocalPath1", "").TrimEnd("\"c, "/"c))
        Dim xlApp As Excel.Application = Excel.Application.GetRunningInstances(False).Single(Function(a) a.Visible)
        Dim ws As Excel.Worksheet = xlApp.Workbooks(1).Worksheets(1)
        Dim listRows As New List(Of String)
        For intRow As Integer = 5 To 12
            listRows.Add(ws.Cells(intRow, 1).Text & "|" & ws.Cells(intRow, 3).Text & "|" & ws.Cells(intRow, 5).Text)
        Next
        xlApp.Quit()
        Assert.Contains(listRows, Function(strRow) strRow.StartsWith("F-27292.pdf|3|" & strPdfs))
        Assert.Contains("F-26642.pdf|1|", listRows)
    End Sub

End Class
