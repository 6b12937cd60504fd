/*
 * Lets the user pick where the sample stores fingerprint data, a SQL database or an XML file, and
 * shows setup steps for the database choice. The constructor reads the shared
 * SDKMainForm.strDataStorageValue and selects the matching combo item, which triggers
 * comboDataStorage_SelectedIndexChanged to show or hide the steps and set the status text. Save
 * writes the choice to that static field and to the persisted settings, then closes; Exit closes
 * without writing.
 */
using System;
using System.Windows.Forms;
using System.Xml.XPath;
using System.Data.SqlClient;
using System.Drawing;
using System.ComponentModel;

namespace SDKSampleCSharp
{
    public class SDKDataConfigForm : System.Windows.Forms.Form 
    {
        public SDKDataConfigForm()
        {
            String dataStorageValue = SDKMainForm.strDataStorageValue;
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();
            
            // The stored keys "SQLdatabase" and "XMLfile" have no space, unlike the combo items,
            // so this switch and the one in btnSave_Click must be kept in step. Any other stored
            // value, including an empty one, selects the placeholder at index 0.
            switch (dataStorageValue)
            {
                case "SQLdatabase":
                    // The selection changes from -1 here, so the SelectedIndexChanged handler
                    // wired in InitializeComponent runs now and sets visibility and the status
                    // labels before the texts below are filled.
                    comboDataStorage.SelectedIndex = 1;
                    break;
                case "XMLfile":
                    comboDataStorage.SelectedIndex = 2;
                    break;
                default:
                    comboDataStorage.SelectedIndex = 0;
                    break;
             }

            lblInstruction1.Text = "1) Download SQL Express database from Microsoft download page";
            linkLblInstruction1.Text = "http://www.microsoft.com/express/sql/download/";
 
            lblInstruction2.Text = "2) Modify the connection string in ghe SDK sample application";
            txtInstruction2.Text = "Open the SDK Sample application solution and select the \"app.config\" module. " + System.Environment.NewLine;
            txtInstruction2.Text +=  "Modify the connection string so the \"Data source\" points to your SQL instance " ;
            txtInstruction2.Text += "and the \"Initial Catalog\" points to your database name.";
 
            lblInstruction3.Text = "3) Using SQL Express create a new database.";
            txtInstruction3.Text = "Right click on the \"Databases\" folder and select \"New Database\" then enter database name \"FPSDK\"" ;
 
            lblInstruction4.Text = "4) Select \"New Query\" button to open new window and run the following T-SQL query to create the \"Fingerprints\" table.";
            // The database name here must match the one created in step 3 and the "Initial
            // Catalog" named in step 2, or the script targets a different database.
            txtInstruction4.Text = "USE [FPSDK]" + System.Environment.NewLine;
            txtInstruction4.Text += "GO" + System.Environment.NewLine;
            txtInstruction4.Text += "/****** Object:  Table [dbo].[Fingerprints]    Script Date: 07/13/2009 12:29:32 ******/" + System.Environment.NewLine;
            txtInstruction4.Text += "SET ANSI_NULLS ON" + System.Environment.NewLine;
            txtInstruction4.Text += "GO" + System.Environment.NewLine;
            txtInstruction4.Text += "SET QUOTED_IDENTIFIER ON" + System.Environment.NewLine;
            txtInstruction4.Text += "GO" + System.Environment.NewLine;
            txtInstruction4.Text += "CREATE TABLE [dbo].[Fingerprints]" + System.Environment.NewLine;
            txtInstruction4.Text += "( [FingerprintID] [int] NOT NULL," + System.Environment.NewLine;
            txtInstruction4.Text += "  [Image1] [image] NULL," + System.Environment.NewLine;
            txtInstruction4.Text += "  [Image2] [image] NULL," + System.Environment.NewLine;
            txtInstruction4.Text += "  [Image3] [image] NULL," + System.Environment.NewLine;
            txtInstruction4.Text += "  [Feature] [image] NULL," + System.Environment.NewLine;
            txtInstruction4.Text += "   CONSTRAINT [PK_Fingerprints] PRIMARY KEY CLUSTERED " + System.Environment.NewLine;
            txtInstruction4.Text += "  ( [FingerprintID] ASC) " + System.Environment.NewLine;
            txtInstruction4.Text += "  WITH (PAD_INDEX  = OFF, IGNORE_DUP_KEY = OFF) ON [PRIMARY]" + System.Environment.NewLine;
            txtInstruction4.Text += ") ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]" + System.Environment.NewLine;
            txtInstruction4.Text += System.Environment.NewLine;
            txtInstruction4.Text += System.Environment.NewLine;          
        }

