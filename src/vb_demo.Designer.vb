<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class vb_demo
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
        Me.components = New System.ComponentModel.Container()
        Me.lblProbeInfo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblProbeData = New System.Windows.Forms.Label()
        Me.tmrUpdateDisplay = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLogSample = New System.Windows.Forms.Timer(Me.components)
        Me.grpDataLogging = New System.Windows.Forms.GroupBox()
        Me.pnlLogConfig = New System.Windows.Forms.Panel()
        Me.lblLogFilename = New System.Windows.Forms.Label()
        Me.cmbLogTimeUnits = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.updnLogInterval = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnStopLog = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpDataLogging.SuspendLayout()
        Me.pnlLogConfig.SuspendLayout()
        CType(Me.updnLogInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProbeInfo
        '
        Me.lblProbeInfo.AutoSize = True
        Me.lblProbeInfo.Location = New System.Drawing.Point(18, 22)
        Me.lblProbeInfo.MinimumSize = New System.Drawing.Size(180, 40)
        Me.lblProbeInfo.Name = "lblProbeInfo"
        Me.lblProbeInfo.Size = New System.Drawing.Size(180, 40)
        Me.lblProbeInfo.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblProbeInfo)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(214, 71)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Probe Info"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblProbeData)
        Me.GroupBox2.Location = New System.Drawing.Point(232, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(214, 71)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Probe DC Volts"
        '
        'lblProbeData
        '
        Me.lblProbeData.AutoSize = True
        Me.lblProbeData.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProbeData.Location = New System.Drawing.Point(15, 24)
        Me.lblProbeData.MinimumSize = New System.Drawing.Size(180, 0)
        Me.lblProbeData.Name = "lblProbeData"
        Me.lblProbeData.Size = New System.Drawing.Size(180, 31)
        Me.lblProbeData.TabIndex = 0
        Me.lblProbeData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrUpdateDisplay
        '
        Me.tmrUpdateDisplay.Interval = 250
        '
        'tmrLogSample
        '
        '
        'grpDataLogging
        '
        Me.grpDataLogging.Controls.Add(Me.pnlLogConfig)
        Me.grpDataLogging.Controls.Add(Me.btnStopLog)
        Me.grpDataLogging.Enabled = False
        Me.grpDataLogging.Location = New System.Drawing.Point(12, 89)
        Me.grpDataLogging.Name = "grpDataLogging"
        Me.grpDataLogging.Size = New System.Drawing.Size(434, 128)
        Me.grpDataLogging.TabIndex = 3
        Me.grpDataLogging.TabStop = False
        Me.grpDataLogging.Text = "Data Logging"
        '
        'pnlLogConfig
        '
        Me.pnlLogConfig.Controls.Add(Me.lblLogFilename)
        Me.pnlLogConfig.Controls.Add(Me.cmbLogTimeUnits)
        Me.pnlLogConfig.Controls.Add(Me.Label1)
        Me.pnlLogConfig.Controls.Add(Me.updnLogInterval)
        Me.pnlLogConfig.Controls.Add(Me.Label2)
        Me.pnlLogConfig.Location = New System.Drawing.Point(12, 19)
        Me.pnlLogConfig.Name = "pnlLogConfig"
        Me.pnlLogConfig.Size = New System.Drawing.Size(412, 61)
        Me.pnlLogConfig.TabIndex = 6
        '
        'lblLogFilename
        '
        Me.lblLogFilename.AutoSize = True
        Me.lblLogFilename.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLogFilename.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblLogFilename.Location = New System.Drawing.Point(75, 33)
        Me.lblLogFilename.MinimumSize = New System.Drawing.Size(320, 18)
        Me.lblLogFilename.Name = "lblLogFilename"
        Me.lblLogFilename.Size = New System.Drawing.Size(320, 18)
        Me.lblLogFilename.TabIndex = 1
        Me.lblLogFilename.Text = "Click here to select log file and start logging"
        Me.lblLogFilename.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbLogTimeUnits
        '
        Me.cmbLogTimeUnits.FormattingEnabled = True
        Me.cmbLogTimeUnits.Items.AddRange(New Object() {"Seconds", "Minutes"})
        Me.cmbLogTimeUnits.Location = New System.Drawing.Point(152, 5)
        Me.cmbLogTimeUnits.MaxDropDownItems = 2
        Me.cmbLogTimeUnits.Name = "cmbLogTimeUnits"
        Me.cmbLogTimeUnits.Size = New System.Drawing.Size(96, 21)
        Me.cmbLogTimeUnits.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Output File :"
        '
        'updnLogInterval
        '
        Me.updnLogInterval.Location = New System.Drawing.Point(91, 6)
        Me.updnLogInterval.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.updnLogInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updnLogInterval.Name = "updnLogInterval"
        Me.updnLogInterval.Size = New System.Drawing.Size(55, 20)
        Me.updnLogInterval.TabIndex = 4
        Me.updnLogInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.updnLogInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Sample Every :"
        '
        'btnStopLog
        '
        Me.btnStopLog.Enabled = False
        Me.btnStopLog.Location = New System.Drawing.Point(158, 86)
        Me.btnStopLog.Name = "btnStopLog"
        Me.btnStopLog.Size = New System.Drawing.Size(113, 26)
        Me.btnStopLog.TabIndex = 3
        Me.btnStopLog.Text = "Stop Logging"
        Me.btnStopLog.UseVisualStyleBackColor = True
        '
        'vb_demo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 226)
        Me.Controls.Add(Me.grpDataLogging)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "vb_demo"
        Me.Text = "RENDAREN VB.net Demo for USB Probes"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpDataLogging.ResumeLayout(False)
        Me.pnlLogConfig.ResumeLayout(False)
        Me.pnlLogConfig.PerformLayout()
        CType(Me.updnLogInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblProbeInfo As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tmrUpdateDisplay As System.Windows.Forms.Timer
    Friend WithEvents lblProbeData As System.Windows.Forms.Label
    Friend WithEvents tmrLogSample As System.Windows.Forms.Timer
    Friend WithEvents grpDataLogging As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLogFilename As System.Windows.Forms.Label
    Friend WithEvents btnStopLog As System.Windows.Forms.Button
    Friend WithEvents updnLogInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbLogTimeUnits As System.Windows.Forms.ComboBox
    Friend WithEvents pnlLogConfig As System.Windows.Forms.Panel

End Class
