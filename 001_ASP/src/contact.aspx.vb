' Renders a contact page whose language, template, title, content blocks and navigation menu come
' from database lookups, and emails the visitor's message. Page_Load picks the language from the
' "lang" request parameter, falling back to a configured default, then calls BuildPageContent,
' which fills the labels and calls MenuBuilder to fill the menu. Button1 mails the form fields to
' the configured default address through the configured SMTP server, then redirects to a
' confirmation page that keeps the language. Button2 only clears the form.
Imports System.Net.Mail

Partial Class contact
    Inherits System.Web.UI.Page
    Public strLanguage As String
    Public db As New DBFunc
    ''' <summary>
    ''' Key passed to every GetPageContent lookup, so all content rows for this page are stored
    ''' under "Contact".
    ''' </summary>
    Public PageID As String = "Contact"

    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim objMail As SmtpClient
        Dim objEmail As MailMessage
        Dim strUrl As String
        Dim strSMTP As String
        Dim strPass As String
        Dim strUser As String


        ' Get Email From
        Dim Contactto As String = db.GetConfig("DefaultEmail")

        'Setup email basics
        objEmail = New MailMessage(EmailText.Text, Contactto)
        objEmail.Subject = Subject_Option.SelectedValue.ToString
        ' The body is the message, a carriage return, then a telephone line, e.g. "Hello" and
        ' "555" give "Hello", CR, "Telephone: 555".
        objEmail.Body = MessageText.Text + ControlChars.Cr + "Telephone: " + TelephoneText.Text


        strSMTP = db.GetConfig("smtp_server")
        strUser = db.GetConfig("smtp_user")
        strPass = db.GetConfig("smtp_pass")

        objMail = New SmtpClient(strSMTP)
        objMail.Credentials = New System.Net.NetworkCredential(strUser, strPass)

        ' The Finally block disposes the message and client even if Send throws; the exception
        ' then propagates, so the redirect below runs only after a successful send.
        Try
            objMail.Send(objEmail)
        Finally
            objEmail.Dispose()
            objMail.Dispose()
        End Try

        ' Carries the current language so the confirmation page renders in the same language.
        strUrl = "~/default.aspx?page=message_sent&lang=" + strLanguage
        Response.Redirect(strUrl)

    End Sub

    Protected Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        EmailText.Text = ""
        TelephoneText.Text = ""
        MessageText.Text = ""
    End Sub

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        strLanguage = Request.Params("lang")
        ' Request.Params gives Nothing when "lang" is absent, and in VB Nothing = "" is True, so a
        ' missing or empty parameter both fall back to the default.
        If strLanguage = "" Then
            strLanguage = db.GetConfig("DefaultLang")
        End If
        Me.BuildPageContent()

    End Sub

    Public Sub BuildPageContent()
        Dim strcontentScope As String

        Template1.path = db.GetPageContent("template", PageID, strLanguage)
        Title = db.GetPageContent("title", PageID, strLanguage)

        '--Add Menus
        Me.MenuBuilder(strLanguage)

        '--Add Content
        Label1.Text = db.GetPageContent("content", PageID, strLanguage)
        lblTitle.Text = db.GetPageContent("title", PageID, strLanguage)

        '--Display Content fields
        strcontentScope = db.GetPageContent("scope", PageID, strLanguage)
        ' The scope value must be numeric or CInt throws; 2 shows one extra content block, 3 shows
        ' two, 4 shows three, and any other number shows none.
        Select Case CInt(strcontentScope)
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

    Public Sub MenuBuilder(lang As String)
        'Clear Menu
        TwoColorsMenu1.Items.Clear()
        'Set Default Properteies
        TwoColorsMenu1.Visible = db.GetConfig("Navbar_Active")
        TwoColorsMenu1.ColorBackground = db.GetConfig("Navbar_bg_Colour")
        TwoColorsMenu1.ColorFont = db.GetConfig("Navbar_font_colour")
        TwoColorsMenu1.Vertical = db.GetConfig("Navbar_Vertical")
        TwoColorsMenu1.RightToLeft = db.GetConfig("Navbar_RightToLeft")
        TwoColorsMenu1.Font = db.GetConfig("Navbar_Font")
        TwoColorsMenu1.FontParent = db.GetConfig("NavBar_ParentFont")

        'Loop through Menu items
        Jalmera.Net.DatabaseUtility.Connection = New SqlClient.SqlConnection(db.GetConnectionString)
        Dim item As OboutInc.TwoColorsMenu.Item
        Dim rdr As SqlClient.SqlDataReader
        Dim strSQL As String
        Dim strLocked As String

        ' Doubling each single quote keeps the language value inside the SQL string literal.
        strSQL = "SELECT * FROM TR_Navbar WHERE ([LANG] = '" & Replace(lang, "'", "''") & "')"
        rdr = Jalmera.Net.DatabaseUtility.ExecuteReader(strSQL)
        While rdr.Read
            item = New OboutInc.TwoColorsMenu.Item
            item.ID = rdr.Item("ItemID").ToString
            item.InnerHtml = rdr.Item("InnerHTML").ToString
            item.ParentID = rdr.Item("ParentID").ToString
            item.Url = rdr.Item("URL").ToString
            item.UrlTarget = rdr.Item("Target").ToString
            strLocked = rdr.Item("locked").ToString
            ' Unlocked visible rows appear for every visitor; a locked value other than "0" or "1"
            ' is never shown.
            If rdr("visible") = "1" And strLocked = "0" Then
                TwoColorsMenu1.Items.Add(item)
            End If
            'Login - Only show if locked, visible and loggged in
            If Request.IsAuthenticated = True And strLocked = "1" And rdr("visible") = "1" Then
                TwoColorsMenu1.Items.Add(item)
            End If
        End While
        rdr.Close()

        'Language
        If db.GetConfig("LanguageMenuVisible") = "1" Then
            Dim rdr2 As SqlClient.SqlDataReader
            ' A fresh connection is assigned before the second reader, as with the first reader
            ' above.
            Jalmera.Net.DatabaseUtility.Connection = New SqlClient.SqlConnection(db.GetConnectionString)
            Dim strSQL2 As String
            Dim Language As OboutInc.TwoColorsMenu.Item
            Dim item2 As OboutInc.TwoColorsMenu.Item

            strSQL2 = "SELECT * FROM TR_Language_List"

            rdr2 = Jalmera.Net.DatabaseUtility.ExecuteReader(strSQL2)

            'Setup Language Menu
            Language = New OboutInc.TwoColorsMenu.Item
            ' This ID is the ParentID given to every language entry below, which nests them under
            ' the "Language" item.
            Language.ID = "TRLanguages_Menu"
            Language.InnerHtml = "Language"
            TwoColorsMenu1.Items.Add(Language)

            'Build Language Menu
            While rdr2.Read
                item2 = New OboutInc.TwoColorsMenu.Item
                item2.ID = rdr2.Item("lang").ToString
                item2.InnerHtml = rdr2.Item("Description").ToString
                item2.ParentID = "TRLanguages_Menu"
                ' Each entry links back to the current path, switching only the language and
                ' keeping the current "page" parameter, e.g. entry "fr" gives "?lang=fr&page="
                ' plus the current page value.
                item2.Url = System.Web.HttpContext.Current.Request.Url.AbsolutePath.ToString & "?lang=" & item2.ID & "&page=" & Request.Params("page")
                TwoColorsMenu1.Items.Add(item2)
            End While
            rdr2.Close()
        End If

    End Sub

End Class
