Imports System.Collections.Concurrent
Imports System.IO
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a job the way the program does: on one UI thread of its own, started by the program's
''' own Startup.Start, in a fresh folder holding the shipped Config/ and Firmware/. Dialogs the
''' job opens are answered as they appear.
''' </summary>
Public Module Job
    Private ReadOnly m_queue As New BlockingCollection(Of Action)
    Private m_thread As Thread

    ''' <summary>Runs body on the UI thread and rethrows what it throws.</summary>
    Public Sub Run(ByVal body As Action)
        If m_thread Is Nothing Then
            m_thread = New Thread(Sub()
                                      For Each a As Action In m_queue.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            m_thread.IsBackground = True
            m_thread.SetApartmentState(ApartmentState.STA)
            m_thread.Start()
        End If
        Dim objError As Exception = Nothing
        Using evtDone As New ManualResetEventSlim()
            m_queue.Add(Sub()
                            Try
                                body()
                            Catch ex As Exception
                                objError = ex
                            Finally
                                For Each f As Form In New ArrayList(Application.OpenForms)
                                    f.Dispose()
                                Next
                                evtDone.Set()
                            End Try
                        End Sub)
            evtDone.Wait()
        End Using
        If objError IsNot Nothing Then Throw New Exception(objError.ToString(), objError)
    End Sub

    ''' <summary>
    ''' Starts the program as Sub Main does (with the given stored model and view), then points it
    ''' at a fresh copy of the shipped Config/ and Firmware/ folders.
    ''' </summary>
    Public Function Start(ByVal model As Models, Optional ByVal boolAdvanced As Boolean = True, Optional ByVal args As String() = Nothing) As fclsMain
        Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\NorlaNor\Tuner Configurator")
        key.SetValue("DefaultModel", CInt(model))
        key.SetValue("AdvancedView", boolAdvanced)
        Startup.Start(If(args, New String() {}))
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "tcjob-" & Guid.NewGuid().ToString("N"))
        For Each strSub As String In {"Config", "Firmware"}
            Directory.CreateDirectory(Path.Combine(strDir, strSub))
            For Each strFile As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strSub))
                File.Copy(strFile, Path.Combine(strDir, strSub, Path.GetFileName(strFile)))
            Next
        Next
        g_strDirectory = strDir
        Return g_objMain
    End Function

    ''' <summary>The pages the main window shows now, by their text.</summary>
    Public Function Tabs(ByVal frmMain As fclsMain) As String
        Return String.Join(",", frmMain.tclMain.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
    End Function
End Module

''' <summary>
''' While it lives, closes every modal form that opens with the result its answer gives, and keeps
''' the caption of each, in order.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Captions As New List(Of String)
    Private ReadOnly m_objAnswer As Func(Of Form, DialogResult)
    Private ReadOnly m_tmrPoll As New System.Windows.Forms.Timer With {.Interval = 50}

    Public Sub New(Optional ByVal answer As Func(Of Form, DialogResult) = Nothing)
        m_objAnswer = If(answer, Function(f) DialogResult.OK)
        AddHandler m_tmrPoll.Tick, AddressOf Poll
        m_tmrPoll.Start()
    End Sub

    Private Sub Poll(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible Then
                Captions.Add(f.Text)
                f.DialogResult = m_objAnswer(f)
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_tmrPoll.Dispose()
    End Sub
End Class
