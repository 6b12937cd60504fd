namespace SDKSampleCSharp
{
    partial class SDKMainForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.GroupBox gbStatus;
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SDKMainForm));
            this.lbMessage = new System.Windows.Forms.Label();
            this.LogoBackground = new System.Windows.Forms.PictureBox();
            this.ptImage3 = new System.Windows.Forms.PictureBox();
            this.ptImage2 = new System.Windows.Forms.PictureBox();
            this.ptImage1 = new System.Windows.Forms.PictureBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.bioNetACSEnroll = new iScannerInterface.BioNetACS();
            this.btEnrollNew = new System.Windows.Forms.Button();
            this.gbSecurity = new System.Windows.Forms.GroupBox();
            this.lblSecurity = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.comboSecurity = new System.Windows.Forms.ComboBox();
            this.btIdentify = new System.Windows.Forms.Button();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.bioNetACSIdentify = new iScannerInterface.BioNetACS();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.dgSavedData = new System.Windows.Forms.DataGridView();
            this.Number = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.toolStripMenuDelRow = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuDelAll = new System.Windows.Forms.ToolStripMenuItem();
            this.btnDataConfig = new System.Windows.Forms.Button();
            this.btnExit = new System.Windows.Forms.Button();
            this.ChkBox_for_LED = new System.Windows.Forms.CheckBox();
            this.ChkSensor = new System.Windows.Forms.CheckBox();
            gbStatus = new System.Windows.Forms.GroupBox();
            gbStatus.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LogoBackground)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ptImage3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ptImage2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ptImage1)).BeginInit();
            this.groupBox1.SuspendLayout();
            this.gbSecurity.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgSavedData)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbStatus
            // 
            gbStatus.Controls.Add(this.lbMessage);
            gbStatus.Location = new System.Drawing.Point(117, 485);
            gbStatus.Margin = new System.Windows.Forms.Padding(2);
            gbStatus.Name = "gbStatus";
            gbStatus.Padding = new System.Windows.Forms.Padding(2);
            gbStatus.Size = new System.Drawing.Size(460, 67);
            gbStatus.TabIndex = 21;
            gbStatus.TabStop = false;
            gbStatus.Text = "Status Message";
            // 
            // lbMessage
            // 
            this.lbMessage.BackColor = System.Drawing.SystemColors.Control;
            this.lbMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lbMessage.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lbMessage.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.lbMessage.Location = new System.Drawing.Point(5, 25);
            this.lbMessage.Name = "lbMessage";
            this.lbMessage.Size = new System.Drawing.Size(449, 32);
            this.lbMessage.TabIndex = 16;
            this.lbMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LogoBackground
            // 
            this.LogoBackground.Image = ((System.Drawing.Image)(resources.GetObject("LogoBackground.Image")));
            this.LogoBackground.Location = new System.Drawing.Point(0, 0);
            this.LogoBackground.Name = "LogoBackground";
            this.LogoBackground.Size = new System.Drawing.Size(100, 600);
            this.LogoBackground.TabIndex = 0;
            this.LogoBackground.TabStop = false;
            // 
            // ptImage3
            // 
            this.ptImage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.ptImage3.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.ptImage3.Location = new System.Drawing.Point(15, 271);
            this.ptImage3.Name = "ptImage3";
            this.ptImage3.Size = new System.Drawing.Size(100, 120);
            this.ptImage3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.ptImage3.TabIndex = 13;
            this.ptImage3.TabStop = false;
            // 
            // ptImage2
            // 
            this.ptImage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.ptImage2.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.ptImage2.Location = new System.Drawing.Point(15, 145);
            this.ptImage2.Name = "ptImage2";
            this.ptImage2.Size = new System.Drawing.Size(100, 120);
            this.ptImage2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.ptImage2.TabIndex = 12;
            this.ptImage2.TabStop = false;
            // 
            // ptImage1
            // 
            this.ptImage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.ptImage1.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.ptImage1.Location = new System.Drawing.Point(15, 19);
            this.ptImage1.Name = "ptImage1";
            this.ptImage1.Size = new System.Drawing.Size(100, 120);
            this.ptImage1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.ptImage1.TabIndex = 11;
            this.ptImage1.TabStop = false;
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.bioNetACSEnroll);
            this.groupBox1.Controls.Add(this.btEnrollNew);
            this.groupBox1.Controls.Add(this.ptImage3);
            this.groupBox1.Controls.Add(this.ptImage1);
            this.groupBox1.Controls.Add(this.gbSecurity);
            this.groupBox1.Controls.Add(this.ptImage2);
            this.groupBox1.Location = new System.Drawing.Point(117, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(271, 411);
            this.groupBox1.TabIndex = 14;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Enrollment";
            // 
            // bioNetACSEnroll
            // 
            this.bioNetACSEnroll.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.bioNetACSEnroll.Location = new System.Drawing.Point(152, 145);
            this.bioNetACSEnroll.Name = "bioNetACSEnroll";
            this.bioNetACSEnroll.Size = new System.Drawing.Size(101, 121);
            this.bioNetACSEnroll.TabIndex = 14;
            this.bioNetACSEnroll.CaptureStart += new iScannerInterface.Event_CaptureStart(this.bioNetACSEnroll_CaptureStart);
            this.bioNetACSEnroll.EnrollEnd += new iScannerInterface.Event_EnrollEnd(this.bioNetACSEnroll_EnrollEnd);
            this.bioNetACSEnroll.EnrollStart += new iScannerInterface.Event_EnrollStart(this.bioNetACSEnroll_EnrollStart);
            this.bioNetACSEnroll.CaptureEnd += new iScannerInterface.Event_CaptureEnd(this.bioNetACSEnroll_CaptureEnd);
            // 
            // btEnrollNew
            // 
            this.btEnrollNew.Location = new System.Drawing.Point(152, 19);
            this.btEnrollNew.Name = "btEnrollNew";
            this.btEnrollNew.Size = new System.Drawing.Size(100, 36);
            this.btEnrollNew.TabIndex = 17;
            this.btEnrollNew.Text = "Enroll new";
            this.btEnrollNew.UseVisualStyleBackColor = true;
            this.btEnrollNew.Click += new System.EventHandler(this.btEnrollNew_Click);
            // 
            // gbSecurity
            // 
            this.gbSecurity.Controls.Add(this.lblSecurity);
            this.gbSecurity.Controls.Add(this.label1);
            this.gbSecurity.Controls.Add(this.comboSecurity);
            this.gbSecurity.Location = new System.Drawing.Point(152, 305);
            this.gbSecurity.Name = "gbSecurity";
            this.gbSecurity.Size = new System.Drawing.Size(100, 86);
            this.gbSecurity.TabIndex = 15;
            this.gbSecurity.TabStop = false;
            this.gbSecurity.Text = "Security Level";
            // 
            // lblSecurity
            // 
            this.lblSecurity.AutoSize = true;
            this.lblSecurity.Location = new System.Drawing.Point(8, 28);
            this.lblSecurity.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.lblSecurity.Name = "lblSecurity";
            this.lblSecurity.Size = new System.Drawing.Size(67, 13);
            this.lblSecurity.TabIndex = 1;
            this.lblSecurity.Text = "Select (1...7)";
            this.lblSecurity.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            // 
            // label1
            // 
            this.label1.Location = new System.Drawing.Point(0, 0);
            this.label1.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(75, 19);
            this.label1.TabIndex = 0;
            this.label1.Text = "Security Level";
            // 
            // comboSecurity
            // 
            this.comboSecurity.FormattingEnabled = true;
            this.comboSecurity.Items.AddRange(new object[] {
            "1",
            "2",
            "3",
            "4",
            "5",
            "6",
            "7"});
            this.comboSecurity.Location = new System.Drawing.Point(6, 60);
            this.comboSecurity.Name = "comboSecurity";
            this.comboSecurity.Size = new System.Drawing.Size(79, 21);
            this.comboSecurity.TabIndex = 0;
            this.comboSecurity.SelectedIndexChanged += new System.EventHandler(this.comboSecurity_SelectedIndexChanged);
            // 
            // btIdentify
            // 
            this.btIdentify.Location = new System.Drawing.Point(25, 19);
            this.btIdentify.Name = "btIdentify";
            this.btIdentify.Size = new System.Drawing.Size(100, 36);
            this.btIdentify.TabIndex = 18;
            this.btIdentify.Text = "Identify";
            this.btIdentify.UseVisualStyleBackColor = true;
            this.btIdentify.Click += new System.EventHandler(this.btIdentify_Click);
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.bioNetACSIdentify);
            this.groupBox3.Controls.Add(this.btIdentify);
            this.groupBox3.Location = new System.Drawing.Point(405, 12);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(172, 280);
            this.groupBox3.TabIndex = 19;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Verification";
            // 
            // bioNetACSIdentify
            // 
            this.bioNetACSIdentify.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.bioNetACSIdentify.Location = new System.Drawing.Point(25, 144);
            this.bioNetACSIdentify.Name = "bioNetACSIdentify";
            this.bioNetACSIdentify.Size = new System.Drawing.Size(101, 121);
            this.bioNetACSIdentify.TabIndex = 15;
            this.bioNetACSIdentify.CaptureStart += new iScannerInterface.Event_CaptureStart(this.bioNetACSIdentify_CaptureStart);
            this.bioNetACSIdentify.CaptureEnd += new iScannerInterface.Event_CaptureEnd(this.bioNetACSIdentify_CaptureEnd);
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.dgSavedData);
            this.groupBox4.Location = new System.Drawing.Point(596, 12);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(257, 411);
            this.groupBox4.TabIndex = 20;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "Saved Data";
            // 
            // dgSavedData
            // 
            this.dgSavedData.AllowUserToAddRows = false;
            this.dgSavedData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgSavedData.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.Number});
            this.dgSavedData.ContextMenuStrip = this.contextMenuStrip1;
            this.dgSavedData.Location = new System.Drawing.Point(13, 26);
            this.dgSavedData.MultiSelect = false;
            this.dgSavedData.Name = "dgSavedData";
            this.dgSavedData.RowHeadersVisible = false;
            this.dgSavedData.RowTemplate.Height = 24;
            this.dgSavedData.Size = new System.Drawing.Size(226, 373);
            this.dgSavedData.TabIndex = 0;
            this.dgSavedData.RowEnter += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgSavedData_RowEnter);
            // 
            // Number
            // 
            this.Number.HeaderText = "Number";
            this.Number.Name = "Number";
            this.Number.Width = 200;
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuDelRow,
            this.toolStripMenuDelAll});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(134, 48);
            this.contextMenuStrip1.ItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.contextMenuStrip1_ItemClicked);
            // 
            // toolStripMenuDelRow
            // 
            this.toolStripMenuDelRow.Name = "toolStripMenuDelRow";
            this.toolStripMenuDelRow.Size = new System.Drawing.Size(133, 22);
            this.toolStripMenuDelRow.Text = "Delete Row";
            // 
            // toolStripMenuDelAll
            // 
            this.toolStripMenuDelAll.Name = "toolStripMenuDelAll";
            this.toolStripMenuDelAll.Size = new System.Drawing.Size(133, 22);
            this.toolStripMenuDelAll.Text = "Delete All";
            // 
            // btnDataConfig
            // 
            this.btnDataConfig.Location = new System.Drawing.Point(693, 517);
            this.btnDataConfig.Margin = new System.Windows.Forms.Padding(2);
            this.btnDataConfig.Name = "btnDataConfig";
            this.btnDataConfig.Size = new System.Drawing.Size(90, 36);
            this.btnDataConfig.TabIndex = 22;
            this.btnDataConfig.Text = "Data config";
            this.btnDataConfig.UseVisualStyleBackColor = true;
            this.btnDataConfig.Click += new System.EventHandler(this.btnDataConfig_Click);
            // 
            // btnExit
            // 
            this.btnExit.Location = new System.Drawing.Point(798, 517);
            this.btnExit.Margin = new System.Windows.Forms.Padding(2);
            this.btnExit.Name = "btnExit";
            this.btnExit.Size = new System.Drawing.Size(75, 36);
            this.btnExit.TabIndex = 23;
            this.btnExit.Text = "Exit";
            this.btnExit.UseVisualStyleBackColor = true;
            this.btnExit.Click += new System.EventHandler(this.btnExit_Click);
            // 
            // ChkBox_for_LED
            // 
            this.ChkBox_for_LED.AutoSize = true;
            this.ChkBox_for_LED.Checked = true;
            this.ChkBox_for_LED.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ChkBox_for_LED.Location = new System.Drawing.Point(430, 329);
            this.ChkBox_for_LED.Name = "ChkBox_for_LED";
            this.ChkBox_for_LED.Size = new System.Drawing.Size(74, 17);
            this.ChkBox_for_LED.TabIndex = 24;
            this.ChkBox_for_LED.Text = "Use LEDs";
            this.ChkBox_for_LED.UseVisualStyleBackColor = true;
            this.ChkBox_for_LED.Click += new System.EventHandler(this.ChkBox_for_Led_Click);
            // 
            // ChkSensor
            // 
            this.ChkSensor.AutoSize = true;
            this.ChkSensor.Location = new System.Drawing.Point(430, 377);
            this.ChkSensor.Name = "ChkSensor";
            this.ChkSensor.Size = new System.Drawing.Size(115, 17);
            this.ChkSensor.TabIndex = 25;
            this.ChkSensor.Text = "Use Touch Sensor";
            this.ChkSensor.UseVisualStyleBackColor = true;
            this.ChkSensor.Click += new System.EventHandler(this.ChkSensor_Click);
            // 
            // SDKMainForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(892, 573);
            this.Controls.Add(this.ChkSensor);
            this.Controls.Add(this.ChkBox_for_LED);
            this.Controls.Add(this.btnExit);
            this.Controls.Add(gbStatus);
            this.Controls.Add(this.groupBox4);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.btnDataConfig);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.LogoBackground);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "SDKMainForm";
            this.Text = "PRIRADEX C# SDK Sample";
            gbStatus.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.LogoBackground)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ptImage3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ptImage2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ptImage1)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.gbSecurity.ResumeLayout(false);
            this.gbSecurity.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgSavedData)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.PictureBox LogoBackground;
        private System.Windows.Forms.PictureBox ptImage3;
        private System.Windows.Forms.PictureBox ptImage2;
        private System.Windows.Forms.PictureBox ptImage1;
        private System.Windows.Forms.GroupBox groupBox1;
        private iScannerInterface.BioNetACS bioNetACSEnroll;
        private System.Windows.Forms.GroupBox gbSecurity;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.ComboBox comboSecurity;
        private System.Windows.Forms.Label lbMessage;
        private System.Windows.Forms.Button btEnrollNew;
        private System.Windows.Forms.Button btIdentify;
        private iScannerInterface.BioNetACS bioNetACSIdentify;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.DataGridView dgSavedData;
        private System.Windows.Forms.DataGridViewTextBoxColumn Number;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuDelRow;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuDelAll;
        private System.Windows.Forms.Button btnDataConfig;
        private System.Windows.Forms.Button btnExit;
        private System.Windows.Forms.Label lblSecurity;
        private System.Windows.Forms.CheckBox ChkBox_for_LED;
        private System.Windows.Forms.CheckBox ChkSensor;
    }
}
