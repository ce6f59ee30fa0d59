<%@ Page EnableSessionState="true" Language="VB" AutoEventWireup="false" CodeBehind="agentinstaller.aspx.vb" Inherits="admin_sitelocations_agentinstaller" ViewStateEncryptionMode="Always" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server"><link href="~/App_Themes/stylesheet-8000.css" rel="stylesheet" type="text/css" />
<script type="text/javascript" src="/App_JScript/jquery-1.9.1.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8136.min.js"></script>
    <title></title>
    <asp:Literal ID="litHead" runat="server" />
    <telerik:RadCodeBlock runat="server" ID="RadCodeBlock1">
        <script type="text/javascript">

            function downloadagent() {
                window.location.href = 'download.asp';
                GetRadWindow().close();
            }

            function CloseWindow() {
                GetRadWindow().close();
            }

            function GetRadWindow() {
                var oWindow = null;
                if (window.radWindow)
                    oWindow = window.radWindow; //Will work in Moz in all cases, including clasic dialog
                else if (window.frameElement.radWindow)
                    oWindow = window.frameElement.radWindow; //IE (and Moz as well)
                return oWindow;
            }

        </script>
    </telerik:RadCodeBlock></head>
<body>
    <form id="form1" runat="server">
        <telerik:RadScriptManager runat="server" ID="RadScriptManager1" AsyncPostBackTimeout="3600" />
        <telerik:RadAjaxManager runat="server" ID="RadAjaxManager1" AsyncPostBackTimeout="3600" />
        <div id="outerPageContainer" class="outerPageContainer" style="overflow: auto !important;">
            <telerik:RadAjaxPanel runat="server" ID="MainPanel" CssClass="mainPanel" Width="100%" Height="100%">
                <div id="innerPageContainer" class="innerPageContainer">
                    <div id="paddingContainer" class="paddingContainer">

                        <div class="title">
                            <asp:Image runat="server" ImageUrl="~/images/black-hosts-16.png" ImageAlign="Baseline" ID="Image2" />
                            &nbsp;&nbsp;Agent Installer
                            <br />
                            <br />
                            <asp:RadioButtonList ID="FIPMode" runat="server" RepeatDirection="Horizontal" AutoPostBack="true">
                                <asp:ListItem Value="False" Text="No" />
                                <asp:ListItem Value="True" Text="Yes" />
                            </asp:RadioButtonList>
                            <br />
                            <strong>Agent Installer</strong><br />
                            <asp:TextBox ID="MSILabel" runat="server" Width="100%" TextMode="MultiLine" Rows="4" />
                        </div>
                    </div>
                </div>
                <div id="popupFooter" class="popupFooter">
                    <asp:LinkButton ID="DownloadAgentButton" runat="server" CssClass="stLink2" Text="Download Agent" CausesValidation="false" OnClientClick="downloadagent();" />
                    <asp:LinkButton ID="CloseButton" runat="server" CssClass="stLink2" Text="Close" CausesValidation="false" OnClientClick="CloseWindow();" Style="margin-right: 25px;" />
                </div>
            </telerik:RadAjaxPanel>
        </div>
            
    </form>
</body>
</html>
