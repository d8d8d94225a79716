Imports Xunit

Public Class MapTests

    <Fact>
    Public Sub Columns_values_and_updates_keep_the_order_of_the_keys()
        Dim map As New Map()
        map.Put("a", 1)
        map.Put("b", map.InSingleQuotes("x"))
        ' Putting "a" again replaces its value but keeps its first position, so every listing
        ' below reads a, then b.
        map.Put("a", 2)
        Assert.Equal("[a],[b]", map.Columns())
        Assert.Equal("@a,@b", map.Values())
        Assert.Equal("[a] = @a,[b] = @b", map.ColumnsUpdate())
        ' InSingleQuotes wraps the value in single quotes, while a number is written bare.
        Assert.Equal("a = 2,b = 'x'", map.ToSQL())
    End Sub

    <Fact>
    Public Sub Append_adds_the_delimiter_only_to_an_existing_key()
        Dim map As New Map()
        map.Append("k", "a", ",")
        ' The first Append only sets the value. The second adds "," before "b" because the key
        ' already exists.
        map.Append("k", "b", ",")
        Assert.Equal("a,b", map.GetItem("k"))
    End Sub

    <Fact>
    Public Sub SetSqlCeCommand_hands_each_value_on_as_a_parameter()
        Dim map As New Map()
        map.Put("id", 7)
        Dim command As New System.Data.SqlServerCe.SqlCeCommand()
        command.Parameters.AddWithValue("@old", "x")
        ' The command's earlier parameters are removed, and each value is added under "@" plus its
        ' key.
        map.SetSqlCeCommand(command)
        Assert.Equal("7", command.Parameters("@id"))
        Assert.False(command.Parameters.ContainsKey("@old"))
    End Sub
End Class
