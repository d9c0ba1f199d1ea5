Imports Aldenor.IO
Imports Aldenor.Data
Imports Aldenor.Types
Imports Aldenor.IO.SwFile
Imports Aldenor.Data.SwDataRow
Imports Aldenor.Types.SwString
Imports Aldenor.Types.SwInteger

Public Class frmFenratraTopPartsUtilities
    ' make sure every part being sold by FENRATRA as a top part is in the DS Parts Database
    ' and make sure the Vendor Price in the DS Parts Database equals the Vendor Price contained in the Spreadsheet

    Private Sub frmVerifyFenratraTopParts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fnbFenratraTopPartsXls.FileName = "C:\Program Files\Designer Suite 2005\DbManager\FENRATRA Updates\FENRATRA Top Parts 2006.xls"
        fnbMaxExport.FileName = "C:\Sample User\Databases\MaxExport.mdb"
        fnbDsPartsDatabase.FileName = "C:\Program Files\Designer Suite 2005\Db\FENRATRA Parts.mdb"
        fnbOutputCsv.FileName = "C:\Program Files\Designer Suite 2005\DbManager\FENRATRA Updates\Validate.csv"
        fnbSoccCsv.FileName = "C:\Program Files\Designer Suite 2005\DbManager\FENRATRA Updates\SoccImport.csv"
        lblStatus.Text = String.Empty
    End Sub

    Private Sub UpdateStatus(ByVal strMsg As String)
        ' DoEvents lets the status label repaint while the click handler is still busy loading
        ' tables.
        lblStatus.Text = Now() & " " & strMsg
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click
        ' This one string is shared by every load and lookup; any non-empty value ends the run.
        Dim strError As String = String.Empty

        ' load the Spreadsheet into a table
        UpdateStatus("Loading Spreadsheet")
        Dim db As New SwDbConnection(fnbFenratraTopPartsXls.FileName)
        ' Rows with an empty MfgPartNumber are skipped so blank sheet rows are not checked.
        Dim strSql As String = "SELECT * FROM [FENRATRA Top Parts$] WHERE MfgPartNumber <> ''"
        Dim dtXls As DataTable = db.ExecuteDataTable(strSql, "XlsParts", strError)
        If dtXls Is Nothing Then
            strError = StrSqlErrorMsg("Unable to Load parts from XLS", strError, strSql)
            GoTo ShowResult
        End If

        ' load the DS parts into a table
        UpdateStatus("Loading DS Parts Table")
        Dim dbDs As New SwDbConnection(fnbDsPartsDatabase.FileName)
        ' LEFT JOINs keep parts whose MfgID or VendorID has no company row, so MfgName or
        ' VendorName can come back empty while the part itself is found.
        strSql = _
            "SELECT MfgID, MfgPartNumber, MfgListPrice," & _
            " Description, DescriptionShort," & _
            " VendorID, VendorDiscountCode, VendorMultiplier, VendorPrice," & _
            " qryParts_MfgID_inuse.CompanyName AS MfgName," & _
            " qryParts_VendorID_inuse.CompanyName AS VendorName," & _
            " MfgID & ':' & MfgPartNumber AS LookupKey" & _
            " FROM (qryParts" & _
            " LEFT JOIN qryParts_MfgID_inuse" & _
            " ON qryParts.MfgID = qryParts_MfgID_inuse.CompanyCode)" & _
            " LEFT JOIN qryParts_VendorID_inuse" & _
            " ON qryParts.VendorID = qryParts_VendorID_inuse.CompanyCode" & _
            " WHERE MfgPartNumber <> 'SSC-81U'"
        Dim dtDs As DataTable = dbDs.ExecuteDataTable(strSql, "DsParts", strError)
        If dtDs Is Nothing Then
            strError = StrSqlErrorMsg("Unable to Load parts from DS", strError, strSql)
            GoTo ShowResult
        End If

        ' load Maxwell Table into table
        UpdateStatus("Loading Maxwell Table")
        Dim dsMax As New SwDbConnection(fnbMaxExport.FileName)
        strSql = "SELECT * FROM MaxInventory"
        Dim dtMax As DataTable = dsMax.ExecuteDataTable(strSql, "MaxParts", strError)
        If dtMax Is Nothing Then
            strError = StrSqlErrorMsg("Unable to Load parts from MaxExport", strError, strSql)
            GoTo ShowResult
        End If

        ' put the DS table in a lookup table
        Dim dtLkupDs As New Aldenor.Data.SwLookupTable(dtDs)
        Dim dtLkupMax As New Aldenor.Data.SwLookupTable(dtMax)

        ' now iterate thru the XLS table validating the partnumbers and vendor prices.
        ' The XLS table is the table that is ultimately correct
        ' also generate a SOCC import table based on what is in the XLS to add missing parts and update costs

        UpdateStatus("Verifying Parts and Generating Files")
        Dim sbValidate As New System.Text.StringBuilder
        Dim sbSocc As New System.Text.StringBuilder
        sbValidate.AppendLine("MfgPartNumber, In DS, DsMfgName, DsVendorName, DsMfgListPrice, DsVendorMultiplier, DsVendorPrice, VendorPriceXlsVsDs, In Max, UNIT_COST, VendorPriceXlsVsMax")
        Dim rowDs, rowMax As DataRow
        Dim strMfgName, strVendorName, strMfgPartNumber As String
        Dim strMfgID, strVendorId, strLookupKey As String
        Dim dblMfgListPrice, dblVendorMultiplier, dblVendorPriceXls As Double
        Dim dblVendorPriceDs, dblVendorPriceDeltaDs As Double
        Dim dblVendorPriceMax, dblVendorPriceDeltaMax As Double

        Dim intNotInDs, intNotInMax, intMissingMfg, intMissingVendor As Integer
        For Each row As DataRow In dtXls.Rows
            ' search for the part by lookupkey in the lookup table based on the DS parts
            strMfgID = SwDataRow.GetStringValue(row, "MfgID", "", "")
            strMfgPartNumber = GetStringValue(row, "MfgPartNumber", "", "")
            ' Built in the same "MfgID:MfgPartNumber" form as the LookupKey column in the DS
            ' query; if either side changes format, no part will match.
            strLookupKey = strMfgID & ":" & strMfgPartNumber
            ' A lookup error aborts the whole run before either CSV is written; a part that is
            ' simply not found is handled further down.
            rowDs = dtLkupDs.FindRow("LookupKey", strLookupKey, strError)
            If strError <> String.Empty Then GoTo ShowResult

            ' The Max table is matched on part number alone, without the manufacturer, so two
            ' manufacturers sharing a number hit the same inventory row.
            rowMax = dtLkupMax.FindRow("INV_ITEM_NO", strMfgPartNumber, strError)
            If strError <> String.Empty Then GoTo ShowResult

            ' extract the necessary values for Ds Part or put defaults in
            strVendorName = SwDataRow.GetStringValue(rowDs, "VendorName", "", "")
            strMfgName = SwDataRow.GetStringValue(rowDs, "MfgName", "", "")
            dblVendorPriceDs = SwDataRow.GetDoubleValue(rowDs, "VendorPrice", 0, 0)
            dblVendorPriceXls = SwDataRow.GetDoubleValue(row, "VendorPrice", 0, 0)
            ' Math.Abs makes the delta direction-free: an Xls price of 12.50 against a DS price of
            ' 10.00 gives 2.5, and so does 10.00 against 12.50.
            dblVendorPriceDeltaDs = Math.Abs(dblVendorPriceXls - dblVendorPriceDs)
            dblVendorPriceMax = SwDataRow.GetDoubleValue(rowMax, "UNIT_COST", 0, 0)
            dblVendorPriceDeltaMax = Math.Abs(dblVendorPriceXls - dblVendorPriceMax)

            ' now extract the necessary values for the SOCC file
            strVendorId = SwDataRow.GetStringValue(rowDs, "VendorID", "", "")
            dblMfgListPrice = SwDataRow.GetDoubleValue(rowDs, "MfgListPrice", 0, 0)
            dblVendorMultiplier = SwDataRow.GetDoubleValue(rowDs, "VendorMultiplier", 0, 0)

            ' Values must stay in the same order as the header written at 254.
            sbValidate.AppendLine(strMfgPartNumber & "," & _
                                  SwString.IIf(Not rowDs Is Nothing, "X", "") & "," & _
                                  """" & strMfgName.Replace("""", """""") & """," & _
                                  """" & strVendorName.Replace("""", """""") & """," & _
                                  dblMfgListPrice & "," & _
                                  dblVendorMultiplier & "," & _
                                  dblVendorPriceDs & "," & _
                                  dblVendorPriceDeltaDs & "," & _
                                  SwString.IIf(Not rowMax Is Nothing, "X", "") & "," & _
                                  dblVendorPriceMax & "," & _
                                  dblVendorPriceDeltaMax & ",")

            ' Only rows marked "X" in IsNewPart, in either case, go into the SOCC import file, and
            ' only when the part is in DS, which gives the vendor, descriptions and list price.
            If SwDataRow.GetStringValue(row, "IsNewPart", "", "").ToUpper = "X" AndAlso rowDs IsNot Nothing Then
                Dim blnRhFab As Boolean = StrStringInSet(strVendorId, New String() {"INVS", "PS3", "STOK"}, True)
                ' always calculate list price for vendor discount type = 3.
                ' do not use vendor discount type = 30, it does not work correctly -- cust_price doesn't decrement
                sbSocc.AppendLine(strMfgPartNumber & ", " & strVendorId & "," & _
                                  SwDataRow.GetStringValue(rowDs, "MfgID", "", "") & ",3,,,,""" & _
                                  SwDataRow.GetStringValue(rowDs, "Description", "", "") & """,""" & _
                                  SwDataRow.GetStringValue(rowDs, "Description", "", "") & """,""" & _
                                  SwDataRow.GetStringValue(rowDs, "DescriptionShort", "", "") & """,""" & _
                                  SwDataRow.GetStringValue(rowDs, "DescriptionShort", "", "") & """,2,TRUE," & _
                                  SwString.IIf(blnRhFab, "TRUE", "FALSE") & ",1,1,USD,,1," & _
                                  dblMfgListPrice & ",")
            End If

            intNotInDs += SwInteger.IIf(rowDs Is Nothing, 1, 0)
            intNotInMax += SwInteger.IIf(rowMax Is Nothing, 1, 0)
            ' Counts both parts missing from DS and found parts whose manufacturer has no company
            ' name.
            intMissingMfg += SwInteger.IIf(strMfgName = String.Empty, 1, 0)
            intMissingVendor += SwInteger.IIf(strVendorName = String.Empty, 1, 0)
        Next

        ' Both files are written only after every spreadsheet row is processed; any earlier GoTo
        ' skips writing them.
        SwFile.FileWriteAll(fnbOutputCsv.FileName, sbValidate.ToString)
        SwFile.FileWriteAll(fnbSoccCsv.FileName, sbSocc.ToString)

' Every failure jumps here; when strError is set, only the error is shown, not the counts.
ShowResult:
        If strError <> String.Empty Then
            MessageBox.Show(strError)
        Else
            Dim strMsg As String = "Done"
            ' The counts are listed only when at least one is above zero; otherwise the message is
            ' just "Done".
            If intNotInDs + intNotInMax + intMissingMfg + intMissingVendor > 0 Then
                strMsg = _
                    "Not in Ds = " & intNotInDs & vbCrLf & _
                    "Not in Max = " & intNotInMax & vbCrLf & _
                    "Missing Mfg in DS = " & intMissingMfg & vbCrLf & _
                    "Missing Vendor in DS = " & intMissingVendor & vbCrLf
            End If
            MsgBox(strMsg)
        End If

        UpdateStatus("Done")
    End Sub
End Class
