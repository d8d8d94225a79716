Imports System.IO
Imports Xunit

''' <summary>The program's SQLite helpers against a copy of the shipped articles.db.</summary>
Public Class SQLiteTests

    Public Sub New()
        Dim database As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        File.Copy(Path.Combine(AppPath(), "articles.db"), database)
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
        Assert.Equal("2;O'Brien", SQLite.RecordReadToMv("articles", "article", "O'Brien", "id,article", ";", "text"))
        Dim where As New Map()
        where.Put("id", "1")
        SQLite.UpdateMap("articles", Row("Beta"), where)
        Assert.Equal("Beta", SQLite.RecordReadToMv("articles", "id", "1", "article", ";", "integer"))
        SQLite.DeleteMap("articles", where)
        Assert.Equal({"O'Brien"}, SQLite.OpenDataTable("select article from articles;").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub Records_are_found_and_deleted_by_key()
        SQLite.InsertMap("articles", Row("Alpha"))
        Assert.True(SQLite.RecordExists("articles", "article", "Alpha"))
        Assert.False(SQLite.RecordExists("articles", "id", "2", "integer"))
        Assert.True(SQLite.RecordExists("select id from articles where id = 1"))
        Assert.True(SQLite.RecordDelete("articles", "id", "1", "integer"))
        Assert.False(SQLite.RecordExists("articles", "id", "1", "integer"))
        Assert.Null(SQLite.OpenDataTable("select * from missing"))
    End Sub

    <Fact>
    Public Sub Commands_are_built_from_field_lists()
        Assert.Equal("UPDATE [t] SET a = @a, b = @b WHERE id = @id", SQLite.BuildUpdateCommand("t", "a,b", "id", ","))
        Assert.Equal("INSERT INTO [t] (a,b) VALUES (@a,@b)", SQLite.BuildInsertCommand("t", "a,b", ","))
        Assert.Equal("SELECT [a],[b] FROM [t]", SQLite.BuildSelectCommand("t", "a;[b]"))
    End Sub

    <Fact>
    Public Sub ConnectionString_names_the_database_or_the_data_folder()
        SQLite.Database = "articles.db"
        Assert.Equal("Data Source='articles.db'; Journal Mode=Off; Compress=False; Version=3;", SQLite.ConnectionString)
        SQLite.Database = "C:\data\articles.db"
        SQLite.UseDataFolder = True
        Assert.StartsWith("Data Source='|DataDirectory|\articles.db';", SQLite.ConnectionString)
        SQLite.UseDataFolder = False
    End Sub
End Class
