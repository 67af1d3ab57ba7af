<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.behavior_postback_options" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>The node &quot;Q2.doc&quot; posts back as soon as it is checked; the others keep their state until the next postback.</p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/Nodes.xml" />
<asp:Button id="bPostBack" runat="server" Text="Postback" />
