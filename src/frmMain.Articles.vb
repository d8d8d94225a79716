' Keeps a tree of articles in step with an SQLite "articles" table and with one folder per article
' under articlesPath, which holds ID.html, a BAK subfolder and a copy of quote.gif. Loading the
' form opens the database and builds the tree. Renaming a node inserts or updates its row.
' ReadArticle loads an article's HTML into the design-mode browser txtContent and into the source
' view txtHTML, then rebuilds the article's Links and Media child nodes from the loaded DOM.
' Nearly every method overwrites the shared fields articleID, articlePath, articleFile, articleBaK
' and articleContent, so they always hold whatever the last call set. Timer1 is switched off
' around edits and tree changes and switched on again afterwards.
Imports CodeProject.[Shared]
Imports System.IO
Imports mshtml
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Global Declearations"

#End Region

#Region "Form Event Handlers"
    ''' <summary>
    ''' Adds a placeholder node with key "new" under the root and opens its label for editing. No
    ''' row, folder or child nodes exist yet; treeArticles_AfterLabelEdit creates them when it sees
    ''' the "new" prefix.
    ''' </summary>
    Private Sub cmdNewArticle_Click(sender As Object, e As EventArgs) Handles cmdNewArticle.Click
        Dim rootNode As TreeNode

        Timer1.Enabled = False
        rootNode = treeArticles.Nodes("root")
        SelectedArticle = rootNode.Nodes.Add("new", "New Article", "page", "page")
        SelectedArticle.EnsureVisible()
        treeArticles.SelectedNode = SelectedArticle
        ' BeginEdit only works while the tree allows label editing, so LabelEdit is switched on
        ' first.
        treeArticles.LabelEdit = True
        If Not SelectedArticle.IsEditing Then SelectedArticle.BeginEdit()

        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' The articles folder is created before any article folder is made inside it, and the
    ''' connection is opened before RefreshArticles queries the table.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' A Double quotient is rounded to an Integer here, so a width of 801 gives a distance of
        ' 200.
        SplitContainer1.SplitterDistance = SplitContainer1.Width / 4
        SplitContainer2.SplitterDistance = SplitContainer2.Width / 2
        Dir_Create(articlesPath)
        SQLite.UseDataFolder = False
        SQLite.Database = "articles.db"
        SQLite.OpenConnection("", "", "", False, False)
        RefreshArticles()
        Dim items As List(Of String)
        items = Speech.GetVoices()
        CboBoxFromCollection(cboVoices, items, True)
    End Sub

    ''' <summary>
    ''' A cancelled edit gives a Nothing label, and then the handler does nothing. An empty label,
    ''' or one with a listed character, is refused and the node is put back into edit mode.
    ''' </summary>
    Private Sub treeArticles_AfterLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles treeArticles.AfterLabelEdit
        If Not e.Label Is Nothing Then
            If e.Label.Length > 0 Then
                If e.Label.IndexOfAny(New Char() {CChar("@"), CChar("."), CChar(","), CChar("!"), _
                    CChar("\"), CChar(":"), CChar("*"), CChar("?"), _
                    CChar("<"), CChar(">"), CChar("|"), CChar("/")}) = -1 Then
                    e.Node.EndEdit(False)
                    articleTitle = e.Label
                    ' The title is cut to 255 characters and then trimmed, so it never exceeds
                    ' 255.
                    articleTitle = Microsoft.VisualBasic.Left(articleTitle, 255)
                    articleTitle = articleTitle.Trim
                    articleKey = e.Node.Name
                    ' Article keys are built as "article-" & ID, so "article-12" gives prefix
                    ' "article" and ID "12". A node just added by cmdNewArticle has the key "new"
                    ' and no ID part until its row is inserted below.
                    articlePrefix = MvField(articleKey, 1, "-")
                    articleID = MvField(articleKey, 2, "-")
                    ' Only the "new" and "article" prefixes reach the database. Renaming a zips-,
                    ' images-, links- or media node changes only the tree text.
                    Select Case articlePrefix
                        Case "new"
                            Dim oMap As New Map()
                            oMap.Put("article", articleTitle)
                            SQLite.InsertMap("articles", oMap)
                            ' The new row's id is the highest, as ids only grow; titles may repeat.
                            ' It must be known before PrepareArticle, because the folder and HTML
                            ' file are named after it.
                            articleID = SQLite.TableMaxValue("articles", "id").ToString
                            ' The node gets a real key so that GetArticleID and the other key
                            ' parsers can find the ID. PrepareArticle then adds the child nodes
                            ' and the folder, and ReadArticle loads the blank template.
                            e.Node.Name = "article-" & articleID
                            PrepareArticle(e.Node, articleID, articleTitle)
                            ReadArticle(articleID)
                        Case "article"
                            articleKey = e.Node.Name
                            articleID = MvField(articleKey, 2, "-")
                            Dim oMap As New Map()
                            oMap.Put("article", articleTitle)
                            Dim oWhere As New Map
                            oWhere.Put("ID", articleID)
                            ' The row is matched by ID, not by title, so duplicate titles do not
                            ' clash.
                            SQLite.UpdateMap("articles", oMap, oWhere)
                            ReadArticle(articleID)
                    End Select
                Else
                    ' Cancel the label edit action, inform the user, and 
                    ' place the node in edit mode again. 
                    e.CancelEdit = True
                    MessageBox.Show("Invalid tree node label." & vbCr & "The invalid characters are: '@', '.', ',', '!', '?', '>', '<', '|', '*', ':', '\', '/'", "Article Edit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Node.BeginEdit()
                End If
            Else
                ' Cancel the label edit action, inform the user, and 
                ' place the node in edit mode again. 
                e.CancelEdit = True
                MessageBox.Show("Invalid tree node label." & vbCr & "The label cannot be blank", "Article Edit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Node.BeginEdit()
            End If
        End If
    End Sub

    Private Sub cmdRefreshArticles_Click(sender As Object, e As EventArgs) Handles cmdRefreshArticles.Click
        ' RefreshArticles does not switch Timer1 back on; it stays off until ReadArticle runs
        ' again.
        Timer1.Enabled = False

        RefreshArticles()
    End Sub


#End Region

#Region "Article Tree Views"
    ''' <summary>
    ''' Parses the ID as the second "-" field of the selected node's key. Any child node key works
    ''' as well: "images-12" or "media-12-3" both give ID "12". Returns "" when no node is selected,
    ''' and leaves the fields unchanged in that case.
    ''' </summary>
    Private Function GetArticlePath() As String
        SelectedArticle = treeArticles.SelectedNode
        ' TypeName returns "Nothing" for an empty reference, so this is the no-selection test.
        If TypeName(SelectedArticle) = "Nothing" Then
            Return ""
        End If

        articleKey = SelectedArticle.Name
        articleID = MvField(articleKey, 2, "-")
        articlePath = articlesPath & "\" & articleID
        articleBaK = articlePath & "\BAK"
        Return articlePath
    End Function
    ''' <summary>
    ''' For example, with articlesPath "C:\A" and key "article-7", this returns "C:\A\7\7.html" and
    ''' sets articleBaK to "C:\A\7\BAK".
    ''' </summary>
    Private Function GetArticleFile() As String
        SelectedArticle = treeArticles.SelectedNode
        If TypeName(SelectedArticle) = "Nothing" Then
            Return ""
        End If

        articleKey = SelectedArticle.Name
        articleID = MvField(articleKey, 2, "-")
        articlePath = articlesPath & "\" & articleID
        articleFile = articlePath & "\" & articleID & ".html"
        articleBaK = articlePath & "\BAK"
        Return articleFile
    End Function
    ''' <summary>
    ''' Sets SelectedArticle as a side effect, which cmdResetArticle_Click later reads for the
    ''' node's title.
    ''' </summary>
    Private Function GetArticleID() As String
        SelectedArticle = treeArticles.SelectedNode
        If TypeName(SelectedArticle) = "Nothing" Then
            Return ""
        End If

        articleKey = SelectedArticle.Name
        articleID = MvField(articleKey, 2, "-")
        Return articleID
    End Function
    ''' <summary>
    ''' Loads an article by ID and fills status bar slots 2 to 5: words, last saved, size and
    ''' location. When the HTML file is missing, both views are cleared instead.
    ''' </summary>
    Public Sub ReadArticle(ByVal ID As String)
        HourGlassShow(Me)

        articlePath = articlesPath & "\" & ID
        articleBaK = articlePath & "\BAK"
        articleFile = articlePath & "\" & ID & ".html"
        If File_Exists(articleFile) Then
            articleContent = File_Data(articleFile)
            txtContent.DocumentText = articleContent
            articleWords = CountWords(articleContent)
            StatusMessage(StatusBar, "Words: " & articleWords & " |", 2)
            ' Turning on design mode through the underlying MSHTML document makes the page
            ' editable in place.
            txtContent.ActiveXInstance.document.designmode = "On"
            txtContent.Tag = articleFile
            ' Links and media are read from txtContent's DOM, so they wait until the DocumentText
            ' set above has loaded.
            Do While txtContent.ReadyState <> WebBrowserReadyState.Complete
                Application.DoEvents()
            Loop
            GetArticleLinks(ID)
            GetArticleMedia(ID)
            ' The size covers the whole article folder, including BAK and any media copied in, not
            ' just the HTML file.
            Dim totalBytes As Long = Dir_Size(articlePath)
            Dim byteName As String = File_SizeName(totalBytes)
            StatusMessage(StatusBar, "Location: " & txtContent.Tag & " |", 5)
            StatusMessage(StatusBar, "Size: " & byteName & "|", 4)
            StatusMessage(StatusBar, "Last Saved: " & File_LastModifiedTime(articleFile) & "|", 3)
            SetHTML(articleContent)
        Else
            SetHTML("")
            StatusMessage(StatusBar, "Words: 0 |", 2)
            StatusMessage(StatusBar, "Location: |", 5)
            StatusMessage(StatusBar, "Last Saved: " & File_LastModifiedTime(articleFile) & "|", 3)
            StatusMessage(StatusBar, "Size: |", 4)
        End If
        Timer1.Enabled = True
        ' Speech from a previously shown article is stopped once a new one is loaded.
        StopSpeaking()

        HourGlassHide(Me)
    End Sub
    ''' <summary>
    ''' Puts raw HTML into the source view and reapplies HTML syntax highlighting after each text
    ''' change.
    ''' </summary>
    Public Sub SetHTML(ByVal articleData As String)
        txtHTML.Text = articleData
        txtHTML.SetHighlighting("HTML")
    End Sub

    ''' <summary>
    ''' Used for a node that is already in the tree, which is the freshly renamed new article. It
    ''' adds the three child nodes keyed by ID and makes sure the folder, BAK, quote.gif and HTML
    ''' file exist. An existing HTML file is never overwritten; only a missing one gets the
    ''' blankArticle template.
    ''' </summary>
    Public Sub PrepareArticle(ByVal newNode As TreeNode, ByVal ID As String, ByVal Title As String)
        Dim zipsNode As TreeNode
        Dim imagesNode As TreeNode
        Dim linksNode As TreeNode

        zipsNode = newNode.Nodes.Add("zips-" & ID, "Zip Files", "zip", "zip")
        imagesNode = newNode.Nodes.Add("images-" & ID, "Media", "camera", "camera")
        linksNode = newNode.Nodes.Add("links-" & ID, "Links", "link", "link")

        articlePath = articlesPath & "\" & ID
        articleBaK = articlePath & "\BAK"
        Dir_Create(articlePath)
        Dir_Create(articleBaK)
        File_CopyToFolder(AppPath() & "\quote.gif", articlePath)
        articleFile = articlePath & "\" & ID & ".html"
        If Not File_Exists(articleFile) Then
            articleContent = File_Data(blankArticle)
            File_Update(articleFile, articleContent, False)
        End If
    End Sub

    ''' <summary>
    ''' Does the same work as PrepareArticle, but first creates the "article-ID" node itself.
    ''' Because RefreshArticles calls this for every row, each refresh also recreates any missing
    ''' folder or HTML file.
    ''' </summary>
    Public Sub AddArticle(ByVal rootNode As TreeNode, ByVal ID As String, ByVal Title As String)
        Dim articleNode As TreeNode
        Dim zipsNode As TreeNode
        Dim imagesNode As TreeNode
        Dim linksNode As TreeNode

        articleNode = rootNode.Nodes.Add("article-" & ID, Title, "page", "page")
        zipsNode = articleNode.Nodes.Add("zips-" & ID, "Zip Files", "zip", "zip")
        imagesNode = articleNode.Nodes.Add("images-" & ID, "Media", "camera", "camera")
        linksNode = articleNode.Nodes.Add("links-" & ID, "Links", "link", "link")

        articlePath = articlesPath & "\" & ID
        articleBaK = articlePath & "\BAK"
        Dir_Create(articlePath)
        Dir_Create(articleBaK)
        File_CopyToFolder(AppPath() & "\quote.gif", articlePath)
        articleFile = articlePath & "\" & ID & ".html"
        If Not File_Exists(articleFile) Then
            articleContent = File_Data(blankArticle)
            File_Update(articleFile, articleContent, False)
        End If
    End Sub

    ''' <summary>
    ''' Clears both views and rebuilds the whole tree from the table. DoEvents after each row keeps
    ''' the form responsive during long loads.
    ''' </summary>
    Sub RefreshArticles()
        Dim rows As DataTable

        HourGlassShow(Me)

        SetHTML("")
        txtContent.DocumentText = ""
        TreeViewClear(treeArticles)
        rootNode = treeArticles.Nodes.Add("root", "Articles", "articles", "articles")
        ' Rows are ordered by title, so the tree order follows titles, not IDs.
        rows = SQLite.OpenDataTable("select id,article from articles order by article;")
        For Each row As DataRow In rows.Rows
            articleID = row("id").ToString
            articleTitle = row("article").ToString
            AddArticle(rootNode, articleID, articleTitle)
            Application.DoEvents()
        Next

        rootNode.Expand()
        ' Root children are exactly one per row, so this count equals the number of articles.
        StatusMessage(StatusBar, "Articles: " & rootNode.Nodes.Count & " |", 1)
        StatusMessage(StatusBar, "Words: 0 |", 2)
        HourGlassHide(Me)
    End Sub

  
    ''' <summary>
    ''' Only the HTML file is replaced with the template. Media files and BAK in the folder are left
    ''' as they are.
    ''' </summary>
    Private Sub cmdResetArticle_Click(sender As Object, e As EventArgs) Handles cmdResetArticle.Click
        If Len(GetArticleID()) = 0 Then
            MyMsgBox("You have not selected any article to reset yet!", "o", "e", "", False, "", "", "")
            Exit Sub
        End If

        Dim result As MsgBoxResult

        ' The Yes and No cases are the only ones handled; any other result leaves the article
        ' untouched.
        result = MyMsgBox("Reset: " & SelectedArticle.Text & vbCrLf & vbCrLf & "Are you sure that you want to reset this article. All the article contents will be reset. You cannot undo this action. Continue?", "yn", "q", "", False, "", "", "")
        Select Case result
            Case MsgBoxResult.No
                Exit Sub
            Case MsgBoxResult.Yes
                Timer1.Enabled = False

                articleFile = GetArticleFile()
                articleID = GetArticleID()
                File_Delete(articleFile)
                articleContent = File_Data(blankArticle)
                File_Update(articleFile, articleContent, False)
                articlePath = articlesPath & "\" & articleID
                articleBaK = articlePath & "\BAK"
                Dir_Create(articlePath)
                Dir_Create(articleBaK)
                File_CopyToFolder(AppPath() & "\quote.gif", articlePath)
                Timer1.Enabled = True
                ' Reloading re-reads the template and rebuilds the Links and Media nodes, which
                ' become empty if the template has no links or images.
                ReadArticle(articleID)
        End Select
    End Sub

#End Region

#Region "Toolbar Menu Handlers"
    Private Sub cmdHideTree_Click(sender As Object, e As EventArgs) Handles cmdHideTree.Click
        Splits()
    End Sub

    ''' <summary>
    ''' Toggles the tree panel, then resets both splitters to a quarter and a half of their current
    ''' widths.
    ''' </summary>
    Private Sub Splits()
        Dim toggle = SplitContainer1.Panel1Collapsed

        If toggle = True Then
            SplitContainer1.Panel1Collapsed = False
        Else
            SplitContainer1.Panel1Collapsed = True
        End If

        SplitContainer1.SplitterDistance = SplitContainer1.Width / 4
        SplitContainer2.SplitterDistance = SplitContainer2.Width / 2

    End Sub
#End Region

#Region "Article Basic Events"
    Private Sub cmdCut_Click(sender As Object, e As EventArgs) Handles cmdCut.Click
        RunCommand("Cut")
    End Sub

  
    Private Sub cmdBold_Click(sender As Object, e As EventArgs) Handles cmdBold.Click
        RunCommand("Bold")
    End Sub

    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
        RunCommand("Copy")
    End Sub

    Private Sub cmdPaste_Click(sender As Object, e As EventArgs) Handles cmdPaste.Click
        RunCommand("Paste")
    End Sub

    ''' <summary>
    ''' Runs a named MSHTML editing command such as "Bold" or "JustifyCenter" on the current
    ''' selection. Focus is returned to the body, and the result is saved after every command.
    ''' </summary>
    Private Sub RunCommand(ByVal sCommand As String)

        Try
            ' If ExecCommand or SaveContent throws, the message names the command and Timer1 is
            ' turned on again.
            Timer1.Enabled = False
            txtContent.Document.ExecCommand(sCommand, False, "")
            txtContent.Document.Body.Focus()
            SaveContent()
            Timer1.Enabled = True

        Catch ex As System.Exception
            MyMsgBox("The command could not be executed!", "o", "e", sCommand, False, "", "", "")
            Timer1.Enabled = True

        End Try
    End Sub

    ''' <summary>
    ''' Wraps the current selection in a blockquote of class "quote" that starts with a "Quote:" div
    ''' of class "op". For example, a selected "&lt;b&gt;hi&lt;/b&gt;" becomes &lt;blockquote
    ''' class="quote"&gt;&lt;div
    ''' class="op"&gt;Quote:&lt;/div&gt;&lt;b&gt;hi&lt;/b&gt;&lt;/blockquote&gt;, which replaces the
    ''' selection.
    ''' </summary>
    Private Sub cmdBlockQuote_Click(sender As Object, e As EventArgs) Handles cmdBlockQuote.Click
        Timer1.Enabled = False
        Dim d As IHTMLDocument2
        Dim divElement As IHTMLElement
        Dim selectedRange As IHTMLTxtRange
        Dim html As New StringBuilder

        html.Append("<div class=")
        html.Append("""")
        html.Append("op")
        html.Append("""")
        html.Append(">Quote:</div>")

        d = txtContent.Document.DomDocument
        selectedRange = d.selection.createRange
        divElement = d.createElement("blockquote")
        divElement.setAttribute("class", "quote", 1)
        divElement.innerHTML = html.ToString + selectedRange.htmlText
        selectedRange.pasteHTML(divElement.outerHTML)
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub cmdIndentRight_Click(sender As Object, e As EventArgs) Handles cmdIndentRight.Click
        RunCommand("Indent")
    End Sub

    Private Sub cmdItalic_Click(sender As Object, e As EventArgs) Handles cmdItalic.Click
        RunCommand("Italic")
    End Sub

    Private Sub cmdAlignCenter_Click(sender As Object, e As EventArgs) Handles cmdAlignCenter.Click
        RunCommand("JustifyCenter")
    End Sub

    Private Sub cmdAlignLeft_Click(sender As Object, e As EventArgs) Handles cmdAlignLeft.Click
        RunCommand("JustifyLeft")
    End Sub

    Private Sub cmdAlignRight_Click(sender As Object, e As EventArgs) Handles cmdAlignRight.Click
        RunCommand("JustifyRight")
    End Sub

#End Region

#Region "Private Media Handlers"
    ''' <summary>
    ''' Turns each image src that is not a file URL into a path inside the article folder; for
    ''' example, "pic.png" becomes articlePath &amp; "\pic.png". The article path comes from the
    ''' selected node, not from an ID argument.
    ''' </summary>
    Private Sub SetArticleMedia()
        Dim src As String
        Dim filePath As String
        Dim elm As HTMLImg
        Dim counter As Integer = 0

        HourGlassShow(Me)

        Dim d As IHTMLDocument2
        d = txtContent.Document.DomDocument

        articlePath = GetArticlePath()
        For Each elm In d.images
            If elm IsNot Nothing Then
                src = elm.src
                ' The "about:" prefix is removed from each src before it is tested or used.
                src = src.Replace("about:", "")
                If InStr(src, "file:///") <= 0 Then
                    filePath = articlePath & "\" & src
                    elm.src = filePath
                End If
            End If
            Application.DoEvents()
        Next

        HourGlassHide(Me)
    End Sub

    ''' <summary>
    ''' Rebuilds the children of the first node keyed "images-ID", one per non-null image, keyed
    ''' "media-ID-n" with n counting from 1. If no such node exists, nothing changes.
    ''' </summary>
    Private Sub GetArticleMedia(ByVal ID As String)
        Dim srcFile As String
        Dim aNodes() As TreeNode
        Dim nodeFound As Boolean = False
        Dim articleNode As TreeNode = Nothing
        Dim elm As HTMLImg
        Dim src As String
        Dim srcName As String
        Dim sKey As String

        HourGlassShow(Me)
        aNodes = treeArticles.Nodes.Find("images-" & ID, True)
        For z As Integer = 0 To aNodes.Length - 1
            articleNode = aNodes(z)
            nodeFound = True
            Exit For
        Next
        If nodeFound = True Then
            Dim counter As Integer = 0
            articleNode.Nodes.Clear()

            Dim d As IHTMLDocument2
            d = txtContent.Document.DomDocument

            For Each elm In d.images
                If elm IsNot Nothing Then
                    src = elm.src
                    src = src.Replace("about:", "")
                    counter = counter + 1
                    sKey = "media-" & ID & "-" & counter
                    If InStr(src, "file:///") > 0 Then
                        srcFile = src.Replace("file:///", "")
                        srcFile = srcFile.Replace("/", "\")
                        articlePath = articlesPath & "\" & ID
                        articleBaK = articlePath & "\BAK"
                        File_CopyToFolder(srcFile, articlePath)
                        srcName = File_Token(srcFile, FileTokenType.FileName, "\", False)
                        elm.src = srcName
                        articleNode.Nodes.Add(sKey, srcName, "camera", "camera")
                    Else
                        articleNode.Nodes.Add(sKey, src, "camera", "camera")
                    End If
                End If
                Application.DoEvents()
            Next
        End If
        HourGlassHide(Me)
    End Sub
    ''' <summary>
    ''' Performs the same copy and src rewrite as GetArticleMedia, but leaves the tree alone.
    ''' </summary>
    Private Sub UnsetArticleMedia(ByVal ID As String)
        Dim srcFile As String
        Dim srcName As String
        Dim src As String
        Dim elm As HTMLImg
        Dim counter As Integer = 0

        HourGlassShow(Me)

        Dim d As IHTMLDocument2
        d = txtContent.Document.DomDocument

        For Each elm In d.images
            If elm IsNot Nothing Then
                src = elm.src
                src = src.Replace("about:", "")
                If InStr(src, "file:///") > 0 Then
                    srcFile = src.Replace("file:///", "")
                    srcFile = srcFile.Replace("/", "\")
                    articlePath = articlesPath & "\" & ID
                    articleBaK = articlePath & "\BAK"
                    File_CopyToFolder(srcFile, articlePath)
                    srcName = File_Token(srcFile, FileTokenType.FileName, "\", False)
                    elm.src = srcName
                End If
            End If
            Application.DoEvents()
        Next
        HourGlassHide(Me)
    End Sub

   
    ''' <summary>
    ''' Rebuilds the first "links-ID" node with one child per link in the loaded document, keyed
    ''' "link-ID-n", whose text is the link's href. If the node is not found, nothing changes.
    ''' </summary>
    Private Sub GetArticleLinks(ByVal ID As String)
        Dim srcURL As String
        Dim aNodes() As TreeNode
        Dim nodeFound As Boolean = False
        Dim articleNode As TreeNode = Nothing
        Dim sName As String


        HourGlassShow(Me)
        aNodes = treeArticles.Nodes.Find("links-" & ID, True)
        For z As Integer = 0 To aNodes.Length - 1
            articleNode = aNodes(z)
            nodeFound = True
            Exit For
        Next
        If nodeFound = True Then
            Dim counter As Integer = 0
            articleNode.Nodes.Clear()
            For Each link As HtmlElement In txtContent.Document.Links
                counter = counter + 1
                sName = "link-" & ID & "-" & counter
                srcURL = link.GetAttribute("href")
                articleNode.Nodes.Add(sName, srcURL, "link", "link")
                Application.DoEvents()
            Next

        End If
        HourGlassHide(Me)
    End Sub

#End Region

End Class
