''' <summary>The administration pages, signed in as the installed administrator.</summary>
Public Class AdminTests

    ''' <summary>
    ''' Signed in through the admin home page in the constructor, so each test starts with an
    ''' administrator session in this browser's cookies.
    ''' </summary>
    Private ReadOnly Admin As New Browser

    Public Sub New()
        Site.SignIn(Admin, "/admin/", Site.AdminName, Site.AdminPassword)
    End Sub

    <Fact>
    Public Sub OthersAreSentToAdminHome()
        Dim visitor As New Browser
        ' Url holds the address after all redirects, so it shows where the visitor was sent.
        visitor.Get("/admin/config.aspx")
        Check.Contains("/admin/", visitor.Url)
        Check.Contains("Login1$UserName", visitor.Html)
        Dim member As New Browser
        ' This uses the non-admin account that the sign-up test registers; each of the five admin
        ' pages must send it back to the admin home.
        Site.SignIn(member, "/login.aspx", "newbie", "pw1")
        For Each page As String In {"config", "NavBar", "ProductEditor", "UserManager", "editor"}
            member.Get("/admin/" & page & ".aspx")
            Check.IsTrue(member.Url.EndsWith("/admin/"), page & " let a member in: " & member.Url)
        Next
    End Sub

    <Fact>
    Public Sub MainTabSavesWhatPublicPagesFollow()
        Dim pub As New Browser
        pub.Get("/Default.aspx")
        Check.Contains("name=""txtSearch""", pub.Html)
        Admin.Get("/admin/config.aspx")
        ' LinkButton1 opens the main settings tab; the stored webmaster address in a text box
        ' shows that saved values were loaded.
        Admin.PostBack("LinkButton1")
        Check.Contains("value=""webmaster@example.com""", Admin.Html)
        ' Nothing removes the checkbox from the post, which is how an unchecked box is sent, so
        ' this turns site search off.
        Admin.Click("Main_btn_Submit", "Main_chk_SiteSearch", Nothing)
        Check.Contains("Changes Saved", Admin.Html)
        pub.Get("/Default.aspx")
        Check.Lacks("name=""txtSearch""", pub.Html)
        ' Site search is switched back on, and the public page must show the search box again,
        ' which the search test also needs.
        Admin.PostBack("LinkButton1")
        Admin.Click("Main_btn_Submit", "Main_chk_SiteSearch", "on")
        pub.Get("/Default.aspx")
        Check.Contains("name=""txtSearch""", pub.Html)
    End Sub

    <Fact>
    Public Sub OtherTabsLoadAndSave()
        Admin.Get("/admin/config.aspx")
        ' LinkButton3 opens the PayPal tab, LinkButton2 the navigation bar tab and LinkButton4 the
        ' gallery tab; each check confirms the stored value was loaded before it is changed.
        Admin.PostBack("LinkButton3")
        Check.Contains("value=""seller@example.com""", Admin.Html)
        Admin.Click("Paypal_Update", "paypal_text_username", "shop@example.com")
        Check.Contains("PayPal settings were updated successfully", Admin.Html)
        Admin.PostBack("LinkButton2")
        Check.Contains("value=""#336699""", Admin.Html)
        Admin.Click("btnNavBar_Update", "txtNavBar_BackgroundColour", "#224466")
        Admin.PostBack("LinkButton4")
        Check.Contains("value=""Next Page""", Admin.Html)
        Admin.Click("Gallery_Update_Button", "Gallery_Text_MaxThumbAcross", "3")
        Check.Contains("Gallery Configuration Updated Successfully", Admin.Html)
        Dim pub As New Browser
        pub.Get("/Default.aspx")
        ' The new navigation bar colour must appear in a public page's style, so saving reaches
        ' the rendered menu.
        Check.Contains("background-color:#224466", pub.Html)
        ' The PayPal and gallery values are read straight from TR_Config, because those tabs show
        ' only a success message.
        Check.IsTrue(Site.Sql("SELECT [ConfigValue] FROM TR_Config WHERE [ConfigKey] = 'PayPal_Username'").ToString() = "shop@example.com", "the PayPal account was not saved")
        Check.IsTrue(Site.Sql("SELECT [ConfigValue] FROM TR_Config WHERE [ConfigKey] = 'Gallery_ThumbnailsAcross'").ToString() = "3", "the gallery settings were not saved")
    End Sub

    <Fact>
    Public Sub NavBarItemAddedAndUpdatedShowsInMenu()
        Admin.Get("/admin/NavBar.aspx")
        ' Button4 switches to the form for picking a page; choosing index fills the link field,
        ' whose ampersand appears HTML-encoded in the value.
        Admin.Click("Button4")
        Admin.PostBack("PageList", "PageList", "index")
        Check.Contains("value=""../default.aspx?page=index&amp;lang=en""", Admin.Html)
        ' An empty parent ID and LockedBox removed make a visible, unlocked top-level item; the
        ' admin page's own menu must show it at once.
        Admin.Click("Button1", "txtItemID", "news", "txtItemHTML", "News", "txtItemURL", "Default.aspx?page=news", "txtParentID", "", "visibleBox", "on", "LockedBox", Nothing)
        Check.Contains(">News</a>", Admin.Html)
        Dim pub As New Browser
        pub.Get("/Default.aspx")
        Check.Contains("href=""Default.aspx?page=news""", pub.Html)
        Admin.Click("Button4")
        ' Choosing news in the item list loads its fields, and only the text is changed before
        ' Button3 saves it.
        Admin.PostBack("MenuItemList", "MenuItemList", "news")
        Check.Contains("value=""News""", Admin.Html)
        Admin.Click("Button3", "txtItemHTML", "Latest News")
        Check.Contains("Menu Item was Updated Successfully", Admin.Html)
        pub.Get("/Default.aspx")
        Check.Contains(">Latest News</a>", pub.Html)
    End Sub

    <Fact>
    Public Sub ProductAddedAndEditedIsOfferedInEditor()
        Admin.Get("/admin/ProductEditor.aspx")
        Admin.PostBack("btn_AddProduct")
        ' Currency is typed in lower case; the edit form below must show it as USD.
        Admin.Click("Add_btn_Submit", "Add_txt_ProductName", "Red Pen", "Add_txt_ProductDescription", "Writes red", "Add_txt_Price", "2.5", "Add_txt_Currency", "usd")
        Check.Contains("Product 'Red Pen' added successfully", Admin.Html)
        Admin.PostBack("btn_EditProduct")
        ' Product IDs come from the database, so the option value is looked up by the product's
        ' name.
        Admin.PostBack("Product_list", "Product_list", Admin.OptionValue("Product_list", "Red Pen"))
        Check.Contains("value=""USD""", Admin.Html)
        Admin.Click("edit_Submit", "edit_ProductName", "Red Pencil")
        Check.Contains("changed successfully", Admin.Html)
        Admin.Get("/admin/editor.aspx")
        Admin.Click("Button2", "DropDownList1", "index")
        Admin.PostBack("LinkButton2")
        ' OptionValue fails the test through Check.IsTrue when no option has this text, so this
        ' line alone checks that the renamed product is offered.
        Admin.OptionValue("Product_List", "Red Pencil")
    End Sub

    <Fact>
    Public Sub UserAddedThenTakenRefusedThenInactiveRefusedAtSignIn()
        Admin.Get("/admin/UserManager.aspx")
        Admin.PostBack("LinkButton1")
        ' The same field list is posted twice, so the second add is a duplicate.
        Dim user() As String = {"Add_Text_Username", "clerk", "Add_Text_Password", "pw", "Add_Text_Password2", "pw", "Add_Text_Email", "clerk@example.com"}
        Admin.Click("btn_AddUser", user)
        Check.Contains("User clerk was added sucessfully", Admin.Html)
        ' The stored password must not contain the plain text.
        Check.Lacks("pw", Site.Sql("SELECT [password] FROM TR_UserList WHERE [username] = 'clerk'").ToString())
        Admin.Click("btn_AddUser", user)
        Check.Contains("username/email already exists", Admin.Html)
        Dim clerk As New Browser
        Site.SignIn(clerk, "/login.aspx", "clerk", "pw")
        ' Sign-in succeeded when the password field is gone from the page.
        Check.Lacks("Login1$Password", clerk.Html)
        Admin.PostBack("LinkButton2")
        Admin.PostBack("Edit_List_Username", "Edit_List_Username", Admin.OptionValue("Edit_List_Username", "clerk"))
        ' Only the company is changed, and the sign-in below proves the edit left the stored
        ' password working.
        Admin.Click("Edit_Button_Submit", "Edit_Text_Company", "Shop")
        Check.Contains("User update successfull", Admin.Html)
        Dim unchanged As New Browser
        Site.SignIn(unchanged, "/login.aspx", "clerk", "pw")
        Check.Lacks("Login1$Password", unchanged.Html)
        ' Unchecking Active must stop sign-in, because ValidateUser only looks at rows whose
        ' active is '1'.
        Admin.Click("Edit_Button_Submit", "Edit_Chk_Active", Nothing)
        Dim refused As New Browser
        Site.SignIn(refused, "/login.aspx", "clerk", "pw")
        Check.Contains("Login1$Password", refused.Html)
    End Sub

    <Fact>
    Public Sub PageEditorSavesTextTitleAndPayPalButton()
        Admin.Get("/admin/editor.aspx")
        ' Button2 loads the index page's content, which the editor shows HTML-encoded.
        Admin.Click("Button2", "DropDownList1", "index", "DropDownList2", "content")
        Check.Contains("&lt;p&gt;Welcome to the site.&lt;/p&gt;", Admin.Html)
        Admin.PostBack("LinkButton2", "txtTitle", "Home Edited")
        ' The Buy Now product is the one the product test renamed, so this test depends on that
        ' test.
        Admin.Click("Button1", "chk_BuyNow", "on", "Product_List", Admin.OptionValue("Product_List", "Red Pencil"), "FreeTextBox1", "<p>Edited home text</p>")
        Dim pub As New Browser
        pub.Get("/Default.aspx")
        Check.Contains("<p>Edited home text</p>", pub.Html)
        Check.Contains("<span id=""lblTitle"">Home Edited</span>", pub.Html)
        Check.Contains("name=""BuyNowButton""", pub.Html)
    End Sub

End Class
