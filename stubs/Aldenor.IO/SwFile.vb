' Stands in for the maker's Aldenor.IO.SwFile file and path helpers (written from the program's callers).
' Paths may use "\" or "/"; file work goes through System.IO (run with MONO_IOMAP=all, as the README says).
Imports System.Configuration

Namespace Aldenor.IO

    Public Class SwFile

        Private Shared mstrApplicationPath As String

        ' The program's folder: the running program's, unless ApplicationPathSet named another.
        ' intFormat 1 gives it with a trailing slash, any other value without one.
        Public Shared Function ApplicationPath(ByVal intFormat As Integer) As String
            Dim strPath As String = mstrApplicationPath
            If String.IsNullOrEmpty(strPath) Then strPath = AppDomain.CurrentDomain.BaseDirectory
            If intFormat = 1 Then Return FileSpecWithTrailingSlash(strPath)
            Return FileSpecNoTrailingSlash(strPath)
        End Function

        Public Shared Function ApplicationPathWithTrailingSlash() As String
            Return ApplicationPath(1)
        End Function

        Public Shared Sub ApplicationPathSet(ByVal strPath As String)
            mstrApplicationPath = strPath
        End Sub

        ' A setting from the program's app.config, or strDefault when it has none.
        Public Shared Function AppSetting(ByVal strKey As String, ByVal strDefault As String) As String
            Dim strValue As String = ConfigurationManager.AppSettings(strKey)
            If strValue Is Nothing Then Return strDefault
            Return strValue
        End Function

#Region " File specs "

        Private Shared Function IsSlash(ByVal c As Char) As Boolean
            Return c = "\"c OrElse c = "/"c
        End Function

        ' The separator the path already uses, else the system's.
        Private Shared Function SlashOf(ByVal strSpec As String) As String
            If strSpec.IndexOf("\"c) >= 0 Then Return "\"
            If strSpec.IndexOf("/"c) >= 0 Then Return "/"
            Return System.IO.Path.DirectorySeparatorChar.ToString()
        End Function

        Private Shared Function LastSlash(ByVal strSpec As String) As Integer
            Return strSpec.LastIndexOfAny(New Char() {"\"c, "/"c})
        End Function

        ' The path as this system's file calls take it; off Windows a drive-letter path (C:\Temp\x.csv) is
        ' taken under the application folder (<app>/C:/Temp/x.csv), whatever the current folder.
        Friend Shared Function NativePath(ByVal strSpec As String) As String
            If strSpec Is Nothing Then Return Nothing
            If strSpec Like "[A-Za-z]:[\/]*" AndAlso System.IO.Path.DirectorySeparatorChar = "/"c Then strSpec = ApplicationPath(1) & strSpec
            Return strSpec.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        End Function

        Public Shared Function FileSpecWithTrailingSlash(ByVal strSpec As String) As String
            strSpec = If(strSpec, "")
            If strSpec = "" OrElse IsSlash(strSpec(strSpec.Length - 1)) Then Return strSpec
            Return strSpec & SlashOf(strSpec)
        End Function

        Public Shared Function FileSpecNoTrailingSlash(ByVal strSpec As String) As String
            strSpec = If(strSpec, "")
            While strSpec.Length > 1 AndAlso IsSlash(strSpec(strSpec.Length - 1))
                strSpec = strSpec.Substring(0, strSpec.Length - 1)
            End While
            Return strSpec
        End Function

        Public Shared Function FileSpecWithLeadingSlash(ByVal strSpec As String) As String
            strSpec = If(strSpec, "")
            If strSpec <> "" AndAlso IsSlash(strSpec(0)) Then Return strSpec
            Return SlashOf(strSpec) & strSpec
        End Function

        ' The folder part of strSpec, with or without its trailing slash.
        Public Shared Function FileSpecPath(ByVal strSpec As String, ByVal blnWithTrailingSlash As Boolean) As String
            strSpec = If(strSpec, "")
            Dim intPos As Integer = LastSlash(strSpec)
            If intPos < 0 Then Return String.Empty
            If blnWithTrailingSlash Then Return strSpec.Substring(0, intPos + 1)
            Return strSpec.Substring(0, intPos)
        End Function

        ' The folder intLevels above strSpec (a trailing slash on strSpec does not count as a level).
        Public Shared Function FileSpecGetParent(ByVal strSpec As String, ByVal intLevels As Integer, ByVal blnWithTrailingSlash As Boolean) As String
            Dim strResult As String = FileSpecNoTrailingSlash(strSpec)
            For i As Integer = 1 To intLevels
                strResult = FileSpecPath(strResult, False)
            Next
            If blnWithTrailingSlash Then Return FileSpecWithTrailingSlash(strResult)
            Return strResult
        End Function

        Public Shared Function FileSpecFileName(ByVal strSpec As String) As String
            strSpec = If(strSpec, "")
            Return strSpec.Substring(LastSlash(strSpec) + 1)
        End Function

        ' The extension without its dot ("vsd"), or "" when there is none.
        Public Shared Function FileSpecFileExt(ByVal strSpec As String) As String
            Dim strName As String = FileSpecFileName(strSpec)
            Dim intPos As Integer = strName.LastIndexOf("."c)
            If intPos < 0 Then Return String.Empty
            Return strName.Substring(intPos + 1)
        End Function

        ' The file name without folder and extension.
        Public Shared Function FileSpecFilePrefix(ByVal strSpec As String) As String
            Dim strName As String = FileSpecFileName(strSpec)
            Dim intPos As Integer = strName.LastIndexOf("."c)
            If intPos < 0 Then Return strName
            Return strName.Substring(0, intPos)
        End Function

        ' The whole spec without the file's extension.
        Public Shared Function FileSpecWithoutExt(ByVal strSpec As String) As String
            strSpec = If(strSpec, "")
            Dim strExt As String = FileSpecFileExt(strSpec)
            If strExt = "" AndAlso Not strSpec.EndsWith(".") Then Return strSpec
            Return strSpec.Substring(0, strSpec.Length - strExt.Length - 1)
        End Function

        ' strSpec relative to the folder strBase (no leading slash); blnIsInBase tells whether it lies in it.
        Public Shared Function FileSpecRelativeTo(ByVal strSpec As String, ByVal strBase As String, ByRef blnIsInBase As Boolean) As String
            Dim strFolder As String = FileSpecWithTrailingSlash(strBase).Replace("\"c, "/"c)
            strSpec = If(strSpec, "")
            blnIsInBase = strFolder <> "" AndAlso strSpec.Replace("\"c, "/"c).StartsWith(strFolder, StringComparison.OrdinalIgnoreCase)
            If Not blnIsInBase Then Return strSpec
            Return strSpec.Substring(strFolder.Length)
        End Function

        ' The version in a file name after strMarker: ("Setup_v3.8.176.msi", "_v") gives "3.8.176".
        Public Shared Function FileSpecVersionNumber(ByVal strSpec As String, ByVal strMarker As String) As String
            Dim strPrefix As String = FileSpecFilePrefix(strSpec)
            Dim intPos As Integer = strPrefix.LastIndexOf(strMarker, StringComparison.OrdinalIgnoreCase)
            If intPos < 0 Then Return String.Empty
            Return strPrefix.Substring(intPos + strMarker.Length)
        End Function

        ' strSpec shortened with "..." in place of middle folders so that strPrefix & result fits
        ' the control (or sngWidth pixels when that is not negative).
        Public Shared Function FileSpecFitControlWidth(ByVal strSpec As String, ByVal ctl As Control, ByVal strPrefix As String, ByVal sngWidth As Single) As String
            Dim intWidth As Integer = CInt(If(sngWidth < 0, ctl.ClientSize.Width - 4, sngWidth))
            Dim vstrParts As String() = If(strSpec, "").Split(New Char() {"\"c, "/"c})
            Dim strResult As String = strSpec
            For intSkip As Integer = 1 To vstrParts.Length - 2
                If TextRenderer.MeasureText(strPrefix & strResult, ctl.Font).Width <= intWidth Then Exit For
                strResult = vstrParts(0) & SlashOf(strSpec) & "..." & SlashOf(strSpec) & _
                    String.Join(SlashOf(strSpec), vstrParts, intSkip + 1, vstrParts.Length - intSkip - 1)
            Next
            Return strResult
        End Function

#End Region

#Region " Files "

        Public Shared Function FileExists(ByVal strSpec As String) As Boolean
            Return Not String.IsNullOrEmpty(strSpec) AndAlso System.IO.File.Exists(NativePath(strSpec))
        End Function

        ' Copies a file; returns "" or the error text (an existing target is an error unless blnOverwrite).
        Public Shared Function FileCopy(ByVal strSource As String, ByVal strDest As String, ByVal blnOverwrite As Boolean) As String
            Try
                System.IO.File.Copy(NativePath(strSource), NativePath(strDest), blnOverwrite)
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ' Deletes a file, asking first when blnConfirm; True when the file is gone.
        Public Shared Function FileDelete(ByVal strSpec As String, ByVal blnConfirm As Boolean, Optional ByRef strError As String = "") As Boolean
            strError = String.Empty
            If Not FileExists(strSpec) Then Return True
            If blnConfirm AndAlso MessageBox.Show("Are you sure you want to delete '" & FileSpecFileName(strSpec) & "'?", "Delete File", _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return False
            Try
                System.IO.File.SetAttributes(NativePath(strSpec), System.IO.FileAttributes.Normal)
                System.IO.File.Delete(NativePath(strSpec))
                Return True
            Catch ex As Exception
                strError = ex.Message
                Return False
            End Try
        End Function

        ' Renames (moves) a file; returns "" or the error text.
        Public Shared Function FileRename(ByVal strOld As String, ByVal strNew As String, ByVal blnOverwrite As Boolean) As String
            Try
                If blnOverwrite AndAlso FileExists(strNew) Then System.IO.File.Delete(NativePath(strNew))
                System.IO.File.Move(NativePath(strOld), NativePath(strNew))
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Public Shared Function FileReadAll(ByVal strSpec As String, ByRef strError As String) As String
            strError = String.Empty
            Try
                Return System.IO.File.ReadAllText(NativePath(strSpec))
            Catch ex As Exception
                strError = ex.Message
                Return String.Empty
            End Try
        End Function

        ' Writes the text as the whole file; returns "" or the error text.
        Public Shared Function FileWriteAll(ByVal strSpec As String, ByVal strText As String) As String
            Try
                System.IO.File.WriteAllText(NativePath(strSpec), strText)
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Public Shared Function FileSize(ByVal strSpec As String) As Long
            Return New System.IO.FileInfo(NativePath(strSpec)).Length
        End Function

        Public Shared Function FileGetLastWriteTime(ByVal strSpec As String) As Date
            Return System.IO.File.GetLastWriteTime(NativePath(strSpec))
        End Function

        Public Shared Sub FileSetLastWriteTime(ByVal strSpec As String, ByVal dtWhen As Date)
            System.IO.File.SetLastWriteTime(NativePath(strSpec), dtWhen)
        End Sub

#End Region

#Region " Dialogs and viewers "

        ' The file the user picks in an Open dialog, or "" when cancelled.
        Public Shared Function GetFileOpen(ByVal strInitialFolder As String, ByVal strFileName As String, ByVal strTitle As String, ByVal strFilter As String, ByVal blnCheckFileExists As Boolean) As String
            Using dlg As New OpenFileDialog
                dlg.InitialDirectory = NativePath(strInitialFolder)
                dlg.FileName = strFileName
                dlg.Title = strTitle
                dlg.Filter = strFilter
                dlg.CheckFileExists = blnCheckFileExists
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
            End Using
            Return String.Empty
        End Function

        ' The file the user names in a Save dialog, or "" when cancelled.
        Public Shared Function GetFileSave(ByVal strInitialFolder As String, ByVal strFileName As String, ByVal strTitle As String, ByVal strFilter As String, ByVal strDefaultExt As String) As String
            Using dlg As New SaveFileDialog
                dlg.InitialDirectory = NativePath(strInitialFolder)
                dlg.FileName = strFileName
                dlg.Title = strTitle
                dlg.Filter = strFilter
                dlg.DefaultExt = If(strDefaultExt, "").TrimStart("."c)
                dlg.AddExtension = True
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
            End Using
            Return String.Empty
        End Function

        ' Opens the PDF in the program the machine associates with PDFs; returns "" or the error text.
        Public Shared Function ShowPdfFile(ByVal strSpec As String) As String
            Return RunPdfCommand(strSpec, "xdg-open", "open")
        End Function

        ' Sends the PDF to the default printer; returns "" or the error text.
        Public Shared Function PrintPdfFile(ByVal strSpec As String) As String
            Return RunPdfCommand(strSpec, "lp", "print")
        End Function

        Private Shared Function RunPdfCommand(ByVal strSpec As String, ByVal strUnixCommand As String, ByVal strVerb As String) As String
            If Not FileExists(strSpec) Then Return "The file '" & strSpec & "' was not found."
            Dim psi As ProcessStartInfo
            If Environment.OSVersion.Platform = PlatformID.Unix OrElse Environment.OSVersion.Platform = PlatformID.MacOSX Then
                psi = New ProcessStartInfo(strUnixCommand, """" & System.IO.Path.GetFullPath(NativePath(strSpec)) & """")
                psi.UseShellExecute = False
                psi.RedirectStandardError = True
            Else
                psi = New ProcessStartInfo(strSpec)
                psi.Verb = strVerb
                psi.UseShellExecute = True
            End If
            Try
                Using p As Process = Process.Start(psi)
                    If psi.UseShellExecute Then Return String.Empty
                    If Not p.WaitForExit(10000) Then Return String.Empty
                    If p.ExitCode = 0 Then Return String.Empty
                    Dim strErr As String = p.StandardError.ReadToEnd().Trim()
                    Return "No program could " & strVerb & " the PDF file (" & strUnixCommand & " exit code " & p.ExitCode & If(strErr = "", "", ": " & strErr) & ")."
                End Using
            Catch ex As ComponentModel.Win32Exception
                Return "No program could " & strVerb & " the PDF file ('" & If(psi.UseShellExecute, strSpec, strUnixCommand) & "' could not be started)."
            End Try
        End Function

#End Region

    End Class

End Namespace
