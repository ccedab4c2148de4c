Option Strict On
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class fclsMain
    Inherits System.Windows.Forms.Form

    'global variables
    Dim m_intInUpdate As Integer = 0
    Dim m_boolPresetDefined As Boolean = False
    Dim cm_intWXOffset As Integer = 11
    Dim boolFMInUpdate As Boolean = False
    Dim boolAMInUpdate As Boolean = False
    Dim m_boolXMPresetDefined As Boolean = False

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' The counter is raised around InitializeComponent so that any handler that checks
    ''' m_intInUpdate can tell that control changes during setup are not user edits. It is a counter
    ''' rather than a flag so nested updates stay marked until the outermost one ends. Every
    ''' increment must be matched by a decrement, or the form stays "in update".
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'indicate form is "in update"
        m_intInUpdate += 1

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'indicate form is done with updates
        m_intInUpdate -= 1

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are disposed only on an explicit Dispose call. During finalization they
        ' may already have been finalized, so they must not be touched then.
        If disposing Then
            ' The components container can be Nothing when no designer component needed one.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs on both paths, after the children, so the form's own handle is
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
