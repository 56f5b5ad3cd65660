<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BinSizeForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BinSizeForm))
        Me.grdBinSize = New System.Windows.Forms.DataGridView
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnUse = New System.Windows.Forms.Button
        Me.nmbBins = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnGenerate = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        CType(Me.grdBinSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmbBins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdBinSize
        '
        Me.grdBinSize.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdBinSize.Location = New System.Drawing.Point(25, 118)
        Me.grdBinSize.Name = "grdBinSize"
        Me.grdBinSize.Size = New System.Drawing.Size(364, 277)
        Me.grdBinSize.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(314, 411)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnUse
        '
        Me.btnUse.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnUse.Enabled = False
        Me.btnUse.Location = New System.Drawing.Point(159, 411)
        Me.btnUse.Name = "btnUse"
        Me.btnUse.Size = New System.Drawing.Size(100, 23)
        Me.btnUse.TabIndex = 2
        Me.btnUse.Text = "Use these sizes"
        Me.btnUse.UseVisualStyleBackColor = True
        '
        'nmbBins
        '
        Me.nmbBins.Location = New System.Drawing.Point(90, 85)
        Me.nmbBins.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nmbBins.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nmbBins.Name = "nmbBins"
        Me.nmbBins.Size = New System.Drawing.Size(58, 20)
        Me.nmbBins.TabIndex = 3
        Me.nmbBins.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Generate"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(156, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "µm size bins to cover range"
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(314, 82)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(75, 23)
        Me.btnGenerate.TabIndex = 6
        Me.btnGenerate.Text = "Generate"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(364, 53)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'BinSizeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 444)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnGenerate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nmbBins)
        Me.Controls.Add(Me.btnUse)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grdBinSize)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BinSizeForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Change Bin Sizes"
        CType(Me.grdBinSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmbBins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdBinSize As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnUse As System.Windows.Forms.Button
    Friend WithEvents nmbBins As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
