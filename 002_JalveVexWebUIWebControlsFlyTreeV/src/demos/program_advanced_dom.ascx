<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.program_advanced_dom" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>Each node is an element of the page whose attributes carry its path and key.</p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/Nodes.xml" />
<asp:Button id="bPostBack" runat="server" Text="Postback" />
