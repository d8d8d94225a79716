' Provides the editing commands, tree navigation and saving for an article editor in which a
' WebBrowser control named txtContent holds editable HTML. Most toolbar and menu handlers send one
' MSHTML editing command to the document, either through RunCommand or through ExecCommand
' directly, then call SaveContent. SaveContent writes a timestamped backup and the current article
' file, and then refreshes the status bar. Timer1 also calls SaveContent on each tick, so nearly
' every handler turns the timer off before touching the document and back on afterwards, keeping
' an autosave from firing mid-edit or while a dialog is open. Selecting a tree node sets the
' shared articleKey, articleID and articlePrefix fields, and the other handlers read them later.
Imports System.IO
Imports System.Security.Cryptography
Imports mshtml

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub cmdUnderline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnderline.Click
        RunCommand("Underline")
    End Sub

    Private Sub cmdIndentLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIndentLeft.Click
        RunCommand("Outdent")
    End Sub

    Private Sub cmdUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUndo.Click
        RunCommand("Undo")
    End Sub

    ''' <summary>
    ''' Passing True as the second argument makes MSHTML show its own link dialog to ask for the
    ''' URL, so an empty value is passed. The body is focused again afterwards so the caret goes
    ''' back to the editor before the save.
    ''' </summary>
    Private Sub cmdCreateLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateLink.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("CreateLink", True, "")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub cmdRemoveLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveLink.Click
        RunCommand("Unlink")
    End Sub

    Private Sub cmdRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRedo.Click
        RunCommand("Redo")
    End Sub

    Private Sub cmdList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdList.Click
        RunCommand("InsertUnorderedList")
    End Sub

    Private Sub cmdOrderedList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrderedList.Click
        RunCommand("InsertOrderedList")
    End Sub

    Private Sub cmdSuperScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuperScript.Click
        RunCommand("superscript")
    End Sub

    Private Sub cmdSubScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubScript.Click
        RunCommand("subscript")
    End Sub

    Private Sub cmdStrikeThrough_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStrikeThrough.Click
        RunCommand("strikeThrough")
    End Sub

    Private Sub cmdInsertTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdInsertHR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsertHR.Click
        RunCommand("insertHorizontalRule")
    End Sub

    ''' <summary>
    ''' ColorTranslator.ToHtml turns a colour built from ARGB values into a hex string, so red 255,
    ''' green 0, blue 0 becomes "#FF0000"; named known colours come out as their names.
    ''' </summary>
    Private Sub SetSelectionForeColor(ByVal Color As Color)
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("ForeColor", False, ColorTranslator.ToHtml(Color))
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Bold, Italic and Underline are toggle commands, so each is issued only when the chosen font
    ''' wants that style and queryCommandValue reports the selection does not already have it.
    ''' Sending one unconditionally would turn the style off on text that already had it. The point
    ''' size is mapped to the HTML 1 to 7 scale before FontSize is applied.
    ''' </summary>
    Private Sub SetSelectionFont(ByVal Font As Font)
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("FontName", False, Font.Name)

        If Font.Bold And Not txtContent.Document.DomDocument.queryCommandValue("Bold") Then
            txtContent.Document.ExecCommand("Bold", False, Nothing)
        End If
        If Font.Italic And Not txtContent.Document.DomDocument.queryCommandValue("Italic") Then
            txtContent.Document.ExecCommand("Italic", False, Nothing)
        End If
        If Font.Underline And Not txtContent.Document.DomDocument.queryCommandValue("Underline") Then
            txtContent.Document.ExecCommand("Underline", False, Nothing)
        End If
        txtContent.Document.ExecCommand("FontSize", False, ConvertFontSizeToHTMLFontSize(Font.SizeInPoints))
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Maps a point size onto the seven HTML font sizes by upper bounds. For example, 8pt or
    ''' smaller gives 1, 11pt gives 3, 14pt gives 4, 30pt gives 6, and anything above 36pt, such as
    ''' 48pt, gives 7.
    ''' </summary>
    Private Function ConvertFontSizeToHTMLFontSize(ByVal Size As Single) As Integer
        If Size <= 8 Then
            Return 1
        ElseIf Size <= 10 Then
            Return 2
        ElseIf Size <= 12 Then
            Return 3
        ElseIf Size <= 18 Then
            Return 4
        ElseIf Size <= 24 Then
            Return 5
        ElseIf Size <= 36 Then
            Return 6
        Else
            Return 7
        End If
    End Function
    ''' <summary>
    ''' Autosave stays off while the modal font dialog is open; SetSelectionFont does its own timer
    ''' toggling as well, and this handler re-enables the timer once more when the dialog closes.
    ''' </summary>
    Private Sub cmdFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFont.Click
        Timer1.Enabled = False
        Dim ReturnVal As DialogResult = FontDialog1.ShowDialog()
        If ReturnVal = Windows.Forms.DialogResult.OK Then SetSelectionFont(FontDialog1.Font)
        Timer1.Enabled = True
    End Sub

    Private Sub cmdInsertPara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsertPara.Click
        RunCommand("insertParagraph")
    End Sub

    ''' <summary>
    ''' These settings limit the dialog to its basic solid palette with the custom-colour panel
    ''' closed. Setting CustomColors to Nothing clears any custom colours kept from an earlier use.
    ''' </summary>
    Private Sub cmdChangeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeColor.Click
        Timer1.Enabled = False
        ColorDialog1.SolidColorOnly = True
        ColorDialog1.AllowFullOpen = False
        ColorDialog1.AnyColor = False
        ColorDialog1.FullOpen = False
        ColorDialog1.CustomColors = Nothing
        Dim ReturnVal As DialogResult = ColorDialog1.ShowDialog()
        If ReturnVal = Windows.Forms.DialogResult.OK Then SetSelectionForeColor(ColorDialog1.Color)
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Switching LabelEdit on lets the tree accept an in-place edit, and BeginEdit is called only
    ''' when the node is not already being edited.
    ''' </summary>
    Private Sub cmdRenameArticle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRenameArticle.Click
        SelectedArticle = treeArticles.SelectedNode
        ' TypeName gives the string "Nothing" for a null reference, which is how an empty
        ' selection is detected here.
        If TypeName(SelectedArticle) = "Nothing" Then
            MyMsgBox("You have not selected any article to rename yet!", "o", "e", "", False, "", "", "")
            Exit Sub
        End If
        Timer1.Enabled = False
        treeArticles.LabelEdit = True
        If SelectedArticle.IsEditing = False Then
            SelectedArticle.BeginEdit()
        End If
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' A node's Name has the form "prefix-id". MvField is called with field 1 for the prefix that
    ''' picks the case and field 2 for the id passed to the loaders. For example, "article-42" loads
    ''' article 42, and "images-42" loads its media list and then saves.
    ''' </summary>
    Private Sub treeArticles_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeArticles.AfterSelect
        SelectedArticle = e.Node()
        If TypeName(SelectedArticle) = "Nothing" Then Exit Sub
        articleKey = SelectedArticle.Name
        articleID = MvField(articleKey, 2, "-")
        articlePrefix = MvField(articleKey, 1, "-")
        Select Case articlePrefix
            Case "article"
                Me.Text = "CodeProject.Show: " & SelectedArticle.Text

                ReadArticle(articleID)
            Case "images"
                GetArticleMedia(articleID)
                SaveContent()
            Case "links"
                GetArticleLinks(articleID)
            ' Zip nodes are matched so that they do nothing.
            Case "zips"
            Case "root" 'clear out the html if no article selected
                Call SetHTML("")
                Me.txtContent.DocumentText = ""
            Case "link"
                txtContent.Navigate(SelectedArticle.Text)
            Case "media"
                ' A media node's text is a file name inside the article's folder, so for id 42 and
                ' "pic.png" the browser opens articlesPath\42\pic.png.
                Dim path As String = articlesPath & "\" & articleID & "\" & SelectedArticle.Text
                txtContent.Url = New Uri(path)
        End Select

    End Sub

    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        RunCommand("SelectAll")
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        RunCommand("Print")
    End Sub
    ''' <summary>
    ''' Saving only happens when txtContent.Tag holds a file path and the selected node is an
    ''' article or images node; in every other state the method returns without writing. It uses a
    ''' local SelectedArticle and articleID read from the tree, not the shared fields.
    ''' </summary>
    Private Sub SaveContent()
        If Len(txtContent.Tag) = 0 Then Exit Sub
        Dim SelectedArticle As TreeNode = treeArticles.SelectedNode
        If TypeName(SelectedArticle) = "Nothing" Then Exit Sub
        Dim nodeKey = SelectedArticle.Name
        Dim articleID As String = MvField(nodeKey, 2, "-")
        Select Case MvField(nodeKey, 1, "-")
            Case "article", "images"
                ' Body.Parent is the html element, so OuterHtml captures the head and the body
                ' together. Any "{{article}}" placeholder is replaced with the current
                ' articleTitle before writing.
                Dim articleHtml As String = txtContent.Document.Body.Parent.OuterHtml
                articleHtml = articleHtml.Replace("{{article}}", articleTitle)

                ' Slashes, backslashes and colons cannot appear in Windows file names, so each is
                ' replaced with a dash. For example, a time of "10:15:30 AM" becomes "10-15-30 AM"
                ' in the backup name.
                Dim fileUpdateDate As String = Date.Now.ToLongDateString.Replace("/", "-").Replace("\", "-").Replace(":", "-") & " " & Date.Now.ToLongTimeString.Replace("/", "-").Replace("\", "-").Replace(":", "-")
                ' Each save adds a new file under the article's BAK folder named id-date
                ' time.html. The older backups are kept, so the folder grows with every save,
                ' including timer saves.
                Dim bakup As String = articlesPath & "\" & articleID & "\BAK\" & articleID & "-" & fileUpdateDate & ".html"
                File_Update(bakup, articleHtml, False) 'backup current version
                File_Update(CStr(txtContent.Tag), articleHtml, False) 'update current version
                ' The saved HTML is passed to SetHTML so the source view matches what was just
                ' written.
                Call SetHTML(articleHtml)
                ' The status bar shows the size of the folder named by the shared articlePath
                ' field and the last write time of the file in Tag.
                Dim dirSize As Long = Dir_Size(articlePath)
                Dim dirName As String = File_SizeName(dirSize)
                StatusMessage(StatusBar, "Size: " & dirName & " |", 4)
                StatusMessage(StatusBar, "Last Saved: " & File_LastModifiedTime(CStr(txtContent.Tag)) & "|", 3)
        End Select

    End Sub

    Private Sub cmdCloseApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseApp.Click
        Application.Exit()
    End Sub

    Private Sub cmdPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintPreview.Click
        txtContent.ShowPrintPreviewDialog()
    End Sub

    Private Sub cmdProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProperties.Click
        txtContent.ShowPropertiesDialog()
    End Sub

    Private Sub cmdPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPageSetup.Click
        txtContent.ShowPageSetupDialog()
    End Sub

    Private Sub cmdSaveArticle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveArticle.Click
        Call SaveContent()
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        ' The selected node's text is sent as the command value for SaveAs, with autosave held off
        ' while it runs.
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("SaveAs", False, SelectedArticle.Text)
        Timer1.Enabled = True
    End Sub


    Private Sub cmdFullJustify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFullJustify.Click
        RunCommand("justifyFull")
    End Sub

    ''' <summary>
    ''' FormatBlock turns the block that holds the selection into the given tag. The H2 to H6, Div
    ''' and Address handlers below differ only in that tag.
    ''' </summary>
    Private Sub H1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H1ToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("FormatBlock", False, "<h1>")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub H2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H2ToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("FormatBlock", False, "<h2>")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub H3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H3ToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("FormatBlock", False, "<h3>")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub H4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H4ToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("FormatBlock", False, "<h4>")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True

    End Sub

    Private Sub H5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H5ToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("FormatBlock", False, "<h5>")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub H6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H6ToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("FormatBlock", False, "<h6>")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub DivToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DivToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("FormatBlock", False, "<div>")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Inline formatting is stripped first and paragraph formatting second, and then the block is
    ''' reset to a plain paragraph, so the selection ends up as unstyled text inside a p element.
    ''' </summary>
    Private Sub RemoveFormattingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveFormattingToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("RemoveFormat", False, "")
        txtContent.Document.ExecCommand("RemoveParaFormat", False, "")
        txtContent.Document.ExecCommand("FormatBlock", False, "<p>")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub NoLanguageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoLanguageToolStripMenuItem.Click
        Call SetProgrammingLanguage("text")
    End Sub
    ''' <summary>
    ''' Turns the block holding the selection into a pre element and marks it with a lang attribute
    ''' naming the language; the lang values come from the menu handlers below. Any class attribute
    ''' is removed so that only lang describes the block. The element is reached through
    ''' parentElement of the selection range after the FormatBlock command.
    ''' </summary>
    Private Sub SetProgrammingLanguage(ByVal lang As String)
        Timer1.Enabled = False
        Dim xDoc As mshtml.IHTMLDocument2 = DirectCast(txtContent.Document.DomDocument, mshtml.IHTMLDocument2)
        Dim element As IHTMLElement
        Dim tRange As IHTMLTxtRange = DirectCast(xDoc.selection.createRange(), IHTMLTxtRange)
        tRange.execCommand("FormatBlock", False, "<pre>")
        element = tRange.parentElement()
        element.setAttribute("lang", lang, 1)
        element.removeAttribute("class", 1)
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub ASPNETToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ASPNETToolStripMenuItem.Click
        Call SetProgrammingLanguage("aspnet")
    End Sub

    Private Sub CToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CToolStripMenuItem.Click
        Call SetProgrammingLanguage("cs")
    End Sub

    Private Sub CToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CToolStripMenuItem1.Click
        Call SetProgrammingLanguage("C++")
    End Sub

    Private Sub CCLIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCLIToolStripMenuItem.Click
        Call SetProgrammingLanguage("mc++")
    End Sub

    Private Sub CSSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSSToolStripMenuItem.Click
        Call SetProgrammingLanguage("css")
    End Sub

    Private Sub FToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FToolStripMenuItem.Click
        Call SetProgrammingLanguage("F#")
    End Sub

    Private Sub HTMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HTMLToolStripMenuItem.Click
        Call SetProgrammingLanguage("html")
    End Sub

    Private Sub JavaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JavaToolStripMenuItem.Click
        Call SetProgrammingLanguage("Java")
    End Sub

    Private Sub JavaScriptToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JavaScriptToolStripMenuItem.Click
        Call SetProgrammingLanguage("jscript")
    End Sub

    Private Sub MASMASMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MASMASMToolStripMenuItem.Click
        Call SetProgrammingLanguage("asm")
    End Sub

    Private Sub MSILToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSILToolStripMenuItem.Click
        Call SetProgrammingLanguage("msil")
    End Sub

    Private Sub MIDLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIDLToolStripMenuItem.Click
        Call SetProgrammingLanguage("midl")

    End Sub

    Private Sub PHPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PHPToolStripMenuItem.Click
        Call SetProgrammingLanguage("php")
    End Sub

    Private Sub SQLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SQLToolStripMenuItem.Click
        Call SetProgrammingLanguage("sql")
    End Sub

    Private Sub VBNETToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VBNETToolStripMenuItem.Click
        Call SetProgrammingLanguage("vb.net")
    End Sub

    Private Sub VbScriptToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VbScriptToolStripMenuItem.Click
        Call SetProgrammingLanguage("vbscript")
    End Sub

    Private Sub XMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XMLToolStripMenuItem.Click
        Call SetProgrammingLanguage("xml")
    End Sub

    Private Sub AddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("FormatBlock", False, "<address>")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' GetArticleID returning an empty string means no article is selected. Title, key and id are
    ''' read from SelectedArticle before the confirmation, so the message shows the article's name.
    ''' </summary>
    Private Sub cmdDeleteArticle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteArticle.Click
        If Len(GetArticleID()) = 0 Then
            Call MyMsgBox("You need to select an article to delete first!", "o", "e", "Delete Article", False, "", "", "")
            Exit Sub
        End If
        Timer1.Enabled = False
        articleTitle = SelectedArticle.Text
        articleKey = SelectedArticle.Name
        articleID = MvField(articleKey, 2, "-")

        Dim response As MsgBoxResult = MyMsgBox("Delete: " & articleTitle & vbCrLf & vbCrLf & "Are you sure that you want to delete this article, you will not be able to undo your changes. Continue?", "yn", "q", "Confirm Delete", False, "", "", "")
        ' On No the timer is turned back on before leaving, because it was turned off above.
        If response = vbNo Then

            Timer1.Enabled = True
            Exit Sub
        End If
        ' Deletion runs in a fixed order: first the database row for the id, then the article's
        ' folder on disk, then the tree node. The id is then passed to ReadArticle.
        Timer1.Enabled = False
        RecordDelete("articles", "id", articleID, "integer")
        articlePath = articlesPath & "\" & articleID
        Dir_Delete(articlePath)
        SelectedArticle.Remove()
        Timer1.Enabled = True

        ReadArticle(articleID)
    End Sub


    ''' <summary>
    ''' Each time a page finishes loading, its body is made contentEditable again, because a newly
    ''' loaded document is read-only and the editing commands need an editable body.
    ''' </summary>
    Private Sub txtContent_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles txtContent.DocumentCompleted
        txtContent.Document.Body.SetAttribute("contentEditable", "true")

    End Sub

    ''' <summary>
    ''' With True, MSHTML shows its own image dialog to ask for the image source.
    ''' </summary>
    Private Sub InsertImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertImageToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("InsertImage", True, "")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Autosave is held off while images are resized; UpdateImageSizes saves when it finishes.
    ''' </summary>
    Private Sub Make600pxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Make600pxToolStripMenuItem.Click
        Timer1.Enabled = False
        Call UpdateImageSizes(600)
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Only narrows images; wider ones are clamped and the rest are left unchanged. With a limit of
    ''' 600, an 800-pixel image gets width 600 and a 450-pixel image keeps 450. Null entries in the
    ''' images collection are skipped.
    ''' </summary>
    Private Sub UpdateImageSizes(ByVal maxWidth As Integer)
        Dim xDoc As mshtml.IHTMLDocument2 = DirectCast(txtContent.Document.DomDocument, mshtml.IHTMLDocument2)
        Dim oImage As mshtml.HTMLImg
        Dim Width As Integer
        For Each oImage In xDoc.images
            If Not (oImage Is Nothing) Then
                Width = oImage.width
                If Width > maxWidth Then
                    oImage.width = maxWidth
                End If
            End If
        Next

        SaveContent()

    End Sub
    ''' <summary>
    ''' Sets the border attribute on every image to the given width as a string. DoEvents runs after
    ''' each image so the window keeps repainting during a long loop, and the document is saved once
    ''' at the end.
    ''' </summary>
    Private Sub PutBorderOnImages(ByVal borderWidth As Integer)
        Dim xDoc As mshtml.IHTMLDocument2 = DirectCast(txtContent.Document.DomDocument, mshtml.IHTMLDocument2)
        Dim oImage As mshtml.HTMLImg
        For Each oImage In xDoc.images
            If Not (oImage Is Nothing) Then
                DirectCast(oImage, mshtml.DispHTMLImg).setAttribute("border", borderWidth.ToString, 1)
            End If
            Application.DoEvents()
        Next

        SaveContent()

    End Sub

    Private Sub BorderAroundToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorderAroundToolStripMenuItem.Click
        Timer1.Enabled = False
        Call PutBorderOnImages(2)
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' The timer is stopped during the save so a slow write cannot overlap the next tick; it
    ''' restarts afterwards.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Call SaveContent()
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Only turns autosave on; nothing in this handler turns it off again.
    ''' </summary>
    Private Sub AutoSaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoSaveToolStripMenuItem.Click
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' An empty voice choice stops the handler before any speech starts. Autosave is turned off
    ''' before speaking starts and comes back on through the resume branch of cmdStopSpeaking or any
    ''' editing handler that ends by enabling the timer. The spoken text is the html element's
    ''' InnerText, so tags are left out.
    ''' </summary>
    Private Sub cmdTextAloud_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTextAloud.Click
        Dim sVoice As String = CStr(cboVoices.SelectedItem)
        If Len(sVoice) = 0 Then
            MyMsgBox("You need to select a voice engine to read the article first!", "o", "e", "Speech Engine Error", False, "", "", "")
            Exit Sub
        End If
        Timer1.Enabled = False

        Dim str As String = txtContent.Document.Body.Parent.InnerText
        StartSpeaking(sVoice, str)

    End Sub

    ''' <summary>
    ''' Acts as a toggle: it stops speech when speech is running, otherwise it re-enables autosave
    ''' and resumes speaking.
    ''' </summary>
    Private Sub cmdStopSpeaking_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStopSpeaking.Click
        If IsSpeaking() = True Then
            StopSpeaking()
        Else
            Timer1.Enabled = True
            ResumeSpeaking()

        End If
    End Sub

    ''' <summary>
    ''' The value passed to the Insert commands here and below is used by MSHTML as the id of the
    ''' new element, for example "chkBox" for the checkbox.
    ''' </summary>
    Private Sub CheckBoxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("InsertInputCheckbox", False, "chkBox")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub FileUpLoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileUpLoadToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("InsertInputFileUpLoad", False, "fileUp")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub HiddenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HiddenToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("InsertInputHidden", False, "hidd")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub PasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("InsertInputPassword", False, "pwd")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub RadioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("InsertInputRadio", False, "rbtn")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub ResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("InsertInputReset", False, "reset")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub SubmitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("InsertInputSubmit", False, "refer")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub TextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextToolStripMenuItem.Click
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("InsertInputText", False, "txt")
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows or hides the second panel of SplitContainer2 by flipping its collapsed state.
    ''' </summary>
    Private Sub ShowHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHTML.Click
        Dim isCollapsed As Boolean = SplitContainer2.Panel2Collapsed
        If isCollapsed = True Then
            SplitContainer2.Panel2Collapsed = False
        Else
            SplitContainer2.Panel2Collapsed = True
        End If
    End Sub

    ''' <summary>
    ''' InputBox returns an empty string when the user cancels or clears the box, and in that case
    ''' nothing is inserted. Otherwise a bookmark anchor with that name goes in at the caret.
    ''' </summary>
    Private Sub cmdAddAnchor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAnchor.Click
        Dim bookmarkName As String = InputBox("Please enter the bookmark name below:", "BookMark Name", "BookMark1")
        If Len(bookmarkName) = 0 Then Exit Sub
        Timer1.Enabled = False
        txtContent.Document.ExecCommand("CreateBookmark", False, bookmarkName)
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    Private Sub ButtonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonToolStripMenuItem.Click
        InsertControl("InsertButton", "btn")
    End Sub
    ''' <summary>
    ''' Runs any MSHTML insert command with ctlName as its value, which becomes the new element's
    ''' id. It then refocuses the editor and saves, with autosave held off throughout.
    ''' </summary>
    Private Sub InsertControl(ByVal ctlType As String, ByVal ctlName As String)
        Timer1.Enabled = False
        txtContent.Document.ExecCommand(ctlType, False, ctlName)
        txtContent.Document.Body.Focus()
        SaveContent()
        Timer1.Enabled = True
    End Sub
    Private Sub FieldSetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FieldSetToolStripMenuItem.Click
        InsertControl("InsertFieldset", "fs")
    End Sub

    Private Sub InputButtonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputButtonToolStripMenuItem.Click
        InsertControl("InsertInputButton", "inpB")
    End Sub

    Private Sub InputImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputImageToolStripMenuItem.Click
        InsertControl("InsertInputImage", "inpImg")
    End Sub

    Private Sub DropDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DropDownToolStripMenuItem.Click
        InsertControl("InsertSelectDropdown", "cbo")
    End Sub

    Private Sub SelectListBixToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectListBixToolStripMenuItem.Click
        InsertControl("InsertSelectListbox", "selList")
    End Sub

    Private Sub TextAreaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextAreaToolStripMenuItem.Click
        InsertControl("InsertTextArea", "txta")
    End Sub

    Private Sub CodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodeToolStripMenuItem.Click
        Timer1.Enabled = False
        WrapSelection("code")
        SaveContent()
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Builds an element of the given tag, copies the selection's HTML into it and pastes its outer
    ''' HTML back over the range. This replaces the selection with a wrapped copy, so selected "x =
    ''' 1" becomes "&lt;code&gt;x = 1&lt;/code&gt;". Unlike the other editing helpers it does not
    ''' save; its caller does.
    ''' </summary>
    Private Sub WrapSelection(ByVal tagName As String)


        Dim xDoc As mshtml.IHTMLDocument2 = DirectCast(txtContent.Document.DomDocument, mshtml.IHTMLDocument2)

        Dim element As IHTMLElement
        Dim tRange As IHTMLTxtRange = DirectCast(xDoc.selection.createRange(), IHTMLTxtRange)
        element = xDoc.createElement(tagName)
        element.innerHTML = tRange.htmlText
        tRange.pasteHTML(element.outerHTML)

    End Sub
    Private Sub RemoveBookMarkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBookMarkToolStripMenuItem.Click
        RunCommand("UnBookmark")
    End Sub

    ''' <summary>
    ''' The article's folder is rebuilt from the shared articlesPath and the selected id, and the
    ''' result is stored back into the shared articleID and articlePath fields.
    ''' </summary>
    Private Sub OpenLocationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenLocationToolStripMenuItem.Click
        articleID = GetArticleID()
        articlePath = articlesPath & "\" & articleID

        OpenFolder(articlePath)
    End Sub

    Private Sub OpenWithBrowserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenWithBrowserToolStripMenuItem.Click
        articleFile = GetArticleFile()
        File_View(articleFile, "Open", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' SetArticleMedia changes the document's media references, and the save writes that change to
    ''' disk.
    ''' </summary>
    Private Sub FixLinksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixLinksToolStripMenuItem.Click
        Timer1.Enabled = False
        Call SetArticleMedia()
        SaveContent()
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Publishing needs a selected node. Media references are changed by UnsetArticleMedia, and the
    ''' article is saved through SaveContent. Only the body's inner HTML, without the html and head
    ''' elements that SaveContent stores, is then written to publish.txt in the application folder
    ''' and opened for the user. The hourglass cursor covers the work and is hidden before the file
    ''' is opened.
    ''' </summary>
    Private Sub PublishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PublishToolStripMenuItem.Click
        SelectedArticle = treeArticles.SelectedNode
        If TypeName(SelectedArticle) = "Nothing" Then
            Call MyMsgBox("You have not selected any article to publish yet!", "o", "e", "", False, "", "", "")
            Exit Sub
        End If
        Timer1.Enabled = False
        HourGlassShow(Me)
        articleID = GetArticleID()
        UnsetArticleMedia(articleID)

        SaveContent()
        articlePublish = AppPath() & "\publish.txt"
        File_Update(articlePublish, txtContent.Document.Body.InnerHtml, False)
        HourGlassHide(Me)
        Timer1.Enabled = True
        File_View(articlePublish, "Open", AppWinStyle.NormalFocus)

    End Sub
End Class
