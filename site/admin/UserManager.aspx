<%@ Page Language="C#" AutoEventWireup="false" Inherits="admin_UserManager, Admin" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Users</title>
</head>
<body>
<form id="form1" runat="server">
<asp:ScriptManager ID="ScriptManager1" runat="server"></asp:ScriptManager>
<cc1:Template ID="Template1" runat="server" path="~/content_template.htm"></cc1:Template>
<asp:Panel ID="tem_content" runat="server">
<asp:UpdatePanel ID="UpdatePanel1" runat="server">
<ContentTemplate>
    <asp:LinkButton ID="LinkButton1" runat="server">Add User</asp:LinkButton> |
    <asp:LinkButton ID="LinkButton2" runat="server">Edit User</asp:LinkButton> |
    <asp:LoginStatus ID="LoginStatus1" runat="server" />
    <asp:UpdateProgress ID="UpdateProgress1" runat="server"><ProgressTemplate>Loading...</ProgressTemplate></asp:UpdateProgress>
    <asp:MultiView ID="MultiView1" runat="server">
        <asp:View ID="View1" runat="server">
            <asp:Label ID="Add_Label_Success" runat="server"></asp:Label>
            <table>
                <tr><td>Username:</td><td><asp:TextBox ID="Add_Text_Username" runat="server"></asp:TextBox></td></tr>
                <tr><td>Password:</td><td><asp:TextBox ID="Add_Text_Password" runat="server" TextMode="Password"></asp:TextBox></td></tr>
                <tr><td>Confirm password:</td><td><asp:TextBox ID="Add_Text_Password2" runat="server" TextMode="Password"></asp:TextBox></td></tr>
                <tr><td>Name:</td><td><asp:TextBox ID="Add_Text_Name" runat="server"></asp:TextBox></td></tr>
                <tr><td>Address:</td><td><asp:TextBox ID="Add_Text_Address" runat="server"></asp:TextBox></td></tr>
                <tr><td>Telephone:</td><td><asp:TextBox ID="Add_Text_Telephone" runat="server"></asp:TextBox></td></tr>
                <tr><td>E-mail:</td><td><asp:TextBox ID="Add_Text_Email" runat="server"></asp:TextBox></td></tr>
                <tr><td>Company:</td><td><asp:TextBox ID="Add_Text_Company" runat="server"></asp:TextBox></td></tr>
                <tr><td><asp:Label ID="Add_label_Optional" runat="server" Text="Notes:"></asp:Label></td><td><asp:TextBox ID="Add_Text_Optional" runat="server"></asp:TextBox></td></tr>
            </table>
            <asp:Button ID="btn_AddUser" runat="server" Text="Add User" />
        </asp:View>
        <asp:View ID="View2" runat="server">
            <asp:Label ID="Edit_Label_Success" runat="server"></asp:Label>
            <asp:DropDownList ID="Edit_List_Username" runat="server" AutoPostBack="True"></asp:DropDownList>
            <table>
                <tr><td>Password:</td><td><asp:TextBox ID="Edit_Text_Password" runat="server"></asp:TextBox></td></tr>
                <tr><td>Confirm password:</td><td><asp:TextBox ID="Edit_Text_Password2" runat="server"></asp:TextBox></td></tr>
                <tr><td>Name:</td><td><asp:TextBox ID="Edit_Text_Name" runat="server"></asp:TextBox></td></tr>
                <tr><td>Address:</td><td><asp:TextBox ID="Edit_Text_Address" runat="server"></asp:TextBox></td></tr>
                <tr><td>Telephone:</td><td><asp:TextBox ID="Edit_Text_Telephone" runat="server"></asp:TextBox></td></tr>
                <tr><td>E-mail:</td><td><asp:TextBox ID="Edit_Text_Email" runat="server"></asp:TextBox></td></tr>
                <tr><td>Company:</td><td><asp:TextBox ID="Edit_Text_Company" runat="server"></asp:TextBox></td></tr>
                <tr><td><asp:Label ID="Edit_label_Optional" runat="server" Text="Notes:"></asp:Label></td><td><asp:TextBox ID="Edit_Text_Optional" runat="server"></asp:TextBox></td></tr>
                <tr><td>Active:</td><td><asp:CheckBox ID="Edit_Chk_Active" runat="server" /></td></tr>
            </table>
            <asp:Button ID="Edit_Button_Submit" runat="server" Text="Save" />
        </asp:View>
    </asp:MultiView>
</ContentTemplate>
</asp:UpdatePanel>
</asp:Panel>
</form>
</body>
</html>
