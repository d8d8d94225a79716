' Stores column-value pairs in an object-keyed dictionary and turns them into SQL fragments,
' command parameters and text. Columns, Values and ColumnsUpdate produce @names that match the
' parameters added by SetSqlCeCommand and SetSqLiteCommand. Leave the map unchanged between
' building the command text and binding the parameters, so the key order stays the same.
' Positional lookups walk the dictionary in enumeration order.
#Region " Imports "

Imports Enumerable = System.Linq.Enumerable

#End Region

Public Class Map
#Region " Private Fields "

    ''' <summary>
    ''' Every method uses this dictionary, and each key becomes a column name and a parameter name
    ''' through ToString.
    ''' </summary>
    Public MapDict As Dictionary(Of Object, Object)
    Public IsInitialized As Boolean = False
    ''' <summary>
    ''' Holds a single double-quote character, used by InQuotes and ToString.
    ''' </summary>
    Private Quote As String = """"

#End Region

#Region " Properties "

    ''' <summary>
    ''' Keys {a, b} give "[a],[b]"; the brackets allow column names with spaces or reserved words.
    ''' </summary>
    Function Columns() As String
        Dim result As New List(Of String)

        For Each kw As KeyValuePair(Of Object, Object) In MapDict
            Dim c As String = kw.Key.ToString
            result.Add("[" & c & "]")
        Next

        Return String.Join(",", result)
    End Function

    Function Values() As String
        Dim result As New List(Of String)

        For Each kw As KeyValuePair(Of Object, Object) In MapDict
            Dim c As String = kw.Key.ToString
            result.Add("@" & c)
        Next

        Return String.Join(",", result)
    End Function

#End Region

#Region " Constructor "

    Public Sub New()
        MapDict = New Dictionary(Of Object, Object)
        IsInitialized = True
    End Sub


#End Region

