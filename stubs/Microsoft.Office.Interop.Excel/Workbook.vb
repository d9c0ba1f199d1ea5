' Stand-in for Excel's workbook (Microsoft.Office.Interop.Excel): sheets of cells kept in memory.
' File format: a plain XML file
'   <Workbook>
'     <DocumentProperties><Summary Name="Title">..</Summary><Custom Name="..">..</Custom></DocumentProperties>
'     <Worksheet Name="Sheet1" Visible="-1" Orientation="1">
'       <Column Index="1" Width="12" />
'       <Cell Row="1" Column="1" Type="Number" Bold="1">12.5</Cell>
'     </Worksheet>
'   </Workbook>
' (Type is String when left out; DocumentProperties is shared with Aldenor.Office.SwOleFileProperties
' and kept as it is.) A file named .csv is read and written as comma separated text of one sheet.
Imports System.Globalization
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Excel

    Public Interface _Workbook
        ReadOnly Property Application As Application
        ReadOnly Property Name As String
        ReadOnly Property FullName As String
        ReadOnly Property Worksheets As Sheets
        Sub Save()
        Sub SaveAs(Optional ByVal Filename As Object = Nothing, Optional ByVal FileFormat As Object = Nothing, _
            Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing, _
            Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal CreateBackup As Object = Nothing, _
            Optional ByVal AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange)
        Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing)
    End Interface

    Public Class Workbook
        Implements _Workbook

        Private mobjApplication As Application
        Private mobjSheets As Sheets
        Private mstrFullName As String = ""
        Private mstrName As String = ""
        Private mxDocumentProperties As XElement
        Friend mobjActiveSheet As Worksheet

        Friend Sub New(ByVal objApplication As Application)
            mobjApplication = objApplication
            mobjSheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Application As Application Implements _Workbook.Application
            Get
                Return mobjApplication
            End Get
        End Property

        Public ReadOnly Property Name As String Implements _Workbook.Name
            Get
                Return mstrName
            End Get
        End Property

        Public ReadOnly Property FullName As String Implements _Workbook.FullName
            Get
                Return If(mstrFullName = "", mstrName, mstrFullName)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets Implements _Workbook.Worksheets
            Get
                Return mobjSheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                If mobjActiveSheet Is Nothing OrElse mobjActiveSheet.Parent Is Nothing Then
                    mobjActiveSheet = mobjSheets.FirstVisible()
                End If
                Return mobjActiveSheet
            End Get
        End Property

        ''' <summary>
        ''' No cell change sets Saved back to False, unlike Excel, where editing a workbook clears
        ''' it.
        ''' </summary>
        Public Property Saved As Boolean
        Friend IsReadOnly As Boolean

        Public Sub Save() Implements _Workbook.Save
            ' A workbook that was never saved throws here, where Excel's Save writes it under its
            ' default name in the current folder.
            If mstrFullName = "" Then Throw New InvalidOperationException("The workbook '" & mstrName & "' has no file name yet; use SaveAs.")
            If IsReadOnly Then Throw New IOException("'" & mstrName & "' is read-only; use SaveAs.")
            WriteToFile(mstrFullName)
        End Sub

        Public Sub SaveAs(Optional ByVal Filename As Object = Nothing, Optional ByVal FileFormat As Object = Nothing, _
                Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing, _
                Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal CreateBackup As Object = Nothing, _
                Optional ByVal AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange) Implements _Workbook.SaveAs
            ' FileFormat, the passwords, AccessMode and the other options are ignored. The file is
            ' .csv text or this XML by extension alone, and an existing file is overwritten with
            ' no prompt even when DisplayAlerts is True.
            Dim strFile As String = If(Filename Is Nothing, mstrFullName, CStr(Filename))
            WriteToFile(strFile)
        End Sub

        ' Unsaved changes are dropped unless SaveChanges is True (there is nobody to ask).
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing) Implements _Workbook.Close
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then
                If Filename IsNot Nothing Then WriteToFile(CStr(Filename)) Else Save()
            End If
            mobjApplication.Workbooks.Remove(Me)
        End Sub

        Friend Sub ClearFileName(ByVal strName As String)
            mstrFullName = ""
            mstrName = strName
        End Sub

        Friend Sub LoadFromFile(ByVal strFile As String)
            strFile = System.IO.Path.GetFullPath(Aldenor.IO.SwFile.NativePath(strFile))
            If Not File.Exists(strFile) Then Throw New FileNotFoundException("'" & strFile & "' could not be found.", strFile)
            mobjSheets.Clear()
            If System.IO.Path.GetExtension(strFile).ToLower = ".csv" Then
                LoadCsv(mobjSheets.Add(), File.ReadAllText(strFile))
                mobjSheets(1).Name = System.IO.Path.GetFileNameWithoutExtension(strFile)
            Else
                Dim xDoc As XDocument
                Try
                    xDoc = XDocument.Load(strFile)
                Catch ex As Exception
                    Throw New IOException("'" & strFile & "' is not a workbook file: " & ex.Message, ex)
                End Try
                If xDoc.Root.Name.LocalName <> "Workbook" Then Throw New IOException("'" & strFile & "' is not a workbook file.")
                mxDocumentProperties = xDoc.Root.Element("DocumentProperties")
                For Each xSheet As XElement In xDoc.Root.Elements("Worksheet")
                    Dim ws As Worksheet = mobjSheets.Add(After:=mobjSheets.Count)
                    ws.ReadXml(xSheet)
                Next
            End If
            mstrFullName = strFile
            mstrName = System.IO.Path.GetFileName(strFile)
            mobjActiveSheet = Nothing
            Saved = True
        End Sub

        Friend Shared Sub LoadCsv(ByVal ws As Worksheet, ByVal strText As String)
            Dim intRow As Integer = 1
            Using objParser As New FileIO.TextFieldParser(New StringReader(strText))
                objParser.SetDelimiters(",")
                objParser.HasFieldsEnclosedInQuotes = True
                While Not objParser.EndOfData
                    Dim strFields() As String = objParser.ReadFields()
                    For intCol As Integer = 0 To strFields.Length - 1
                        If strFields(intCol) <> "" Then ws.SetCellValue(intRow, intCol + 1, ParseCsvValue(strFields(intCol)))
                    Next
                    intRow += 1
                End While
            End Using
        End Sub

        Private Shared Function ParseCsvValue(ByVal strValue As String) As Object
            Dim dbl As Double
            ' Only numbers are converted. Text such as TRUE or a date stays a string, where
            ' Excel's CSV import converts it.
            If Double.TryParse(strValue, NumberStyles.Float, CultureInfo.InvariantCulture, dbl) Then Return dbl
            Return strValue
        End Function

        Private Sub WriteToFile(ByVal strFile As String)
            strFile = System.IO.Path.GetFullPath(Aldenor.IO.SwFile.NativePath(strFile))
            If System.IO.Path.GetExtension(strFile).ToLower = ".csv" Then
                File.WriteAllText(strFile, ActiveSheet.ToCsv())
            Else
                Dim xRoot As New XElement("Workbook")
                xRoot.Add(If(mxDocumentProperties, New XElement("DocumentProperties")))
                For Each ws As Worksheet In mobjSheets
                    xRoot.Add(ws.ToXml())
                Next
                Dim xDoc As New XDocument(xRoot)
                xDoc.Save(strFile)
            End If
            mstrFullName = strFile
            mstrName = System.IO.Path.GetFileName(strFile)
            Saved = True
            IsReadOnly = False
        End Sub

    End Class

    Public Class Sheets
        Implements IEnumerable

        Private mobjWorkbook As Workbook
        Private mlstSheets As New List(Of Worksheet)

        Friend Sub New(ByVal objWorkbook As Workbook)
            mobjWorkbook = objWorkbook
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mlstSheets.Count
            End Get
        End Property

        ' By 1-based position or by name (without case); Nothing when no sheet has the name.
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                ' An unknown name gives Nothing, where Excel raises a subscript out of range
                ' error.
                If TypeOf Index Is String Then
                    Return mlstSheets.FirstOrDefault(Function(s) String.Compare(s.Name, CStr(Index), True) = 0)
                End If
                Return mlstSheets(CInt(Index) - 1)
            End Get
        End Property

        ' Adds a new empty sheet before or after a sheet (a Worksheet or a position); at the front by default.
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing, _
                Optional ByVal Count As Object = Nothing, Optional ByVal Type As Object = Nothing) As Worksheet
            ' With neither Before nor After the sheet goes first, where Excel inserts it before
            ' the active sheet. Count and Type are ignored, so one worksheet is added.
            Dim intPos As Integer = 0
            If Before IsNot Nothing Then
                intPos = IndexOfSheet(Before)
            ElseIf After IsNot Nothing Then
                intPos = IndexOfSheet(After) + 1
            End If
            Dim ws As New Worksheet(mobjWorkbook)
            Dim intN As Integer = mlstSheets.Count + 1
            Do While Item("Sheet" & intN.ToString) IsNot Nothing
                intN += 1
            Loop
            ws.Name = "Sheet" & intN.ToString
            mlstSheets.Insert(Math.Max(0, Math.Min(intPos, mlstSheets.Count)), ws)
            mobjWorkbook.mobjActiveSheet = ws
            Return ws
        End Function

        Private Function IndexOfSheet(ByVal objSheet As Object) As Integer
            If TypeOf objSheet Is Worksheet Then Return mlstSheets.IndexOf(CType(objSheet, Worksheet))
            Return CInt(objSheet) - 1
        End Function

        Friend Function FirstVisible() As Worksheet
            Return If(mlstSheets.FirstOrDefault(Function(s) s.Visible = XlSheetVisibility.xlSheetVisible), mlstSheets.FirstOrDefault())
        End Function

        Friend Sub Remove(ByVal ws As Worksheet)
            mlstSheets.Remove(ws)
        End Sub

        Friend Sub Clear()
            mlstSheets.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlstSheets.ToArray().GetEnumerator()
        End Function

    End Class

End Namespace
