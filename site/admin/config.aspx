<%@ Page Language="C#" AutoEventWireup="false" Inherits="admin_config, Admin" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Site Configuration</title>
</head>
<body>
<form id="form1" runat="server">
<asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
<cc1:Template ID="Template1" runat="server" path="~/content_template.htm"></cc1:Template>
<asp:Panel ID="tem_content" runat="server">
<asp:UpdatePanel ID="UpdatePanel1" runat="server">
<ContentTemplate>
    <asp:LinkButton ID="LinkButton1" runat="server">Main</asp:LinkButton> |
    <asp:LinkButton ID="LinkButton2" runat="server">Navigation Bar</asp:LinkButton> |
    <asp:LinkButton ID="LinkButton3" runat="server">PayPal</asp:LinkButton> |
    <asp:LinkButton ID="LinkButton4" runat="server">Gallery</asp:LinkButton> |
    <asp:LoginStatus ID="LoginStatus1" runat="server" />
    <asp:UpdateProgress ID="UpdateProgress1" runat="server"><ProgressTemplate>Loading...</ProgressTemplate></asp:UpdateProgress>
    <asp:MultiView ID="MultiView1" runat="server">
        <asp:View ID="View1" runat="server">
            <asp:Label ID="Main_Success" runat="server"></asp:Label>
            <table>
                <tr><td>Default language:</td><td><asp:TextBox ID="Main_Text_DefaultLang" runat="server"></asp:TextBox></td></tr>
                <tr><td>Default e-mail:</td><td><asp:TextBox ID="Main_DefaultEmail" runat="server"></asp:TextBox></td></tr>
                <tr><td>User system active:</td><td><asp:CheckBox ID="Main_UserSystemActive" runat="server" /></td></tr>
                <tr><td>New users allowed:</td><td><asp:CheckBox ID="main_chk_NewUsers" runat="server" /></td></tr>
                <tr><td>Language menu visible:</td><td><asp:CheckBox ID="Main_LangVisible" runat="server" /></td></tr>
                <tr><td>Site search:</td><td><asp:CheckBox ID="Main_chk_SiteSearch" runat="server" /></td></tr>
                <tr><td>SMTP server:</td><td><asp:TextBox ID="main_SMTP_server" runat="server"></asp:TextBox></td></tr>
                <tr><td>SMTP user:</td><td><asp:TextBox ID="Main_SMTPUser" runat="server"></asp:TextBox></td></tr>
                <tr><td>SMTP password:</td><td><asp:TextBox ID="Main_SMTPPass" runat="server"></asp:TextBox></td></tr>
            </table>
            <asp:Button ID="Main_btn_Submit" runat="server" Text="Update" />
        </asp:View>
        <asp:View ID="View2" runat="server">
            <asp:Label ID="lblNavBar_Success" runat="server"></asp:Label>
            <table>
                <tr><td>Active:</td><td><asp:CheckBox ID="chkNavBar_Active" runat="server" /></td></tr>
                <tr><td>Background colour:</td><td><asp:TextBox ID="txtNavBar_BackgroundColour" runat="server"></asp:TextBox></td></tr>
                <tr><td>Font colour:</td><td><asp:TextBox ID="txtNavBar_FontColour" runat="server"></asp:TextBox></td></tr>
                <tr><td>Orientation:</td><td>
                    <asp:RadioButton ID="rbtnNavBar_Vertical" runat="server" GroupName="Orientation" Text="Vertical" />
                    <asp:RadioButton ID="rbtnNavBar_Horizontal" runat="server" GroupName="Orientation" Text="Horizontal" /></td></tr>
                <tr><td>Right to left:</td><td><asp:CheckBox ID="chkNavbar_RightLeft" runat="server" /></td></tr>
                <tr><td>Font:</td><td><asp:TextBox ID="txtNavBar_Font" runat="server"></asp:TextBox></td></tr>
                <tr><td>Parent font:</td><td><asp:TextBox ID="txtNavBar_ParentFont" runat="server"></asp:TextBox></td></tr>
            </table>
            <asp:Button ID="btnNavBar_Update" runat="server" Text="Update" />
        </asp:View>
        <asp:View ID="View3" runat="server">
            <asp:Label ID="Paypal_Label_Success" runat="server"></asp:Label>
            <table>
                <tr><td>PayPal account:</td><td><asp:TextBox ID="paypal_text_username" runat="server"></asp:TextBox></td></tr>
                <tr><td>Return URL:</td><td><asp:TextBox ID="paypal_text_returnURL" runat="server"></asp:TextBox></td></tr>
                <tr><td>Cancelled URL:</td><td><asp:TextBox ID="paypal_text_CancelledURL" runat="server"></asp:TextBox></td></tr>
                <tr><td>Buy Now image:</td><td><asp:TextBox ID="paypal_text_BuyNowImageURL" runat="server"></asp:TextBox></td></tr>
                <tr><td>Add to Cart image:</td><td><asp:TextBox ID="paypal_text_CartImgURL" runat="server"></asp:TextBox></td></tr>
                <tr><td>Checkout image:</td><td><asp:TextBox ID="paypal_text_CheckoutImgURL" runat="server"></asp:TextBox></td></tr>
            </table>
            <asp:Button ID="Paypal_Update" runat="server" Text="Update" />
        </asp:View>
        <asp:View ID="View4" runat="server">
            <asp:Label ID="lblGallery_Success" runat="server"></asp:Label>
            <table>
                <tr><td>Display file name:</td><td><asp:DropDownList ID="Gallery_List_DispFileName" runat="server">
                    <asp:ListItem>True</asp:ListItem><asp:ListItem>False</asp:ListItem></asp:DropDownList></td></tr>
                <tr><td>Photos only:</td><td><asp:DropDownList ID="Gallery_List_ImageDisplayMode" runat="server">
                    <asp:ListItem>True</asp:ListItem><asp:ListItem>False</asp:ListItem></asp:DropDownList></td></tr>
                <tr><td>Photo navigation:</td><td><asp:DropDownList ID="Gallery_List_PhotoNavStyle" runat="server">
                    <asp:ListItem>DisplayAsLinks</asp:ListItem><asp:ListItem>DisplayAsImages</asp:ListItem></asp:DropDownList></td></tr>
                <tr><td>Thumbnails a page:</td><td><asp:TextBox ID="Gallery_Text_MaxThumbPP" runat="server"></asp:TextBox></td></tr>
                <tr><td>Thumbnails across:</td><td><asp:TextBox ID="Gallery_Text_MaxThumbAcross" runat="server"></asp:TextBox></td></tr>
                <tr><td>Thumbnail size:</td><td><asp:TextBox ID="Gallery_Text_MaxThumbSize" runat="server"></asp:TextBox></td></tr>
                <tr><td>Thumbnail size applies to:</td><td><asp:DropDownList ID="Gallery_List_ThumbAspect" runat="server">
                    <asp:ListItem>height</asp:ListItem><asp:ListItem>width</asp:ListItem></asp:DropDownList></td></tr>
                <tr><td>Thumbnail alignment:</td><td><asp:DropDownList ID="Gallery_List_ThumbHAlign" runat="server">
                    <asp:ListItem>left</asp:ListItem><asp:ListItem>center</asp:ListItem><asp:ListItem>right</asp:ListItem><asp:ListItem>justify</asp:ListItem></asp:DropDownList></td></tr>
                <tr><td>Thumbnail vertical alignment:</td><td><asp:DropDownList ID="Gallery_List_ThumbVAlign" runat="server">
                    <asp:ListItem>top</asp:ListItem><asp:ListItem>middle</asp:ListItem><asp:ListItem>bottom</asp:ListItem></asp:DropDownList></td></tr>
                <tr><td>Photo size:</td><td><asp:TextBox ID="Gallery_Text_MaxPhotoSize" runat="server"></asp:TextBox></td></tr>
                <tr><td>Photo size applies to:</td><td><asp:DropDownList ID="Gallery_List_PhotoAspect" runat="server">
                    <asp:ListItem>height</asp:ListItem><asp:ListItem>width</asp:ListItem></asp:DropDownList></td></tr>
                <tr><td>Next page caption:</td><td><asp:TextBox ID="Gallery_Text_NextPageCaption" runat="server"></asp:TextBox></td></tr>
                <tr><td>Next page image:</td><td><asp:TextBox ID="Gallery_Text_NextPageImgURL" runat="server"></asp:TextBox></td></tr>
                <tr><td>Previous page caption:</td><td><asp:TextBox ID="Gallery_Text_PrevPageCaption" runat="server"></asp:TextBox></td></tr>
                <tr><td>Previous page image:</td><td><asp:TextBox ID="Gallery_Text_PrevPageImgURL" runat="server"></asp:TextBox></td></tr>
                <tr><td>Next photo caption:</td><td><asp:TextBox ID="Gallery_Text_NextLinkCaption" runat="server"></asp:TextBox></td></tr>
                <tr><td>Next photo image:</td><td><asp:TextBox ID="Gallery_Text_NextLinkImgURL" runat="server"></asp:TextBox></td></tr>
                <tr><td>Previous photo caption:</td><td><asp:TextBox ID="Gallery_Text_PrevLinkCaption" runat="server"></asp:TextBox></td></tr>
                <tr><td>Previous photo image:</td><td><asp:TextBox ID="Gallery_Text_PrevLInkImgURL" runat="server"></asp:TextBox></td></tr>
                <tr><td>Return caption:</td><td><asp:TextBox ID="Gallery_Text_ReturnLinkCaption" runat="server"></asp:TextBox></td></tr>
                <tr><td>Return image:</td><td><asp:TextBox ID="Gallery_Text_ReturnLinkImgURL" runat="server"></asp:TextBox></td></tr>
                <tr><td>Template:</td><td><asp:TextBox ID="Gallery_Text_Template" runat="server"></asp:TextBox></td></tr>
            </table>
            <asp:Button ID="Gallery_Update_Button" runat="server" Text="Update" />
        </asp:View>
    </asp:MultiView>
</ContentTemplate>
</asp:UpdatePanel>
</asp:Panel>
</form>
</body>
</html>
