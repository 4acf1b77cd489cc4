<%@ Page Language="C#" AutoEventWireup="false" Inherits="admin_NavBar, Admin" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Navigation Bar</title>
</head>
<body>
<form id="form1" runat="server">
<cc1:Template ID="Template1" runat="server" path="~/content_template.htm"></cc1:Template>
<asp:Panel ID="tem_content" runat="server">
    <asp:LoginStatus ID="LoginStatus1" runat="server" />
    <table>
        <tr><td>Language:</td><td><asp:DropDownList ID="LangList" runat="server" AutoPostBack="True"></asp:DropDownList>
            <asp:Button ID="Button4" runat="server" Text="Get Items" /></td></tr>
        <tr><td>Menu item:</td><td><asp:DropDownList ID="MenuItemList" runat="server" AutoPostBack="True"></asp:DropDownList>
            <asp:Button ID="Button2" runat="server" Text="Load Item" /></td></tr>
        <tr><td>Item ID:</td><td><asp:TextBox ID="txtItemID" runat="server"></asp:TextBox></td></tr>
        <tr><td>Item text (HTML):</td><td><asp:TextBox ID="txtItemHTML" runat="server"></asp:TextBox></td></tr>
        <tr><td>URL:</td><td><asp:TextBox ID="txtItemURL" runat="server"></asp:TextBox>
            <asp:DropDownList ID="PageList" runat="server" AutoPostBack="True"></asp:DropDownList></td></tr>
        <tr><td>Target:</td><td><asp:TextBox ID="txtItemTarget" runat="server"></asp:TextBox></td></tr>
        <tr><td>Parent ID:</td><td><asp:TextBox ID="txtParentID" runat="server"></asp:TextBox></td></tr>
        <tr><td>Visible:</td><td><asp:CheckBox ID="visibleBox" runat="server" /></td></tr>
        <tr><td>Members only:</td><td><asp:CheckBox ID="LockedBox" runat="server" /></td></tr>
    </table>
    <asp:Button ID="Button1" runat="server" Text="Add Item" />
    <asp:Button ID="Button3" runat="server" Text="Update Item" />
    <asp:Label ID="lblSuccess" runat="server"></asp:Label>
    <h3>Preview</h3>
    <obout:TwoColorsMenu ID="TwoColorsMenu1" runat="server"></obout:TwoColorsMenu>
</asp:Panel>
</form>
</body>
</html>
