Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each step of the wizard, through fMain against a version 9 stand-in.
''' </summary>
<Collection("Version 9")>
Public Class WizardTests

    <Fact>
    Public Sub StartShowsStepOneWithNextDisabled()
        Using oForm As New fMain
            Assert.Equal("SQL Generator", oForm.Text)
            Assert.NotNull(oForm.Icon)
            Assert.NotNull(oForm.PictureBox1.Image)
            Assert.Equal("Connect to Database", oForm.lbStepDatabase.Text)
            Assert.Equal(Drawing.Color.Black, oForm.lbStepDatabase.ForeColor)
            Assert.False(oForm.cmdNext.Enabled)
            ' No password ships with the program.
            Assert.Equal("", oForm.txtPassword.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FindServersListsTheBrowsersInstance()
        Using oForm As New fMain
            Assert.Equal(New Object() {"localhost\SQLEXPRESS"}, oForm.cboSqlInstances.Items.Cast(Of Object)().ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub IntegratedSecurityTogglesLoginAndPassword()
        Using oForm As New fMain
            oForm.cbIntegratedSecurity.Checked = True
            Assert.False(oForm.txtUser.Enabled Or oForm.txtPassword.Enabled)
            oForm.cbIntegratedSecurity.Checked = False
            Assert.True(oForm.txtUser.Enabled And oForm.txtPassword.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectShowsTheServerAndItsDatabases()
        Using oForm As fMain = Connected()
            Assert.Equal("Connected to a MSSQL 2005 Server ( SP4)" & vbCrLf & "Developer Edition" & vbCrLf & "Version: 9.00.2039", oForm.txtStatus.Text)
            Assert.Equal("Tests", oForm.lboDatabases.GetItemText(oForm.lboDatabases.Items(0)))
            Assert.False(oForm.cmdNext.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectWithAWrongPasswordSaysSoAndStays()
        Dim sMessage As String = Nothing
        Answer(Sub(oDialog)
                   ' Mono's message box draws its text, which it keeps in this field.
                   sMessage = CStr(oDialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oDialog))
                   oDialog.Close()
               End Sub)
        Using oForm As fMain = Connected("wrong")
            Assert.Equal("Could not connect to SQL Server. Please review the login parameters.", sMessage)
            Assert.Equal(0, oForm.lboDatabases.Items.Count)
            Assert.True(oForm.PanelDatabase.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingADatabaseShowsItsTables()
        Using oForm As fMain = Connected()
            Pick(oForm.lboDatabases, "Tests")
            Assert.True(oForm.cmdNext.Enabled)
            Click(oForm.cmdNext)
            Assert.True(oForm.PanelTables.Visible)
            Assert.Equal(New String() {"All Types", "Plain"}, oForm.lboTables.Items.Cast(Of Object)().Select(Function(o) oForm.lboTables.GetItemText(o)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingATableListsItsColumns()
        Using oForm As fMain = AtColumns("All Types")
            Assert.Equal(New String() {"Id", "Name", "Unit Price", "Active", "Photo", "Created", "Amount", "Token", "Data"}, oForm.lboColumns.Items.Cast(Of Object)().Select(Function(o) oForm.lboColumns.GetItemText(o)).ToArray())
            Assert.False(oForm.cmdNext2.Enabled)
            oForm.lboColumns.SetItemChecked(0, True)
            Pick(oForm.lboColumns, "Id")
            Assert.True(oForm.cmdNext2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub NextGeneratesOneInsertPerRow()
        Using oForm As fMain = AtResult()
            Assert.True(oForm.PanelResult.Visible)
            Assert.Equal(Inserts, oForm.txtResult.Text.Replace(vbCr, ""))
        End Using
    End Sub

    <Fact>
    Public Sub NextWithNoColumnTickedDoesNothing()
        Using oForm As fMain = AtColumns("Plain")
            Click(oForm.cmdNext2)
            Assert.True(oForm.PanelTables.Visible)
            Assert.Equal("", oForm.txtResult.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RefreshAddsTheUseAndIdentityInsertLines()
        Using oForm As fMain = AtResult()
            oForm.cbIncludeUseStatement.Checked = True
            oForm.cbIdentityInsert.Checked = True
            Click(oForm.cmdGenerateInsert)
            Dim aLines As String() = oForm.txtResult.Text.Replace(vbCr, "").Split(CChar(vbLf))
            Assert.Equal(New String() {"USE [Tests]", "", "SET IDENTITY_INSERT [All Types] ON", ""}, aLines.Take(4).ToArray())
            Assert.Equal(New String() {"", "SET IDENTITY_INSERT [All Types] OFF", ""}, aLines.Skip(7).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsFileWritesTheScriptToTheChosenFile()
        Dim sFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".sql")
        Using oForm As fMain = AtResult()
            oForm.cbSaveAsFile.Checked = True
            Answer(Sub(oDialog)
                       oDialog.ActiveControl.Text = sFile
                       oDialog.AcceptButton.PerformClick()
                   End Sub)
            Click(oForm.cmdGenerateInsert)
            Assert.Equal(oForm.txtResult.Text, File.ReadAllText(sFile))
            File.Delete(sFile)
            ' Cancelling the dialog writes nothing.
            Answer(Sub(oDialog) oDialog.CancelButton.PerformClick())
            Click(oForm.cmdGenerateInsert)
            Assert.False(File.Exists(sFile))
        End Using
    End Sub

    <Fact>
    Public Sub FinishReturnsToStepOneKeepingTheDatabases()
        Using oForm As fMain = AtResult()
            Click(oForm.cmdNext3)
            Assert.True(oForm.PanelDatabase.Visible)
            Assert.Equal(0, oForm.lboTables.Items.Count)
            Assert.Equal(0, oForm.lboColumns.Items.Count)
            Assert.Equal(1, oForm.lboDatabases.Items.Count)
        End Using
    End Sub

End Class

''' <summary>
''' Connect through generating against servers of other versions, which the program asks through
''' the system procedures.
''' </summary>
Public Class OtherVersionTests

    <Theory>
    <InlineData("8", "Connected to a MSSQL 2000 Server (SP4)")>
    <InlineData("10", "Connected to a Developer Edition")>
    Public Sub TheWizardRunsOnOtherVersions(ByVal sVersion As String, ByVal sStatus As String)
        Using oServer As New StandIn(sVersion), oForm As fMain = AtResult()
            Assert.StartsWith(sStatus, oForm.txtStatus.Text)
            Assert.Equal(Inserts, oForm.txtResult.Text.Replace(vbCr, ""))
        End Using
    End Sub

End Class
