' Declares the designer-side half of the main form: menu items, context menus, dialogs, timers, a
' status strip, a printing component and a background worker. It also holds form-wide recording,
' playback and alarm state, plus List-typed collections of grids, graphs, panes, buttons, labels
' and text boxes. WithEvents lets any method of the class attach to these controls' events with a
' Handles clause. Disposal releases the designer's component container before the base form. None
' of the lists or dictionaries is created here, so each stays Nothing until it is assigned.
Imports ZedGraph

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' AndAlso skips the container when disposing is False, as on the finalizer path where
            ' other managed objects must not be touched, and also when no designer component was
            ' ever added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because the base call sits in Finally, it still runs if disposing the components
            ' throws, so the form itself is released either way.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZeroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents analyzer_menu_strip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cursor_timer As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tmrPlayback As System.Windows.Forms.Timer
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents port_timer As System.Windows.Forms.Timer
    Friend WithEvents barometer_timer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Unlike its neighbours, barometerIndex is a plain Integer without WithEvents, so no event
    ''' handlers can bind to it, and it starts at 0.
    ''' </summary>
    Friend barometerIndex As Integer
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents CalibrateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bckgrnd_alarm As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents contextmenu_fullscale_reset As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tmrDemo As System.Windows.Forms.Timer

    'Global Variables.
    Dim record_enabled As Boolean

    Dim playback_enabled As Boolean
    ''' <summary>
    ''' XDate is ZedGraph's date type, which is why ZedGraph is imported for this file.
    ''' </summary>
    Dim earliest_playback_time As XDate
    Dim prev_delaytime As Double
    Public delaytime As Double
    Dim last_alarm As Single

    Dim playback_files_open As List(Of Boolean) 'Know which playback files have been opened, 
    Dim ircoms As List(Of IRComm)
    Public device_last_sample As Single
    Public analyzer_list As List(Of Device)
    Public data_grids As List(Of DataGridView)
    Public data_graphs As List(Of ZedGraph.ZedGraphControl)
    Public data_panes As List(Of GraphPane)
    Public list_views As List(Of ListView)
    Public status_bars As List(Of StatusStrip)
    Public lbl_normalized_graph_min As List(Of System.Windows.Forms.Label)
    Public txt_normalized_graph_max As List(Of TextBox)
    Public txt_normalized_graph_min As List(Of TextBox)
    Public txt_record_notes As List(Of TextBox)
    Public zoom_in_buttons As List(Of Button)
    Public zoom_out_buttons As List(Of Button)
    Public mode_buttons As List(Of Button)
    Public graph_labels As List(Of System.Windows.Forms.Label)
    Public measurement_tabcontrols As List(Of TabControl)
    ''' <summary>
    ''' These are lists of lists: each outer entry holds its own inner list of graph controls here,
    ''' and of graph panes in the next field.
    ''' </summary>
    Public measurement_tabs_graphs As List(Of List(Of ZedGraphControl))
    Public measurement_tabs_panes As List(Of List(Of GraphPane))
    Public measurement_dicts As List(Of Dictionary(Of String, Integer))
    Public summary_dict As Dictionary(Of String, Integer)
    Dim measure_mode_activated As Boolean
    Public my_ini As IniFile
    Dim data_path As String
    Public previousTime As DateTime

    ''' <summary>
    ''' Boolean fields such as firstfile, record_enabled and playback_enabled start as False until
    ''' some code sets them.
    ''' </summary>
    Public firstfile As Boolean

End Class