        private void btnSave_Click(object sender, System.EventArgs e)
        {
            String newDataStorageValue = "";             
            // Matching uses the displayed item text and is exact and case-sensitive. The combo
            // keeps the default DropDown style, so typed text that differs from an item also falls
            // to the default branch.
            switch (comboDataStorage.Text)
            {
                case "SQL database":
                    newDataStorageValue = "SQLdatabase";
                    break;
                case "XML file":
                    newDataStorageValue = "XMLfile";
                    break;
                // With the placeholder selected, the error is shown and the form stays open with
                // the saved choice unchanged.
                default:
                    MessageBox.Show("Application Error: Valid values are \"SQLdatabase\" and \"XMLfile");
                    return;
            }
            // The static field updates the running application at once; the settings Save persists
            // the choice for the next start.
            SDKMainForm.strDataStorageValue = newDataStorageValue;
            SDKSampleCSharp.Properties.Settings.Default.DataStorageValue = newDataStorageValue;
            SDKSampleCSharp.Properties.Settings.Default.Save();
            this.Close();
        }

        private void btnExit_Click(object sender, System.EventArgs e)
        {
            this.Close();
        }

        private void comboDataStorage_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            // Only the "SQL database" item shows the setup steps; "XML file" and the placeholder
            // hide all eight instruction controls.
            if (comboDataStorage.SelectedItem.ToString() == "SQL database")
            {
                lblInstruction1.Visible = true;
                lblInstruction2.Visible = true;
                lblInstruction3.Visible = true;
                lblInstruction4.Visible = true;
                linkLblInstruction1.Visible = true;
                txtInstruction2.Visible = true;
                txtInstruction3.Visible = true;
                txtInstruction4.Visible = true;
            }
            else 
            {
                lblInstruction1.Visible = false;
                lblInstruction2.Visible = false;
                lblInstruction3.Visible = false;
                lblInstruction4.Visible = false;
                linkLblInstruction1.Visible = false;
                txtInstruction2.Visible = false;
                txtInstruction3.Visible = false;
                txtInstruction4.Visible = false;
            }
            // Index 0 is the placeholder item. For the other items, lblCurrentStorage sits just
            // right of the combo (combo ends at x 429, label starts at x 449), so " is current
            // storage selection" reads as a continuation of the combo text.
            if (comboDataStorage.SelectedIndex == 0)
            {
                lblCurrentStorage.Text = "";
                lblMessage.Text = "Select data configuration from drop down list above";
            }
            else
            {
                lblCurrentStorage.Text = " is current storage selection";                 
                lblMessage.Text = comboDataStorage.SelectedItem.ToString() + " storage selected";   
            }       
    
         }

