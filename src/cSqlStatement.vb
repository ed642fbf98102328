' Builds INSERT statement text that reproduces a table's current rows. Callers first set
' SqlConnection and add columns through AddColumn. GetSqlStatement then selects those columns and
' renders each row as one INSERT statement. The order in which columns are added drives the SELECT
' list, the INSERT column list and the positional reading of each row, so values line up by index.
' The owner and table for both statements come from the last column added. HasEntries reports
' whether any column was added.
Imports System.Data.SqlClient

Public Class cSqlStatement

#Region " Declarations "

    Private Structure SqlColumn
        Dim Database As String
        Dim Owner As String
        Dim Table As String
        Dim Name As String
        Dim Type As String
    End Structure
    ''' <summary>
    ''' Holds SqlColumn values in the order added; that order fixes every column and value position.
    ''' </summary>
    Private _ColumnList As New ArrayList
    Private _oSqlConnection As SqlConnection
    Private _bHasEntries As Boolean = False

    Dim _Database As String
    Dim _Owner As String
    Dim _Table As String

#End Region

#Region " Public Properties "

    Public WriteOnly Property SqlConnection() As Object
        Set(ByVal Value As Object)
            ' The Object is converted to SqlConnection on assignment.
            _oSqlConnection = Value
        End Set
    End Property

#End Region

#Region " Public Methods "

    Public Sub AddColumn(ByVal Database As String, ByVal Owner As String, ByVal Table As String, ByVal Name As String, ByVal Type As String)
        Dim SqlColumn As SqlColumn

        SqlColumn.Database = Database
        SqlColumn.Owner = Owner
        SqlColumn.Table = Table
        SqlColumn.Name = Name
        SqlColumn.Type = Type

        ' Adding to the ArrayList boxes a copy of the structure, so resetting the local afterwards
        ' leaves the stored entry unchanged.
        _ColumnList.Add(SqlColumn)
        SqlColumn = Nothing

        _bHasEntries = True
    End Sub

    Public Function GetSqlStatement() As ArrayList
        Dim sSelect As String = ""
        Dim sInsertHead As String = ""
        Dim sInsertBody As String = ""
        Dim sInsertTail As String = ""
        Dim sInsert As String = ""
        Dim sInsertColumn As String = ""
        Dim sSelectStatement As String = ""
        Dim sValue As String = ""

        Dim Column As SqlColumn
        Dim iCol As Integer
        Dim saSqlStatements As New ArrayList()

        sInsertHead = ") VALUES ("
        sInsertTail = ")"
        sInsert = ""

        'Loop through to get the column list for the SELECT statement
        For iCol = 0 To _ColumnList.Count - 1
            Column = _ColumnList(iCol)

            _Owner = Column.Owner
            _Table = Column.Table
            _Database = Column.Database

            ' InStr returns a position, and any nonzero position counts as True. Only table names
            ' containing a space are bracketed in the INSERT target.
            If InStr(Column.Table, " ") Then
                ' This runs for every column, so the INSERT target ends up using the last column's
                ' owner and table.
                sInsertColumn = "INSERT INTO " & Column.Owner & ".[" & Column.Table & "] ("
            Else
                sInsertColumn = "INSERT INTO " & Column.Owner & "." & Column.Table & " ("
            End If

            ' Column names use the same rule, so "First Name" becomes "[First Name], ".
            If InStr(Column.Name, " ") Then
                sSelect = sSelect & "[" & Column.Name & "], "
            Else
                sSelect = sSelect & Column.Name & ", "
            End If

            Column = Nothing
        Next

        'Prepare statement
        sSelect = Left(sSelect, Len(sSelect) - 2)
        ' Here the table is always bracketed, unlike the INSERT target; the owner is not
        ' bracketed.
        sSelectStatement = "SELECT " & sSelect & " FROM " & _Owner & ".[" & _Table & "]"

        'Execute SELECT query
        Dim adapter As New SqlDataAdapter(sSelectStatement, _oSqlConnection)
        Dim myDataSet As New DataSet()
        Dim myDataTable As DataTable
        Dim myDatarow As DataRow

        ' Populate the dataset by running the query.
        adapter.Fill(myDataSet, "ValueList")
        myDataTable = myDataSet.Tables("ValueList")

        'Create INSERT statement based on rows
        For Each myDatarow In myDataTable.Rows
            ' Resetting the body per row makes each row yield exactly one statement.
            sInsertBody = ""
            sInsert = ""

            'Show entire row
            For iCol = 0 To _ColumnList.Count - 1
                Column = _ColumnList(iCol)
                sValue = ""

                ' Types are matched by exact lowercase text. Unlisted types fall to Case Else and
                ' are written unquoted.
                Select Case Column.Type
                    Case "char", "varchar", "nvarchar", "nchar", _
                         "datetime", "ntext", "text", "smalldatetime", "uniqueidentifier"
                        sValue = myDatarow.Item(iCol).ToString()
                        ' Dates are written as ISO 8601 with milliseconds, which SQL Server reads
                        ' the same under every language setting.
                        If TypeOf myDatarow.Item(iCol) Is Date Then
                            sValue = CDate(myDatarow.Item(iCol)).ToString("yyyy-MM-ddTHH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture)
                        End If
                        ' DBNull becomes an unquoted NULL. Other values are quoted, with embedded
                        ' quotes doubled, and Unicode types get the N prefix.
                        If IsDBNull(myDatarow.Item(iCol)) Then
                            sValue = "NULL"
                            sInsertBody = sInsertBody & "" & Replace(sValue, "'", "''") & ", "
                        Else
                            ' For example, the nvarchar value it's becomes N'it''s'.
                            sInsertBody = sInsertBody & IIf(Left(Column.Type, 1) = "n", "N'", "'") & Replace(sValue, "'", "''") & "', "
                        End If

                    Case "float", "money", "real", "smallmoney", "decimal", "numeric"
                        sValue = myDatarow.Item(iCol).ToString()
                        If Len(sValue) <= 0 Then
                            sValue = "NULL"
                        End If
                        ' Commas become periods, so a culture that prints 1,5 still yields 1.5.
                        ' DBNull prints as empty text and becomes NULL.
                        sInsertBody = sInsertBody & "" & Replace(sValue, ",", ".") & ", "

                    Case "bit"
                        sValue = myDatarow.Item(iCol).ToString()
                        If Len(sValue) <= 0 Then
                            sValue = "NULL"
                        End If
                        ' True writes 1, false writes 0, and DBNull writes NULL through sValue.
                        If Not IsDBNull(myDatarow.Item(iCol)) AndAlso CBool(myDatarow.Item(iCol)) Then
                            sInsertBody = sInsertBody & "1, "
                        Else
                            sInsertBody = sInsertBody & IIf(sValue = "NULL", sValue, "0") & ", "
                        End If

                    Case "image", "binary", "varbinary"
                        sValue = "NULL"
                        If IsDBNull(myDatarow.Item(iCol)) = False Then
                            'Convert to binary
                            Dim arrBin() As Byte
                            arrBin = myDatarow.Item(iCol)
                            ' BitConverter gives text such as "01-AB"; removing the dashes gives
                            ' the literal 0x01AB.
                            sValue = "0x" & BitConverter.ToString(arrBin).Replace("-", String.Empty)
                        End If
                        sInsertBody = sInsertBody & sValue & ", "

                    Case Else
                        sValue = myDatarow.Item(iCol).ToString()
                        If Len(sValue) <= 0 Then
                            sValue = "NULL"
                        End If
                        ' Values are written as ToString prints them, for example an int 42 as 42.
                        sInsertBody = sInsertBody & sValue & ", "
                End Select

                Column = Nothing
            Next

            ' Drops the trailing ", " before closing the VALUES list.
            sInsertBody = Left(sInsertBody, Len(sInsertBody) - 2)

            'Construct insert statement
            sInsert = sInsertColumn & sSelect & sInsertHead & sInsertBody & sInsertTail
            saSqlStatements.Add(sInsert)
        Next


        Return saSqlStatements
    End Function

    ''' <summary>
    ''' Becomes True after the first AddColumn and is never reset.
    ''' </summary>
    Public Function HasEntries() As Boolean
        Return _bHasEntries
    End Function

#End Region

End Class
