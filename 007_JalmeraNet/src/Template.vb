Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.Design
Imports System.Net
Imports System.IO
Imports System.Web
Imports System.Web.SessionState

<ToolboxData("<{0}:Template runat=server></{0}:Template>"), _
DesignerAttribute(GetType(TemplateDesigner))> _
Public Class Template
    Inherits System.Web.UI.Control

    ''' <summary>
    ''' Letters only, as the prefix setter enforces; it is put into the tag regex and into panel IDs
    ''' as prefix_name.
    ''' </summary>
    Dim _template_prefix As String = "tem"
    ''' <summary>
    ''' Render overwrites this with the location GetTemplatePath chose, so after a render the path
    ''' property returns the resolved location.
    ''' </summary>
    Dim _template_file As String = ""
    ''' <summary>
    ''' Working copy of the template text, rebuilt on each Render and edited by the title, head and
    ''' body steps.
    ''' </summary>
    Dim _html_template As String = ""
    Dim _session_name As String = ""
    Dim _title As String = ""
    Dim _body As String = ""
    Dim _head As String = ""
    Dim _application_name As String = ""
    ''' <summary>
    ''' Filled in Page_Load from HttpContext.Current and read by GetTemplatePath and
    ''' GetTemplateHTML; they are Nothing before Load runs.
    ''' </summary>
    Dim Application As HttpApplicationState
    Dim Session As HttpSessionState
    Dim Server As HttpServerUtility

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
    <Bindable(False), Category("Data")> _
     Public Property path() As String
        Get

            Return _template_file
        End Get
        Set(ByVal Value As String)
            _template_file = Value
        End Set
    End Property
    <Bindable(False), Category("Data")> _
   Public Property prefix() As String
        Get
            Return _template_prefix
        End Get
        Set(ByVal Value As String)
            ' prefix is of zero length
            If Len(Value) = 0 Then
                Throw New ArgumentException("prefix cannot be of zero length.")
            End If

            ' Only letters are allowed for the prefix
            Dim i As Integer
            ' Each character, lowercased, must sort between "a" and "z", so digits, underscores
            ' and punctuation are rejected; e.g. "Tem" passes and "tem1" throws.
            For i = 0 To Value.Length - 1
                If Value.Substring(i, 1).ToLower() < "a" OrElse Value.Substring(i, 1).ToLower() > "z" Then
                    Throw New ArgumentException("prefix must contain only A-Z")
                End If
            Next

            ' Assign it
            _template_prefix = Value
        End Set
    End Property
    <Bindable(False), Category("Data")> _
   Public Property session_template() As String
        Get
            Return _session_name
        End Get
        Set(ByVal Value As String)
            _session_name = Value
        End Set
    End Property

    <Bindable(False), Category("Data")> _
   Public Property application_template() As String
        Get
            Return _application_name
        End Get
        Set(ByVal Value As String)
            _application_name = Value
        End Set
    End Property
    <Bindable(False), Category("Data")> _
   Public Property title() As String
        Get
            Return _title
        End Get
        Set(ByVal Value As String)
            _title = Value
        End Set
    End Property
<Bindable(False), Category("Data")> _
   Public Property body() As String
        Get
            Return _body
        End Get
        Set(ByVal Value As String)
            _body = Value
        End Set
    End Property
