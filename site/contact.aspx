<%@ Page Language="C#" AutoEventWireup="false" Inherits="contact, ContentPages" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Contact Us</title>
</head>
<body>
<form id="form1" runat="server">
<cc1:Template ID="Template1" runat="server" path="~/content_template.htm"></cc1:Template>
<asp:Panel ID="tem_content" runat="server">
    <table style="width: 100%">
        <tr><td colspan="2"><asp:Label ID="Label1" runat="server"></asp:Label></td></tr>
        <tr><td><strong>Subject:</strong></td><td>
            <asp:DropDownList ID="Subject_Option" runat="server">
                <asp:ListItem>General Enquiry</asp:ListItem>
                <asp:ListItem>Sales</asp:ListItem>
                <asp:ListItem>Support</asp:ListItem>
            </asp:DropDownList></td></tr>
        <tr><td><strong>Email:</strong></td><td>
            <asp:TextBox ID="EmailText" runat="server" Width="100%"></asp:TextBox><br />
            <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="EmailText" ErrorMessage="email address"></asp:RequiredFieldValidator>
            <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="EmailText" ErrorMessage="Invalid address" ValidationExpression="\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*"></asp:RegularExpressionValidator></td></tr>
        <tr><td><strong>Telephone:</strong></td><td><asp:TextBox ID="TelephoneText" runat="server" Width="100%"></asp:TextBox></td></tr>
        <tr><td><strong>Message:</strong></td><td>
            <asp:TextBox ID="MessageText" runat="server" TextMode="MultiLine" Rows="6" Width="100%"></asp:TextBox><br />
            <asp:RequiredFieldValidator ID="RequiredFieldValidator4" runat="server" ControlToValidate="MessageText" ErrorMessage="Message"></asp:RequiredFieldValidator></td></tr>
        <tr><td></td><td align="right">
            <asp:Button ID="Button1" runat="server" Text="Send" />
            <asp:Button ID="Button2" runat="server" Text="Clear Form" CausesValidation="False" /></td></tr>
    </table>
</asp:Panel>
<asp:Panel ID="tem_navbar" runat="server"><obout:TwoColorsMenu ID="TwoColorsMenu1" runat="server"></obout:TwoColorsMenu></asp:Panel>
<asp:Panel ID="tem_title" runat="server"><asp:Label ID="lblTitle" runat="server"></asp:Label></asp:Panel>
<asp:Panel ID="tem_content1" runat="server" Visible="False"><asp:Label ID="lblContent1" runat="server"></asp:Label></asp:Panel>
<asp:Panel ID="tem_content2" runat="server" Visible="False"><asp:Label ID="lblContent2" runat="server"></asp:Label></asp:Panel>
<asp:Panel ID="tem_content3" runat="server" Visible="False"><asp:Label ID="lblContent3" runat="server"></asp:Label></asp:Panel>
</form>
</body>
</html>
