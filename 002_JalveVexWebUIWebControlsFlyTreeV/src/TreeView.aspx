<%@ Page Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples._TreeView" AutoEventWireup="false" %>
<%@ Register TagPrefix="uc" TagName="head" Src="modules/head.ascx" %>
<%@ Register TagPrefix="uc" TagName="header" Src="modules/header.ascx" %>
<%@ Register TagPrefix="uc" TagName="menu" Src="modules/menu.ascx" %>
<%@ Register TagPrefix="uc" TagName="footer" Src="modules/footer.ascx" %>
<html>
<uc:head id="Head" runat="server" Title="Overview" />
<body>
<uc:header runat="server" />
<uc:menu runat="server" Selected="Overview" />
<p>FlyTreeView is a tree view control for ASP.NET: nodes from XML files, pages or data, check boxes, context menus, server and client events. See the <a href="demos.aspx">demos</a>.</p>
<div id="dPreload" runat="server" style="display:none"></div>
<uc:footer runat="server" />
</body>
</html>
