Imports OboutInc.TwoColorsMenu
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Security.Cryptography
Imports System
Imports System.IO

Partial Public Class index
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    ''' <summary>
    ''' Language key for every page-content and menu lookup on this page. Page_Load sets it from the
    ''' "lang" request parameter, or from the DefaultLang config value when that parameter is
    ''' missing or empty.
    ''' </summary>
    Public strLanguage As String

    ''' <summary>
    ''' Key for this page's rows in the page-content lookups. WarningPage looks up its template
    ''' under "index" instead of this key.
    ''' </summary>
    Public PageID As String = "signup"
    ''' <summary>
    ''' One DBFunc per page instance, used for every config, content, ad and product lookup below.
    ''' </summary>
    Public db As DBFunc = New DBFunc

    ''' <summary>
    ''' The language is resolved first because every later content lookup depends on it. The ad
    ''' panel and the feature toggles are then set. Last, either BuildPageContent or WarningPage
    ''' fills the page.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        strLanguage = Request.Params("lang")

        ' In VB a Nothing string equals "", so a request with no "lang" parameter also falls back
        ' to the configured default.
        If strLanguage = "" Then
            strLanguage = db.GetConfig("DefaultLang")
        End If
        ' The ad panel and its text are shown, with text from GetAd, whenever RegDec is not True.
        ' Otherwise both are hidden.
        If db.RegDec <> True Then
            AdPanel.Visible = True
            AdText.Visible = True
            AdText.Text = db.GetAd
        Else
            AdText.Visible = False
            AdPanel.Visible = False
        End If
        ' Only the exact config value "1" selects View1. Any other value, including an empty one,
        ' selects View2.
        If db.GetConfig("NewUsersAllowed") = "1" Then
            MultiView1.SetActiveView(View1)
        Else
            MultiView1.SetActiveView(View2)
        End If
        ' The login status control and its tem_login wrapper are switched together, so they never
        ' disagree.
        If db.GetConfig("User_System_Active") = "1" Then
            LoginStatus1.Enabled = True
            LoginStatus1.Visible = True
            tem_login.Visible = True
        Else
            LoginStatus1.Enabled = False
            LoginStatus1.Visible = False
            tem_login.Visible = False
        End If
        ' The search box wrapper is shown only when SearchActive is "1". Its button is handled by
        ' Button1_Click.
        If db.GetConfig("SearchActive") = "1" Then
            tem_search.Visible = True
        Else
            tem_search.Visible = False
        End If
        ' Decision table: visible "1" and locked "0" builds the page. Visible "1" and locked "1"
        ' builds it only for an authenticated request, otherwise WarningPage(2). Any visible value
        ' other than "1" gives WarningPage(1).
        If db.GetPageContent("visible", PageID, strLanguage) = "1" Then
            If db.GetPageContent("locked", PageID, strLanguage) = "1" Then
                If Request.IsAuthenticated = True Then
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
    ''' Items are cleared first so that each call rebuilds the menu from scratch rather than
    ''' appending duplicates. Style settings come from config strings, then the TR_Navbar rows for
    ''' the given language are added, followed by an optional language submenu.
    ''' </summary>
    Public Sub MenuBuilder(ByVal lang As String)
        Dim strQuery As String
        Dim r As SqlDataReader
        Dim item As Item
        Dim menu_locked As String

        TwoColorsMenu1.Items.Clear()

        ' The config strings are converted to the property types implicitly. A value that cannot
        ' be converted, such as a non-boolean text for Visible, throws here.
        TwoColorsMenu1.Visible = db.GetConfig("Navbar_Active")

        TwoColorsMenu1.ColorBackground = db.GetConfig("Navbar_bg_Colour")
        TwoColorsMenu1.ColorFont = db.GetConfig("Navbar_font_colour")
        TwoColorsMenu1.Vertical = db.GetConfig("Navbar_Vertical")
        TwoColorsMenu1.RightToLeft = db.GetConfig("Navbar_RightToLeft")
        TwoColorsMenu1.Font = db.GetConfig("Navbar_Font")
        TwoColorsMenu1.FontParent = db.GetConfig("NavBar_ParentFont")
        'Connect to the database
        Jalmera.Net.DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)

        ' The language is passed as a parameter rather than joined into the SQL text.
        strQuery = "SELECT * FROM TR_Navbar WHERE ([LANG] = @lang)"

        ' Perform the query and get the result 
        Dim navConn As New SqlConnection(db.GetConnectionString)
        Dim navCmd As New SqlCommand(strQuery, navConn)
        ' A Nothing language is sent as an empty string, so the parameter always carries a value.
        navCmd.Parameters.AddWithValue("@lang", If(lang, ""))
        navConn.Open()
        ' CloseConnection ties navConn's lifetime to the reader, so closing r after the loop also
        ' closes the connection.
        r = navCmd.ExecuteReader(CommandBehavior.CloseConnection)

        ' Display all the records
        While r.Read
            ' A fresh Item is made for each row because every added item must be a separate
            ' instance.
            item = New Item

            item.ID = r.Item("ItemID").ToString
            item.InnerHtml = r.Item("InnerHTML").ToString
            item.ParentID = r.Item("ParentID").ToString
            item.Url = r.Item("URL").ToString
            item.UrlTarget = r.Item("Target").ToString
            menu_locked = r.Item("locked").ToString

            ' The two checks are exclusive on locked ("0" versus "1"), so a row is added at most
            ' once. Example: visible "1" and locked "1" on an anonymous request adds nothing. The
            ' same row is added once the user is signed in.
            If r.Item("visible") = "1" And menu_locked = "0" Then
                TwoColorsMenu1.Items.Add(item)
            End If
            If Request.IsAuthenticated = True And menu_locked = "1" And r.Item("visible") = "1" Then
                TwoColorsMenu1.Items.Add(item)
            End If

        End While
        ' Closing the reader also closes navConn, because of CommandBehavior.CloseConnection.
        r.Close()
        'Show language menu?
        If db.GetConfig("LanguageMenuVisible") = "1" Then
            'Add default language menu item
            Dim r2 As SqlDataReader
            Dim strQuery2 As String
            Dim item2 As Item
            'Connect to the database
            Jalmera.Net.DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)
            ' Every language row is listed, not filtered by the current language.
            strQuery2 = "SELECT * FROM TR_Language_List"
            ' Perform the query and get the result 
            r2 = Jalmera.Net.DatabaseUtility.ExecuteReader(strQuery2)
            ' The parent item is added before its children. Its ID "TRLanguages_Menu" is the
            ' ParentID every language entry points to.
            item2 = New Item
            item2.ID = "TRLanguages_Menu"
            item2.InnerHtml = "Language"
            TwoColorsMenu1.Items.Add(item2)
            ' Display all the records
            While r2.Read
                item2 = New Item
                item2.ID = r2.Item("lang").ToString
                item2.InnerHtml = r2.Item("Description").ToString
                item2.ParentID = "TRLanguages_Menu"
                ' Each entry reloads the current path with its own lang and carries the current
                ' "page" parameter along. Example: on /index.aspx with page=2, language "fr" gives
                ' "/index.aspx?lang=fr&page=2".
                item2.Url = System.Web.HttpContext.Current.Request.Url.AbsolutePath.ToString & "?lang=" & item2.ID & "&page=" & Request.Params("page")
                TwoColorsMenu1.Items.Add(item2)
            End While
            r2.Close()
        End If
    End Sub
    ''' <summary>
    ''' Each of the three page flags shows or hides a button and its tem_ wrapper together. The
    ''' button image URL comes from config only when the button is shown.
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
    ''' A single-item purchase ("_xclick"). The page's product ID selects the name, price and
    ''' currency from TR_ProductList. CDbl throws if the stored price is not numeric.
    ''' </summary>
    Protected Sub BuyNowButton_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BuyNowButton.Click
        Dim post As Rennonex.FormPost = New Rennonex.FormPost()
        Dim Product_ID As String
        Product_ID = db.GetPageContent("pp_productid", PageID, strLanguage)
        'Paypal post url
        post.Url = "https://www.paypal.com/cgi-bin/webscr"

        post.Add("cmd", "_xclick")
        post.Add("item_name", db.GetDBField("ProductName", "TR_ProductList", "ProductID", Product_ID))
        post.Add("item_number", Product_ID)
        post.Add("amount", CDbl(db.GetDBField("Price", "TR_ProductList", "ProductID", Product_ID)))
        post.Add("currency_code", db.GetDBField("Currency", "TR_ProductList", "ProductID", Product_ID))
        post.Add("return", db.GetConfig("PayPal_ReturnUrl"))
        post.Add("cancel_return", db.GetConfig("payPal_CancelledURL"))
        post.Add("business", db.GetConfig("PayPal_username"))
        post.Post()
    End Sub

    ''' <summary>
    ''' The same product fields as the Buy Now post, but with "_cart" and add=1, which puts the item
    ''' into the payment cart instead of buying it at once.
    ''' </summary>
    Protected Sub AddToCartButton_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles AddToCartButton.Click
        Dim post As Rennonex.FormPost = New Rennonex.FormPost()
        Dim Product_ID As String
        Product_ID = db.GetPageContent("pp_productid", PageID, strLanguage)
        'Paypal post url
        post.Url = "https://www.paypal.com/cgi-bin/webscr"

        post.Add("cmd", "_cart")
        post.Add("add", "1")
        post.Add("item_name", db.GetDBField("ProductName", "TR_ProductList", "ProductID", Product_ID))
        post.Add("item_number", Product_ID)
        post.Add("amount", CDbl(db.GetDBField("Price", "TR_ProductList", "ProductID", Product_ID)))
        post.Add("currency_code", db.GetDBField("Currency", "TR_ProductList", "ProductID", Product_ID))
        post.Add("return", db.GetConfig("PayPal_ReturnUrl"))
        post.Add("cancel_return", db.GetConfig("payPal_CancelledURL"))
        post.Add("business", db.GetConfig("PayPal_username"))
        post.Post()
    End Sub

    ''' <summary>
    ''' Uses "_cart" with display=1, so no item fields are sent, only the return, cancel and account
    ''' settings.
    ''' </summary>
    Protected Sub CheckOutButton_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles CheckOutButton.Click
        Dim post As Rennonex.FormPost = New Rennonex.FormPost()
        Dim Product_ID As String
        Product_ID = db.GetPageContent("pp_productid", PageID, strLanguage)
        'Paypal post url
        post.Url = "https://www.paypal.com/cgi-bin/webscr"

        post.Add("cmd", "_cart")
        post.Add("display", "1")
        post.Add("return", db.GetConfig("PayPal_ReturnUrl"))
        post.Add("cancel_return", db.GetConfig("payPal_CancelledURL"))
        post.Add("business", db.GetConfig("PayPal_username"))
        post.Post()

    End Sub
    ''' <summary>
    ''' Runs only when the page may be shown. The template and title come first, then the menu, the
    ''' payment buttons and the main content, then the optional extra blocks.
    ''' </summary>
    Public Sub BuildPageContent()
        Dim Number As String
        Template1.path = db.GetPageContent("template", PageID, strLanguage)
        Me.Title = db.GetPageContent("title", PageID, strLanguage)
        'Build the Menu
        MenuBuilder(strLanguage)
        'Build the Paypal Configuration
        PayPalConfig()
        Label1.Text = db.GetPageContent("content", PageID, strLanguage)
        lblTitle.Text = db.GetPageContent("title", PageID, strLanguage)
        'Show Unlimited Content
        Number = db.GetPageContent("scope", PageID, strLanguage)
        ' The scope value counts the content blocks including the main one. Example: "3" shows
        ' content1 and content2. Values outside 2 to 4 show no extra blocks, and a non-numeric
        ' scope makes CInt throw.
        Select Case CInt(Number)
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
    ''' All payment buttons and extra content blocks are hidden first, and PayPalConfig is not
    ''' called, so none reappear. The "index" page's template is used. Action 1 means unavailable
    ''' and Action 2 means members only; any other value leaves only the hidden controls.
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
    ''' The search text is URL-encoded so spaces and symbols survive the query string. For example,
    ''' "a b" becomes "a+b".
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim g As String
        g = "~/search.aspx?q=" & System.Web.HttpUtility.UrlEncode(txtSearch.Text).ToString
        Response.Redirect(g)
    End Sub

    ''' <summary>
    ''' Every row of TR_UserList is scanned first to flag any matching username or email. The insert
    ''' runs only if the passwords match and no match was found. The password is stored as the
    ''' HashPassword result.
    ''' </summary>
    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim u_db As New DBFunc
        Dim strQuery As String
        Dim strQueryAdd As String
        Dim Login_Conn As SqlConnection
        Dim user_exists As Boolean
        Dim r As SqlDataReader
        'Check if the user already exists
        Jalmera.Net.DatabaseUtility.Connection = New SqlConnection(u_db.GetConnectionString)
        strQuery = "SELECT * FROM TR_UserList"
        ' Perform the query and get the result 
        r = Jalmera.Net.DatabaseUtility.ExecuteReader(strQuery)
        While r.Read
            ' Either a username or an email match is enough to block signup. Or evaluates both
            ' comparisons on every row.
            If Username.Text = r.Item("username") Or Email.Text = r.Item("email") Then
                user_exists = True
            End If
        End While
        r.Close()
        ' A password mismatch and an existing user both end with the same message.
        If Pass1.Text = Pass2.Text Then
            If user_exists = False Then

                strQueryAdd = "INSERT INTO TR_UserList(username, password, Name, Address, Telephone, Email, Company) VALUES (@username, @password, @name, @address, @telephone, @email, @company)"
                ' Open a connection to the SQL Server database.
                Login_Conn = New SqlClient.SqlConnection(u_db.GetConnectionString)
                Dim addCmd As New SqlCommand(strQueryAdd, Login_Conn)
                addCmd.Parameters.AddWithValue("@username", Username.Text)
                ' Only the output of HashPassword reaches the database, never Pass1's raw text.
                addCmd.Parameters.AddWithValue("@password", u_db.HashPassword(Pass1.Text))
                addCmd.Parameters.AddWithValue("@name", FullName.Text)
                addCmd.Parameters.AddWithValue("@address", Address.Text)
                addCmd.Parameters.AddWithValue("@telephone", Tel.Text)
                addCmd.Parameters.AddWithValue("@email", Email.Text)
                addCmd.Parameters.AddWithValue("@company", Company.Text)
                ' Insert into current entry of the DataSource.
                Login_Conn.Open()
                ' The Finally block closes the connection even when the insert throws. The
                ' exception still propagates, so the success message below is never set in that
                ' case.
                Try
                    addCmd.ExecuteNonQuery()
                Finally
                    ' Close the connection when done with it, also when the insert fails.
                    Login_Conn.Close()
                End Try
                ' Reached only after ExecuteNonQuery has returned without an exception.
                Add_Label_Success.Text = "User was added Successfully, please login by clicking the 'Login' button"
            Else
                Add_Label_Success.Text = "Password Mismatch or username/email already exists, signup halted"
            End If
        Else
            'Let the user know that the passwords mismatch
            Add_Label_Success.Text = "Password Mismatch or username/email already exists, signup halted"
        End If
    End Sub


End Class