<Bindable(False), Category("Data")> _
    Public Property head() As String
        Get
            Return _head
        End Get
        Set(ByVal Value As String)
            _head = Value
        End Set
    End Property

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Application = HttpContext.Current.Application
        Me.Session = HttpContext.Current.Session
        Me.Server = HttpContext.Current.Server
    End Sub

    Protected Overrides Sub Render(ByVal output As System.Web.UI.HtmlTextWriter)
        ' The resolved location is stored back into _template_file, which GetTemplateHTML reads
        ' for its URL and .ascx branches.
        _template_file = GetTemplatePath()
        _html_template = GetTemplateHTML(_template_file)
        Dim i As Integer
        If _title.Length > 0 Then
            ' Replaces only the text between <title> and </title>, and only when <html>, <head>
            ' and <title> appear in that order; otherwise the template keeps its own title.
            Dim r As New Regex(".*<html>.*<head>.*<title>(.*)</title>.*</head>.*</html>.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim m As MatchCollection = r.Matches(_html_template)

            If m.Count > 0 Then
                _html_template = _html_template.Substring(0, m.Item(0).Groups(1).Index) & _title & _html_template.Substring(m.Item(0).Groups(1).Index + m.Item(0).Groups(1).Length)
            End If
        End If
        If _head.Length > 0 Then
            Dim r As New Regex(".*<html>.*<head>(.*)</head>.*</html>.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim m As MatchCollection = r.Matches(_html_template)

            If m.Count > 0 Then
                ' _head is inserted before the existing head contents rather than replacing them,
                ' e.g. "<head><title>x" becomes "<head>" + head + "<title>x".
                _html_template = _html_template.Substring(0, m.Item(0).Groups(1).Index) & _head & _html_template.Substring(m.Item(0).Groups(1).Index)
            End If
        End If
        If _body.Length > 0 Then
            Dim r As New Regex(".*<html>.*<body(.*)>.*</html>.*", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim m As MatchCollection = r.Matches(_html_template)

            If m.Count > 0 Then
                ' Group 1 starts right after "<body", so _body lands there as extra attributes,
                ' e.g. "<body class=a>" with body "id=b" becomes "<body id=b class=a>".
                _html_template = _html_template.Substring(0, m.Item(0).Groups(1).Index) & " " & _body & _html_template.Substring(m.Item(0).Groups(1).Index)
            End If
        End If

        ' Matches opening <tem:name>, closing </tem:name> and self-closing <tem:name/>
        ' placeholders, capturing the name.
        Dim re As New Regex("</?" & _template_prefix & ":([\w|\d]+)\s?/?>", RegexOptions.IgnoreCase)
        Dim matches As MatchCollection = re.Matches(_html_template)
        If matches.Count = 0 Then
            output.Write(_html_template)
        End If
        ' Each opening tag writes the text since the previous tag, and closing tags write nothing
        ' themselves. For "A<tem:main>B</tem:main>C", the opening tag at 1 writes "A", then panel
        ' tem_main or the default "B"; the closing tag at 12 is last, so "C" from 23 is written.
        For i = 0 To matches.Count - 1
            Dim start As Integer
            Dim length As Integer

            If i > 0 Then
                start = (matches.Item(i - 1).Index + matches.Item(i - 1).Length)
            Else
                start = 0
            End If
            If i < matches.Count - 1 Then
                ' Despite its name, length is an end position: the index of the next tag, or the
                ' template's end.
                length = matches.Item(i + 1).Index
            Else
                length = _html_template.Length
            End If

            If Left(matches.Item(i).Value, 2) <> "</" Then
                output.Write(_html_template.Substring(start, matches.Item(i).Index - start))
                ' A placeholder name maps to the control ID prefix_name, e.g. <tem:main> to
                ' tem_main, found through the parent's FindControl; with no Panel by that ID, the
                ' default text up to the next tag is written unless the tag is self-closing.
                If TypeName(Me.Parent.FindControl(_template_prefix & "_" & matches.Item(i).Groups(1).Value)) = "Panel" Then
                    Dim p As Panel = Me.Parent.FindControl(_template_prefix & "_" & matches.Item(i).Groups(1).Value)
                    ' The panel's children are written in place of the tag, then the panel is
                    ' hidden (children such as LoginStatus check that they are visible while they
                    ' render). The default text after the tag is dropped, and a panel that the page
                    ' hid writes nothing.
                    If p.Visible Then
                        RenderPlanel(_template_prefix & "_" & matches.Item(i).Groups(1).Value, output)
                        p.Visible = False
                    End If
                ElseIf Right(matches.Item(i).Value, 2) <> "/>" Then
                    output.Write(_html_template.Substring(matches.Item(i).Index + matches.Item(i).Length, length - (matches.Item(i).Index + matches.Item(i).Length)))
                End If
            End If
            ' Text after the final tag is written here, since no later opening tag exists to write
            ' it.
            If i = matches.Count - 1 Then ' last item, always output
                output.Write(_html_template.Substring(matches.Item(i).Index + matches.Item(i).Length, length - (matches.Item(i).Index + matches.Item(i).Length)))
            End If

        Next

    End Sub
    Private Sub RenderPlanel(ByVal Panel_ID As String, ByVal output As System.Web.UI.HtmlTextWriter)
        Dim i As Integer

        Dim p As Panel = Me.Parent.FindControl(Panel_ID)
        ' The full type name is compared exactly, so a class derived from Panel is skipped; only
        ' the children are rendered, not the panel's own wrapper markup.
        If p.GetType().ToString() <> "System.Web.UI.WebControls.Panel" Then
            Exit Sub
        End If
        For i = 0 To p.Controls.Count - 1
            p.Controls(i).RenderControl(output)
        Next

    End Sub
    Private Function GetTemplatePath() As String
        Dim path As String = ""
        ' Precedence is the path property, then the Session value named by session_template, then
        ' the Application value named by application_template; an unset or empty value falls
        ' through, and with none the result is an empty string.
        If _template_file.Length > 0 Then
            path = _template_file
        ElseIf _session_name.Length > 0 AndAlso Len(Session(_session_name)) > 0 Then
            path = Session(_session_name)
        ElseIf _application_name.Length > 0 AndAlso Len(Application(_application_name)) > 0 Then
            path = Application(_application_name)
        End If
        Return path
    End Function

    Private Function GetTemplateHTML(ByVal path As String) As String
        Dim html_template As String = ""

        If path.ToLower.StartsWith("http://") Then
            Dim client As New WebClient
            html_template = System.Text.Encoding.UTF8.GetString(client.DownloadData(_template_file))
        ElseIf path.ToLower.EndsWith(".ascx") Then
            html_template = getASCXInnerHTML(_template_file)
        Else
            ' Relative paths resolve against the application through Server.MapPath, which needs
            ' Page_Load to have set Server.
            Dim fullpath As String = Server.MapPath(path)
            If Not File.Exists(fullpath) Then
                Throw New Exception(fullpath & " does not exist.")
            End If

            Dim sr As StreamReader = File.OpenText(fullpath)

            html_template = sr.ReadToEnd()
            sr.Close()
        End If
        Return html_template
    End Function

    Public Function getASCXInnerHTML(ByVal path As String) As String
        Dim myStringWriter As StringWriter = New StringWriter
        Dim myHtmlTextWriter As HtmlTextWriter = New HtmlTextWriter(myStringWriter)

        Dim myUserControl As UserControl
        ' LoadControl goes through Page, so this control must already be on a page; the returned
        ' markup then passes through Render's tag handling like any other template.
        myUserControl = Page.LoadControl(path)
        ' The control is added to this control's children while it renders to a string, then removed.
        Me.Controls.Add(myUserControl)
        myUserControl.RenderControl(myHtmlTextWriter)
        Me.Controls.Remove(myUserControl)
        Return myStringWriter.ToString()

    End Function

End Class
''' <summary>
''' Supplies the fixed label shown for the control in the designer instead of rendering the
''' template.
''' </summary>
Public Class TemplateDesigner
    Inherits System.Web.UI.Design.ControlDesigner

    Public Overrides Function GetDesignTimeHtml() As String
        Return "<B><FONT face=Tahoma>Jalmera.Net.Template</FONT></B>"
    End Function

End Class
