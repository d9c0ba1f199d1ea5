Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite

Public Class WinFormsTests
    ' J42: editing a software tag shows its point type chosen in the list, so OK is enabled.
    <Fact>
    Public Sub EditSoftwareTagSelectsItsPointType()
        Using frm As New frmOptionsAddEditSoftwareTag
            frm.InitializeToEdit(New ListViewItem(New String() {"DO", "FAN-SS", "Fan start/stop", "", ""}))
            Assert.Equal("DO", frm.cbxPointType.SelectedItem)
            Assert.Equal("FAN-SS", frm.txtSoftwareTag.Text)
            Assert.True(frm.btnOK.Enabled)
        End Using
    End Sub

    ' Every form's .resx entry (icons, images, the viewer's OcxState) loads under Mono, as the designers ask for it.
    <Fact>
    Public Sub FormResourcesLoad()
        Dim asm As Reflection.Assembly = GetType(frmOptionsAddEditSoftwareTag).Assembly
        Dim intEntries As Integer = 0
        For Each strName As String In asm.GetManifestResourceNames().Where(Function(s) s.EndsWith(".resources"))
            Dim rm As New Resources.ResourceManager(strName.Substring(0, strName.Length - ".resources".Length), asm)
            For Each entry As DictionaryEntry In rm.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, False)
                Dim strKey As String = CStr(entry.Key)
                Dim objValue As Object = rm.GetObject(strKey)
                If strKey.EndsWith(".Icon") Then Assert.IsType(Of Drawing.Icon)(objValue)
                If strKey.EndsWith(".Image") Then Assert.IsType(Of Drawing.Bitmap)(objValue)
                If strKey.EndsWith(".OcxState") Then Assert.IsType(Of AxHost.State)(objValue)
                intEntries += 1
            Next
        Next
        Assert.True(intEntries >= 19)
    End Sub
End Class
