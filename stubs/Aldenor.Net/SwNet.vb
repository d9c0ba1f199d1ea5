' Stand-in for the maker's Aldenor.Net library: real HTTP through System.Net. The web servers the
' code names can't be had, so http://<host>/<path> is sent to <DownloadServerRoot><host>/<path>
' (app setting DownloadServerRoot, default http://127.0.0.1:8765/), the local server stand-in.
Imports System.Configuration
Imports System.Net

Namespace Aldenor.Net

    Public Class SwNet

        Public Const DEFAULT_DOWNLOAD_SERVER_ROOT As String = "http://127.0.0.1:8765/"

        ' The setting is read from the program's .config file afresh on each request, so a change
        ' counts at once.
        Public Shared Function DownloadServerRoot() As String
            Dim strRoot As String = Nothing
            Dim objSetting As KeyValueConfigurationElement = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).AppSettings.Settings("DownloadServerRoot")
            If objSetting IsNot Nothing Then strRoot = objSetting.Value
            If String.IsNullOrEmpty(strRoot) Then strRoot = DEFAULT_DOWNLOAD_SERVER_ROOT
            If Not strRoot.EndsWith("/") Then strRoot &= "/"
            Return strRoot
        End Function

        ' http://<host>/<path> -> <DownloadServerRoot><host>/<path>; spaces become %20.
        Public Shared Function MapUrl(ByVal strUrl As String) As String
            Dim strRest As String = strUrl
            Dim intScheme As Integer = strRest.IndexOf("://")
            If intScheme >= 0 Then strRest = strRest.Substring(intScheme + 3)
            Return (DownloadServerRoot() & strRest.TrimStart("/"c)).Replace(" ", "%20")
        End Function

        Public Shared Function CreateRequest(ByVal strUrl As String, ByVal strUserName As String, ByVal strPassword As String, ByVal intTimeout As Integer) As HttpWebRequest
            Dim objRequest As HttpWebRequest = CType(WebRequest.Create(MapUrl(strUrl)), HttpWebRequest)
            If intTimeout > 0 Then objRequest.Timeout = intTimeout
            If Not String.IsNullOrEmpty(strUserName) Then
                objRequest.Credentials = New NetworkCredential(strUserName, strPassword)
            End If
            Return objRequest
        End Function

        ' Reads the whole answer of strUrl as text into strResponse. Returns the error text or "".
        ' A timeout of Integer.MinValue (or any value <= 0) keeps the default.
        Public Shared Function DownloadFileAsString(ByVal strUrl As String, ByRef strResponse As String, ByVal strUserName As String, ByVal strPassword As String, ByVal intTimeout As Integer) As String
            strResponse = String.Empty
            Try
                Dim objRequest As HttpWebRequest = CreateRequest(strUrl, strUserName, strPassword, intTimeout)
                Using objResponse As WebResponse = objRequest.GetResponse()
                    Using objReader As New StreamReader(objResponse.GetResponseStream())
                        strResponse = objReader.ReadToEnd()
                    End Using
                End Using
            Catch ex As Exception
                Return "Unable to download '" & strUrl & "': " & ex.Message
            End Try
            Return String.Empty
        End Function

    End Class

End Namespace
