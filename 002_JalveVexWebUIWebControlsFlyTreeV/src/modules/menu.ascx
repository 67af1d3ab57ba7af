<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.modules.menu" AutoEventWireup="false" %>
<%@ Register TagPrefix="uc" TagName="vTD" Src="vTD.ascx" %>
<table class="vMenu"><tr>
<td id="Overview" runat="server"><a href="TreeView.aspx">Overview</a></td><uc:vTD runat="server" />
<td id="Demos" runat="server"><a href="demos.aspx">Demos</a></td><uc:vTD runat="server" />
<td id="FAQ" runat="server"><a href="FAQ.aspx">FAQ</a></td><uc:vTD runat="server" />
<td id="Tutorial" runat="server">Tutorial</td><uc:vTD runat="server" />
<td id="Download" runat="server"><a href="Download.aspx">Download</a></td><uc:vTD runat="server" />
<td id="Order" runat="server">Order</td><uc:vTD runat="server" />
<td id="Support" runat="server"><a href="Support.aspx">Support</a></td>
</tr></table>
