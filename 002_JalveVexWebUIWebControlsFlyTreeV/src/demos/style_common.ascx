<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.style_common" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>Style: <asp:DropDownList id="ddlStyle" runat="server" AutoPostBack="true">
<asp:ListItem Value="Office2003">Office 2003</asp:ListItem><asp:ListItem Value="Classic">Classic</asp:ListItem>
<asp:ListItem Value="WinXP">Windows XP</asp:ListItem><asp:ListItem Value="Default">Default</asp:ListItem>
<asp:ListItem Value="Iconless">Iconless</asp:ListItem><asp:ListItem Value="Night">Night</asp:ListItem>
<asp:ListItem Value="MSDN">MSDN</asp:ListItem></asp:DropDownList>
<asp:CheckBox id="chbShowLines" runat="server" Text="Show lines" AutoPostBack="true" />
<asp:CheckBox id="chbUseFadeEffect" runat="server" Text="Fade effect" AutoPostBack="true" /></p>
<ftv:FlyTreeView id="FTV" runat="server" NodeSrc="NodeSrc/FileSystem.aspx" />
<asp:Button id="bPostback" runat="server" Text="Postback" />
