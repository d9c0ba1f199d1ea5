' Stand-in for the maker's Aldenor.Net download server client: real HTTP through System.Net (see
' SwNet.MapUrl for where requests go). A server keeps its files in one folder; a file's versions
' are named <prefix>_v<version>.<ext>, optionally kept zipped as <prefix>_v<version>.<ext>.zip,
' and the folder's listing (an HTML index of links) tells which versions exist.
Imports System.IO.Compression
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Aldenor.Net

    Public Class SwHttpDownloadServer

        Public Delegate Function DownloadCallbackDelegate(ByVal intBytesRead As Integer) As String

        Public Class DownloadingZipFileEventArgs
            Inherits EventArgs

            Private mvarZipFileCompressedSize As Integer

            Public Sub New(ByVal intZipFileCompressedSize As Integer)
                mvarZipFileCompressedSize = intZipFileCompressedSize
            End Sub

            Public ReadOnly Property ZipFileCompressedSize() As Integer
                Get
                    Return mvarZipFileCompressedSize
                End Get
            End Property
        End Class

        Public Event DownloadingZipFile(ByVal e As DownloadingZipFileEventArgs)

        Private mvarServerUrl As String
        Private mvarFolderName As String

        Public Sub New(ByVal strServerUrl As String, ByVal strFolderName As String)
            mvarServerUrl = strServerUrl.TrimEnd("/"c)
            mvarFolderName = strFolderName.Trim("/"c)
        End Sub

        Public ReadOnly Property FolderUrl() As String
            Get
                Return mvarServerUrl & "/" & mvarFolderName & "/"
            End Get
        End Property

        ' Finds the latest <strFilePrefix>_v<version>.<strExtension> in the server's folder. Returns
        ' its SwFileInfo (name, size, date) and version when it is later than strCurrentVersion,
        ' else Nothing. Errors go to strError.
        Public Function CheckForUpdatedFileVersion(ByVal strFilePrefix As String, ByVal strExtension As String, _
                                                   ByVal strCurrentVersion As String, ByRef strNewVersion As String, _
                                                   ByRef strError As String, ByVal intTimeout As Integer) As Aldenor.IO.SwFileInfo
            Dim strListing As String = String.Empty
            strError = SwNet.DownloadFileAsString(FolderUrl, strListing, Nothing, Nothing, intTimeout)
            If strError <> String.Empty Then Return Nothing

            Dim objPattern As New Regex("^" & Regex.Escape(strFilePrefix) & "_v(\d+(?:\.\d+)*)\." & Regex.Escape(strExtension) & "(\.zip)?$", RegexOptions.IgnoreCase)
            Dim strBestVersion As String = strCurrentVersion
            Dim strBestFile As String = Nothing
            Dim strBestRemoteFile As String = Nothing
            For Each objLink As Match In Regex.Matches(strListing, "href=""([^""]+)""", RegexOptions.IgnoreCase)
                Dim strName As String = Uri.UnescapeDataString(objLink.Groups(1).Value)
                Dim objMatch As Match = objPattern.Match(strName)
                If objMatch.Success AndAlso Aldenor.Types.SwString.StrVersionNumberIsLater(strBestVersion, objMatch.Groups(1).Value) Then
                    strBestVersion = objMatch.Groups(1).Value
                    strBestRemoteFile = strName
                    strBestFile = strFilePrefix & "_v" & strBestVersion & "." & strExtension
                End If
            Next
            If strBestFile Is Nothing Then Return Nothing

            Dim objInfo As New Aldenor.IO.SwFileInfo()
            objInfo.FileName = strBestFile
            Try
                Dim objRequest As HttpWebRequest = SwNet.CreateRequest(FolderUrl & strBestRemoteFile, Nothing, Nothing, intTimeout)
                objRequest.Method = "HEAD"
                Using objResponse As HttpWebResponse = CType(objRequest.GetResponse(), HttpWebResponse)
                    objInfo.FileSize = objResponse.ContentLength
                    objInfo.LastModifiedDate = objResponse.LastModified
                End Using
            Catch ex As Exception
                strError = "Unable to read '" & strBestRemoteFile & "' on " & mvarServerUrl & ": " & ex.Message
                Return Nothing
            End Try
            strNewVersion = strBestVersion
            Return objInfo
        End Function

        ' Downloads strFileName from the server's folder into strTargetFile. With blnUnzip the
        ' server's <strFileName>.zip is fetched (DownloadingZipFile tells its size) and its entry
        ' becomes strTargetFile. objCallback gets the bytes read so far; a non-empty answer stops
        ' the download with that text. The target is only replaced once the download is complete.
        Public Function DownloadBinaryFile(ByVal strFileName As String, ByVal strTargetFile As String, _
                                           ByVal objCallback As DownloadCallbackDelegate, ByVal blnUnzip As Boolean) As String
            Dim strRemoteFile As String = strFileName
            If blnUnzip Then strRemoteFile &= ".zip"
            Dim strTempFile As String = strTargetFile & ".download"
            Dim strError As String = String.Empty
            Try
                Dim objRequest As HttpWebRequest = SwNet.CreateRequest(FolderUrl & strRemoteFile, Nothing, Nothing, 0)
                Using objResponse As WebResponse = objRequest.GetResponse()
                    If blnUnzip Then RaiseEvent DownloadingZipFile(New DownloadingZipFileEventArgs(CInt(objResponse.ContentLength)))
                    Using objInput As Stream = objResponse.GetResponseStream(), objOutput As New FileStream(strTempFile, FileMode.Create)
                        Dim bytBuffer(32767) As Byte
                        Dim intTotal As Integer = 0
                        Dim intRead As Integer = objInput.Read(bytBuffer, 0, bytBuffer.Length)
                        Do While intRead > 0
                            objOutput.Write(bytBuffer, 0, intRead)
                            intTotal += intRead
                            If objCallback IsNot Nothing Then strError = objCallback(intTotal)
                            If strError <> String.Empty Then Exit Do
                            intRead = objInput.Read(bytBuffer, 0, bytBuffer.Length)
                        Loop
                    End Using
                End Using
                If strError = String.Empty Then
                    If blnUnzip Then
                        Using objZip As ZipArchive = ZipFile.OpenRead(strTempFile)
                            If objZip.Entries.Count = 0 Then Throw New InvalidDataException("'" & strRemoteFile & "' is empty")
                            objZip.Entries(0).ExtractToFile(strTargetFile, True)
                        End Using
                    Else
                        If File.Exists(strTargetFile) Then File.Delete(strTargetFile)
                        File.Move(strTempFile, strTargetFile)
                    End If
                End If
            Catch ex As Exception
                strError = "Unable to download '" & Uri.UnescapeDataString(strRemoteFile) & "' from " & mvarServerUrl & ": " & ex.Message
            End Try
            If File.Exists(strTempFile) Then File.Delete(strTempFile)
            Return strError
        End Function

    End Class

End Namespace
