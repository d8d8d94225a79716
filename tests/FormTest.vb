Imports System.Data.SQLite
Imports System.IO
Imports System.Reflection
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts frmMain as the program does, with a copy of the shipped articles.db in a working folder
''' of the test's own; the program keeps article.txt, quote.gif and its Articles folder beside
''' itself (AppPath). Message boxes are answered through Answer.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Form As frmMain
    Protected ReadOnly WorkFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly ArticlesFolder As String = Path.Combine(AppPath(), "Articles")
    ''' <summary>The text of the last message box that Answer closed.</summary>
    Protected Shown As String

    Protected Sub New()
        Directory.CreateDirectory(WorkFolder)
        File.Copy(Path.Combine(AppPath(), "articles.db"), Path.Combine(WorkFolder, "articles.db"))
        Environment.CurrentDirectory = WorkFolder
        If Directory.Exists(ArticlesFolder) Then Directory.Delete(ArticlesFolder, True)
    End Sub

    Protected Sub Start(ParamArray titles() As String)
        For Each title In titles
            Query("INSERT INTO articles (article) VALUES (@title)", title)
        Next
        Form = New frmMain()
        Form.Show()
        Application.DoEvents()
    End Sub

    Protected Function Query(ByVal sql As String, ParamArray values() As Object) As DataTable
        Using connection As New SQLiteConnection("Data Source=" & Path.Combine(WorkFolder, "articles.db"))
            connection.Open()
            Using command As New SQLiteCommand(sql, connection)
                For i = 0 To values.Length - 1
                    command.Parameters.AddWithValue(If(i = 0, "@title", "@id"), values(i))
                Next
                Dim table As New DataTable
                table.Load(command.ExecuteReader())
                Return table
            End Using
        End Using
    End Function

    Protected Function Titles() As String()
        Return Query("SELECT article FROM articles ORDER BY id").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
    End Function

    ''' <summary>Answers the next message box, once it opens, with the button of that text, or else its last.</summary>
    Protected Sub Answer(ByVal button As String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                If box Is Nothing Then Return
                timer.Stop()
                Shown = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                Dim buttons = box.Controls.OfType(Of Button)()
                Dim chosen As Button = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = button), buttons.Last())
                chosen.PerformClick()
            End Sub
        timer.Start()
    End Sub

    Protected Function ArticleNode(ByVal id As Integer) As TreeNode
        Return Form.treeArticles.Nodes.Find("article-" & id, True).SingleOrDefault()
    End Function

    ''' <summary>
    ''' Runs what stops at Internet Explorer's engine here (ReadArticle's ActiveXInstance), and
    ''' checks that the host's own exception is what stops it.
    ''' </summary>
    Protected Sub UpToTheEngine(ByVal action As Action)
        Dim ex = Assert.Throws(Of NotSupportedException)(action)
        Assert.Contains("activex", ex.Message)
    End Sub

    ''' <summary>Types a label into the tree's edit box and ends the edit, as Enter does.</summary>
    Protected Sub TypeLabel(ByVal node As TreeNode, ByVal label As String)
        Form.treeArticles.Controls.OfType(Of TextBox)().Single().Text = label
        node.EndEdit(False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        Directory.Delete(WorkFolder, True)
    End Sub
End Class
