Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports Aldenor
Imports Microsoft.Win32

Partial Public Class frmProjectExplorer
    Inherits System.Windows.Forms.Form
    Implements IProjectExplorerForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        ' MyBase.New is allowed only as the first statement of a constructor.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose. When this runs from the
        ' finalizer, disposing is False and they may already be finalized, so they are left
        ' alone.
        If disposing Then
            ' The container can be Nothing, so it is checked before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed last and on both paths, so its handle and controls go away
        ' only after this form's own components.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region

    ''' <summary>
    ''' This starts as an empty string rather than Nothing, so string members and length checks
    ''' work on it before anything is cut or copied.
    ''' </summary>
    Private mstrClipboardFile As String = ""

    ''' <summary>
    ''' Field initializers run right after MyBase.New and before InitializeComponent, so this
    ''' image list already exists while the designer code is running.
    ''' </summary>
    Private mFileServerImageList As New Aldenor.IO.FileSystemImageList
End Class
