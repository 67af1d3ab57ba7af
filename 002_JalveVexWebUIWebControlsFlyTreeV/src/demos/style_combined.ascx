<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.style_combined" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>A tree's own colours, font, border, lines and fade effect, set in its markup.</p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/Nodes.xml" ShowLines="true" UseFadeEffect="true" BackColor="#FFFFE0" ForeColor="#663300" Font-Names="Georgia" Font-Size="10pt" BorderStyle="Solid" BorderWidth="1px" Width="300px" />
<asp:Button id="bPostBack" runat="server" Text="Postback" />
