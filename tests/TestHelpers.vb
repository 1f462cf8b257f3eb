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

    ''' <summary>
    ''' Runs body while a timer answers each modal dialog that it opens (message box, input box,
    ''' print dialog): types answer into an input box and presses the default button. Returns the
    ''' messages and other dialogs' titles in order. each_tick, if given, runs at each tick first.
    ''' </summary>
    Public Function Answering(ByVal body As Action, Optional ByVal answer As String = "", Optional ByVal each_tick As Action = Nothing) As List(Of String)
        Dim said As New List(Of String)
        Using t As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   If each_tick IsNot Nothing Then each_tick()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                       Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                       said.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                                       If f.GetType() Is GetType(Form) Then f.Controls.OfType(Of TextBox).Single().Text = answer
                                       f.AcceptButton.PerformClick()
                                   Next
                                   t.Start()
                               End Sub
            t.Start()
            body()
        End Using
        Return said
    End Function

    ''' <summary>Clears what INILoader.Load appends to, so the next load starts empty.</summary>
    Public Sub ResetGlobals()
        For Each list As IList In New IList() {g_measure_list, g_measure_types, g_measure_data_types, g_measure_data_units, g_measure_disp_units, g_measure_disp_precision, g_measure_colors, g_formatings, g_alarm_min, g_alarm_max, g_device_ports, g_fullscale_max, g_fullscale_min, g_default_fullscale_max, g_default_fullscale_min}
            list.Clear()
        Next
    End Sub

    ''' <summary>The shipped settings file back in place, then the main window built anew.</summary>
    Public Function FreshMainWindow(Optional ByVal edit_settings As Action(Of IniFile) = Nothing) As MainWindow
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pristine.ini"), MainWindow.settings_path, True)
        If edit_settings IsNot Nothing Then edit_settings(New IniFile(MainWindow.settings_path))
        Global.InfraView.My.MyProject.Forms.MainWindow = Nothing
        ResetGlobals()
        Dim window = Global.InfraView.My.MyProject.Forms.MainWindow
        window.Show()
        Application.DoEvents()
        Return window
    End Function
End Module
