Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading
Imports Xunit

Public Class SqlTests

    <Theory>
    <InlineData(8, "EXEC sp_databases", "DATABASE_NAME", "EXEC sp_columns @table_name = 'O''Brien'")>
    <InlineData(9, "SELECT * FROM sys.databases ORDER BY name", "name", "SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'O''Brien'")>
    <InlineData(10, "EXEC sp_databases", "DATABASE_NAME", "EXEC sp_columns @table_name = 'O''Brien'")>
    Public Sub QueriesFollowTheServerVersion(ByVal iVersion As Integer, ByVal sDatabases As String, ByVal sDisplayName As String, ByVal sColumns As String)
        Dim oSql As New cSql
        oSql.Version = iVersion
        Assert.Equal(sDatabases, oSql.GetDatabases)
        Assert.Equal(sDisplayName, oSql.GetDatabasesDisplayName)
        Assert.Equal(sColumns, oSql.GetColumns("O'Brien"))
    End Sub

End Class

<Collection("Version 9")>
Public Class SqlStatementTests

    <Fact>
    Public Sub CommaDecimalsAreWrittenWithADot()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Using oConnection As New SqlConnection(Connection)
            oConnection.Open()
            Call New SqlCommand("USE [Tests]", oConnection).ExecuteNonQuery()
            Dim oStatement As New cSqlStatement
            oStatement.SqlConnection = oConnection
            oStatement.AddColumn("Tests", "dbo", "All Types", "Unit Price", "money")
            Assert.Equal(New Object() {"INSERT INTO dbo.[All Types] ([Unit Price]) VALUES (1.25)", "INSERT INTO dbo.[All Types] ([Unit Price]) VALUES (NULL)"}, oStatement.GetSqlStatement().ToArray())
        End Using
    End Sub

End Class
