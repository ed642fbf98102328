<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fMain))
        Me.lboDatabases = New System.Windows.Forms.ListBox()
        Me.lbStepDatabase = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbStepTable = New System.Windows.Forms.Label()
        Me.lbStepResult = New System.Windows.Forms.Label()
        Me.PanelDatabase = New System.Windows.Forms.Panel()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboSqlInstances = New System.Windows.Forms.ComboBox()
        Me.cbIntegratedSecurity = New System.Windows.Forms.CheckBox()
        Me.cmdConnect = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PanelResult = New System.Windows.Forms.Panel()
        Me.cbIdentityInsert = New System.Windows.Forms.CheckBox()
        Me.cbSaveAsFile = New System.Windows.Forms.CheckBox()
        Me.cbIncludeUseStatement = New System.Windows.Forms.CheckBox()
        Me.cmdGenerateInsert = New System.Windows.Forms.Button()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.cmdNext3 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.PanelTables = New System.Windows.Forms.Panel()
        Me.cmdNext2 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lboColumns = New System.Windows.Forms.CheckedListBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lboTables = New System.Windows.Forms.ListBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.PanelDatabase.SuspendLayout()
        Me.PanelResult.SuspendLayout()
        Me.PanelTables.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lboDatabases
        '
        Me.lboDatabases.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lboDatabases.FormattingEnabled = True
        Me.lboDatabases.Location = New System.Drawing.Point(59, 270)
        Me.lboDatabases.Name = "lboDatabases"
        Me.lboDatabases.Size = New System.Drawing.Size(412, 208)
        Me.lboDatabases.TabIndex = 5
        '
        'lbStepDatabase
        '
        Me.lbStepDatabase.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lbStepDatabase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbStepDatabase.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbStepDatabase.ForeColor = System.Drawing.Color.Black
        Me.lbStepDatabase.Location = New System.Drawing.Point(-2, 48)
        Me.lbStepDatabase.Name = "lbStepDatabase"
        Me.lbStepDatabase.Size = New System.Drawing.Size(221, 37)
        Me.lbStepDatabase.TabIndex = 17
        Me.lbStepDatabase.Text = "Connect to Database"
        Me.lbStepDatabase.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.SlateGray
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(-2, -1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(221, 583)
        Me.Label4.TabIndex = 18
        '
        'lbStepTable
        '
        Me.lbStepTable.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lbStepTable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbStepTable.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbStepTable.ForeColor = System.Drawing.Color.SlateGray
        Me.lbStepTable.Location = New System.Drawing.Point(-2, 85)
        Me.lbStepTable.Name = "lbStepTable"
        Me.lbStepTable.Size = New System.Drawing.Size(221, 37)
        Me.lbStepTable.TabIndex = 19
        Me.lbStepTable.Text = "Select Table and Columns"
        Me.lbStepTable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbStepResult
        '
        Me.lbStepResult.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lbStepResult.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbStepResult.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbStepResult.ForeColor = System.Drawing.Color.SlateGray
        Me.lbStepResult.Location = New System.Drawing.Point(-2, 122)
        Me.lbStepResult.Name = "lbStepResult"
        Me.lbStepResult.Size = New System.Drawing.Size(221, 37)
        Me.lbStepResult.TabIndex = 20
        Me.lbStepResult.Text = "Generate Insert Statements"
        Me.lbStepResult.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelDatabase
        '
        Me.PanelDatabase.Controls.Add(Me.cmdNext)
        Me.PanelDatabase.Controls.Add(Me.lboDatabases)
        Me.PanelDatabase.Controls.Add(Me.Label11)
        Me.PanelDatabase.Controls.Add(Me.Label10)
        Me.PanelDatabase.Controls.Add(Me.Label9)
        Me.PanelDatabase.Controls.Add(Me.cboSqlInstances)
        Me.PanelDatabase.Controls.Add(Me.cbIntegratedSecurity)
        Me.PanelDatabase.Controls.Add(Me.cmdConnect)
        Me.PanelDatabase.Controls.Add(Me.Label3)
        Me.PanelDatabase.Controls.Add(Me.txtUser)
        Me.PanelDatabase.Controls.Add(Me.Label2)
        Me.PanelDatabase.Controls.Add(Me.txtPassword)
        Me.PanelDatabase.Controls.Add(Me.Label1)
        Me.PanelDatabase.Controls.Add(Me.Label8)
        Me.PanelDatabase.Location = New System.Drawing.Point(234, 25)
        Me.PanelDatabase.Name = "PanelDatabase"
        Me.PanelDatabase.Size = New System.Drawing.Size(72, 39)
        Me.PanelDatabase.TabIndex = 22
        '
        'cmdNext
        '
        Me.cmdNext.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNext.Location = New System.Drawing.Point(403, 509)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(86, 36)
        Me.cmdNext.TabIndex = 6
        Me.cmdNext.Text = "Next"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(33, 238)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(181, 16)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Pick Database from Server"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.SlateGray
        Me.Label10.Location = New System.Drawing.Point(22, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(467, 273)
        Me.Label10.TabIndex = 26
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(33, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(192, 16)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Enter Connection Parameter"
        '
        'cboSqlInstances
        '
        Me.cboSqlInstances.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboSqlInstances.FormattingEnabled = True
        Me.cboSqlInstances.Location = New System.Drawing.Point(136, 60)
        Me.cboSqlInstances.Name = "cboSqlInstances"
        Me.cboSqlInstances.Size = New System.Drawing.Size(214, 21)
        Me.cboSqlInstances.TabIndex = 0
        '
        'cbIntegratedSecurity
        '
        Me.cbIntegratedSecurity.AutoSize = True
        Me.cbIntegratedSecurity.BackColor = System.Drawing.SystemColors.Control
        Me.cbIntegratedSecurity.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbIntegratedSecurity.Location = New System.Drawing.Point(136, 89)
        Me.cbIntegratedSecurity.Name = "cbIntegratedSecurity"
        Me.cbIntegratedSecurity.Size = New System.Drawing.Size(112, 17)
        Me.cbIntegratedSecurity.TabIndex = 1
        Me.cbIntegratedSecurity.Text = "Integrated Security"
        Me.cbIntegratedSecurity.UseVisualStyleBackColor = False
        '
        'cmdConnect
        '
        Me.cmdConnect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConnect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConnect.Location = New System.Drawing.Point(136, 166)
        Me.cmdConnect.Name = "cmdConnect"
        Me.cmdConnect.Size = New System.Drawing.Size(75, 23)
        Me.cmdConnect.TabIndex = 4
        Me.cmdConnect.Text = "Connect"
        Me.cmdConnect.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Location = New System.Drawing.Point(56, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Login"
        '
        'txtUser
        '
        Me.txtUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUser.Location = New System.Drawing.Point(136, 114)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(147, 20)
        Me.txtUser.TabIndex = 2
        Me.txtUser.Text = "sa"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Location = New System.Drawing.Point(56, 141)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Passwort"
        '
        'txtPassword
        '
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.Location = New System.Drawing.Point(136, 140)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(147, 20)
        Me.txtPassword.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(56, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Server"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.SlateGray
        Me.Label8.Location = New System.Drawing.Point(22, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(467, 200)
        Me.Label8.TabIndex = 23
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelResult
        '
        Me.PanelResult.Controls.Add(Me.cbIdentityInsert)
        Me.PanelResult.Controls.Add(Me.cbSaveAsFile)
        Me.PanelResult.Controls.Add(Me.cbIncludeUseStatement)
        Me.PanelResult.Controls.Add(Me.cmdGenerateInsert)
        Me.PanelResult.Controls.Add(Me.txtResult)
        Me.PanelResult.Controls.Add(Me.cmdNext3)
        Me.PanelResult.Controls.Add(Me.Label16)
        Me.PanelResult.Controls.Add(Me.Label17)
        Me.PanelResult.Controls.Add(Me.Label18)
        Me.PanelResult.Controls.Add(Me.Label19)
        Me.PanelResult.Location = New System.Drawing.Point(234, 137)
        Me.PanelResult.Name = "PanelResult"
        Me.PanelResult.Size = New System.Drawing.Size(72, 42)
        Me.PanelResult.TabIndex = 34
        Me.PanelResult.Visible = False
        '
        'cbIdentityInsert
        '
        Me.cbIdentityInsert.AutoSize = True
        Me.cbIdentityInsert.BackColor = System.Drawing.SystemColors.Control
        Me.cbIdentityInsert.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbIdentityInsert.Location = New System.Drawing.Point(59, 103)
        Me.cbIdentityInsert.Name = "cbIdentityInsert"
        Me.cbIdentityInsert.Size = New System.Drawing.Size(209, 17)
        Me.cbIdentityInsert.TabIndex = 11
        Me.cbIdentityInsert.Text = "Include IDENTITY_INSERT Statement"
        Me.cbIdentityInsert.UseVisualStyleBackColor = False
        '
        'cbSaveAsFile
        '
        Me.cbSaveAsFile.AutoSize = True
        Me.cbSaveAsFile.BackColor = System.Drawing.SystemColors.Control
        Me.cbSaveAsFile.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbSaveAsFile.Location = New System.Drawing.Point(59, 80)
        Me.cbSaveAsFile.Name = "cbSaveAsFile"
        Me.cbSaveAsFile.Size = New System.Drawing.Size(79, 17)
        Me.cbSaveAsFile.TabIndex = 12
        Me.cbSaveAsFile.Text = "Save as file"
        Me.cbSaveAsFile.UseVisualStyleBackColor = False
        '
        'cbIncludeUseStatement
        '
        Me.cbIncludeUseStatement.AutoSize = True
        Me.cbIncludeUseStatement.BackColor = System.Drawing.SystemColors.Control
        Me.cbIncludeUseStatement.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbIncludeUseStatement.Location = New System.Drawing.Point(59, 55)
        Me.cbIncludeUseStatement.Name = "cbIncludeUseStatement"
        Me.cbIncludeUseStatement.Size = New System.Drawing.Size(135, 17)
        Me.cbIncludeUseStatement.TabIndex = 10
        Me.cbIncludeUseStatement.Text = "Include USE-Statement"
        Me.cbIncludeUseStatement.UseVisualStyleBackColor = False
        '
        'cmdGenerateInsert
        '
        Me.cmdGenerateInsert.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGenerateInsert.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGenerateInsert.Location = New System.Drawing.Point(388, 103)
        Me.cmdGenerateInsert.Name = "cmdGenerateInsert"
        Me.cmdGenerateInsert.Size = New System.Drawing.Size(83, 30)
        Me.cmdGenerateInsert.TabIndex = 13
        Me.cmdGenerateInsert.Text = "Refresh"
        Me.cmdGenerateInsert.UseVisualStyleBackColor = False
        '
        'txtResult
        '
        Me.txtResult.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtResult.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResult.HideSelection = False
        Me.txtResult.Location = New System.Drawing.Point(59, 205)
        Me.txtResult.Multiline = True
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResult.Size = New System.Drawing.Size(412, 273)
        Me.txtResult.TabIndex = 14
        Me.txtResult.WordWrap = False
        '
        'cmdNext3
        '
        Me.cmdNext3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNext3.Location = New System.Drawing.Point(403, 509)
        Me.cmdNext3.Name = "cmdNext3"
        Me.cmdNext3.Size = New System.Drawing.Size(86, 36)
        Me.cmdNext3.TabIndex = 15
        Me.cmdNext3.Text = "Finish"
        Me.cmdNext3.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(33, 173)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(128, 16)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "Insert Statements"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(33, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(126, 16)
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "Set up your result"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.SlateGray
        Me.Label18.Location = New System.Drawing.Point(22, 157)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(467, 339)
        Me.Label18.TabIndex = 28
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.SlateGray
        Me.Label19.Location = New System.Drawing.Point(22, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(467, 133)
        Me.Label19.TabIndex = 27
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelTables
        '
        Me.PanelTables.Controls.Add(Me.cmdNext2)
        Me.PanelTables.Controls.Add(Me.Label15)
        Me.PanelTables.Controls.Add(Me.lboColumns)
        Me.PanelTables.Controls.Add(Me.Label14)
        Me.PanelTables.Controls.Add(Me.lboTables)
        Me.PanelTables.Controls.Add(Me.Label13)
        Me.PanelTables.Controls.Add(Me.Label12)
        Me.PanelTables.Location = New System.Drawing.Point(234, 80)
        Me.PanelTables.Name = "PanelTables"
        Me.PanelTables.Size = New System.Drawing.Size(72, 42)
        Me.PanelTables.TabIndex = 35
        Me.PanelTables.Visible = False
        '
        'cmdNext2
        '
        Me.cmdNext2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNext2.Location = New System.Drawing.Point(403, 509)
        Me.cmdNext2.Name = "cmdNext2"
        Me.cmdNext2.Size = New System.Drawing.Size(86, 36)
        Me.cmdNext2.TabIndex = 9
        Me.cmdNext2.Text = "Next"
        Me.cmdNext2.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(33, 278)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(295, 16)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "Select Columns to insert into SQL Statement"
        '
        'lboColumns
        '
        Me.lboColumns.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lboColumns.CausesValidation = False
        Me.lboColumns.CheckOnClick = True
        Me.lboColumns.FormattingEnabled = True
        Me.lboColumns.Location = New System.Drawing.Point(68, 300)
        Me.lboColumns.Name = "lboColumns"
        Me.lboColumns.Size = New System.Drawing.Size(403, 180)
        Me.lboColumns.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(33, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(193, 16)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "Choose Table from Database"
        '
        'lboTables
        '
        Me.lboTables.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lboTables.FormattingEnabled = True
        Me.lboTables.Location = New System.Drawing.Point(68, 54)
        Me.lboTables.Name = "lboTables"
        Me.lboTables.Size = New System.Drawing.Size(403, 182)
        Me.lboTables.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.SlateGray
        Me.Label13.Location = New System.Drawing.Point(22, 260)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(467, 236)
        Me.Label13.TabIndex = 28
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.SlateGray
        Me.Label12.Location = New System.Drawing.Point(22, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(467, 236)
        Me.Label12.TabIndex = 27
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(5, 275)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(139, 302)
        Me.PictureBox1.TabIndex = 36
        Me.PictureBox1.TabStop = False
        '
        'txtStatus
        '
        Me.txtStatus.BackColor = System.Drawing.Color.SlateGray
        Me.txtStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtStatus.Location = New System.Drawing.Point(5, 165)
        Me.txtStatus.Multiline = True
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(200, 94)
        Me.txtStatus.TabIndex = 37
        Me.txtStatus.TabStop = False
        '
        'fMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(768, 582)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PanelTables)
        Me.Controls.Add(Me.PanelResult)
        Me.Controls.Add(Me.PanelDatabase)
        Me.Controls.Add(Me.lbStepResult)
        Me.Controls.Add(Me.lbStepTable)
        Me.Controls.Add(Me.lbStepDatabase)
        Me.Controls.Add(Me.Label4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "fMain"
        Me.Text = "SQL Generator"
        Me.PanelDatabase.ResumeLayout(False)
        Me.PanelDatabase.PerformLayout()
        Me.PanelResult.ResumeLayout(False)
        Me.PanelResult.PerformLayout()
        Me.PanelTables.ResumeLayout(False)
        Me.PanelTables.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lboDatabases As System.Windows.Forms.ListBox
    Friend WithEvents lbStepDatabase As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbStepTable As System.Windows.Forms.Label
    Friend WithEvents lbStepResult As System.Windows.Forms.Label
    Friend WithEvents PanelDatabase As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboSqlInstances As System.Windows.Forms.ComboBox
    Friend WithEvents cbIntegratedSecurity As System.Windows.Forms.CheckBox
    Friend WithEvents cmdConnect As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents PanelResult As System.Windows.Forms.Panel
    Friend WithEvents cbIncludeUseStatement As System.Windows.Forms.CheckBox
    Friend WithEvents cmdGenerateInsert As System.Windows.Forms.Button
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents cmdNext3 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cbSaveAsFile As System.Windows.Forms.CheckBox
    Friend WithEvents PanelTables As System.Windows.Forms.Panel
    Friend WithEvents cmdNext2 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lboColumns As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lboTables As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents cbIdentityInsert As System.Windows.Forms.CheckBox
End Class
