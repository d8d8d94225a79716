Imports System.IO
Imports System.Threading
Imports Xunit

''' <summary>One test a job that runs here (shared/JOBS.md), through frmMain's own handlers.</summary>
Public Class JobTests
    Inherits FormTest

    ''' <summary>
    ''' This is the template that a new or reset article starts from. Article files are expected to
    ''' hold it followed by one CRLF.
    ''' </summary>
    Private ReadOnly BlankArticle As String = File.ReadAllText(Path.Combine(AppPath(), "article.txt"))

    ''' <summary>Runs the command with no node selected: it says so in a message.</summary>
    Private Sub AskWithoutSelection(ByVal command As ToolStripItem, ByVal message As String)
        Form.treeArticles.SelectedNode = Nothing
        ' Answer must be armed before the click. PerformClick does not return while the modal box
        ' is open, and the timer closes the box from inside that box's message loop.
        Answer("OK")
        command.PerformClick()
        Assert.Contains(message, Shown)
    End Sub

    Private Function ArticleFile(ByVal id As Integer) As String
        Return Path.Combine(ArticlesFolder, id.ToString(), id & ".html")
    End Function

    ''' <summary>File > New, then the title typed in, up to where the engine stops it.</summary>
    Private Function NewArticle(ByVal title As String) As TreeNode
        Form.cmdNewArticle.PerformClick()
        Dim node As TreeNode = Form.treeArticles.SelectedNode
        ' Ending the edit inserts the row and then opens the article, and opening it is where the
        ' ActiveX exception surfaces.
        UpToTheEngine(Sub() TypeLabel(node, title))
        Return node
    End Function

    <Fact>
    Public Sub Start_lists_the_rows_and_makes_each_folder()
        ' Beta gets id 1 and Alpha gets id 2. The tree lists titles alphabetically, so Alpha's
        ' node (article-2) comes first, with its zips, images and links children.
        Start("Beta", "Alpha")
        Dim root As TreeNode = Form.treeArticles.Nodes("root")
        Assert.Equal({"Alpha", "Beta"}, root.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
        Assert.Equal({"article-2", "zips-2", "images-2", "links-2"}, {root.Nodes(0)}.Concat(root.Nodes(0).Nodes.Cast(Of TreeNode)()).Select(Function(n) n.Name).ToArray())
        ' Start writes an article file for every row, including Beta's under id 1.
        Assert.Equal(BlankArticle & vbCrLf, File.ReadAllText(ArticleFile(1)))
        Assert.True(File.Exists(Path.Combine(ArticlesFolder, "2", "quote.gif")))
        Assert.True(Directory.Exists(Path.Combine(ArticlesFolder, "2", "BAK")))
        Assert.Equal("Articles: 2 |", Form.StatusBar.Items(0).Text)
        Assert.Contains("English (Great Britain)", Form.cboVoices.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub New_article_inserts_its_row_and_prepares_its_folder()
        Start()
        ' The spaces around the title are trimmed before the row is stored.
        Dim node As TreeNode = NewArticle("  Alpha ")
        Assert.Equal({"Alpha"}, Titles())
        Assert.Equal("article-1", node.Name)
        Assert.Equal({"zips-1", "images-1", "links-1"}, node.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Name).ToArray())
        Assert.Equal(BlankArticle & vbCrLf, File.ReadAllText(ArticleFile(1)))
        Assert.True(File.Exists(Path.Combine(ArticlesFolder, "1", "quote.gif")))
        Assert.True(Directory.Exists(Path.Combine(ArticlesFolder, "1", "BAK")))
        ' A repeated title is accepted and simply gets the next id.
        Dim namesake As TreeNode = NewArticle("Alpha")
        Assert.Equal("article-2", namesake.Name)
        Assert.True(File.Exists(ArticleFile(2)))
    End Sub

    <Fact>
    Public Sub Label_rules_refuse_a_blank_title_and_forbidden_characters()
        Start()
        Form.cmdNewArticle.PerformClick()
        Dim node As TreeNode = Form.treeArticles.SelectedNode
        ' Each rejected label opens a message box, so Answer is armed again before every
        ' TypeLabel.
        Answer("OK")
        TypeLabel(node, "")
        Assert.Contains("cannot be blank", Shown)
        Answer("OK")
        TypeLabel(node, "a/b")
        Assert.Contains("invalid characters", Shown)
        Assert.Empty(Titles())
        ' No row was inserted, so the node keeps its placeholder name "new".
        Assert.Equal("new", node.Name)
    End Sub

    <Fact>
    Public Sub Rename_updates_the_row_of_an_article_made_by_New()
        Start()
        Dim node As TreeNode = NewArticle("Alpha")
        ' Rename updates the existing row in place, so the id and the node name stay as they were.
        Form.cmdRenameArticle.PerformClick()
        UpToTheEngine(Sub() TypeLabel(node, "Beta"))
        Assert.Equal({"Beta"}, Titles())
        Assert.Equal("article-1", node.Name)
    End Sub

    <Fact>
    Public Sub Open_article_shows_its_word_count_before_the_engine()
        Start("Alpha")
        UpToTheEngine(Sub() Form.treeArticles.SelectedNode = ArticleNode(1))
        ' The word count is set before the engine is reached, so it is already on the status bar
        ' when the exception stops the open.
        Assert.Equal("Words: " & CountWords(BlankArticle) & " |", Form.StatusBar.Items(1).Text)
        ' The window title ends with the title of the selected article.
        Assert.Equal("CodeProject.Show: Alpha", Form.Text)
    End Sub

    <Fact>
    Public Sub Selecting_the_root_clears_the_HTML_pane()
        Start()
        Form.SetHTML("<p>shown article</p>")
        Form.treeArticles.SelectedNode = Form.treeArticles.Nodes("root")
        Assert.Equal("", Form.txtHTML.Text)
    End Sub

    <Fact>
    Public Sub Delete_asks_then_removes_the_row_folder_and_node()
        Start("Alpha")
        AskWithoutSelection(Form.cmdDeleteArticle, "select an article to delete")
        ' Selecting the root counts as having no article selected.
        Form.treeArticles.SelectedNode = Form.treeArticles.Nodes("root")
        Answer("OK")
        Form.cmdDeleteArticle.PerformClick()
        Assert.Contains("select an article to delete", Shown)
        UpToTheEngine(Sub() Form.treeArticles.SelectedNode = ArticleNode(1))
        ' "No" leaves the row untouched. "Yes" then removes the row, the article's folder and its
        ' node, and reports "Delete: Alpha".
        Answer("No")
        Form.cmdDeleteArticle.PerformClick()
        Assert.Equal({"Alpha"}, Titles())
        Answer("Yes")
        Form.cmdDeleteArticle.PerformClick()
        Assert.Contains("Delete: Alpha", Shown)
        Assert.Empty(Titles())
        Assert.False(Directory.Exists(Path.Combine(ArticlesFolder, "1")))
        Assert.Null(ArticleNode(1))
    End Sub

    <Fact>
    Public Sub Reset_asks_then_puts_back_the_blank_article()
        Start("Alpha")
        AskWithoutSelection(Form.cmdResetArticle, "not selected any article to reset")
        UpToTheEngine(Sub() Form.treeArticles.SelectedNode = ArticleNode(1))
        ' The file on disk is changed so that the reset can be seen to overwrite it.
        File.WriteAllText(ArticleFile(1), "<p>edited</p>")
        Answer("No")
        Form.cmdResetArticle.PerformClick()
        Assert.Equal("<p>edited</p>", File.ReadAllText(ArticleFile(1)))
        Answer("Yes")
        ' After "Yes", the reset rewrites the file and reopens the article, so this path also
        ' stops at the engine.
        UpToTheEngine(Sub() Form.cmdResetArticle.PerformClick())
        Assert.Equal(BlankArticle & vbCrLf, File.ReadAllText(ArticleFile(1)))
    End Sub

    <Fact>
    Public Sub Refresh_lists_rows_added_since_the_start()
        Start("Alpha")
        ' The row is added directly to the database, so only the Refresh command can bring it into
        ' the tree.
        Query("INSERT INTO articles (article) VALUES (@title)", "Beta")
        Form.cmdRefreshArticles.PerformClick()
        Assert.Equal("Beta", ArticleNode(2).Text)
        Assert.Equal("Articles: 2 |", Form.StatusBar.Items(0).Text)
        Assert.False(Form.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub Toggles_hide_and_show_the_tree_and_HTML_panes()
        Start()
        Form.cmdHideTree.PerformClick()
        Form.ShowHTML.PerformClick()
        Assert.True(Form.SplitContainer1.Panel1Collapsed)
        Assert.True(Form.SplitContainer2.Panel2Collapsed)
        ' A second click on each toggle brings back the pane it collapsed.
        Form.cmdHideTree.PerformClick()
        Form.ShowHTML.PerformClick()
        Assert.False(Form.SplitContainer1.Panel1Collapsed)
        Assert.False(Form.SplitContainer2.Panel2Collapsed)
    End Sub

    <Fact>
    Public Sub Read_aloud_asks_for_a_voice_and_stop_resumes()
        Start()
        Answer("OK")
        Form.cmdTextAloud.PerformClick()
        Assert.Contains("select a voice engine", Shown)
        Form.cmdStopSpeaking.PerformClick()
        Assert.True(Form.Timer1.Enabled)
        ' Stopping leaves Timer1 running and the speech paused.
        Assert.True(Speech.Paused)
    End Sub

    <Fact>
    Public Sub Open_location_starts_explorer_on_the_article_folder()
        Start("Alpha")
        UpToTheEngine(Sub() Form.treeArticles.SelectedNode = ArticleNode(1))
        ' A recorder named explorer.exe, first on PATH, hands the folder to the stand-in and keeps what it shows.
        Dim shownFile As String = Path.Combine(WorkFolder, "shown.txt")
        Dim recorder As String = Path.Combine(WorkFolder, "explorer.exe")
        ' The script runs the explorer.exe beside the program and writes its output to a .part
        ' file. It renames that file only when done, so the polling loop below never reads a
        ' half-written file.
        File.WriteAllText(recorder, "#!/bin/sh" & vbLf & """" & Path.Combine(AppPath(), "explorer.exe") & """ ""$@"" > """ & shownFile & ".part"" && mv """ & shownFile & ".part"" """ & shownFile & """" & vbLf)
        ' The script must be executable to be found and run through PATH.
        Process.Start("chmod", "+x " & recorder).WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' PATH is colon-separated here. WorkFolder goes first, so the recorder is found before any
        ' other explorer.exe.
        Environment.SetEnvironmentVariable("PATH", WorkFolder & ":" & oldPath)
        Try
            Form.OpenLocationToolStripMenuItem.PerformClick()
        Finally
            ' PATH is restored in Finally, so later tests see the original value even if the click
            ' throws.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
        ' The loop polls up to 50 times at 100 ms, about five seconds in all, waiting for the
        ' recorder to finish.
        For i = 1 To 50
            If File.Exists(shownFile) Then Exit For
            Thread.Sleep(100)
        Next
        ' The first line is the folder that was handed over. The lines after it are that folder's
        ' entries.
        Assert.Equal({Path.Combine(ArticlesFolder, "1"), "1.html", "BAK", "quote.gif"}, File.ReadAllLines(shownFile))
    End Sub

    <Fact>
    Public Sub Publish_without_a_selection_gives_a_message()
        Start()
        AskWithoutSelection(Form.PublishToolStripMenuItem, "not selected any article to publish")
    End Sub

    <Fact>
    Public Sub Close_closes_the_window()
        Start()
        ' DoEvents lets the close be processed before Visible is checked.
        Form.cmdCloseApp.PerformClick()
        Application.DoEvents()
        Assert.False(Form.Visible)
    End Sub
End Class

Public Class FontSizeTests

    <Fact>
    Public Sub Point_sizes_map_onto_the_HTML_scale_with_inclusive_bounds()
        ' The converter is private, so the test reaches it through reflection.
        Dim convert = GetType(frmMain).GetMethod("ConvertFontSizeToHTMLFontSize", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The sizes sit on and just past band edges. 8 maps to 1 but 8.5 maps to 2, so each upper
        ' bound belongs to the lower band, and 40 gives 7.
        Dim sizes = {0!, 8.0!, 8.5!, 10.0!, 12.0!, 18.0!, 24.0!, 36.0!, 40.0!}
        ' The form is created only to call the method on. It is never shown, and Using disposes
        ' it.
        Using form As New frmMain()
            Dim scale = sizes.Select(Function(s) CInt(convert.Invoke(form, {s}))).ToArray()
            Assert.Equal({1, 1, 2, 2, 3, 4, 5, 6, 7}, scale)
        End Using
    End Sub
End Class
