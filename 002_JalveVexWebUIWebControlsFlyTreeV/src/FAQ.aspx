<%@ Page Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.FAQ" AutoEventWireup="false" %>
<%@ Register TagPrefix="uc" TagName="head" Src="modules/head.ascx" %>
<%@ Register TagPrefix="uc" TagName="header" Src="modules/header.ascx" %>
<%@ Register TagPrefix="uc" TagName="menu" Src="modules/menu.ascx" %>
<%@ Register TagPrefix="uc" TagName="footer" Src="modules/footer.ascx" %>
<html>
<uc:head id="Head" runat="server" Title="FAQ" />
<body>
<uc:header runat="server" />
<uc:menu runat="server" Selected="FAQ" />
<h2>FAQ</h2>
<p><b>Where do the nodes come from?</b> From the Nodes collection, an XML file or page named by NodeSrc, or a DataSet through DataBind.</p>
<uc:footer runat="server" />
</body>
</html>