#Region " Methods "

    Public Function InQuotes(ByVal value As String) As String
        Return "" & Quote & value & Quote
    End Function

    Public Function InSingleQuotes(ByVal value As String) As String
        Return "'" + value + "'"
    End Function

    Public Sub Initialize()
        MapDict = New Dictionary(Of Object, Object)
        IsInitialized = True
    End Sub

    Public Function ContainsKey(sKey As Object) As Boolean
        Return MapDict.ContainsKey(sKey)
    End Function

    ''' <summary>
    ''' A missing key is ignored, not reported.
    ''' </summary>
    Public Sub Remove(sKey As Object)
        If (MapDict.ContainsKey(sKey) = True) Then
            MapDict.Remove(sKey)
        End If
    End Sub

    'list of keys
    Public Function Keys() As List(Of Object)
        Dim result As New List(Of Object)
        result = Enumerable.ToList(MapDict.Keys)
        Return result
    End Function

    ''' <summary>
    ''' Returns -1 when k is absent, and a string k only matches keys equal to it, so a numeric key
    ''' 1 is not found by "1".
    ''' </summary>
    Public Function KeyPosition(k As String) As Integer
        Dim lKeys As List(Of Object) = Keys()
        Return lKeys.IndexOf(k)
    End Function

    Public Sub Put(sKey As Object, sValue As Object)
        If (MapDict.ContainsKey(sKey) = True) Then
            MapDict(sKey) = sValue
        Else
            MapDict.Add(sKey, sValue)
        End If
    End Sub

    Public Sub Append(sKey As Object, sValue As Object, Delim As Object)
        If (MapDict.ContainsKey(sKey) = True) Then
            ' When k holds "a", Append(k, "b", ";") stores "a;b", and the & operator turns the
            ' stored value into a string whatever its original type.
            MapDict(sKey) = MapDict(sKey) & Delim & sValue
        Else
            MapDict.Add(sKey, sValue)
        End If
    End Sub

    Public Function Size() As Integer
        Return MapDict.Count
    End Function

    Public Function GetItem(sKey As Object) As Object

        If (MapDict.ContainsKey(sKey) = True) Then
            Return MapDict(sKey)
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Counts entries from 0, so a negative or too-large position returns Nothing.
    ''' </summary>
    Public Function GetKeyAt(fPos As Integer) As Object

        Dim i As Integer = 0
        For Each kw As KeyValuePair(Of Object, Object) In MapDict
            If (fPos = i) Then
                Return kw.Key
            End If
            i = i + 1
        Next

        Return Nothing
    End Function

    Public Function GetValueAt(fPos As Integer) As Object

        Dim i As Integer = 0
        For Each kw As KeyValuePair(Of Object, Object) In MapDict
            If (fPos = i) Then
                Return kw.Value
            End If
            i = i + 1
        Next

        Return Nothing
    End Function

    Function ColumnsUpdate() As String
        Dim result As New List(Of String)

        For Each kw As KeyValuePair(Of Object, Object) In MapDict
            Dim c As String = kw.Key.ToString
            result.Add("[" & c & "] = @" & c)
        Next

        Return String.Join(",", result)
    End Function

    Public Sub SetSqlCeCommand(ByRef sCommand As System.Data.SqlServerCe.SqlCeCommand, Optional bClear As Boolean = True)

        If bClear = True Then sCommand.Parameters.Clear()

        For Each kw As KeyValuePair(Of Object, Object) In MapDict

            Dim key As String = kw.Key.ToString
            Dim val As String = kw.Value.ToString
            sCommand.Parameters.AddWithValue("@" & key, val)

        Next

    End Sub

    Public Sub SetSqLiteCommand(ByRef sCommand As System.Data.SQLite.SQLiteCommand, Optional bClear As Boolean = True)

        If bClear = True Then sCommand.Parameters.Clear()

        For Each kw As KeyValuePair(Of Object, Object) In MapDict

            Dim key As String = kw.Key.ToString
            Dim val As String = kw.Value.ToString
            sCommand.Parameters.AddWithValue("@" & key, val)

        Next

    End Sub

    ''' <summary>
    ''' Entries a=1 and b=2 give a="1" b="2", and Trim drops the space after the last pair.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim result As New Text.StringBuilder

        For Each kw As KeyValuePair(Of Object, Object) In MapDict
            Dim key As String = kw.Key.ToString
            Dim val As String = kw.Value.ToString
            result.Append(key) _
            .Append("=") _
            .Append(Quote) _
            .Append(val) _
            .Append(Quote) _
            .Append(" ")
        Next

        Return result.ToString.Trim
    End Function

    ''' <summary>
    ''' Values are inserted without quotes, so wrap text values with InQuotes or InSingleQuotes
    ''' before Put; a=1 and b='x' give "a = 1,b = 'x'".
    ''' </summary>
    Public Function ToSQL() As String
        Dim result As New Text.StringBuilder
        Dim i As Integer
        i = 0
        For Each kw As KeyValuePair(Of Object, Object) In MapDict
            i = i + 1
            Dim key As String = kw.Key.ToString
            result.Append(key) _
            .Append(" = ") _
            .Append(kw.Value)

            If i <> MapDict.Count Then result.Append(",")
        Next

        Return result.ToString.Trim
    End Function

    ''' <summary>
    ''' Keys and values are trimmed and joined as comma-separated key:value pairs with no braces or
    ''' quotes added, for example a:1,b:2.
    ''' </summary>
    Public Function ToJSON() As String
        'generates json from object
        Dim result As New Text.StringBuilder
        Dim i As Integer
        i = 0

        For Each kw As KeyValuePair(Of Object, Object) In MapDict
            i = i + 1
            result.Append(kw.Key.ToString.Trim) _
                  .Append(":") _
                  .Append(kw.Value.ToString.Trim)
            If (i <> MapDict.Count) Then result.Append(",")
        Next

        Return result.ToString

    End Function
#End Region

End Class
