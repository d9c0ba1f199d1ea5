' Stand-in for the Excel host program (Microsoft.Office.Interop.Excel): an in-process
' application object that holds workbooks in memory. No Excel runs here; a workbook is a plain
' XML file of sheets and cells (see Workbook.vb). Found by CreateObject("Excel.Application").
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlPageOrientation
        xlPortrait = 1
        xlLandscape = 2
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
        xlShared = 2
        xlExclusive = 3
    End Enum

    Public Enum XlSheetVisibility
        xlSheetHidden = 0
        xlSheetVeryHidden = 2
        xlSheetVisible = -1
    End Enum

    <ProgId("Excel.Application")> _
    Public Class Application

        ' Every instance that has not quit, so "dead" (invisible, left-over) ones can be found.
        Private Shared mlstRunning As New List(Of Application)

        Private mobjWorkbooks As Workbooks
        Private mfrmWindow As ApplicationWindow
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True

        Public Sub New()
            mobjWorkbooks = New Workbooks(Me)
            SyncLock mlstRunning
                mlstRunning.Add(Me)
            End SyncLock
        End Sub

        ' Shows or hides the window of this Excel's workbooks.
        Public Property Visible As Boolean
            Get
                Return mfrmWindow IsNot Nothing AndAlso mfrmWindow.Visible
            End Get
            Set(ByVal blnVisible As Boolean)
                If blnVisible Then
                    If mfrmWindow Is Nothing OrElse mfrmWindow.IsDisposed Then mfrmWindow = New ApplicationWindow(Me)
                    mfrmWindow.ShowWorkbooks()
                ElseIf mfrmWindow IsNot Nothing Then
                    mfrmWindow.Hide()
                End If
            End Set
        End Property

        ' Brings the window up to date after workbooks open or close.
        Friend Sub WorkbooksChanged()
            If Visible Then mfrmWindow.ShowWorkbooks()
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return mobjWorkbooks
            End Get
        End Property

        ' Closes every workbook without saving and ends this instance.
        Public Sub Quit()
            Dim frmWindow As ApplicationWindow = mfrmWindow
            mfrmWindow = Nothing
            If frmWindow IsNot Nothing AndAlso Not frmWindow.Quitting Then
                frmWindow.Quitting = True
                frmWindow.Close()
            End If
            mobjWorkbooks.CloseAll()
            SyncLock mlstRunning
                mlstRunning.Remove(Me)
            End SyncLock
        End Sub

        ' The instances still running that nobody can see.
        Public Shared Function GetRunningInstances(ByVal blnOnlyInvisible As Boolean) As List(Of Application)
            SyncLock mlstRunning
                Return mlstRunning.Where(Function(a) Not blnOnlyInvisible OrElse Not a.Visible).ToList()
            End SyncLock
        End Function

    End Class

    Public Class Workbooks
        Implements IEnumerable

        Private mobjApplication As Application
        Private mlstBooks As New List(Of Workbook)

        Friend Sub New(ByVal objApplication As Application)
            mobjApplication = objApplication
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return mobjApplication
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mlstBooks.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Workbook
            Get
                If TypeOf Index Is String Then
                    Return mlstBooks.FirstOrDefault(Function(b) String.Compare(b.Name, CStr(Index), True) = 0)
                End If
                Return mlstBooks(CInt(Index) - 1)
            End Get
        End Property

        ' Loads a workbook file (or a .csv as one sheet); throws when it can't be read.
        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing, _
                Optional ByVal [ReadOnly] As Object = Nothing) As Workbook
            Dim wb As New Workbook(mobjApplication)
            wb.LoadFromFile(Filename)
            wb.IsReadOnly = [ReadOnly] IsNot Nothing AndAlso CBool([ReadOnly])
            mlstBooks.Add(wb)
            mobjApplication.WorkbooksChanged()
            Return wb
        End Function

        ' A new workbook: a copy of Template when given, else the three empty default sheets.
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim wb As New Workbook(mobjApplication)
            If Template IsNot Nothing AndAlso TypeOf Template Is String Then
                wb.LoadFromFile(CStr(Template))
                wb.ClearFileName(System.IO.Path.GetFileNameWithoutExtension(wb.Name) & "1")
            Else
                For i As Integer = 1 To 3
                    wb.Worksheets.Add(After:=wb.Worksheets.Count).Name = "Sheet" & i.ToString
                Next
                wb.mobjActiveSheet = Nothing
                wb.ClearFileName("Book" & (mlstBooks.Count + 1).ToString)
            End If
            mlstBooks.Add(wb)
            mobjApplication.WorkbooksChanged()
            Return wb
        End Function

        Friend Sub CloseAll()
            For Each wb As Workbook In mlstBooks.ToArray()
                wb.Close(False)
            Next
        End Sub

        Friend Sub Remove(ByVal wb As Workbook)
            mlstBooks.Remove(wb)
            mobjApplication.WorkbooksChanged()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlstBooks.ToArray().GetEnumerator()
        End Function

    End Class

End Namespace
