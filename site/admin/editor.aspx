<%@ Page Language="C#" AutoEventWireup="false" Inherits="client_editor, Admin" ValidateRequest="false" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Page Editor</title>
</head>
<body>
<form id="form1" runat="server">
<cc1:Template ID="Template1" runat="server" path="~/content_template.htm"></cc1:Template>
<asp:Panel ID="tem_content" runat="server">
    <asp:LoginStatus ID="LoginStatus1" runat="server" />
    <p>
        Language: <asp:DropDownList ID="LanguageList" runat="server"></asp:DropDownList>
        Page: <asp:DropDownList ID="DropDownList1" runat="server"></asp:DropDownList>
        Block: <asp:DropDownList ID="DropDownList2" runat="server">
            <asp:ListItem>content</asp:ListItem>
            <asp:ListItem>content1</asp:ListItem>
            <asp:ListItem>content2</asp:ListItem>
            <asp:ListItem>content3</asp:ListItem>
        </asp:DropDownList>
        <asp:Button ID="Button2" runat="server" Text="Load" />
    </p>
    <ftb:FreeTextBox ID="FreeTextBox1" runat="server"></ftb:FreeTextBox>
    <p>
        <asp:LinkButton ID="LinkButton1" runat="server">Page Properties</asp:LinkButton> |
        <asp:LinkButton ID="LinkButton2" runat="server">PayPal Options</asp:LinkButton> |
        <asp:LinkButton ID="LinkButton3" runat="server">Meta Tags</asp:LinkButton>
    </p>
    <asp:MultiView ID="MultiView1" runat="server" ActiveViewIndex="0">
        <asp:View ID="Page_Properties" runat="server">
            <table>
                <tr><td>Title:</td><td><asp:TextBox ID="txtTitle" runat="server"></asp:TextBox></td></tr>
                <tr><td>Template:</td><td><asp:TextBox ID="TemplateBox" runat="server"></asp:TextBox></td></tr>
                <tr><td>Content blocks shown (1-4):</td><td><asp:TextBox ID="txtScope" runat="server"></asp:TextBox></td></tr>
                <tr><td>Visible:</td><td><asp:CheckBox ID="VisibleBox" runat="server" /></td></tr>
                <tr><td>Members only:</td><td><asp:CheckBox ID="LockedBox" runat="server" /></td></tr>
            </table>
        </asp:View>
        <asp:View ID="Paypal_Options" runat="server">
            <table>
                <tr><td>Buy Now:</td><td><asp:CheckBox ID="chk_BuyNow" runat="server" /></td></tr>
                <tr><td>Add to Cart:</td><td><asp:CheckBox ID="chk_AddCart" runat="server" /></td></tr>
                <tr><td>Checkout:</td><td><asp:CheckBox ID="chk_Checkout" runat="server" /></td></tr>
                <tr><td>Product:</td><td><asp:DropDownList ID="Product_List" runat="server" AutoPostBack="True"></asp:DropDownList></td></tr>
            </table>
        </asp:View>
        <asp:View ID="Meta_Tags" runat="server">
            <asp:TextBox ID="Meta_Text" runat="server" TextMode="MultiLine" Rows="4" Columns="60"></asp:TextBox>
        </asp:View>
    </asp:MultiView>
    <asp:Button ID="Button1" runat="server" Text="Save" />
</asp:Panel>
</form>
</body>
</html>
