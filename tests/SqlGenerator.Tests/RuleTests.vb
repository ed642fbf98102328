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
    Public Sub NumbersAndDatesAreWrittenTheSameInEveryCulture()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Using oConnection As New SqlConnection(Connection)
            oConnection.Open()
            Call New SqlCommand("USE [Tests]", oConnection).ExecuteNonQuery()
            Dim oStatement As New cSqlStatement
            oStatement.SqlConnection = oConnection
            oStatement.AddColumn("Tests", "dbo", "All Types", "Unit Price", "money")
            oStatement.AddColumn("Tests", "dbo", "All Types", "Amount", "decimal")
            oStatement.AddColumn("Tests", "dbo", "All Types", "Created", "datetime")
            Assert.Equal("INSERT INTO dbo.[All Types] ([Unit Price], Amount, Created) VALUES (1.25, 2.5, '2006-03-01T09:30:00.123')", oStatement.GetSqlStatement()(0))
        End Using
    End Sub

End Class
