<%@ Page Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.Download" AutoEventWireup="false" %>
<%@ Register TagPrefix="uc" TagName="head" Src="modules/head.ascx" %>
<%@ Register TagPrefix="uc" TagName="header" Src="modules/header.ascx" %>
<%@ Register TagPrefix="uc" TagName="menu" Src="modules/menu.ascx" %>
<%@ Register TagPrefix="uc" TagName="footer" Src="modules/footer.ascx" %>
<html>
<uc:head id="Head" runat="server" Title="Download" />
<body>
<uc:header runat="server" />
<uc:menu runat="server" Selected="Download" />
<h2>Download</h2>
<p>The control and this demo site are built from the project sources.</p>
<uc:footer runat="server" />
</body>
</html>
