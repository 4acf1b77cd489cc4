' Provides an admin-only page editor. It fills a language list and a page list from the database,
' loads the chosen page's content and settings into the editor and form controls, and writes them
' back with one parameterized UPDATE. Page_Load checks access first: the user must be
' authenticated and have a session status of "admin". It then uses the session flag GetPages and
' the referrer to fill the lists only when the editor is entered from elsewhere; across its own
' postbacks it relies on view state. Button2 loads and Button1 saves, and both address the row by
' the page in DropDownList1 and the language in LanguageList, with DropDownList2 naming which
' content column is read or written. Each database method replaces the shared
' DatabaseUtility.Connection with a fresh connection before use.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports Jalmera.Net


Public Class client_editor
    Inherits System.Web.UI.Page

    Protected WithEvents Template1 As Jalmera.Net.Template
    Protected WithEvents LanguageList As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DropDownList1 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DropDownList2 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents Button2 As System.Web.UI.WebControls.Button
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents LoginStatus1 As System.Web.UI.WebControls.LoginStatus
    Protected WithEvents FreeTextBox1 As FreeTextBoxControls.FreeTextBox
    Protected WithEvents LinkButton1 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents LinkButton2 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents LinkButton3 As System.Web.UI.WebControls.LinkButton
    Protected WithEvents txtTitle As System.Web.UI.WebControls.TextBox
    Protected WithEvents TemplateBox As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtScope As System.Web.UI.WebControls.TextBox
    Protected WithEvents VisibleBox As System.Web.UI.WebControls.CheckBox
    Protected WithEvents LockedBox As System.Web.UI.WebControls.CheckBox
    Protected WithEvents Page_Properties As System.Web.UI.WebControls.View
    Protected WithEvents chk_BuyNow As System.Web.UI.WebControls.CheckBox
    Protected WithEvents chk_AddCart As System.Web.UI.WebControls.CheckBox
    Protected WithEvents chk_Checkout As System.Web.UI.WebControls.CheckBox
    Protected WithEvents Product_List As System.Web.UI.WebControls.DropDownList
    Protected WithEvents Paypal_Options As System.Web.UI.WebControls.View
    Protected WithEvents Meta_Text As System.Web.UI.WebControls.TextBox
    Protected WithEvents Meta_Tags As System.Web.UI.WebControls.View
    Protected WithEvents MultiView1 As System.Web.UI.WebControls.MultiView
    Protected WithEvents tem_content As System.Web.UI.WebControls.Panel
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Supplies the connection string and the single-column reads done through GetPageContent; a
    ''' new instance is created with each page request.
    ''' </summary>
    Public db As New DBFunc
    Public table_domain As String

    Public drop_index As Integer

    ''' <summary>
    ''' CType throws InvalidCastException if the configured profile is not a DefaultProfile.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim is_auth As Boolean = False
        Dim is_admin As Boolean = False
        Dim username As String
        Dim referring_page As String

        ' Unauthenticated users never reach the session check. Anyone who is not both
        ' authenticated and marked admin is sent to the admin page, and Response.Redirect ends the
        ' request, so nothing below runs for them.
        If Request.IsAuthenticated Then
            is_auth = True
            If HttpContext.Current.Session("status") = "admin" Then
                is_admin = True
            Else
                is_admin = False
            End If
        Else
            is_auth = False
        End If

        If is_auth = False Or is_admin = False Then
            Response.Redirect("~/admin")
        End If

        username = HttpContext.Current.Session("username")

        FreeTextBox1.ImageGalleryPath = "~/images/"

        ' A missing referrer becomes an empty string, so the IndexOf checks below treat it like
        ' arriving from another page.
        If HttpContext.Current.Request.UrlReferrer IsNot Nothing Then
            referring_page = HttpContext.Current.Request.UrlReferrer.ToString
        Else
            referring_page = ""
        End If

        ' Only requests that do not come from editor.aspx reload the lists. The flag just
        ' alternates between "1" and "0", so either value triggers a reload. The editor's own
        ' postbacks keep the items from view state and are not appended to again.
        If HttpContext.Current.Session("GetPages") = "1" And referring_page.IndexOf("editor.aspx") = -1 Then
            'refresh dropdownlist
            HttpContext.Current.Session("GetPages") = "0"
            ' Languages must load first because GetPages filters by LanguageList.SelectedValue,
            ' which on a freshly filled drop-down list is the first language added.
            GetLanguages()
            GetPages()
        ElseIf HttpContext.Current.Session("GetPages") = "0" And referring_page.IndexOf("editor.aspx") = -1 Then
            'refresh dropdownlist
            HttpContext.Current.Session("GetPages") = "1"
            GetLanguages()
            GetPages()
        End If

        ' An unset session value compares equal to "" in Visual Basic, so the first visit seeds
        ' the flag and loads the lists. After either branch above has run, the flag is "0" or "1"
        ' and this block is skipped.
        If HttpContext.Current.Session("GetPages") = "" Then
            'refresh dropdownlist
            HttpContext.Current.Session.Add("GetPages", "1")
            GetLanguages()
            GetPages()
        End If

    End Sub


    ''' <summary>
    ''' Appends one item per content row of the selected language, using the page column as both
    ''' text and value. Items are added, not replaced, so calling this twice in one request lists
    ''' every page twice.
    ''' </summary>
    Sub GetPages()

        DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)

        Dim dr As SqlDataReader
        Dim DropDownListItem As System.Web.UI.WebControls.ListItem

        Dim strSQL As String
        strSQL = "SELECT * FROM TR_Content_Table WHERE ([LANG] = @lang)"

        Dim command As New SqlCommand(strSQL, DatabaseUtility.Connection)
        command.Parameters.AddWithValue("@lang", LanguageList.SelectedValue)
        DatabaseUtility.Connection.Open()
        ' CloseConnection ties the connection to the reader, so closing dr in Finally also closes
        ' the connection even if reading throws.
        dr = command.ExecuteReader(CommandBehavior.CloseConnection)

        Try
            While dr.Read()

                DropDownListItem = New System.Web.UI.WebControls.ListItem
                DropDownListItem.Text = dr.Item("page")
                DropDownListItem.Value = dr.Item("page")

                DropDownList1.Items.Add(DropDownListItem)

            End While
        Finally
            dr.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fills LanguageList through the shared DatabaseUtility helper, showing each description and
    ''' using the language code as the value.
    ''' </summary>
    Sub GetLanguages()

        DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)

        Dim dr As SqlDataReader
        Dim DropDownListItem As System.Web.UI.WebControls.ListItem
        Dim strSQL As String
        strSQL = "SELECT * FROM TR_Language_List"

        dr = DatabaseUtility.ExecuteReader(strSQL)

        While dr.Read()

            DropDownListItem = New System.Web.UI.WebControls.ListItem
            DropDownListItem.Text = dr.Item("Description")
            DropDownListItem.Value = dr.Item("lang")

            LanguageList.Items.Add(DropDownListItem)

        End While

        dr.Close()

    End Sub

    ''' <summary>
    ''' Writes the editor and all property controls back to the row matching page_id and the
    ''' language selected in LanguageList. The saved content is read from FreeTextBox1 through
    ''' ClearText.
    ''' </summary>
    Sub UpdatePage(ByVal page_id As String, ByVal content As String, ByVal lang As String)

        DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString)


        Dim str_paypal_buynow As String
        Dim str_paypal_addcart As String
        Dim str_paypal_checkout As String

        Dim safe_content As String = ClearText(FreeTextBox1.Text)

        Dim str_locked As String

        ' Check boxes are stored as the strings "1" and "0". Button2_Click reads them back:
        ' visible and locked by Boolean conversion, the PayPal flags by comparison with 1.
        If LockedBox.Checked Then
            str_locked = "1"
        Else
            str_locked = "0"
        End If

        Dim str_paypal_productid As String
        Dim show_paypal As Boolean

        Dim strSQL As String
        Dim str_visible As String

        If VisibleBox.Checked Then
            str_visible = "1"
        Else
            str_visible = "0"
        End If

        If chk_BuyNow.Checked = True Then
            str_paypal_buynow = "1"
            show_paypal = True
        Else
            str_paypal_buynow = "0"
            show_paypal = False
        End If

        If chk_AddCart.Checked = True Then
            str_paypal_addcart = "1"
            show_paypal = True
        Else
            str_paypal_addcart = "0"
            show_paypal = False
        End If

        If chk_Checkout.Checked = True Then
            str_paypal_checkout = "1"
            show_paypal = True
        Else
            str_paypal_checkout = "0"
            show_paypal = False
        End If

        ' If the placeholder entry is still selected, "00empty" is saved as the product id.
        str_paypal_productid = Product_List.SelectedValue

        ' A column name cannot be a parameter, so DropDownList2's value is bracket-quoted with any
        ' ] doubled: "body" becomes [body] and "a]b" becomes [a]]b]. All other values go in as
        ' parameters.
        strSQL = "UPDATE TR_Content_Table SET [" & Replace(DropDownList2.SelectedValue, "]", "]]") & "] = @content, template = @template, Title = @title, scope = @scope, visible = @visible, locked = @locked, pp_BuyNow = @buynow, pp_AddCart = @addcart, pp_Checkout = @checkout, pp_ProductID = @productid, Meta = @meta WHERE (page = @page AND lang = @lang)"

        Dim command As New SqlCommand(strSQL, DatabaseUtility.Connection)
        command.Parameters.AddWithValue("@content", safe_content)
        command.Parameters.AddWithValue("@template", TemplateBox.Text)
        command.Parameters.AddWithValue("@title", txtTitle.Text)
        command.Parameters.AddWithValue("@scope", txtScope.Text)
        command.Parameters.AddWithValue("@visible", str_visible)
        command.Parameters.AddWithValue("@locked", str_locked)
        command.Parameters.AddWithValue("@buynow", str_paypal_buynow)
        command.Parameters.AddWithValue("@addcart", str_paypal_addcart)
        command.Parameters.AddWithValue("@checkout", str_paypal_checkout)
        command.Parameters.AddWithValue("@productid", str_paypal_productid)
        command.Parameters.AddWithValue("@meta", Meta_Text.Text)
        command.Parameters.AddWithValue("@page", page_id)
        command.Parameters.AddWithValue("@lang", LanguageList.SelectedValue)

        ' The connection is opened just before executing and closed in Finally, so a failed update
        ' does not leave it open.
        DatabaseUtility.Connection.Open()
        Try
            command.ExecuteNonQuery()
        Finally
            DatabaseUtility.Connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Every column in the update is overwritten from the controls, so Button2 should load the page
    ''' first; otherwise blank or stale control values replace the stored ones.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        'update selected page

        UpdatePage(DropDownList1.SelectedValue, FreeTextBox1.Text, table_domain)
    End Sub

    Function ClearText(ByVal HTML As String) As String
        Dim safe_text As String

        ' Every apostrophe is replaced by a character reference, so "it's" is saved as
        ' "it&#146;s". Reloading the page puts the reference, not the apostrophe, into the editor.
        safe_text = Replace(HTML, "'", "&#146;")

        Return safe_text
    End Function

    ''' <summary>
    ''' Loads the selected page into the controls with one GetPageContent call per column, each
    ''' keyed by column name, page and language. The first call reads whichever content column
    ''' DropDownList2 names, the same column UpdatePage writes.
    ''' </summary>
    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click

        FreeTextBox1.Text = db.GetPageContent(DropDownList2.SelectedValue, DropDownList1.SelectedValue, LanguageList.SelectedValue)

        TemplateBox.Text = db.GetPageContent("template", DropDownList1.SelectedValue, LanguageList.SelectedValue)

        txtTitle.Text = db.GetPageContent("Title", DropDownList1.SelectedValue, LanguageList.SelectedValue)

        txtScope.Text = db.GetPageContent("scope", DropDownList1.SelectedValue, LanguageList.SelectedValue)

        Dim empty As System.Web.UI.WebControls.ListItem

        'get our current product id
        Dim temp_productid As String

        ' The product id is read before the product list is rebuilt and applied only after it is
        ' filled, because a value can be selected only once its item exists.
        temp_productid = db.GetPageContent("pp_ProductID", DropDownList1.SelectedValue, LanguageList.SelectedValue)

        'get our visible state
        If db.GetPageContent("visible", DropDownList1.SelectedValue, LanguageList.SelectedValue) Then
            VisibleBox.Checked = True
        Else
            VisibleBox.Checked = False
        End If

        'get our locked state
        If db.GetPageContent("locked", DropDownList1.SelectedValue, LanguageList.SelectedValue) Then
            LockedBox.Checked = True
        Else
            LockedBox.Checked = False
        End If

        'check buy now
        If db.GetPageContent("pp_buynow", DropDownList1.SelectedValue, LanguageList.SelectedValue) = 1 Then
            chk_BuyNow.Checked = True
        Else
            chk_BuyNow.Checked = False
        End If

        'check addcart now
        If db.GetPageContent("pp_addcart", DropDownList1.SelectedValue, LanguageList.SelectedValue) = 1 Then
            chk_AddCart.Checked = True
        Else
            chk_AddCart.Checked = False
        End If

        ' check checkout now
        If db.GetPageContent("pp_checkout", DropDownList1.SelectedValue, LanguageList.SelectedValue) = 1 Then
            chk_Checkout.Checked = True
        Else
            chk_Checkout.Checked = False
        End If

        ' Cleared first so that repeated loads do not stack products.
        Product_List.Items.Clear()

        'get our products
        DatabaseUtility.Connection = New SqlConnection(db.GetConnectionString())
        Dim dr As SqlDataReader
        Dim strSQL As String
        strSQL = "SELECT * FROM TR_ProductList"
        'assign our results from our statement
        dr = DatabaseUtility.ExecuteReader(strSQL)

        ' The placeholder always sits at index 0 and stays selected when the stored product id
        ' matches no item.
        empty = New System.Web.UI.WebControls.ListItem
        empty.Text = "-- Select below --"
        empty.Value = "00empty"

        Product_List.Items.Add(empty)

        Dim existing_item As System.Web.UI.WebControls.ListItem
        Dim is_found As Boolean
        Dim new_item As System.Web.UI.WebControls.ListItem

        While dr.Read()
            is_found = False
            new_item = New System.Web.UI.WebControls.ListItem
            existing_item = New System.Web.UI.WebControls.ListItem
            new_item.Text = dr("ProductName").ToString
            new_item.Value = dr("ProductID").ToString

            ' A linear scan over the list, placeholder included, so a ProductID that appears in
            ' several rows is added only once, with the name from its first row.
            For Each existing_item In Product_List.Items
                If new_item.Value = existing_item.Value Then
                    is_found = True
                End If
            Next

            If is_found = False Then
                Product_List.Items.Add(new_item)
            End If

        End While

        dr.Close()

        ' Setting SelectedValue to a value that is not in the list throws, and the exception is
        ' swallowed. For example, a stored id of "17" with no product 17 leaves the placeholder
        ' selected.
        Try
            'assign product to list
            Product_List.SelectedValue = temp_productid
        Catch ex As Exception
        End Try

        'get our Meta Text
        Meta_Text.Text = db.GetPageContent("Meta", DropDownList1.SelectedValue, LanguageList.SelectedValue)

    End Sub

    Protected Sub Product_List_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Product_List.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The three link buttons act as tabs, each switching MultiView1 to one panel: page properties,
    ''' PayPal options or meta tags.
    ''' </summary>
    Protected Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        MultiView1.SetActiveView(Page_Properties)
    End Sub

    Protected Sub LinkButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        MultiView1.SetActiveView(Paypal_Options)
    End Sub

    Protected Sub LinkButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton3.Click
        MultiView1.SetActiveView(Meta_Tags)
    End Sub


End Class
