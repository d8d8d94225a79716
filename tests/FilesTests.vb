Imports System.IO
Imports Xunit

Public Class FilesTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own empty temporary folder,
    ''' which Dispose deletes again.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    <Fact>
    Public Sub File_Token_takes_each_part_of_a_path()
        ' The path mixes a leading "/" with backslash separators, and each token below is cut from
        ' this exact string.
        Dim file As String = "/data\Articles\5\5.html"
        Assert.Equal("5.html", File_Token(file, FileTokenType.FileName))
        Assert.Equal("5", File_Token(file, FileTokenType.FileNameOnly))
        Assert.Equal("/data\Articles\5", File_Token(file, FileTokenType.Path))
        Assert.Equal("html", File_Token(file, FileTokenType.Extension))
        Assert.Equal("/data\Articles\5\5", File_Token(file, FileTokenType.PathAndFile))
        Assert.Equal("5.html", File_Token(file, FileTokenType.HyperText))
        Assert.Equal("/", File_Token(file, FileTokenType.Directory))
        ' With "\" as the separator and the last flag True, only the text after "=" in the final
        ' segment is kept.
        Assert.Equal("page.html", File_Token("links\Home=page.html", FileTokenType.FileName, "\", True))
        Assert.Equal("", File_Token("name.html", FileTokenType.Path))
    End Sub

    <Fact>
    Public Sub File_SizeName_changes_unit_at_each_threshold()
        Assert.Equal("0 Bytes", File_SizeName(0))
        Assert.Equal("1023 Bytes", File_SizeName(1023))
        Assert.Equal("1.00 KB", File_SizeName(1024))
        ' 1572864 is 1.5 × 1024 × 1024, so it falls in the MB band and is shown with two decimals.
        ' 1023 is the last value shown in bytes.
        Assert.Equal("1.50 MB", File_SizeName(1572864))
        Assert.Equal("1.00 GB", File_SizeName(1073741824))
    End Sub

    <Fact>
    Public Sub Dir_Create_makes_nested_folders_and_Dir_Size_adds_them_up()
        ' The path is written with backslashes, yet the next assertion checks for real nested
        ' folders, so Dir_Create must create each missing level.
        Dim nested As String = Folder & "\a\b\c"
        Assert.True(Dir_Create(nested))
        Assert.True(Directory.Exists(Path.Combine(Folder, "a", "b", "c")))
        File.WriteAllText(Path.Combine(Folder, "a", "one.txt"), "12345")
        File.WriteAllText(Path.Combine(Folder, "a", "b", "c", "two.txt"), "123")
        ' The total is 5 + 3 bytes, so Dir_Size counts files in nested subfolders as well as at
        ' the top level.
        Assert.Equal(8L, Dir_Size(Folder))
    End Sub

    <Fact>
    Public Sub File_Update_writes_or_appends_lines_and_File_Data_reads_them()
        ' The "new" folder does not exist yet, so the first File_Update has to create it.
        Dim file As String = Folder & "\new\x.txt"
        Assert.True(File_Update(file, "one", False))
        Assert.True(File_Update(file, "two", True))
        ' Each call writes its text followed by a CRLF. True appends to the file, and False
        ' replaces the whole file.
        Assert.Equal("one" & vbCrLf & "two" & vbCrLf, File_Data(file))
        Assert.True(File_Update(file, "three", False))
        Assert.Equal("three" & vbCrLf, File_Data(file))
        Assert.Equal("", File_Data(Folder & "\missing.txt"))
    End Sub

    <Fact>
    Public Sub File_Copy_names_the_copy()
        Dim source As String = Folder & "\x.txt"
        File.WriteAllText(Path.Combine(Folder, "x.txt"), "x")
        ' With no destination, the copy stays beside the source and is named "Copy of x.txt".
        Assert.True(File_Copy(source))
        Assert.True(File.Exists(Path.Combine(Folder, "Copy of x.txt")))
        Assert.True(File_Copy(source, Folder & "\to"))
        Assert.True(File.Exists(Path.Combine(Folder, "to", "x.txt")))
        Assert.True(File_Copy(source, Folder & "\to", "y.txt"))
        Assert.True(File.Exists(Path.Combine(Folder, "to", "y.txt")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class
