<%@ Application Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.Global" %>
