<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.program_context_menu" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>Right-click a node and choose an item: the menu posts back with the item's key and the node's key path.</p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/Nodes.xml" DefaultNodeType-ContextMenuID="ContextMenu1" />
<p><asp:Label id="lPostedBackContexMenu" runat="server" /></p>
<asp:Button id="bPostBack" runat="server" Text="Postback" />
