Imports System.Xml.Serialization
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Security.Permissions
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports ADODB
Imports Aldenor.Data
Imports Aldenor.Data.MsAccess


Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
