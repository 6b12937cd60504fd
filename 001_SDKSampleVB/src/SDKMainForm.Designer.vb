<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SDKMainForm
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
    'bio net enroll class.
    Friend WithEvents bioNetACSIdentify As New BioNetACSLib.BioNetACS
    Friend WithEvents bioNetACSEnroll As New BioNetACSLib.BioNetACS

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
     Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SDKMainForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.gbSecurity = New System.Windows.Forms.GroupBox()
        Me.comboSecurity = New System.Windows.Forms.ComboBox()
        Me.lblSecurity = New System.Windows.Forms.Label()
        Me.btEnrollNew = New System.Windows.Forms.Button()
        Me.ptImage3 = New System.Windows.Forms.PictureBox()
        Me.ptImage2 = New System.Windows.Forms.PictureBox()
        Me.ptImage1 = New System.Windows.Forms.PictureBox()
        Me.bioNetACSEnroll = New SDKSampleVB.BioNetACSLib.BioNetACS()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.btIdentify = New System.Windows.Forms.Button()
        Me.bioNetACSIdentify = New SDKSampleVB.BioNetACSLib.BioNetACS()
        Me.groupBox4 = New System.Windows.Forms.GroupBox()
        Me.dgSavedData = New System.Windows.Forms.DataGridView()
        Me.Number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.contextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.toolStripMenuDelRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripMenuDelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbStatus = New System.Windows.Forms.GroupBox()
        Me.lbMessage = New System.Windows.Forms.Label()
        Me.btnDataConfig = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.LogoBackground = New System.Windows.Forms.PictureBox()
        Me.ChkLed = New System.Windows.Forms.CheckBox()
        Me.ChkSensor = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.gbSecurity.SuspendLayout()
        CType(Me.ptImage3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ptImage2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ptImage1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox3.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        CType(Me.dgSavedData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextMenuStrip1.SuspendLayout()
        Me.gbStatus.SuspendLayout()
        CType(Me.LogoBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.gbSecurity)
        Me.GroupBox1.Controls.Add(Me.btEnrollNew)
        Me.GroupBox1.Controls.Add(Me.ptImage3)
        Me.GroupBox1.Controls.Add(Me.ptImage2)
        Me.GroupBox1.Controls.Add(Me.ptImage1)
        Me.GroupBox1.Controls.Add(Me.bioNetACSEnroll)
        Me.GroupBox1.Location = New System.Drawing.Point(117, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(272, 411)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Enrollment"
        '
        'gbSecurity
        '
        Me.gbSecurity.Controls.Add(Me.comboSecurity)
        Me.gbSecurity.Controls.Add(Me.lblSecurity)
        Me.gbSecurity.Location = New System.Drawing.Point(140, 320)
        Me.gbSecurity.Name = "gbSecurity"
        Me.gbSecurity.Size = New System.Drawing.Size(116, 71)
        Me.gbSecurity.TabIndex = 5
        Me.gbSecurity.TabStop = False
        Me.gbSecurity.Text = "Security Level"
        '
        'comboSecurity
        '
        Me.comboSecurity.FormattingEnabled = True
        Me.comboSecurity.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.comboSecurity.Location = New System.Drawing.Point(14, 44)
        Me.comboSecurity.Name = "comboSecurity"
        Me.comboSecurity.Size = New System.Drawing.Size(79, 21)
        Me.comboSecurity.TabIndex = 1
        '
        'lblSecurity
        '
        Me.lblSecurity.AutoSize = True
        Me.lblSecurity.Location = New System.Drawing.Point(10, 26)
        Me.lblSecurity.Name = "lblSecurity"
        Me.lblSecurity.Size = New System.Drawing.Size(67, 13)
        Me.lblSecurity.TabIndex = 0
        Me.lblSecurity.Text = "Select (1...7)"
        '
        'btEnrollNew
        '
        Me.btEnrollNew.Location = New System.Drawing.Point(153, 36)
        Me.btEnrollNew.Name = "btEnrollNew"
        Me.btEnrollNew.Size = New System.Drawing.Size(100, 49)
        Me.btEnrollNew.TabIndex = 4
        Me.btEnrollNew.Text = "Enroll new"
        Me.btEnrollNew.UseVisualStyleBackColor = True
        '
        'ptImage3
        '
        Me.ptImage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ptImage3.Location = New System.Drawing.Point(15, 271)
        Me.ptImage3.Name = "ptImage3"
        Me.ptImage3.Size = New System.Drawing.Size(98, 121)
        Me.ptImage3.TabIndex = 3
        Me.ptImage3.TabStop = False
        '
        'ptImage2
        '
        Me.ptImage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ptImage2.Location = New System.Drawing.Point(15, 145)
        Me.ptImage2.Name = "ptImage2"
        Me.ptImage2.Size = New System.Drawing.Size(98, 121)
        Me.ptImage2.TabIndex = 2
        Me.ptImage2.TabStop = False
        '
        'ptImage1
        '
        Me.ptImage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ptImage1.Location = New System.Drawing.Point(15, 19)
        Me.ptImage1.Name = "ptImage1"
        Me.ptImage1.Size = New System.Drawing.Size(98, 121)
        Me.ptImage1.TabIndex = 1
        Me.ptImage1.TabStop = False
        '
        'bioNetACSEnroll
        '
        Me.bioNetACSEnroll.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.bioNetACSEnroll.Location = New System.Drawing.Point(153, 132)
        Me.bioNetACSEnroll.Name = "bioNetACSEnroll"
        Me.bioNetACSEnroll.Size = New System.Drawing.Size(102, 121)
        Me.bioNetACSEnroll.TabIndex = 0
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.btIdentify)
        Me.groupBox3.Controls.Add(Me.bioNetACSIdentify)
        Me.groupBox3.Location = New System.Drawing.Point(405, 11)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(172, 266)
        Me.groupBox3.TabIndex = 3
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Verification"
        '
        'btIdentify
        '
        Me.btIdentify.Location = New System.Drawing.Point(46, 36)
        Me.btIdentify.Name = "btIdentify"
        Me.btIdentify.Size = New System.Drawing.Size(99, 49)
        Me.btIdentify.TabIndex = 2
        Me.btIdentify.Text = "Identify"
        Me.btIdentify.UseVisualStyleBackColor = True
        '
        'bioNetACSIdentify
        '
        Me.bioNetACSIdentify.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.bioNetACSIdentify.Location = New System.Drawing.Point(20, 132)
        Me.bioNetACSIdentify.Name = "bioNetACSIdentify"
        Me.bioNetACSIdentify.Size = New System.Drawing.Size(102, 121)
        Me.bioNetACSIdentify.TabIndex = 1
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.dgSavedData)
        Me.groupBox4.Location = New System.Drawing.Point(596, 11)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(256, 411)
        Me.groupBox4.TabIndex = 4
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "Saved Data"
        '
        'dgSavedData
        '
        Me.dgSavedData.AllowUserToAddRows = False
        Me.dgSavedData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSavedData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Number})
        Me.dgSavedData.ContextMenuStrip = Me.contextMenuStrip1
        Me.dgSavedData.Location = New System.Drawing.Point(14, 26)
        Me.dgSavedData.MultiSelect = False
        Me.dgSavedData.Name = "dgSavedData"
        Me.dgSavedData.RowHeadersVisible = False
        Me.dgSavedData.Size = New System.Drawing.Size(226, 373)
        Me.dgSavedData.TabIndex = 0
        '
        'Number
        '
        Me.Number.HeaderText = "Number"
        Me.Number.Name = "Number"
        Me.Number.Width = 200
        '
        'contextMenuStrip1
        '
        Me.contextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripMenuDelRow, Me.toolStripMenuDelAll})
        Me.contextMenuStrip1.Name = "contextMenuStrip1"
        Me.contextMenuStrip1.Size = New System.Drawing.Size(134, 48)
        '
        'toolStripMenuDelRow
        '
        Me.toolStripMenuDelRow.Name = "toolStripMenuDelRow"
        Me.toolStripMenuDelRow.Size = New System.Drawing.Size(133, 22)
        Me.toolStripMenuDelRow.Text = "Delete Row"
        '
        'toolStripMenuDelAll
        '
        Me.toolStripMenuDelAll.Name = "toolStripMenuDelAll"
        Me.toolStripMenuDelAll.Size = New System.Drawing.Size(133, 22)
        Me.toolStripMenuDelAll.Text = "Delete All"
        '
        'gbStatus
        '
        Me.gbStatus.Controls.Add(Me.lbMessage)
        Me.gbStatus.Location = New System.Drawing.Point(117, 485)
        Me.gbStatus.Margin = New System.Windows.Forms.Padding(2)
        Me.gbStatus.Name = "gbStatus"
        Me.gbStatus.Padding = New System.Windows.Forms.Padding(2)
        Me.gbStatus.Size = New System.Drawing.Size(460, 67)
        Me.gbStatus.TabIndex = 5
        Me.gbStatus.TabStop = False
        Me.gbStatus.Text = "Status Message"
        '
        'lbMessage
        '
        Me.lbMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMessage.Location = New System.Drawing.Point(4, 24)
        Me.lbMessage.Name = "lbMessage"
        Me.lbMessage.Size = New System.Drawing.Size(448, 32)
        Me.lbMessage.TabIndex = 0
        Me.lbMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDataConfig
        '
        Me.btnDataConfig.Location = New System.Drawing.Point(628, 485)
        Me.btnDataConfig.Name = "btnDataConfig"
        Me.btnDataConfig.Size = New System.Drawing.Size(86, 37)
        Me.btnDataConfig.TabIndex = 6
        Me.btnDataConfig.Text = "Data config"
        Me.btnDataConfig.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(750, 485)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(86, 37)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'LogoBackground
        '
        Me.LogoBackground.Image = CType(resources.GetObject("LogoBackground.Image"), System.Drawing.Image)
        Me.LogoBackground.Location = New System.Drawing.Point(0, 0)
        Me.LogoBackground.Name = "LogoBackground"
        Me.LogoBackground.Size = New System.Drawing.Size(100, 600)
        Me.LogoBackground.TabIndex = 6
        Me.LogoBackground.TabStop = False
        '
        'ChkLed
        '
        Me.ChkLed.AutoSize = True
        Me.ChkLed.Checked = True
        Me.ChkLed.Location = New System.Drawing.Point(405, 299)
        Me.ChkLed.Name = "ChkLed"
        Me.ChkLed.Size = New System.Drawing.Size(74, 17)
        Me.ChkLed.TabIndex = 8
        Me.ChkLed.Text = "Use LEDs"
        Me.ChkLed.UseVisualStyleBackColor = True
        '
        'ChkSensor
        '
        Me.ChkSensor.AutoSize = True
        Me.ChkSensor.Location = New System.Drawing.Point(405, 331)
        Me.ChkSensor.Name = "ChkSensor"
        Me.ChkSensor.Size = New System.Drawing.Size(115, 17)
        Me.ChkSensor.TabIndex = 9
        Me.ChkSensor.Text = "Use Touch Sensor"
        Me.ChkSensor.UseVisualStyleBackColor = True
        '
        'SDKMainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(892, 570)
        Me.Controls.Add(Me.ChkSensor)
        Me.Controls.Add(Me.ChkLed)
        Me.Controls.Add(Me.LogoBackground)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnDataConfig)
        Me.Controls.Add(Me.gbStatus)
        Me.Controls.Add(Me.groupBox4)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SDKMainForm"
        Me.Text = "Northwind VB SDK Sample"
        Me.GroupBox1.ResumeLayout(False)
        Me.gbSecurity.ResumeLayout(False)
        Me.gbSecurity.PerformLayout()
        CType(Me.ptImage3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ptImage2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ptImage1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox4.ResumeLayout(False)
        CType(Me.dgSavedData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextMenuStrip1.ResumeLayout(False)
        Me.gbStatus.ResumeLayout(False)
        CType(Me.LogoBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ptImage3 As System.Windows.Forms.PictureBox
    Friend WithEvents ptImage2 As System.Windows.Forms.PictureBox
    Friend WithEvents ptImage1 As System.Windows.Forms.PictureBox
    Friend WithEvents gbSecurity As System.Windows.Forms.GroupBox
    Friend WithEvents btEnrollNew As System.Windows.Forms.Button
    Friend WithEvents comboSecurity As System.Windows.Forms.ComboBox
    Friend WithEvents lblSecurity As System.Windows.Forms.Label
    Friend WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btIdentify As System.Windows.Forms.Button
    Friend WithEvents groupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dgSavedData As System.Windows.Forms.DataGridView
    Friend WithEvents Number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gbStatus As System.Windows.Forms.GroupBox
    Friend WithEvents lbMessage As System.Windows.Forms.Label
    Friend WithEvents contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents toolStripMenuDelRow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripMenuDelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDataConfig As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents LogoBackground As System.Windows.Forms.PictureBox
    Friend WithEvents ChkLed As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSensor As System.Windows.Forms.CheckBox

  End Class
