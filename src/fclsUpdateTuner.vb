Imports System.ComponentModel

Public Class fclsUpdateTuner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TopMost keeps this window above all non-topmost windows, not just its parent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '
        'Required by the Windows Form Designer
        '
        InitializeComponent()

        '
        'Keep this window above all other windows
        '
        Me.TopMost = True

    End Sub

    Private Sub fclsUpdateTuner_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
    End Sub
End Class
