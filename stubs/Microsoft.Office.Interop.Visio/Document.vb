' Stand-in for the Visio host program's type library (Microsoft.Office.Interop.Visio): a drawing,
' stencil or template. Its file (.vsd/.vss/.vst) is a small XML file:
'   <VisioDocument>
'     <DocumentProperties><Summary Name="Title">…</Summary><Custom Name="…">…</Custom></DocumentProperties>
'     <Cell N="User.…" F="…"/>   (the document sheet's cells)
'     <Masters><Shape …/></Masters>
'     <Pages><Page ID="0" Name="Page-1"><Cell N="…" F="…"/><Shape ID="1" Name="Sheet.1" Master="…" Text="…">
'       <Cell N="Prop.B1" F="&quot;text&quot;"/><Shape …/></Shape></Page></Pages>
'   </VisioDocument>
' Cell F holds the formula (quoted text, or a number with optional units). Printing appends one
' line per page "<document>\t<page>\t<printer>" to print-spool.txt in the application's Temp folder.
Imports System.Runtime.InteropServices
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Visio

    Public Class IVDocument
        Private mstrFullName As String = ""
        Private mstrName As String
        Private mstrPrinter As String = ""
        Private mblnReadOnly As Boolean
        Private mpgsPages As Pages
        Private mmstsMasters As New Masters
        Private mxProperties As XElement
        Private mshpDocumentSheet As Shape
        Friend OwnerApplication As Application
        Friend Window As Window

        Friend Sub New(ByVal app As Application, ByVal strName As String)
            OwnerApplication = app
            mstrName = strName
            mpgsPages = New Pages(CType(Me, Document))
            mxProperties = New XElement("DocumentProperties")
            mshpDocumentSheet = New Shape(CType(Me, Document), 0, "TheDoc")
        End Sub

        Public ReadOnly Property FullName() As String
            Get
                Return mstrFullName
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return mstrName
            End Get
        End Property

        Public ReadOnly Property [ReadOnly]() As Boolean
            Get
                Return mblnReadOnly
            End Get
        End Property

        Public ReadOnly Property Pages() As Pages
            Get
                Return mpgsPages
            End Get
        End Property

        Public ReadOnly Property Masters() As Masters
            Get
                Return mmstsMasters
            End Get
        End Property

        ' The document's own cells (User., Prop., …).
        Public ReadOnly Property DocumentSheet() As Shape
            Get
                Return mshpDocumentSheet
            End Get
        End Property

        Public ReadOnly Property Application() As Application
            Get
                Return OwnerApplication
            End Get
        End Property

        Public Property Printer() As String
            Get
                Return mstrPrinter
            End Get
            Set(ByVal value As String)
                mstrPrinter = If(value, "")
            End Set
        End Property

        Public Sub Save()
            If mstrFullName = "" Then Throw New COMException("The document '" & mstrName & "' has not been saved yet; use SaveAs.")
            If mblnReadOnly Then Throw New COMException("The document '" & mstrName & "' is open read-only.")
            WriteFile(mstrFullName)
        End Sub

        Public Function SaveAs(ByVal FileName As String) As Short
            WriteFile(FileName)
            mstrFullName = System.IO.Path.GetFullPath(FileName)
            mstrName = System.IO.Path.GetFileName(FileName)
            mblnReadOnly = False
            Return 0
        End Function

        Public Sub Close()
            If OwnerApplication IsNot Nothing Then OwnerApplication.Documents.Remove(CType(Me, Document))
        End Sub

        Public Sub Print()
            For Each pg As Page In mpgsPages
                SpoolPrint(pg)
            Next
        End Sub

        Friend Sub SpoolPrint(ByVal pg As Page)
            Dim strTemp As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Temp")
            System.IO.Directory.CreateDirectory(strTemp)
            Dim strPrinter As String = If(mstrPrinter = "", "(default printer)", mstrPrinter)
            System.IO.File.AppendAllText(System.IO.Path.Combine(strTemp, "print-spool.txt"), _
                If(mstrFullName = "", mstrName, mstrFullName) & vbTab & pg.Name & vbTab & strPrinter & Environment.NewLine)
        End Sub

        ' Reads a stand-in drawing file into a document of app (Nothing for a viewer).
        Friend Shared Function Load(ByVal app As Application, ByVal strFileName As String, ByVal blnReadOnly As Boolean) As Document
            Dim xRoot As XElement = ReadRoot(strFileName)
            Dim strFull As String = System.IO.Path.GetFullPath(strFileName)
            Dim doc As New Document(app, System.IO.Path.GetFileName(strFull))
            doc.mstrFullName = strFull
            doc.mblnReadOnly = blnReadOnly
            doc.ReadXml(xRoot)
            Return doc
        End Function

        ' The root element of a stand-in drawing file; a missing file or another file raises the host's error.
        Friend Shared Function ReadRoot(ByVal strFileName As String) As XElement
            Dim strFull As String = System.IO.Path.GetFullPath(strFileName)
            If Not System.IO.File.Exists(strFull) Then Throw New COMException("File not found: '" & strFileName & "'.")
            Dim xRoot As XElement
            Try
                xRoot = XDocument.Load(strFull).Root
            Catch ex As Exception
                Throw New COMException("'" & strFileName & "' is not a drawing file: " & ex.Message)
            End Try
            If xRoot.Name.LocalName <> "VisioDocument" Then Throw New COMException("'" & strFileName & "' is not a drawing file.")
            Return xRoot
        End Function

        Friend Sub ReadXml(ByVal xRoot As XElement)
            If xRoot.Element("DocumentProperties") IsNot Nothing Then mxProperties = New XElement(xRoot.Element("DocumentProperties"))
            mshpDocumentSheet.ReadCells(xRoot)
            If xRoot.Element("Masters") IsNot Nothing Then
                For Each xs As XElement In xRoot.Element("Masters").Elements("Shape")
                    mmstsMasters.Add(New Master(Shape.FromXml(CType(Me, Document), xs)))
                Next
            End If
            If xRoot.Element("Pages") IsNot Nothing Then
                For Each xp As XElement In xRoot.Element("Pages").Elements("Page")
                    mpgsPages.Append(Page.FromXml(CType(Me, Document), xp))
                Next
            End If
        End Sub

        Private Sub WriteFile(ByVal strFileName As String)
            Dim xMasters As New XElement("Masters")
            For Each mst As Master In mmstsMasters
                xMasters.Add(mst.Shape.ToXml())
            Next
            Dim xPages As New XElement("Pages")
            For Each pg As Page In mpgsPages
                xPages.Add(pg.ToXml())
            Next
            Dim xRoot As New XElement("VisioDocument", New XElement(mxProperties))
            mshpDocumentSheet.WriteCells(xRoot)
            xRoot.Add(xMasters, xPages)
            Dim xdoc As New XDocument(xRoot)
            xdoc.Save(strFileName)
        End Sub

    End Class

    Public Class Document
        Inherits IVDocument

        Friend Sub New(ByVal app As Application, ByVal strName As String)
            MyBase.New(app, strName)
        End Sub
    End Class

    Public Class Documents
        Inherits VisioCollection(Of Document)

        Private mappApplication As Application
        Private mintUntitled As Integer

        Friend Sub New(ByVal app As Application)
            MyBase.New("document", Function(doc) doc.Name)
            mappApplication = app
        End Sub

        ' By name or by full name.
        Friend Overrides Function IsNamed(ByVal doc As Document, ByVal strName As String) As Boolean
            Return MyBase.IsNamed(doc, strName) OrElse String.Equals(doc.FullName, strName, StringComparison.OrdinalIgnoreCase)
        End Function

        Public Function Open(ByVal FileName As String) As Document
            Return OpenEx(FileName, 0)
        End Function

        ' A stencil opened docked (visOpenDocked) or hidden does not take the active window. A
        ' document already open is returned as it is.
        Public Function OpenEx(ByVal FileName As String, ByVal Flags As Short) As Document
            Dim strFull As String = System.IO.Path.GetFullPath(FileName)
            For Each docOpen As Document In mlstItems
                If String.Equals(docOpen.FullName, strFull, StringComparison.OrdinalIgnoreCase) Then Return docOpen
            Next
            Dim blnReadOnly As Boolean = (Flags And VisOpenSaveArgs.visOpenRO) <> 0 _
                OrElse (FileName.EndsWith(".vss", StringComparison.OrdinalIgnoreCase) AndAlso (Flags And VisOpenSaveArgs.visOpenRW) = 0)
            Dim doc As Document
            If FileName.EndsWith(".vst", StringComparison.OrdinalIgnoreCase) Then
                ' Opening a template makes a new untitled drawing from it.
                Dim xRoot As XElement = Document.ReadRoot(strFull)
                doc = New Document(mappApplication, NextUntitledName())
                doc.ReadXml(xRoot)
            Else
                doc = Document.Load(mappApplication, strFull, blnReadOnly)
            End If
            Append(doc, (Flags And (VisOpenSaveArgs.visOpenDocked Or VisOpenSaveArgs.visOpenHidden)) = 0)
            Return doc
        End Function

        ' A new drawing, empty (one page) or a copy of the template file, with no file name yet.
        Public Function Add(ByVal FileName As String) As Document
            Dim doc As New Document(mappApplication, NextUntitledName())
            If String.IsNullOrEmpty(FileName) Then
                doc.Pages.Append(New Page(doc, 0, "Page-1"))
            Else
                doc.ReadXml(Document.ReadRoot(FileName))
            End If
            Append(doc, True)
            Return doc
        End Function

        Private Function NextUntitledName() As String
            mintUntitled += 1
            Return "Drawing" & mintUntitled
        End Function

        Private Sub Append(ByVal doc As Document, ByVal blnActivate As Boolean)
            mlstItems.Add(doc)
            doc.Window = New Window(mappApplication, doc)
            If doc.Pages.Count > 0 Then doc.Window.Page = doc.Pages.Item(1)
            If blnActivate Then mappApplication.ActiveWindow = doc.Window
            mappApplication.DocumentsChanged()
        End Sub

        Friend Sub Remove(ByVal doc As Document)
            mlstItems.Remove(doc)
            If mappApplication.ActiveWindow Is doc.Window Then
                mappApplication.ActiveWindow = Nothing
                For intIndex As Integer = mlstItems.Count - 1 To 0 Step -1
                    If mlstItems(intIndex).Pages.Count > 0 Then mappApplication.ActiveWindow = mlstItems(intIndex).Window : Exit For
                Next
            End If
            mappApplication.DocumentsChanged()
        End Sub

    End Class

End Namespace
