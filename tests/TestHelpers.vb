Imports System.Threading
Imports InfraView

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test bodies on one long-lived UI thread with a message loop, as the program runs, and
''' starts each test from the shipped settings file with a freshly built main window.
''' </summary>
Public Module Ui
    Private ui_thread As Thread
    Private ui_form As Form

    Public Sub Run(ByVal body As Action)
        If ui_thread Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            ui_thread = New Thread(Sub()
                                       ui_form = New Form With {.ShowInTaskbar = False}
                                       Dim handle = ui_form.Handle
                                       ready.Set()
                                       Application.Run()
                                   End Sub)
            ui_thread.IsBackground = True
            ui_thread.SetApartmentState(ApartmentState.STA)
            ui_thread.Start()
            ready.WaitOne()
        End If
        If Thread.CurrentThread Is ui_thread Then
            body()
            Return
        End If
        Dim failure As Exception = Nothing
        ui_form.Invoke(Sub()
                           Try
                               body()
                           Catch ex As Exception
                               failure = ex
                           End Try
                       End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Pumps window messages until the condition holds; False on timeout.</summary>
    Public Function WaitUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim deadline = Date.Now.AddSeconds(seconds)
        While Date.Now < deadline
            If condition() Then Return True
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>Clicks an item of a list view, as a user does.</summary>
    Public Sub Click(ByVal view As ListView, ByVal item As String)
        view.SelectedItems.Clear()
        view.Items(item).Selected = True
        GetType(ListView).GetMethod("OnItemActivate", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(view, {EventArgs.Empty})
    End Sub

    ''' <summary>Clears what INILoader.Load appends to, so the next load starts empty.</summary>
    Public Sub ResetGlobals()
        For Each list As IList In New IList() {g_measure_list, g_measure_types, g_measure_data_types, g_measure_data_units, g_measure_disp_units, g_measure_disp_precision, g_measure_colors, g_formatings, g_alarm_min, g_alarm_max, g_device_ports, g_fullscale_max, g_fullscale_min, g_default_fullscale_max, g_default_fullscale_min}
            list.Clear()
        Next
    End Sub

    ''' <summary>
    ''' Closes the main window's ports, with their controls, before a test's devices go away.
    ''' </summary>
    Public Sub ClosePorts()
        Run(Sub()
                Dim window = Global.InfraView.My.MyProject.Forms.m_MainWindow
                If window Is Nothing Then Return
                For Each port As IDisposable In CType(GetType(MainWindow).GetField("ircoms", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(window), IEnumerable)
                    port.Dispose()
                Next
            End Sub)
    End Sub

    ''' <summary>The shipped settings file back in place, then the main window built anew.</summary>
    Public Function FreshMainWindow(Optional ByVal edit_settings As Action(Of IniFile) = Nothing) As MainWindow
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(Ui).Assembly.Location), "pristine.ini"), MainWindow.settings_path, True)
        If edit_settings IsNot Nothing Then edit_settings(New IniFile(MainWindow.settings_path))
        ClosePorts()
        Global.InfraView.My.MyProject.Forms.MainWindow = Nothing
        ResetGlobals()
        Dim window = Global.InfraView.My.MyProject.Forms.MainWindow
        window.Show()
        Application.DoEvents()
        Return window
    End Function
End Module

''' <summary>
''' Answers the modal windows the program shows while it lives (on the UI thread): a form of the
''' program goes to its handler in Handlers, by class name; the rest, message boxes, input boxes
''' and common dialogs (after OnDialog), are answered with Answer, their texts or titles kept in
''' Texts.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public ReadOnly Handlers As New Dictionary(Of String, Action(Of Form))
    Public Answer As DialogResult = DialogResult.OK
    Public OnDialog As Action
    ''' <summary>Typed into an input box before it is answered.</summary>
    Public Input As String = ""
    ''' <summary>Runs at each tick, before the dialogs are answered.</summary>
    Public OnTick As Action
    ''' <summary>What a handler threw; Dispose throws it again.</summary>
    Public Failure As Exception
    Private ReadOnly handled As New HashSet(Of Form)
    Private WithEvents poll As System.Windows.Forms.Timer

    Public Sub New()
        ' A timer ticks on the thread that made it.
        Ui.Run(Sub()
                   poll = New System.Windows.Forms.Timer With {.Interval = 50}
                   poll.Start()
               End Sub)
    End Sub

    Private Sub poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles poll.Tick
        If OnTick IsNot Nothing Then OnTick()
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso Not handled.Contains(f)).ToList()
            handled.Add(box)
            ' A dialog shown again is answered again.
            AddHandler box.VisibleChanged, Sub() If Not box.Visible Then handled.Remove(box)
            Dim name = box.GetType().Name
            If Handlers.ContainsKey(name) Then
                ' Run from the message loop, not inside this tick, so that the boxes the handler
                ' opens are answered by later ticks.
                Dim handler = Handlers(name)
                box.BeginInvoke(Sub()
                                    Application.DoEvents()
                                    Try
                                        handler(box)
                                    Catch ex As Exception
                                        Failure = ex
                                    End Try
                                    ' A dialog its handler left open would hold the test.
                                    If box.Visible Then box.Close()
                                End Sub)
                Continue For
            ElseIf name = "MessageBoxForm" Then
                Texts.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box)))
            Else
                Texts.Add(box.Text)
                If box.GetType() Is GetType(Form) Then box.Controls.OfType(Of TextBox).Single().Text = Input
                If OnDialog IsNot Nothing Then OnDialog()
            End If
            If Answer = DialogResult.OK AndAlso box.AcceptButton IsNot Nothing Then
                box.AcceptButton.PerformClick()
            Else
                box.DialogResult = Answer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(AddressOf poll.Dispose)
        If Failure IsNot Nothing Then Throw New Exception("A dialog handler failed: " & Failure.Message, Failure)
    End Sub
End Class
