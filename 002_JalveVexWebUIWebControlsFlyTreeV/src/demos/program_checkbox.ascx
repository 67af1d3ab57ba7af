<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.program_checkbox" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>Checked boxes stay checked across postbacks; the nodes are loaded afresh on every request (ForceInit).</p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/Nodes.xml" />
<asp:Button id="bPostBack" runat="server" Text="Postback" />
