''' <summary>
''' Supplies SQL text for listing databases, tables and columns, chosen by a number set through the
''' write-only Version property. The constructor fills a two-row table. Row 0 uses system stored
''' procedures for version 8, and row 1 uses catalog views for version 9. In each row, the even
''' slots hold a query and the next odd slot holds the result column to display. Every getter maps
''' the version to a row the same way, and any other version leaves the row at 0.
''' </summary>
Public Class cSql

#Region " Declarations "

    ''' <summary>
    ''' Stays 0 until Version is set, so getters called before that read row 0.
    ''' </summary>
    Private _iVersion As Integer
    Private _sCommands(,) As String

#End Region

#Region " Constructors/Destructors "

    Public Sub New()
        ' ReDim bounds are inclusive, giving rows 0 to 1 and columns 0 to 5: twelve slots, all
        ' filled below.
        ReDim _sCommands(1, 5)
        LoadSqlCommands()
    End Sub

#End Region

#Region " Public Properties "

    Public WriteOnly Property Version() As Integer
        Set(ByVal Value As Integer)
            _iVersion = Value
        End Set
    End Property

#End Region

#Region " Private Methods "

    Private Sub LoadSqlCommands()
        _sCommands(0, 0) = "EXEC sp_databases"
        _sCommands(0, 1) = "DATABASE_NAME"
        ' Chr(34) puts double quotes around the quoted table type inside the procedure argument.
        _sCommands(0, 2) = "EXEC sp_tables @table_type = " & Chr(34) & "'TABLE'" & Chr(34)
        _sCommands(0, 3) = "TABLE_NAME"
        ' _TABLENAME_ is a placeholder that GetColumns replaces with the escaped table name.
        _sCommands(0, 4) = "EXEC sp_columns @table_name = '_TABLENAME_'"
        _sCommands(0, 5) = "COLUMN_NAME"

        _sCommands(1, 0) = "SELECT * FROM sys.databases ORDER BY name"
        _sCommands(1, 1) = "name"
        _sCommands(1, 2) = "SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE'"
        _sCommands(1, 3) = "TABLE_NAME"
        _sCommands(1, 4) = "SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '_TABLENAME_'"
        _sCommands(1, 5) = "COLUMN_NAME"
    End Sub

#End Region

#Region " Public Methods "

    Public Function GetDatabases() As String
        Dim i As Integer
        Dim sReturn As String = ""
        ' Version 8 picks row 0 and 9 picks row 1; any other value falls through with i still 0.
        Select Case _iVersion
            Case 8
                i = 0
            Case 9
                i = 1
        End Select
        sReturn = _sCommands(i, 0)
        Return sReturn
    End Function

    Public Function GetDatabasesDisplayName() As String
        Dim i As Integer
        Dim sReturn As String = ""
        Select Case _iVersion
            Case 8
                i = 0
            Case 9
                i = 1
        End Select
        sReturn = _sCommands(i, 1)
        Return sReturn
    End Function

    Public Function GetTables() As String
        Dim i As Integer
        Dim sReturn As String = ""
        Select Case _iVersion
            Case 8
                i = 0
            Case 9
                i = 1
        End Select
        sReturn = _sCommands(i, 2)
        Return sReturn
    End Function

    Public Function GetTablesDisplayName() As String
        Dim i As Integer
        Dim sReturn As String = ""
        Select Case _iVersion
            Case 8
                i = 0
            Case 9
                i = 1
        End Select
        sReturn = _sCommands(i, 3)
        Return sReturn
    End Function

    Public Function GetColumns(ByVal Tablename As String) As String
        Dim i As Integer
        Dim sReturn As String = ""
        Select Case _iVersion
            Case 8
                i = 0
            Case 9
                i = 1
        End Select
        sReturn = _sCommands(i, 4)
        ' Doubling single quotes keeps the name inside the literal, so a table named a'b becomes
        ' 'a''b'.
        sReturn = Replace(sReturn, "_TABLENAME_", Replace(Tablename, "'", "''"))
        Return sReturn
    End Function

    Public Function GetColumnsDisplayName() As String
        Dim i As Integer
        Dim sReturn As String = ""
        Select Case _iVersion
            Case 8
                i = 0
            Case 9
                i = 1
        End Select
        sReturn = _sCommands(i, 5)
        Return sReturn
    End Function

#End Region

End Class
