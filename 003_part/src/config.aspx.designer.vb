Partial Public Class admin_config

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''Template1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Template1 As Global.Jalmera.Net.Template

    '''<summary>
    '''LinkButton1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LinkButton1 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LinkButton2 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LinkButton3 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LinkButton4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LinkButton4 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''LoginStatus1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LoginStatus1 As Global.System.Web.UI.WebControls.LoginStatus

    '''<summary>
    '''UpdateProgress1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents UpdateProgress1 As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''Main_Success control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Main_Success As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Main_Text_DefaultLang control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Main_Text_DefaultLang As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Main_DefaultEmail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Main_DefaultEmail As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Main_UserSystemActive control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Main_UserSystemActive As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''main_chk_NewUsers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents main_chk_NewUsers As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Main_LangVisible control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Main_LangVisible As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Main_chk_SiteSearch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Main_chk_SiteSearch As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''main_SMTP_server control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents main_SMTP_server As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Main_SMTPUser control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Main_SMTPUser As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Main_SMTPPass control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Main_SMTPPass As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Main_btn_Submit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Main_btn_Submit As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''View1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents View1 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''lblNavBar_Success control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNavBar_Success As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chkNavBar_Active control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkNavBar_Active As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''txtNavBar_BackgroundColour control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtNavBar_BackgroundColour As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtNavBar_FontColour control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtNavBar_FontColour As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''rbtnNavBar_Vertical control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rbtnNavBar_Vertical As Global.System.Web.UI.WebControls.RadioButton

    '''<summary>
    '''rbtnNavBar_Horizontal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rbtnNavBar_Horizontal As Global.System.Web.UI.WebControls.RadioButton

    '''<summary>
    '''chkNavbar_RightLeft control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkNavbar_RightLeft As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''txtNavBar_Font control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtNavBar_Font As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtNavBar_ParentFont control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtNavBar_ParentFont As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnNavBar_Update control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnNavBar_Update As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''View2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents View2 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''Paypal_Label_Success control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Paypal_Label_Success As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''paypal_text_username control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents paypal_text_username As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''paypal_text_returnURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents paypal_text_returnURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''paypal_text_CancelledURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents paypal_text_CancelledURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''paypal_text_BuyNowImageURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents paypal_text_BuyNowImageURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''paypal_text_CartImgURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents paypal_text_CartImgURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''paypal_text_CheckoutImgURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents paypal_text_CheckoutImgURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Paypal_Update control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Paypal_Update As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''View3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents View3 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''lblGallery_Success control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblGallery_Success As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Gallery_List_DispFileName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_List_DispFileName As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Gallery_Text_NextPageCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_NextPageCaption As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_List_ImageDisplayMode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_List_ImageDisplayMode As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Gallery_Text_NextPageImgURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_NextPageImgURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_List_PhotoNavStyle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_List_PhotoNavStyle As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Gallery_Text_PrevPageCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_PrevPageCaption As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_Text_PrevPageImgURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_PrevPageImgURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_Text_NextLinkCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_NextLinkCaption As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_Text_MaxThumbPP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_MaxThumbPP As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_Text_NextLinkImgURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_NextLinkImgURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_Text_MaxThumbAcross control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_MaxThumbAcross As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_Text_PrevLinkCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_PrevLinkCaption As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_Text_MaxThumbSize control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_MaxThumbSize As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_Text_PrevLInkImgURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_PrevLInkImgURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_List_ThumbAspect control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_List_ThumbAspect As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Gallery_Text_ReturnLinkCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_ReturnLinkCaption As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_List_ThumbHAlign control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_List_ThumbHAlign As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Gallery_Text_ReturnLinkImgURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_ReturnLinkImgURL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_List_ThumbVAlign control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_List_ThumbVAlign As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Gallery_Text_Template control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_Template As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_Text_MaxPhotoSize control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Text_MaxPhotoSize As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Gallery_List_PhotoAspect control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_List_PhotoAspect As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Gallery_Update_Button control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Gallery_Update_Button As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''View4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents View4 As Global.System.Web.UI.WebControls.View

    '''<summary>
    '''MultiView1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MultiView1 As Global.System.Web.UI.WebControls.MultiView

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''tem_content control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tem_content As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
