Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.menuStrip = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.OpenParametersMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveParametersMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExportLibraryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pctTag = New System.Windows.Forms.PictureBox
        Me.lblConfig = New System.Windows.Forms.Label
        Me.tabs = New System.Windows.Forms.TabControl
        Me.pageNozzle = New System.Windows.Forms.TabPage
        Me.pageEnvironment = New System.Windows.Forms.TabPage
        Me.pageModel = New System.Windows.Forms.TabPage
        Me.pageOutput = New System.Windows.Forms.TabPage
        Me.pageSimulation = New System.Windows.Forms.TabPage
        Me.btnRun = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.nozLabel1 = New System.Windows.Forms.Label
        Me.cmbNozzleFile = New System.Windows.Forms.ComboBox
        Me.nozLabel2 = New System.Windows.Forms.Label
        Me.lblNozzle = New System.Windows.Forms.Label
        Me.lblNozzlePressure = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblAnalyser = New System.Windows.Forms.Label
        Me.pnlNozzleParams = New System.Windows.Forms.Panel
        Me.nozLabel3 = New System.Windows.Forms.Label
        Me.nmbQ = New System.Windows.Forms.NumericUpDown
        Me.nozLabel4 = New System.Windows.Forms.Label
        Me.nmbC1 = New System.Windows.Forms.NumericUpDown
        Me.nozLabel5 = New System.Windows.Forms.Label
        Me.nmbC2 = New System.Windows.Forms.NumericUpDown
        Me.nozLabel6 = New System.Windows.Forms.Label
        Me.nmbVl0 = New System.Windows.Forms.NumericUpDown
        Me.nozLabel7 = New System.Windows.Forms.Label
        Me.nmbR0 = New System.Windows.Forms.NumericUpDown
        Me.nozLabel9 = New System.Windows.Forms.Label
        Me.nmbRhol = New System.Windows.Forms.NumericUpDown
        Me.modLabel7 = New System.Windows.Forms.Label
        Me.nmbSSFx = New System.Windows.Forms.NumericUpDown
        Me.modLabel8 = New System.Windows.Forms.Label
        Me.nmbSSFy = New System.Windows.Forms.NumericUpDown
        Me.modLabel3 = New System.Windows.Forms.Label
        Me.nmbLpx = New System.Windows.Forms.NumericUpDown
        Me.modLabel4 = New System.Windows.Forms.Label
        Me.nmbLpy = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstDropsizes = New System.Windows.Forms.ListBox
        Me.btnBinSize = New System.Windows.Forms.Button
        Me.btnOpenNoz = New System.Windows.Forms.Button
        Me.btnSaveNoz = New System.Windows.Forms.Button
        Me.bspLabel1 = New System.Windows.Forms.Label
        Me.nmbS = New System.Windows.Forms.NumericUpDown
        Me.bspLabel2 = New System.Windows.Forms.Label
        Me.nmbPsi = New System.Windows.Forms.NumericUpDown
        Me.bspLabel3 = New System.Windows.Forms.Label
        Me.nmbH = New System.Windows.Forms.NumericUpDown
        Me.bspLabel4 = New System.Windows.Forms.Label
        Me.nmbCH = New System.Windows.Forms.NumericUpDown
        Me.bspLabel5 = New System.Windows.Forms.Label
        Me.nmbFs = New System.Windows.Forms.NumericUpDown
        Me.bspLabel6 = New System.Windows.Forms.Label
        Me.nmbWs = New System.Windows.Forms.NumericUpDown
        Me.bspLabel7 = New System.Windows.Forms.Label
        Me.nmbNozzles = New System.Windows.Forms.NumericUpDown
        Me.bspLabel8 = New System.Windows.Forms.Label
        Me.nmbVh = New System.Windows.Forms.NumericUpDown
        Me.bspLabel9 = New System.Windows.Forms.Label
        Me.nmbGh = New System.Windows.Forms.NumericUpDown
        Me.modLabel1 = New System.Windows.Forms.Label
        Me.nmbWtb = New System.Windows.Forms.NumericUpDown
        Me.bspLabel10 = New System.Windows.Forms.Label
        Me.nmbDelta = New System.Windows.Forms.NumericUpDown
        Me.btnOpenEnv = New System.Windows.Forms.Button
        Me.btnSaveEnv = New System.Windows.Forms.Button
        Me.modLabel5 = New System.Windows.Forms.Label
        Me.nmbBeta = New System.Windows.Forms.NumericUpDown
        Me.modLabel6 = New System.Windows.Forms.Label
        Me.nmbGamma = New System.Windows.Forms.NumericUpDown
        Me.modLabel9 = New System.Windows.Forms.Label
        Me.nmbDropMax = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.nmbNangles1 = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.nmbNangles2 = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.nmbYbox = New System.Windows.Forms.NumericUpDown
        Me.Label15 = New System.Windows.Forms.Label
        Me.nmbMds = New System.Windows.Forms.NumericUpDown
        Me.Label16 = New System.Windows.Forms.Label
        Me.nmbMdv = New System.Windows.Forms.NumericUpDown
        Me.btnOpenModel = New System.Windows.Forms.Button
        Me.btnSaveModel = New System.Windows.Forms.Button
        Me.btnVertical = New System.Windows.Forms.RadioButton
        Me.btnArea = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.nmbNp2 = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.nmbPd = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.nmbNh = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.nmbMaxsh = New System.Windows.Forms.NumericUpDown
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.nmbXint = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.nmbHvals = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.nmbX = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.nmbHint = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.nmbDist = New System.Windows.Forms.NumericUpDown
        Me.btnOpenOut = New System.Windows.Forms.Button
        Me.btnSaveOut = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.prgBar = New System.Windows.Forms.ProgressBar
        Me.grdData = New System.Windows.Forms.DataGridView
        Me.btnSaveSim = New System.Windows.Forms.Button
        Me.openFile = New System.Windows.Forms.OpenFileDialog
        Me.saveFile = New System.Windows.Forms.SaveFileDialog
        Me.menuStrip.SuspendLayout()
        CType(Me.pctTag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbQ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbC1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbC2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbVl0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbR0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbRhol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbSSFx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbSSFy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbLpx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbLpy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbPsi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbCH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbFs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbWs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbNozzles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbVh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbGh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbWtb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbDelta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbBeta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbGamma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbDropMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbNangles1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbNangles2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbYbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbMds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbMdv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbNp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbPd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbNh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbMaxsh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbXint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbHvals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbHint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbDist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        Me.pageNozzle.SuspendLayout()
        Me.pageEnvironment.SuspendLayout()
        Me.pageModel.SuspendLayout()
        Me.pageOutput.SuspendLayout()
        Me.pageSimulation.SuspendLayout()
        Me.pnlNozzleParams.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuStrip
        '
        Me.menuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.menuStrip.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip.Name = "menuStrip"
        Me.menuStrip.Size = New System.Drawing.Size(564, 24)
        Me.menuStrip.TabIndex = 0
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.SaveToolStripMenuItem, Me.ToolStripSeparator1, Me.OpenParametersMenuItem, Me.SaveParametersMenuItem, Me.ToolStripSeparator2, Me.ExportLibraryToolStripMenuItem, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Text = "&Open..."
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Text = "&Save..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'OpenParametersMenuItem
        '
        Me.OpenParametersMenuItem.Name = "OpenParametersMenuItem"
        Me.OpenParametersMenuItem.Text = "Open parameters..."
        '
        'SaveParametersMenuItem
        '
        Me.SaveParametersMenuItem.Name = "SaveParametersMenuItem"
        Me.SaveParametersMenuItem.Text = "Save parameters..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'ExportLibraryToolStripMenuItem
        '
        Me.ExportLibraryToolStripMenuItem.Name = "ExportLibraryToolStripMenuItem"
        Me.ExportLibraryToolStripMenuItem.Text = "Export library..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'pctTag
        '
        Me.pctTag.Location = New System.Drawing.Point(12, 30)
        Me.pctTag.Name = "pctTag"
        Me.pctTag.Size = New System.Drawing.Size(64, 64)
        Me.pctTag.TabIndex = 0
        Me.pctTag.TabStop = False
        '
        'lblConfig
        '
        Me.lblConfig.AutoSize = True
        Me.lblConfig.Location = New System.Drawing.Point(90, 55)
        Me.lblConfig.Name = "lblConfig"
        Me.lblConfig.TabIndex = 1
        Me.lblConfig.Text = ""
        '
        'tabs
        '
        Me.tabs.Controls.Add(Me.pageNozzle)
        Me.tabs.Controls.Add(Me.pageEnvironment)
        Me.tabs.Controls.Add(Me.pageModel)
        Me.tabs.Controls.Add(Me.pageOutput)
        Me.tabs.Controls.Add(Me.pageSimulation)
        Me.tabs.Location = New System.Drawing.Point(12, 100)
        Me.tabs.Name = "tabs"
        Me.tabs.SelectedIndex = 0
        Me.tabs.Size = New System.Drawing.Size(540, 390)
        Me.tabs.TabIndex = 2
        '
        'pageNozzle
        '
        Me.pageNozzle.Controls.Add(Me.nozLabel1)
        Me.pageNozzle.Controls.Add(Me.cmbNozzleFile)
        Me.pageNozzle.Controls.Add(Me.nozLabel2)
        Me.pageNozzle.Controls.Add(Me.lblNozzle)
        Me.pageNozzle.Controls.Add(Me.lblNozzlePressure)
        Me.pageNozzle.Controls.Add(Me.Label2)
        Me.pageNozzle.Controls.Add(Me.lblAnalyser)
        Me.pageNozzle.Controls.Add(Me.pnlNozzleParams)
        Me.pageNozzle.Controls.Add(Me.Label1)
        Me.pageNozzle.Controls.Add(Me.lstDropsizes)
        Me.pageNozzle.Controls.Add(Me.btnBinSize)
        Me.pageNozzle.Controls.Add(Me.btnOpenNoz)
        Me.pageNozzle.Controls.Add(Me.btnSaveNoz)
        Me.pageNozzle.Location = New System.Drawing.Point(4, 22)
        Me.pageNozzle.Name = "pageNozzle"
        Me.pageNozzle.Padding = New System.Windows.Forms.Padding(3)
        Me.pageNozzle.Size = New System.Drawing.Size(532, 364)
        Me.pageNozzle.TabIndex = 0
        Me.pageNozzle.Text = "Nozzle"
        Me.pageNozzle.UseVisualStyleBackColor = True
        '
        'pageEnvironment
        '
        Me.pageEnvironment.Controls.Add(Me.bspLabel1)
        Me.pageEnvironment.Controls.Add(Me.nmbS)
        Me.pageEnvironment.Controls.Add(Me.bspLabel2)
        Me.pageEnvironment.Controls.Add(Me.nmbPsi)
        Me.pageEnvironment.Controls.Add(Me.bspLabel3)
        Me.pageEnvironment.Controls.Add(Me.nmbH)
        Me.pageEnvironment.Controls.Add(Me.bspLabel4)
        Me.pageEnvironment.Controls.Add(Me.nmbCH)
        Me.pageEnvironment.Controls.Add(Me.bspLabel5)
        Me.pageEnvironment.Controls.Add(Me.nmbFs)
        Me.pageEnvironment.Controls.Add(Me.bspLabel6)
        Me.pageEnvironment.Controls.Add(Me.nmbWs)
        Me.pageEnvironment.Controls.Add(Me.bspLabel7)
        Me.pageEnvironment.Controls.Add(Me.nmbNozzles)
        Me.pageEnvironment.Controls.Add(Me.bspLabel8)
        Me.pageEnvironment.Controls.Add(Me.nmbVh)
        Me.pageEnvironment.Controls.Add(Me.bspLabel9)
        Me.pageEnvironment.Controls.Add(Me.nmbGh)
        Me.pageEnvironment.Controls.Add(Me.modLabel1)
        Me.pageEnvironment.Controls.Add(Me.nmbWtb)
        Me.pageEnvironment.Controls.Add(Me.bspLabel10)
        Me.pageEnvironment.Controls.Add(Me.nmbDelta)
        Me.pageEnvironment.Controls.Add(Me.btnOpenEnv)
        Me.pageEnvironment.Controls.Add(Me.btnSaveEnv)
        Me.pageEnvironment.Location = New System.Drawing.Point(4, 22)
        Me.pageEnvironment.Name = "pageEnvironment"
        Me.pageEnvironment.Padding = New System.Windows.Forms.Padding(3)
        Me.pageEnvironment.Size = New System.Drawing.Size(532, 364)
        Me.pageEnvironment.TabIndex = 1
        Me.pageEnvironment.Text = "Environment"
        Me.pageEnvironment.UseVisualStyleBackColor = True
        '
        'pageModel
        '
        Me.pageModel.Controls.Add(Me.modLabel5)
        Me.pageModel.Controls.Add(Me.nmbBeta)
        Me.pageModel.Controls.Add(Me.modLabel6)
        Me.pageModel.Controls.Add(Me.nmbGamma)
        Me.pageModel.Controls.Add(Me.modLabel9)
        Me.pageModel.Controls.Add(Me.nmbDropMax)
        Me.pageModel.Controls.Add(Me.Label3)
        Me.pageModel.Controls.Add(Me.nmbNangles1)
        Me.pageModel.Controls.Add(Me.Label13)
        Me.pageModel.Controls.Add(Me.nmbNangles2)
        Me.pageModel.Controls.Add(Me.Label14)
        Me.pageModel.Controls.Add(Me.nmbYbox)
        Me.pageModel.Controls.Add(Me.Label15)
        Me.pageModel.Controls.Add(Me.nmbMds)
        Me.pageModel.Controls.Add(Me.Label16)
        Me.pageModel.Controls.Add(Me.nmbMdv)
        Me.pageModel.Controls.Add(Me.btnOpenModel)
        Me.pageModel.Controls.Add(Me.btnSaveModel)
        Me.pageModel.Location = New System.Drawing.Point(4, 22)
        Me.pageModel.Name = "pageModel"
        Me.pageModel.Padding = New System.Windows.Forms.Padding(3)
        Me.pageModel.Size = New System.Drawing.Size(532, 364)
        Me.pageModel.TabIndex = 2
        Me.pageModel.Text = "Model"
        Me.pageModel.UseVisualStyleBackColor = True
        '
        'pageOutput
        '
        Me.pageOutput.Controls.Add(Me.btnVertical)
        Me.pageOutput.Controls.Add(Me.btnArea)
        Me.pageOutput.Controls.Add(Me.GroupBox1)
        Me.pageOutput.Controls.Add(Me.GroupBox2)
        Me.pageOutput.Controls.Add(Me.btnOpenOut)
        Me.pageOutput.Controls.Add(Me.btnSaveOut)
        Me.pageOutput.Location = New System.Drawing.Point(4, 22)
        Me.pageOutput.Name = "pageOutput"
        Me.pageOutput.Padding = New System.Windows.Forms.Padding(3)
        Me.pageOutput.Size = New System.Drawing.Size(532, 364)
        Me.pageOutput.TabIndex = 3
        Me.pageOutput.Text = "Output"
        Me.pageOutput.UseVisualStyleBackColor = True
        '
        'pageSimulation
        '
        Me.pageSimulation.Controls.Add(Me.lblStatus)
        Me.pageSimulation.Controls.Add(Me.prgBar)
        Me.pageSimulation.Controls.Add(Me.grdData)
        Me.pageSimulation.Controls.Add(Me.btnSaveSim)
        Me.pageSimulation.Location = New System.Drawing.Point(4, 22)
        Me.pageSimulation.Name = "pageSimulation"
        Me.pageSimulation.Padding = New System.Windows.Forms.Padding(3)
        Me.pageSimulation.Size = New System.Drawing.Size(532, 364)
        Me.pageSimulation.TabIndex = 4
        Me.pageSimulation.Text = "Simulation"
        Me.pageSimulation.UseVisualStyleBackColor = True
        '
        'btnRun
        '
        Me.btnRun.Location = New System.Drawing.Point(340, 500)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(120, 23)
        Me.btnRun.TabIndex = 3
        Me.btnRun.Text = "Run Simulation"
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(472, 500)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 23)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'nozLabel1
        '
        Me.nozLabel1.AutoSize = True
        Me.nozLabel1.Location = New System.Drawing.Point(10, 13)
        Me.nozLabel1.Name = "nozLabel1"
        Me.nozLabel1.TabIndex = 0
        Me.nozLabel1.Text = "Nozzle library"
        '
        'cmbNozzleFile
        '
        Me.cmbNozzleFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNozzleFile.FormattingEnabled = True
        Me.cmbNozzleFile.Location = New System.Drawing.Point(110, 10)
        Me.cmbNozzleFile.Name = "cmbNozzleFile"
        Me.cmbNozzleFile.Size = New System.Drawing.Size(200, 21)
        Me.cmbNozzleFile.TabIndex = 1
        '
        'nozLabel2
        '
        Me.nozLabel2.AutoSize = True
        Me.nozLabel2.Location = New System.Drawing.Point(10, 40)
        Me.nozLabel2.Name = "nozLabel2"
        Me.nozLabel2.TabIndex = 2
        Me.nozLabel2.Text = "Nozzle"
        '
        'lblNozzle
        '
        Me.lblNozzle.AutoSize = True
        Me.lblNozzle.Location = New System.Drawing.Point(110, 40)
        Me.lblNozzle.Name = "lblNozzle"
        Me.lblNozzle.TabIndex = 3
        Me.lblNozzle.Text = ""
        '
        'lblNozzlePressure
        '
        Me.lblNozzlePressure.AutoSize = True
        Me.lblNozzlePressure.Location = New System.Drawing.Point(250, 40)
        Me.lblNozzlePressure.Name = "lblNozzlePressure"
        Me.lblNozzlePressure.TabIndex = 4
        Me.lblNozzlePressure.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Analyser"
        '
        'lblAnalyser
        '
        Me.lblAnalyser.AutoSize = True
        Me.lblAnalyser.Location = New System.Drawing.Point(110, 60)
        Me.lblAnalyser.Name = "lblAnalyser"
        Me.lblAnalyser.TabIndex = 6
        Me.lblAnalyser.Text = ""
        '
        'pnlNozzleParams
        '
        Me.pnlNozzleParams.Controls.Add(Me.nozLabel3)
        Me.pnlNozzleParams.Controls.Add(Me.nmbQ)
        Me.pnlNozzleParams.Controls.Add(Me.nozLabel4)
        Me.pnlNozzleParams.Controls.Add(Me.nmbC1)
        Me.pnlNozzleParams.Controls.Add(Me.nozLabel5)
        Me.pnlNozzleParams.Controls.Add(Me.nmbC2)
        Me.pnlNozzleParams.Controls.Add(Me.nozLabel6)
        Me.pnlNozzleParams.Controls.Add(Me.nmbVl0)
        Me.pnlNozzleParams.Controls.Add(Me.nozLabel7)
        Me.pnlNozzleParams.Controls.Add(Me.nmbR0)
        Me.pnlNozzleParams.Controls.Add(Me.nozLabel9)
        Me.pnlNozzleParams.Controls.Add(Me.nmbRhol)
        Me.pnlNozzleParams.Controls.Add(Me.modLabel7)
        Me.pnlNozzleParams.Controls.Add(Me.nmbSSFx)
        Me.pnlNozzleParams.Controls.Add(Me.modLabel8)
        Me.pnlNozzleParams.Controls.Add(Me.nmbSSFy)
        Me.pnlNozzleParams.Controls.Add(Me.modLabel3)
        Me.pnlNozzleParams.Controls.Add(Me.nmbLpx)
        Me.pnlNozzleParams.Controls.Add(Me.modLabel4)
        Me.pnlNozzleParams.Controls.Add(Me.nmbLpy)
        Me.pnlNozzleParams.Location = New System.Drawing.Point(6, 82)
        Me.pnlNozzleParams.Name = "pnlNozzleParams"
        Me.pnlNozzleParams.Size = New System.Drawing.Size(300, 236)
        Me.pnlNozzleParams.TabIndex = 7
        '
        'nozLabel3
        '
        Me.nozLabel3.AutoSize = True
        Me.nozLabel3.Location = New System.Drawing.Point(4, 4)
        Me.nozLabel3.Name = "nozLabel3"
        Me.nozLabel3.TabIndex = 0
        Me.nozLabel3.Text = "Flow rate Q (l/min)"
        '
        'nmbQ
        '
        Me.nmbQ.DecimalPlaces = 2
        Me.nmbQ.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbQ.Location = New System.Drawing.Point(200, 2)
        Me.nmbQ.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nmbQ.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmbQ.Name = "nmbQ"
        Me.nmbQ.Size = New System.Drawing.Size(90, 20)
        Me.nmbQ.TabIndex = 1
        '
        'nozLabel4
        '
        Me.nozLabel4.AutoSize = True
        Me.nozLabel4.Location = New System.Drawing.Point(4, 27)
        Me.nozLabel4.Name = "nozLabel4"
        Me.nozLabel4.TabIndex = 2
        Me.nozLabel4.Text = "Fan half angle C1 (degrees)"
        '
        'nmbC1
        '
        Me.nmbC1.DecimalPlaces = 1
        Me.nmbC1.Location = New System.Drawing.Point(200, 25)
        Me.nmbC1.Maximum = New Decimal(New Integer() {89, 0, 0, 0})
        Me.nmbC1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbC1.Name = "nmbC1"
        Me.nmbC1.Size = New System.Drawing.Size(90, 20)
        Me.nmbC1.TabIndex = 3
        '
        'nozLabel5
        '
        Me.nozLabel5.AutoSize = True
        Me.nozLabel5.Location = New System.Drawing.Point(4, 50)
        Me.nozLabel5.Name = "nozLabel5"
        Me.nozLabel5.TabIndex = 4
        Me.nozLabel5.Text = "Sheet half angle C2 (degrees)"
        '
        'nmbC2
        '
        Me.nmbC2.DecimalPlaces = 1
        Me.nmbC2.Location = New System.Drawing.Point(200, 48)
        Me.nmbC2.Maximum = New Decimal(New Integer() {45, 0, 0, 0})
        Me.nmbC2.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbC2.Name = "nmbC2"
        Me.nmbC2.Size = New System.Drawing.Size(90, 20)
        Me.nmbC2.TabIndex = 5
        '
        'nozLabel6
        '
        Me.nozLabel6.AutoSize = True
        Me.nozLabel6.Location = New System.Drawing.Point(4, 73)
        Me.nozLabel6.Name = "nozLabel6"
        Me.nozLabel6.TabIndex = 6
        Me.nozLabel6.Text = "Sheet speed Vl0 (m/s)"
        '
        'nmbVl0
        '
        Me.nmbVl0.DecimalPlaces = 1
        Me.nmbVl0.Location = New System.Drawing.Point(200, 71)
        Me.nmbVl0.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nmbVl0.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbVl0.Name = "nmbVl0"
        Me.nmbVl0.Size = New System.Drawing.Size(90, 20)
        Me.nmbVl0.TabIndex = 7
        '
        'nozLabel7
        '
        Me.nozLabel7.AutoSize = True
        Me.nozLabel7.Location = New System.Drawing.Point(4, 96)
        Me.nozLabel7.Name = "nozLabel7"
        Me.nozLabel7.TabIndex = 8
        Me.nozLabel7.Text = "Break-up radius r0 (mm)"
        '
        'nmbR0
        '
        Me.nmbR0.DecimalPlaces = 1
        Me.nmbR0.Location = New System.Drawing.Point(200, 94)
        Me.nmbR0.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nmbR0.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbR0.Name = "nmbR0"
        Me.nmbR0.Size = New System.Drawing.Size(90, 20)
        Me.nmbR0.TabIndex = 9
        '
        'nozLabel9
        '
        Me.nozLabel9.AutoSize = True
        Me.nozLabel9.Location = New System.Drawing.Point(4, 119)
        Me.nozLabel9.Name = "nozLabel9"
        Me.nozLabel9.TabIndex = 10
        Me.nozLabel9.Text = "Liquid density (kg/m3)"
        '
        'nmbRhol
        '
        Me.nmbRhol.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nmbRhol.Location = New System.Drawing.Point(200, 117)
        Me.nmbRhol.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nmbRhol.Minimum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nmbRhol.Name = "nmbRhol"
        Me.nmbRhol.Size = New System.Drawing.Size(90, 20)
        Me.nmbRhol.TabIndex = 11
        '
        'modLabel7
        '
        Me.modLabel7.AutoSize = True
        Me.modLabel7.Location = New System.Drawing.Point(4, 142)
        Me.modLabel7.Name = "modLabel7"
        Me.modLabel7.TabIndex = 12
        Me.modLabel7.Text = "Air scale factor SSFx"
        '
        'nmbSSFx
        '
        Me.nmbSSFx.DecimalPlaces = 2
        Me.nmbSSFx.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbSSFx.Location = New System.Drawing.Point(200, 140)
        Me.nmbSSFx.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbSSFx.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbSSFx.Name = "nmbSSFx"
        Me.nmbSSFx.Size = New System.Drawing.Size(90, 20)
        Me.nmbSSFx.TabIndex = 13
        '
        'modLabel8
        '
        Me.modLabel8.AutoSize = True
        Me.modLabel8.Location = New System.Drawing.Point(4, 165)
        Me.modLabel8.Name = "modLabel8"
        Me.modLabel8.TabIndex = 14
        Me.modLabel8.Text = "Air scale factor SSFy"
        '
        'nmbSSFy
        '
        Me.nmbSSFy.DecimalPlaces = 2
        Me.nmbSSFy.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbSSFy.Location = New System.Drawing.Point(200, 163)
        Me.nmbSSFy.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbSSFy.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbSSFy.Name = "nmbSSFy"
        Me.nmbSSFy.Size = New System.Drawing.Size(90, 20)
        Me.nmbSSFy.TabIndex = 15
        '
        'modLabel3
        '
        Me.modLabel3.AutoSize = True
        Me.modLabel3.Location = New System.Drawing.Point(4, 188)
        Me.modLabel3.Name = "modLabel3"
        Me.modLabel3.TabIndex = 16
        Me.modLabel3.Text = "Fan penetration Lpx (m)"
        '
        'nmbLpx
        '
        Me.nmbLpx.DecimalPlaces = 2
        Me.nmbLpx.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbLpx.Location = New System.Drawing.Point(200, 186)
        Me.nmbLpx.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nmbLpx.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbLpx.Name = "nmbLpx"
        Me.nmbLpx.Size = New System.Drawing.Size(90, 20)
        Me.nmbLpx.TabIndex = 17
        '
        'modLabel4
        '
        Me.modLabel4.AutoSize = True
        Me.modLabel4.Location = New System.Drawing.Point(4, 211)
        Me.modLabel4.Name = "modLabel4"
        Me.modLabel4.TabIndex = 18
        Me.modLabel4.Text = "Fan penetration Lpy (m)"
        '
        'nmbLpy
        '
        Me.nmbLpy.DecimalPlaces = 2
        Me.nmbLpy.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbLpy.Location = New System.Drawing.Point(200, 209)
        Me.nmbLpy.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nmbLpy.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbLpy.Name = "nmbLpy"
        Me.nmbLpy.Size = New System.Drawing.Size(90, 20)
        Me.nmbLpy.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(320, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Size (um), volume (%), velocity (m/s)"
        '
        'lstDropsizes
        '
        Me.lstDropsizes.FormattingEnabled = True
        Me.lstDropsizes.Location = New System.Drawing.Point(320, 100)
        Me.lstDropsizes.Name = "lstDropsizes"
        Me.lstDropsizes.Size = New System.Drawing.Size(200, 186)
        Me.lstDropsizes.TabIndex = 9
        '
        'btnBinSize
        '
        Me.btnBinSize.Location = New System.Drawing.Point(320, 292)
        Me.btnBinSize.Name = "btnBinSize"
        Me.btnBinSize.Size = New System.Drawing.Size(90, 23)
        Me.btnBinSize.TabIndex = 10
        Me.btnBinSize.Text = "Bin sizes..."
        Me.btnBinSize.UseVisualStyleBackColor = True
        '
        'btnOpenNoz
        '
        Me.btnOpenNoz.Location = New System.Drawing.Point(10, 330)
        Me.btnOpenNoz.Name = "btnOpenNoz"
        Me.btnOpenNoz.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenNoz.TabIndex = 11
        Me.btnOpenNoz.Text = "Open..."
        Me.btnOpenNoz.UseVisualStyleBackColor = True
        '
        'btnSaveNoz
        '
        Me.btnSaveNoz.Location = New System.Drawing.Point(91, 330)
        Me.btnSaveNoz.Name = "btnSaveNoz"
        Me.btnSaveNoz.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveNoz.TabIndex = 12
        Me.btnSaveNoz.Text = "Save..."
        Me.btnSaveNoz.UseVisualStyleBackColor = True
        '
        'bspLabel1
        '
        Me.bspLabel1.AutoSize = True
        Me.bspLabel1.Location = New System.Drawing.Point(10, 12)
        Me.bspLabel1.Name = "bspLabel1"
        Me.bspLabel1.TabIndex = 0
        Me.bspLabel1.Text = "Nozzle spacing s (m)"
        '
        'nmbS
        '
        Me.nmbS.DecimalPlaces = 2
        Me.nmbS.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbS.Location = New System.Drawing.Point(210, 10)
        Me.nmbS.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nmbS.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbS.Name = "nmbS"
        Me.nmbS.Size = New System.Drawing.Size(90, 20)
        Me.nmbS.TabIndex = 1
        '
        'bspLabel2
        '
        Me.bspLabel2.AutoSize = True
        Me.bspLabel2.Location = New System.Drawing.Point(10, 36)
        Me.bspLabel2.Name = "bspLabel2"
        Me.bspLabel2.TabIndex = 2
        Me.bspLabel2.Text = "Boom angle psi (degrees)"
        '
        'nmbPsi
        '
        Me.nmbPsi.DecimalPlaces = 1
        Me.nmbPsi.Location = New System.Drawing.Point(210, 34)
        Me.nmbPsi.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nmbPsi.Minimum = New Decimal(New Integer() {60, 0, 0, -2147483648})
        Me.nmbPsi.Name = "nmbPsi"
        Me.nmbPsi.Size = New System.Drawing.Size(90, 20)
        Me.nmbPsi.TabIndex = 3
        '
        'bspLabel3
        '
        Me.bspLabel3.AutoSize = True
        Me.bspLabel3.Location = New System.Drawing.Point(10, 60)
        Me.bspLabel3.Name = "bspLabel3"
        Me.bspLabel3.TabIndex = 4
        Me.bspLabel3.Text = "Boom height above crop h (m)"
        '
        'nmbH
        '
        Me.nmbH.DecimalPlaces = 2
        Me.nmbH.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbH.Location = New System.Drawing.Point(210, 58)
        Me.nmbH.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nmbH.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbH.Name = "nmbH"
        Me.nmbH.Size = New System.Drawing.Size(90, 20)
        Me.nmbH.TabIndex = 5
        '
        'bspLabel4
        '
        Me.bspLabel4.AutoSize = True
        Me.bspLabel4.Location = New System.Drawing.Point(10, 84)
        Me.bspLabel4.Name = "bspLabel4"
        Me.bspLabel4.TabIndex = 6
        Me.bspLabel4.Text = "Crop height (m)"
        '
        'nmbCH
        '
        Me.nmbCH.DecimalPlaces = 2
        Me.nmbCH.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbCH.Location = New System.Drawing.Point(210, 82)
        Me.nmbCH.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nmbCH.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmbCH.Name = "nmbCH"
        Me.nmbCH.Size = New System.Drawing.Size(90, 20)
        Me.nmbCH.TabIndex = 7
        '
        'bspLabel5
        '
        Me.bspLabel5.AutoSize = True
        Me.bspLabel5.Location = New System.Drawing.Point(10, 108)
        Me.bspLabel5.Name = "bspLabel5"
        Me.bspLabel5.TabIndex = 8
        Me.bspLabel5.Text = "Forward speed (km/h)"
        '
        'nmbFs
        '
        Me.nmbFs.DecimalPlaces = 1
        Me.nmbFs.Location = New System.Drawing.Point(210, 106)
        Me.nmbFs.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nmbFs.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbFs.Name = "nmbFs"
        Me.nmbFs.Size = New System.Drawing.Size(90, 20)
        Me.nmbFs.TabIndex = 9
        '
        'bspLabel6
        '
        Me.bspLabel6.AutoSize = True
        Me.bspLabel6.Location = New System.Drawing.Point(10, 132)
        Me.bspLabel6.Name = "bspLabel6"
        Me.bspLabel6.TabIndex = 10
        Me.bspLabel6.Text = "Wind speed at 3 m (m/s)"
        '
        'nmbWs
        '
        Me.nmbWs.DecimalPlaces = 1
        Me.nmbWs.Location = New System.Drawing.Point(210, 130)
        Me.nmbWs.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nmbWs.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbWs.Name = "nmbWs"
        Me.nmbWs.Size = New System.Drawing.Size(90, 20)
        Me.nmbWs.TabIndex = 11
        '
        'bspLabel7
        '
        Me.bspLabel7.AutoSize = True
        Me.bspLabel7.Location = New System.Drawing.Point(10, 156)
        Me.bspLabel7.Name = "bspLabel7"
        Me.bspLabel7.TabIndex = 12
        Me.bspLabel7.Text = "Number of nozzles"
        '
        'nmbNozzles
        '
        Me.nmbNozzles.Location = New System.Drawing.Point(210, 154)
        Me.nmbNozzles.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nmbNozzles.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbNozzles.Name = "nmbNozzles"
        Me.nmbNozzles.Size = New System.Drawing.Size(90, 20)
        Me.nmbNozzles.TabIndex = 13
        '
        'bspLabel8
        '
        Me.bspLabel8.AutoSize = True
        Me.bspLabel8.Location = New System.Drawing.Point(10, 180)
        Me.bspLabel8.Name = "bspLabel8"
        Me.bspLabel8.TabIndex = 14
        Me.bspLabel8.Text = "Verge height, first 2 m (m)"
        '
        'nmbVh
        '
        Me.nmbVh.DecimalPlaces = 2
        Me.nmbVh.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbVh.Location = New System.Drawing.Point(210, 178)
        Me.nmbVh.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nmbVh.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmbVh.Name = "nmbVh"
        Me.nmbVh.Size = New System.Drawing.Size(90, 20)
        Me.nmbVh.TabIndex = 15
        '
        'bspLabel9
        '
        Me.bspLabel9.AutoSize = True
        Me.bspLabel9.Location = New System.Drawing.Point(10, 204)
        Me.bspLabel9.Name = "bspLabel9"
        Me.bspLabel9.TabIndex = 16
        Me.bspLabel9.Text = "Ground height beyond (m)"
        '
        'nmbGh
        '
        Me.nmbGh.DecimalPlaces = 2
        Me.nmbGh.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbGh.Location = New System.Drawing.Point(210, 202)
        Me.nmbGh.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nmbGh.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmbGh.Name = "nmbGh"
        Me.nmbGh.Size = New System.Drawing.Size(90, 20)
        Me.nmbGh.TabIndex = 17
        '
        'modLabel1
        '
        Me.modLabel1.AutoSize = True
        Me.modLabel1.Location = New System.Drawing.Point(10, 228)
        Me.modLabel1.Name = "modLabel1"
        Me.modLabel1.TabIndex = 18
        Me.modLabel1.Text = "Wet bulb depression (deg C)"
        '
        'nmbWtb
        '
        Me.nmbWtb.DecimalPlaces = 1
        Me.nmbWtb.Location = New System.Drawing.Point(210, 226)
        Me.nmbWtb.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nmbWtb.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbWtb.Name = "nmbWtb"
        Me.nmbWtb.Size = New System.Drawing.Size(90, 20)
        Me.nmbWtb.TabIndex = 19
        '
        'bspLabel10
        '
        Me.bspLabel10.AutoSize = True
        Me.bspLabel10.Location = New System.Drawing.Point(10, 252)
        Me.bspLabel10.Name = "bspLabel10"
        Me.bspLabel10.TabIndex = 20
        Me.bspLabel10.Text = "Wind direction delta (degrees)"
        '
        'nmbDelta
        '
        Me.nmbDelta.DecimalPlaces = 1
        Me.nmbDelta.Location = New System.Drawing.Point(210, 250)
        Me.nmbDelta.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.nmbDelta.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbDelta.Name = "nmbDelta"
        Me.nmbDelta.Size = New System.Drawing.Size(90, 20)
        Me.nmbDelta.TabIndex = 21
        '
        'btnOpenEnv
        '
        Me.btnOpenEnv.Location = New System.Drawing.Point(10, 330)
        Me.btnOpenEnv.Name = "btnOpenEnv"
        Me.btnOpenEnv.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenEnv.TabIndex = 22
        Me.btnOpenEnv.Text = "Open..."
        Me.btnOpenEnv.UseVisualStyleBackColor = True
        '
        'btnSaveEnv
        '
        Me.btnSaveEnv.Location = New System.Drawing.Point(91, 330)
        Me.btnSaveEnv.Name = "btnSaveEnv"
        Me.btnSaveEnv.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveEnv.TabIndex = 23
        Me.btnSaveEnv.Text = "Save..."
        Me.btnSaveEnv.UseVisualStyleBackColor = True
        '
        'modLabel5
        '
        Me.modLabel5.AutoSize = True
        Me.modLabel5.Location = New System.Drawing.Point(10, 12)
        Me.modLabel5.Name = "modLabel5"
        Me.modLabel5.TabIndex = 0
        Me.modLabel5.Text = "Air entrainment beta"
        '
        'nmbBeta
        '
        Me.nmbBeta.DecimalPlaces = 2
        Me.nmbBeta.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbBeta.Location = New System.Drawing.Point(210, 10)
        Me.nmbBeta.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nmbBeta.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbBeta.Name = "nmbBeta"
        Me.nmbBeta.Size = New System.Drawing.Size(90, 20)
        Me.nmbBeta.TabIndex = 1
        '
        'modLabel6
        '
        Me.modLabel6.AutoSize = True
        Me.modLabel6.Location = New System.Drawing.Point(10, 36)
        Me.modLabel6.Name = "modLabel6"
        Me.modLabel6.TabIndex = 2
        Me.modLabel6.Text = "Capture height gamma (of crop)"
        '
        'nmbGamma
        '
        Me.nmbGamma.DecimalPlaces = 2
        Me.nmbGamma.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbGamma.Location = New System.Drawing.Point(210, 34)
        Me.nmbGamma.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nmbGamma.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbGamma.Name = "nmbGamma"
        Me.nmbGamma.Size = New System.Drawing.Size(90, 20)
        Me.nmbGamma.TabIndex = 3
        '
        'modLabel9
        '
        Me.modLabel9.AutoSize = True
        Me.modLabel9.Location = New System.Drawing.Point(10, 60)
        Me.modLabel9.Name = "modLabel9"
        Me.modLabel9.TabIndex = 4
        Me.modLabel9.Text = "Droplets per size and angle"
        '
        'nmbDropMax
        '
        Me.nmbDropMax.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nmbDropMax.Location = New System.Drawing.Point(210, 58)
        Me.nmbDropMax.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nmbDropMax.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nmbDropMax.Name = "nmbDropMax"
        Me.nmbDropMax.Size = New System.Drawing.Size(90, 20)
        Me.nmbDropMax.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Angles across the fan"
        '
        'nmbNangles1
        '
        Me.nmbNangles1.Location = New System.Drawing.Point(210, 82)
        Me.nmbNangles1.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nmbNangles1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbNangles1.Name = "nmbNangles1"
        Me.nmbNangles1.Size = New System.Drawing.Size(90, 20)
        Me.nmbNangles1.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 108)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Angles across the sheet"
        '
        'nmbNangles2
        '
        Me.nmbNangles2.Location = New System.Drawing.Point(210, 106)
        Me.nmbNangles2.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nmbNangles2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbNangles2.Name = "nmbNangles2"
        Me.nmbNangles2.Size = New System.Drawing.Size(90, 20)
        Me.nmbNangles2.TabIndex = 9
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 132)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Box half width ybox (m)"
        '
        'nmbYbox
        '
        Me.nmbYbox.DecimalPlaces = 2
        Me.nmbYbox.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbYbox.Location = New System.Drawing.Point(210, 130)
        Me.nmbYbox.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nmbYbox.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmbYbox.Name = "nmbYbox"
        Me.nmbYbox.Size = New System.Drawing.Size(90, 20)
        Me.nmbYbox.TabIndex = 11
        Me.nmbYbox.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 156)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Smallest droplet mds (m)"
        '
        'nmbMds
        '
        Me.nmbMds.DecimalPlaces = 6
        Me.nmbMds.Increment = New Decimal(New Integer() {1, 0, 0, 393216})
        Me.nmbMds.Location = New System.Drawing.Point(210, 154)
        Me.nmbMds.Maximum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nmbMds.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbMds.Name = "nmbMds"
        Me.nmbMds.Size = New System.Drawing.Size(90, 20)
        Me.nmbMds.TabIndex = 13
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 180)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Smallest volume fraction mdv"
        '
        'nmbMdv
        '
        Me.nmbMdv.DecimalPlaces = 2
        Me.nmbMdv.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbMdv.Location = New System.Drawing.Point(210, 178)
        Me.nmbMdv.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbMdv.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nmbMdv.Name = "nmbMdv"
        Me.nmbMdv.Size = New System.Drawing.Size(90, 20)
        Me.nmbMdv.TabIndex = 15
        '
        'btnOpenModel
        '
        Me.btnOpenModel.Location = New System.Drawing.Point(10, 330)
        Me.btnOpenModel.Name = "btnOpenModel"
        Me.btnOpenModel.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenModel.TabIndex = 16
        Me.btnOpenModel.Text = "Open..."
        Me.btnOpenModel.UseVisualStyleBackColor = True
        '
        'btnSaveModel
        '
        Me.btnSaveModel.Location = New System.Drawing.Point(91, 330)
        Me.btnSaveModel.Name = "btnSaveModel"
        Me.btnSaveModel.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveModel.TabIndex = 17
        Me.btnSaveModel.Text = "Save..."
        Me.btnSaveModel.UseVisualStyleBackColor = True
        '
        'btnVertical
        '
        Me.btnVertical.AutoSize = True
        Me.btnVertical.Checked = True
        Me.btnVertical.Location = New System.Drawing.Point(10, 10)
        Me.btnVertical.Name = "btnVertical"
        Me.btnVertical.TabIndex = 0
        Me.btnVertical.TabStop = True
        Me.btnVertical.Text = "Vertical profile"
        Me.btnVertical.UseVisualStyleBackColor = True
        '
        'btnArea
        '
        Me.btnArea.AutoSize = True
        Me.btnArea.Enabled = False
        Me.btnArea.Location = New System.Drawing.Point(270, 10)
        Me.btnArea.Name = "btnArea"
        Me.btnArea.TabIndex = 1
        Me.btnArea.Text = "Area"
        Me.btnArea.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.nmbNp2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.nmbPd)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.nmbNh)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.nmbMaxsh)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(250, 125)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Poles"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Number of poles"
        '
        'nmbNp2
        '
        Me.nmbNp2.Location = New System.Drawing.Point(148, 20)
        Me.nmbNp2.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nmbNp2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbNp2.Name = "nmbNp2"
        Me.nmbNp2.Size = New System.Drawing.Size(90, 20)
        Me.nmbNp2.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Furthest pole (m)"
        '
        'nmbPd
        '
        Me.nmbPd.DecimalPlaces = 1
        Me.nmbPd.Location = New System.Drawing.Point(148, 44)
        Me.nmbPd.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nmbPd.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbPd.Name = "nmbPd"
        Me.nmbPd.Size = New System.Drawing.Size(90, 20)
        Me.nmbPd.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Number of heights"
        '
        'nmbNh
        '
        Me.nmbNh.Location = New System.Drawing.Point(148, 68)
        Me.nmbNh.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nmbNh.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbNh.Name = "nmbNh"
        Me.nmbNh.Size = New System.Drawing.Size(90, 20)
        Me.nmbNh.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Top height (m)"
        '
        'nmbMaxsh
        '
        Me.nmbMaxsh.DecimalPlaces = 2
        Me.nmbMaxsh.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbMaxsh.Location = New System.Drawing.Point(148, 92)
        Me.nmbMaxsh.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nmbMaxsh.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbMaxsh.Name = "nmbMaxsh"
        Me.nmbMaxsh.Size = New System.Drawing.Size(90, 20)
        Me.nmbMaxsh.TabIndex = 7
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.nmbXint)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.nmbHvals)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.nmbX)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.nmbHint)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.nmbDist)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(270, 35)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(250, 150)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Area"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Cell width (m)"
        '
        'nmbXint
        '
        Me.nmbXint.DecimalPlaces = 2
        Me.nmbXint.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbXint.Location = New System.Drawing.Point(148, 20)
        Me.nmbXint.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nmbXint.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmbXint.Name = "nmbXint"
        Me.nmbXint.Size = New System.Drawing.Size(90, 20)
        Me.nmbXint.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Number of heights"
        '
        'nmbHvals
        '
        Me.nmbHvals.Location = New System.Drawing.Point(148, 44)
        Me.nmbHvals.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nmbHvals.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbHvals.Name = "nmbHvals"
        Me.nmbHvals.Size = New System.Drawing.Size(90, 20)
        Me.nmbHvals.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 70)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Number of cells"
        '
        'nmbX
        '
        Me.nmbX.Location = New System.Drawing.Point(148, 68)
        Me.nmbX.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nmbX.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmbX.Name = "nmbX"
        Me.nmbX.Size = New System.Drawing.Size(90, 20)
        Me.nmbX.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 94)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Height step (m)"
        '
        'nmbHint
        '
        Me.nmbHint.DecimalPlaces = 2
        Me.nmbHint.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nmbHint.Location = New System.Drawing.Point(148, 92)
        Me.nmbHint.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nmbHint.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nmbHint.Name = "nmbHint"
        Me.nmbHint.Size = New System.Drawing.Size(90, 20)
        Me.nmbHint.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 118)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Distance downwind (m)"
        '
        'nmbDist
        '
        Me.nmbDist.DecimalPlaces = 1
        Me.nmbDist.Location = New System.Drawing.Point(148, 116)
        Me.nmbDist.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nmbDist.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nmbDist.Name = "nmbDist"
        Me.nmbDist.Size = New System.Drawing.Size(90, 20)
        Me.nmbDist.TabIndex = 9
        '
        'btnOpenOut
        '
        Me.btnOpenOut.Location = New System.Drawing.Point(10, 330)
        Me.btnOpenOut.Name = "btnOpenOut"
        Me.btnOpenOut.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenOut.TabIndex = 4
        Me.btnOpenOut.Text = "Open..."
        Me.btnOpenOut.UseVisualStyleBackColor = True
        '
        'btnSaveOut
        '
        Me.btnSaveOut.Location = New System.Drawing.Point(91, 330)
        Me.btnSaveOut.Name = "btnSaveOut"
        Me.btnSaveOut.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveOut.TabIndex = 5
        Me.btnSaveOut.Text = "Save..."
        Me.btnSaveOut.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(10, 10)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "progress"
        '
        'prgBar
        '
        Me.prgBar.Location = New System.Drawing.Point(10, 30)
        Me.prgBar.Name = "prgBar"
        Me.prgBar.Size = New System.Drawing.Size(510, 20)
        Me.prgBar.TabIndex = 1
        '
        'grdData
        '
        Me.grdData.AllowUserToAddRows = False
        Me.grdData.AllowUserToDeleteRows = False
        Me.grdData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdData.Location = New System.Drawing.Point(10, 60)
        Me.grdData.Name = "grdData"
        Me.grdData.ReadOnly = True
        Me.grdData.Size = New System.Drawing.Size(510, 260)
        Me.grdData.TabIndex = 2
        '
        'btnSaveSim
        '
        Me.btnSaveSim.Enabled = False
        Me.btnSaveSim.Location = New System.Drawing.Point(10, 330)
        Me.btnSaveSim.Name = "btnSaveSim"
        Me.btnSaveSim.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveSim.TabIndex = 3
        Me.btnSaveSim.Text = "Save..."
        Me.btnSaveSim.UseVisualStyleBackColor = True
        '
        'openFile
        '
        Me.openFile.FileName = ""
        '
        'saveFile
        '
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(564, 535)
        Me.Controls.Add(Me.pctTag)
        Me.Controls.Add(Me.lblConfig)
        Me.Controls.Add(Me.tabs)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.menuStrip)
        Me.MainMenuStrip = Me.menuStrip
        Me.Name = "MainForm"
        Me.Text = "ValroLix"
        Me.menuStrip.ResumeLayout(False)
        Me.menuStrip.PerformLayout()
        CType(Me.pctTag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbQ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbC1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbC2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbVl0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbR0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbRhol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbSSFx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbSSFy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbLpx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbLpy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbPsi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbCH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbFs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbWs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbNozzles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbVh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbGh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbWtb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbDelta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbBeta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbGamma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbDropMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbNangles1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbNangles2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbYbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbMds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbMdv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbNp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbPd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbNh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbMaxsh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbXint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbHvals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbHint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbDist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        Me.pageNozzle.ResumeLayout(False)
        Me.pageNozzle.PerformLayout()
        Me.pageEnvironment.ResumeLayout(False)
        Me.pageEnvironment.PerformLayout()
        Me.pageModel.ResumeLayout(False)
        Me.pageModel.PerformLayout()
        Me.pageOutput.ResumeLayout(False)
        Me.pageOutput.PerformLayout()
        Me.pageSimulation.ResumeLayout(False)
        Me.pageSimulation.PerformLayout()
        Me.pnlNozzleParams.ResumeLayout(False)
        Me.pnlNozzleParams.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents tabs As System.Windows.Forms.TabControl
    Friend WithEvents pageNozzle As System.Windows.Forms.TabPage
    Friend WithEvents pageEnvironment As System.Windows.Forms.TabPage
    Friend WithEvents pageModel As System.Windows.Forms.TabPage
    Friend WithEvents pageOutput As System.Windows.Forms.TabPage
    Friend WithEvents menuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenParametersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveParametersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents nozLabel2 As System.Windows.Forms.Label
    Friend WithEvents nozLabel1 As System.Windows.Forms.Label
    Friend WithEvents cmbNozzleFile As System.Windows.Forms.ComboBox
    Friend WithEvents modLabel9 As System.Windows.Forms.Label
    Friend WithEvents modLabel6 As System.Windows.Forms.Label
    Friend WithEvents modLabel5 As System.Windows.Forms.Label
    Friend WithEvents bspLabel10 As System.Windows.Forms.Label
    Friend WithEvents bspLabel9 As System.Windows.Forms.Label
    Friend WithEvents bspLabel8 As System.Windows.Forms.Label
    Friend WithEvents bspLabel6 As System.Windows.Forms.Label
    Friend WithEvents bspLabel5 As System.Windows.Forms.Label
    Friend WithEvents bspLabel4 As System.Windows.Forms.Label
    Friend WithEvents bspLabel3 As System.Windows.Forms.Label
    Friend WithEvents bspLabel2 As System.Windows.Forms.Label
    Friend WithEvents bspLabel1 As System.Windows.Forms.Label
    Friend WithEvents nmbDropMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbGamma As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbBeta As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbH As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbNozzles As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbVh As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbWs As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbFs As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbCH As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbPsi As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbS As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbGh As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnArea As System.Windows.Forms.RadioButton
    Friend WithEvents btnVertical As System.Windows.Forms.RadioButton
    Friend WithEvents nmbNh As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbMaxsh As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbPd As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbNp2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbXint As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbHvals As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmbX As System.Windows.Forms.NumericUpDown
End Class
