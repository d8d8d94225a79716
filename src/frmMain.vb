' Declares the main form's state: toolbar and menu controls declared WithEvents so Handles clauses
' can bind to them, plus fields for the selected tree node and the current article's paths, text,
' word count and title. The article file path and the articles folder path are fixed per form
' instance from Common.AppPath(). Dispose releases the component container before the base form's
' own cleanup.
Imports System
Imports System.IO.IsolatedStorage
Imports System.IO.Directory
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports ICSharpCode.TextEditor.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves its Handles-bound
    ''' event handlers to that new instance.
    ''' </summary>
    Friend WithEvents ShowHTML As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmdAddAnchor As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FieldSetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InputButtonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InputImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DropDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectListBixToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextAreaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveBookMarkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenWithBrowserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FixLinksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PublishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private SelectedArticle As TreeNode
    ''' <summary>
    ''' Field initializers run before the constructor body, so if AppPath() returns C:\App this is
    ''' already C:\App\article.txt when InitializeComponent runs.
    ''' </summary>
    Private blankArticle As String = Common.AppPath() & "\article.txt"
    Private articleKey As String
    ''' <summary>
    ''' Built the same way, for example C:\App\Articles.
    ''' </summary>
    Private articlesPath As String = Common.AppPath() & "\Articles"

    Private articlePath As String
    Private articleFile As String
    Private articleContent As String
    Private articleWords As Integer
    Private articleTitle As String
    Private articlePrefix As String
    Private articleID As String
    Private rootNode As TreeNode

    Private articleBaK As String
    Private articlePublish As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures the base form is disposed even if disposing the components throws.
        Try
            ' The container is skipped when it is Nothing or when disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
