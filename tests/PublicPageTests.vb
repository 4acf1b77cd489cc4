Imports System.IO

''' <summary>Content pages, PayPal buttons, search, contact, subscribe, site map.</summary>
Public Class PublicPageTests

    <Fact>
    Public Sub ContentPageShowsMenuTitleAndScopeBlocks()
        ' Scope '3' with three blocks filled: the page must show content1 and content2 but not
        ' content3.
        Site.AddPage("scoped", "Scoped Page", "Main text")
        Site.Sql("UPDATE TR_Content_Table SET [scope] = '3', [content1] = 'Block one', [content2] = 'Block two', [content3] = 'Block three' WHERE [page] = 'scoped'")
        Dim b As New Browser
        b.Get("/Default.aspx?page=scoped&lang=en")
        Check.Contains("Scoped Page", b.Html)
        Check.Contains("Main text", b.Html)
        Check.Contains("Block one", b.Html)
        Check.Contains("Block two", b.Html)
        Check.Lacks("Block three", b.Html)
        ' An anonymous visitor's page must carry the site map, language and login links.
        Check.Contains(">Site Map</a>", b.Html)
        Check.Contains(">English</a>", b.Html)
        Check.Contains(">Login</a>", b.Html)
    End Sub

    <Fact>
    Public Sub WebHostedTemplateKeepsAccents()
        ' The template is served by the site itself and holds a non-ASCII letter, so the check
        ' shows the download keeps its accent.
        File.WriteAllText(Path.Combine(Site.SiteDir, "hosted_template.htm"), "<html><head><title>T</title></head><body>Café <tem:content/></body></html>")
        Site.AddPage("hosted", "Hosted", "Hosted text")
        ' The template column takes the template's full web address.
        Site.Sql("UPDATE TR_Content_Table SET [template] = @p0 WHERE [page] = 'hosted'", Browser.SiteUrl & "/hosted_template.htm")
        Dim b As New Browser
        b.Get("/Default.aspx?page=hosted")
        Check.Contains("<body>Café ", b.Html)
        Check.Contains("Hosted text", b.Html)
    End Sub

    <Fact>
    Public Sub InvisiblePageIsUnavailable()
        Site.AddPage("hidden", "Hidden Page", "Hidden text", visible:="0")
        Dim b As New Browser
        b.Get("/Default.aspx?page=hidden")
        Check.Contains("Page Unavailable", b.Html)
        Check.Lacks("Hidden text", b.Html)
    End Sub

    <Fact>
    Public Sub LockedPageNeedsSignIn()
        ' This page is also used by the account and site map tests.
        Site.AddPage("members", "Members Area", "Members text", locked:="1")
        Dim b As New Browser
        b.Get("/Default.aspx?page=members")
        Check.Contains("Registered Users Only", b.Html)
        Check.Lacks("Members text", b.Html)
        Site.SignIn(b, "/login.aspx", Site.AdminName, Site.AdminPassword)
        b.Get("/Default.aspx?page=members")
        Check.Contains("Members text", b.Html)
        Check.Contains(">Logout</a>", b.Html)
    End Sub

    <Fact>
    Public Sub BuyNowAnswersWithPayPalForm()
        Site.Sql("INSERT INTO TR_ProductList([ProductName], [ProductDescription], [Price], [Currency]) VALUES ('Blue Mug', 'A mug', 9.5, 'EUR')")
        ' The product ID is given by the database, so it is read back before the page is linked to
        ' it.
        Dim id As String = Site.Sql("SELECT [ProductID] FROM TR_ProductList WHERE [ProductName] = 'Blue Mug'").ToString()
        Site.AddPage("shop", "Shop", "Buy here")
        Site.Sql("UPDATE TR_Content_Table SET [pp_BuyNow] = '1', [pp_ProductID] = @p0 WHERE [page] = 'shop'", id)
        Dim b As New Browser
        b.Get("/Default.aspx?page=shop")
        Check.Contains("name=""BuyNowButton""", b.Html)
        Check.Lacks("name=""AddToCartButton""", b.Html)
        ' The Buy Now image button is clicked by posting its .x and .y coordinates.
        b.Post(Browser.Pairs({"BuyNowButton.x", "1", "BuyNowButton.y", "1"}))
        ' The answer must be a PayPal form carrying the product's name, ID, price and currency,
        ' the configured seller account and a return address of the index page.
        Check.Contains("action=""https://www.paypal.com/cgi-bin/webscr""", b.Html)
        Check.Contains("name=""item_name"" value=""Blue Mug""", b.Html)
        Check.Contains("name=""item_number"" value=""" & id & """", b.Html)
        Check.Contains("name=""amount"" value=""9.5""", b.Html)
        Check.Contains("name=""currency_code"" value=""EUR""", b.Html)
        Check.Contains("name=""business"" value=""seller@example.com""", b.Html)
        Check.Contains("name=""cancel_return"" value=""http://localhost/Default.aspx?page=index""", b.Html)
    End Sub

    <Fact>
    Public Sub SearchListsMatchesOrSaysNone()
        Dim b As New Browser
        b.Get("/Default.aspx")
        ' Button1 with txtSearch sends the visitor to search.aspx with the text as q, and the
        ' index page, titled Welcome, is listed in English.
        b.Click("Button1", "txtSearch", "welcome")
        Check.Contains("search.aspx?q=welcome", b.Url)
        Check.Contains("href=""Default.aspx?page=index&lang=en"">Welcome</a>", b.Html)
        ' A text no page holds gives the no-match message.
        b.Get("/search.aspx?q=nothing-like-this")
        Check.Contains("No page matches your search.", b.Html)
    End Sub

    <Fact>
    Public Sub ContactMessageIsMailedAndClearFormEmpties()
        Dim b As New Browser
        b.Get("/contact.aspx")
        ' Button2 clears the form, so neither the typed message nor the typed address may come
        ' back in the page.
        b.Click("Button2", "EmailText", "ann@example.com", "MessageText", "Typed text")
        Check.Lacks("Typed text", b.Html)
        Check.Lacks("value=""ann@example.com""", b.Html)
        b.Click("Button1", "Subject_Option", "Sales", "EmailText", "ann@example.com", "TelephoneText", "555 0101", "MessageText", "Please call me back")
        Check.Contains("Thank you, your message was sent.", b.Html)
        ' The mail must carry the chosen subject, the visitor's address as sender and the
        ' configured webmaster address as recipient.
        Dim mail As String = WaitForMail("Please call me back")
        Check.Contains("Subject: Sales", mail)
        Check.Contains("From: ann@example.com", mail)
        Check.Contains("To: webmaster@example.com", mail)
    End Sub

    <Fact>
    Public Sub SubscribeRequestIsMailed()
        Dim b As New Browser
        b.Get("/subscribe.aspx")
        b.Click("Button1", "Subject_Option", "Unsubscribe", "EmailText", "leaving@example.com")
        ' The sender address is the text awaited, so the subject is read from the same message.
        Dim mail As String = WaitForMail("From: leaving@example.com")
        Check.Contains("Subject: Unsubscribe", mail)
    End Sub

    <Fact>
    Public Sub SiteMapListsVisiblePagesOnly()
        Dim b As New Browser
        b.Get("/sitemap.aspx")
        Check.Contains("href=""Default.aspx?page=index&lang=en"">Welcome</a>", b.Html)
        Check.Contains("href=""sitemap.aspx?lang=en"">English</a>", b.Html)
        ' Anonymous visitors must not see the invisible page or the locked members page.
        Check.Lacks("Hidden Page", b.Html)
        Check.Lacks("Members Area", b.Html)
        Site.SignIn(b, "/login.aspx", Site.AdminName, Site.AdminPassword)
        b.Get("/sitemap.aspx")
        ' After sign-in the locked members page is listed in English.
        Check.Contains("href=""Default.aspx?page=members&lang=en"">Members Area</a>", b.Html)
    End Sub

    Private Function WaitForMail(ByVal expected As String) As String
        Dim log As String = ""
        ' Polls the mail log up to 50 times, 100 ms apart, about five seconds in all; the check
        ' after the loop fails the test if the text never appears.
        For i As Integer = 1 To 50
            log = File.ReadAllText(Environment.GetEnvironmentVariable("MAIL_LOG"))
            If log.Contains(expected) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Check.Contains(expected, log)
        ' Returns the log from the last message separator before the first occurrence of the text
        ' to the end, so an earlier message in the log is cut off.
        Return log.Substring(log.LastIndexOf("---------- MESSAGE FOLLOWS ----------", log.IndexOf(expected)))
    End Function

End Class
