Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' Asks the Print Manager for the first and last page number of the pages to select.
''' </summary>
Partial Public Class frmPrintManagerRange

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Public Property PageStart() As Integer
        Get
            PageStart = CInt(nudPageStart.Value)
        End Get
        Set(ByVal Value As Integer)
            nudPageStart.Value = Value
        End Set
    End Property

    Public Property PageEnd() As Integer
        Get
            PageEnd = CInt(nudPageEnd.Value)
        End Get
        Set(ByVal Value As Integer)
            nudPageEnd.Value = Value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' A range given backwards is taken the right way round.
        If PageStart > PageEnd Then
            Dim intPage As Integer = PageStart
            PageStart = PageEnd
            PageEnd = intPage
        End If
    End Sub

End Class
