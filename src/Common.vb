' Shared helpers for a Windows Forms program: filling combo boxes, searching and clearing tree
' views, a message box wrapper, status bar and cursor updates, reflection-based property access,
' and an MD5 text hash. Most of the module is a family of "Mv" routines that treat one string as a
' delimited list of items. Depending on the routine, the default delimiter is VM, ";" or ",".
' StrParse fills a 1-based array with index 0 unused, and MvFromMv and MvRemoveBlanks read it from
' index 1. MvField and MvSearch also count positions from 1, while ArraySearch returns a 0-based
' index.
Imports System.Collections.Generic
Imports System.Drawing.Drawing2D
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.Diagnostics
Imports System.Data.SQLite
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports System.Media
Imports System.Runtime.InteropServices.ComTypes

Module Common
    ''' <summary>
    ''' VM is the delimiter that MvFromMv, MvRemoveBlanks and MvFromArray fall back to when they are
    ''' passed an empty Delim.
    ''' </summary>
    Public Property VM As String = Chr(253)
    Public Property FM As String = Chr(254)
    ''' <summary>
    ''' Holds two consecutive double-quote characters.
    ''' </summary>
    Public Property Quote As String = Chr(34) & Chr(34)
    ''' <summary>
    ''' Starts as the machine name; MyMsgBox appends the first space-separated word of this value to
    ''' every message it shows.
    ''' </summary>
    Public UserFullName As String = My.Computer.Name

    ''' <summary>
    ''' Adds the items in list order without skipping duplicates; with cboClear False they go after
    ''' any items already in the box.
    ''' </summary>
    Public Sub CboBoxFromCollection(cboBox As ComboBox, SourceList As List(Of String), Optional ByVal cboClear As Boolean = True)
        If cboClear Then
            cboBox.Items.Clear()
        End If

        For Each elem As String In SourceList
            cboBox.Items.Add(elem)
        Next
    End Sub

    ''' <summary>
    ''' ToolStripComboBox overload with the same behaviour as the ComboBox version above.
    ''' </summary>
    Public Sub CboBoxFromCollection(cboBox As ToolStripComboBox, SourceList As List(Of String), Optional ByVal cboClear As Boolean = True)
        If cboClear Then
            cboBox.Items.Clear()
        End If
        For Each elem As String In SourceList
            cboBox.Items.Add(elem)
        Next
    End Sub

    ''' <summary>
    ''' Searches each root and its subtree depth-first, stopping at the first match. On a match it
    ''' sets NodeOfKey and returns that node's Index within its parent's collection, not a position
    ''' in the whole tree. With no match it returns -1 and leaves NodeOfKey unchanged.
    ''' </summary>
    Public Function TreeViewIndexOfKey(ByRef treeV As TreeView, ByVal strSearch As String, ByRef NodeOfKey As TreeNode) As Integer
        Dim intRetInt As Integer = -1
        Dim tNode As TreeNode

        For Each tNode In treeV.Nodes
            intRetInt = ScanNode(tNode, strSearch, NodeOfKey)
            If intRetInt >= 0 Then Exit For
        Next

        Return intRetInt
    End Function

    ''' <summary>
    ''' The node itself is tested before its children, so a matching parent is found ahead of any
    ''' matching descendant. Any non-negative result ends the loops at every level.
    ''' </summary>
    Private Function ScanNode(ByRef tNode As TreeNode, ByVal strSearch As String, ByRef NodeOfKey As TreeNode) As Integer
        Dim intRetInt As Integer = -1
        Dim subNode As TreeNode

        ' Names are compared case-insensitively, so "Root" matches a search for "ROOT".
        If tNode.Name.ToLower() = strSearch.ToLower() Then
            NodeOfKey = tNode
            Return tNode.Index
        End If

        If tNode.Nodes.Count > 0 Then
            For Each subNode In tNode.Nodes
                intRetInt = ScanNode(subNode, strSearch, NodeOfKey)
                If intRetInt >= 0 Then Exit For
            Next
            Return intRetInt
        Else
            Return intRetInt
        End If
    End Function

    ''' <summary>
    ''' A match is a run of non-whitespace, so "  a b  c " gives 3. Len of Nothing is 0, so Nothing
    ''' returns 0.
    ''' </summary>
    Public Function CountWords(ByVal value As String) As Integer
        ' Count words.
        If Len(value) > 0 Then
            Dim collection As MatchCollection = Regex.Matches(value, "\S+")
            Return collection.Count
        Else
            Return 0
        End If
    End Function

    Public Function MyMsgBox(ByVal strMessage As String, Optional ByVal strButton As String = "o", Optional ByVal strIcon As String = "e", Optional ByVal strHeading As String = "", Optional ByVal ShowShadow As Boolean = False, Optional ByVal Btn1 As String = "", Optional ByVal Btn2 As String = "", Optional ByVal Btn3 As String = "") As MsgBoxResult
        Dim lngStyle As MsgBoxStyle
        Dim lngRetVal As MsgBoxResult

        If Len(strHeading) = 0 Then
            strHeading = AppTitle()
        End If

        ' The name goes before a trailing "." or "?". With UserFullName "PC1", "Saved." becomes
        ' "Saved PC1." and "Continue?" becomes "Continue PC1?". Any other ending, including an
        ' empty message, gets the name plus "." appended, for example "Done" becomes "Done PC1.".
        Select Case Right(strMessage, 1)
            Case "."
                strMessage = Left(strMessage, Len(strMessage) - 1) & " " & MvField(UserFullName, 1, " ") & "."
            Case "?"
                strMessage = Left(strMessage, Len(strMessage) - 1) & " " & MvField(UserFullName, 1, " ") & "?"
            Case Else
                strMessage = strMessage & " " & MvField(UserFullName, 1, " ") & "."
        End Select

        ' Button codes are compared in lower case, so "YNC" and "ync" give the same style.
        Select Case strButton.ToLower

            Case "ync" 'Yes,No,Cancel
                lngStyle = MsgBoxStyle.YesNoCancel

            Case "c" 'Abort, Retry, Ignore

                ' "c" and "ari" both give AbortRetryIgnore. An unrecognised code leaves OkOnly.
                lngStyle = MsgBoxStyle.AbortRetryIgnore
            Case "o" 'OK

                lngStyle = MsgBoxStyle.OkOnly
            Case "oc" 'OK, Cancel

                lngStyle = MsgBoxStyle.OkCancel
            Case "rc" 'Retry Cancel

                lngStyle = MsgBoxStyle.RetryCancel
            Case "yn" 'No Yes

                lngStyle = MsgBoxStyle.YesNo
            Case "ari" 'Abort, Retry, Ignore
                lngStyle = MsgBoxStyle.AbortRetryIgnore
        End Select

        ' The default "e" gives the warning icon (Exclamation). An unrecognised code adds no icon.
        Select Case strIcon.ToLower
            Case "i", "t" 'Information
                ' Button values and icon values occupy separate bits of MsgBoxStyle, so adding an
                ' icon here has the same effect as combining it with Or.
                lngStyle = lngStyle + MsgBoxStyle.Information
            Case "w", "e" 'Warning
                lngStyle = lngStyle + MsgBoxStyle.Exclamation
            Case "c" 'Critical Message
                lngStyle = lngStyle + MsgBoxStyle.Critical
            Case "q" 'Question
                lngStyle = lngStyle + MsgBoxStyle.Question
        End Select

        ' The box is system modal, and the second button is always the default, whatever the
        ' button code.
        lngStyle += MsgBoxStyle.SystemModal

        lngStyle = lngStyle Or MsgBoxStyle.DefaultButton2

        lngRetVal = MsgBox(strMessage, lngStyle, strHeading)

        Return lngRetVal

    End Function

    Public Function AppTitle() As String
        Return My.Application.Info.Title
    End Function

    Public Function AppPath() As String
        Return My.Application.Info.DirectoryPath
    End Function

    Public Function AppVersion() As String
        Return My.Application.Info.Version.ToString
    End Function

    Public Sub Play_SystemSound(ByVal systemSound As System.Media.SystemSound)
        My.Computer.Audio.PlaySystemSound(systemSound)
    End Sub

    ''' <summary>
    ''' Requires an exact, case-sensitive match and returns the 0-based index of the first one, or
    ''' -1 when there is none.
    ''' </summary>
    Public Function ArraySearch(ByRef varArray As String(), ByVal StrSearch As String) As Integer
        Return Array.IndexOf(varArray, StrSearch)
    End Function

    ''' <summary>
    ''' Changes only this form's cursor. HourGlassHide must be called afterwards, on error paths
    ''' too, or the wait cursor stays on the form.
    ''' </summary>
    Public Sub HourGlassShow(ByVal frmObj As System.Windows.Forms.Form)
        frmObj.Cursor = Cursors.WaitCursor
    End Sub
    Public Sub HourGlassHide(ByVal frmObj As System.Windows.Forms.Form)
        frmObj.Cursor = Cursors.Default
    End Sub
    Public Sub StatusProgBarInit(ByVal progBar As ToolStripProgressBar, ByVal totItems As Integer)
        ' A total of zero returns at once and leaves the bar's previous range and value as they
        ' were.
        If totItems = 0 Then
            Exit Sub
        End If

        ' Maximum is set before Value is reset to 0, so the bar restarts empty with a range of 0
        ' to totItems.
        progBar.Maximum = totItems
        progBar.Minimum = 0
        progBar.Value = 0

    End Sub

    ''' <summary>
    ''' The default pos of 5 updates the fifth item. A pos of 0 is treated as 1. An index outside
    ''' the strip's items is swallowed by the empty Catch, so the text silently fails to appear.
    ''' </summary>
    Public Sub StatusMessage(ByVal ss As StatusStrip, Optional ByVal StatusText As String = "", Optional ByVal pos As Integer = 5)
        'pos is the 1-based position of the status strip item to update.

        If pos = 0 Then
            pos = 1
        End If
        Try
            ss.Items.Item(pos - 1).Text = StatusText
        Catch ex As Exception
        End Try
    End Sub

    Public Sub TreeViewClear(ByRef treeV As TreeView)
        ' BeginUpdate and EndUpdate stop the tree repainting while its nodes are removed.
        treeV.BeginUpdate()
        treeV.Nodes.Clear()
        treeV.EndUpdate()
    End Sub

    '- Used to set the property of an object:
    '  propName = Property Name
    '  value = New value
    Public Sub PropertySet(ByVal p As Object, ByVal propName As String, ByVal value As Object)
        Dim objType As Type
        Dim objProperty As PropertyInfo

        ' GetProperty matches public properties by exact, case-sensitive name. A missing or
        ' read-only property is ignored without error, but a value of the wrong type makes
        ' SetValue throw.
        objType = p.GetType
        objProperty = objType.GetProperty(propName)

        If objProperty Is Nothing Then
            Exit Sub
        End If

        If objProperty.CanWrite = True Then
            objProperty.SetValue(p, value, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns a sub-list starting at the 1-based startPos. NumOfItems -1 runs to the last item, -2
    ''' stops before the last item, and any other value takes that many items. For example,
    ''' "a;b;c;d" with ";", startPos 2 and NumOfItems 2 gives "b;c". startPos and the computed end
    ''' must both lie between 1 and the item count.
    ''' </summary>
    Public Function MvFromMv(ByVal strOriginalMv As String, ByVal startPos As Integer, Optional ByVal NumOfItems As Integer = -1, Optional ByVal Delim As String = "") As String
        Dim strOrigArray As String() = {}
        Dim Retstr As String
        Dim x As Integer
        Dim y As Integer
        Retstr = ""

        If Len(Delim) = 0 Then
            Delim = Common.VM
        End If

        ReDim strOrigArray(0)

        ' y is the item count, and after StrParse the items sit at indexes 1 to y.
        y = StrParse(strOrigArray, strOriginalMv, Delim)

        If NumOfItems = -1 Then
            x = y
        ElseIf NumOfItems = -2 Then
            x = y - 1
        Else
            x = startPos + NumOfItems - 1
        End If

        '- Read from start position for specified number of items
        For i = startPos To x
            ' A delimiter follows every item except the one at index x.
            If i = x Then
                Retstr = Retstr & strOrigArray(i)
            Else
                Retstr = Retstr & strOrigArray(i) & Delim
            End If
        Next

        Return Retstr
    End Function

    ''' <summary>
    ''' Tries an exact-case match first, then falls back to scanning all public properties for a
    ''' case-insensitive match. It returns Nothing when no property matches or when the exact match
    ''' cannot be read, so callers cannot tell either case from a property whose value is Nothing.
    ''' </summary>
    Public Function PropertyGet(ByVal p As Object, ByVal propName As String) As Object
        Dim objType As Type
        Dim objProperty As PropertyInfo

        objType = p.GetType()
        objProperty = objType.GetProperty(propName)
        If objProperty Is Nothing Then
            Dim objArray() As PropertyInfo = _
                p.GetType().GetProperties()
            For Each objProperty In objArray
                Dim s As String = objProperty.Name.ToString.ToLower()
                If s = propName.ToLower Then
                    Return objProperty.GetValue(p, Nothing)
                End If
            Next
            Return Nothing
        End If
        If objProperty.CanRead Then
            Return objProperty.GetValue(p, Nothing)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Unlike PropertyGet, only an exact-case name is found. The property's Type is returned as
    ''' Object, or Nothing when the property is absent.
    ''' </summary>
    Public Function PropertyGetType(ByVal p As Object, ByVal propName As String) As Object
        Dim objType As Type
        Dim objProperty As PropertyInfo

        objType = p.GetType
        objProperty = objType.GetProperty(propName)

        If objProperty Is Nothing Then
            Return Nothing
        End If

        Return objProperty.PropertyType

    End Function

    ''' <summary>
    ''' Each item is trimmed, empty items are dropped, and the first occurrence of each item is kept
    ''' in its original order. Contains compares case-sensitively, so " a; b;a;;B" gives "a;b;B". An
    ''' empty string gives "".
    ''' </summary>
    Public Function MvRemoveDuplicates(ByVal StrMvString As String, Optional ByVal Delim As String = ";") As String
        'Remove Duplicate Entries after creating an array containing unique values from List<String>
        Dim strOrigArray As String() = {}
        Dim lngX As Long
        Dim Upper As Long
        Dim stateOfList As New List(Of String)

        strOrigArray = Split(StrMvString, Delim)
        Upper = UBound(strOrigArray)

        For lngX = 0 To Upper
            strOrigArray(lngX) = Trim(strOrigArray(lngX))
            If Len(strOrigArray(lngX)) > 0 Then
                If Not stateOfList.Contains(strOrigArray(lngX)) Then
                    stateOfList.Add(strOrigArray(lngX))
                End If
            End If
        Next

        MvRemoveDuplicates = MvFromCollection(stateOfList, Delim)

        Err.Clear()
    End Function

    ''' <summary>
    ''' Gives the same result as String.Join: the delimiter appears only between items, and an empty
    ''' list returns "".
    ''' </summary>
    Public Function MvFromCollection(ByRef objCollection As List(Of String), ByVal Delimiter As String) As String
        Dim Indx As Long
        MvFromCollection = ""
        For Indx = 0 To objCollection.Count - 1
            If Indx = objCollection.Count - 1 Then
                MvFromCollection = MvFromCollection & objCollection(Indx)
            Else
                MvFromCollection = MvFromCollection & objCollection(Indx) & Delimiter
            End If
            Err.Clear()
        Next
    End Function

    Public Function ListToString(ByRef LstName As List(Of String), Optional ByVal Delim As String = ";") As String
        ' String.Join writes Nothing elements as empty strings, so the delimiters around them stay
        ' in place.
        Return String.Join(Delim, LstName)
    End Function

    ''' <summary>
    ''' Drops items that are empty or all whitespace and keeps the rest untrimmed. Each kept item is
    ''' followed by a delimiter, and RemDelim then strips the final one. With ";", "a; ;b;" gives
    ''' "a;b".
    ''' </summary>
    Public Function MvRemoveBlanks(ByVal strValue As String, Optional ByVal Delim As String = "") As String
        Dim strOrig() As String = {}
        Dim lngMax As Integer
        Dim lng As Integer
        Dim strRetStr As String

        If Len(Delim) = 0 Then
            Delim = Common.VM
        End If

        strRetStr = ""

        ReDim strOrig(0)

        lngMax = StrParse(strOrig, strValue, Delim)
        ' The loop starts at 1 because StrParse leaves index 0 unused.
        For lng = 1 To lngMax
            If Len(strOrig(lng).Trim) > 0 Then
                strRetStr = strRetStr & strOrig(lng) & Delim
            End If
        Next

        Return RemDelim(strRetStr, Delim)
    End Function

    ''' <summary>
    ''' Removes at most one trailing delimiter: "a;;" with ";" becomes "a;". If the text does not
    ''' end with the delimiter, it is returned unchanged.
    ''' </summary>
    Public Function RemDelim(ByVal DataObj As String, ByVal Delimiter As String) As String
        '- Purpose: remove the last delimiter appended to a multivalue variable in a process.
        Dim lenDataObj As Integer
        Dim lenDelimiter As Integer
        Dim strLastElement As String
        lenDataObj = Len(DataObj)
        lenDelimiter = Len(Delimiter)

        strLastElement = Right(DataObj, lenDelimiter) '- Must use 'Right' in case of multiple consecutive delimiters.
        '- Find and replace only the delimiter if it is at the end of the object
        Select Case strLastElement
        Case Delimiter
            Return Left(DataObj, lenDataObj - lenDelimiter)
        Case Else
            Return DataObj
        End Select
    End Function

    ''' <summary>
    ''' Returns the 1-based field, trimmed, so field 2 of "x, y ,z" with "," is "y". -1 selects the
    ''' last field and -2 the one before it. A position past the end gives "", as does empty input.
    ''' fldPos must be at least 1, or -1, or -2 on text with at least two fields.
    ''' </summary>
    Public Function MvField(ByVal strData As String, ByVal fldPos As Integer, ByVal Delim As String) As String
        Dim strOrigArray As String() = {}
        Dim lngFields As Integer
        Dim StrRet As String


        If Len(strData) = 0 Then
            Return ""
        End If

        ' Split keeps empty fields, so with -1, "a;b;" returns "".
        strOrigArray = Split(strData, Delim)
        lngFields = strOrigArray.Length - 1

        Select Case fldPos
        Case -1 ' Last Field
            StrRet = strOrigArray(lngFields).Trim
        Case -2 ' Penultimate Field
            StrRet = strOrigArray(lngFields - 1).Trim
        Case Else
            If (fldPos <= lngFields + 1) Then
                StrRet = strOrigArray(fldPos - 1).Trim
            Else
                StrRet = ""
            End If
        End Select
        Return StrRet
    End Function

    ''' <summary>
    ''' StartingAt defaults to 1 to suit arrays filled by StrParse; ordinary 0-based arrays need 0,
    ''' as MvPrefixBy passes.
    ''' </summary>
    Public Function MvFromArray(ByRef vArray As String(), Optional ByVal Delim As String = "", Optional ByVal StartingAt As Integer = 1, Optional ByVal TrimItem As Boolean = True, Optional ByVal Reverse As Boolean = False, Optional ByVal ExcludeBlank As Boolean = False) As String
        Dim intUpper As Integer
        Dim lng As Integer
        Dim strItem As String
        Dim strRetStr As String = ""

        If Len(Delim) = 0 Then
            Delim = Common.VM
        End If
        MvFromArray = ""

        ' A Nothing array fails IsArray, so the function returns "".
        If IsArray(vArray) = False Then
            Exit Function
        End If

        intUpper = UBound(vArray)


        For lng = StartingAt To intUpper

            strItem = vArray(lng)
            If TrimItem Then
                strItem = strItem.Trim
            End If

            '- Exclude blank items
            If ExcludeBlank And Len(strItem.Trim) = 0 Then
                Continue For
            End If

            ' No delimiter follows the item at intUpper. With ExcludeBlank and ";", {"", "a", " ",
            ' "b", ""} from index 1 builds "a;b;", and the closing strip turns that into "a;b".
            If lng = intUpper Then
                strRetStr = strRetStr & strItem
            Else
                strRetStr = strRetStr & strItem & Delim
            End If
        Next

        ' The forward result is discarded and rebuilt from intUpper down to StartingAt. No
        ' delimiter follows the item at StartingAt.
        If Reverse Then
            strRetStr = ""
            For lng = intUpper To StartingAt Step -1
                strItem = vArray(lng)
                If TrimItem Then
                    strItem = strItem.Trim
                End If

                '- Exclude blank items
                If ExcludeBlank And Len(strItem.Trim) = 0 Then
                    Continue For
                End If

                If lng = StartingAt Then
                    strRetStr = strRetStr & strItem
                Else
                    strRetStr = strRetStr & strItem & Delim
                End If
            Next
        End If
        ' A blank item skipped at the end leaves the delimiter of the item kept before it.
        If ExcludeBlank And strRetStr.EndsWith(Delim) Then strRetStr = Left(strRetStr, Len(strRetStr) - Len(Delim))

        Return strRetStr

    End Function

    ''' <summary>
    ''' Case-insensitive counterpart of PropertySet: it writes every writable public property whose
    ''' name matches propName, ignoring case.
    ''' </summary>
    Private Sub PropertySetLooping(ByVal p As Object, ByVal propName As String, ByVal value As Object)
        Dim objType As Type
        Dim objectprop As PropertyInfo

        objType = p.GetType()

        For Each objectprop In objType.GetProperties
            If objectprop.Name.ToLower = propName.ToLower Then
                If objectprop.CanWrite = True Then
                    objectprop.SetValue(p, value, Nothing)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the first exact, case-sensitive match, or 0 when there is
    ''' none, so "a;b;c" searched for "b" with ";" gives 2.
    ''' </summary>
    Public Function MvSearch(ByVal strMV As String, ByVal StrSearch As String, ByVal Delimiter As String) As Integer
        Dim strOriginalArray() As String = {}
        Dim iRetVal As Integer

        strOriginalArray = Split(strMV, Delimiter)
        iRetVal = ArraySearch(strOriginalArray, StrSearch)
        Return Val(IIf(iRetVal = -1, 0, iRetVal + 1))
    End Function

    ''' <summary>
    ''' Strips any existing brackets before wrapping each item, and always joins the result with
    ''' ",". With ";", "a;[b]" gives "[a],[b]". Spaces are kept inside the brackets, so "a, b" with
    ''' "," gives "[a],[ b]".
    ''' </summary>
    Public Function MvBracket(ByVal fldNames As String, Optional ByVal Delim As String = ",")

        Dim sAr() As String = Split(fldNames, Delim)

        For x = 0 To UBound(sAr)
            sAr(x) = "[" & sAr(x).Replace("[", "").Replace("]", "") & "]"
        Next

        Return Join(sAr, ",")

    End Function

    Public Function MvPrefixBy(ByVal strMV As String, ByVal Prefix As String, Optional ByVal Delim As String = ";") As String
        'Add Prefix to an existing Multivalue string

        Dim strOrigArray As String() = {}
        Dim int As Integer
        Dim intCounter As Integer

        ' Empty items are prefixed too, and Split turns "" into one empty item, so MvPrefixBy("",
        ' "x.") returns "x.".
        strOrigArray = Split(strMV, Delim)
        intCounter = UBound(strOrigArray)
        For int = 0 To intCounter
            strOrigArray(int) = Prefix & strOrigArray(int)
        Next
        ' StartingAt 0 keeps the first item. MvFromArray trims by default, so leading spaces of
        ' the prefix and trailing spaces of each item are removed.
        Return MvFromArray(strOrigArray, Delim, 0)
    End Function

    'Strings
    '--------

    Public Function StrParse(ByRef Retarray As String(), ByVal strText As String, ByVal Delimiter As String, Optional ByVal RedimensionTo As Integer = -1) As Integer
        '- Purpose: Parses a String into array of substrings depending on the delimiter, and
        '           returns the upper bound of Retarray
        Dim OrigArray() As String = {}
        ' Retarray is 1-based: item k lands at index k and index 0 stays Nothing. "a;b;c" with ";"
        ' fills {Nothing, "a", "b", "c"} and returns 3, which equals Retarray's upper bound.
        Dim intUpper As Integer
        Dim x As Integer

        OrigArray = Split(strText, Delimiter)
        intUpper = OrigArray.Length - 1
        ReDim Retarray(intUpper + 1)

        For x = 0 To intUpper
            Retarray(x + 1) = OrigArray(x)
        Next

        ' Resizing keeps the existing items: a smaller size drops items from the end and a larger
        ' one pads with Nothing. The returned count is still the parsed item count.
        If RedimensionTo <> -1 Then
            ReDim Preserve Retarray(RedimensionTo)
        End If

        Return OrigArray.Length
    End Function

    ''' <summary>
    ''' Hashes the UTF-8 bytes with MD5 and returns 32 uppercase hex digits once BitConverter's
    ''' dashes are removed. Any exception, including one from Nothing input, returns "".
    ''' </summary>
    Public Function String_Hash(ByVal plainText As String) As String
        Dim dataToHash As Byte()
        Dim md5 As MD5CryptoServiceProvider
        Dim hashValue As Byte()

        Try
            dataToHash = System.Text.Encoding.UTF8.GetBytes(plainText)
            md5 = New MD5CryptoServiceProvider
            hashValue = md5.ComputeHash(dataToHash)

            Dim hashvalue1 As String = BitConverter.ToString(hashValue)
            hashvalue1 = Replace(hashvalue1, "-", "")

            Return hashvalue1
        Catch
            Return ""
        End Try
    End Function

End Module
