<%@ Page Language="C#" AutoEventWireup="false" Inherits="search, ContentPages" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Search</title>
</head>
<body>
<form id="form1" runat="server">
<cc1:Template ID="Template1" runat="server" path="~/content_template.htm"></cc1:Template>
<asp:Panel ID="tem_title" runat="server"><asp:Label ID="lblTitle" runat="server"></asp:Label></asp:Panel>
<asp:Panel ID="tem_content" runat="server"><asp:Label ID="Label1" runat="server"></asp:Label></asp:Panel>
</form>
</body>
</html>
