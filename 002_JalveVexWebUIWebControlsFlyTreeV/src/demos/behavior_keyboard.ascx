<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.behavior_keyboard" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>Tab moves between the nodes' check boxes; space checks them.</p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/Nodes.xml" />
<asp:Button runat="server" Text="Postback" />
