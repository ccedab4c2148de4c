' A Label subclass whose constructor turns on transparent back-colour support, then makes the
' background Transparent.
Option Strict On
Option Explicit On 

Imports System.ComponentModel
Imports System.Windows.Forms.Control
Imports System.Windows.Forms
Imports System.Drawing

Public Class ctrlTransparentLabel

    Inherits System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()

        'This control is required by the Windows Form Designer.
        InitializeComponent()
        ' Must precede the BackColor assignment, since a control without this style rejects a
        ' transparent BackColor with an exception.
        MyBase.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = System.Drawing.Color.Transparent

    End Sub

End Class
