' An admin page that reads and writes site settings as string values under named keys through
' DBFunc.GetConfig and DBFunc.SetConfig. MultiView1 holds four views: main, navigation bar, PayPal
' and gallery. Each link button shows one view and fills its controls from storage, and the
' matching update button writes those controls back under the same keys. Yes/no settings are
' stored as "1" or "0", and on load only an exact "1" counts as on. Page_Load runs on every
' request, before any click handler, and sends anyone who is not a signed-in admin back to the
' admin entry page.
Imports System.Web

Partial Class admin_config
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shows the main settings view and fills it from storage. It reads the same keys that
    ''' Main_btn_Submit_Click writes, so a key renamed in one handler must be renamed in the other.
    ''' </summary>
    Protected Sub LinkButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton1.Click

        ' Clears any "Changes Saved" text left from an earlier submit, so reopening the view does
        ' not show a stale message.
        Me.Main_Success.Text = ""
        Dim DBClass As New DBFunc
        Me.MultiView1.SetActiveView(Me.View1)
        Me.Main_Text_DefaultLang.Text = DBClass.GetConfig("DefaultLang")
        Me.Main_DefaultEmail.Text = DBClass.GetConfig("DefaultEmail")


        ' Only the exact string "1" checks the box. "0", an empty or missing value, or text such
        ' as "true" all leave it unchecked.
        Dim dbresult As String = DBClass.GetConfig("NewUsersAllowed")

        If dbresult = "1" Then
            Me.main_chk_NewUsers.Checked = True
        Else
            Me.main_chk_NewUsers.Checked = False
        End If

        If DBClass.GetConfig("LanguageMenuVisible") = "1" Then
            Me.Main_LangVisible.Checked = True
        Else
            Me.Main_LangVisible.Checked = False
        End If


        If DBClass.GetConfig("SearchActive") = "1" Then
            Me.Main_chk_SiteSearch.Checked = True
        Else
            Me.Main_chk_SiteSearch.Checked = False

        End If

        If DBClass.GetConfig("User_System_Active") = "1" Then
            Me.Main_UserSystemActive.Checked = True
        Else
            Me.Main_UserSystemActive.Checked = False
        End If

        ' The SMTP values go into the text boxes exactly as stored. Submitting the main view
        ' writes the three boxes back unchanged.
        Me.main_SMTP_server.Text = DBClass.GetConfig("smtp_server")
        Me.Main_SMTPUser.Text = DBClass.GetConfig("smtp_user")
        Me.Main_SMTPPass.Text = DBClass.GetConfig("smtp_pass")
    End Sub

    ''' <summary>
    ''' Shows the navigation bar view and fills it with the keys that btnNavBar_Update_Click writes.
    ''' </summary>
    Protected Sub LinkButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton2.Click
        Me.MultiView1.SetActiveView(Me.View2)
        Me.lblNavBar_Success.Text = ""
        Dim DBClass As New DBFunc

        If DBClass.GetConfig("NavBar_Active") = "1" Then
            Me.chkNavBar_Active.Checked = True
        Else
            Me.chkNavBar_Active.Checked = False
        End If

        ' Key spellings vary in case (Navbar_ vs NavBar_), so keep them identical to those in
        ' btnNavBar_Update_Click.
        Me.txtNavBar_BackgroundColour.Text = DBClass.GetConfig("Navbar_bg_Colour")

        Me.txtNavBar_FontColour.Text = DBClass.GetConfig("NavBar_font_Colour")

        Me.txtNavBar_Font.Text = DBClass.GetConfig("NavBar_Font")
        Me.txtNavBar_ParentFont.Text = DBClass.GetConfig("NavBar_ParentFont")

        ' Only one of the two radio buttons is set. A stored "1" selects vertical, and any other
        ' value, such as "0" or empty, selects horizontal.
        If DBClass.GetConfig("NavBar_Vertical") = "1" Then
            Me.rbtnNavBar_Vertical.Checked = True
        Else
            Me.rbtnNavBar_Horizontal.Checked = True
        End If

        Dim direction As String
        direction = DBClass.GetConfig("NavBar_RightToLeft")

        If direction = "1" Then
            Me.chkNavbar_RightLeft.Checked = True
        Else
            Me.chkNavbar_RightLeft.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Shows the gallery view and fills it with the keys that Gallery_Update_Button_Click writes.
    ''' The text boxes take the stored strings as they are, and no numeric check is made here.
    ''' </summary>
    Protected Sub LinkButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton4.Click
        Me.MultiView1.SetActiveView(Me.View4)
        Me.lblGallery_Success.Text = ""
        Dim DBClass As New DBFunc
        Me.Gallery_Text_MaxThumbPP.Text = DBClass.GetConfig("Gallery_MaxThumbs")
        Me.Gallery_Text_MaxThumbAcross.Text = DBClass.GetConfig("Gallery_ThumbnailsAcross")
        Me.Gallery_Text_MaxThumbSize.Text = DBClass.GetConfig("Gallery_ThumbnailMaxSize")
        Me.Gallery_Text_MaxPhotoSize.Text = DBClass.GetConfig("Gallery_PhotoMaxSize")

        Me.Gallery_Text_NextPageCaption.Text = DBClass.GetConfig("Gallery_NextPageCaption")
        Me.Gallery_Text_NextPageImgURL.Text = DBClass.GetConfig("Gallery_NextPageImageURL")
        Me.Gallery_Text_PrevPageCaption.Text = DBClass.GetConfig("Gallery_PreviousPageCaption")
        Me.Gallery_Text_PrevPageImgURL.Text = DBClass.GetConfig("Gallery_PreviousPageImageURL")


        Me.Gallery_Text_NextLinkCaption.Text = DBClass.GetConfig("Gallery_NextLinkCaption")
        ' Key names here do not always follow the control names. For example, the next-link image
        ' box maps to "Gallery_NextImageURL". The save handler uses the same spellings, so they
        ' must change together.
        Me.Gallery_Text_NextLinkImgURL.Text = DBClass.GetConfig("Gallery_NextImageURL")
        Me.Gallery_Text_PrevLinkCaption.Text = DBClass.GetConfig("Gallery_PreviousImageCaption")
        Me.Gallery_Text_PrevLInkImgURL.Text = DBClass.GetConfig("Gallery_PreviousImageURL")

        Me.Gallery_Text_ReturnLinkCaption.Text = DBClass.GetConfig("Gallery_ReturnLinkCaption")
        Me.Gallery_Text_ReturnLinkImgURL.Text = DBClass.GetConfig("Gallery_ReturnImageUrl")

        Me.Gallery_Text_Template.Text = DBClass.GetConfig("Gallery_Template")


        ' Assigning SelectedValue needs the stored value to match the value of an item already in
        ' each list. A value that matches no item makes ASP.NET throw instead of leaving the list
        ' unselected.
        Me.Gallery_List_DispFileName.SelectedValue = DBClass.GetConfig("Gallery_DisplayFileName")
        Me.Gallery_List_ImageDisplayMode.SelectedValue = DBClass.GetConfig("Gallery_PhotosOnly")
        Me.Gallery_List_PhotoNavStyle.SelectedValue = DBClass.GetConfig("Gallery_PhotoNavigation")
        Me.Gallery_List_ThumbAspect.SelectedValue = DBClass.GetConfig("Gallery_ThumbnailMaxSizeAspect")
        Me.Gallery_List_ThumbHAlign.SelectedValue = DBClass.GetConfig("Gallery_ThumbnailHalign")
        Me.Gallery_List_ThumbVAlign.SelectedValue = DBClass.GetConfig("Gallery_ThumbnailVAlign")
        Me.Gallery_List_PhotoAspect.SelectedValue = DBClass.GetConfig("Gallery_PhotoMaxSizeAspect")
    End Sub

    ''' <summary>
    ''' Writes the navigation bar view back to storage. The checkbox and radio states become "1" or
    ''' "0", the form LinkButton2_Click reads, and the text boxes are stored as typed.
    ''' </summary>
    Protected Sub btnNavBar_Update_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNavBar_Update.Click
        Dim DBClass As New DBFunc

        If Me.chkNavBar_Active.Checked = True Then
            DBClass.SetConfig("NavBar_Active", "1")
        Else
            DBClass.SetConfig("NavBar_Active", "0")

        End If

        DBClass.SetConfig("Navbar_bg_Colour", Me.txtNavBar_BackgroundColour.Text)
        DBClass.SetConfig("NavBar_font_Colour", Me.txtNavBar_FontColour.Text)

        ' The vertical radio button alone decides the value. If it is unchecked, "0" is stored,
        ' and the next load shows horizontal.
        If Me.rbtnNavBar_Vertical.Checked Then
            DBClass.SetConfig("NavBar_Vertical", "1")
        Else
            DBClass.SetConfig("NavBar_Vertical", "0")
        End If

        If Me.chkNavbar_RightLeft.Checked Then
            DBClass.SetConfig("NavBar_RightToLeft", "1")
        Else
            DBClass.SetConfig("NavBar_RightToLeft", "0")
        End If

        DBClass.SetConfig("NavBar_Font", Me.txtNavBar_Font.Text)
        DBClass.SetConfig("NavBar_ParentFont", Me.txtNavBar_ParentFont.Text)

        ' This message is set only after the last write returns, so it appears only when every
        ' SetConfig call before it has completed.
        Me.lblNavBar_Success.Text = "Navigation Bar Update was Successfull"
    End Sub

    ''' <summary>
    ''' Writes every gallery control back under the keys that LinkButton4_Click reads. The text
    ''' values are stored as entered, with no range or format check.
    ''' </summary>
    Protected Sub Gallery_Update_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Gallery_Update_Button.Click
        Dim DBClass As New DBFunc
        DBClass.SetConfig("Gallery_MaxThumbs", Me.Gallery_Text_MaxThumbPP.Text)
        DBClass.SetConfig("Gallery_ThumbnailsAcross", Me.Gallery_Text_MaxThumbAcross.Text)
        DBClass.SetConfig("Gallery_ThumbnailMaxSize", Me.Gallery_Text_MaxThumbSize.Text)
        DBClass.SetConfig("Gallery_PhotoMaxSize", Me.Gallery_Text_MaxPhotoSize.Text)

        DBClass.SetConfig("Gallery_NextPageCaption", Me.Gallery_Text_NextPageCaption.Text)
        DBClass.SetConfig("Gallery_NextPageImageURL", Me.Gallery_Text_NextPageImgURL.Text)
        DBClass.SetConfig("Gallery_PreviousPageCaption", Me.Gallery_Text_PrevPageCaption.Text)
        DBClass.SetConfig("Gallery_PreviousPageImageURL", Me.Gallery_Text_PrevPageImgURL.Text)

        DBClass.SetConfig("Gallery_NextLinkCaption", Me.Gallery_Text_NextLinkCaption.Text)
        DBClass.SetConfig("Gallery_NextImageURL", Me.Gallery_Text_NextLinkImgURL.Text)
        DBClass.SetConfig("Gallery_PreviousImageCaption", Me.Gallery_Text_PrevLinkCaption.Text)
        DBClass.SetConfig("Gallery_PreviousImageURL", Me.Gallery_Text_PrevLInkImgURL.Text)
        DBClass.SetConfig("Gallery_ReturnLinkCaption", Me.Gallery_Text_ReturnLinkCaption.Text)
        DBClass.SetConfig("Gallery_ReturnImageUrl", Me.Gallery_Text_ReturnLinkImgURL.Text)

        DBClass.SetConfig("Gallery_Template", Me.Gallery_Text_Template.Text)

        ' Each list stores the value of its selected item, so the next load can select that same
        ' item again through SelectedValue.
        DBClass.SetConfig("Gallery_DisplayFileName", Me.Gallery_List_DispFileName.SelectedValue)
        DBClass.SetConfig("Gallery_PhotosOnly", Me.Gallery_List_ImageDisplayMode.SelectedValue)
        DBClass.SetConfig("Gallery_PhotoNavigation", Me.Gallery_List_PhotoNavStyle.SelectedValue)
        DBClass.SetConfig("Gallery_ThumbnailMaxSizeAspect", Me.Gallery_List_ThumbAspect.SelectedValue)
        DBClass.SetConfig("Gallery_ThumbnailHalign", Me.Gallery_List_ThumbHAlign.SelectedValue)
        DBClass.SetConfig("Gallery_ThumbnailVAlign", Me.Gallery_List_ThumbVAlign.SelectedValue)
        DBClass.SetConfig("Gallery_PhotoMaxSizeAspect", Me.Gallery_List_PhotoAspect.SelectedValue)

        Me.lblGallery_Success.Text = "Gallery Configuration Updated Successfully"
    End Sub

    ''' <summary>
    ''' Saves the main settings view. The default language and email are stored as typed, and the
    ''' four checkboxes are turned into "1" or "0" strings.
    ''' </summary>
    Protected Sub Main_btn_Submit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Main_btn_Submit.Click

        'Update Data when submitting

        Me.Main_Success.Text = "Changes Saved"
        Dim DBClass As New DBFunc

        'Basic Info

        DBClass.SetConfig("DefaultLang", Me.Main_Text_DefaultLang.Text)
        DBClass.SetConfig("DefaultEmail", Me.Main_DefaultEmail.Text)

        'Save users _allowed

        Dim UserNewStr As String
        Dim SearchActive As String
        Dim LangStr As String
        Dim UserSystemStr As String
        ' Each checkbox becomes "1" when checked and "0" otherwise. These match the only value,
        ' "1", that LinkButton1_Click treats as checked.
        If Me.main_chk_NewUsers.Checked Then
            UserNewStr = "1"
        Else
            UserNewStr = "0"
        End If
        DBClass.SetConfig("NewUsersAllowed", UserNewStr)

        If Me.Main_chk_SiteSearch.Checked = True Then
            SearchActive = "1"
        Else
            SearchActive = "0"
        End If
        DBClass.SetConfig("SearchActive", SearchActive)

        If Me.Main_LangVisible.Checked Then
            LangStr = "1"
        Else
            LangStr = "0"
        End If
        DBClass.SetConfig("LanguageMenuVisible", LangStr)

        If Me.Main_UserSystemActive.Checked Then
            UserSystemStr = "1"
        Else
            UserSystemStr = "0"
        End If
        DBClass.SetConfig("User_System_Active", UserSystemStr)

        ' The SMTP server, user name and password are stored as the plain text of their boxes.
        DBClass.SetConfig("smtp_server", Me.main_SMTP_server.Text)
        DBClass.SetConfig("smtp_user", Me.Main_SMTPUser.Text)
        DBClass.SetConfig("smtp_pass", Me.Main_SMTPPass.Text)


    End Sub

    ''' <summary>
    ''' Saves the six PayPal text boxes under the keys that LinkButton3_Click reads, then shows a
    ''' confirmation on the PayPal label.
    ''' </summary>
    Protected Sub Paypal_Update_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Paypal_Update.Click
        Dim DBClass As New DBFunc
        DBClass.SetConfig("paypal_Username", Me.paypal_text_username.Text)
        DBClass.SetConfig("paypal_returnURL", Me.paypal_text_returnURL.Text)
        DBClass.SetConfig("paypal_cancelledurl", Me.paypal_text_CancelledURL.Text)
        DBClass.SetConfig("paypal_buynowimg", Me.paypal_text_BuyNowImageURL.Text)
        DBClass.SetConfig("paypal_cartimg", Me.paypal_text_CartImgURL.Text)
        DBClass.SetConfig("paypal_checkoutimg", Me.paypal_text_CheckoutImgURL.Text)
        Me.Paypal_Label_Success.Text = "PayPal settings were updated successfully"
    End Sub

    ''' <summary>
    ''' Shows the PayPal view, clears the previous confirmation, and fills the six text boxes from
    ''' their stored keys.
    ''' </summary>
    Protected Sub LinkButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkButton3.Click
        Me.Paypal_Label_Success.Text = ""
        Dim DBClass As New DBFunc
        Me.MultiView1.SetActiveView(Me.View3)
        Me.paypal_text_username.Text = DBClass.GetConfig("paypal_Username")
        Me.paypal_text_returnURL.Text = DBClass.GetConfig("paypal_returnURL")
        Me.paypal_text_CancelledURL.Text = DBClass.GetConfig("paypal_cancelledurl")
        Me.paypal_text_BuyNowImageURL.Text = DBClass.GetConfig("paypal_buynowimg")
        Me.paypal_text_CartImgURL.Text = DBClass.GetConfig("paypal_cartimg")
        Me.paypal_text_CheckoutImgURL.Text = DBClass.GetConfig("paypal_checkoutimg")
    End Sub

    ''' <summary>
    ''' Guards the whole page. Load runs before postback click handlers, so every handler above runs
    ''' only for requests that pass this check. Response.Redirect with a single argument ends the
    ''' response, so no handler runs after a redirect.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Checked As Boolean = False
        Dim logged As Boolean = False

        If Me.Request.IsAuthenticated = True Then
            logged = True
            ' The session value is compared with "admin" as a string. If there is no "status"
            ' entry, the comparison is false and the request is redirected.
            If HttpContext.Current.Session("status") = "admin" Then
                Checked = True
            Else
                Checked = False
            End If
        Else
            logged = False
        End If

        ' A request is redirected when either check fails. For example, a signed-in user whose
        ' status is "user" has logged True and Checked False, so the request is redirected.
        If logged = False Or Checked = False Then
            Response.Redirect("~/admin")
        End If
    End Sub

End Class
