Imports Xunit

Public Class CommonTests

    <Fact>
    Public Sub Multivalue_fields_are_read_by_one_based_position()
        ' Positions count from 1, and the spaces around a field are trimmed, so " b " comes back
        ' as "b".
        Assert.Equal("b", MvField("a- b -c", 2, "-"))
        ' A negative position counts back from the last field, so -1 gives "c" and -2 gives "b".
        Assert.Equal("c", MvField("a-b-c", -1, "-"))
        Assert.Equal("b", MvField("a-b-c", -2, "-"))
        ' A position past the last field gives "" rather than an error. So does any position in an
        ' empty string.
        Assert.Equal("", MvField("new", 2, "-"))
        Assert.Equal("", MvField("", 1, "-"))
        Dim items() As String = {}
        Assert.Equal(3, StrParse(items, "a;b;c", ";"))
        ' StrParse fills the array from index 1, leaves index 0 as Nothing, and returns the number
        ' of fields.
        Assert.Equal({Nothing, "a", "b", "c"}, items)
        Assert.Equal("b|c", MvFromMv("a|b|c|d", 2, 2, "|"))
        ' A count of -1 runs to the last field. A count of -2 stops one field before it.
        Assert.Equal("b|c|d", MvFromMv("a|b|c|d", 2, -1, "|"))
        Assert.Equal("b|c", MvFromMv("a|b|c|d", 2, -2, "|"))
    End Sub

    <Fact>
    Public Sub Trailing_delimiters_blanks_and_duplicates_are_dropped()
        Assert.Equal("a;b;", RemDelim("a;b;;", ";"))
        Assert.Equal("a;b", RemDelim("a;b", ";"))
        Assert.Equal("a; b", MvRemoveBlanks("a;; ; b;", ";"))
        ' Fields are trimmed before they are compared, and the comparison is case-sensitive. So
        ' "a" and " b" lose their repeats but "B" stays, and blank fields are dropped.
        Assert.Equal("a;b;B", MvRemoveDuplicates("a; b;a;;B", ";"))
        Assert.Equal("a;b", MvFromArray({"a", "b", " "}, ";", 0, True, False, True))
        Assert.Equal("b;a", MvFromArray({" ", "a", "b"}, ";", 0, True, True, True))
    End Sub

    <Fact>
    Public Sub Field_lists_are_prefixed_bracketed_and_searched()
        Assert.Equal("@a,@b", MvPrefixBy("a,b", "@", ","))
        Assert.Equal("[a],[b]", MvBracket("a;[b]", ";"))
        Assert.Equal(2, MvSearch("a,b,c", "b", ","))
        Assert.Equal(0, MvSearch("a,b,c", "B", ","))
    End Sub

    <Fact>
    Public Sub Words_are_counted_and_strings_hashed()
        Assert.Equal(3, CountWords("  one two" & vbTab & "three "))
        Assert.Equal(0, CountWords(Nothing))
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", String_Hash("abc"))
        Assert.Equal("", String_Hash(Nothing))
    End Sub
End Class
