Imports System.Web
Imports Jalmera.Net
Imports Jalmera.Net.DatabaseUtility
Imports OboutInc.TwoColorsMenu


Partial Public Class index
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Set in Page_Load from the "lang" request parameter, or from the DefaultLang config value
    ''' when that is empty. Every later page-content and menu lookup uses it, so it must be set
    ''' before BuildPageContent or WarningPage runs.
    ''' </summary>
    Public strLanguage As String
    ''' <summary>
    ''' Holds the "page" request parameter, or "index" when it is empty. The click handlers read it
    ''' again on postback, relying on Page_Load having run first.
    ''' </summary>
    Public PageID As String

    ''' <summary>
    ''' One DBFunc instance shared by every method of the page for config, page-content, ad and
    ''' product lookups.
    ''' </summary>
    Public db As DBFunc = New DBFunc
    ''' <summary>
    ''' Filled only by BuildPageContent from the page's "Meta" content. It stays Nothing when a
    ''' warning page is shown instead.
    ''' </summary>
    Public Meta_Tags As String
    ''' <summary>
    ''' Set only through PrintBrand, which only BuildPageContent calls, so it is also Nothing on
    ''' warning pages.
    ''' </summary>
    Public Branding As String

    ''' <summary>
    ''' code which runs when a new page has been loaded
    ''' </summary>
    ''' <param name="sender">control which triggered this event</param>
    ''' <param name="e">additional parematers</param>
    ''' <remarks></remarks>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'ad code

        If Not db.RegDec() Then
            ' When RegDec returns False, the ad panel is shown with text from GetAd. Otherwise
            ' both ad controls are hidden.
            AdPanel.Visible = True
            AdText.Visible = True
            AdText.Text = db.GetAd()
        Else
            AdText.Visible = False
            AdPanel.Visible = False
        End If
        'get the language from the user
        strLanguage = Request.Params("lang")
        'get the page from the user

        If Request.Params("page") = "" Then
            ' In VB, a missing parameter (Nothing) compares equal to "" with =, so an absent
            ' "page" also falls back to "index".
            PageID = "index"
        Else
            PageID = Request.Params("page")
        End If


        ' The same Nothing-equals-empty rule applies, so a request with no "lang" gets the
        ' configured default language.
        If strLanguage = "" Then
            strLanguage = db.GetConfig("DefaultLang")
        End If

        ' Feature flags are compared to the string "1". Any other value, including an empty one,
        ' turns the feature off.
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

        ' This is the access decision. If "visible" is not "1", warning 1 is shown. If the page is
        ' visible and "locked" is "1", an authenticated request is required, otherwise warning 2
        ' is shown. For example, visible "1", locked "1" and an anonymous user give
        ' WarningPage(2).
        If db.GetPageContent("visible", PageID, strLanguage) = "1" Then
            If db.GetPageContent("locked", PageID, strLanguage) = "1" Then
                If Request.IsAuthenticated Then
                    BuildPageContent()
                Else
                    WarningPage(2)
                End If
            Else
                BuildPageContent()
            End If
        Else
            WarningPage(1)
        End If

    End Sub


    ''' <summary>
    ''' builds the menu which is on the menu via the Database Tr_Navbar
    ''' </summary>
    ''' <param name="lang">language to build the menu in</param>
    ''' <remarks></remarks>
    Public Sub MenuBuilder(ByVal lang As String)

        ' Clearing first stops items from doubling if MenuBuilder runs more than once in a
        ' request.
        TwoColorsMenu1.Items.Clear()
        ' CBool accepts "True"/"False" or numeric text such as "1"/"0". Other config text, for
        ' example "yes", throws InvalidCastException.
        TwoColorsMenu1.Visible = CBool(db.GetConfig("Navbar_Active"))

        TwoColorsMenu1.ColorBackground = db.GetConfig("Navbar_bg_Colour")
        TwoColorsMenu1.ColorFont = db.GetConfig("Navbar_font_colour")
        TwoColorsMenu1.Vertical = CBool(db.GetConfig("Navbar_Vertical"))
        TwoColorsMenu1.RightToLeft = CBool(db.GetConfig("Navbar_RightToLeft"))
        TwoColorsMenu1.Font = db.GetConfig("Navbar_Font")
        TwoColorsMenu1.FontParent = db.GetConfig("NavBar_ParentFont")

        ' Connection is not declared in this class. It is given a fresh connection before each
        ' ExecuteReader call in this method.
        Connection = New SqlClient.SqlConnection(db.GetConnectionString())
        'selects everything from table where the field LANG = the current language
        Dim sql As String = "SELECT * FROM TR_Navbar WHERE ([LANG] = '" + Replace(lang, "'", "''") + "')"

        ' Single quotes in lang are doubled so the value stays inside the SQL literal. For
        ' example, it's becomes 'it''s'.
        Dim rdrproducts As SqlClient.SqlDataReader
        rdrproducts = ExecuteReader(sql)

        ' Each TR_Navbar row becomes one menu item, and ParentID nests it under another item's ID.
        While rdrproducts.Read

            Dim item As New OboutInc.TwoColorsMenu.Item
            item.ID = rdrproducts("ItemID").ToString
            item.InnerHtml = rdrproducts("InnerHTML").ToString
            item.ParentID = rdrproducts("ParentID").ToString
            item.Url = rdrproducts("URL").ToString
            item.UrlTarget = rdrproducts("Target").ToString

            Dim locked As String
            locked = rdrproducts("locked").ToString

            ' Visible unlocked rows are added for everyone. The next test adds visible locked rows
            ' only for authenticated requests. Because the two conditions exclude each other, no
            ' row is added twice, and a row whose locked value is neither "0" nor "1" is never
            ' added.
            If CBool(rdrproducts("visible") = "1" And locked = "0") Then
                'add the menu item
                TwoColorsMenu1.Items.Add(item)
            End If

            If Request.IsAuthenticated = True And locked = "1" And rdrproducts("visible") = "1" Then
                'add the menu item
                TwoColorsMenu1.Items.Add(item)
            End If
        End While


        ' The item reader is closed before the language query opens its own reader.
        rdrproducts.Close()

        'checks to see if we want to show the language selecter in the menu
        If db.GetConfig("LanguageMenuVisible") = "1" Then

            'Tabula Rasa Inbuilt language selecter
            Connection = New SqlClient.SqlConnection(db.GetConnectionString())
            ' The language selector adds a parent item "TRLanguages_Menu" and then one child for
            ' each row of TR_Language_List.
            Dim TRlangSQL As String = "SELECT * FROM TR_Language_List"

            Dim TRlang As SqlClient.SqlDataReader
            TRlang = ExecuteReader(TRlangSQL)

            Dim TRLanglist As New OboutInc.TwoColorsMenu.Item
            TRLanglist.ID = "TRLanguages_Menu"
            TRLanglist.InnerHtml = "Language"
            TwoColorsMenu1.Items.Add(TRLanglist)


            While TRlang.Read

                Dim TRLanglists As New OboutInc.TwoColorsMenu.Item
                TRLanglists.ID = TRlang("lang").ToString
                TRLanglists.InnerHtml = TRlang("Description").ToString
                TRLanglists.ParentID = "TRLanguages_Menu"
                ' Each link reloads the current path with that row's language code and the
                ' request's page. For example, code "fr" on page "about" gives
                ' ?lang=fr&page=about. An absent page parameter leaves page= empty, which
                ' Page_Load maps to index.
                TRLanglists.Url = HttpContext.Current.Request.Url.AbsolutePath.ToString + "?lang=" + HttpUtility.UrlEncode(TRLanglists.ID) + "&page=" + HttpUtility.UrlEncode(Request.Params("page"))
                TwoColorsMenu1.Items.Add(TRLanglists)
            End While
            TRlang.Close()
        End If


    End Sub

    ''' <summary>
    ''' gets the page buttons if they are avalible
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PayPalConfig()
        ' Each of the three buttons, and its template region, is shown only when the page's
        ' matching pp_ flag is "1". The button images come from config.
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
    ''' code for the Paypal Buy Now Button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub BuyNowButton_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BuyNowButton.Click
        ' The Buy Now button posts a PayPal _xclick form for the page's pp_productid. Name, price
        ' and currency are each read from TR_ProductList by ProductID.
        Dim pppbutton As Rennonex.FormPost = New Rennonex.FormPost
        Dim Product As String
        Product = db.GetPageContent("pp_productid", PageID, strLanguage)

        pppbutton.Url = "https://www.paypal.com/cgi-bin/webscr"
        pppbutton.Add("cmd", "_xclick")
        pppbutton.Add("item_name", db.GetDBField("ProductName", "TR_ProductList", "ProductID", Product))
        pppbutton.Add("item_number", Product)
        ' The price goes through CDbl and then CStr, so non-numeric text throws. CStr formats with
        ' the current culture, so the decimal separator follows the server culture.
        pppbutton.Add("amount", CStr(CDbl(db.GetDBField("Price", "TR_ProductList", "ProductID", Product))))
        pppbutton.Add("currency_code", db.GetDBField("Currency", "TR_ProductList", "ProductID", Product))
        pppbutton.Add("return", db.GetConfig("PayPal_ReturnUrl"))
        pppbutton.Add("cancel_return", db.GetConfig("payPal_CancelledURL"))
        pppbutton.Add("business", db.GetConfig("PayPal_username"))
        pppbutton.Post()

    End Sub
    ''' <summary>
    ''' code for the Paypal Add To Cart Button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub AddToCartButton_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles AddToCartButton.Click
        ' This handler posts the same product fields as Buy Now, but uses cmd _cart with add=1,
        ' which adds the item to the cart instead of paying for it at once.
        Dim pppbutton As Rennonex.FormPost = New Rennonex.FormPost
        Dim Product As String
        Product = db.GetPageContent("pp_productid", PageID, strLanguage)

        pppbutton.Url = "https://www.paypal.com/cgi-bin/webscr"
        pppbutton.Add("cmd", "_cart")
        pppbutton.Add("add", "1")
        pppbutton.Add("item_name", db.GetDBField("ProductName", "TR_ProductList", "ProductID", Product))
        pppbutton.Add("item_number", Product)
        pppbutton.Add("amount", CStr(CDbl(db.GetDBField("Price", "TR_ProductList", "ProductID", Product))))
        pppbutton.Add("currency_code", db.GetDBField("Currency", "TR_ProductList", "ProductID", Product))
        pppbutton.Add("return", db.GetConfig("PayPal_ReturnUrl"))
        pppbutton.Add("cancel_return", db.GetConfig("payPal_CancelledURL"))
        pppbutton.Add("business", db.GetConfig("PayPal_username"))
        pppbutton.Post()
    End Sub
    ''' <summary>
    ''' code for the Paypal Checkout Button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub CheckOutButton_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles CheckOutButton.Click
        ' Checkout posts cmd _cart with display=1 and only the return, cancel and business fields,
        ' with no product fields.
        Dim pppbutton As Rennonex.FormPost = New Rennonex.FormPost
        Dim Product As String
        Product = db.GetPageContent("pp_productid", PageID, strLanguage)

        pppbutton.Url = "https://www.paypal.com/cgi-bin/webscr"
        pppbutton.Add("cmd", "_cart")
        pppbutton.Add("display", "1")
        pppbutton.Add("return", db.GetConfig("PayPal_ReturnUrl"))
        pppbutton.Add("cancel_return", db.GetConfig("payPal_CancelledURL"))
        pppbutton.Add("business", db.GetConfig("PayPal_username"))
        pppbutton.Post()
    End Sub

    ''' <summary>
    ''' Builds the page content by filling in the template
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BuildPageContent()

        ' Template, title and meta are set first. Then the branding, menu and payment buttons are
        ' prepared, and finally the text regions are filled.
        Template1.path = db.GetPageContent("template", PageID, strLanguage)
        Me.Title = db.GetPageContent("title", PageID, strLanguage)
        Meta_Tags = db.GetPageContent("Meta", PageID, strLanguage)
        PrintBrand()

        'run my dynamic menu builder
        MenuBuilder(strLanguage)
        PayPalConfig()

        Label1.Text = db.GetPageContent("content", PageID, strLanguage)

        lblTitle.Text = db.GetPageContent("title", PageID, strLanguage)

        Dim strnoscopes As String = db.GetPageContent("scope", PageID, strLanguage)

        ' The "scope" value sets how many content regions are filled: 2 fills content1, 3 adds
        ' content2 and 4 adds content3. Any other number fills none. Non-numeric text makes CInt
        ' throw.
        Select Case CInt(strnoscopes)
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
    ''' Gets the warning page to display if User dosenot have sufficent prevlages to see the page 
    ''' </summary>
    ''' <param name="Action"> int: 1 = page not visible. int:2 = page locked to members </param>
    ''' <remarks></remarks>
    Public Sub WarningPage(ByVal Action As Integer)
        ' Every button and extra region is hidden, so a warning shows only the menu, the title and
        ' the main label.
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
                ' Both warnings use the index page's template in the current language. Meta_Tags
                ' and Branding are not set on this path.
                Template1.path = db.GetPageContent("template", "index", strLanguage)
                Me.Title = "Page no longer available"
                MenuBuilder(strLanguage)
                Label1.Text = "We appologise but the page you are looking for seems to no longer be available"
                lblTitle.Text = "Page Unavailable"

            Case 2
                Template1.path = db.GetPageContent("template", "index", strLanguage)
                Me.Title = "Members Only Page"
                MenuBuilder(strLanguage)
                Label1.Text = "This page is only available to members of this site, please sign in or register to be able to view this page"
                lblTitle.Text = "Registered Users Only"
        End Select

    End Sub


    ''' <summary>
    ''' The search redirects to search.aspx with the URL-encoded box text in q. For example, "a b"
    ''' becomes q=a+b.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Search for the text.
        Dim searchUrl As String = "~/search.aspx?q="
        searchUrl += HttpUtility.UrlEncode(txtSearch.Text).ToString()
        Response.Redirect(searchUrl)
    End Sub

    ''' <summary>
    ''' makes the variable for the branding 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PrintBrand()
        ' Branding is an HTML comment. When RegDec is True it includes the FullName config value,
        ' and otherwise it carries the unregistered text.
        If db.RegDec Then

            Branding = "<!-- This Copy Of Tabula Rasa CMS is Registered to: " + db.GetConfig("FullName") + "-->"

        Else
            Branding = "<!-- This Copy Of Tabula Rasa CMS is UNREGISTERED -->"
        End If
    End Sub

End Class
