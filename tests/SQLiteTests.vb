Imports System.IO
Imports Xunit

''' <summary>The program's SQLite helpers against a copy of the shipped articles.db.</summary>
Public Class SQLiteTests

    ''' <summary>
    ''' Each test works on its own copy of the shipped database. The SQLite settings and connection
    ''' are shared, but the assembly attribute that disables test parallelization runs tests one at
    ''' a time, so resetting them here is enough.
    ''' </summary>
    Public Sub New()
        Dim database As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        File.Copy(Path.Combine(AppPath(), "articles.db"), database)
        ' The flag is cleared because ConnectionString names the database differently when it is
        ' set.
        SQLite.UseDataFolder = False
        SQLite.Database = database
        SQLite.OpenConnection()
    End Sub

    Private Shared Function Row(ByVal title As String) As Map
        Dim map As New Map()
        map.Put("article", title)
        Return map
    End Function

    <Fact>
    Public Sub Maps_insert_update_and_delete_rows()
        SQLite.InsertMap("articles", Row("Alpha"))
        SQLite.InsertMap("articles", Row("O'Brien"))
        ' The copy starts with no articles, so the second insert gets id 2. The apostrophe comes
        ' back intact, and the listed fields are joined by ";" in the order given.
        Assert.Equal("2;O'Brien", SQLite.RecordReadToMv("articles", "article", "O'Brien", "id,article", ";", "text"))
        Dim where As New Map()
        where.Put("id", "1")
        SQLite.UpdateMap("articles", Row("Beta"), where)
        ' The last argument gives the type of the key column: "integer" here and "text" above.
        Assert.Equal("Beta", SQLite.RecordReadToMv("articles", "id", "1", "article", ";", "integer"))
        ' The same where-map selects the row to delete, which leaves only O'Brien.
        SQLite.DeleteMap("articles", where)
        Assert.Equal({"O'Brien"}, SQLite.OpenDataTable("select article from articles;").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub Records_are_found_and_deleted_by_key()
        SQLite.InsertMap("articles", Row("Alpha"))
        Assert.True(SQLite.RecordExists("articles", "article", "Alpha"))
        Assert.False(SQLite.RecordExists("articles", "id", "2", "integer"))
        Assert.True(SQLite.RecordExists("select id from articles where id = 1"))
        Assert.Equal(1, SQLite.RecordCount("select id from articles"))
        Assert.True(SQLite.RecordDelete("articles", "id", "1", "integer"))
        Assert.False(SQLite.RecordExists("articles", "id", "1", "integer"))
        ' A query against a table that does not exist returns Nothing instead of throwing.
        Assert.Null(SQLite.OpenDataTable("select * from missing"))
    End Sub

    ''' <summary>What SQLite.Save and SQLite.Read take: the fields by name, and which of them are dates.</summary>
    Public Class Post
        Public Property ID As Integer = -1
        Public Property IsNew As Boolean
        Public Property Exists As Boolean
        Public Property FieldsToUpdate As String = "*"
        Public Property DateFields As String = "posted"
        Public Property article As String
        Public Property posted As String = ""
    End Class

    <Fact>
    Public Sub Objects_are_saved_and_read_with_all_their_fields()
        SQLite.RunQuery("CREATE TABLE posts (id INTEGER, article TEXT, posted DATETIME)")
        Assert.True(SQLite.Table_Exists("posts"))
        Assert.Equal("id,article,posted", SQLite.Table_FieldNames("posts", False, ","))
        ' After Save, the row is found under id 1, which is the id Read then looks up.
        SQLite.Save("posts", "id", New Post With {.article = "Alpha"})
        Dim read As New Post
        SQLite.Read("posts", "id", "1", SQLite.FieldType.OfInteger, read)
        ' Read sets Exists when the row is found, and fills the properties named like the table's
        ' columns.
        Assert.True(read.Exists)
        Assert.Equal("Alpha", read.article)
    End Sub

    <Fact>
    Public Sub Each_NewParamID_is_stored_and_so_new()
        SQLite.RunQuery("CREATE TABLE Param (TableName TEXT, Sequence INTEGER)")
        ' Each call stores the new sequence in Param, so the second call for the same table
        ' returns 2.
        Assert.Equal(1, SQLite.NewParamID("articles"))
        Assert.Equal(2, SQLite.NewParamID("articles"))
    End Sub

    <Fact>
    Public Sub Pivot_sums_rows_whose_keys_hold_an_apostrophe()
        Dim source As New DataSet()
        Dim sales As DataTable = source.Tables.Add("sales")
        sales.Columns.Add("name")
        sales.Columns.Add("month")
        sales.Columns.Add("amount")
        sales.Rows.Add("O'Brien", "Jan", "5")
        sales.Rows.Add("O'Brien", "Feb", "3")
        Dim names As String = ""
        ' Both O'Brien rows share one key, so they fold into a single row whose amount is 5 + 3 =
        ' 8, summed as a Double.
        Dim pivot As DataTable = SQLite.PivotTable("u", source, "name", "month", "amount", names).Tables(0)
        Assert.Equal(1, pivot.Rows.Count)
        Assert.Equal(8.0, pivot.Rows(0)("amount"))
    End Sub

    <Fact>
    Public Sub Commands_are_built_from_field_lists()
        ' Each listed field becomes "field = @field", and the key field takes the same form in the
        ' WHERE clause.
        Assert.Equal("UPDATE [t] SET a = @a, b = @b WHERE id = @id", SQLite.BuildUpdateCommand("t", "a,b", "id", ","))
        Assert.Equal("INSERT INTO [t] (a,b) VALUES (@a,@b)", SQLite.BuildInsertCommand("t", "a,b", ","))
        ' With no separator argument, ";" splits the list, and names already in brackets are not
        ' bracketed again.
        Assert.Equal("SELECT [a],[b] FROM [t]", SQLite.BuildSelectCommand("t", "a;[b]"))
    End Sub

    <Fact>
    Public Sub ConnectionString_names_the_database_or_the_data_folder()
        SQLite.Database = "articles.db"
        ' A plain file name is quoted as it stands and followed by fixed journal, compression and
        ' version settings.
        Assert.Equal("Data Source='articles.db'; Journal Mode=Off; Compress=False; Version=3;", SQLite.ConnectionString)
        SQLite.Database = "C:\data\articles.db"
        SQLite.UseDataFolder = True
        ' With UseDataFolder True, only the file name is kept, placed after the |DataDirectory|
        ' placeholder.
        Assert.StartsWith("Data Source='|DataDirectory|\articles.db';", SQLite.ConnectionString)
        ' The flag is put back so that later tests using the shared SQLite settings start from the
        ' default.
        SQLite.UseDataFolder = False
    End Sub
End Class
