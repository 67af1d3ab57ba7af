<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.modules.vTD" AutoEventWireup="false" %>
<td>|</td>
