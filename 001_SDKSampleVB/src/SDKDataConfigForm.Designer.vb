<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SDKDataConfigForm
    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim grpboxStatus As System.Windows.Forms.GroupBox
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SDKDataConfigForm))
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.grpboxSelect = New System.Windows.Forms.GroupBox()
        Me.lblCurrentStorage = New System.Windows.Forms.Label()
        Me.comboDataStorage = New System.Windows.Forms.ComboBox()
        Me.lblInstruction1 = New System.Windows.Forms.Label()
        Me.linkLblInstruction1 = New System.Windows.Forms.LinkLabel()
        Me.lblInstruction2 = New System.Windows.Forms.Label()
        Me.lblInstruction3 = New System.Windows.Forms.Label()
        Me.lblInstruction4 = New System.Windows.Forms.Label()
        Me.txtInstruction2 = New System.Windows.Forms.TextBox()
        Me.txtInstruction3 = New System.Windows.Forms.TextBox()
        Me.txtInstruction4 = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.LogoBackground = New System.Windows.Forms.PictureBox()
        grpboxStatus = New System.Windows.Forms.GroupBox()
        grpboxStatus.SuspendLayout()
        Me.grpboxSelect.SuspendLayout()
        CType(Me.LogoBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpboxStatus
        '
        grpboxStatus.Controls.Add(Me.lblMessage)
        grpboxStatus.Font = New System.Drawing.Font("Georgia", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        grpboxStatus.Location = New System.Drawing.Point(105, 496)
        grpboxStatus.Margin = New System.Windows.Forms.Padding(2)
        grpboxStatus.Name = "grpboxStatus"
        grpboxStatus.Padding = New System.Windows.Forms.Padding(2)
        grpboxStatus.Size = New System.Drawing.Size(574, 67)
        grpboxStatus.TabIndex = 22
        grpboxStatus.TabStop = False
        grpboxStatus.Text = "Selection"
        '
        'lblMessage
        '
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Location = New System.Drawing.Point(5, 25)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(555, 32)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "lblMessage"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpboxSelect
        '
        Me.grpboxSelect.Controls.Add(Me.lblCurrentStorage)
        Me.grpboxSelect.Controls.Add(Me.comboDataStorage)
        Me.grpboxSelect.Font = New System.Drawing.Font("Georgia", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpboxSelect.Location = New System.Drawing.Point(110, 19)
        Me.grpboxSelect.Margin = New System.Windows.Forms.Padding(2)
        Me.grpboxSelect.Name = "grpboxSelect"
        Me.grpboxSelect.Padding = New System.Windows.Forms.Padding(2)
        Me.grpboxSelect.Size = New System.Drawing.Size(620, 63)
        Me.grpboxSelect.TabIndex = 25
        Me.grpboxSelect.TabStop = False
        Me.grpboxSelect.Text = "Select Data Storage Configuration"
        '
        'lblCurrentStorage
        '
        Me.lblCurrentStorage.AutoSize = True
        Me.lblCurrentStorage.Font = New System.Drawing.Font("Georgia", 10.0!)
        Me.lblCurrentStorage.Location = New System.Drawing.Point(337, 32)
        Me.lblCurrentStorage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCurrentStorage.Name = "lblCurrentStorage"
        Me.lblCurrentStorage.Size = New System.Drawing.Size(121, 17)
        Me.lblCurrentStorage.TabIndex = 1
        Me.lblCurrentStorage.Text = "lblCurrentStorage"
        '
        'comboDataStorage
        '
        Me.comboDataStorage.DropDownWidth = 283
        Me.comboDataStorage.Font = New System.Drawing.Font("Georgia", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboDataStorage.FormattingEnabled = True
        Me.comboDataStorage.ItemHeight = 18
        Me.comboDataStorage.Items.AddRange(New Object() {"--  Select data storage here  --", "SQL database", "XML file"})
        Me.comboDataStorage.Location = New System.Drawing.Point(40, 25)
        Me.comboDataStorage.Margin = New System.Windows.Forms.Padding(2)
        Me.comboDataStorage.Name = "comboDataStorage"
        Me.comboDataStorage.Size = New System.Drawing.Size(283, 26)
        Me.comboDataStorage.TabIndex = 1
        '
        'lblInstruction1
        '
        Me.lblInstruction1.AutoSize = True
        Me.lblInstruction1.Font = New System.Drawing.Font("Georgia", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstruction1.Location = New System.Drawing.Point(148, 105)
        Me.lblInstruction1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblInstruction1.Name = "lblInstruction1"
        Me.lblInstruction1.Size = New System.Drawing.Size(94, 15)
        Me.lblInstruction1.TabIndex = 1
        Me.lblInstruction1.Text = "lblInstruction1"
        Me.lblInstruction1.Visible = False
        '
        'linkLblInstruction1
        '
        Me.linkLblInstruction1.AutoSize = True
        Me.linkLblInstruction1.Font = New System.Drawing.Font("Georgia", 9.0!)
        Me.linkLblInstruction1.Location = New System.Drawing.Point(178, 132)
        Me.linkLblInstruction1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.linkLblInstruction1.Name = "linkLblInstruction1"
        Me.linkLblInstruction1.Size = New System.Drawing.Size(120, 15)
        Me.linkLblInstruction1.TabIndex = 2
        Me.linkLblInstruction1.TabStop = True
        Me.linkLblInstruction1.Text = "linkLblInstruction1"
        Me.linkLblInstruction1.Visible = False
        '
        'lblInstruction2
        '
        Me.lblInstruction2.AutoSize = True
        Me.lblInstruction2.Font = New System.Drawing.Font("Georgia", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstruction2.Location = New System.Drawing.Point(148, 173)
        Me.lblInstruction2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblInstruction2.Name = "lblInstruction2"
        Me.lblInstruction2.Size = New System.Drawing.Size(95, 15)
        Me.lblInstruction2.TabIndex = 3
        Me.lblInstruction2.Text = "lblInstruction2"
        Me.lblInstruction2.Visible = False
        '
        'lblInstruction3
        '
        Me.lblInstruction3.AutoSize = True
        Me.lblInstruction3.Font = New System.Drawing.Font("Georgia", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstruction3.Location = New System.Drawing.Point(148, 269)
        Me.lblInstruction3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblInstruction3.Name = "lblInstruction3"
        Me.lblInstruction3.Size = New System.Drawing.Size(95, 15)
        Me.lblInstruction3.TabIndex = 4
        Me.lblInstruction3.Text = "lblInstruction3"
        Me.lblInstruction3.Visible = False
        '
        'lblInstruction4
        '
        Me.lblInstruction4.AutoSize = True
        Me.lblInstruction4.Font = New System.Drawing.Font("Georgia", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstruction4.Location = New System.Drawing.Point(148, 329)
        Me.lblInstruction4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblInstruction4.Name = "lblInstruction4"
        Me.lblInstruction4.Size = New System.Drawing.Size(95, 15)
        Me.lblInstruction4.TabIndex = 5
        Me.lblInstruction4.Text = "lblInstruction4"
        Me.lblInstruction4.Visible = False
        '
        'txtInstruction2
        '
        Me.txtInstruction2.Font = New System.Drawing.Font("Georgia", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstruction2.Location = New System.Drawing.Point(181, 197)
        Me.txtInstruction2.Margin = New System.Windows.Forms.Padding(2)
        Me.txtInstruction2.Multiline = True
        Me.txtInstruction2.Name = "txtInstruction2"
        Me.txtInstruction2.ReadOnly = True
        Me.txtInstruction2.Size = New System.Drawing.Size(551, 58)
        Me.txtInstruction2.TabIndex = 34
        Me.txtInstruction2.Text = "txtInstruction2"
        '
        'txtInstruction3
        '
        Me.txtInstruction3.Font = New System.Drawing.Font("Georgia", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstruction3.Location = New System.Drawing.Point(181, 294)
        Me.txtInstruction3.Margin = New System.Windows.Forms.Padding(2)
        Me.txtInstruction3.Multiline = True
        Me.txtInstruction3.Name = "txtInstruction3"
        Me.txtInstruction3.ReadOnly = True
        Me.txtInstruction3.Size = New System.Drawing.Size(551, 22)
        Me.txtInstruction3.TabIndex = 7
        Me.txtInstruction3.Text = "txtInstruction3"
        '
        'txtInstruction4
        '
        Me.txtInstruction4.AcceptsReturn = True
        Me.txtInstruction4.Font = New System.Drawing.Font("Georgia", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstruction4.Location = New System.Drawing.Point(181, 364)
        Me.txtInstruction4.Margin = New System.Windows.Forms.Padding(2)
        Me.txtInstruction4.Multiline = True
        Me.txtInstruction4.Name = "txtInstruction4"
        Me.txtInstruction4.ReadOnly = True
        Me.txtInstruction4.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtInstruction4.Size = New System.Drawing.Size(551, 128)
        Me.txtInstruction4.TabIndex = 36
        Me.txtInstruction4.Text = "txtInstruction4"
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Georgia", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(702, 521)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 40)
        Me.btnSave.TabIndex = 10
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Georgia", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(805, 523)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 40)
        Me.btnExit.TabIndex = 11
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'LogoBackground
        '
        Me.LogoBackground.Image = CType(resources.GetObject("LogoBackground.Image"), System.Drawing.Image)
        Me.LogoBackground.Location = New System.Drawing.Point(0, 0)
        Me.LogoBackground.Name = "LogoBackground"
        Me.LogoBackground.Size = New System.Drawing.Size(100, 600)
        Me.LogoBackground.TabIndex = 37
        Me.LogoBackground.TabStop = False
        '
        'SDKDataConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(892, 573)
        Me.Controls.Add(Me.LogoBackground)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(grpboxStatus)
        Me.Controls.Add(Me.txtInstruction4)
        Me.Controls.Add(Me.txtInstruction3)
        Me.Controls.Add(Me.txtInstruction2)
        Me.Controls.Add(Me.lblInstruction4)
        Me.Controls.Add(Me.lblInstruction3)
        Me.Controls.Add(Me.lblInstruction2)
        Me.Controls.Add(Me.linkLblInstruction1)
        Me.Controls.Add(Me.lblInstruction1)
        Me.Controls.Add(Me.grpboxSelect)
        Me.Font = New System.Drawing.Font("Georgia", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "SDKDataConfigForm"
        Me.Text = "Contoso VB SDK Sample - Data Storage Configuration"
        grpboxStatus.ResumeLayout(False)
        Me.grpboxSelect.ResumeLayout(False)
        Me.grpboxSelect.PerformLayout()
        CType(Me.LogoBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpboxSelect As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurrentStorage As System.Windows.Forms.Label
    Friend WithEvents comboDataStorage As System.Windows.Forms.ComboBox
    Friend WithEvents lblInstruction1 As System.Windows.Forms.Label
    Friend WithEvents linkLblInstruction1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblInstruction2 As System.Windows.Forms.Label
    Friend WithEvents lblInstruction3 As System.Windows.Forms.Label
    Friend WithEvents lblInstruction4 As System.Windows.Forms.Label
    Friend WithEvents txtInstruction2 As System.Windows.Forms.TextBox
    Friend WithEvents txtInstruction3 As System.Windows.Forms.TextBox
    Friend WithEvents txtInstruction4 As System.Windows.Forms.TextBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents LogoBackground As System.Windows.Forms.PictureBox
End Class
