Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

''' <summary>The photo gallery, on three photos that the test makes.</summary>
Public Class GalleryTests

    Public Sub New()
        ' Runs before each test and writes three 320 by 240 JPEG files of different colours, with
        ' red at 60, 120 and 180, so the gallery always has the same three photos.
        Dim folder As String = Path.Combine(Site.SiteDir, "images", "gallery", "holiday")
        Directory.CreateDirectory(folder)
        For i As Integer = 1 To 3
            Using photo As New Bitmap(320, 240)
                Using g As Graphics = Graphics.FromImage(photo)
                    g.Clear(Color.FromArgb(60 * i, 90, 160))
                End Using
                photo.Save(Path.Combine(folder, "photo" & i & ".jpg"), ImageFormat.Jpeg)
            End Using
        Next
    End Sub

    Private Shared Function Thumbnails(ByVal html As String) As List(Of String)
        ' Collects the file names behind the tn_ thumbnail images; \d allows one digit, enough for
        ' photo1 to photo3.
        Return Regex.Matches(html, "src=""images/gallery/holiday/tn_(photo\d\.jpg)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    <Fact>
    Public Sub ThreePhotosShowThreeThumbnails()
        Dim b As New Browser
        b.Get("/gallery.aspx?gallery=holiday")
        Check.IsTrue(Thumbnails(b.Html).Count = 3, "thumbnails: " & String.Join(", ", Thumbnails(b.Html)))
        ' The page must have made the thumbnail file on disk, not just a link to it.
        Check.IsTrue(File.Exists(Path.Combine(Site.SiteDir, "images", "gallery", "holiday", "tn_photo1.jpg")), "no thumbnail file was made")
    End Sub

    <Fact>
    Public Sub NextPageLeadsToThirdPhoto()
        ' One thumbnail per page makes three pages; Finally puts back 12 even when a check fails,
        ' so other tests still see all three.
        Site.Sql("UPDATE TR_Config SET [ConfigValue] = '1' WHERE [ConfigKey] = 'Gallery_MaxThumbs'")
        Try
            Dim b As New Browser
            b.Get("/gallery.aspx?gallery=holiday")
            Dim seen As List(Of String) = Thumbnails(b.Html)
            Check.IsTrue(seen.Count = 1, "first page: " & String.Join(", ", seen))
            ' Each next-page postback must show one thumbnail not seen before, so the three pages
            ' cover all three photos.
            For pageNumber As Integer = 2 To 3
                b.PostBack("GalleryBuilder1$lnkNextPage")
                Dim shown As List(Of String) = Thumbnails(b.Html)
                Check.IsTrue(shown.Count = 1 AndAlso Not seen.Contains(shown(0)), "page " & pageNumber & ": " & String.Join(", ", shown))
                seen.Add(shown(0))
            Next
        Finally
            Site.Sql("UPDATE TR_Config SET [ConfigValue] = '12' WHERE [ConfigKey] = 'Gallery_MaxThumbs'")
        End Try
    End Sub

    <Fact>
    Public Sub ThumbnailClickShowsPhotoWithNavigation()
        Dim b As New Browser
        b.Get("/gallery.aspx?gallery=holiday")
        Dim first As String = Thumbnails(b.Html)(0)
        ' An image button is posted as its name with .x and .y click coordinates; ctl00 is the
        ' first thumbnail's button.
        b.Post(Browser.Pairs({"GalleryBuilder1$ctl00.x", "1", "GalleryBuilder1$ctl00.y", "1"}))
        Check.Contains("id=""GalleryBuilder1_imgPhoto"" src=""images/gallery/holiday/" & first & """", b.Html)
        Check.Contains(">Return to thumbnails</a>", b.Html)
        ' The full-size link is found by its target, an underscore plus the file name, and must
        ' not keep the unresolved ~/ prefix.
        Dim fullSize As String = Regex.Match(b.Html, "<a href='([^']*)' target='_" & first & "'").Groups(1).Value
        Check.IsTrue(fullSize <> "" AndAlso Not fullSize.Contains("~/"), "the photo's full-size link: " & fullSize)
        Dim photo As New Browser
        ' The link is resolved against the page's address and fetched by a fresh browser, which
        ' must get status 200.
        photo.Get(New Uri(New Uri(b.Url), fullSize).PathAndQuery)
        Check.IsTrue(photo.Status = 200, "the full-size photo answered " & photo.Status)
        b.PostBack("GalleryBuilder1$lnkNext")
        Check.Lacks("src=""images/gallery/holiday/" & first & """", b.Html)
        Check.Contains(">Previous</a>", b.Html)
        ' The return link must bring back all three thumbnails.
        b.PostBack("GalleryBuilder1$lnkBack")
        Check.IsTrue(Thumbnails(b.Html).Count = 3, "the return link did not lead back to the thumbnails")
    End Sub

    <Fact>
    Public Sub DataBindRaisesDataBinding()
        ' A control made in code, with no page around it, must still raise DataBinding when
        ' DataBind is called.
        Dim gallery As New PelneVex.Web.UI.WebControls.GalleryBuilder
        Dim raised As Boolean = False
        AddHandler gallery.DataBinding, Sub() raised = True
        gallery.DataBind()
        Check.IsTrue(raised, "DataBinding was not raised")
    End Sub

    <Fact>
    Public Sub NoGalleryOrOutsidePathIsRefused()
        Dim b As New Browser
        b.Get("/gallery.aspx")
        Check.Contains("No Gallery Defined!", b.Html)
        ' A gallery path that climbs out of the image folder is treated like a missing one: a
        ' message and no image buttons.
        b.Get("/gallery.aspx?gallery=../../bin")
        Check.Contains("No Gallery Defined!", b.Html)
        Check.Lacks("type=""image""", b.Html)
    End Sub

    <Fact>
    Public Sub LockedGalleryNeedsSignIn()
        ' Locking the Gallery_Config content row makes the gallery page send visitors to the login
        ' page; Finally unlocks it again.
        Site.Sql("UPDATE TR_Content_Table SET [locked] = '1' WHERE [page] = 'Gallery_Config'")
        Try
            Dim b As New Browser
            b.Get("/gallery.aspx?gallery=holiday")
            Check.Contains("/login.aspx", b.Url)
            Site.SignIn(b, "/login.aspx", Site.AdminName, Site.AdminPassword)
            b.Get("/gallery.aspx?gallery=holiday")
            Check.IsTrue(Thumbnails(b.Html).Count = 3, "a signed-in user does not see the gallery")
        Finally
            Site.Sql("UPDATE TR_Content_Table SET [locked] = '0' WHERE [page] = 'Gallery_Config'")
        End Try
    End Sub

End Class
