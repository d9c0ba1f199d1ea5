' Stand-in for the maker's Aldenor.IO.PdfView (library not available): finds product PDF files in the local
' PDF folders the Options dialog configures (ini section "pdf", LocalPath1 to LocalPath4).
Namespace Aldenor.IO
    Public Class PdfView
        Private mcolLocalPaths As New List(Of String)

        ' objGlobals is the program's DsGlobals; its Application.IniFile names the folders.
        Public Sub New(ByVal objGlobals As Object)
            Dim objIni As Object = objGlobals.Application.IniFile
            For intPath As Integer = 1 To 4
                Dim strDefault As String = If(intPath = 1, CStr(objGlobals.Application.ApplicationPath) & "Pdf", "")
                AddPath(CStr(objIni.ReadEntry("pdf", "LocalPath" & intPath, strDefault, False)))
            Next
        End Sub

        Public Sub New(ByVal astrPaths As String())
            For Each strPath As String In astrPaths
                AddPath(strPath)
            Next
        End Sub

        Private Sub AddPath(ByVal strPath As String)
            If strPath IsNot Nothing AndAlso strPath.Trim() <> "" Then mcolLocalPaths.Add(strPath.Trim())
        End Sub

        Public ReadOnly Property LocalPaths() As String()
            Get
                Return mcolLocalPaths.ToArray()
            End Get
        End Property

        ' Full path of strFileName in the first local folder that has it under that exact name, else "".
        Public Function FindPdfFileInLocalPaths(ByVal strFileName As String) As String
            If strFileName Is Nothing OrElse strFileName.Trim() = "" Then Return ""
            For Each strPath As String In mcolLocalPaths
                Dim strFull As String = Path.Combine(strPath, strFileName.Trim())
                If File.Exists(strFull) Then Return strFull
            Next
            Return ""
        End Function

        ' Like FindPdfFileInLocalPaths, but also takes the name with ".pdf" added and names that differ only in case.
        Public Function FindPdfFile(ByVal strFileName As String) As String
            Dim strFound As String = FindPdfFileInLocalPaths(strFileName)
            If strFound <> "" OrElse strFileName Is Nothing OrElse strFileName.Trim() = "" Then Return strFound
            Dim strName As String = strFileName.Trim()
            Dim astrCandidates As String() = {strName, strName & ".pdf"}
            For Each strPath As String In mcolLocalPaths
                If Not Directory.Exists(strPath) Then Continue For
                For Each strFile As String In Directory.GetFiles(strPath)
                    For Each strCandidate As String In astrCandidates
                        If String.Equals(Path.GetFileName(strFile), strCandidate, StringComparison.OrdinalIgnoreCase) Then Return strFile
                    Next
                Next
            Next
            Return ""
        End Function

        ' Fills the IsFound and PdfFound columns of each row from its PDF column; returns the rows processed.
        Public Function FindAllPdfs(ByVal dtb As DataTable) As Integer
            Dim intCount As Integer = 0
            For Each dr As DataRow In dtb.Rows
                Dim strPdf As String = If(IsDBNull(dr("PDF")), "", CStr(dr("PDF")))
                Dim strFound As String = FindPdfFile(strPdf)
                dr("IsFound") = strFound <> ""
                dr("PdfFound") = strFound
                intCount += 1
            Next
            Return intCount
        End Function
    End Class
End Namespace
