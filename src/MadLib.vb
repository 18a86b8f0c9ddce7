' Turns the visitor's typed words and picks into a short diary entry shown in one label, and
' empties the typed fields on request. Only the two button handlers do work: cmdWrite_Click reads
' every input control and writes the finished HTML into lblResult, while cmdClear_Click blanks the
' text boxes and that label. Page_Load does nothing, so on each postback the text boxes keep the
' values the visitor posted.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Public Class MadLib
    Inherits System.Web.UI.Page
    Protected WithEvents txtName As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblName As System.Web.UI.WebControls.Label
    Protected WithEvents lblDate As System.Web.UI.WebControls.Label
    Protected WithEvents txtDate As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblFruit As System.Web.UI.WebControls.Label
    Protected WithEvents cboFruit As System.Web.UI.WebControls.DropDownList
    Protected WithEvents imgHead As System.Web.UI.WebControls.Image
    Protected WithEvents lblNumber As System.Web.UI.WebControls.Label
    Protected WithEvents txtNumber As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblEmotion As System.Web.UI.WebControls.Label
    Protected WithEvents rlstEmotion As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents lblVerb As System.Web.UI.WebControls.Label
    Protected WithEvents txtVerb As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblOccupation As System.Web.UI.WebControls.Label
    Protected WithEvents txtOccupation As System.Web.UI.WebControls.TextBox

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' this is the web version of Madlib.

    End Sub

    Protected WithEvents cmdWrite As System.Web.UI.WebControls.Button
    Protected WithEvents cmdClear As System.Web.UI.WebControls.Button
    Protected WithEvents lblResult As System.Web.UI.WebControls.Label

    ''' <summary>
    ''' Only the five text boxes and the result label are reset; the mood and fruit lists keep
    ''' whatever was selected.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        ' clears textfields.

        txtName.Text = ""
        txtDate.Text = ""
        txtVerb.Text = ""
        txtNumber.Text = ""
        txtOccupation.Text = ""
        lblResult.Text = ""
    End Sub

    ''' <summary>
    ''' The entry is built as HTML, since it holds a &lt;br&gt; tag, so each typed value goes
    ''' through HtmlEncode before being joined in. With eat, 3, a picked fruit Apple and chef, the
    ''' tail reads "go out and eat my new 3 PicoHertz Apple and become a chef."
    ''' </summary>
    Private Sub cmdWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWrite.Click
        ' this sub writes the answer.

        Dim sAns As String = "Diary of " & HttpUtility.HtmlEncode(txtName.Text) & " for " & DateTime.Today.ToString & "<br>" 'date starts at a new line.
        sAns = sAns & "On " & HttpUtility.HtmlEncode(txtDate.Text) & " I started to program in Visual Basic.NET. "
        ' The page's markup preselects a mood, so SelectedItem is set whenever its form is posted.
        sAns = sAns & "I'm " & rlstEmotion.SelectedItem.Text & "! "
        sAns = sAns & "I think I'm going to go out and " & HttpUtility.HtmlEncode(txtVerb.Text)
        sAns = sAns & " my new " & HttpUtility.HtmlEncode(txtNumber.Text)
        sAns = sAns & " PicoHertz " & cboFruit.SelectedItem.Text
        sAns = sAns & " and become a " & HttpUtility.HtmlEncode(txtOccupation.Text) & "."
        lblResult.Text = sAns
    End Sub


End Class
