Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the SQL Server stand-in of stubs/ on loopback with Tests.sql, as a server of one version, for
''' one test or the tests of one collection.
''' </summary>
Public Class StandIn
    Implements IDisposable

    Private ReadOnly _oProcess As Process

    Public Sub New(ByVal sVersion As String)
        Dim sRoot As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
        Dim sServer As String = Directory.GetFiles(Path.Combine(sRoot, "stubs", "SqlServer", "bin"), "SqlServer.dll", SearchOption.AllDirectories)(0)
        Dim oStart As New ProcessStartInfo("dotnet", String.Format("""{0}"" ""{1}"" --version {2}", sServer, Path.Combine(sRoot, "tests", "SqlGenerator.Tests"), sVersion))
        oStart.UseShellExecute = False
        oStart.RedirectStandardOutput = True
        _oProcess = Process.Start(oStart)
        ' The stand-in writes its first line once it listens.
        _oProcess.StandardOutput.ReadLine()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Connections that fMain left open go back to the pool; none may outlive this server.
        SqlConnection.ClearAllPools()
        _oProcess.Kill()
        _oProcess.WaitForExit()
    End Sub

End Class

Public Class Version9
    Inherits StandIn
    Public Sub New()
        MyBase.New("9")
    End Sub
End Class

<CollectionDefinition("Version 9")>
Public Class Version9Collection
    Implements ICollectionFixture(Of Version9)
End Class

''' <summary>
''' Drives fMain as a user does: clicks go through the controls' Click events.
''' </summary>
Friend Module Wizard

    Public Const Connection As String = "Data Source=localhost\SQLEXPRESS;User ID=sa;Password=admin"

    ''' <summary>What step three shows for every column of "All Types".</summary>
    Public Const Inserts As String =
        "INSERT INTO dbo.[All Types] (Id, Name, [Unit Price], Active, Photo, Created, Amount, Token, Data) VALUES (1, N'O''Brien', 1.25, 1, 0x1AFF, '2006-03-01T09:30:00.123', 2.5, '6F9619FF-8B86-D011-B42D-00C04FC964FF', 0x01FE)" & vbLf &
        "INSERT INTO dbo.[All Types] (Id, Name, [Unit Price], Active, Photo, Created, Amount, Token, Data) VALUES (2, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL)" & vbLf &
        "INSERT INTO dbo.[All Types] (Id, Name, [Unit Price], Active, Photo, Created, Amount, Token, Data) VALUES (3, NULL, NULL, 0, NULL, NULL, NULL, NULL, NULL)" & vbLf

    Public Sub Click(ByVal oControl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oControl, New Object() {EventArgs.Empty})
    End Sub

    Public Sub Pick(ByVal oList As ListBox, ByVal sItem As String)
        oList.SelectedIndex = oList.FindStringExact(sItem)
        Click(oList)
    End Sub

    ''' <summary>fMain as the program makes it, shown, after Connect with the given password.</summary>
    Public Function Connected(Optional ByVal sPassword As String = "admin") As fMain
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Dim oForm As New fMain
        oForm.Show()
        oForm.cboSqlInstances.Text = "localhost\SQLEXPRESS"
        oForm.txtPassword.Text = sPassword
        Click(oForm.cmdConnect)
        Return oForm
    End Function

    ''' <summary>Step two with the table picked.</summary>
    Public Function AtColumns(ByVal sTable As String) As fMain
        Dim oForm As fMain = Connected()
        Pick(oForm.lboDatabases, "Tests")
        Click(oForm.cmdNext)
        Pick(oForm.lboTables, sTable)
        Return oForm
    End Function

    ''' <summary>Step three for every column of "All Types".</summary>
    Public Function AtResult() As fMain
        Dim oForm As fMain = AtColumns("All Types")
        For i As Integer = 0 To oForm.lboColumns.Items.Count - 1
            oForm.lboColumns.SetItemChecked(i, True)
        Next
        Click(oForm.cmdNext2)
        Return oForm
    End Function

    ''' <summary>Answers the next modal dialog from a timer, as a user would.</summary>
    Public Sub Answer(ByVal oAnswer As Action(Of Form))
        Dim oTimer As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler oTimer.Tick, Sub()
                                    Dim oDialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(o) o.Modal)
                                    If oDialog Is Nothing Then Return
                                    oTimer.Stop()
                                    oDialog.Activate()
                                    oAnswer(oDialog)
                                End Sub
        oTimer.Start()
    End Sub

End Module
