<%@ Page Language="C#" AutoEventWireup="false" Inherits="login, Gallery" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Administration</title>
</head>
<body>
<form id="form1" runat="server">
    <h1>Administration</h1>
    <asp:Login ID="Login1" runat="server"></asp:Login>
    <ul>
        <li><a href="config.aspx">Site configuration</a></li>
        <li><a href="NavBar.aspx">Navigation bar</a></li>
        <li><a href="ProductEditor.aspx">Products</a></li>
        <li><a href="UserManager.aspx">Users</a></li>
        <li><a href="editor.aspx">Page editor</a></li>
    </ul>
</form>
</body>
</html>
