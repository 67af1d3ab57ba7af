<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.modules.header" AutoEventWireup="false" %>
<h1>FlyTreeView for ASP.NET</h1>
