<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.program_server_events" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>Expand, collapse, check and select nodes, then post back: the server raises an event for each change.</p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/Nodes.xml" />
<p><asp:Label id="L_Changed" runat="server" /></p>
<p><b>Node events:</b><asp:Label id="L_Events" runat="server" /></p>
<p><asp:Label id="L_SelectedNode" runat="server" /></p>
<asp:Button id="bPostBack" runat="server" Text="Postback" />
