' A Windows Forms wizard that turns the checked columns of one SQL Server table into a SQL script.
' It lists the instances found on the network, connects to the chosen one, lists its databases,
' then its tables, then a table's columns, and passes the checked columns to cSqlStatement to
' build the statements. Three panels, one per step, take turns filling the same full-size slot,
' and a finished step's panel shrinks to its small bounds. Every step shares the single connection
' in _oSqlConnection and first switches it to the selected database with USE. The major version
' read at connect time goes to _Sql, which supplies version-dependent catalog queries, so Connect
' must run before any later step.
Imports System.Data.SqlClient
Imports System.Text

Public Class fMain

    ''' <summary>
    ''' Filled from the SERVERPROPERTY query in cmdConnect_Click; iVersion holds the major version
    ''' parsed from sProductVersion and stays 0 when that cannot be parsed.
    ''' </summary>
    Private Structure SqlServer
        Public sProductVersion As String
        Public sProductLevel As String
        Public sEdition As String
        Public iVersion As Integer
    End Structure

    ''' <summary>
    ''' Set only by cmdConnect_Click; the later steps can only be reached after a database list has
    ''' been loaded through it, because cmdNext starts disabled.
    ''' </summary>
    Private _oSqlConnection As SqlConnection
    ''' <summary>
    ''' The collapsed bounds of each step panel once its step is done: all sit at left 234, stacked
    ''' at tops 25, 80 and 140, each 72 by 40.
    ''' </summary>
    Private Const _iPANEL_DATABASE_INIT_LEFT As Integer = 234
    Private Const _iPANEL_DATABASE_INIT_TOP As Integer = 25
    Private Const _iPANEL_DATABASE_INIT_WIDTH As Integer = 72
    Private Const _iPANEL_DATABASE_INIT_HEIGHT As Integer = 40
    Private Const _iPANEL_TABLE_INIT_LEFT As Integer = 234
    Private Const _iPANEL_TABLE_INIT_TOP As Integer = 80
    Private Const _iPANEL_TABLE_INIT_WIDTH As Integer = 72
    Private Const _iPANEL_TABLE_INIT_HEIGHT As Integer = 40
    Private Const _iPANEL_RESULT_INIT_LEFT As Integer = 234
    Private Const _iPANEL_RESULT_INIT_TOP As Integer = 140
    Private Const _iPANEL_RESULT_INIT_WIDTH As Integer = 72
    Private Const _iPANEL_RESULT_INIT_HEIGHT As Integer = 40
    ''' <summary>
    ''' The full-size slot, 511 by 556 at (234, 25), that the panel of the active step occupies.
    ''' </summary>
    Private Const _iPANEL_LEFT As Integer = 234
    Private Const _iPANEL_TOP As Integer = 25
    Private Const _iPANEL_WIDTH As Integer = 511
    Private Const _iPANEL_HEIGHT As Integer = 556
    Private _oSqlServerVersion As SqlServer
    ''' <summary>
    ''' Holds the version set after connecting; its query texts and display-member names are read
    ''' only after that.
    ''' </summary>
    Private _Sql As cSql


    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' GetDataSources asks the network for visible instances, so the list holds only instances
        ' that answer; an instance can still be typed into the combo box.
        Dim oInstances As System.Data.Sql.SqlDataSourceEnumerator = System.Data.Sql.SqlDataSourceEnumerator.Instance
        Dim oDataTable As DataTable

        oDataTable = oInstances.GetDataSources

        Dim oInstanceList As ArrayList
        Dim oInstanceRow As DataRow
        Dim sInstance As String

        oInstanceList = New ArrayList()

        ' A default instance has an empty InstanceName and is listed by server name alone; a named
        ' one becomes "server\instance", e.g. "DBHOST" and "SQLEXPRESS" give "DBHOST\SQLEXPRESS",
        ' the form DataSource accepts.
        For Each oInstanceRow In oDataTable.Rows
            sInstance = oInstanceRow("ServerName").ToString
            If Len(oInstanceRow("InstanceName").ToString) > 0 Then
                sInstance &= "\" & oInstanceRow("InstanceName").ToString
            End If
            oInstanceList.Add(sInstance)
        Next

        cboSqlInstances.DataSource = oInstanceList

        ' Starts on the database step with both step-forward buttons disabled and cmdNext3
        ' enabled.
        InitStepDatabase()
        InitStepTables()
        InitStepResult()

        ' Resets the structure to its defaults, so iVersion is 0 until a connection succeeds.
        _oSqlServerVersion = Nothing

        _Sql = New cSql


    End Sub

    Private Sub InitStepDatabase()

        PanelDatabase.Left = _iPANEL_LEFT
        PanelDatabase.Top = _iPANEL_TOP
        PanelDatabase.Width = _iPANEL_WIDTH
        PanelDatabase.Height = _iPANEL_HEIGHT

        cmdNext.Enabled = False

    End Sub

    Private Sub cbIntegratedSecurity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIntegratedSecurity.CheckedChanged

        ' With integrated security the Windows login is used, so the user and password boxes are
        ' not read by cmdConnect_Click.
        If cbIntegratedSecurity.Checked Then
            txtUser.Enabled = False
            txtPassword.Enabled = False

        Else
            txtUser.Enabled = True
            txtPassword.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the connection string from the combo text and the login choice, opens it, reads the
    ''' server properties, sets _Sql.Version and binds the database list; each call replaces the
    ''' earlier connection.
    ''' </summary>
    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        Dim oConnectionStringBuilder As New SqlConnectionStringBuilder
        With oConnectionStringBuilder
            .DataSource = cboSqlInstances.Text
            If cbIntegratedSecurity.Checked Then
                .IntegratedSecurity = True
            Else
                .IntegratedSecurity = False
                .UserID = txtUser.Text
                .Password = txtPassword.Text
            End If
        End With

        ' A new Connect replaces the connection, so the previous one is closed first.
        If Not _oSqlConnection Is Nothing Then _oSqlConnection.Close()
        _oSqlConnection = New SqlConnection(oConnectionStringBuilder.ConnectionString)


        Try
            _oSqlConnection.Open()

        Catch ex As Exception
            ' The unopened connection stays in _oSqlConnection, so the State checks in later steps
            ' exit early.
            MsgBox("Could not connect to SQL Server. Please review the login parameters.")
            Exit Sub
        End Try

        Dim sSqlQuery As String

        sSqlQuery = "SELECT SERVERPROPERTY('productversion') AS ProductVersion, SERVERPROPERTY ('productlevel') AS ProductLevel, SERVERPROPERTY ('edition') AS ProductEdition"

        Dim oAdapter As SqlDataAdapter

        oAdapter = New System.Data.SqlClient.SqlDataAdapter(sSqlQuery, _oSqlConnection)


        Dim oDataSet As DataSet
        Dim oDataTable As DataTable

        oDataSet = New DataSet
        ' SERVERPROPERTY returns a single row, so the loop below runs once.
        oAdapter.Fill(oDataSet, "Server")

        oDataTable = oDataSet.Tables("Server")

        'get Server-Info for Version specific sql-statement

        For Each oRow As DataRow In oDataTable.Rows
            _oSqlServerVersion.sProductVersion = oRow.Item("ProductVersion")
            _oSqlServerVersion.sProductLevel = oRow.Item("ProductLevel")
            _oSqlServerVersion.sEdition = oRow.Item("ProductEdition")
            _oSqlServerVersion.iVersion = 0
            If Len(oRow.Item("ProductVersion")) > 0 Then
                Dim sTemp As String
                ' The major version is read up to the first dot, e.g. "9.00.1399" gives 9 and
                ' "10.0.1600.22" gives 10; a non-numeric one leaves iVersion at 0.
                sTemp = Split(CStr(oRow.Item("ProductVersion")), ".")(0)
                If IsNumeric(sTemp) Then
                    _oSqlServerVersion.iVersion = CInt(sTemp)
                End If
            End If
        Next

        'set version for current class instance
        _Sql.Version = _oSqlServerVersion.iVersion

        Dim sStatus As String
        sStatus = "Connected to a "
        ' Only versions 8 and 9 get a product line; for e.g. iVersion 10 the status starts
        ' "Connected to a " followed directly by the edition.
        If _oSqlServerVersion.iVersion = 8 Then
            sStatus &= "MSSQL 2000 Server (" & _oSqlServerVersion.sProductLevel & ")" & vbCrLf
        ElseIf _oSqlServerVersion.iVersion = 9 Then
            sStatus &= "MSSQL 2005 Server ( " & _oSqlServerVersion.sProductLevel & ")" & vbCrLf
        End If
        sStatus &= _oSqlServerVersion.sEdition & vbCrLf
        sStatus &= "Version: " & _oSqlServerVersion.sProductVersion

        txtStatus.Text = sStatus


        ' Must follow the Version assignment above, since _Sql picks its query by version.
        sSqlQuery = _Sql.GetDatabases

        oAdapter = New System.Data.SqlClient.SqlDataAdapter(sSqlQuery, _oSqlConnection)
        oDataSet = New DataSet
        oAdapter.Fill(oDataSet, "Databases")

        oDataTable = oDataSet.Tables("Databases")

        lboDatabases.DataSource = oDataTable
        lboDatabases.DisplayMember = _Sql.GetDatabasesDisplayName


        ' A fresh list has no chosen database yet, so Next waits for a click in lboDatabases.
        cmdNext.Enabled = False
    End Sub

    Private Sub lboDatabases_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lboDatabases.Click
        ' Only enables the button; cmdNext_Click checks the selected text again before acting.
        If lboDatabases.Items.Count > 0 And Len(lboDatabases.Text.ToString) > 0 Then
            cmdNext.Enabled = True
        End If
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        If Len(lboDatabases.Text.ToString) <= 0 Then
            Exit Sub
        End If
        If Not _oSqlConnection.State = ConnectionState.Open Then
            Exit Sub
        End If

        Dim oDbCmd As SqlCommand
        Dim sSqlQuery As String

        ' Switches the shared connection to the selected database; doubling "]" keeps the name
        ' inside the brackets, e.g. "a]b" gives "USE [a]b]]]".
        oDbCmd = New SqlCommand("USE [" & lboDatabases.Text.ToString.Replace("]", "]]") & "]", _oSqlConnection)
        oDbCmd.ExecuteNonQuery()

        ' GetTables runs against the database just selected by USE.
        sSqlQuery = _Sql.GetTables

        Dim oAdapter As SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(sSqlQuery, _oSqlConnection)

        Dim oDataSet As DataSet = New DataSet
        oAdapter.Fill(oDataSet, "Tables")
        Dim oDataTable As DataTable = oDataSet.Tables("Tables")

        lboTables.DataSource = oDataTable
        lboTables.DisplayMember = _Sql.GetTablesDisplayName

        ' Collapses the database panel and expands the tables panel; visibility and z-order are
        ' both set so the active panel ends up on top.
        PanelDatabase.Left = _iPANEL_DATABASE_INIT_LEFT
        PanelDatabase.Top = _iPANEL_DATABASE_INIT_TOP
        PanelDatabase.Width = _iPANEL_DATABASE_INIT_WIDTH
        PanelDatabase.Height = _iPANEL_DATABASE_INIT_HEIGHT

        PanelTables.Left = _iPANEL_LEFT
        PanelTables.Top = _iPANEL_TOP
        PanelTables.Width = _iPANEL_WIDTH
        PanelTables.Height = _iPANEL_HEIGHT

        PanelDatabase.Visible = False
        PanelResult.Visible = False
        PanelTables.Visible = True

        PanelDatabase.Hide()
        PanelResult.Hide()
        PanelTables.Show()

        PanelDatabase.SendToBack()
        PanelResult.SendToBack()
        PanelTables.BringToFront()

        ' The active step's label turns black and the finished one slate gray.
        lbStepDatabase.ForeColor = Color.SlateGray
        lbStepTable.ForeColor = Color.Black


    End Sub

    Private Sub InitStepTables()
        cmdNext2.Enabled = False

    End Sub

    Private Sub lboTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lboTables.Click

        ' Returns without action when the connection failed to open or was closed.
        If Not _oSqlConnection.State = ConnectionState.Open Then
            Exit Sub
        End If


        Dim oDbCmd As SqlCommand
        ' The column query depends on the connection's current database, so it is switched again
        ' to the selected one before reading.
        oDbCmd = New SqlCommand("USE [" & lboDatabases.Text.ToString.Replace("]", "]]") & "]", _oSqlConnection)
        oDbCmd.ExecuteNonQuery()


        Dim sSqlQuery As String
        ' The table is identified by its displayed name as listed by GetTables.
        sSqlQuery = _Sql.GetColumns(lboTables.Text.ToString)

        Dim oAdapter As SqlDataAdapter
        oAdapter = New System.Data.SqlClient.SqlDataAdapter(sSqlQuery, _oSqlConnection)
        Dim oDataSet As DataSet
        oDataSet = New DataSet
        oAdapter.Fill(oDataSet, "Columns")

        Dim oDataTable As DataTable
        oDataTable = oDataSet.Tables("Columns")


        lboColumns.DataSource = oDataTable
        lboColumns.DisplayMember = _Sql.GetColumnsDisplayName

        ' Picking another table clears the need for a fresh column choice, so Next waits for a
        ' click in lboColumns.
        cmdNext2.Enabled = False

    End Sub

    Private Sub lboColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lboColumns.Click
        ' Enables on any click; cmdNext2_Click and Generate both check that at least one column is
        ' actually checked.
        If lboColumns.Items.Count > 0 And Len(lboColumns.Text.ToString) > 0 Then
            cmdNext2.Enabled = True
        End If
    End Sub

    Private Sub cmdNext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext2.Click

        If Not lboColumns.CheckedItems.Count > 0 Then
            Exit Sub
        End If

        ' The script is built before the panels switch, so the result panel opens with it filled
        ' in, after any save dialog.
        Generate()

        PanelTables.Left = _iPANEL_TABLE_INIT_LEFT
        PanelTables.Top = _iPANEL_TABLE_INIT_TOP
        PanelTables.Width = _iPANEL_TABLE_INIT_WIDTH
        PanelTables.Height = _iPANEL_TABLE_INIT_HEIGHT

        PanelResult.Left = _iPANEL_LEFT
        PanelResult.Top = _iPANEL_TOP
        PanelResult.Width = _iPANEL_WIDTH
        PanelResult.Height = _iPANEL_HEIGHT

        PanelDatabase.Visible = False
        PanelTables.Visible = False
        PanelResult.Visible = True

        PanelDatabase.Hide()
        PanelTables.Hide()
        PanelResult.Show()

        PanelDatabase.SendToBack()
        PanelTables.SendToBack()
        PanelResult.BringToFront()

        lbStepTable.ForeColor = Color.SlateGray
        lbStepResult.ForeColor = Color.Black

    End Sub

    Private Sub InitStepResult()
        ' Always enabled: it leads back to the database step.
        cmdNext3.Enabled = True
    End Sub

    Private Sub cmdGenerateInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerateInsert.Click
        Generate()
    End Sub

    ''' <summary>
    ''' Builds the script as: optional USE line, optional IDENTITY_INSERT ON, one statement per
    ''' entry, optional IDENTITY_INSERT OFF, each option followed or preceded by a blank line. With
    ''' "Save as file" checked, the script is also written to the file chosen in a dialog. Does
    ''' nothing when no column is checked.
    ''' </summary>
    Private Sub Generate()
        Dim sTableColumns As String = ""

        If lboColumns.CheckedItems.Count <= 0 Then
            Exit Sub
        End If

        ' Receives the shared connection, already switched to the selected database by the earlier
        ' steps.
        Dim oSql As New cSqlStatement

        oSql.SqlConnection = _oSqlConnection


        Dim oRowView As DataRowView
        Dim oRow As DataRow

        ' The checked items are DataRowView objects because lboColumns is bound to the DataTable
        ' from lboTables_Click.
        For Each oRowView In lboColumns.CheckedItems

            oRow = oRowView.Row

            With oRow
                ' The column rows come from _Sql.GetColumns, which depends on _Sql.Version, so the
                ' fifth value sits at index 7 on version 9 and at index 5 on every other version,
                ' which _Sql answers with the version 8 queries.
                If _oSqlServerVersion.iVersion <> 9 Then

                    oSql.AddColumn(.Item(0), .Item(1), .Item(2), .Item(3), .Item(5))
                Else

                    oSql.AddColumn(.Item(0), .Item(1), .Item(2), .Item(3), .Item(7))
                End If
            End With
        Next


        Dim aStatements As ArrayList
        ' Each element's ToString is written as one line of the script.
        aStatements = oSql.GetSqlStatement

        Dim oResult As New StringBuilder()
        If cbIncludeUseStatement.Checked Then
            oResult.AppendLine("USE [" & lboDatabases.Text.ToString.Replace("]", "]]") & "]")
            oResult.AppendLine("")
        End If
        If cbIdentityInsert.Checked Then
            oResult.AppendLine("SET IDENTITY_INSERT [" & lboTables.Text.ToString.Replace("]", "]]") & "] ON")
            oResult.AppendLine("")
        End If

        Dim i As Integer
        ' Reached only with at least one checked column, as Generate returns earlier otherwise.
        For i = 0 To aStatements.Count - 1
            oResult.AppendLine(aStatements.Item(i).ToString)
        Next i
        If cbIdentityInsert.Checked Then
            oResult.AppendLine("")
            oResult.AppendLine("SET IDENTITY_INSERT [" & lboTables.Text.ToString.Replace("]", "]]") & "] OFF")
        End If
        ' The text box is filled before the dialog, so cancelling the dialog still leaves the
        ' script on screen; WriteAllText replaces any existing file.
        txtResult.Text = oResult.ToString
        If cbSaveAsFile.Checked Then
            Dim oSaveFileDialog As New SaveFileDialog
            If oSaveFileDialog.ShowDialog() = DialogResult.OK Then
                System.IO.File.WriteAllText(oSaveFileDialog.FileName, txtResult.Text)
            End If
        End If
        oSql = Nothing
    End Sub

    ''' <summary>
    ''' Returns to the database step while keeping the connection and the database list; the table
    ''' and column lists are unbound, and cmdNext keeps its enabled state, so the earlier database
    ''' choice can be used again.
    ''' </summary>
    Private Sub cmdNext3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext3.Click

        ' The DataSource must be removed before Items.Clear, since a bound list box does not allow
        ' its items to be changed directly.
        lboTables.DataSource = Nothing
        lboTables.Items.Clear()

        Dim i As Integer

        ' Checks are cleared while the column list is still bound, so no checked state carries
        ' over.
        For i = 0 To lboColumns.Items.Count - 1
            lboColumns.SetItemChecked(i, False)
        Next i

        lboColumns.DataSource = Nothing

        PanelResult.Left = _iPANEL_RESULT_INIT_LEFT
        PanelResult.Top = _iPANEL_RESULT_INIT_TOP
        PanelResult.Width = _iPANEL_RESULT_INIT_WIDTH
        PanelResult.Height = _iPANEL_RESULT_INIT_HEIGHT

        PanelDatabase.Left = _iPANEL_LEFT
        PanelDatabase.Top = _iPANEL_TOP
        PanelDatabase.Width = _iPANEL_WIDTH
        PanelDatabase.Height = _iPANEL_HEIGHT

        PanelDatabase.Visible = False
        PanelTables.Visible = False
        PanelResult.Visible = True

        PanelTables.Hide()
        PanelResult.Hide()
        PanelDatabase.Show()

        PanelResult.SendToBack()
        PanelTables.SendToBack()
        PanelDatabase.BringToFront()

        ' The result step is marked finished and the database step active again.
        lbStepResult.ForeColor = Color.SlateGray
        lbStepDatabase.ForeColor = Color.Black

    End Sub

End Class
