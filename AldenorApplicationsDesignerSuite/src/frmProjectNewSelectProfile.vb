' Lets the user pick one profile from a list and reports the choice through SelectedProfile.
' Initialize fills the list with each name's file prefix and selects the first entry. Each button
' sets SelectedProfile and hides the form without closing it, so the caller reads the result
' afterwards.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Partial Public Class frmProjectNewSelectProfile

    '+--------------------+
    '| Friend Declaration |
    '+--------------------+

    Dim mvarSelectedProfile As String

    '+--------------------+
    '| Friend Constructor |
    '+--------------------+
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    '+-----------------------+
    '| Friend SelectdProfile |
    '+-----------------------+
    Public Property SelectedProfile() As String
        Get
            SelectedProfile = mvarSelectedProfile
        End Get
        Set(ByVal Value As String)
            mvarSelectedProfile = Value
        End Set
    End Property

    '+----------------------+
    '| Friend Functionality |
    '+----------------------+
    Public Sub Initialize(ByVal strProfileNames() As String)

        Dim strProfileName As String

        For Each strProfileName In strProfileNames
            lbxProfiles.Items.Add(Aldenor.IO.SwFile.FileSpecFilePrefix(strProfileName))
        Next

        ' At least one profile name is needed, since an empty list has no item at index zero.
        lbxProfiles.SelectedIndex = 0
    End Sub

    '+-----------------+
    '| Private Methods |
    '+-----------------+
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' An empty string tells the caller that no profile was chosen.
        SelectedProfile = ""

        Me.Hide()
    End Sub

    Private Sub btnCreateProject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreateProject.Click

        ' SelectedItem is an Object, and Option Strict Off lets it be assigned to the String
        ' property.
        SelectedProfile = lbxProfiles.SelectedItem

        Me.Hide()
    End Sub

    Private Sub lbxProfiles_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxProfiles.DoubleClick

        ' Sets OK first so that a double-click reports the same result as the create button.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        btnCreateProject_Click(sender, e)
    End Sub

End Class
