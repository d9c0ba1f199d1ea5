Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite
Imports Aldenor.Windows.Forms

''' <summary>
''' Drives real WinForms controls from the application assembly with no user input, showing forms so
''' that code depending on a visible window runs. One test fills an edit dialog from a list-view
''' row. Another walks every embedded resource set and checks each entry's type by its key suffix.
''' The last builds a Site Manager tree through a tree-view wrapper and exercises its copy and
''' paste.
''' </summary>
Public Class WinFormsTests
    ' J42: editing a software tag shows its point type chosen in the list, so OK is enabled.
    <Fact>
    Public Sub EditSoftwareTagSelectsItsPointType()
        Using frm As New frmOptionsAddEditSoftwareTag
            ' The row's subitems are read by position: the first fills the point type and the
            ' second the tag text, as the asserts below check.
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
            ' Manifest names carry a .resources suffix, so trimming it gives the base name
            ' ResourceManager expects, e.g. Ns.frmX.resources becomes Ns.frmX.
            Dim rm As New Resources.ResourceManager(strName.Substring(0, strName.Length - ".resources".Length), asm)
            ' With tryParents False, only the invariant set itself is read.
            For Each entry As DictionaryEntry In rm.GetResourceSet(Globalization.CultureInfo.InvariantCulture, True, False)
                Dim strKey As String = CStr(entry.Key)
                Dim objValue As Object = rm.GetObject(strKey)
                If strKey.EndsWith(".Icon") Then Assert.IsType(Of Drawing.Icon)(objValue)
                If strKey.EndsWith(".Image") Then Assert.IsType(Of Drawing.Bitmap)(objValue)
                If strKey.EndsWith(".OcxState") Then Assert.IsType(Of AxHost.State)(objValue)
                intEntries += 1
            Next
        Next
        ' The lower bound keeps the loop from passing vacuously when no resource sets or entries
        ' are found.
        Assert.True(intEntries >= 19)
    End Sub

    ' J29: a copied area pasted the way Site Manager pastes lands after the target's last area, above its
    ' systems, and comes without the systems it held.
    <Fact>
    Public Sub SiteManagerAreaPasteGoesAboveSystems()
        Using frm As New Form
            Dim tvw As New TreeView
            frm.Controls.Add(tvw)
            frm.Show()
            Dim w As New SwTreeViewWrapper(tvw, New ContextMenu, SwTreeViewWrapperFlags.Copy Or SwTreeViewWrapperFlags.Paste, GetType(SiteManagerTreeNode))
            ' The images are loaded before any node is built.
            w.LoadImageFromAssembly("FolderClosed.bmp", "Area")
            w.LoadImageFromAssembly("VisioFile.bmp", "VisioSystem")
            Dim tnRoot As New SiteManagerTreeNode(SiteManagerTreeNodeType.Area, w, "Project", -1)
            tvw.Nodes.Add(tnRoot)
            Dim tnNorth As New SiteManagerTreeNode(SiteManagerTreeNodeType.Area, w, "North", -1)
            tnRoot.AddNewChildAfterLastArea(tnNorth)
            tnNorth.Nodes.Add(New SiteManagerTreeNode(SiteManagerTreeNodeType.VisioSystem, w, "AHU-1", -1))
            tnRoot.Nodes.Add(New SiteManagerTreeNode(SiteManagerTreeNodeType.VisioSystem, w, "AHU-2", -1))

            w.ClipboardCopy(tnNorth)
            Dim strError As String = ""
            ' The insert index is one past the last area child: with North at 0 and AHU-2 at 1,
            ' the paste lands at 1 and pushes AHU-2 to 2.
            w.ClipboardPaste(tnRoot, strError, tnRoot.FindLastAreaChild.Index + 1)

            Assert.Equal("", strError)
            Dim tnPasted As SiteManagerTreeNode = CType(tnRoot.Nodes(1), SiteManagerTreeNode)
            Assert.Equal("North", tnPasted.Text)
            Assert.Equal(0, tnPasted.Nodes.Count)
            Assert.Equal("AHU-2", tnRoot.Nodes(2).Text)
            Assert.Same(tnPasted, tvw.SelectedNode)
        End Using
    End Sub
End Class
