<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.modules.footer" AutoEventWireup="false" %>
<hr><p>FlyTreeView demo site.</p>
