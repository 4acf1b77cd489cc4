<%@ Page Language="C#" AutoEventWireup="false" Inherits="admin_ProductEditor, Admin" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Products</title>
</head>
<body>
<form id="form1" runat="server">
<asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
<cc1:Template ID="Template1" runat="server" path="~/content_template.htm"></cc1:Template>
<asp:Panel ID="tem_content" runat="server">
<asp:UpdatePanel ID="UpdatePanel1" runat="server">
<ContentTemplate>
    <asp:LinkButton ID="btn_AddProduct" runat="server">Add Product</asp:LinkButton> |
    <asp:LinkButton ID="btn_EditProduct" runat="server">Edit Product</asp:LinkButton> |
    <asp:LoginStatus ID="LoginStatus1" runat="server" />
    <asp:UpdateProgress ID="UpdateProgress1" runat="server"><ProgressTemplate>Loading...</ProgressTemplate></asp:UpdateProgress>
    <asp:MultiView ID="MultiView1" runat="server">
        <asp:View ID="View1" runat="server">
            <table>
                <tr><td>Name:</td><td><asp:TextBox ID="Add_txt_ProductName" runat="server"></asp:TextBox></td></tr>
                <tr><td>Description:</td><td><asp:TextBox ID="Add_txt_ProductDescription" runat="server" TextMode="MultiLine"></asp:TextBox></td></tr>
                <tr><td>Price:</td><td><asp:TextBox ID="Add_txt_Price" runat="server"></asp:TextBox></td></tr>
                <tr><td>Currency:</td><td><asp:TextBox ID="Add_txt_Currency" runat="server"></asp:TextBox></td></tr>
            </table>
            <asp:Button ID="Add_btn_Submit" runat="server" Text="Add" />
            <asp:Label ID="Add_Success" runat="server"></asp:Label>
        </asp:View>
        <asp:View ID="View2" runat="server">
            <asp:DropDownList ID="Product_list" runat="server" AutoPostBack="True"></asp:DropDownList>
            <table>
                <tr><td>Name:</td><td><asp:TextBox ID="edit_ProductName" runat="server"></asp:TextBox></td></tr>
                <tr><td>Description:</td><td><asp:TextBox ID="edit_ProductDescription" runat="server" TextMode="MultiLine"></asp:TextBox></td></tr>
                <tr><td>Price:</td><td><asp:TextBox ID="Edit_Price" runat="server"></asp:TextBox></td></tr>
                <tr><td>Currency:</td><td><asp:TextBox ID="Edit_Currency" runat="server"></asp:TextBox></td></tr>
            </table>
            <asp:Button ID="edit_Submit" runat="server" Text="Save" />
            <asp:Label ID="edit_success" runat="server"></asp:Label>
        </asp:View>
    </asp:MultiView>
</ContentTemplate>
</asp:UpdatePanel>
</asp:Panel>
</form>
</body>
</html>
