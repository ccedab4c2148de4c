' Form offering an update link: on load it sets which part of the label text is clickable, and
' clicking it opens a web page.
Imports System.Windows.Forms

Public Class fclsUpdate
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        '
        'Required by the Windows Form Designer
        '
        InitializeComponent()

    End Sub

    Private Sub lnkUpdate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUpdate.LinkClicked
        lnkUpdate.LinkVisited = True
        System.Diagnostics.Process.Start("http://www.tunervendor.example/prozone.asp")
    End Sub

    Private Sub fclsUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the 12 characters starting at index 123 act as the link, so editing the label text
        ' requires changing these numbers.
        lnkUpdate.LinkArea = New Windows.Forms.LinkArea(123, 12)
    End Sub
End Class
