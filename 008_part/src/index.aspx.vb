Imports System.Data.SqlClient
Imports Jalmera.Net
Imports OboutInc.TwoColorsMenu

Public Class index
    Inherits System.Web.UI.Page

    Protected WithEvents AdText As Global.System.Web.UI.WebControls.Label
    Protected WithEvents AdPanel As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents Template1 As Global.Jalmera.Net.Template
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tem_content As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents lblTitle As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tem_title As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents lblContent1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tem_content1 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents lblContent2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tem_content2 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents lblContent3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents tem_content3 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents TwoColorsMenu1 As Global.OboutInc.TwoColorsMenu.TwoColorsMenu
    Protected WithEvents tem_navbar As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents BuyNowButton As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents tem_BuyNow As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents AddToCartButton As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents tem_AddToCart As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents CheckOutButton As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents tem_CheckOut As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents LoginStatus1 As Global.System.Web.UI.WebControls.LoginStatus
    Protected WithEvents tem_login As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents txtSearch As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents tem_search As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Public strLanguage As String
    Public PageID As String = "sitemap"
    Public db As New DBFunc
    Public Meta_Tags As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'don't try to speed this up, it needs to be on ALL pages, and put here for clarity
        If Not db.RegDec() Then
            AdPanel.Visible = True
            AdText.Visible = True
            AdText.Text = db.GetAd
        Else
            AdText.Visible = False
            AdPanel.Visible = False
        End If
        'grabs the lang from the url 
        strLanguage = Request.Params("lang")
        'if the result from the request.Params is nothing then sets the home page to load
        If Request.Params("page") = "" Then PageID = "sitemap"
        If strLanguage = "" Then strLanguage = db.GetConfig("DefaultLang")
        'checks for the login config for the user, used for most fucntions down the line
        If db.GetConfig("User_System_Active") = "1" Then
            LoginStatus1.Enabled = True
            LoginStatus1.Visible = True
            tem_login.Visible = True
        Else
            LoginStatus1.Enabled = False
            LoginStatus1.Visible = False
            tem_login.Visible = False
        End If

        If db.GetConfig("SearchActive") = "1" Then
            tem_search.Visible = True
        Else
            tem_search.Visible = False
        End If

        ' this first calls for the visible data about the page, visible getting a 1 or 0 result
        If db.GetPageContent("visible", PageID, strLanguage) = "1" Then
            'locked getting a 1 or 0 result, this the visible though allows for he page to be made visible to logged in users only
            If db.GetPageContent("locked", PageID, strLanguage) = "1" Then
                If Request.IsAuthenticated Then
                    ' BuildPageContent must run before BuildSiteMap because it assigns
                    ' Label1.Text, which BuildSiteMap then appends to; reversing them would
                    ' overwrite the sitemap with the page content.
                    BuildPageContent()
                    BuildSiteMap(strLanguage)
                Else
                    WarningPage(2)
                End If
            Else 'if the ifs above return false then it displays anyway
                BuildPageContent()
                BuildSiteMap(strLanguage)
            End If
        Else
            WarningPage(1)
        End If
    End Sub

    ''' <summary>
    ''' Appends to Label1 a bold header with one link per row of TR_Language_List, then one
    ''' paragraph link per content row of the given language that passes the visibility rules.
    ''' </summary>
    Public Sub BuildSiteMap(ByVal lang As String)
        ' A fresh connection is assigned to the shared DatabaseUtility.Connection before each
        ' ExecuteReader, so each query gets a new connection instead of reusing the one held by
        ' the previous reader.
        DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)
        Dim strSql, titles, strpages, strlocked, strContent As String
        Dim reader, langReader As SqlDataReader
        Dim strLangSql As String = "SELECT * FROM TR_Language_List"
        langReader = Jalmera.Net.DatabaseUtility.ExecuteReader(strLangSql)
        titles = "<strong>Sitemap in "
        Dim strLangName As String
        While langReader.Read
            strLangName = langReader("Description").ToString
            ' Each language link points back to sitemap.aspx with that row's Lang code, and the
            ' row's Description is the link text; the values are inserted into the HTML as they
            ' come from the table.
            titles = titles & "<a href=""sitemap.aspx?lang=" & langReader("Lang").ToString & """>" & strLangName & "</a> "
        End While
        langReader.Close()
        Label1.Text = Label1.Text & titles & "</strong>"

        DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)
        ' Single quotes in the language are doubled so the value stays inside the SQL string
        ' literal, e.g. en'x becomes en''x.
        strSql = "SELECT * FROM TR_Content_Table WHERE ([LANG] = '" & Replace(lang, "'", "''") & "')"
        reader = Jalmera.Net.DatabaseUtility.ExecuteReader(strSql)

        While reader.Read
            strlocked = reader("locked").ToString
            ' Public rows need visible=1, locked=0 and system=0. The next block takes locked=1
            ' rows only for authenticated users. The two locked tests exclude each other, so a row
            ' is never linked twice. Rows with system=1 are never listed.
            If reader("visible") = "1" And strlocked = "0" And reader("system") = "0" Then

                'get strings
                strpages = reader("Title").ToString
                'build the link to the page

                strContent = "Default.aspx?page=" & reader("page") & "&lang=" & System.Web.HttpUtility.UrlEncode(lang)
                'apply the title and link to the controls for display on the browser
                Label1.Text = Label1.Text & "<p><a href=""" & strContent & """>" & strpages & "</a></p>"
            End If
            'locked = registered only as this is a user function 
            If Request.IsAuthenticated And strlocked = "1" And reader("visible") = "1" And reader("system") = "0" Then
                'get strings
                strpages = reader("Title").ToString
                'build the link to the page

                strContent = "Default.aspx?page=" & reader("page") & "&lang=" & System.Web.HttpUtility.UrlEncode(lang)
                'apply the title and link to the controls for display on the browser
                Label1.Text = Label1.Text & "<p><a href=""" & strContent & """>" & strpages & "</a></p>"
            End If
        End While
        reader.Close()


    End Sub

    ''' <summary>
    ''' Rebuilds the navigation menu from scratch: applies the navbar settings from config, adds the
    ''' TR_Navbar rows for the language, then optionally adds a Language submenu.
    ''' </summary>
    Public Sub MenuBuilder(ByVal lang As String)
        Dim rss As SqlDataReader
        TwoColorsMenu1.Items.Clear()
        ' The config strings are assigned directly to typed properties such as Visible and
        ' Vertical, relying on VB implicit conversion, so these settings must hold values that
        ' convert to each property's type.
        TwoColorsMenu1.Visible = db.GetConfig("Navbar_Active")
        TwoColorsMenu1.ColorBackground = db.GetConfig("Navbar_bg_Colour")
        TwoColorsMenu1.ColorFont = db.GetConfig("Navbar_font_colour")
        TwoColorsMenu1.Vertical = db.GetConfig("Navbar_Vertical")
        TwoColorsMenu1.RightToLeft = db.GetConfig("Navbar_RightToLeft")
        TwoColorsMenu1.Font = db.GetConfig("Navbar_Font")
        TwoColorsMenu1.FontParent = db.GetConfig("NavBar_ParentFont")
        DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)
        Dim strSqlNav As String = "SELECT * FROM TR_Navbar WHERE ([LANG] = '" & Replace(lang, "'", "''") & "')"
        rss = DatabaseUtility.ExecuteReader(strSqlNav)

        'Read the query data from the database
        While rss.Read
            ' An item is built for every row but added only when it passes the same visible/locked
            ' rules as the sitemap; ParentID links it under another item by ItemID.
            Dim menuItem As New Item()
            'Custom code can be added here
            Dim strlocked As String
            menuItem.ID = rss("ItemID").ToString
            menuItem.InnerHtml = rss("InnerHTML").ToString
            menuItem.ParentID = rss("ParentID").ToString
            menuItem.Url = rss("URL").ToString
            menuItem.UrlTarget = rss("Target").ToString
            strlocked = rss("locked").ToString
            ' The public test and the authenticated test need opposite locked values, so each item
            ' is added once at most.
            If rss("visible") = "1" And strlocked = "0" Then
                TwoColorsMenu1.Items.Add(menuItem)
            End If
            If (Request.IsAuthenticated And strlocked = "1" And rss("visible") = "1") Then
                TwoColorsMenu1.Items.Add(menuItem)
            End If

        End While
        rss.Close()
        If db.GetConfig("LanguageMenuVisible") = "1" Then
            'only getting lang ID for the menu at the moment could be expanded later
            DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)
            Dim rss2 As SqlDataReader
            Dim strsql2 As String = "SELECT * FROM TR_Language_List"
            rss2 = DatabaseUtility.ExecuteReader(strsql2)
            ' Parent entry for the language submenu; each language row below is attached to it
            ' through ParentID "TRLanguages_Menu".
            Dim menuItem2 As New Item()
            menuItem2.ID = "TRLanguages_Menu"
            menuItem2.InnerHtml = "Language"
            TwoColorsMenu1.Items.Add(menuItem2)
            While rss2.Read
                Dim menuItem3 As New Item()
                menuItem3.ID = rss2("lang").ToString
                menuItem3.InnerHtml = rss2("Description").ToString
                menuItem3.ParentID = "TRLanguages_Menu"
                ' The link reloads the current path with the chosen lang and the incoming page
                ' parameter. For example, on /index.aspx with page=about, the row "fr" gives
                ' /index.aspx?lang=fr&page=about.
                menuItem3.Url = System.Web.HttpContext.Current.Request.Url.AbsolutePath.ToString & "?lang=" & menuItem3.ID & "&page=" & Request.Params("page")
                TwoColorsMenu1.Items.Add(menuItem3)
            End While
            rss2.Close()
        End If

    End Sub

    ''' <summary>
    ''' Each of the three PayPal buttons and its panel are shown only when the matching page flag is
    ''' "1", and the button image comes from config.
    ''' </summary>
    Public Sub PayPalConfig()
        If db.GetPageContent("pp_buynow", PageID, strLanguage) = "1" Then
            BuyNowButton.Visible = True
            BuyNowButton.ImageUrl = db.GetConfig("PayPal_BuyNowImg")
            tem_BuyNow.Visible = True
        Else
            tem_BuyNow.Visible = False
            BuyNowButton.Visible = False
        End If
        If db.GetPageContent("pp_addcart", PageID, strLanguage) = "1" Then
            AddToCartButton.ImageUrl = db.GetConfig("PayPal_CartImg")
            AddToCartButton.Visible = True
            tem_AddToCart.Visible = True
        Else
            tem_AddToCart.Visible = False
            AddToCartButton.Visible = False
        End If
        If db.GetPageContent("pp_checkout", PageID, strLanguage) = "1" Then
            CheckOutButton.ImageUrl = db.GetConfig("PayPal_CheckoutImg")
            tem_CheckOut.Visible = True
            CheckOutButton.Visible = True
        Else
            tem_CheckOut.Visible = False
            CheckOutButton.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on postback after Page_Load, which has already set strLanguage. The product ID stored
    ''' on the page is used to read name, price and currency from TR_ProductList, and a single-item
    ''' purchase (cmd _xclick) is posted to PayPal.
    ''' </summary>
    Protected Sub BuyNowButton_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BuyNowButton.Click

        Dim post As New Rennonex.FormPost()
        Dim pIDS As String = db.GetPageContent("pp_productid", PageID, strLanguage)
        post.Url = "https://www.paypal.com/cgi-bin/webscr"
        post.Add("cmd", "_xclick")
        post.Add("item_name", db.GetDBField("ProductName", "TR_ProductList", "ProductID", pIDS))
        post.Add("item_number", pIDS)
        ' CDbl throws if the stored price is empty or not numeric, so the product row must hold a
        ' numeric Price.
        post.Add("amount", CDbl(db.GetDBField("Price", "TR_ProductList", "ProductID", pIDS)))
        post.Add("currency_code", db.GetDBField("Currency", "TR_ProductList", "ProductID", pIDS))
        post.Add("return", db.GetConfig("PayPal_ReturnUrl"))
        post.Add("cancel_return", db.GetConfig("payPal_CancelledURL"))
        post.Add("business", db.GetConfig("PayPal_username"))
        post.Post()

    End Sub

    ''' <summary>
    ''' Same fields as Buy Now, but cmd _cart with add=1 adds the item to the PayPal cart instead of
    ''' paying for it at once.
    ''' </summary>
    Protected Sub AddToCartButton_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles AddToCartButton.Click
        Dim post As New Rennonex.FormPost()
        Dim pIDS As String = db.GetPageContent("pp_productid", PageID, strLanguage)
        post.Url = "https://www.paypal.com/cgi-bin/webscr"
        post.Add("cmd", "_cart")
        post.Add("add", "1")
        post.Add("item_name", db.GetDBField("ProductName", "TR_ProductList", "ProductID", pIDS))
        post.Add("item_number", pIDS)
        post.Add("amount", CDbl(db.GetDBField("Price", "TR_ProductList", "ProductID", pIDS)))
        post.Add("currency_code", db.GetDBField("Currency", "TR_ProductList", "ProductID", pIDS))
        post.Add("return", db.GetConfig("PayPal_ReturnUrl"))
        post.Add("cancel_return", db.GetConfig("payPal_CancelledURL"))
        post.Add("business", db.GetConfig("PayPal_username"))
        post.Post()
    End Sub

    ''' <summary>
    ''' Needs no product data: cmd _cart with display=1 only opens the PayPal cart for the
    ''' configured business account.
    ''' </summary>
    Protected Sub CheckOutButton_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles CheckOutButton.Click
        Dim post As New Rennonex.FormPost()
        Dim pIDS As String = db.GetPageContent("pp_productid", PageID, strLanguage)
        post.Url = "https://www.paypal.com/cgi-bin/webscr"
        post.Add("cmd", "_cart")
        post.Add("display", "1")
        post.Add("return", db.GetConfig("PayPal_ReturnUrl"))
        post.Add("cancel_return", db.GetConfig("payPal_CancelledURL"))
        post.Add("business", db.GetConfig("PayPal_username"))
        post.Post()
    End Sub

    ''' <summary>
    ''' Sets the template, browser title, meta tags, menu and PayPal buttons, then the main content
    ''' and any extra content blocks.
    ''' </summary>
    Public Sub BuildPageContent()
        Template1.path = db.GetPageContent("template", PageID, strLanguage)
        Title = db.GetPageContent("title", PageID, strLanguage)
        Meta_Tags = db.GetPageContent("Meta", PageID, strLanguage)
        MenuBuilder(strLanguage)

        PayPalConfig()

        ' This assignment replaces Label1's text, which is why BuildSiteMap has to run after this
        ' method.
        Label1.Text = db.GetPageContent("content", PageID, strLanguage)
        lblTitle.Text = db.GetPageContent("title", PageID, strLanguage)
        Dim strScope As String = db.GetPageContent("scope", PageID, strLanguage)
        ' Scope sets how many content blocks show: 2 adds content1, 3 adds content1 and content2,
        ' 4 adds all three. Any other number changes none of the extra panels. CInt throws if the
        ' stored scope is empty or not numeric.
        Select Case CInt(strScope)
            Case 2
                tem_content1.Visible = True
                lblContent1.Text = db.GetPageContent("content1", PageID, strLanguage)
            Case 3
                tem_content1.Visible = True
                lblContent1.Text = db.GetPageContent("content1", PageID, strLanguage)
                tem_content2.Visible = True
                lblContent2.Text = db.GetPageContent("content2", PageID, strLanguage)
            Case 4
                tem_content1.Visible = True
                lblContent1.Text = db.GetPageContent("content1", PageID, strLanguage)
                tem_content2.Visible = True
                lblContent2.Text = db.GetPageContent("content2", PageID, strLanguage)
                tem_content3.Visible = True
                lblContent3.Text = db.GetPageContent("content3", PageID, strLanguage)
        End Select

    End Sub

    ''' <summary>
    ''' Replaces the page with a notice: all PayPal buttons and extra content panels are hidden
    ''' first. Action 1 gives the unavailable notice and 2 the members-only notice; any other value
    ''' only hides them.
    ''' </summary>
    Public Sub WarningPage(ByVal Action As Integer)
        BuyNowButton.Visible = False
        CheckOutButton.Visible = False
        AddToCartButton.Visible = False
        tem_content1.Visible = False
        tem_content2.Visible = False
        tem_content3.Visible = False
        tem_AddToCart.Visible = False
        tem_BuyNow.Visible = False
        tem_CheckOut.Visible = False

        Select Case Action
            Case 1
                ' The template of the "index" page is used, since the requested page's own
                ' settings are not loaded in this path.
                Template1.path = db.GetPageContent("template", "index", strLanguage)
                Title = "Page no longer available"
                MenuBuilder(strLanguage)
                Label1.Text = "We appologise but the page you are looking for seems to no longer be available"
                lblTitle.Text = "Page Unavailable"

            Case 2
                Template1.path = db.GetPageContent("template", "index", strLanguage)
                Title = "Members Only Page"
                MenuBuilder(strLanguage)
                Label1.Text = "This page is only available to members of this site, please sign in or register to be able to view this page"
                lblTitle.Text = "Registered Users Only"

        End Select
    End Sub

    ''' <summary>
    ''' Sends the search text to search.aspx as the q parameter, URL-encoded so spaces and symbols
    ''' survive, e.g. "red car" becomes q=red+car.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim LocationPath As String
        Dim JustPath As String = "~/search.aspx?q="
        LocationPath = JustPath & System.Web.HttpUtility.UrlEncode(txtSearch.Text).ToString()
        Response.Redirect(LocationPath)
    End Sub
End Class
