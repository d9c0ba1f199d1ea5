Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' Help > About: the program's title and version.
''' </summary>
Partial Public Class frmAbout

    Public Const PROGRAM_VERSION As String = "3.8.176"

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Without a current DsGlobals, the title label keeps the text InitializeComponent gave it,
        ' and the window caption below still copies that label.
        If Not DsGlobals.Current Is Nothing Then lblTitle.Text = DsGlobals.Current.Application.ApplicationTitle
        Me.Text = "About " & lblTitle.Text
        lblVersion.Text = "Version " & PROGRAM_VERSION
    End Sub

End Class
