' Stand-in for the maker's Visio helper (Aldenor.Office.SwVisioApplication), written from its
' callers: it runs one Visio application (the Visio stand-in here), opens drawings, stencils and
' single pages, and on switching to another drawing or on Quit hands each drawing it opened to
' the caller's close callback (which saves and rescans it) before closing it.
Imports Visio = Microsoft.Office.Interop.Visio

Namespace Aldenor.Office

    Public Delegate Function SwVisioDocumentCloseCallback(ByVal visDoc As Visio.Document) As String

    Public Class SwVisioApplication
        Private mvisApplication As Visio.Application
        Private mdlgCloseCallback As SwVisioDocumentCloseCallback
        Private mdocPageDocument As Visio.Document
        Private mstrErrorMessage As String = ""

        Public Sub New()
            Me.New(True, Nothing)
        End Sub

        ' blnNewInstance False first tries a running Visio; dlgCloseCallback may be Nothing.
        Public Sub New(ByVal blnNewInstance As Boolean, ByVal dlgCloseCallback As SwVisioDocumentCloseCallback)
            mdlgCloseCallback = dlgCloseCallback
            If Not blnNewInstance Then
                Try
                    mvisApplication = CType(GetObject(, "Visio.Application"), Visio.Application)
                Catch ex As Exception
                End Try
            End If
            If mvisApplication Is Nothing Then
                mvisApplication = New Visio.Application()
                mvisApplication.Visible = Not blnNewInstance
            End If
        End Sub

        Public ReadOnly Property Application() As Visio.Application
            Get
                Return mvisApplication
            End Get
        End Property

        Public ReadOnly Property ErrorMessage() As String
            Get
                Return mstrErrorMessage
            End Get
        End Property

        Public Function OpenDrawing(ByVal strFileName As String, ByVal intFlags As Integer) As Visio.Document
            mstrErrorMessage = ""
            Try
                Return mvisApplication.Documents.OpenEx(strFileName, CShort(intFlags))
            Catch ex As Exception
                mstrErrorMessage = "Unable to open '" & strFileName & "': " & ex.Message
                Return Nothing
            End Try
        End Function

        ' Opens the drawing (closing the one opened for the previous page when it is another file)
        ' and shows the page with the given ID.
        Public Function OpenDrawingPage(ByVal strFileName As String, ByVal intPageID As Integer, ByVal intFlags As Integer) As Visio.Page
            mstrErrorMessage = ""
            Dim strFull As String = System.IO.Path.GetFullPath(strFileName)
            If mdocPageDocument IsNot Nothing AndAlso Not String.Equals(mdocPageDocument.FullName, strFull, StringComparison.OrdinalIgnoreCase) Then
                If Not CloseDocument(mdocPageDocument) Then Return Nothing
            End If
            Dim visDoc As Visio.Document = OpenDrawing(strFileName, intFlags)
            If visDoc Is Nothing Then Return Nothing
            mdocPageDocument = visDoc
            Dim visPage As Visio.Page
            Try
                visPage = visDoc.Pages.ItemFromID(intPageID)
            Catch ex As Exception
                mstrErrorMessage = "Page " & intPageID & " not found in '" & strFileName & "'"
                Return Nothing
            End Try
            visDoc.Window.Page = visPage
            visDoc.Window.Activate()
            Return visPage
        End Function

        ' Opened docked and read-only; a bare name is looked for in the application folder's
        ' Stencils folder and then the application folder.
        Public Function OpenStencil(ByVal strFileName As String) As Visio.Document
            mstrErrorMessage = ""
            Dim strPath As String = strFileName
            If Not System.IO.File.Exists(strPath) Then
                For Each strFolder As String In New String() {System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Stencils"), AppDomain.CurrentDomain.BaseDirectory}
                    If System.IO.File.Exists(System.IO.Path.Combine(strFolder, strFileName)) Then strPath = System.IO.Path.Combine(strFolder, strFileName) : Exit For
                Next
            End If
            Try
                Return mvisApplication.Documents.OpenEx(strPath, CShort(Visio.VisOpenSaveArgs.visOpenDocked Or Visio.VisOpenSaveArgs.visOpenRO))
            Catch ex As Exception
                mstrErrorMessage = "Unable to open stencil '" & strFileName & "': " & ex.Message
                Return Nothing
            End Try
        End Function

        Public Function SaveActiveDocument() As String
            If mvisApplication.ActiveDocument Is Nothing Then Return "There is no active drawing to save"
            Try
                mvisApplication.ActiveDocument.Save()
            Catch ex As Exception
                Return "Unable to save '" & mvisApplication.ActiveDocument.Name & "': " & ex.Message
            End Try
            Return ""
        End Function

        Public Sub Maximize()
            SetWindowState(Visio.VisWindowStates.visWSMaximized)
        End Sub

        Public Sub Minimize()
            SetWindowState(Visio.VisWindowStates.visWSMinimized)
        End Sub

        Public Sub BringToFront()
            mvisApplication.Visible = True
            If mvisApplication.ActiveWindow IsNot Nothing AndAlso mvisApplication.ActiveWindow.WindowState = Visio.VisWindowStates.visWSMinimized Then
                SetWindowState(Visio.VisWindowStates.visWSNormal)
            End If
        End Sub

        ' Hands every open drawing to the close callback, closes it and ends the application. A
        ' callback error stops the quit and is left in ErrorMessage.
        Public Sub Quit()
            Dim lstDocs As New List(Of Visio.Document)
            For Each visDoc As Visio.Document In mvisApplication.Documents
                lstDocs.Add(visDoc)
            Next
            For Each visDoc As Visio.Document In lstDocs
                If Not CloseDocument(visDoc) Then Exit Sub
            Next
            mvisApplication.Quit()
        End Sub

        Private Function CloseDocument(ByVal visDoc As Visio.Document) As Boolean
            If mdlgCloseCallback IsNot Nothing AndAlso Not visDoc.ReadOnly Then
                mstrErrorMessage = mdlgCloseCallback(visDoc)
                If mstrErrorMessage <> "" Then Return False
            End If
            If visDoc Is mdocPageDocument Then mdocPageDocument = Nothing
            visDoc.Close()
            Return True
        End Function

        Private Sub SetWindowState(ByVal intState As Visio.VisWindowStates)
            If mvisApplication.ActiveWindow IsNot Nothing Then mvisApplication.ActiveWindow.WindowState = intState
        End Sub

    End Class

End Namespace
