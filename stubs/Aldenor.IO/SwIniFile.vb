' Stands in for the maker's Aldenor.IO.SwIniFile: a sectioned INI file ("[section]" then "key=value"
' lines), read and written in place; section and key names compare without case, as Windows does.
Namespace Aldenor.IO

    Public Class SwIniFile

        Private mstrFileName As String

        Public Sub New(ByVal strFileName As String)
            mstrFileName = strFileName
        End Sub

        Public ReadOnly Property FileName() As String
            Get
                Return mstrFileName
            End Get
        End Property

        Private Function ReadLines() As List(Of String)
            If Not SwFile.FileExists(mstrFileName) Then Return New List(Of String)
            Return New List(Of String)(System.IO.File.ReadAllLines(SwFile.NativePath(mstrFileName)))
        End Function

        Private Shared Function SectionOf(ByVal strLine As String) As String
            strLine = strLine.Trim()
            If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then Return strLine.Substring(1, strLine.Length - 2).Trim()
            Return Nothing
        End Function

        ' Finds the line of strKey in strSection (-1 if none); intSectionEnd is where a new key of
        ' the section would go (-1 if the section is missing).
        Private Shared Function FindEntry(ByVal lstLines As List(Of String), ByVal strSection As String, ByVal strKey As String, ByRef intSectionEnd As Integer) As Integer
            Dim blnInSection As Boolean = False
            intSectionEnd = -1
            For i As Integer = 0 To lstLines.Count - 1
                Dim strName As String = SectionOf(lstLines(i))
                If strName IsNot Nothing Then
                    blnInSection = String.Equals(strName, strSection, StringComparison.OrdinalIgnoreCase)
                    If blnInSection Then intSectionEnd = i + 1
                ElseIf blnInSection Then
                    Dim intPos As Integer = lstLines(i).IndexOf("="c)
                    If intPos > 0 AndAlso String.Equals(lstLines(i).Substring(0, intPos).Trim(), strKey, StringComparison.OrdinalIgnoreCase) Then Return i
                    If lstLines(i).Trim() <> "" Then intSectionEnd = i + 1
                End If
            Next
            Return -1
        End Function

        Public Function EntryExists(ByVal strSection As String, ByVal strKey As String) As Boolean
            Return FindEntry(ReadLines(), strSection, strKey, 0) >= 0
        End Function

        ' The entry's text, or strDefault when it is missing (then written too, when blnWriteDefault).
        Public Function ReadEntry(ByVal strSection As String, ByVal strKey As String, ByVal strDefault As String, Optional ByVal blnWriteDefault As Boolean = False) As String
            Dim lstLines As List(Of String) = ReadLines()
            Dim intLine As Integer = FindEntry(lstLines, strSection, strKey, 0)
            If intLine >= 0 Then Return lstLines(intLine).Substring(lstLines(intLine).IndexOf("="c) + 1).Trim()
            If blnWriteDefault Then WriteEntry(strSection, strKey, strDefault)
            Return strDefault
        End Function

        Public Function ReadInteger(ByVal strSection As String, ByVal strKey As String, ByVal intDefault As Integer) As Integer
            Dim intValue As Integer
            If Integer.TryParse(ReadEntry(strSection, strKey, ""), intValue) Then Return intValue
            Return intDefault
        End Function

        Public Function ReadBoolean(ByVal strSection As String, ByVal strKey As String, ByVal blnDefault As Boolean) As Boolean
            Dim strValue As String = ReadEntry(strSection, strKey, "")
            If strValue = "" Then Return blnDefault
            Return Aldenor.Types.SwBoolean.Parse(strValue)
        End Function

        Public Function ReadDate(ByVal strSection As String, ByVal strKey As String, ByVal dtDefault As Date) As Date
            Dim dtValue As Date
            If Date.TryParse(ReadEntry(strSection, strKey, ""), dtValue) Then Return dtValue
            Return dtDefault
        End Function

        ' Sets the entry (adding its section or key as needed) and saves the file; False when it
        ' cannot be written.
        Public Function WriteEntry(ByVal strSection As String, ByVal strKey As String, ByVal strValue As String) As Boolean
            Dim lstLines As List(Of String) = ReadLines()
            Dim intSectionEnd As Integer
            Dim intLine As Integer = FindEntry(lstLines, strSection, strKey, intSectionEnd)
            Dim strLine As String = strKey & "=" & If(strValue, "")
            If intLine >= 0 Then
                lstLines(intLine) = lstLines(intLine).Substring(0, lstLines(intLine).IndexOf("="c) + 1) & If(strValue, "")
            ElseIf intSectionEnd >= 0 Then
                lstLines.Insert(intSectionEnd, strLine)
            Else
                If lstLines.Count > 0 AndAlso lstLines(lstLines.Count - 1).Trim() <> "" Then lstLines.Add("")
                lstLines.Add("[" & strSection & "]")
                lstLines.Add(strLine)
            End If
            Try
                System.IO.File.WriteAllLines(SwFile.NativePath(mstrFileName), lstLines.ToArray())
                Return True
            Catch ex As System.IO.IOException
                Return False
            Catch ex As UnauthorizedAccessException
                Return False
            End Try
        End Function

    End Class

End Namespace
