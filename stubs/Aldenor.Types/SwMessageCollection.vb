' Stands in for the maker's Aldenor.Types.SwMessageCollection: a log of messages gathered during a
' job, counted by type, written to a text file and shown to the user.
Imports System.Text

Namespace Aldenor.Types

    Public Class SwMessageCollection

        Private Class SwMessage
            Public Text As String
            Public MessageType As SwMessageType
            Public Line As Integer
            Public Position As Integer
        End Class

        Private mlstMessages As New List(Of SwMessage)

        Public Sub AddMessage(ByVal strText As String, ByVal intType As SwMessageType, ByVal intLine As Integer, ByVal intPosition As Integer)
            mlstMessages.Add(New SwMessage With {.Text = strText, .MessageType = intType, .Line = intLine, .Position = intPosition})
        End Sub

        Public ReadOnly Property ErrorCount() As Integer
            Get
                Return mlstMessages.FindAll(Function(m) m.MessageType = SwMessageType.Error).Count
            End Get
        End Property

        Public ReadOnly Property WarningCount() As Integer
            Get
                Return mlstMessages.FindAll(Function(m) m.MessageType = SwMessageType.Warning).Count
            End Get
        End Property

        ' The log as text: strHeader, then one line per message, errors first.
        Public Function ToText(ByVal strHeader As String) As String
            Dim sb As New StringBuilder
            If strHeader <> "" Then sb.AppendLine(strHeader)
            For Each intType As SwMessageType In New SwMessageType() {SwMessageType.Error, SwMessageType.Warning, SwMessageType.Information}
                For Each objMessage As SwMessage In mlstMessages
                    If objMessage.MessageType <> intType Then Continue For
                    sb.Append(intType.ToString()).Append(": ").Append(objMessage.Text)
                    If objMessage.Line > 0 Then sb.Append(" (line ").Append(objMessage.Line).Append(If(objMessage.Position > 0, ", position " & objMessage.Position, "")).Append(")")
                    sb.AppendLine()
                Next
            Next
            Return sb.ToString()
        End Function

        ' Writes the log to strLogFilePath (added to its end when blnAppend) and shows it in a window
        ' titled strTitle; with blnOpenInViewer the file goes to the machine's text viewer instead.
        Public Sub ShowMessageLog(ByVal strLogFilePath As String, ByVal strHeader As String, ByVal blnAppend As Boolean, ByVal strTitle As String, ByVal blnOpenInViewer As Boolean)
            Dim strText As String = ToText(strHeader)
            If strLogFilePath <> "" Then
                Dim strPath As String = Aldenor.IO.SwFile.NativePath(strLogFilePath)
                Try
                    If blnAppend Then
                        System.IO.File.AppendAllText(strPath, strText)
                    Else
                        System.IO.File.WriteAllText(strPath, strText)
                    End If
                    If blnOpenInViewer Then
                        Process.Start(New ProcessStartInfo(strPath) With {.UseShellExecute = True})
                        Return
                    End If
                Catch ex As Exception
                    strText &= vbCrLf & "(The log could not be written to " & strLogFilePath & ": " & ex.Message & ")"
                End Try
            End If
            Using frm As New Form
                Dim txt As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill, .Text = strText.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)}
                Dim btn As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
                frm.Text = strTitle
                frm.Size = New Size(600, 400)
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.Controls.Add(txt)
                frm.Controls.Add(btn)
                frm.AcceptButton = btn
                frm.ShowDialog()
            End Using
        End Sub

    End Class

End Namespace
