Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Text
Imports System.Data.Odbc
Imports System.IO
Imports System.Speech
Imports System.Data.SQLite


Public Class SQLite
    ''' <summary>
    ''' Only SQLLite is assigned by this class, in MasterConnection and OpenConnection; MyDateFormat
    ''' is the one place that branches on the value, to choose how a date literal is wrapped.
    ''' </summary>
    Public Enum DbEngineEnum
        JETDB = 0
        SQLDB = 1
        MYSQLDB = 2
        SQLLite = 3
    End Enum

    ''' <summary>
    ''' Read uses this to decide how the key value enters the WHERE clause: OfString is quoted with
    ''' quotes doubled, OfInteger goes through Val, and OfLong matches neither branch, so no WHERE
    ''' clause is added at all.
    ''' </summary>
    Public Enum FieldType
        OfString = 0
        OfInteger = 1
        OfLong = 2
    End Enum
    ''' <summary>
    ''' Closes the shared connection without checking for Nothing, so calling it before any
    ''' OpenConnection raises a NullReferenceException.
    ''' </summary>
    Public Shared Sub CloseConnection()
        Connection.Close()
    End Sub
    Public Shared Function BuildUpdateCommand(ByVal TableName As String, ByVal strFields As String, ByVal PrimKeyField As String, Optional ByVal Delim As String = ";") As String
        Dim sField As String = ""
        Dim sFieldsUpdate As String = ""
        Dim Dummy As Integer
        Dim vSplit() As String = Split(strFields, Delim)
        Dim FldUb As Integer = UBound(vSplit)

        For Dummy = 0 To FldUb
            sField = sFieldsUpdate & vSplit(Dummy) & " = @" & vSplit(Dummy) & ", "
            sFieldsUpdate = sField
        Next
        sFieldsUpdate = RemDelim(sFieldsUpdate.Trim, ",") & " WHERE " & PrimKeyField & " = @" & PrimKeyField
        BuildUpdateCommand = "UPDATE [" & TableName & "] SET " & sFieldsUpdate
    End Function
    ''' <summary>
    ''' The field list goes into the column list unchanged, and the version from MvPrefixBy with "@"
    ''' becomes the VALUES list, so the parameter names match the column names that the caller
    ''' binds.
    ''' </summary>
    Public Shared Function BuildInsertCommand(ByVal TableName As String, ByVal strFields As String, Optional ByVal Delim As String = ";") As String
        Dim sResult As String = MvPrefixBy(strFields, "@", Delim)
        BuildInsertCommand = "INSERT INTO [" & TableName & "] (" & strFields & ") VALUES (" & sResult & ")"
    End Function
    ''' <summary>
    ''' The field list goes through MvBracket before it is placed after SELECT, and the table name
    ''' is bracketed here, so table names with spaces are accepted.
    ''' </summary>
    Public Shared Function BuildSelectCommand(ByVal TableName As String, ByVal strFields As String, Optional ByVal Delim As String = ";") As String
        Dim sResult As String = MvBracket(strFields, Delim)
        BuildSelectCommand = "SELECT " & sResult & " FROM [" & TableName & "]"
    End Function
    ''' <summary>
    ''' Builds the INSERT from the map's Columns() and Values() text and lets the map bind its own
    ''' parameters through SetSqLiteCommand(cmd, True). OpenCommand opens a fresh shared connection,
    ''' so the sub closes it after the single ExecuteNonQuery.
    ''' </summary>
    Public Shared Sub InsertMap(ByVal TableName As String, ByVal sm As Map)

        Dim sbCommand As StringBuilder = New StringBuilder()
        sbCommand.Append("INSERT INTO [" & TableName & "] (")
        sbCommand.Append(sm.Columns()).Append(") VALUES (").Append(sm.Values()).Append(")")

        Dim cmd As SQLiteCommand = OpenCommand(sbCommand.ToString())
        sm.SetSqLiteCommand(cmd, True)
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        Connection.Close()

    End Sub
    ''' <summary>
    ''' The SET list comes from sm.ColumnsUpdate() and the WHERE text from wm.ColumnsUpdate(). Both
    ''' maps bind into the same command: the SET map passes True and the WHERE map passes False as
    ''' the second argument of SetSqLiteCommand. DeleteMap, whose WHERE map is its only map, passes
    ''' True.
    ''' </summary>
    Public Shared Sub UpdateMap(ByVal TableName As String, ByVal sm As Map, ByVal wm As Map)

        Dim sbCommand As StringBuilder = New StringBuilder()
        sbCommand.Append("UPDATE [" & TableName & "] SET ")
        sbCommand.Append(sm.ColumnsUpdate()).Append(" WHERE ").Append(wm.ColumnsUpdate())

        Dim cmd As SQLiteCommand = OpenCommand(sbCommand.ToString())
        sm.SetSqLiteCommand(cmd, True)
        wm.SetSqLiteCommand(cmd, False)
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        Connection.Close()

    End Sub
    ''' <summary>
    ''' Follows the same connection pattern as InsertMap: the connection is opened through
    ''' OpenCommand, the statement executes once, and the connection is then closed.
    ''' </summary>
    Public Shared Sub DeleteMap(ByVal TableName As String, ByVal wm As Map)

        Dim sbCommand As StringBuilder = New StringBuilder()
        sbCommand.Append("DELETE FROM [" & TableName & "] WHERE ")
        sbCommand.Append(wm.ColumnsUpdate())
        Dim cmd As SQLiteCommand = OpenCommand(sbCommand.ToString())
        wm.SetSqLiteCommand(cmd, True)
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        Connection.Close()
    End Sub
    ''' <summary>
    ''' Creates one ascending single-column index per field, named Table_Field.
    ''' CreateIndexes("Orders", "Cust", "Total") runs "CREATE INDEX [Orders_Cust] ON [Orders]
    ''' ([Cust] ASC);" and then the same statement for Total. Each statement goes through RunQuery,
    ''' so one that fails, such as an existing index name, is silently skipped and the rest still
    ''' run.
    ''' </summary>
    Public Shared Sub CreateIndexes(ByVal Table As String, ParamArray Fields() As String)
        Dim Fld As String
        For Each Fld In Fields
            RunQuery("CREATE INDEX [" & Table & "_" & Fld & "] ON [" & Table & "] ([" & Fld & "] ASC);")
        Next
    End Sub
    ''' <summary>
    ''' Same as CreateIndexes but takes a List. The index names are also strTable_field, so calling
    ''' both for the same table and column gives a name clash, which RunQuery swallows.
    ''' </summary>
    Public Shared Sub CreateIndex(ByVal strTable As String, ByVal idxColumns As List(Of String))

        For Each fld In idxColumns
            RunQuery("CREATE INDEX [" & strTable & "_" & fld & "] ON [" & strTable & "] ([" & fld & "] ASC);")
        Next

    End Sub

    ''' <summary>
    ''' The prefix comes first in the index name: prefix "ix", table "Orders" and column "Cust" give
    ''' "ix_Orders_Cust", so this set can exist alongside unprefixed indexes on the same columns.
    ''' </summary>
    Public Shared Sub CreateIndexWithPrefix(ByVal strTable As String, ByVal strPrefix As String, ByVal idxColumns As List(Of String))

        For Each fld In idxColumns
            RunQuery("CREATE INDEX [" & strPrefix & "_" & strTable & "_" & fld & "] ON [" & strTable & "] ([" & fld & "] ASC);")
        Next

    End Sub

    ''' <summary>
    ''' Column definitions are read by position from the map, so the CREATE TABLE keeps the map's
    ''' order. With ID→INTEGER and Name→TEXT, PrimaryKey "ID" and AutoIncrement "ID", the text is
    ''' "CREATE TABLE IF NOT EXISTS [T] ([ID] INTEGER NOT NULL PRIMARY KEY AUTOINCREMENT, [Name]
    ''' TEXT)". SQLite accepts AUTOINCREMENT only on an INTEGER PRIMARY KEY column, so AutoIncrement
    ''' must name the key column. IF NOT EXISTS leaves an existing table unchanged.
    ''' </summary>
    Public Shared Sub CreateTable(ByVal TableName As String, ByVal FieldsAndTypes As Map, ByVal PrimaryKey As String,
                                  ByVal AutoIncrement As String)
        Dim sCommand As String
        Dim sbCommand As StringBuilder = New StringBuilder()
        Dim sFld As String
        Dim sType As String
        Dim iFld As Integer
        sbCommand.Append("(")
        For iFld = 0 To FieldsAndTypes.Size - 1
            sFld = FieldsAndTypes.GetKeyAt(iFld)
            sType = FieldsAndTypes.GetValueAt(iFld)
            If iFld > 0 Then sbCommand.Append(", ")
            sbCommand.Append("[").Append(sFld).Append("] ").Append(sType)
            If sFld = PrimaryKey Then sbCommand.Append(" NOT NULL PRIMARY KEY")
            If sFld = AutoIncrement Then sbCommand.Append(" AUTOINCREMENT")
        Next
        sbCommand.Append(")")

        sCommand = "CREATE TABLE IF NOT EXISTS [" & TableName & "] " & sbCommand.ToString()
        RunQuery(sCommand)
    End Sub
    ''' <summary>
    ''' A queue of statements held between calls. It is Nothing until StoredQueriesInit runs, so
    ''' calling StoredQueriesAdd before that raises a NullReferenceException.
    ''' </summary>
    Public Shared StoredQueries As List(Of String)
    Public Shared Sub StoredQueriesInit()
        StoredQueries = New List(Of String)
    End Sub
    Public Shared Sub StoredQueriesAdd(ByVal sQRY As String)
        StoredQueries.Add(sQRY)
    End Sub

    ''' <summary>
    ''' Each queued statement runs through RunQuery, which opens and closes its own connection and
    ''' discards errors, so a failing statement does not stop the rest. The queue is then replaced
    ''' with an empty list whether or not the statements succeeded.
    ''' </summary>
    Public Shared Sub StoredQueriesExec()
        For Each sQRY In StoredQueries
            RunQuery(sQRY)
        Next
        StoredQueries = New List(Of String)
    End Sub

    ''' <summary>
    ''' These shared settings feed the ConnectionString getter. Database is the file path,
    ''' UseDataFolder swaps that path for the |DataDirectory| form with the file name only, and
    ''' JournalMode, Compress and Version become connection-string options. They are read each time
    ''' a connection opens, so a change takes effect on the next OpenConnection.
    ''' </summary>
    Public Shared Property JournalMode As Boolean = False
    Public Shared Property Compress As Boolean = False
    Public Shared Property Database As String = ""
    Public Shared Property PassWord As String = ""
    Public Shared Property UserName As String = ""
    Public Shared Property QueryString As String = ""
    Public Shared Property UserFullName As String = ""
    Public Shared Property Version As String = "3"
    Public Shared Property UseDataFolder As Boolean = False

    ''' <summary>
    ''' Reads the distinct values of sFld, where sQry may be a table name or a select. TableDistinct
    ''' joins them with ";", and MvField(…, 1, " ") is taken from that text. An empty result returns
    ''' Nothing; any other text goes through CDate, which throws if the text is not a date.
    ''' </summary>
    Public Shared Function Dates_MinMax(ByVal sQry As String, ByVal sFld As String) As Date?

        Dates_MinMax = Nothing
        Dim tbValues As String = TableDistinct(sQry, sFld, ";")
        tbValues = MvField(tbValues, 1, " ")
        Dim IsError As Boolean = (Len(tbValues) = 0)
        If Not IsError Then Dates_MinMax = CDate(tbValues)
    End Function

    ''' <summary>
    ''' Builds a WHERE fragment, not a full query. The year and month go through Val, which reads
    ''' leading digits, so "12abc" becomes 12 and non-numeric text becomes 0.
    ''' </summary>
    Public Shared Function Query_ForPeriod(ByVal DateField As String, ByVal strYear As String, ByVal strMonth As String) As String

        Dim TempQuery As String = "DatePart(year, [" & DateField & "]) = " & Val(strYear) & " and " & "DatePart(month, [" & DateField & "]) = " & Val(strMonth)
        Query_ForPeriod = TempQuery
    End Function

    ''' <summary>
    ''' Builds one LIKE '%text%' test per comma-separated field and joins them with " or ". For
    ''' fields "Name,City" and the text "O'Neil" the loop yields "[Name] LIKE '%O''Neil%' or [City]
    ''' LIKE '%O''Neil%' or ", and RemDelim is then given " or " as the delimiter. Field names are
    ''' not trimmed, so "Name, City" produces "[ City]".
    ''' </summary>
    Public Shared Function Query_FieldsWith(ByVal QueryFields As String, ByVal strAlpha As String) As String

        Dim oList As List(Of String) = Split(QueryFields, ",").ToList
        Dim sbCriteria As StringBuilder = New StringBuilder()
        Dim criteria, fld As String
        For Each fld In oList
            criteria = "[" & fld & "] LIKE '%" & Replace(strAlpha, "'", "''") & "%' or "
            sbCriteria.Append(criteria)
        Next
        Query_FieldsWith = RemDelim(sbCriteria.ToString(), " or ")
    End Function
    Public Shared Function Query_ForYear(ByVal DateField As String, ByVal strYear As String) As String

        Query_ForYear = "DatePart(year, [" & DateField & "]) = " & Val(strYear)
    End Function
    ''' <summary>
    ''' Works like Query_FieldsWith, but with one field and many values. Each comma-separated entry
    ''' of strAlpha becomes a prefix test, so "A,B" gives "[F] LIKE 'A%' or [F] LIKE 'B%' or "
    ''' before RemDelim. Quotes are doubled, while "%" and "_" in the input keep their LIKE meaning.
    ''' </summary>
    Public Shared Function Query_StartsWith(ByVal QueryField As String, ByVal strAlpha As String) As String
        Dim oList As List(Of String) = Split(strAlpha, ",").ToList
        Dim sbCriteria As StringBuilder = New StringBuilder()
        Dim criteria, startsWith As String
        For Each startsWith In oList
            criteria = "[" & QueryField & "] LIKE '" & Replace(startsWith, "'", "''") & "%' or "
            sbCriteria.Append(criteria)
        Next
        Query_StartsWith = RemDelim(sbCriteria.ToString(), " or ")
    End Function
    ''' <summary>
    ''' Accepts either a select or a table name, because TableDistinctList checks whether the text
    ''' starts with "select".
    ''' </summary>
    Public Shared Function Query_ToList(ByVal QryStr As String, ByVal strField As String) As List(Of String)
        Return TableDistinctList(QryStr, strField)
    End Function
    ''' <summary>
    ''' Runs any query and reports whether it returned at least one row. A failed query comes back
    ''' from OpenDataTable as Nothing and gives False without closing the connection; otherwise the
    ''' shared connection is closed before returning.
    ''' </summary>
    Public Shared Function RecordExists(ByVal QueryString As String) As Boolean

        Dim CheckForRecord As Boolean
        Dim CheckedTable As DataTable
        CheckForRecord = False


        CheckedTable = OpenDataTable(QueryString)
        If TypeName(CheckedTable) = "Nothing" Then
            RecordExists = False
            Exit Function
        End If
        If CheckedTable.Rows.Count - 1 = -1 Then
            CheckForRecord = False
        Else
            CheckForRecord = True
        End If

        Connection.Close()
        RecordExists = CheckForRecord
    End Function
    ''' <summary>
    ''' Loads one record into TheClass by late binding. TheClass must expose FieldsToUpdate,
    ''' DateFields and Exists, plus a property for each column name, which is set through
    ''' PropertySet. A "*" in FieldsToUpdate is first expanded to the table's column names joined by
    ''' ",". Exists becomes True only when the select returns exactly one row; zero or several rows
    ''' set it False and leave the properties untouched.
    ''' </summary>
    Public Shared Sub Read(ByVal TableName As String, ByVal PrimaryKey As String, ByVal PrimaryKeyValue As String,
                           ByVal PrimaryKeyType As SQLite.FieldType, ByRef TheClass As Object)

        Dim FromTable As New DataTable
        Dim ds As DataRow
        Dim Indx As Integer
        Dim FieldValue As Object
        Dim sValueName As String
        Dim i As Integer
        Dim Sql As String
        Dim vFld() As String
        Dim ub As Integer
        Dim sFLD As String

        TheClass.FieldsToUpdate = MvRemoveBlanks(TheClass.FieldsToUpdate, ",")
        If TheClass.FieldsToUpdate = "*" Then
            TheClass.FieldsToUpdate = Table_FieldNames(TableName, False, ",")
        End If
        sFLD = ""
        Select Case PrimaryKeyType
            Case FieldType.OfString
                sFLD = " WHERE [" & PrimaryKey & "] = '" & Replace(PrimaryKeyValue, "'", "''") & "'"
            Case FieldType.OfInteger
                sFLD = " WHERE [" & PrimaryKey & "] = " & Val(PrimaryKeyValue)
        End Select

        Sql = BuildSelectCommand(TableName, TheClass.FieldsToUpdate, ",") & sFLD & ";"
        FromTable = OpenDataTable(Sql)
        vFld = Split(TheClass.FieldsToUpdate, ",")
        ub = UBound(vFld)
        If FromTable.Rows.Count - 1 = 0 Then
            TheClass.Exists = True
            For Each ds In FromTable.Rows
                For i = 0 To ub
                    sValueName = vFld(i).ToString()
                    ' Each value is taken as text through ToString. For a DBNull column the
                    ' property name is blanked, so the MvSearch lookup and the PropertySet call
                    ' that follow receive an empty name.
                    FieldValue = ds(sValueName).ToString()
                    Dim sType As String = ds(sValueName).GetType().ToString()
                    If sType = "System.DBNull" Then sValueName = ""
                    Indx = MvSearch(TheClass.DateFields, sValueName, ",")
                    ' Names found in DateFields are converted with CDate, and an empty value is
                    ' written as Nothing; any other column receives the text unchanged.
                    If Indx > 0 Then
                        If Len(FieldValue) > 0 Then
                            PropertySet(TheClass, sValueName, CDate(FieldValue))
                        Else
                            PropertySet(TheClass, sValueName, Nothing)
                        End If

                    Else
                        PropertySet(TheClass, sValueName, FieldValue)
                    End If
                Next i
            Next
        Else
            TheClass.Exists = False
        End If
        Connection.Close()
        FromTable.Dispose()
    End Sub
    Public Shared Sub Save(ByVal TableName As String, ByVal PrimaryKey As String, ByRef TheClass As Object)
        Dim Cmd As String
        Dim iField As Integer
        Dim arrVals As String
        Dim Ind As Integer
        Dim sTab As String = TableName
        Dim aKey As String = PrimaryKey
        Dim ComDB As New System.Data.SQLite.SQLiteCommand()

        If TheClass.ID = -1 Then
            ' With a current maximum of 41 the new ID is 42. On an empty table the maximum reads
            ' as 0, giving 1, and when TableMaxValue's query fails it returns 1, giving 2.
            TheClass.ID = TableMaxValue(sTab, aKey) + 1
            TheClass.IsNew = True
        End If

        TheClass.FieldsToUpdate = MvRemoveBlanks(TheClass.FieldsToUpdate, ",")
        If TheClass.FieldsToUpdate = "*" Then
            TheClass.FieldsToUpdate = Table_FieldNames(sTab, False, ",")
        End If

        arrVals = MvPrefixBy(TheClass.FieldsToUpdate, "@", ",")
        If TheClass.IsNew = True Then
            Cmd = BuildInsertCommand(sTab, TheClass.FieldsToUpdate, ",")
        Else
            Cmd = BuildUpdateCommand(sTab, TheClass.FieldsToUpdate, aKey, ",")
        End If

        ComDB = OpenCommand(Cmd)

        Dim arrFields() As String = Split(TheClass.FieldsToUpdate, ",")
        Dim ub As Integer = UBound(arrFields)
        Dim sField As String

        With ComDB
            .Parameters.Clear()
            For iField = 0 To ub
                sField = arrFields(iField).ToString

                ' A date field is passed as a Date when PropertyGet's value passes IsDate and as
                ' DBNull otherwise, so an empty or invalid date is stored as NULL rather than as
                ' text.
                Ind = MvSearch(TheClass.DateFields, sField, ",")
                If Ind > 0 Then ' This is a date field
                    If Len(sField) = 0 Then
                        .Parameters.AddWithValue("@" & sField, DBNull.Value)
                    Else
                        .Parameters.AddWithValue("@" & sField, If(IsDate(PropertyGet(TheClass, sField)), CDate(PropertyGet(TheClass, sField)), DBNull.Value))
                    End If
                Else
                    .Parameters.AddWithValue("@" & sField, PropertyGet(TheClass, sField))
                End If
            Next iField
            .ExecuteNonQuery()
        End With
        SQLite.Connection.Close()
        ComDB.Dispose()
    End Sub
    ''' <summary>
    ''' Settings are stored per machine, with the key prefixed by My.Computer.Name and "-". Only
    ''' ParameterValue is requested, so the delimiter passed never appears in the result. When no
    ''' row matches, RecordReadToMv returns Nothing.
    ''' </summary>
    Public Shared Function ReadSetting(ByVal sKey As String) As String
        ReadSetting = RecordReadToMv("Parameters", "Parameter", My.Computer.Name & "-" & sKey, "ParameterValue", FM, "text")
    End Function
    ''' <summary>
    ''' This is an instance member, unlike the rest of the class. The ODBC dBase driver is pointed
    ''' at the folder in sPathName, and the SELECT names the file as sPathName &amp; sFileName, so
    ''' the folder text must end with a path separator. All rows are loaded into a new DataTable
    ''' before the ODBC connection is closed.
    ''' </summary>
    Public Function ImportDBF(ByVal sPathName As String, ByVal sFileName As String) As DataTable
        Dim conn As Odbc.OdbcConnection = New OdbcConnection
        conn.ConnectionString =
            "Driver={Microsoft dBase Driver (*.dbf)};SourceType=DBF;SourceDB=" & sPathName & ";Exclusive=No; NULL=NO;DELETED=NO;BACKGROUNDFETCH=NO;"
        conn.Open()
        Dim cmd As OdbcCommand = conn.CreateCommand()
        cmd.CommandText = "SELECT * FROM '" & sPathName & sFileName & "';"
        Dim Dt As DataTable = New DataTable
        Dt.Load(cmd.ExecuteReader)
        conn.Close()
        Return Dt
    End Function
    ''' <summary>
    ''' Inserts or updates one setting under MachineName-key, creating the Parameters table on first
    ''' use. RecordExists decides between INSERT and UPDATE, and both statements bind the same two
    ''' named parameters.
    ''' </summary>
    Public Shared Sub SaveSetting(ByVal sKey As String, Optional ByVal sValue As String = "")

        Dim sSql As String
        Dim bExists As Boolean
        Dim ComDB As New System.Data.SQLite.SQLiteCommand()

        If Table_Exists("Parameters") = False Then
            RunQuery("CREATE TABLE Parameters (Parameter nvarchar(255) PRIMARY KEY, ParameterValue nvarchar (255))")
        End If
        sKey = My.Computer.Name & "-" & sKey
        bExists = RecordExists("Parameters", "Parameter", sKey, "text")
        If bExists = False Then
            sSql = "INSERT INTO Parameters (Parameter,ParameterValue) VALUES (@Parameter,@ParameterValue)"
        Else
            sSql = "UPDATE Parameters SET ParameterValue = @ParameterValue WHERE Parameter = @Parameter"
        End If
        ComDB = OpenCommand(sSql)
        With ComDB
            .Parameters.Clear()
            .Parameters.AddWithValue("@Parameter", sKey)
            .Parameters.AddWithValue("@ParameterValue", sValue)
            .ExecuteNonQuery()
        End With
        SQLite.Connection.Close()
        ComDB.Dispose()
    End Sub
    ''' <summary>
    ''' The rename runs through RunQuery, which discards errors, so success is judged afterwards:
    ''' the result is True only if a table named strNewName is then listed in sqlite_master.
    ''' </summary>
    Public Shared Function Table_Rename(ByVal strOldName As String, ByVal strNewName As String) As Boolean
        RunQuery("sp_rename '" & strOldName & "', '" & strNewName & "';")
        Table_Rename = Table_Exists(strNewName)
    End Function
    Public Shared Sub Table_Delete(ByVal tblName As String)
        RunQuery("DROP TABLE [" & tblName & "]")
    End Sub
    ''' <summary>
    ''' The table names come back joined by ";", and MvSearch looks for tblName among them; a
    ''' positive position counts as found.
    ''' </summary>
    Public Shared Function Table_Exists(ByVal tblName As String) As Boolean

        Dim tbList As String = Table_Names()
        Dim iFind As Integer = MvSearch(tbList, tblName, ";")
        Table_Exists = IIf(iFind > 0, True, False)
    End Function
    ''' <summary>
    ''' Reads table names from sqlite_master with type 'table', so views and indexes are excluded,
    ''' and joins them with ";".
    ''' </summary>
    Public Shared Function Table_Names() As String
        Dim sSQL As String = "SELECT name AS Table_Name FROM sqlite_master WHERE type = 'table'"
        Dim oList As List(Of String) = TableDistinctList(sSQL, "Table_Name")
        Table_Names = ListToString(oList, ";")
    End Function
    ''' <summary>
    ''' Expects a schema table like the one a data reader returns, with IsKey and ColumnName
    ''' columns. If IsKey is absent, no key is found and the array is empty. Keys are returned in
    ''' row order.
    ''' </summary>
    Public Shared Function DataTable_GetPrimaryKeys(ByVal schema As DataTable) As String()

        Dim keys As List(Of String) = New List(Of String)()

        For Each col As DataRow In schema.Rows
            If schema.Columns.Contains("IsKey") AndAlso CType(col.Item("IsKey"), Boolean) = True Then
                keys.Add(col.Item("ColumnName").ToString())
            End If
        Next

        Return keys.ToArray()

    End Function

    ''' <summary>
    ''' Turns an in-memory DataTable into CREATE TABLE text, one line per column, with NULL or NOT
    ''' NULL from AllowDBNull and the type from SQLGetType(DataColumn). For table "T" with a
    ''' non-null Int32 "Id" and a String "Name" without MaxLength, the columns read "[Id] INT NOT
    ''' NULL,\n[Name] NVARCHAR(255) NULL,\n", trimmed to end in "NULL\n". With Id as primary key, ",
    ''' CONSTRAINT [PK_T] PRIMARY KEY ([Id]))" closes both the key list and the column list; without
    ''' a key a single ")" is appended.
    ''' </summary>
    Public Shared Function DataTable_CreateCommand(ByVal dtTable As DataTable) As String

        Dim tableName As String = dtTable.TableName
        Dim sql As String = String.Format("CREATE TABLE [{0}] (" & vbLf, tableName)
        Dim dc As DataColumn

        For Each dc In dtTable.Columns
            sql += "[" & dc.ColumnName & "] " & SQLGetType(dc) & IIf(dc.AllowDBNull, " NULL", " NOT NULL") & "," & vbLf
        Next
        ' TrimEnd removes every trailing comma and line feed, so the last column loses its
        ' separator before the constraint or the closing parenthesis is added.
        sql = sql.TrimEnd(",", vbLf) + vbLf

        If dtTable.PrimaryKey.Length > 0 Then
            sql += String.Format(", CONSTRAINT [PK_{0}] PRIMARY KEY (", tableName)
            For Each dc In dtTable.PrimaryKey
                sql += "[" + dc.ColumnName + "],"
            Next
            sql = sql.TrimEnd(",") + "))" & vbLf
        End If

        If dtTable.PrimaryKey.Length = 0 AndAlso Not sql.EndsWith(")") Then
            sql += ")"
        End If

        Return sql

    End Function


    ''' <summary>
    ''' Returns the string representation of a specific type.
    ''' </summary>
    ''' <param name="type">Type (e.g. SqlDbType.VarChar)</param>
    ''' <param name="columnSize">Column Size, -1 for unlimited.</param>
    ''' <param name="numericPrecision">Numeric Precision.</param>
    ''' <param name="numericScale">Numeric Scale.</param>
    ''' <returns>String representation of the type.</returns>
    Public Shared Function SQLGetType(ByVal type As Object, ByVal columnSize As Integer, ByVal numericPrecision As Integer, ByVal numericScale As Integer) As String

        ' Maps a .NET type name to an SQL type. For strings, a columnSize of -1 gives
        ' NVARCHAR(255), a size over 8000 gives NVARCHAR(MAX), and any other size is used as
        ' given, so 50 gives NVARCHAR(50). For decimals, any positive scale gives REAL; otherwise
        ' a precision over 10 gives BIGINT (18 → BIGINT) and 10 or less gives INT. Unlisted types,
        ' such as System.Char or byte arrays, throw.
        Select Case type.ToString()
            Case "System.String"
                Return String.Format("NVARCHAR({0})", If((columnSize = -1), "255", If((columnSize > 8000), "MAX", columnSize.ToString())))
            Case "System.Decimal"
                If numericScale > 0 Then
                    Return "REAL"
                ElseIf numericPrecision > 10 Then
                    Return "BIGINT"
                Else
                    Return "INT"
                End If
            Case "System.Double", "System.Single"
                Return "REAL"
            Case "System.Int64"
                Return "BIGINT"
            Case "System.Int16", "System.Int32"
                Return "INT"
            Case "System.DateTime"
                Return "DATETIME"
            Case "System.Boolean"
                Return "BIT"
            Case "System.Byte"
                Return "TINYINT"
            Case "System.Guid"
                Return "UNIQUEIDENTIFIER"
            Case Else
                Throw New Exception(type.ToString() + " not implemented.")
        End Select

    End Function
    ''' <summary>
    ''' Case-insensitive lookup from a type name to a Type, used by DataTable_Create for the names
    ''' in its FldTypes list. "decimal", "money" and "currency" all map to Double, and "binary" and
    ''' "image" map to System.Drawing.Image. Any other name returns Nothing, for example the
    ''' ColumnTypeEnum members NVARCHAR and REAL.
    ''' </summary>
    Public Shared Function DataType_To_ColumnType(ByVal type As String) As Object

        Select Case type.ToLower()
            Case "char" : Return GetType(Char)
            Case "string" : Return GetType(String)
            Case "decimal" : Return GetType(Double)
            Case "double" : Return GetType(Double)
            Case "money" : Return GetType(Double)
            Case "currency" : Return GetType(Double)
            Case "single" : Return GetType(Single)
            Case "int16" : Return GetType(Short)
            Case "int64" : Return GetType(Long)
            Case "long" : Return GetType(Long)
            Case "int32" : Return GetType(Integer)
            Case "integer" : Return GetType(Integer)
            Case "datetime" : Return GetType(DateTime)
            Case "date" : Return GetType(DateTime)
            Case "time" : Return GetType(DateTime)
            Case "boolean" : Return GetType(Boolean)
            Case "byte" : Return GetType(Byte)
            Case "guid" : Return GetType(System.Guid)
            Case "binary" : Return GetType(System.Drawing.Image)
            Case "image" : Return GetType(System.Drawing.Image)
            Case Else : Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Returns the string representation of a specific type.
    ''' </summary>
    ''' <param name="schemaRow">DataRow with schema information.</param>
    ''' <returns>String representation of the type.</returns>
    Public Shared Function SQLGetType(ByVal schemaRow As DataRow) As String

        ' Reads the four schema columns by name and parses three of them as integers. A DBNull
        ' converts to an empty string, which Integer.Parse rejects with a FormatException, so the
        ' schema row must carry numbers in ColumnSize, NumericPrecision and NumericScale.
        Return SQLGetType(schemaRow("DataType"), Integer.Parse(schemaRow("ColumnSize").ToString()), Integer.Parse(schemaRow("NumericPrecision").ToString()), Integer.Parse(schemaRow("NumericScale").ToString()))

    End Function

    ''' <summary>
    ''' Returns the string representation of a specific type.
    ''' </summary>
    ''' <param name="column">DataColumn to describe.</param>
    ''' <returns>String representation of the type.</returns>
    Public Shared Function SQLGetType(ByVal column As DataColumn) As String

        ' Precision 10 and scale 2 are fixed here, so every Decimal column maps to REAL. MaxLength
        ' is -1 when it was never set, which maps such a string column to NVARCHAR(255).
        Return SQLGetType(column.DataType, column.MaxLength, 10, 2)

    End Function

    ''' <summary>
    ''' Builds an in-memory DataTable from parallel comma lists of names, types and sizes. When
    ''' bOnDatabase is set, it also creates the table in the database through
    ''' DataTable_CreateCommand. bReplace drops the table first; otherwise an existing table makes
    ''' the function return Nothing without touching it. Columns named in FldIndexes are marked
    ''' Unique, the AutoIncrement column becomes a non-null auto-increment column, and the PrimKey
    ''' column becomes the single-column primary key.
    ''' </summary>
    Public Shared Function DataTable_Create(ByVal tblName As String, ByVal FldNames As String, ByVal FldTypes As String, ByVal FldSizes As String,
                               ByVal FldIndexes As String, ByVal PrimKey As String, Optional ByVal AutoIncrement As String = "",
                                  Optional ByVal bOnDatabase As Boolean = False, Optional ByVal bReplace As Boolean = False) As DataTable

        If bReplace Then Table_Delete(tblName)
        If Table_Exists(tblName) Then Return Nothing
        Dim dc As DataColumn
        Dim arrFld(-1) As String
        Dim arrType(-1) As String
        Dim arrSize(-1) As String

        Dim dt As DataTable
        Dim ix As Integer
        Dim iField As String
        Dim iSize As String
        Dim Ub As Integer
        Dim sType As String ' Text data type
        Dim Ind As Integer
        Dim idxColumn(0) As DataColumn
        ' The bound that StrParse returns for the names is passed when parsing the types and
        ' sizes, and the loop below reads indexes 1 through that bound.
        Ub = StrParse(arrFld, FldNames, ",", -1)
        StrParse(arrType, FldTypes, ",", Ub)
        StrParse(arrSize, FldSizes, ",", Ub)
        dt = New DataTable(tblName)

        For ix = 1 To Ub
            iField = arrFld(ix).Trim
            sType = arrType(ix)
            If Len(sType) = 0 Then sType = "String"
            ' iSize holds text. Val gives a number, which is stored back as a string, so a blank
            ' or non-numeric size becomes "0" and is then replaced by 255, while "50" stays "50".
            ' Only String columns use the size, as MaxLength.
            iSize = Val(arrSize(ix))
            If iSize = "0" Then iSize = 255
            Ind = MvSearch(FldIndexes, iField, ",")
            dc = New DataColumn()
            dc.DataType = DataType_To_ColumnType(sType)
            dc.ColumnName = iField
            dc.Caption = iField
            dc.AllowDBNull = True
            If Ind > 0 Then
                dc.Unique = True
            Else
                dc.Unique = False
            End If

            If sType.ToLower = "string" Then dc.MaxLength = Val(iSize)
            If AutoIncrement.ToLower = iField.ToLower Then
                dc.AutoIncrement = True
                dc.AllowDBNull = False
            End If
            dt.Columns.Add(dc)
            ' The names are compared case-insensitively. The key is set after the column has been
            ' added to dt, because a DataTable's PrimaryKey may only reference that table's own
            ' columns.
            If PrimKey.ToLower = iField.ToLower Then
                dc.AllowDBNull = False
                idxColumn(0) = dc
                dt.PrimaryKey = idxColumn
            End If
        Next
        dt.AcceptChanges()

        If bOnDatabase Then
            Dim cmd = DataTable_CreateCommand(dt)
            RunQuery(cmd)
        End If
        Return dt
    End Function
    ''' <summary>
    ''' Builds CREATE TABLE text from a reader-style schema table, skipping rows flagged IsHidden
    ''' and adding NOT NULL where AllowDBNull is False. primaryKeys holds row indexes into schema;
    ''' if it is Nothing or empty, the IsKey flags are used instead. With keys at rows 0 and 2 named
    ''' Id and Line, the constraint reads ", CONSTRAINT PK_T PRIMARY KEY CLUSTERED (Id, Line)"
    ''' followed by a line feed, and ")" then closes the statement. With no keys, only ")" is added.
    ''' </summary>
    Public Shared Function GetCreateSQL(ByVal tableName As String, ByVal schema As DataTable, ByVal primaryKeys As Integer()) As String

        Dim bHasKeys As Boolean
        Dim sql As String = String.Format("CREATE TABLE [{0}] (" & vbLf, tableName)

        For Each col As DataRow In schema.Rows

            ' skip hidden columns(The ID was read as a not null field)
            If schema.Columns.Contains("IsHidden") AndAlso CType(col.Item("IsHidden"), Boolean) = True Then
                Continue For
            End If

            sql &= vbTab & "[" & col.Item("ColumnName").ToString() & "] " + SQLGetType(col)

            If schema.Columns.Contains("AllowDBNull") AndAlso CType(col.Item("AllowDBNull"), Boolean) = False Then
                sql &= " NOT NULL"
            End If

            sql &= "," & vbLf

        Next

        sql = sql.TrimEnd(",", vbLf) & vbLf
        Dim sCon As String = ", CONSTRAINT PK_" & tableName & " PRIMARY KEY CLUSTERED ("
        bHasKeys = False
        If Not (primaryKeys Is Nothing) AndAlso primaryKeys.Length > 0 Then
            For Each key As Integer In primaryKeys
                sCon &= schema.Rows(key).Item("ColumnName").ToString() + ", "
            Next
            bHasKeys = True
        Else
            Dim pk = String.Join(", ", DataTable_GetPrimaryKeys(schema))
            sCon &= pk
            bHasKeys = (pk.Length > 0)
        End If

        ' The key loop leaves a trailing ", ", which this TrimEnd removes before the parenthesis
        ' is added.
        sCon = sCon.TrimEnd(",", " ", vbLf) + ")" + vbLf
        If bHasKeys Then sql &= sCon

        sql += ")"

        Return sql
    End Function
    ''' <summary>
    ''' Returns an SQL expression, not a value: CastField("INV", "Num") gives "'INV-'+ Cast(Num as
    ''' varchar)", so the prefix must not contain a quote.
    ''' </summary>
    Public Shared Function CastField(ByVal Prefix As String, ByVal FldName As String) As String
        CastField = "'" & Prefix & "-'+ Cast(" & FldName & " as varchar)"
    End Function
    ''' <summary>
    ''' Reads one column of the first table as String through Field(Of String), which throws
    ''' InvalidCastException for a non-string column. With bFixNames, each value is run through
    ''' Iconv with the default format before the values are joined with Delim. PivotTable relies on
    ''' this so that its column names match the cleaned pivot values.
    ''' </summary>
    Public Shared Function DataSetColumnValues(ByRef SourceDS As DataSet, ByVal ColumnName As String, ByVal Delim As String, Optional ByVal bFixNames As Boolean = False) As String
    Dim result = From row In SourceDS.Tables(0) _
                Select row.Field(Of String)(ColumnName)
    Dim arrValues() As String = result.ToArray()
    Dim Ub As Integer
    Dim ix As Integer
    Dim Fld As String
    If bFixNames Then
      Ub = UBound(arrValues)
      For ix = 0 To Ub
        Fld = arrValues(ix)
        Fld = Iconv(Fld)
        arrValues(ix) = Fld
      Next
    End If
    Return Join(arrValues, Delim)
  End Function

    ''' <summary>
    ''' Cleans text according to a one-letter format, compared in upper case. "" strips the listed
    ''' punctuation, so "A/B (c.d)" becomes "AB cd". "Q" removes single quotes, "F" turns "/", "\"
    ''' and "|" into "%", "C" removes commas, and "M" removes commas and periods. "S" keeps only
    ''' spaces and the letters a–z and A–Z, so "a1 B!" becomes "a B". "T" removes dots, brackets,
    ''' double quotes, backticks, single quotes, commas and "@". Any other format returns the text
    ''' unchanged.
    ''' </summary>
    Public Shared Function Iconv(ByVal sValue As String, Optional ByVal sFormat As String = "") As String
        Dim I As Integer, sChar As String
        Dim nLen As Integer
        Dim sNext As String = sValue
        Select Case sFormat.ToUpper
            Case ""
                sNext = Replace(sNext, ",", "")
                sNext = Replace(sNext, "/", "")
                sNext = Replace(sNext, ".", "")
                sNext = Replace(sNext, "(", "")
                sNext = Replace(sNext, ")", "")
                sNext = Replace(sNext, "~", "")
                sNext = Replace(sNext, ".", "")
                sNext = Replace(sNext, "@", "")
                sNext = Replace(sNext, "#", "")
                sNext = Replace(sNext, "$", "")
                sNext = Replace(sNext, "%", "")
                sNext = Replace(sNext, "^", "")
                sNext = Replace(sNext, "&", "")
                sNext = Replace(sNext, "*", "")
                sNext = Replace(sNext, "_", "")
                sNext = Replace(sNext, "-", "")
                sNext = Replace(sNext, "=", "")
                sNext = Replace(sNext, "|", "")
                sNext = Replace(sNext, "\", "")
                sNext = Replace(sNext, ":", "")
                sNext = Replace(sNext, ";", "")
                sNext = Replace(sNext, "<", "")
                sNext = Replace(sNext, ">", "")
                sNext = Replace(sNext, "?", "")
                sNext = Replace(sNext, "/", "")
                sNext = Replace(sNext, "'", "")
                sNext = Replace(sNext, "`", "")
                sNext = Replace(sNext, "+", "")
                sNext = Replace(sNext, "{", "")
                sNext = Replace(sNext, "}", "")
                sNext = Replace(sNext, "[", "")
                sNext = Replace(sNext, "]", "")
                sNext = Replace(sNext, """", "")

            Case "Q"
                sNext = Replace(sNext, "''", "")
                sNext = Replace(sNext, "'", "")

            Case "F"
                sNext = Replace(sNext, "/", "%")
                sNext = Replace(sNext, "\", "%")
                sNext = Replace(sNext, "|", "%")

            Case "C"
                sNext = Replace(sNext, ",", "")

            Case "M"
                sNext = Replace(sNext, ",", "")
                sNext = Replace(sNext, ".", "")

            Case "S"
                nLen = Len(sNext)
                If nLen = 0 Then Return sValue
                Dim sOk As String = ""
                For I = 1 To nLen
                    sChar = Mid(sNext, I, 1)
                    If sChar = " " Then sOk = sOk & sChar
                    If sChar >= "a" AndAlso sChar <= "z" Then sOk = sOk & sChar
                    If sChar >= "A" AndAlso sChar <= "Z" Then sOk = sOk & sChar
                Next I
                sNext = sOk

            Case "T"
                sNext = Replace(sNext, ".", "")
                sNext = Replace(sNext, "[", "")
                sNext = Replace(sNext, "]", "")
                sNext = Replace(sNext, ".", "")
                sNext = Replace(sNext, """", "")
                sNext = Replace(sNext, "`", "")
                sNext = Replace(sNext, "'", "")
                sNext = Replace(sNext, ",", "")
                sNext = Replace(sNext, "@", "")

        End Select
        Return sNext
    End Function
  ''' <summary>
  ''' Reads the same column as the delimited overload but returns the values as a list, with no
  ''' Iconv step.
  ''' </summary>
  Public Shared Function DataSetColumnValues(ByRef SourceDS As DataSet, ByVal ColumnName As String) As List(Of String)
    Dim result = From row In SourceDS.Tables(0) _
                Select row.Field(Of String)(ColumnName)
    Dim arrValues() As String = result.ToArray()
    Return arrValues.ToList()
  End Function
    ''' <summary>
    ''' Uses only the first table. The names are joined with a trailing comma, and the result is
    ''' then passed to RemDelim with ",".
    ''' </summary>
    Public Shared Function DataSetColumnNames(ByRef SourceDS As DataSet) As String

        Dim cName As DataColumn
        DataSetColumnNames = ""
        For Each cName In SourceDS.Tables(0).Columns
            DataSetColumnNames = DataSetColumnNames & cName.ColumnName & ","
        Next
        DataSetColumnNames = RemDelim(DataSetColumnNames, ",")
    End Function
    Public Shared Function DataTableColumnNames(ByRef SourceDS As DataTable) As String

        Dim cName As DataColumn
        DataTableColumnNames = ""
        For Each cName In SourceDS.Columns
            DataTableColumnNames = DataTableColumnNames & cName.ColumnName & ","
        Next
        DataTableColumnNames = RemDelim(DataTableColumnNames, ",")
    End Function
    ''' <summary>
    ''' ColumnValue is inserted into the filter expression as it is, so string values must already
    ''' be quoted, as PivotTable does with doubled quotes. Matches come back sorted ascending on the
    ''' same column, and deleted rows are excluded.
    ''' </summary>
    Public Shared Function DataTableSearch(ByRef SourceDT As DataTable, ByVal ColumnToSearch As String, ByVal ColumnValue As String) As DataRow()
        Dim Rows() As DataRow = SourceDT.Select(ColumnToSearch & " = " & ColumnValue, (ColumnToSearch & " ASC"), DataViewRowState.CurrentRows)
        Return Rows
    End Function

    ''' <summary>
    ''' Runs one UPDATE per comma-separated field, each through RunQuery, so the fields change one
    ''' statement at a time and a failing field leaves the others done.
    ''' </summary>
    Public Shared Sub Table_UpCaseFields(ByVal tblName As String, ByVal fldNames As String)
        Dim ix As Integer
        Dim Fld As String
        Dim Ub As Integer
        Dim vFlds() As String
        vFlds = Split(fldNames, ",")
        Ub = UBound(vFlds)
        For ix = 0 To Ub
            Fld = vFlds(ix)
            RunQuery("update [" & tblName & "] set [" & Fld & "] = UPPER(" & Fld & ");")
        Next
    End Sub

    ''' <summary>
    ''' Rows of the result are keyed by the KeyFields values joined with FM and stored in the string
    ''' primary-key column ID. The columns are ID, the key fields, one Double column per distinct
    ''' pivot value, the SumField and the PivotColumn, with duplicates removed. Each source row adds
    ''' its SumField value both to the column named by its Iconv-cleaned pivot value and to the
    ''' SumField total. With KeyFields "Region", PivotColumn "Month", SumField "Amount" and rows
    ''' East/Jan/10, East/Feb/5 and East/Jan/3, the result is one row with Jan 13, Feb 5, Amount 18
    ''' and Month "Jan".
    ''' </summary>
    Public Shared Function PivotTable(ByVal usrName As String, ByRef SourceDS As DataSet, ByVal KeyFields As String,
                                      ByVal PivotColumn As String, ByVal SumField As String,
                                      ByRef PivotColumnNames As String) As DataSet


        ' Pivots the first table of SourceDS on a given field.
        '
        ' <SourceDS> The data set whose first table is summarized.
        ' <KeyFields> Comma separated list of fields that are not pivoted,
        '   i.e. "Field1,Field2,Field3". The rows are grouped on these fields.
        ' <PivotColumn> The field whose values become the new columns.
        ' <SumField> The field that is summed into the pivoted columns and
        '   into its own total column.
        ' <PivotColumnNames> Returns the names of the pivoted columns.
        '
        Dim ArrayOfKeyFields() As String    ' This array will contain the key-fields split out to each element
        Dim nNextKeyField As Integer            ' This is used as a counter
        Dim sNextKeyField As String         ' This is used as a temp-varible for the current key-field we are working on
        Dim nUbKeyFieldArrayBounds As Integer ' This is used to hold the UBound() value for arrayofkeyfields.
        Dim PivotRecord As DataRow
        Dim CurrentRecord As DataRow
        Dim KeyFieldValues As String            ' This is a temp value that is used to hold the record key
        Dim SearchResult() As DataRow           ' This is what the searched rows will be put into via Datatable.Select()
        Dim SumFieldData As String          ' This is used to hold the Current Record.Sumfield value
        Dim PivotFieldData As String            ' This is used to hold the Current Record.PivotField data
        Dim I As Integer                                ' This is used as a counter
        Dim tblPivot As New DataTable(usrName & "PivotTable")
        Dim FoundValue As Boolean
        Dim sPivotFieldsNames As String
        Dim PivotDS As DataSet
        Dim FldBounds As Integer
        Dim X As String
        Dim ColumnIndex As Integer
        Dim KEY_COLUMNS(0) As DataColumn
        PivotDS = New DataSet

        PivotColumn = PivotColumn.Trim
        SumField = SumField.Trim

        ArrayOfKeyFields = Split(KeyFields, ",")
        nUbKeyFieldArrayBounds = UBound(ArrayOfKeyFields)

        ' The pivot values are cleaned with Iconv before duplicates are removed, so values such as
        ' "A-1" and "A1" fall into one column.
        sPivotFieldsNames = DataSetColumnValues(SourceDS, PivotColumn, ",", True)
        sPivotFieldsNames = MvRemoveDuplicates(sPivotFieldsNames, ",")
        PivotColumnNames = sPivotFieldsNames


        sNextKeyField = "ID," & KeyFields & "," & sPivotFieldsNames & "," & SumField & "," & PivotColumn
        sNextKeyField = MvRemoveDuplicates(sNextKeyField, ",")

        Dim iFldArray() As String = Split(sNextKeyField, ",")
        FldBounds = UBound(iFldArray)

        ' The type is chosen per column name. ID is the unique string key; SumField and any name
        ' found among the pivot values are Double; every other column is a String of length 255. A
        ' key field whose name equals a pivot value therefore becomes Double as well.
        For I = 0 To FldBounds
            sNextKeyField = iFldArray(I).Trim
            ColumnIndex = MvSearch(PivotColumnNames, sNextKeyField, ",")
            Select Case sNextKeyField.ToLower
                Case "id"
                    Dim dc As DataColumn = New DataColumn
                    dc.ColumnName = "ID"
                    dc.AllowDBNull = False
                    dc.Unique = True
                    dc.Caption = "ID"
                    dc.DataType = GetType(String)
                    dc.MaxLength = 255
                    tblPivot.Columns.Add(dc)
                    KEY_COLUMNS(0) = dc
                    tblPivot.PrimaryKey = KEY_COLUMNS
                Case SumField.ToLower
                    Dim dc As DataColumn = New DataColumn
                    dc.ColumnName = sNextKeyField
                    dc.DataType = GetType(Double)
                    dc.AllowDBNull = True
                    dc.Unique = False
                    dc.Caption = sNextKeyField
                    tblPivot.Columns.Add(dc)
                Case Else
                    Dim dc As DataColumn = New DataColumn
                    dc.ColumnName = sNextKeyField
                    dc.AllowDBNull = True
                    dc.Unique = False
                    dc.Caption = sNextKeyField
                    If ColumnIndex > 0 Then
                        dc.DataType = GetType(Double)
                    Else
                        dc.DataType = GetType(String)
                        dc.MaxLength = 255
                    End If
                    tblPivot.Columns.Add(dc)

            End Select
        Next

        sNextKeyField = KeyFields & "," & PivotColumn & "," & SumField
        sNextKeyField = MvRemoveDuplicates(sNextKeyField, ",")

        iFldArray = Split(sNextKeyField, ",")
        FldBounds = UBound(iFldArray)


        For Each CurrentRecord In SourceDS.Tables(0).Rows
            SumFieldData = CurrentRecord(SumField).ToString
            PivotFieldData = CurrentRecord(PivotColumn).ToString
            PivotFieldData = Iconv(PivotFieldData)
            KeyFieldValues = ""
            For nNextKeyField = 0 To nUbKeyFieldArrayBounds
                sNextKeyField = ArrayOfKeyFields(nNextKeyField).Trim
                If (nNextKeyField = nUbKeyFieldArrayBounds) Then
                    KeyFieldValues = KeyFieldValues & CurrentRecord(sNextKeyField).ToString
                Else
                    KeyFieldValues = KeyFieldValues & CurrentRecord(sNextKeyField).ToString & FM
                End If
            Next nNextKeyField
            ' Finds the existing pivot row for this key through DataTable.Select. Quotes are
            ' doubled because the key is placed inside a quoted filter literal.
            SearchResult = DataTableSearch(tblPivot, "ID", "'" & Replace(KeyFieldValues, "'", "''") & "'")
            If SearchResult.Length <= 0 Then
                PivotRecord = tblPivot.NewRow
                FoundValue = False
            Else
                PivotRecord = SearchResult(0)
                FoundValue = True
            End If
            PivotRecord("ID") = KeyFieldValues
            ' A new row's cells start as DBNull, whose text is empty and whose Val is 0, so the
            ' first value is simply added to zero.
            PivotRecord(PivotFieldData) = Val(PivotRecord(PivotFieldData).ToString) + Val(SumFieldData)
            PivotRecord(SumField) = Val(PivotRecord(SumField).ToString) + Val(SumFieldData)
            ' Copies the plain fields from the current source row. ID, the SumField and the column
            ' of this row's pivot value are skipped so their sums are not overwritten. Later rows
            ' with the same key overwrite these copies, so PivotColumn ends up holding the last
            ' source row's value.
            For I = 0 To FldBounds
                sNextKeyField = iFldArray(I)
                Select Case sNextKeyField.ToLower
                    Case "id"
                        ' DO NOTHING, JUST BAIL OUT OF LOOP
                        Continue For
                    Case SumField.ToLower
                        ' DO NOTHING, JUST BAIL OUT OF LOOP
                        Continue For
                    Case PivotFieldData.ToLower
                        Continue For
                    Case Else
                        X = CurrentRecord(sNextKeyField).ToString
                        PivotRecord(sNextKeyField) = X
                End Select
            Next I
            ' A new row is added only after all its cells are set. A row found by the search is
            ' already in tblPivot and was changed in place.
            If Not FoundValue Then tblPivot.Rows.Add(PivotRecord)
        Next

        PivotDS.Tables.Add(tblPivot)
        PivotDS.Tables(0).AcceptChanges()
        Return PivotDS
    End Function
    ''' <summary>
    ''' Wraps a date for the current DatabaseEngine: "#...#" for JET and for any unlisted value,
    ''' quotes with year-month-day order for MySQL and SQLite, and a short date without delimiters
    ''' for SQLDB. DatabaseEngine starts as SQLDB and becomes SQLLite once MasterConnection or
    ''' OpenConnection has run.
    ''' </summary>
    Public Shared Function MyDateFormat(ByVal strDate As String) As String
        Select Case DatabaseEngine
            Case DbEngineEnum.JETDB
                MyDateFormat = "#" & Format(strDate, "mm/dd/yyyy") & "#"
            Case DbEngineEnum.SQLDB
                MyDateFormat = FormatDateTime(strDate, DateFormat.ShortDate)
            Case DbEngineEnum.MYSQLDB
                MyDateFormat = "'" & Format(strDate, "yyyy-mm-dd") & "'"
            Case DbEngineEnum.SQLLite
                MyDateFormat = "'" & Format(strDate, "yyyy-mm-dd") & "'"
            Case Else
                MyDateFormat = "#" & Format(strDate, "mm/dd/yyyy") & "#"
        End Select

    End Function

    ''' <summary>
    ''' Returns an expression in SQL Server syntax. Style 120 gives yyyy-mm-dd text; the hyphens are
    ''' removed and the first six characters are kept, which are the year and month digits.
    ''' </summary>
    Public Shared Function FieldToYYYYMM(ByVal strFieldName As String) As String
        FieldToYYYYMM = "Left(Replace(Convert(varchar, " & strFieldName & ", 120),'-',''),6)"
    End Function

    ''' <summary>
    ''' Style 106 gives "dd mon yyyy" text. The last eight characters hold the month and year, and
    ''' the space between them becomes "-".
    ''' </summary>
    Public Shared Function FieldToMMMYYYY(ByVal strFieldName As String) As String
        FieldToMMMYYYY = "Replace(Right(convert(varchar, " & strFieldName & ", 106),8),' ','-')"
    End Function

    ''' <summary>
    ''' Each row of the first table contributes one entry, even an empty one, and the entries are
    ''' joined with Delim. OutputFormat is applied with Format whenever it is not empty.
    ''' </summary>
    Public Shared Function DataSetField(ByRef DS As DataSet, ByVal sField As String, Optional ByVal Delim As String = ";", Optional ByVal OutputFormat As String = "{0}") As String
        Dim sData As String
        Dim oList As List(Of String) = New List(Of String)
        For Each row As DataRow In DS.Tables(0).Rows
            sData = row(sField).ToString
            If Len(OutputFormat) > 0 Then
                sData = Format(sData, OutputFormat)
            End If
            oList.Add(sData)
        Next
        DataSetField = String.Join(Delim, oList)
    End Function

    ''' <summary>
    ''' Reads a DataSet saved by XML_SaveDataSet; with XmlReadMode.Auto, a schema written into the
    ''' file is used when present. DTD processing is prohibited and no resolver is set, so a file
    ''' that declares a DTD makes reading throw an XmlException.
    ''' </summary>
    Public Shared Function XML_OpenSavedDataSet(ByVal dsXMLPath As String) As DataSet
        Dim ds As New DataSet
        Dim settings As New System.Xml.XmlReaderSettings()
        settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(dsXMLPath, settings)
            ds.ReadXml(reader, XmlReadMode.Auto)
        End Using
        XML_OpenSavedDataSet = ds
    End Function

    ''' <summary>
    ''' Stores the credentials in the shared UserName and PassWord, then checks that the database
    ''' opens by opening and closing a new shared Connection. The connection string is built from
    ''' Database and the file options only, so the stored credentials take no part, and a failed
    ''' Open throws rather than returning False.
    ''' </summary>
    Public Shared Function UserCanLogin(ByVal usrName As String, ByVal usrPwd As String) As Boolean
        UserName = usrName
        PassWord = usrPwd
        Connection = New SQLiteConnection(ConnectionString)
        Connection.Open()
        Connection.Close()
        UserCanLogin = True
    End Function

    ''' <summary>
    ''' Uses the caller's connection and leaves it open. The maximum is read through Val into an
    ''' Integer: an empty table gives a NULL maximum whose text is empty, so the result is 0, and a
    ''' failed query returns 1. sWhere is appended as raw SQL.
    ''' </summary>
    Public Shared Function TableMaxValue(ByVal oCN As SQLiteConnection, ByVal TableName As String, ByVal fldName As String, Optional ByVal sWhere As String = "") As Long
        Dim sSql As String
        Dim FromTable As DataTable
        Dim MyMax As Integer = 0
        Dim ds As DataRow
        sSql = "SELECT max([" & fldName & "]) AS ma FROM [" & TableName & "]"
        If Len(sWhere) > 0 Then sSql &= " WHERE " & sWhere
        FromTable = OpenDataTable(sSql, oCN)
        If TypeName(FromTable) = "Nothing" Then
            TableMaxValue = 1
            Exit Function
        End If
        For Each ds In FromTable.Rows
            MyMax = Val(ds("ma").ToString)
        Next
        TableMaxValue = MyMax
    End Function

    ''' <summary>
    ''' Same as the overload that takes a connection, but it opens the shared connection through
    ''' OpenDataTable and closes it after reading. The early return of 1 on failure happens before
    ''' that close.
    ''' </summary>
    Public Shared Function TableMaxValue(ByVal TableName As String, ByVal fldName As String, Optional ByVal sWhere As String = "") As Long
        Dim sSql As String
        Dim FromTable As DataTable
        Dim MyMax As Integer = 0
        Dim ds As DataRow
        sSql = "SELECT max([" & fldName & "]) AS ma FROM [" & TableName & "]"
        If Len(sWhere) > 0 Then sSql &= " WHERE " & sWhere
        FromTable = OpenDataTable(sSql)
        If TypeName(FromTable) = "Nothing" Then
            TableMaxValue = 1
            Exit Function
        End If
        For Each ds In FromTable.Rows
            MyMax = Val(ds("ma").ToString)
        Next
        Connection.Close()
        TableMaxValue = MyMax
    End Function

    ''' <summary>
    ''' Reads fldIncrement for the row whose IdxName equals idxValue and adds one. If UpdateRecord
    ''' is set, it writes the new value back with RecordWriteAsMv, which inserts the row when none
    ''' exists. A stored 7 gives 8, and no matching row gives 1. If several rows match, the last
    ''' one's value is used.
    ''' </summary>
    Public Shared Function TableFieldIncrement(ByVal TableName As String, ByVal IdxName As String, ByVal idxValue As String, ByVal fldIncrement As String, Optional ByVal UpdateRecord As Boolean = False, Optional ByVal IdxType As String = "text") As Integer
        Dim CurrentValue As Integer
        Dim OurDataSet As New DataSet
        OurDataSet = RecordSeek(TableName, IdxName, idxValue, IdxName & "," & fldIncrement, IdxType)
        If OurDataSet.Tables(0).Rows.Count - 1 < 0 Then
            CurrentValue = 0
        Else
            Dim TheRow As DataRow
            For Each TheRow In OurDataSet.Tables(0).Rows
                CurrentValue = Val(TheRow.Item(fldIncrement).ToString)
            Next
        End If
        CurrentValue += 1
        If UpdateRecord Then RecordWriteAsMv(TableName, IdxName, idxValue, fldIncrement, CurrentValue.ToString, ",", False, IdxType, "")
        TableFieldIncrement = CurrentValue
    End Function

    ''' <summary>
    ''' Runs on every OpenConnection call, so KeepLog, CommandTimeOut and ConnectionTimeout values
    ''' set earlier are reset to False and 0 each time a connection opens.
    ''' </summary>
    Public Shared Sub MasterConnection()
        DatabaseEngine = DbEngineEnum.SQLLite
        KeepLog = False
        CommandTimeOut = 0
        ConnectionTimeout = 0
    End Sub

    ''' <summary>
    ''' Selects FldNames from the rows whose KeyField equals KeyValue. For the key types "text",
    ''' "string", "char" and "varchar", the value is quoted with quotes doubled; any other KeyType
    ''' inserts KeyValue into the SQL as it is, so numbers must be passed as plain digits. Runs on
    ''' the shared connection and leaves it open.
    ''' </summary>
    Public Shared Function RecordSeek(ByVal TableName As String,
      ByVal KeyField As String, ByVal KeyValue As String,
      Optional ByVal FldNames As String = "*",
      Optional ByVal KeyType As String = "text") As DataSet
        Dim ReturnDS As New DataSet
        Select Case LCase(KeyType.Trim)
            Case "text", "string", "char", "varchar"
                KeyValue = String.Format("'{0}'", Replace(KeyValue, "'", "''"))
        End Select
        ReturnDS = OpenDataSet(
          String.Format("select {0} from [{1}] where [{2}] = {3}",
          FldNames, TableName, KeyField, KeyValue))
        RecordSeek = ReturnDS
    End Function
    ''' <summary>
    ''' Runs on the caller's connection and selects "*". Only "text" and "string" are quoted here,
    ''' so "char" and "varchar" values pass through unquoted, unlike in the shared-connection
    ''' overload.
    ''' </summary>
    Public Shared Function RecordSeek(ByVal TableName As String,
      ByVal KeyField As String, ByVal KeyValue As String, ByVal FldNames As String,
      ByVal KeyType As String, ByRef cCn As SQLiteConnection) As DataSet
        Dim ReturnDS As New DataSet
        Select Case LCase(KeyType.Trim)
            Case "text", "string"
                KeyValue = String.Format("'{0}'", Replace(KeyValue, "'", "''"))
            Case "long"
            Case "integer"
        End Select
        ReturnDS = OpenDataSet(
          String.Format("select {0} from [{1}] where [{2}] = {3}",
          "*", TableName, KeyField, KeyValue), cCn)
        RecordSeek = ReturnDS
    End Function
    ''' <summary>
    ''' count(KeyField) counts only rows where that column is not NULL. The aggregate yields exactly
    ''' one row, so Rows(0) is present even on an empty table.
    ''' </summary>
    Public Shared Function RecordCount(ByVal TableName As String, ByVal KeyField As String) As Integer
        Dim CurrentRecord As DataRow
        Dim myDataSet As DataSet
        Dim TotalRecords As Integer
        myDataSet = New DataSet
        myDataSet = OpenDataSet("select count(" & KeyField & ") as Records from [" & TableName & "]")
        CurrentRecord = myDataSet.Tables(0).Rows(0)
        TotalRecords = Val(CurrentRecord("Records").ToString)
        RecordCount = TotalRecords
    End Function
    ''' <summary>
    ''' Loads the whole result of Qry and counts its rows in memory.
    ''' </summary>
    Public Shared Function RecordCount(ByVal Qry As String) As Integer
        Dim myDataSet As DataSet = New DataSet
        myDataSet = OpenDataSet(Qry)
        RecordCount = myDataSet.Tables(0).Rows.Count
    End Function

    ''' <summary>
    ''' Draws the next number for TableName from the Sequence column of the Param table, which
    ''' TableFieldIncrement increments and saves. When VerifyAgainst names a column, its current
    ''' maximum in TableName is compared; if that maximum is larger, it is written back as the
    ''' sequence and returned. If the sequence gives 5 and the maximum is 9, the result is 9 and the
    ''' stored sequence becomes 9, so the next call yields 10.
    ''' </summary>
    Public Shared Function NewParamID(ByVal TableName As String, Optional ByVal VerifyAgainst As String = "") As Integer
        Dim AvailableID As Integer = 0
        Dim TempID As Integer = 0

        AvailableID = TableFieldIncrement("Param", "TableName", TableName, "Sequence", True)
        If Len(VerifyAgainst) > 0 Then
            TempID = TableMaxValue(TableName, VerifyAgainst)
        End If
        If TempID > AvailableID Then
            RecordWriteAsMv("Param", "TableName", TableName, "Sequence", TempID)
            NewParamID = TempID
        Else
            NewParamID = AvailableID
        End If
    End Function
    ''' <summary>
    ''' Writes one row keyed by IdxName = idxValue, updating it when it exists and inserting it
    ''' otherwise. Fields are always split on ",", while values are split on FieldsValuesDelim, so a
    ''' value containing that delimiter shifts all the values after it. If IdxName is missing from
    ''' tbFields, it is appended with its value: fields "Sequence", values "8" and key TableName =
    ''' "Orders" become "Sequence,TableName" and "8,Orders". With MustExist set, the sub does
    ''' nothing when no row matches.
    ''' </summary>
    Public Shared Sub RecordWriteAsMv(ByVal TbName As String,
      ByVal IdxName As String, ByVal idxValue As String, ByVal tbFields As String,
      ByVal TbValues As String, Optional ByVal FieldsValuesDelim As String = ",",
      Optional ByVal MustExist As Boolean = False,
      Optional ByVal IdxType As String = "text",
      Optional ByVal idxIncrement As String = "")
        Dim myDataSet As New DataSet
        Dim myDataRow As DataRow
        Dim sourceTable As DataTable
        Dim CurrentField As String
        Dim CurrentValue As Object
        Dim bExists As Boolean
        Dim x As Long
        Dim idxPosition As Long = MvSearch(tbFields, IdxName, ",")
        If idxPosition = 0 Then
            tbFields &= "," & IdxName
            TbValues &= FieldsValuesDelim & idxValue
        End If
        If MustExist Then
            bExists = RecordExists(TbName, IdxName, idxValue, IdxType)
            If Not bExists Then Exit Sub
        End If
        ' The row is fetched with exactly the fields being written, so a new row added to that
        ' table has the right columns and types.
        myDataSet = RecordSeek(TbName, IdxName, idxValue, tbFields, IdxType)
        sourceTable = myDataSet.Tables(0)
        If sourceTable.Rows.Count - 1 = -1 Then
            myDataRow = myDataSet.Tables(0).Rows.Add
        Else
            myDataRow = myDataSet.Tables(0).Rows(0)
            myDataRow.BeginEdit()
            bExists = True
        End If
        Dim ArrFields() As String
        Dim ArrValues() As String
        Dim FldBounds As Long
        ArrFields = Split(tbFields, ",")
        ArrValues = Split(TbValues, FieldsValuesDelim)
        FldBounds = UBound(ArrFields)
        ' The values array is resized to the number of fields, so any missing values become
        ' Nothing.
        ReDim Preserve ArrValues(FldBounds)
        Dim oMap As New Map()
        Dim oWhere As New Map()
        oWhere.Put(IdxName, idxValue)
        For x = 0 To FldBounds
            CurrentField = ArrFields(x)
            CurrentValue = ArrValues(x)
            ' Each value is assigned to the DataRow first so that the column's type converts it,
            ' and the converted value is what the map binds to the INSERT or UPDATE.
            myDataRow.Item(CurrentField) = CurrentValue
            oMap.Put(CurrentField, myDataRow.Item(CurrentField))
        Next
        myDataRow.AcceptChanges()
        If bExists Then UpdateMap(TbName, oMap, oWhere) Else InsertMap(TbName, oMap)
        Connection.Close()
    End Sub
    ''' <summary>
    ''' On Error Resume Next turns any failure into an empty or partial list. Database is set to
    ''' "master" before the query and left that way, so later connections use that name until
    ''' Database is changed. The "dummy" defaults are non-empty, so omitting the arguments replaces
    ''' the stored user name and password with "dummy".
    ''' </summary>
    Public Shared Function DataBases(Optional ByVal sUserName As String = "dummy",
      Optional ByVal sPassWord As String = "dummy") As List(Of String)
        On Error Resume Next
        Dim ds As DataRow
        Dim myDS As New DataSet
        Dim myList As New List(Of String)
        If Len(sUserName) > 0 Then UserName = sUserName
        If Len(sPassWord) > 0 Then PassWord = sPassWord
        Database = "master"
        myDS = OpenDS("select [name] from master.dbo.sysdatabases WHERE NOT name IN ('tempdb','master','model','msdb')")
        For Each ds In myDS.Tables(0).Rows
            myList.Add(ds("name").ToString)
        Next
        Return myList
    End Function
    ''' <summary>
    ''' With bOverWrite, any existing file is deleted first; otherwise an existing file returns True
    ''' without changing Database or PassWord. CreateFile makes an empty database file, and the
    ''' result is whether the file exists afterwards.
    ''' </summary>
    Public Shared Function DatabaseCreate(ByVal strFileName As String, ByVal strPassWord As String, Optional ByVal bOverWrite As Boolean = True) As Boolean
        If bOverWrite Then
            Files.File_Delete(strFileName)
        Else
            If Files.File_Exists(strFileName) Then Return True
        End If

        Database = strFileName
        PassWord = strPassWord

        System.Data.SQLite.SQLiteConnection.CreateFile(strFileName)
        Return Files.File_Exists(strFileName)
    End Function

    ''' <summary>
    ''' The getter rebuilds the string from the shared properties on every read and stores it in
    ''' _ConnectionString, so a value assigned through the setter is replaced by the next read. For
    ''' Database "app.db" with default settings, the result is "Data Source='app.db'; Journal
    ''' Mode=Off; Compress=False; Version=3;".
    ''' </summary>
    Public Shared Property ConnectionString As String
        Get
            Dim sb As StringBuilder = New StringBuilder()
            Dim sFileName As String

            sb.Append("Data Source=")
            If UseDataFolder Then
                ' Only the file-name part of Database is kept, so the file is resolved through the
                ' |DataDirectory| substitution whatever folder Database names.
                sFileName = Files.File_Token(Database, Files.FileTokenType.FileName, "\", False)
                sb.Append("'|DataDirectory|\" & sFileName & "'")
            Else
                sb.Append("'" & Database & "'")
            End If

            If JournalMode Then
                sb.Append("; Journal Mode=On")
            Else
                sb.Append("; Journal Mode=Off")
            End If

            If Compress Then
                sb.Append("; Compress=True")
            Else
                sb.Append("; Compress=False")
            End If

            sb.Append("; Version=" & Version & ";")
            _ConnectionString = sb.ToString()
            Return _ConnectionString
        End Get
        Set(ByVal value As String)
            _ConnectionString = value
        End Set
    End Property


    ''' <summary>
    ''' Deletes the file named by Database, which is first replaced by dbName when one is given, and
    ''' returns True when the file no longer exists.
    ''' </summary>
    Public Shared Function DatabaseDelete(Optional ByVal dbName As String = "") As Boolean
        If Len(dbName) > 0 Then Database = dbName
        Files.File_Delete(Database)
        Return Not Files.File_Exists(Database)
    End Function
  ''' <summary>
  ''' Holds the connection string last built or assigned; only the ConnectionString property reads
  ''' or writes it.
  ''' </summary>
  Private Shared _ConnectionString As String = ""
    ''' <summary>
    ''' Replaces the shared Connection with a new, open one. OpenCommand, OpenRS, OpenDataSet and
    ''' OpenDataTable call it whenever they are not given a connection, so each of them starts from
    ''' a fresh connection. dbName and dbPassword are applied both before and after MasterConnection
    ''' runs. Unless bUseCredentials is set, UserName and PassWord are cleared. Any exception,
    ''' including the one raised for an empty Database, makes the function return Nothing.
    ''' </summary>
    Public Shared Function OpenConnection(Optional ByVal dbName As String = "", _
                                          Optional ByVal dbUserName As String = "", _
                                          Optional ByVal dbPassword As String = "", _
                                          Optional ByVal bCaseSensitive As Boolean = False,
                                          Optional ByVal bUseCredentials As Boolean = False) _
                                          As SQLiteConnection
        Try
            If Len(dbName) > 0 Then Database = dbName
            If Len(dbPassword) > 0 Then PassWord = dbPassword
            MasterConnection()
            If Len(dbName) > 0 Then Database = dbName
            If Len(dbUserName) > 0 Then UserName = dbUserName
            If Len(dbPassword) > 0 Then PassWord = dbPassword
            If Len(Database) = 0 Then Throw New Exception("The database name cannot be empty!")

            If bUseCredentials Then
                If Len(UserName) = 0 Then _
                Throw New Exception("The user name cannot be empty!")
                If Len(PassWord) = 0 Then _
                Throw New Exception("The password cannot be empty!")
            Else
                PassWord = ""
                UserName = ""
            End If

            ' The connection opened before is closed first, so that its file handle is not left behind.
            If Connection IsNot Nothing Then Connection.Close()
            Connection = New SQLiteConnection(ConnectionString)
            Connection.Open()
            DatabaseEngine = DbEngineEnum.SQLLite
            OpenConnection = Connection
        Catch ex As Exception
            Dim strError As String
            strError = ex.Message
            OpenConnection = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Shared by the helpers that take no connection argument. Each OpenConnection closes and
    ''' replaces it, so an adapter or command obtained earlier cannot rely on it staying open.
    ''' </summary>
    Public Shared WithEvents Connection As SQLiteConnection
    Public Shared Property KeepLog As Boolean = False
    Public Shared Property ConnectionTimeout As Integer = 0
    Public Shared Property CommandTimeOut As Integer = 0
    ''' <summary>
    ''' Starts as SQLDB and changes to SQLLite when MasterConnection runs; MyDateFormat reads it.
    ''' </summary>
    Private Shared Property DatabaseEngine As DbEngineEnum = DbEngineEnum.SQLDB
    Public Shared Property LogFile As String
    ''' <summary>
    ''' Returns the same values as TableDistinctList, joined into one string with Delim. Delim is
    ''' also passed down, so a multi-column fldName separates both columns and rows with the same
    ''' character.
    ''' </summary>
    Public Shared Function TableDistinct(ByVal tbName As String, ByVal fldName As String, ByVal Delim As String) As String
        Dim oList As List(Of String)
        oList = TableDistinctList(tbName, fldName, "{0}", False, False, Delim)
        TableDistinct = ListToString(oList, Delim)
    End Function
    ''' <summary>
    ''' tbName is either a full select statement, recognised by its first six characters without
    ''' regard to case, or a table name, for which a distinct, ordered select of fldName is built.
    ''' fldName may list several columns split on ","; each is formatted with OutputFormat, and the
    ''' values of one row are joined with Delim. In table-name mode the whole fldName is bracketed
    ''' as one column, so several columns need the select form. Empty results are dropped, a failed
    ''' query gives an empty list, bAddNone puts "---Select---" and an empty entry first, and
    ''' bIsDate keeps the text before the first space and turns "/" into "-".
    ''' </summary>
    Public Shared Function TableDistinctList(ByVal tbName As String, ByVal fldName As String,
                                             Optional ByVal OutputFormat As String = "{0}",
                                             Optional ByVal bAddNone As Boolean = False,
                                             Optional ByVal bIsDate As Boolean = False, Optional ByVal Delim As String = ";") As List(Of String)
        Dim sField As String
        Dim Ub As Integer
        Dim lCount As Long
        Dim cValue As String = ""
        Dim listOfValues As List(Of String) = New List(Of String)
        Dim eachRow As List(Of String) = New List(Of String)
        Dim arrCols() As String = Split(fldName, ",")
        Ub = UBound(arrCols)
        Dim tbData As DataTable


        If Left(tbName, 6).ToLower = "select" Then ' Its not a table name, its a select stmt
            tbData = OpenDataTable(tbName)
        Else
            tbData = OpenDataTable("select distinct [" & fldName & "] from [" &
                                                  tbName & "] order by [" & fldName & "]")
        End If

        If TypeName(tbData) = "Nothing" Then Return listOfValues
        If bAddNone Then
            listOfValues.Add("---Select---")
            listOfValues.Add("")
        End If

        For Each rdrSource As DataRow In tbData.Rows
            eachRow = New List(Of String)
            For lCount = 0 To Ub
                sField = arrCols(lCount)
                cValue = rdrSource(sField).ToString
                If Len(OutputFormat) > 0 Then
                    cValue = Format$(cValue, OutputFormat)
                End If
                eachRow.Add(cValue)
            Next
            cValue = String.Join(Delim, eachRow)
            If bIsDate Then ' Strip off the time
                If Len(cValue) > 0 Then
                    cValue = MvField(cValue, 1, " ")
                    cValue = Replace(cValue, "/", "-")
                End If
            End If
            If Len(cValue) > 0 Then listOfValues.Add(cValue)
        Next
        Return listOfValues
    End Function
    ''' <summary>
    ''' Returns Nothing for text ending in "=", so an incomplete WHERE such as "... where id ="
    ''' never reaches SQLite. Otherwise it opens a fresh shared connection and returns a command
    ''' bound to it, and the caller closes Connection after executing. Any exception also yields
    ''' Nothing.
    ''' </summary>
    Public Shared Function OpenCommand(ByVal sText As String) As SQLiteCommand
        Try
            sText = sText.Trim
            If Right(sText, 1) = "=" Then
                OpenCommand = Nothing
                Exit Function
            End If
            OpenConnection()
            Dim oCommand As SQLiteCommand = New SQLiteCommand(sText, Connection)

            oCommand.CommandType = CommandType.Text
            oCommand.CommandTimeout = CommandTimeOut
            OpenCommand = oCommand
        Catch ex As Exception
            Dim strError As String
            strError = ex.Message
            OpenCommand = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the caller's connection as given, without opening it, and lets exceptions propagate.
    ''' </summary>
    Public Shared Function OpenCommand(ByVal sText As String,
    ByVal CN As SQLiteConnection) As SQLiteCommand
        sText = sText.Trim

        If Right(sText, 1) = "=" Then
            OpenCommand = Nothing
            Exit Function
        End If

        Dim oCommand As SQLiteCommand = New SQLiteCommand(sText, CN)
        oCommand.CommandType = CommandType.Text
        oCommand.CommandTimeout = CommandTimeOut
        OpenCommand = oCommand
    End Function

    ''' <summary>
    ''' Executes a non-query on a fresh shared connection and closes it afterwards unless
    ''' bCloseConnection is False. Every exception is caught and discarded, so callers such as
    ''' CreateIndexes, Table_Delete and StoredQueriesExec cannot tell success from failure.
    ''' </summary>
    Public Shared Sub RunQuery(ByVal Query As String, _
      Optional ByVal bCloseConnection As Boolean = True)

        Try
            Query = Query.Trim
            If Right(Query, 1) = "=" Then Exit Sub
            Dim oCommand As SQLiteCommand = OpenCommand(Query)
            oCommand.ExecuteNonQuery()
            oCommand = Nothing
            If bCloseConnection Then Connection.Close()
        Catch ex As Exception
            Dim strError As String
            strError = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' The caller's connection must already be open; it is left open, and exceptions propagate to
    ''' the caller.
    ''' </summary>
    Public Shared Sub RunQuery(ByVal sText As String, ByVal CN As SQLiteConnection)
        sText = sText.Trim
        If Right(sText, 1) = "=" Then
            Exit Sub
        End If
        Dim oCommand As SQLiteCommand = New SQLiteCommand(sText, CN)
        oCommand.CommandTimeout = CommandTimeOut
        oCommand.CommandType = CommandType.Text
        oCommand.ExecuteNonQuery()
        oCommand = Nothing
    End Sub

    ''' <summary>
    ''' Text that does not begin with "select " is treated as a table name and wrapped as "select *
    ''' from [name]". The test runs before Trim, so leading spaces also cause wrapping. The
    ''' adapter's command uses the shared Connection, which stays open until the next
    ''' OpenConnection. AddWithKey makes Fill bring primary-key information into the tables it
    ''' fills.
    ''' </summary>
    Public Shared Function OpenRS(ByVal DataSource As String) As SQLiteDataAdapter
        If Left(DataSource.ToLower, 7) <> "select " Then
            DataSource = "select * from [" & DataSource & "]"
        End If
        Try
            DataSource = DataSource.Trim
            If Right(DataSource, 1) = "=" Then
                OpenRS = Nothing
                Exit Function
            End If
            OpenConnection()
            Dim cmd As SQLiteCommand = New SQLiteCommand(DataSource, Connection)
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = CommandTimeOut
            Dim MyAdapter As SQLiteDataAdapter = New SQLiteDataAdapter(cmd)
            MyAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            OpenRS = MyAdapter
        Catch ex As Exception
            Dim strError As String
            strError = ex.Message
            OpenRS = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the same adapter that OpenRS builds.
    ''' </summary>
    Public Shared Function OpenDataReader(ByVal DataSource As String) As SQLiteDataAdapter
        OpenDataReader = OpenRS(DataSource)
    End Function
    ''' <summary>
    ''' Returns True when a column of TblName matches FldName, compared case-insensitively. Any
    ''' exception, including the one raised when OpenSchema returns Nothing, gives False.
    ''' </summary>
    Public Shared Function Table_FieldExists(ByVal TblName As String, ByVal FldName As String) As Boolean

        Try
            Dim oSchema As List(Of ColumnDefinition) = OpenSchema(TblName)
            For Each col In oSchema
                If col.ColumnName.ToLower = FldName.ToLower Then Return True
            Next
            Return False
        Catch ex As Exception
            Dim strError As String
            strError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds a nullable column unless it already exists. The enum name is turned into SQL by string
    ''' replacement: String gives NVARCHAR with the size appended, so size 50 gives "ALTER TABLE [T]
    ''' ADD COLUMN [F] NVARCHAR (50) NULL". Integer and Int16 give INT, Int64 gives BIGINT, Decimal
    ''' gives REAL, and Boolean and Byte give BIT; names with no replacement, such as DateTime or
    ''' Int32, are used as they stand. FldSize defaults to 0, which gives NVARCHAR (0).
    ''' </summary>
    Public Shared Sub Table_AddField(ByVal TblName As String, ByVal FldName As String, ByVal FldType As TableBuilder.ColumnTypeEnum, Optional ByVal FldSize As Integer = 0)
        Dim sType As String

        If Table_FieldExists(TblName, FldName) Then Return
        sType = FldType.ToString
        sType = sType.Replace("String", "NVARCHAR").Replace("Integer", "INT").Replace("Decimal", "REAL")
        sType = sType.Replace("Int16", "INT").Replace("Int64", "BIGINT").Replace("Boolean", "BIT").Replace("Byte", "BIT")
        Dim sbCommand As String
        sbCommand = "ALTER TABLE [" & TblName & "] ADD COLUMN [" & FldName & "] " & sType
        If sType = "NVARCHAR" Then sbCommand &= " (" & FldSize.ToString & ")"
        sbCommand &= " NULL"
        RunQuery(sbCommand)
    End Sub

    ''' <summary>
    ''' Maps each INFORMATION_SCHEMA.COLUMNS row for TblName into a ColumnDefinition, copying the
    ''' values as text. When the query or the mapping throws, the function leaves the Try without a
    ''' Return and so returns Nothing.
    ''' </summary>
    Public Shared Function OpenSchema(ByVal TblName As String) As List(Of ColumnDefinition)
        Dim oSchema As New List(Of ColumnDefinition)
        Try
            Dim oTable As DataTable = OpenDataTable("select * from INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & Replace(TblName, "'", "''") & "'")
            Dim col As ColumnDefinition
            For Each ds As DataRow In oTable.Rows
                col = New ColumnDefinition
                col.AllowDBNull = ds("IS_NULLABLE").ToString
                col.ColumnName = ds("COLUMN_NAME").ToString
                col.ColumnOrdinal = ds("ORDINAL_POSITION").ToString
                col.ColumnSize = ds("CHARACTER_MAXIMUM_LENGTH").ToString
                col.DataType = ds("DATA_TYPE").ToString
                col.NumericPrecision = ds("NUMERIC_PRECISION").ToString
                col.NumericScale = ds("NUMERIC_SCALE").ToString
                col.DataTypeName = ds("DATA_TYPE").ToString
                oSchema.Add(col)
            Next
            Return oSchema
        Catch ex As Exception
            Dim strError As String
            strError = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Holds column metadata entirely as strings. OpenSchema fills the name, ordinal, size, type,
    ''' precision, scale and nullability, and the other flags keep their empty defaults.
    ''' </summary>
    Public Class ColumnDefinition
        Public Property ColumnName As String = ""
        Public Property ColumnOrdinal As String = ""
        Public Property ColumnSize As String = ""
        Public Property NumericPrecision As String = ""
        Public Property NumericScale As String = ""
        Public Property IsUnique As String = ""
        Public Property IsKey As String = ""
        Public Property DataType As String = ""
        Public Property AllowDBNull As String = ""
        Public Property IsIdentity As String = ""
        Public Property IsAutoIncrement As String = ""
        Public Property IsHidden As String = ""
        Public Property IsLong As String = ""
        Public Property IsReadOnly As String = ""
        Public Property DataTypeName As String = ""
        Public Property IsExpression As String = ""
        Public Property IsAliased As String = ""
    End Class


    ''' <summary>
    ''' Removes all rows but keeps the table; the statement runs through RunQuery, so errors are
    ''' discarded.
    ''' </summary>
    Public Shared Sub Table_Clear(ByVal TblName As String)
        RunQuery("DELETE FROM [" & TblName & "]")
    End Sub
    ''' <summary>
    ''' Runs on the caller's connection, which must be open, and errors propagate.
    ''' </summary>
    Public Shared Sub Table_Clear(ByVal TblName As String, ByVal cCN As SQLiteConnection)
        RunQuery("DELETE FROM [" & TblName & "]", cCN)
    End Sub
    ' SQLite has no information_schema: its columns view is made from each table's pragma_table_info.
    Private Const InformationSchemaColumns As String = "(SELECT m.name AS table_name, p.name AS Column_name, p.cid AS ordinal_position " & _
                                                       "FROM sqlite_master AS m JOIN pragma_table_info(m.name) AS p WHERE m.type = 'table')"
    ''' <summary>
    ''' Lists TbName's columns in ordinal order, skipping names that start with "__sys". The query
    ''' begins with "SELECT", so TableDistinctList runs it as given and returns one entry per
    ''' column.
    ''' </summary>
    Public Shared Function Table_FieldNamesList(ByVal TbName As String) As List(Of String)
        Dim cSQL As String = "SELECT Column_name FROM " & InformationSchemaColumns & " " & _
                                                              "WHERE SUBSTRING(COLUMN_NAME, 1,5) <> '__sys' " & _
                                                              "and table_name = '" & Replace(TbName, "'", "''") & "' ORDER BY ordinal_position ASC"
        Table_FieldNamesList = TableDistinctList(cSQL, "Column_Name")
    End Function
    ''' <summary>
    ''' Returns the same list, with the "---Select---" and empty entries first when bAddNone is set.
    ''' </summary>
    Public Shared Function Table_FieldNamesList(ByVal TbName As String, ByVal bAddNone As Boolean) As List(Of String)
        Dim cSQL As String = "SELECT Column_name FROM " & InformationSchemaColumns & " " & _
                                                            "WHERE SUBSTRING(COLUMN_NAME, 1,5) <> '__sys' " & _
                                                            "and table_name = '" & Replace(TbName, "'", "''") & "' ORDER BY ordinal_position ASC"
        Table_FieldNamesList = TableDistinctList(cSQL, "Column_Name", "{0}", bAddNone)
    End Function
    ''' <summary>
    ''' Returns the same column list joined with Delim; Read and Save call it with "," to expand "*"
    ''' in FieldsToUpdate.
    ''' </summary>
    Public Shared Function Table_FieldNames(ByVal TbName As String, Optional ByVal bAddNone As Boolean = False, Optional ByVal Delim As String = ";") As String
        Dim cSQL As String = "SELECT Column_name FROM " & InformationSchemaColumns & " " & _
                                                              "WHERE SUBSTRING(COLUMN_NAME, 1,5) <> '__sys' " & _
                                                              "and table_name = '" & Replace(TbName, "'", "''") & "' ORDER BY ordinal_position ASC"
        Dim oList As List(Of String) = TableDistinctList(cSQL, "Column_Name", "{0}", bAddNone)
        Table_FieldNames = ListToString(oList, Delim)
    End Function

    ''' <summary>
    ''' Works like the shared-connection OpenRS, but on the caller's connection and with no
    ''' exception handling.
    ''' </summary>
    Public Shared Function OpenRS(ByVal DataSource As String, _
 ByVal CN As SQLiteConnection) As SQLiteDataAdapter
        If Left(DataSource.ToLower, 7) <> "select " Then
            DataSource = "select * from [" & DataSource & "]"
        End If
        DataSource = DataSource.Trim
        If Right(DataSource, 1) = "=" Then
            OpenRS = Nothing : Exit Function
        End If
        Dim cmd As SQLiteCommand = New SQLiteCommand(DataSource, CN)
        cmd.CommandType = CommandType.Text
        cmd.CommandTimeout = CommandTimeOut
        Dim MyAdapter As SQLiteDataAdapter = New SQLiteDataAdapter(cmd)
        MyAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        OpenRS = MyAdapter
    End Function
    Public Shared Function OpenDataReader(ByVal DataSource As String, ByVal CN As SQLiteConnection) As SQLiteDataAdapter
        OpenDataReader = OpenRS(DataSource, CN)
    End Function

    Public Shared Function RemNull(ByRef SDR As SQLiteDataAdapter,
      ByVal rsFieldName As String) As String

    End Function

    ''' <summary>
    ''' Fills a DataSet on a freshly opened shared connection and leaves the connection open. Unlike
    ''' OpenDataTable, it does not catch errors. Text ending in "=" returns Nothing.
    ''' </summary>
    Public Shared Function OpenDataSet(ByVal sourceSQL As String) As DataSet
        sourceSQL = sourceSQL.Trim
        If Right(sourceSQL, 1) = "=" Then
            OpenDataSet = Nothing : Exit Function
        End If

        OpenConnection()
        Dim oDataAdapter As SQLiteDataAdapter = New SQLiteDataAdapter(sourceSQL, Connection)
        Dim oDataSet As DataSet = New DataSet()
        oDataAdapter.Fill(oDataSet)
        OpenDataSet = oDataSet
    End Function
    ''' <summary>
    ''' Uses the caller's connection; if that connection is closed, the adapter opens it for Fill
    ''' and closes it again afterwards.
    ''' </summary>
    Public Shared Function OpenDataSet(ByVal sourceSQL As String, ByRef cCn As SQLiteConnection) As DataSet
        sourceSQL = sourceSQL.Trim
        If Right(sourceSQL, 1) = "=" Then
            OpenDataSet = Nothing : Exit Function
        End If

        Dim MyAdapter As SQLiteDataAdapter = New SQLiteDataAdapter(sourceSQL, cCn)
        Dim myDataSet As DataSet = New DataSet()
        MyAdapter.Fill(myDataSet)
        OpenDataSet = myDataSet
    End Function

    ''' <summary>
    ''' Returns both the filled DataSet and its adapter through ByRef, so the caller can later use
    ''' the adapter with the same DataSet. A table name is wrapped as "select * from [name]", and
    ''' text ending in "=" leaves cDS and cDA unchanged.
    ''' </summary>
    Public Shared Sub OpenDataSet(ByVal sourceSQL As String, ByRef cCn As SQLiteConnection, ByRef cDS As DataSet, ByRef cDA As SQLiteDataAdapter)
        If Left(sourceSQL, 7).ToLower <> "select " Then
            sourceSQL = "select * from [" & sourceSQL & "]"
        End If

        sourceSQL = sourceSQL.Trim
        If Right(sourceSQL, 1) = "=" Then
            Exit Sub
        End If

        Dim MyAdapter As SQLiteDataAdapter = New SQLiteDataAdapter(sourceSQL, cCn)
        Dim myDataSet As DataSet = New DataSet()
        MyAdapter.Fill(myDataSet)
        cDS = myDataSet
        cDA = MyAdapter

    End Sub

    ''' <summary>
    ''' Returns Nothing on any failure or for text ending in "=", which is what callers check with
    ''' TypeName(...) = "Nothing". The shared connection is left open for the caller to close.
    ''' </summary>
    Public Shared Function OpenDataTable(ByVal SourceSQL As String) As DataTable
        Try
            SourceSQL = SourceSQL.Trim
            If Right(SourceSQL, 1) = "=" Then
                OpenDataTable = Nothing : Exit Function
            End If

            OpenConnection()
            Dim myDataTable As DataTable = New DataTable
            Dim cmd As SQLiteCommand = New SQLiteCommand(SourceSQL, Connection)
            Dim MyAdapter As SQLiteDataAdapter = New SQLiteDataAdapter(cmd)
            MyAdapter.Fill(myDataTable)
            OpenDataTable = myDataTable
        Catch ex As Exception
            Dim strError As String
            strError = ex.Message
            OpenDataTable = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Applies the same Nothing-on-failure rule on the caller's connection, which is left as it
    ''' was.
    ''' </summary>
    Public Shared Function OpenDataTable(ByVal SourceSQL As String, ByVal cn As SQLiteConnection) As DataTable
        Try
            SourceSQL = SourceSQL.Trim
            If Right(SourceSQL, 1) = "=" Then
                OpenDataTable = Nothing : Exit Function
            End If

            Dim myDataTable As DataTable = New DataTable
            Dim cmd As SQLiteCommand = New SQLiteCommand(SourceSQL, cn)
            Dim MyAdapter As SQLiteDataAdapter = New SQLiteDataAdapter(cmd)
            MyAdapter.Fill(myDataTable)
            OpenDataTable = myDataTable
        Catch ex As Exception
            Dim strError As String
            strError = ex.Message
            OpenDataTable = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The schema is written along with the data so that XML_OpenSavedDataSet can restore the
    ''' column types.
    ''' </summary>
    Public Shared Sub XML_SaveDataSet(ByVal SourceSQL As String, ByVal dsXMLPath As String)
        Dim ds As DataSet
        ds = OpenDataSet(SourceSQL)
        ds.WriteXml(dsXMLPath, XmlWriteMode.WriteSchema)
        ds = Nothing
    End Sub

    ''' <summary>
    ''' Builds the adapter around the command from OpenCommand, so the query runs on a fresh shared
    ''' connection, which stays open afterwards.
    ''' </summary>
    Public Shared Function OpenDS(ByVal strCommand As String) As DataSet

        Dim cmd As SQLiteCommand
        Dim mda As SQLiteDataAdapter
        Dim ds As New DataSet

        cmd = OpenCommand(strCommand)

        mda = New SQLiteDataAdapter

        ds = New DataSet

        mda.SelectCommand = cmd
        mda.Fill(ds)

        OpenDS = ds
    End Function

    ''' <summary>
    ''' Deletes every row with the key value, quoting text keys and inserting other values as they
    ''' are, then reports success as the absence of a match. RecordExists returns False when its own
    ''' query fails, so a failed check also reports True.
    ''' </summary>
    Public Shared Function RecordDelete(ByVal TableName As String,
      ByVal KeyField As String, ByVal KeyValue As String,
      Optional ByVal KeyType As String = "text") As Boolean
        Dim strSQL As String
        Dim KeyString As String = ""

        Select Case LCase(KeyType.Trim)
            Case "text", "string", "memo"
                KeyString = "'" & Replace(KeyValue, "'", "''") & "'"
            Case Else
                KeyString = KeyValue
        End Select

        strSQL = "DELETE FROM [" & TableName & "] WHERE [" &
          KeyField & "] = " & KeyString

        RunQuery(strSQL)
        RecordDelete = Not RecordExists(TableName, KeyField, KeyValue, KeyType)
    End Function

    ''' <summary>
    ''' Selects only the key column and returns True when at least one row matches; a failed query
    ''' returns False. Unlike the query-based overload, this one does not close the shared
    ''' connection.
    ''' </summary>
    Public Shared Function RecordExists(ByVal TableName As String, _
     ByVal KeyField As String, ByVal KeyValue As String,
     Optional ByVal KeyType As String = "text") As Boolean
        Dim CheckForRecord As Boolean = False
        Dim CheckedTable As DataTable

        Select Case LCase(KeyType.Trim)
            Case "text", "string", "memo"
                KeyValue = "'" & Replace(KeyValue, "'", "''") & "'"
        End Select
        CheckedTable = OpenDataTable("select [" & KeyField & "] from [" &
          TableName & "] where [" & KeyField & "] = " & KeyValue)

        If TypeName(CheckedTable) = "Nothing" Then
            RecordExists = False
            Exit Function
        End If

        If CheckedTable.Rows.Count - 1 = -1 Then
            RecordExists = False
        Else
            RecordExists = True
        End If
    End Function


    ''' <summary>
    ''' Reads only the first matching row and joins the listed fields' values with Delim. tbFields
    ''' goes into the SELECT as written and is then split on "," to read each value by name, so it
    ''' must be a plain comma list of column names without spaces. With no matching row the result
    ''' is Nothing, while a failed query returns "".
    ''' </summary>
    Public Shared Function RecordReadToMv(ByVal TbName As String,
      ByVal IdxName As String, _
      ByVal IdxValue As String, _
      ByVal tbFields As String,
      Optional ByVal Delim As String = ";",
      Optional ByVal IdxType As String = "text") As String

        Dim myDataTable As DataTable
        Dim listFields As List(Of String) = New List(Of String)
        Dim lRow, eachField As String
        Dim lCount, Ub As Long
        Dim cValue As String

        Select Case LCase(IdxType.Trim)
            Case "text", "string", "memo"
                IdxValue = "'" & Replace(IdxValue, "'", "''") & "'"
        End Select

        myDataTable = OpenDataTable("select " & tbFields & " from [" & TbName &
          "] where [" & IdxName & "] = " & IdxValue)

        If TypeName(myDataTable) = "Nothing" Then
            Return ""
        End If
        For Each tbRow As DataRow In myDataTable.Rows
            Dim vList() As String = Split(tbFields, ",")
            Ub = UBound(vList)
            For lCount = 0 To Ub
                eachField = vList(lCount)
                cValue = tbRow.Item(eachField).ToString
                listFields.Add(cValue)
            Next
            lRow = String.Join(Delim, listFields)
            Exit For
        Next
        Return lRow
    End Function

    ''' <summary>
    ''' Same as the shared-connection version, but the query runs through the caller's connection.
    ''' </summary>
    Public Shared Function RecordReadToMv(ByVal oCN As SQLiteConnection, _
      ByVal TbName As String, ByVal IdxName As String, _
      ByVal IdxValue As String, ByVal tbFields As String,
      Optional ByVal Delim As String = ";", _
      Optional ByVal IdxType As String = "text") As String

        Dim myDataTable As DataTable
        Dim listFields As List(Of String) = New List(Of String)
        Dim lRow, eachField As String
        Dim lCount, Ub As Long
        Dim cValue As String

        Select Case LCase(IdxType.Trim)
            Case "text", "string", "memo"
                IdxValue = "'" & Replace(IdxValue, "'", "''") & "'"
        End Select

        myDataTable = OpenDataTable("select " & tbFields & " from [" & TbName & _
          "] where [" & IdxName & "] = " & IdxValue, oCN)

        If TypeName(myDataTable) = "Nothing" Then
            Return ""
        End If
        For Each tbRow As DataRow In myDataTable.Rows
            Dim vList() As String = Split(tbFields, ",")
            Ub = UBound(vList)
            For lCount = 0 To Ub
                eachField = vList(lCount)
                cValue = tbRow.Item(eachField).ToString
                listFields.Add(cValue)
            Next
            lRow = String.Join(Delim, listFields)
            Exit For
        Next
        Return lRow
    End Function


    ''' <summary>
    ''' Collects column definitions for one table, creates the table in the database through
    ''' DataTable_Create, and keeps the resulting DataTable. AddTable must be called first, because
    ''' it sets the name and key and creates the Columns list that the Add methods append to.
    ''' </summary>
    Public Class TableBuilder

        Public Sub New()

        End Sub
        ''' <summary>
        ''' bReplace drops the table immediately, before any column is added. CreateTable never
        ''' replaces an existing table itself, so without bReplace an existing table leaves
        ''' DataTable as Nothing.
        ''' </summary>
        Public Sub AddTable(ByVal tblName As String, ByVal PrimKey As String, Optional ByVal bReplace As Boolean = False)
            TableName = tblName
            PrimaryKey = PrimKey
            Columns = New List(Of Column)
            If bReplace Then Table_Delete(tblName)
        End Sub
        ''' <summary>
        ''' The Add helpers each pass size 255, which matters only for String columns.
        ''' </summary>
        Public Sub AddString(ByVal fldName As String, Optional ByVal bIsIndex As Boolean = False)
            AddColumn(fldName, ColumnTypeEnum.String, bIsIndex, 255)
        End Sub
        Public Sub AddInteger(ByVal fldName As String, Optional ByVal bIsIndex As Boolean = False)
            AddColumn(fldName, ColumnTypeEnum.Integer, bIsIndex, 255)
        End Sub
        Public Sub AddDouble(ByVal fldName As String, Optional ByVal bIsIndex As Boolean = False)
            AddColumn(fldName, ColumnTypeEnum.Double, bIsIndex, 255)
        End Sub

        Public Sub AddColumn(ByVal fldName As String, Optional ByVal fldType As ColumnTypeEnum = ColumnTypeEnum.String, Optional ByVal fldIndex As Boolean = False, Optional ByVal fldSize As Integer = 255)
            Dim fld As New Column
            fld.Name = fldName
            fld.Type = fldType
            fld.IsIndex = fldIndex
            fld.Size = fldSize
            Columns.Add(fld)
        End Sub
        Property TableName As String
        Public Columns As List(Of Column)
        Public DataTable As DataTable
        Property PrimaryKey As String

        ''' <summary>
        ''' Turns the column list into the comma lists that DataTable_Create expects: names, enum
        ''' names as types, sizes, and index names with empty entries for non-index columns. For Id
        ''' (Integer, index) and Name (String), this gives "Id,Name", "Integer,String", "255,255"
        ''' and "Id,," before MvRemoveDuplicates. The table is created in the database with no
        ''' auto-increment column.
        ''' </summary>
        Public Sub CreateTable()
            Dim clmn As Column
            Dim sFldNames As String = ""
            Dim sFldTypes As String = ""
            Dim sFldSizes As String = ""
            Dim sFldIndexes As String = ""
            Dim ix, Ub As Integer
            Ub = Columns.Count - 1
            For ix = 0 To Ub
                clmn = Columns(ix)
                sFldNames &= clmn.Name & ","
                sFldTypes &= clmn.Type.ToString & ","
                sFldSizes &= clmn.Size & ","
                sFldIndexes &= IIf(clmn.IsIndex, clmn.Name, "") & ","
            Next
            sFldNames = RemDelim(sFldNames, ",")
            sFldTypes = RemDelim(sFldTypes, ",")
            sFldSizes = RemDelim(sFldSizes, ",")
            sFldIndexes = MvRemoveDuplicates(sFldIndexes, ",")
            DataTable = DataTable_Create(TableName, sFldNames, sFldTypes, sFldSizes, sFldIndexes, PrimaryKey, "", True, False)

        End Sub

        Public Class Column

            Property Name As String
            Property Type As ColumnTypeEnum = ColumnTypeEnum.String
            Property Size As Integer = 255
            Property IsIndex As Boolean = False
        End Class

        ''' <summary>
        ''' The member names are used as text. CreateTable passes them to DataType_To_ColumnType,
        ''' which recognises the first twenty, and Table_AddField rewrites some of them into SQL
        ''' types. The last nine are SQL type names that DataType_To_ColumnType does not match.
        ''' </summary>
        Public Enum ColumnTypeEnum
            [String]
            [Integer]
            [Char]
            [Decimal]
            [Double]
            Money
            Currency
            [Single]
            [Int16]
            Int64
            [Long]
            [Int32]
            [DateTime]
            [Date]
            [Time]
            [Boolean]
            [Byte]
            Guid
            Binary
            [Image]
            NVARCHAR
            REAL
            BIGINT
            INT
            BIT
            TINYINT
            UNIQUEIDENTIFIER
            NTEXT
            [TEXT]
        End Enum


    End Class
End Class
