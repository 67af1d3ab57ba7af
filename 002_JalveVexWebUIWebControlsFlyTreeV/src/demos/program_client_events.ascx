<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.program_client_events" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>Each click on a node changes the page at once in the browser.</p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/Nodes.xml" />
<asp:Button id="bPostBack" runat="server" Text="Postback" />
