' Prints a Visio page or a whole document, returning an empty string on success or a short message
' when printing throws.
Imports Aldenor.Office
Imports Visio = Microsoft.Office.Interop.Visio

Module modVisioPrint

    Public Function VisioPagePrint(ByVal visPage As Visio.Page) As String
        Dim visDoc As Visio.Document = visPage.Document

        Try
            Dim docObj As Object = visDoc
            Dim pageObj As Object = visPage
            ' Print is called through an Object variable, so the call is late-bound and resolved
            ' at run time, and any exception it raises becomes the returned message.
            Dim printResult As String = pageObj.Print()

        Catch ex As Exception
            Return "Unable to print page"
        End Try

        Return String.Empty
    End Function

    Public Function VisioDocumentPrint(ByVal visDoc As Visio.Document) As String
        Try
            Dim docObj As Object = visDoc
            Dim printResult As String = docObj.Print()

        Catch ex As Exception
            Return "Unable to print document"
        End Try

        Return String.Empty
    End Function

End Module
