Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Aldenor.IO.FileSystem
Imports Aldenor.Database
Imports Aldenor.Database.Utilities
Imports Aldenor.Data
Imports Microsoft.Win32
Imports C1.C1Zip


Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'UPGRADE_WARNING: Event cbxPartsDatabaseSubscribeDatabaseName.TextChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_WARNING: Event optPartsDatabaseSubscribeNone.CheckedChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_WARNING: Event optPartsDatabaseSubscribeSaveAnother.CheckedChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    'UPGRADE_WARNING: Event optPartsDatabaseSubscribeSaveCurrent.CheckedChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
#End Region 
End Class
