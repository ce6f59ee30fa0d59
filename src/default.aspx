<%@ Page EnableSessionState="true" Language="VB" AutoEventWireup="false" CodeBehind="default.aspx.vb" Inherits="_default" %>
<%-- Stands in for sign-in and the site list: opens the Agent Installer for the site in ?SiteID= --%>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>Site Locations</title>
</head>
<body>
    <form id="form1" runat="server">
        <telerik:RadWindow runat="server" ID="AgentInstallerWindow" NavigateUrl="~/agentinstaller.aspx" Width="700px" Height="300px" />
    </form>
</body>
</html>
