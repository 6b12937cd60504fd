Public Partial Class SDKDataConfigForm
    Inherits Form
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        ' query current data storage value
        Dim dataStorageValue As String = SDKMainForm.strDataStorageValue

        InitializeComponent()

        ' Runs after InitializeComponent because the combo and its items exist only from then. The
        ' stored keys have no space, unlike the item texts. Indexes follow the designer's item
        ' order: 0 placeholder, 1 SQL database, 2 XML file. Any other value, including an empty
        ' one, selects the placeholder. The index starts at -1, so each branch fires
        ' SelectedIndexChanged, which replaces the designer's placeholder label texts.
        Select Case dataStorageValue
            Case "SQLdatabase"
                comboDataStorage.SelectedIndex = 1
            Case "XMLfile"
                comboDataStorage.SelectedIndex = 2
            Case Else
                comboDataStorage.SelectedIndex = 0
        End Select

        ' instruction 1 - download SQL Express
        lblInstruction1.Text = "1) Download SQL Express database from Microsoft download page"
        linkLblInstruction1.Text = "http://www.microsoft.com/express/sql/download/"

        ' instruction 2 - modify connection string in sample application
        lblInstruction2.Text = "2) Modify the connection string in the SDK sample application"
        txtInstruction2.Text = "Open the SDK Sample application solution and select the ""app.config"" module. " + Environment.NewLine
        txtInstruction2.Text += "Modify the connection string so the ""Data source"" points to your SQL instance "
        txtInstruction2.Text += "and the ""Initial Catalog"" points to your database name."

        ' instruction 3 - create SQL database
        lblInstruction3.Text = "3) Using SQL Express create a new database."
        txtInstruction3.Text = "Right click on the ""Databases"" folder and select ""New Database"" then enter database name ""FPSDK"""

        ' instruction 4 - use SQL query
        lblInstruction4.Text = "4) Select ""New Query"" button to open new window and run the following T-SQL query to create the ""Fingerprints"" table."

        ' text box 4 shows T-SQL query
        txtInstruction4.Text = "USE [FPSDK]" + Environment.NewLine
        ' GO is a batch separator understood by the query window, not a T-SQL statement, so this
        ' script is meant to be pasted there rather than run as a single command.
        txtInstruction4.Text += "GO" + Environment.NewLine
        txtInstruction4.Text += "/****** Object:  Table [dbo].[Fingerprints]    Script Date: 07/13/2009 12:29:32 ******/" + Environment.NewLine
        txtInstruction4.Text += "SET ANSI_NULLS ON" + Environment.NewLine
        txtInstruction4.Text += "GO" + Environment.NewLine
        txtInstruction4.Text += "SET QUOTED_IDENTIFIER ON" + Environment.NewLine
        txtInstruction4.Text += "GO" + Environment.NewLine
        txtInstruction4.Text += "CREATE TABLE [dbo].[Fingerprints]" + Environment.NewLine
        txtInstruction4.Text += "( [FingerprintID] [int] NOT NULL," + Environment.NewLine
        txtInstruction4.Text += "  [Image1] [image] NULL," + Environment.NewLine
        txtInstruction4.Text += "  [Image2] [image] NULL," + Environment.NewLine
        txtInstruction4.Text += "  [Image3] [image] NULL," + Environment.NewLine
        txtInstruction4.Text += "  [Feature] [image] NULL," + Environment.NewLine
        ' FingerprintID is the clustered primary key. With IGNORE_DUP_KEY = OFF, inserting an
        ' existing ID raises an error instead of being skipped.
        txtInstruction4.Text += "   CONSTRAINT [PK_Fingerprints] PRIMARY KEY CLUSTERED " + Environment.NewLine
        txtInstruction4.Text += "  ( [FingerprintID] ASC) " + Environment.NewLine
        txtInstruction4.Text += "  WITH (PAD_INDEX  = OFF, IGNORE_DUP_KEY = OFF) ON [PRIMARY]" + Environment.NewLine
        txtInstruction4.Text += ") ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]" + Environment.NewLine
        txtInstruction4.Text += "" + Environment.NewLine
        txtInstruction4.Text += "" + Environment.NewLine
    End Sub

    ''' <summary>
    ''' For clicking on the Exit button, close form
    ''' </summary>
    ''' <param name="sender">button btnExit</param>
    ''' <param name="e">Standard EventArgs which does not carry any specific event data.</param>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' For clicking on the Save button, save the new configuration and close form
    ''' </summary>
    ''' <param name="sender">button btnSave</param>
    ''' <param name="e">Standard EventArgs which does not carry any specific event data.</param>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' With the placeholder chosen, the error is shown and the form stays open with the saved
        ' choice unchanged.
        Dim strNewDataStorageValue As String = ""
        ' Matches the displayed item text and translates it to the stored key without a space.
        Select Case comboDataStorage.Text
            Case "SQL database"
                strNewDataStorageValue = "SQLdatabase"
            Case "XML file"
                strNewDataStorageValue = "XMLfile"
            Case Else
                MessageBox.Show("Application Error: Valid values are ""SQLdatabase"" and ""XMLfile")
                Return
        End Select

        ' update settings
        SDKMainForm.strDataStorageValue = strNewDataStorageValue
        My.Settings.DataStorageValue = strNewDataStorageValue
        ' Without Save the new value lasts only for this run.
        My.Settings.Save()

        ' close form now 
        Me.Close()
    End Sub

    ''' <summary>
    ''' Selection changed in combo box, update values in fields
    ''' </summary>
    ''' <param name="sender">combo box</param>
    ''' <param name="e">Standard EventArgs which does not carry any specific event data.</param>
    Private Sub comboDataStorage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboDataStorage.SelectedIndexChanged
        ' SQLdatabase selection clicked, show appropriate info 
        If comboDataStorage.SelectedItem.ToString() = "SQL database" Then
            ' turn on instruction fields
            lblInstruction1.Visible = True
            lblInstruction2.Visible = True
            lblInstruction3.Visible = True
            lblInstruction4.Visible = True
            linkLblInstruction1.Visible = True
            txtInstruction2.Visible = True
            txtInstruction3.Visible = True
            txtInstruction4.Visible = True
        Else
            ' turn off instruction fields
            lblInstruction1.Visible = False
            lblInstruction2.Visible = False
            lblInstruction3.Visible = False
            lblInstruction4.Visible = False
            linkLblInstruction1.Visible = False
            txtInstruction2.Visible = False
            txtInstruction3.Visible = False
            txtInstruction4.Visible = False
        End If

        ' Index 0 is the placeholder item, not a storage type.
        If comboDataStorage.SelectedIndex = 0 Then
            ' initial selection, clear all current selection info
            lblCurrentStorage.Text = ""
            lblMessage.Text = "Select data configuration from drop down list above"
        Else
            ' new storage type selected, post the info in the status box
            lblCurrentStorage.Text = " is current storage selection"
            ' lblCurrentStorage sits at x=337, just right of the combo (40 + 283 = 323), so its
            ' text reads as a suffix to the shown item.
            lblMessage.Text = comboDataStorage.SelectedItem.ToString() + " storage selected"
        End If
    End Sub
End Class