        protected override void Dispose( bool disposing )
        {
            // Managed resources are released only when disposing is true; the base class is always
            // called so the form's own handle is freed.
            if( disposing )
            {
                if(components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose( disposing );
        }
        #region Windows Form Designer generated code
        /// <summary>
        /// grpboxStatus is a local, so it is reachable afterwards only through the form's Controls
        /// collection. Layout is suspended while properties are set and resumed at the end to avoid
        /// repeated relayouts.
        /// </summary>
        private void InitializeComponent()
        {
            System.Windows.Forms.GroupBox grpboxStatus;
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SDKDataConfigForm));
            this.lblMessage = new System.Windows.Forms.Label();
            this.LogoBackground = new System.Windows.Forms.PictureBox();
            this.btnExit = new System.Windows.Forms.Button();
            this.btnSave = new System.Windows.Forms.Button();
            this.grpboxSelect = new System.Windows.Forms.GroupBox();
            this.lblCurrentStorage = new System.Windows.Forms.Label();
            this.comboDataStorage = new System.Windows.Forms.ComboBox();
            this.lblInstruction1 = new System.Windows.Forms.Label();
            this.lblInstruction2 = new System.Windows.Forms.Label();
            this.lblInstruction3 = new System.Windows.Forms.Label();
            this.lblInstruction4 = new System.Windows.Forms.Label();
            this.linkLblInstruction1 = new System.Windows.Forms.LinkLabel();
            this.txtInstruction2 = new System.Windows.Forms.TextBox();
            this.txtInstruction3 = new System.Windows.Forms.TextBox();
            this.txtInstruction4 = new System.Windows.Forms.TextBox();
            grpboxStatus = new System.Windows.Forms.GroupBox();
            grpboxStatus.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LogoBackground)).BeginInit();
            this.grpboxSelect.SuspendLayout();
            this.SuspendLayout();
            // 
            // grpboxStatus
            // 
            grpboxStatus.Controls.Add(this.lblMessage);
            grpboxStatus.Location = new System.Drawing.Point(140, 610);
            grpboxStatus.Name = "grpboxStatus";
            grpboxStatus.Size = new System.Drawing.Size(765, 83);
            grpboxStatus.TabIndex = 22;
            grpboxStatus.TabStop = false;
            grpboxStatus.Text = "Selection";
            // 
            // lblMessage
            // 
            this.lblMessage.BackColor = System.Drawing.SystemColors.Control;
            this.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblMessage.Font = new System.Drawing.Font("Georgia", 10.8F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMessage.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.lblMessage.Location = new System.Drawing.Point(7, 31);
            this.lblMessage.Margin = new System.Windows.Forms.Padding(4, 0, 4, 0);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.Size = new System.Drawing.Size(740, 39);
            this.lblMessage.TabIndex = 16;
            this.lblMessage.Text = "lblMessage";
            this.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // LogoBackground
            // 
            this.LogoBackground.Image = ((System.Drawing.Image)(resources.GetObject("LogoBackground.Image")));
            this.LogoBackground.Location = new System.Drawing.Point(0, 0);
            this.LogoBackground.Margin = new System.Windows.Forms.Padding(4);
            this.LogoBackground.Name = "LogoBackground";
            this.LogoBackground.Size = new System.Drawing.Size(133, 738);
            this.LogoBackground.TabIndex = 1;
            this.LogoBackground.TabStop = false;
            // 
            // btnExit
            // 
            this.btnExit.Location = new System.Drawing.Point(1073, 649);
            this.btnExit.Name = "btnExit";
            this.btnExit.Size = new System.Drawing.Size(100, 44);
            this.btnExit.TabIndex = 23;
            this.btnExit.Text = "Exit";
            this.btnExit.UseVisualStyleBackColor = true;
            this.btnExit.Click += new System.EventHandler(this.btnExit_Click);
            // 
            // btnSave
            // 
            this.btnSave.Location = new System.Drawing.Point(956, 649);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(100, 44);
            this.btnSave.TabIndex = 24;
            this.btnSave.Text = "Save";
            this.btnSave.UseVisualStyleBackColor = true;
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // grpboxSelect
            // 
            this.grpboxSelect.Controls.Add(this.lblCurrentStorage);
            this.grpboxSelect.Controls.Add(this.comboDataStorage);
            this.grpboxSelect.Location = new System.Drawing.Point(147, 23);
            this.grpboxSelect.Name = "grpboxSelect";
            this.grpboxSelect.Size = new System.Drawing.Size(827, 78);
            this.grpboxSelect.TabIndex = 25;
            this.grpboxSelect.TabStop = false;
            this.grpboxSelect.Text = "Select Data Storage Configuration";
            // 
            // lblCurrentStorage
            // 
            this.lblCurrentStorage.AutoSize = true;
            this.lblCurrentStorage.Font = new System.Drawing.Font("Georgia", 10.8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCurrentStorage.Location = new System.Drawing.Point(449, 40);
            this.lblCurrentStorage.Name = "lblCurrentStorage";
            this.lblCurrentStorage.Size = new System.Drawing.Size(162, 23);
            this.lblCurrentStorage.TabIndex = 2;
            this.lblCurrentStorage.Text = "lblCurrentStorage";
            // 
            // comboDataStorage
            // 
            this.comboDataStorage.Font = new System.Drawing.Font("Georgia", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.comboDataStorage.FormattingEnabled = true;
            this.comboDataStorage.Items.AddRange(new object[] {
            "--  Select data storage here  --",
            "SQL database",
            "XML file"});
            this.comboDataStorage.Location = new System.Drawing.Point(53, 31);
            this.comboDataStorage.Name = "comboDataStorage";
            this.comboDataStorage.Size = new System.Drawing.Size(376, 32);
            this.comboDataStorage.TabIndex = 1;
            this.comboDataStorage.SelectedIndexChanged += new System.EventHandler(this.comboDataStorage_SelectedIndexChanged);
            // 
            // lblInstruction1
            // 
            this.lblInstruction1.AutoSize = true;
            this.lblInstruction1.Font = new System.Drawing.Font("Georgia", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblInstruction1.Location = new System.Drawing.Point(197, 129);
            this.lblInstruction1.Name = "lblInstruction1";
            this.lblInstruction1.Size = new System.Drawing.Size(106, 18);
            this.lblInstruction1.TabIndex = 27;
            this.lblInstruction1.Text = "lblInstruction1";
            this.lblInstruction1.Visible = false;
            // 
            // lblInstruction2
            // 
            this.lblInstruction2.AutoSize = true;
            this.lblInstruction2.Font = new System.Drawing.Font("Georgia", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblInstruction2.Location = new System.Drawing.Point(197, 213);
            this.lblInstruction2.Name = "lblInstruction2";
            this.lblInstruction2.Size = new System.Drawing.Size(107, 18);
            this.lblInstruction2.TabIndex = 28;
            this.lblInstruction2.Text = "lblInstruction2";
            this.lblInstruction2.Visible = false;
            // 
            // lblInstruction3
            // 
            this.lblInstruction3.AutoSize = true;
            this.lblInstruction3.Font = new System.Drawing.Font("Georgia", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblInstruction3.Location = new System.Drawing.Point(197, 331);
            this.lblInstruction3.Name = "lblInstruction3";
            this.lblInstruction3.Size = new System.Drawing.Size(107, 18);
            this.lblInstruction3.TabIndex = 29;
            this.lblInstruction3.Text = "lblInstruction3";
            this.lblInstruction3.Visible = false;
            // 
            // lblInstruction4
            // 
            this.lblInstruction4.AutoSize = true;
            this.lblInstruction4.Font = new System.Drawing.Font("Georgia", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblInstruction4.Location = new System.Drawing.Point(197, 405);
            this.lblInstruction4.Name = "lblInstruction4";
            this.lblInstruction4.Size = new System.Drawing.Size(108, 18);
            this.lblInstruction4.TabIndex = 30;
            this.lblInstruction4.Text = "lblInstruction4";
            this.lblInstruction4.Visible = false;
            // 
            // linkLblInstruction1
            // 
            this.linkLblInstruction1.AutoSize = true;
            this.linkLblInstruction1.Location = new System.Drawing.Point(238, 163);
            this.linkLblInstruction1.Name = "linkLblInstruction1";
            this.linkLblInstruction1.Size = new System.Drawing.Size(121, 17);
            this.linkLblInstruction1.TabIndex = 33;
            this.linkLblInstruction1.TabStop = true;
            this.linkLblInstruction1.Text = "linkLblInstruction1";
            this.linkLblInstruction1.Visible = false;
            // 
            // txtInstruction2
            // 
            this.txtInstruction2.Location = new System.Drawing.Point(241, 243);
            this.txtInstruction2.Multiline = true;
            this.txtInstruction2.Name = "txtInstruction2";
            this.txtInstruction2.ReadOnly = true;
            this.txtInstruction2.Size = new System.Drawing.Size(733, 70);
            this.txtInstruction2.TabIndex = 34;
            this.txtInstruction2.Text = "txtInstruction2";
            // 
            // txtInstruction3
            // 
            this.txtInstruction3.Location = new System.Drawing.Point(241, 362);
            this.txtInstruction3.Multiline = true;
            this.txtInstruction3.Name = "txtInstruction3";
            this.txtInstruction3.ReadOnly = true;
            this.txtInstruction3.Size = new System.Drawing.Size(733, 26);
            this.txtInstruction3.TabIndex = 35;
            this.txtInstruction3.Text = "txtInstruction3";
            // 
            // txtInstruction4
            // 
            this.txtInstruction4.AcceptsReturn = true;
            this.txtInstruction4.Location = new System.Drawing.Point(241, 448);
            this.txtInstruction4.Multiline = true;
            this.txtInstruction4.Name = "txtInstruction4";
            this.txtInstruction4.ReadOnly = true;
            this.txtInstruction4.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.txtInstruction4.Size = new System.Drawing.Size(733, 156);
            this.txtInstruction4.TabIndex = 36;
            this.txtInstruction4.Text = "txtInstruction4";
            // 
            // SDKDataConfigForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(8F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1189, 705);
            this.Controls.Add(this.txtInstruction4);
            this.Controls.Add(this.txtInstruction3);
            this.Controls.Add(this.txtInstruction2);
            this.Controls.Add(this.linkLblInstruction1);
            this.Controls.Add(this.lblInstruction4);
            this.Controls.Add(this.lblInstruction3);
            this.Controls.Add(this.lblInstruction2);
            this.Controls.Add(this.lblInstruction1);
            this.Controls.Add(this.grpboxSelect);
            this.Controls.Add(this.btnSave);
            this.Controls.Add(this.btnExit);
            this.Controls.Add(grpboxStatus);
            this.Controls.Add(this.LogoBackground);
            this.Name = "SDKDataConfigForm";
            this.Text = "Contoso C# SDK Sample - Data Storage Configuration";
            grpboxStatus.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.LogoBackground)).EndInit();
            this.grpboxSelect.ResumeLayout(false);
            this.grpboxSelect.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

        private System.Windows.Forms.PictureBox LogoBackground;
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Label lblMessage;
        private Button btnExit;
        private Button btnSave;
        private GroupBox grpboxSelect;
        private Label lblInstruction1;
        private Label lblInstruction2;
        private Label lblInstruction3;
        private Label lblInstruction4;
        private LinkLabel linkLblInstruction1;
        /// <summary>
        /// The item order of placeholder, "SQL database", "XML file" fixes indexes 0, 1 and 2,
        /// which the constructor switch and the index 0 check in the selection handler rely on.
        /// </summary>
        private ComboBox comboDataStorage;
        private TextBox txtInstruction2;
        private TextBox txtInstruction3;
        /// <summary>
        /// Read-only and scrollable, holding the table creation script that the constructor builds.
        /// </summary>
        private TextBox txtInstruction4;
        private Label lblCurrentStorage;       

    }
}
