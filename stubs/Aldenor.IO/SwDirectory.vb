' Stands in for the maker's Aldenor.IO.SwDirectory folder helpers (written from the program's callers).
' Functions that return String give "" on success or the error text.
Imports System.Text.RegularExpressions

Namespace Aldenor.IO

    Public Class SwDirectory

        Public Shared Function DirectoryExists(ByVal strPath As String) As Boolean
            Return Not String.IsNullOrEmpty(strPath) AndAlso System.IO.Directory.Exists(SwFile.NativePath(strPath))
        End Function

        Public Shared Function DirectoryCreate(ByVal strPath As String) As String
            Try
                System.IO.Directory.CreateDirectory(SwFile.NativePath(strPath))
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Public Shared Function DirectoryDelete(ByVal strPath As String, ByVal blnRecursive As Boolean) As String
            Try
                System.IO.Directory.Delete(SwFile.NativePath(strPath), blnRecursive)
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Public Shared Function DirectoryMove(ByVal strSource As String, ByVal strDest As String) As String
            Try
                System.IO.Directory.Move(SwFile.NativePath(SwFile.FileSpecNoTrailingSlash(strSource)), SwFile.NativePath(SwFile.FileSpecNoTrailingSlash(strDest)))
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ' Copies the folder with its files and sub-folders to strDest (the copy's own full path).
        Public Shared Function DirectoryCopy(ByVal strSource As String, ByVal strDest As String, ByVal blnOverwrite As Boolean) As String
            Try
                CopyTree(SwFile.NativePath(strSource), SwFile.NativePath(strDest), blnOverwrite)
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Private Shared Sub CopyTree(ByVal strSource As String, ByVal strDest As String, ByVal blnOverwrite As Boolean)
            Dim strDestFull As String = System.IO.Path.GetFullPath(strDest)
            If strDestFull.StartsWith(System.IO.Path.GetFullPath(strSource).TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar) Then
                Throw New System.IO.IOException("The folder '" & strDest & "' is inside the folder being copied.")
            End If
            System.IO.Directory.CreateDirectory(strDest)
            For Each strFile As String In System.IO.Directory.GetFiles(strSource)
                System.IO.File.Copy(strFile, System.IO.Path.Combine(strDest, System.IO.Path.GetFileName(strFile)), blnOverwrite)
            Next
            For Each strFolder As String In System.IO.Directory.GetDirectories(strSource)
                CopyTree(strFolder, System.IO.Path.Combine(strDest, System.IO.Path.GetFileName(strFolder)), blnOverwrite)
            Next
        End Sub

        ' Full paths of the folder's files matching strPattern, sorted by name; Nothing when the
        ' folder is missing. The pattern may list several, as in "*.doc;*.rtf"; names match without
        ' case and "*.*" takes every file, as on Windows.
        Public Shared Function DirectoryGetFiles(ByVal strPath As String, ByVal strPattern As String) As String()
            If Not DirectoryExists(strPath) Then Return Nothing
            Dim lstPatterns As New List(Of Regex)
            For Each strOne As String In If(strPattern, "*").Split(";"c)
                strOne = strOne.Trim()
                If strOne = "" Then Continue For
                If strOne = "*.*" Then strOne = "*"
                lstPatterns.Add(New Regex("^" & Regex.Escape(strOne).Replace("\*", ".*").Replace("\?", ".") & "$", RegexOptions.IgnoreCase))
            Next
            Dim lstFiles As New List(Of String)
            For Each strFile As String In System.IO.Directory.GetFiles(SwFile.NativePath(strPath))
                Dim strName As String = System.IO.Path.GetFileName(strFile)
                If lstPatterns.Exists(Function(re) re.IsMatch(strName)) Then lstFiles.Add(strFile)
            Next
            lstFiles.Sort(StringComparer.OrdinalIgnoreCase)
            Return lstFiles.ToArray()
        End Function

        ' Whether strName can be the name of a folder (as Windows allows); strReason says why not.
        Public Shared Function DirectoryNameIsValid(ByVal strName As String, ByRef strReason As String) As Boolean
            Dim vstrReserved As String() = {"CON", "PRN", "AUX", "NUL", "COM1", "COM2", "COM3", "COM4", "COM5", "COM6", "COM7", "COM8", "COM9", _
                                            "LPT1", "LPT2", "LPT3", "LPT4", "LPT5", "LPT6", "LPT7", "LPT8", "LPT9"}
            strReason = String.Empty
            If String.IsNullOrEmpty(If(strName, "").Trim()) Then
                strReason = "The name is empty."
            ElseIf strName.IndexOfAny("\/:*?""<>|".ToCharArray()) >= 0 OrElse strName.Any(Function(c) AscW(c) < 32) Then
                strReason = "A folder name cannot contain any of the characters \ / : * ? "" < > |"
            ElseIf strName.EndsWith(".") OrElse strName.EndsWith(" ") Then
                strReason = "A folder name cannot end with a period or a space."
            ElseIf Array.IndexOf(vstrReserved, strName.Split("."c)(0).Trim().ToUpperInvariant()) >= 0 Then
                strReason = "'" & strName & "' is a reserved device name."
            End If
            Return strReason = String.Empty
        End Function

        ' The folder the user picks, or "" when cancelled.
        Public Shared Function DirectorySelectionDialog(ByVal objOwner As IWin32Window, ByVal strDescription As String, ByVal strInitialPath As String) As String
            Using dlg As New FolderBrowserDialog
                dlg.Description = strDescription
                dlg.SelectedPath = SwFile.NativePath(strInitialPath)
                If dlg.ShowDialog(objOwner) = DialogResult.OK Then Return dlg.SelectedPath
            End Using
            Return String.Empty
        End Function

    End Class

End Namespace
