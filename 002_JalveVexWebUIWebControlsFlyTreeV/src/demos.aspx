<%@ Page Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos_program_draganddrop" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<%@ Register TagPrefix="uc" TagName="head" Src="modules/head.ascx" %>
<%@ Register TagPrefix="uc" TagName="header" Src="modules/header.ascx" %>
<%@ Register TagPrefix="uc" TagName="menu" Src="modules/menu.ascx" %>
<%@ Register TagPrefix="uc" TagName="footer" Src="modules/footer.ascx" %>
<html>
<uc:head id="Head" runat="server" Title="Demos" />
<body>
<uc:header runat="server" />
<uc:menu runat="server" Selected="Demos" />
<form runat="server">
<table><tr><td valign="top"><asp:PlaceHolder runat="server" EnableViewState="false">
<b>Styles</b><ul>
<li id="demos_style_office2003" runat="server"><a href="demos.aspx?Default=Office2003">Office 2003</a></li>
<li id="demos_style_classic" runat="server"><a href="demos.aspx?Default=Classic">Classic</a></li>
<li id="demos_style_winxp" runat="server"><a href="demos.aspx?Default=WinXP">Windows XP</a></li>
<li id="demos_style_default" runat="server"><a href="demos.aspx?Default=Default">Default</a></li>
<li id="demos_style_night" runat="server"><a href="demos.aspx?Default=Night">Night</a></li>
<li id="demos_style_msdn" runat="server"><a href="demos.aspx?Default=MSDN">MSDN</a></li>
<li id="demos_style_combined" runat="server"><a href="demos.aspx?demo=style_combined">Combining Styles</a></li>
</ul><b>Behavior</b><ul>
<li id="demos_behavior_postback_options" runat="server"><a href="demos.aspx?demo=behavior_postback_options">Postback Options</a></li>
<li id="demos_behavior_client_behaviors" runat="server"><a href="demos.aspx?demo=behavior_client_behaviors">Client Behaviors</a></li>
<li id="demos_behavior_keyboard" runat="server"><a href="demos.aspx?demo=behavior_keyboard">Keyboard Navigation</a></li>
<li id="demos_behavior_handling_events" runat="server">Handling Events:</li>
<li id="demos_program_server_events" runat="server"><a href="demos.aspx?demo=program_server_events">Server Events</a></li>
<li id="demos_program_client_events" runat="server"><a href="demos.aspx?demo=program_client_events">Client Events</a></li>
</ul><b>Programming</b><ul>
<li id="demos_program_data_binding" runat="server"><a href="demos.aspx?demo=program_data_binding">Data Binding</a></li>
<li id="demos_program_flynodeset" runat="server"><a href="demos.aspx?demo=program_flynodeset">FlyNodeSet Control</a></li>
<li id="demos_program_xml" runat="server"><a href="demos.aspx?demo=program_xml">XML Sources</a></li>
<li id="demos_program_advanced_dom" runat="server"><a href="demos.aspx?demo=program_advanced_dom">Client Object Model</a></li>
<li id="demos_program_context_menu" runat="server"><a href="demos.aspx?demo=program_context_menu">Context Menu</a></li>
<li id="demos_program_client_sample1" runat="server"><a href="demos.aspx?demo=program_client_sample1">Client Model Sample</a></li>
<li id="demos_program_checkbox" runat="server"><a href="demos.aspx?demo=program_checkbox">Check Boxes</a></li>
<li><a href="demos.aspx?demo=program_draganddrop">Drag-and-Drop</a></li>
</ul></asp:PlaceHolder></td><td valign="top">
<h2>Demo<asp:Label id="lbDemoTitle" runat="server" /></h2>
<asp:PlaceHolder id="demoHolder" runat="server" />
</td></tr></table>
<ftv:FlyContextMenu id="ContextMenu1" runat="server"><ftv:MenuItem Key="open" Text="Open" /><ftv:MenuItem Key="rename" Text="Rename" /><ftv:MenuItem Key="delete" Text="Delete" /></ftv:FlyContextMenu>
<ftv:FlyContextMenu id="ContextMenu2" runat="server"><ftv:MenuItem Key="copy" Text="Copy" /><ftv:MenuItem Key="paste" Text="Paste" /></ftv:FlyContextMenu>
</form>
<uc:footer runat="server" />
</body>
</html>
