<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.program_flynodeset" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>The nodes come from NodeSrc/FileSystem.aspx, a page holding a FlyNodeSet; a folder's children load when it is first expanded.</p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/FileSystem.aspx" />
<asp:Button id="bPostBack" runat="server" Text="Postback" />
