<%@ Page Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.Support" AutoEventWireup="false" %>
<%@ Register TagPrefix="uc" TagName="head" Src="modules/head.ascx" %>
<%@ Register TagPrefix="uc" TagName="header" Src="modules/header.ascx" %>
<%@ Register TagPrefix="uc" TagName="menu" Src="modules/menu.ascx" %>
<%@ Register TagPrefix="uc" TagName="footer" Src="modules/footer.ascx" %>
<html>
<uc:head id="Head" runat="server" Title="Support" />
<body>
<uc:header runat="server" />
<uc:menu runat="server" Selected="Support" />
<h2>Support</h2>
<p>Questions go to the project issue tracker.</p>
<uc:footer runat="server" />
</body>
</html>
