<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.modules.head" AutoEventWireup="false" %>
<head><title>FlyTreeView<%= Title.Length > 0 ? " : " + Title : "" %></title>
<style>body{font-family:Verdana,sans-serif;font-size:10pt}.vMenu td{padding:4px 8px}.vMenuItem_Selected{background:#336699;font-weight:bold}.vMenuItem_Selected a{color:#FFF}</style>
</head>
