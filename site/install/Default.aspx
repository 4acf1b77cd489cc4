<%@ Page Language="C#" AutoEventWireup="false" Inherits="install_Default, Install" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Install</title>
</head>
<body>
<form id="form1" runat="server">
<asp:Wizard ID="Wizard1" runat="server" ActiveStepIndex="0" DisplaySideBar="False">
    <WizardSteps>
        <asp:WizardStep ID="WelcomeStep" runat="server" Title="Welcome" StepType="Start">
            This wizard creates the site's tables in your SQL Server database and its administrator.
        </asp:WizardStep>
        <asp:WizardStep ID="DatabaseStep" runat="server" Title="Database">
            <table>
                <tr><td>Server:</td><td><asp:TextBox ID="SQLServer" runat="server"></asp:TextBox></td></tr>
                <tr><td>Database:</td><td><asp:TextBox ID="Database" runat="server"></asp:TextBox></td></tr>
                <tr><td>User:</td><td><asp:TextBox ID="Username" runat="server"></asp:TextBox></td></tr>
                <tr><td>Password:</td><td><asp:TextBox ID="Password" runat="server"></asp:TextBox></td></tr>
            </table>
        </asp:WizardStep>
        <asp:WizardStep ID="AdminStep" runat="server" Title="Administrator" StepType="Finish">
            <table>
                <tr><td>Administrator name:</td><td><asp:TextBox ID="Admin_Name" runat="server"></asp:TextBox></td></tr>
                <tr><td>Password:</td><td><asp:TextBox ID="AdminPass1" runat="server" TextMode="Password"></asp:TextBox></td></tr>
                <tr><td>Confirm password:</td><td><asp:TextBox ID="AdminPass2" runat="server" TextMode="Password"></asp:TextBox></td></tr>
            </table>
        </asp:WizardStep>
        <asp:WizardStep ID="CompleteStep" runat="server" Title="Complete" StepType="Complete">
            <asp:Label ID="Label1" runat="server" Text="The site is installed."></asp:Label>
            <asp:HyperLink ID="HyperLink1" runat="server" Text="Go to the administration"></asp:HyperLink>
        </asp:WizardStep>
    </WizardSteps>
</asp:Wizard>
</form>
</body>
</html>
