<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.behavior_client_behaviors" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>Nodes expand, collapse, select and check in the browser without a postback; the state goes back with the next one.</p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/Nodes.xml" />
<asp:Button id="bPostBack" runat="server" Text="Postback" />
