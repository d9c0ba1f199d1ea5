Option Strict On
Option Explicit On

Imports Aldenor.Data

Partial Public Class DsFolderTypeTable

    Private Sub SaveRow(ByVal dr As DataRow, ByVal blnInsert As Boolean, ByRef strError As String)
        strError = ""
        If mconnDatabase Is Nothing Then Exit Sub
        Dim strSql As String
        If blnInsert Then
            strSql = "INSERT INTO tblFolderTypes (strDescription, strFilter, fSearch, strIconPath1, strIconPath2, " & _
                "strIconPath3, strIconPath4, strCode) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)"
        Else
            strSql = "UPDATE tblFolderTypes SET strDescription = @p0, strFilter = @p1, fSearch = @p2, strIconPath1 = @p3, " & _
                "strIconPath2 = @p4, strIconPath3 = @p5, strIconPath4 = @p6 WHERE strCode = @p7"
        End If
        Dim blnWasOpen As Boolean
        Dim cmd As SwDbCommand = mconnDatabase.Open(blnWasOpen, strError)
        If cmd Is Nothing Then Exit Sub
        cmd.ExecuteNonQuery(strSql, strError, dr("strDescription"), dr("strFilter"), dr("fSearch"), dr("strIconPath1"), _
            dr("strIconPath2"), dr("strIconPath3"), dr("strIconPath4"), dr("strCode"))
        mconnDatabase.Close(blnWasOpen)
    End Sub

End Class
