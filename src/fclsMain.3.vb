Option Explicit On 

Partial Public Class fclsMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents grpConfigNuVoNet As System.Windows.Forms.GroupBox
#End Region

End Class
