Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' A help window showing one .rtf topic from the program's Help folder.
''' </summary>
Partial Public Class frmRtfFileWindow

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows the topic strName (e.g. "HelpSiteManager.rtf"); a missing topic shows why.
    ''' </summary>
    Public Sub LoadFromResource(ByVal strName As String)
        Dim strFileName As String = Aldenor.IO.SwFile.ApplicationPathWithTrailingSlash() & "Help\" & strName

        Try
            rtbHelp.LoadFile(strFileName, RichTextBoxStreamType.RichText)
        Catch ex As Exception
            rtbHelp.Text = "Unable to load help topic '" & strName & "': " & ex.Message
        End Try
    End Sub

End Class
