Imports System.Web
Imports System.Web.UI
Imports System.Web.Profile
Imports System.IO

Partial Class gallery
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Casts the context's profile to DefaultProfile, giving the page typed access to the current
    ''' user's profile.
    ''' </summary>
    Protected ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Me.Context.Profile, DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Picks the language, shows or hides the ad, points the template at the configured path, then
    ''' builds the gallery only when a gallery name is given and any lock is satisfied.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim xdb As New DBFunc
        Dim lang As String = Request.Params("lang")

        ' A missing lang parameter is Nothing, and in VB Nothing = "" is True, so both a missing
        ' and an empty value fall back to the DefaultLang setting.
        If lang = "" Then lang = xdb.GetConfig("DefaultLang")

        '''''''''''''"ADS"''''''''''''''''''
        If xdb.RegDec() = False Then
            ' Visible only when RegDec returns False. The label text then comes from GetAd;
            ' otherwise the panel and label are both hidden.
            AdPanel.Visible = True
            AdText.Visible = True
            AdText.Text = xdb.GetAd()
        Else
            AdText.Visible = False
            AdPanel.Visible = False
        End If
        '''''''''''''''''''''''''''''''''''''

        Template1.path = xdb.GetPageContent("template", "Gallery_Config", lang)

        ' As with lang, a missing gallery parameter counts as empty here, so the page writes the
        ' "No Gallery Defined!" message instead of building.
        If Request.Params("gallery") <> "" Then
            ' A locked gallery ("1" in Gallery_Config for this language) requires a signed-in
            ' user. Any other value builds the gallery directly.
            If xdb.GetPageContent("locked", "Gallery_Config", lang) = "1" Then
                If Request.IsAuthenticated Then
                    BuildGallery()
                Else
                    ' The login page's Authenticate handler later sends the user back to the
                    ' referring page of this site, which is this gallery URL.
                    Response.Redirect("~/login.aspx")
                End If
            Else
                BuildGallery()
            End If


        Else
            Response.Write("No Gallery Defined!")
        End If

    End Sub

    ''' <summary>
    ''' Builds the full gallery path from the request, rejects paths outside the gallery root,
    ''' copies display settings from configuration onto GalleryBuilder1, and binds it.
    ''' </summary>
    Sub BuildGallery()

        Dim xdb As New DBFunc
        Dim lang As String = Request.Params("lang")
        ' The raw gallery parameter is appended unchanged, so values such as "../x" are only
        ' caught by the check that follows.
        Dim galleryPath As String = "~/images/gallery/" & Request.Params("gallery")

        ' A rejected path shows the same message as a missing gallery, and nothing is bound.
        If Not IsWithinGalleryFolder(galleryPath) Then
            Response.Write("No Gallery Defined!")
            Exit Sub
        End If

        GalleryBuilder1.ImagePath = galleryPath
        ' Configuration values are assigned straight to the properties and replace the starting
        ' values set when the control tree was built. Numeric properties depend on VB converting
        ' the returned value, so a non-numeric setting would fail at this point.
        GalleryBuilder1.MaxThumbnailsPerPage = xdb.GetConfig("Gallery_maxthumbs")
        GalleryBuilder1.NextLinkCaption = xdb.GetConfig("Gallery_NextLinkCaption")
        GalleryBuilder1.NextImageUrl = xdb.GetConfig("Gallery_NextImageURL")
        GalleryBuilder1.NextPageLinkCaption = xdb.GetConfig("Gallery_NextPageCaption")
        GalleryBuilder1.NextPageImageUrl = xdb.GetConfig("Gallery_NextPageImageURL")
        GalleryBuilder1.PhotoMaxSize = xdb.GetConfig("Gallery_PhotoMaxSize")

        ' Only the exact value "height" selects Height. Anything else, including an empty setting,
        ' selects Width.
        If xdb.GetConfig("Gallery_photomaxsizeaspect") = "height" Then
            GalleryBuilder1.PhotoMaxSizeAspect = PelneVex.Web.UI.WebControls.MaxSizeAspect.Height
        Else
            GalleryBuilder1.PhotoMaxSizeAspect = PelneVex.Web.UI.WebControls.MaxSizeAspect.Width
        End If

        If xdb.GetConfig("Gallery_PhotoNavigation") = "DisplayAsLinks" Then
            GalleryBuilder1.PhotoNavigation = PelneVex.Web.UI.WebControls.NavigationDisplay.DisplayAsLinks
        Else
            GalleryBuilder1.PhotoNavigation = PelneVex.Web.UI.WebControls.NavigationDisplay.DisplayAsImages
        End If

        GalleryBuilder1.PreviousImageUrl = xdb.GetConfig("Gallery_PreviousImageURL")
        GalleryBuilder1.PreviousLinkCaption = xdb.GetConfig("Gallery_PreviousImageCaption")
        GalleryBuilder1.PreviousPageLinkCaption = xdb.GetConfig("Gallery_PreviousPageCaption")
        GalleryBuilder1.PreviousPageImageUrl = xdb.GetConfig("Gallery_PreviousPageImageURL")
        GalleryBuilder1.ReturnImageUrl = xdb.GetConfig("Gallery_ReturnImageURL")
        GalleryBuilder1.ReturnLinkCaption = xdb.GetConfig("Gallery_ReturnLinkCaption")

        ' If the setting matches none of the four values, the Left alignment set when the control
        ' was built stays in place.
        If xdb.GetConfig("Gallery_ThumbnailHAlign") = "center" Then
            GalleryBuilder1.ThumbnailHorizontalAlign = WebControls.HorizontalAlign.Center
        ElseIf xdb.GetConfig("Gallery_ThumbnailHAlign") = "justify" Then
            GalleryBuilder1.ThumbnailHorizontalAlign = WebControls.HorizontalAlign.Justify
        ElseIf xdb.GetConfig("Gallery_ThumbnailHAlign") = "left" Then
            GalleryBuilder1.ThumbnailHorizontalAlign = WebControls.HorizontalAlign.Left
        ElseIf xdb.GetConfig("Gallery_ThumbnailHAlign") = "right" Then
            GalleryBuilder1.ThumbnailHorizontalAlign = WebControls.HorizontalAlign.Right
        End If

        GalleryBuilder1.ThumbnailMaxSize = xdb.GetConfig("Gallery_ThumbnailMaxSize")


        If xdb.GetConfig("Gallery_thumbnailmaxsizeaspect") = "height" Then
            GalleryBuilder1.ThumbnailMaxSizeAspect = PelneVex.Web.UI.WebControls.MaxSizeAspect.Height
        Else
            GalleryBuilder1.ThumbnailMaxSizeAspect = PelneVex.Web.UI.WebControls.MaxSizeAspect.Width
        End If

        ' If the setting matches none of the three values, the vertical alignment is left
        ' unchanged.
        If xdb.GetConfig("Gallery_ThumbnailValign") = "bottom" Then
            GalleryBuilder1.ThumbnailVerticalAlign = WebControls.VerticalAlign.Bottom
        ElseIf xdb.GetConfig("Gallery_ThumbnailValign") = "middle" Then
            GalleryBuilder1.ThumbnailVerticalAlign = WebControls.VerticalAlign.Middle
        ElseIf xdb.GetConfig("Gallery_ThumbnailValign") = "top" Then
            GalleryBuilder1.ThumbnailVerticalAlign = WebControls.VerticalAlign.Top
        End If

        GalleryBuilder1.ThumbnailsAcross = xdb.GetConfig("Gallery_ThumbnailsAcross")
        ' Binding comes last so that the gallery control sees every property set above.
        GalleryBuilder1.DataBind()
    End Sub

    ''' <summary>
    ''' Maps both paths to physical paths and normalizes them, then accepts the target only if it is
    ''' the gallery root or lies beneath it. For example, with a root of …\images\gallery, "summer"
    ''' resolves to …\images\gallery\summer and passes, "../../web.config" resolves outside the root
    ''' and fails, and a sibling …\images\gallery2 fails because the prefix check includes the
    ''' trailing separator.
    ''' </summary>
    Private Function IsWithinGalleryFolder(ByVal virtualPath As String) As Boolean
        Try
            ' Trimming the trailing separator from both paths lets the root itself compare equal
            ' to "~/images/gallery/" whether or not the mapped path ends in a separator.
            Dim basePath As String = Path.GetFullPath(Server.MapPath("~/images/gallery/")).TrimEnd(Path.DirectorySeparatorChar)
            Dim targetPath As String = Path.GetFullPath(Server.MapPath(virtualPath)).TrimEnd(Path.DirectorySeparatorChar)
            Return String.Equals(targetPath, basePath, StringComparison.OrdinalIgnoreCase) OrElse _
                targetPath.StartsWith(basePath & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Any failure while mapping or normalizing the path, such as invalid characters,
            ' counts as outside the gallery.
            Return False
        End Try
    End Function


End Class
