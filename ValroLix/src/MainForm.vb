' Declares the designer side of the main window: the control fields, the drift-simulation state
' the form holds, and its construction and disposal. Controls are declared WithEvents so event
' handlers elsewhere in the partial class can bind to them with Handles clauses. The model,
' nozzle, environment and output fields, the directories and the worker thread sit alongside the
' controls, so any member of the class can reach them. Construction must call InitializeComponent
' first. Disposal releases the components container and then always passes control to the base
' Form.
Imports System.Threading
Imports Tag.DriftModel
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A WithEvents field is Nothing until assigned. Assigning a new control to it moves any
    ''' Handles-bound handlers onto that control, so replacing a control at run time keeps its event
    ''' wiring.
    ''' </summary>
    Friend WithEvents nmbHint As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbDist As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Dialog used to choose a file to open. Its counterpart for saving is saveFile.
    ''' </summary>
    Friend WithEvents openFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstDropsizes As System.Windows.Forms.ListBox
    Friend WithEvents nmbNangles1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nmbNangles2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents nmbYbox As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents pctTag As System.Windows.Forms.PictureBox
    Friend WithEvents lblConfig As System.Windows.Forms.Label
    Friend WithEvents lblNozzle As System.Windows.Forms.Label
    Friend WithEvents lblAnalyser As System.Windows.Forms.Label
    Friend WithEvents lblNozzlePressure As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportLibraryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents saveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pageSimulation As System.Windows.Forms.TabPage
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    ''' <summary>
    ''' Progress bar and status label on the form, likely candidates for reporting a running
    ''' simulation. The simulation runs on workerThread, so any update from that thread has to be
    ''' marshalled back to the UI thread.
    ''' </summary>
    Friend WithEvents prgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents grdData As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents btnSaveModel As System.Windows.Forms.Button
    Friend WithEvents btnOpenModel As System.Windows.Forms.Button
    Friend WithEvents btnOpenNoz As System.Windows.Forms.Button
    Friend WithEvents btnSaveNoz As System.Windows.Forms.Button
    Friend WithEvents btnOpenEnv As System.Windows.Forms.Button
    Friend WithEvents btnSaveEnv As System.Windows.Forms.Button
    Friend WithEvents btnOpenOut As System.Windows.Forms.Button
    Friend WithEvents btnSaveOut As System.Windows.Forms.Button
    Friend WithEvents btnSaveSim As System.Windows.Forms.Button
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlNozzleParams As System.Windows.Forms.Panel
    Friend WithEvents nmbLpx As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbLpy As System.Windows.Forms.NumericUpDown
    Friend WithEvents modLabel4 As System.Windows.Forms.Label
    Friend WithEvents modLabel3 As System.Windows.Forms.Label
    Friend WithEvents nmbSSFy As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbSSFx As System.Windows.Forms.NumericUpDown
    Friend WithEvents modLabel8 As System.Windows.Forms.Label
    Friend WithEvents modLabel7 As System.Windows.Forms.Label
    Friend WithEvents nmbRhol As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbR0 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbVl0 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbC2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbC1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbQ As System.Windows.Forms.NumericUpDown
    Friend WithEvents nozLabel9 As System.Windows.Forms.Label
    Friend WithEvents nozLabel7 As System.Windows.Forms.Label
    Friend WithEvents nozLabel6 As System.Windows.Forms.Label
    Friend WithEvents nozLabel5 As System.Windows.Forms.Label
    Friend WithEvents nozLabel4 As System.Windows.Forms.Label
    Friend WithEvents nozLabel3 As System.Windows.Forms.Label
    Friend WithEvents btnBinSize As System.Windows.Forms.Button
    Friend WithEvents nmbWtb As System.Windows.Forms.NumericUpDown
    Friend WithEvents modLabel1 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents nmbMdv As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents nmbMds As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbDelta As System.Windows.Forms.NumericUpDown
    Friend WithEvents bspLabel7 As System.Windows.Forms.Label

    ''' <summary>
    ''' The drift model instance, declared without an initializer, so it stays Nothing until some
    ''' other code creates or loads it.
    ''' </summary>
    Private model As Tag.DriftModel.DriftModel
    Private nozzle As Tag.DriftModel.NozzleData             'Parameters for the single nozzle and Jones sub-model
    Private environment As Tag.DriftModel.Environment       'The environment, including the boom and the crop 
    Private verticalOutput As Tag.DriftModel.VerticalProfile 'Results for the vertical profile analyser, for each drop size
    Private areaOutput As Tag.DriftModel.AreaProfile        'Results for the area analyser, for each drop size
    Private libraryDirectory As String                      'The directory that contains the library of model parameters
    Private saveDirectory As String                         'Directory to save output data
    ''' <summary>
    ''' The Thread type resolves through the Imports System.Threading at the top of this part.
    ''' </summary>
    Private workerThread As Thread                          'The thread used run the simulation

    ''' <summary>
    ''' Starts as False. Field initializers run before the statements in New, so the flag is already
    ''' set when InitializeComponent runs.
    ''' </summary>
    Private simulationInProgress As Boolean = False

    ''' <summary>
    ''' InitializeComponent has to run before any code reads a control field. Until then every
    ''' WithEvents field is Nothing, so further setup belongs after that call.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose runs even if disposing the components
        ' container throws, so the form's own handle and resources are still released.
        Try
            ' When disposing is False, the call comes from finalization and managed objects must
            ' not be touched, so only the base class cleans up. The container can also be Nothing
            ' if no component was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same disposing flag lets Form choose between full disposal and
            ' finalizer-only cleanup.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
