Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' Asks the Page Wizard for the number the first page gets when the pages are renumbered.
''' </summary>
Partial Public Class frmPageWizardRenumber

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Public ReadOnly Property StartingPageNumber() As Integer
        Get
            StartingPageNumber = CInt(nudStartingPageNumber.Value)
        End Get
    End Property

End Class
