<%@ Page Language="C#" AutoEventWireup="false"
    Inherits="index, SignUp" title="Sign Up" %>
<%@ Register Assembly="obout_TwoColorsMenu" Namespace="OboutInc.TwoColorsMenu"
    TagPrefix="obout_TwoColorsMenu" %>
<%@ Register assembly="Jalmera.Net.Template" namespace="Jalmera.Net" tagprefix="cc1" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Sign Up</title>
</head>
<body>
<form id="form1" runat="server">
<asp:Panel 
        ID="AdPanel" runat="server" CssClass="AdPanel" 
        Visible="False">
<asp:Label ID="AdText" runat="server"></asp:Label>
</asp:Panel>
    
<cc1:Template ID="Template1" runat="server" path="Not_Set">
</cc1:Template>

<asp:Panel ID="tem_content" runat="server" CssClass="TemPanel">
  <asp:Label ID="Label1" runat="server"></asp:Label>
</asp:Panel>
<asp:Panel ID="tem_title" runat="server" CssClass="TemPanel_title">
  <asp:Label ID="lblTitle" runat="server"></asp:Label>
</asp:Panel>

<asp:Panel ID="tem_content2" runat="server" CssClass="TemPanel" Visible="False">
  <asp:Label ID="lblContent2" runat="server" Text="Label"></asp:Label>
</asp:Panel>

<asp:Panel ID="tem_content3" runat="server" CssClass="TemPanel" Visible="False">
  <asp:Label ID="lblContent3" runat="server" Text="Label"></asp:Label>
</asp:Panel>

<asp:Panel ID="tem_navbar" runat="server" CssClass="TemPanel">
<obout_TwoColorsMenu:TwoColorsMenu ID="TwoColorsMenu1" runat="server">
</obout_TwoColorsMenu:TwoColorsMenu>
</asp:Panel>

<asp:Panel ID="tem_BuyNow" runat="server" CssClass="TemPanel">
<asp:ImageButton ID="BuyNowButton" runat="server" ImageUrl="#" />
</asp:Panel>
<asp:Panel ID="tem_AddToCart" runat="server" CssClass="TemPanel">
<asp:ImageButton ID="AddToCartButton" runat="server" ImageUrl="#" />
</asp:Panel>

<asp:Panel ID="tem_CheckOut" runat="server" CssClass="TemPanel">
<asp:ImageButton ID="CheckOutButton" runat="server" ImageUrl="#" />
</asp:Panel>
<asp:Panel ID="tem_login" runat="server" CssClass="TemPanel">
<asp:LoginStatus ID="LoginStatus1" runat="server" Visible="False" />
</asp:Panel>
<asp:Panel ID="tem_search" runat="server" CssClass="TemPanel">
<asp:TextBox ID="txtSearch" CssClass="TextBoxSearchTem" runat="server"></asp:TextBox>
<asp:Button ID="Button1" runat="server" Text="Search" />
</asp:Panel>

<asp:Panel ID="tem_signup" runat="server" CssClass="TemPanel">
<asp:MultiView ID="MultiView1" runat="server">
    <asp:View ID="View1" runat="server">
    <asp:Label ID="Add_Label_Success" runat="server" Text=""></asp:Label>
    <table border="0">
    <tr>
        <td>
            Username: <asp:TextBox ID="Username" runat="server"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
            Password: <asp:TextBox ID="Pass1" runat="server" textmode="password"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
            Confirm Passwd: <asp:TextBox ID="Pass2" runat="server" textmode="password"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
            Full Name: <asp:TextBox ID="FullName" runat="server"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
            Address: <asp:TextBox ID="Address" runat="server"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
            Telephone: <asp:TextBox ID="Tel" runat="server"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
            E-mail: <asp:TextBox ID="Email" runat="server"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
            Company: <asp:TextBox ID="Company" runat="server"></asp:TextBox>
        </td>
    </tr>
    <tr>
        <td>
            <asp:Button ID="Button2" runat="server" Text="Signup" />
        </td>
    </tr>
    </table>
    </asp:View>
    <asp:View ID="View2" runat="server">
        <asp:Panel ID="tem_content1" runat="server" CssClass="TemPanel" Visible="False">
            <asp:Label ID="lblContent1" runat="server" Text="Label"></asp:Label>
        </asp:Panel>
    </asp:View>
</asp:MultiView>
</asp:Panel>
</form>
</body>
</html>
