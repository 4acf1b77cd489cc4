Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page class that builds the gallery page's markup and controls in code on top of the
    ''' code-behind class gallery. It assigns the AdPanel, AdText, Template1, GalleryBuilder1,
    ''' tem_content and form1 fields while building, so gallery.Page_Load and BuildGallery can use
    ''' them.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gallery_aspx
        Inherits Global.gallery

        ''' <summary>
        ''' Shared by all instances. The first instance constructed fills __stringResource and
        ''' __fileDependencies, and later instances reuse them. FrameworkInitialize reads both, so
        ''' they must be set before it runs.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gallery.aspx"
            ' One-time setup: it reads the page's string resource once and wraps the two files the
            ' page depends on (the markup and its code-behind) for later registration.
            If Not gallery_aspx.__initialized Then
                gallery_aspx.__stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/gallery.aspx"
                dependencies(1) = "~/gallery.aspx.vb"
                gallery_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                gallery_aspx.__initialized = True
            End If
            ' This runs on every construction, outside the one-time block, so each request's page
            ' instance sets the script timeout again.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False stops the framework from wiring Page_* methods by name. The code-behind attaches
        ''' Page_Load with Handles Me.Load instead, and removing that clause would leave it
        ''' unattached.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function __BuildControl__control3() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Image Gallery"))
            Return title
        End Function

        ''' <summary>
        ''' Builds the head element and places the title from __BuildControl__control3 inside it as
        ''' its only child.
        ''' </summary>
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = Me.__BuildControl__control3()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        ''' <summary>
        ''' The field is assigned before the label is returned, so Page_Load can later set
        ''' AdText.Text and AdText.Visible.
        ''' </summary>
        Private Function __BuildControlAdText() As Label
            Dim adLabel As New Label()
            Me.AdText = adLabel
            adLabel.ApplyStyleSheetSkin(Me)
            adLabel.ID = "AdText"
            Return adLabel
        End Function

        ''' <summary>
        ''' The ad area is 80 px tall and full width. Its children render in the order they are
        ''' added: the resource literal, then the AdText label, then a closing-markup literal.
        ''' </summary>
        Private Function __BuildControlAdPanel() As Panel
            Dim panel As New Panel()
            Me.AdPanel = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "AdPanel"
            panel.Height = New Unit(80.0R, UnitType.Pixel)
            panel.HorizontalAlign = HorizontalAlign.Center
            panel.Width = New Unit(100.0R, UnitType.Percentage)
            Dim parser As IParserAccessor = panel
            ' The literal's text is taken from the shared string resource at the given offset and
            ' length. This only works after SetStringResourcePointer has run in
            ' FrameworkInitialize.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(573, 551, True))
            Dim adLabel As Label = Me.__BuildControlAdText()
            parser.AddParsedSubObject(adLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "        "))
            Return panel
        End Function

        ''' <summary>
        ''' Holds only whitespace here. Page_Load sets its path from the Gallery_Config content for
        ''' the chosen language.
        ''' </summary>
        Private Function __BuildControlTemplate1() As Global.Jalmera.Net.Template
            Dim template As New Global.Jalmera.Net.Template()
            Me.Template1 = template
            template.ID = "Template1"
            Dim parser As IParserAccessor = template
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return template
        End Function

        ''' <summary>
        ''' Sets the starting settings for the gallery control. BuildGallery later overwrites
        ''' MaxThumbnailsPerPage (5), PhotoMaxSize (600), PhotoMaxSizeAspect and ThumbnailsAcross
        ''' (1) from configuration, and ThumbnailHorizontalAlign (Left) when the config value
        ''' matches one of its choices. These starting values stay in effect when BuildGallery does
        ''' not run.
        ''' </summary>
        Private Function __BuildControlGalleryBuilder1() As Global.PelneVex.Web.UI.WebControls.GalleryBuilder
            Dim builder As New Global.PelneVex.Web.UI.WebControls.GalleryBuilder()
            Me.GalleryBuilder1 = builder
            builder.ApplyStyleSheetSkin(Me)
            builder.ID = "GalleryBuilder1"
            builder.DisplayFullFolderUrl = False
            builder.DisplayHeadingOverThumbnails = False
            builder.FolderColumns = 3
            builder.FolderDisplay = Global.PelneVex.Web.UI.WebControls.FolderSection.Hide
            builder.FolderHorizontalAlign = HorizontalAlign.Center
            builder.FolderListPosition = Global.PelneVex.Web.UI.WebControls.FolderListPosition.Right
            builder.FolderListWidth = New Unit(15.0R, UnitType.Pixel)
            builder.HeadingCaption = "Photo Gallery"
            builder.MaxThumbnailsPerPage = 5
            builder.ThumbnailsAcross = 1
            builder.Width = New Unit(224.0R, UnitType.Pixel)
            builder.PhotoMaxSize = 600
            builder.PhotoMaxSizeAspect = Global.PelneVex.Web.UI.WebControls.MaxSizeAspect.Width
            builder.ThumbnailHorizontalAlign = HorizontalAlign.Left
            builder.ForceThumbnailRecreation = True
            Return builder
        End Function

        ''' <summary>
        ''' A 448×200 px content panel that wraps the gallery control between &lt;center&gt;
        ''' literals.
        ''' </summary>
        Private Function __BuildControltem_content() As Panel
            Dim panel As New Panel()
            Me.tem_content = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "tem_content"
            panel.Height = New Unit(200.0R, UnitType.Pixel)
            panel.Width = New Unit(448.0R, UnitType.Pixel)
            panel.HorizontalAlign = HorizontalAlign.Center
            Dim parser As IParserAccessor = panel
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <center>"))
            Dim builder As Global.PelneVex.Web.UI.WebControls.GalleryBuilder = Me.__BuildControlGalleryBuilder1()
            parser.AddParsedSubObject(builder)
            parser.AddParsedSubObject(New LiteralControl("</center>" & vbCrLf & "            &nbsp;"))
            Return panel
        End Function

        ''' <summary>
        ''' The order of the AddParsedSubObject calls sets the rendering order inside the form: ad
        ''' panel, then template, then content panel, with whitespace literals in between.
        ''' </summary>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            Me.form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        "))
            Dim adPanelControl As Panel = Me.__BuildControlAdPanel()
            parser.AddParsedSubObject(adPanelControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim templateControl As Global.Jalmera.Net.Template = Me.__BuildControlTemplate1()
            parser.AddParsedSubObject(templateControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim contentPanel As Panel = Me.__BuildControltem_content()
            parser.AddParsedSubObject(contentPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' Root of the tree. Event validation is turned off for this page, and InitializeCulture
        ''' runs before any control is created. The doctype, head, body and form are added in
        ''' document order, so reordering these calls reorders the output HTML.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As gallery_aspx)
            __ctrl.EnableEventValidation = False
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
            Dim head As HtmlHead = Me.__BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim form As HtmlForm = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' Order matters: the string resource pointer must be set before __BuildControlTree,
        ''' because the AdPanel literal reads from it. ValidateInput then turns on request
        ''' validation for later reads of form, query string and cookie values, such as
        ''' Request.Params in the code-behind.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(gallery_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(gallery_aspx.__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' A fixed per-type value that the framework uses when checking view state against this
        ''' page class.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1540827388
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
