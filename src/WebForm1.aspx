<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="WebForm1.aspx.vb" Inherits="ReplaceControlAjax.WebForm1" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>
<!DOCTYPE html>
<html>
<head>
    <title>ReplaceControlAjax</title>
</head>
<body>
    <form id="form1" runat="server">
        <telerik:RadScriptManager ID="RadScriptManager1" runat="server" />
        <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" />
        <telerik:RadAjaxLoadingPanel ID="RadAjaxLoadingPanel1" runat="server" />
        <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
            <script type="text/javascript">
                // Fits the grid to the browser window.
                function WindowResize() {
                    var grid = document.getElementById("<%= RadGrid1.ClientID %>");
                    if (grid) {
                        grid.style.overflow = "auto";
                        grid.style.height = Math.max(window.innerHeight - grid.getBoundingClientRect().top - 20, 100) + "px";
                    }
                }
            </script>
        </telerik:RadCodeBlock>
        <asp:Panel ID="Panel1" runat="server">
            <asp:Label ID="Label1" runat="server" />
            <telerik:RadButton ID="btn_Grid" runat="server" Text="Grid" />
            <telerik:RadButton ID="btn_Chart" runat="server" Text="Chart" />
            <telerik:RadGrid ID="RadGrid1" runat="server" />
            <telerik:RadHtmlChart ID="RadHtmlChart1" runat="server" />
        </asp:Panel>
    </form>
</body>
</html>
