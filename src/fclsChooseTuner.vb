Option Strict On
Option Explicit On 

''' <summary>
''' OK and Cancel set DialogResult, so Enter and Escape close the dialog.
''' </summary>
Public Class fclsChooseTuner
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

End Class
