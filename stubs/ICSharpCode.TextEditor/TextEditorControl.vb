' Stand-in for ICSharpCode.TextEditor, which no registry here serves: the members that frmMain
' uses for its HTML source pane. It is a RichTextBox whose SetHighlighting("HTML") colours the
' markup of the text it holds.
Imports System.Text.RegularExpressions

Namespace ICSharpCode.TextEditor.Document
    Public Enum IndentStyle
        None
        Auto
        Smart
    End Enum
End Namespace

Namespace ICSharpCode.TextEditor

    Public Class TextEditorControl
        Inherits RichTextBox

        ' Comments first, then each tag with its name, attribute names and quoted values.
        Private Shared ReadOnly Markup As New Regex("(?<comment><!--[\s\S]*?-->)|(?<tag></?[\w:!-]+)(?<attrs>[^>]*)(?<close>/?>)?")
        Private Shared ReadOnly Attribute As New Regex("(?<name>[\w:-]+)\s*=\s*(?<value>""[^""]*""|'[^']*'|[^\s>]+)")

        Public Property IndentStyle As Document.IndentStyle = Document.IndentStyle.Auto
        Public Property ShowSpaces As Boolean
        Public Property ShowVRuler As Boolean

        Public Sub New()
            WordWrap = False
            Font = New Font(FontFamily.GenericMonospace, 9.0!)
        End Sub

        Public Property IsReadOnly As Boolean
            Get
                Return [ReadOnly]
            End Get
            Set(ByVal value As Boolean)
                [ReadOnly] = value
            End Set
        End Property

        ''' <summary>Colours the text for the named language; only "HTML" has colours, any other name shows it plain.</summary>
        Public Sub SetHighlighting(ByVal name As String)
            Dim caret As Integer = SelectionStart
            SelectAll()
            SelectionColor = ForeColor
            If String.Equals(name, "HTML", StringComparison.OrdinalIgnoreCase) Then
                For Each m As Match In Markup.Matches(Text)
                    Highlight(m.Groups("comment"), Color.Green)
                    Highlight(m.Groups("tag"), Color.Blue)
                    Highlight(m.Groups("close"), Color.Blue)
                    For Each a As Match In Attribute.Matches(m.Groups("attrs").Value)
                        Highlight(a.Groups("name"), Color.Red, m.Groups("attrs").Index)
                        Highlight(a.Groups("value"), Color.DarkMagenta, m.Groups("attrs").Index)
                    Next
                Next
            End If
            [Select](caret, 0)
        End Sub

        Private Sub Highlight(ByVal part As Group, ByVal colour As Color, Optional ByVal offset As Integer = 0)
            If Not part.Success Then Return
            [Select](offset + part.Index, part.Length)
            SelectionColor = colour
        End Sub
    End Class

End Namespace
