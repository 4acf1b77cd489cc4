<%@ Page Language="C#" AutoEventWireup="false" Inherits="index, SiteMap" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Site Map</title>
</head>
<body>
<form id="form1" runat="server">
<asp:Panel ID="AdPanel" runat="server" Visible="False"><asp:Label ID="AdText" runat="server"></asp:Label></asp:Panel>
<cc1:Template ID="Template1" runat="server" path="~/content_template.htm"></cc1:Template>
<asp:Panel ID="tem_content" runat="server"><asp:Label ID="Label1" runat="server"></asp:Label></asp:Panel>
<asp:Panel ID="tem_title" runat="server"><asp:Label ID="lblTitle" runat="server"></asp:Label></asp:Panel>
<asp:Panel ID="tem_content1" runat="server" Visible="False"><asp:Label ID="lblContent1" runat="server"></asp:Label></asp:Panel>
<asp:Panel ID="tem_content2" runat="server" Visible="False"><asp:Label ID="lblContent2" runat="server"></asp:Label></asp:Panel>
<asp:Panel ID="tem_content3" runat="server" Visible="False"><asp:Label ID="lblContent3" runat="server"></asp:Label></asp:Panel>
<asp:Panel ID="tem_navbar" runat="server"><obout:TwoColorsMenu ID="TwoColorsMenu1" runat="server"></obout:TwoColorsMenu></asp:Panel>
<asp:Panel ID="tem_BuyNow" runat="server"><asp:ImageButton ID="BuyNowButton" runat="server" /></asp:Panel>
<asp:Panel ID="tem_AddToCart" runat="server"><asp:ImageButton ID="AddToCartButton" runat="server" /></asp:Panel>
<asp:Panel ID="tem_CheckOut" runat="server"><asp:ImageButton ID="CheckOutButton" runat="server" /></asp:Panel>
<asp:Panel ID="tem_login" runat="server"><asp:LoginStatus ID="LoginStatus1" runat="server" /></asp:Panel>
<asp:Panel ID="tem_search" runat="server"><asp:TextBox ID="txtSearch" runat="server"></asp:TextBox><asp:Button ID="Button1" runat="server" Text="Search" /></asp:Panel>
</form>
</body>
</html>
