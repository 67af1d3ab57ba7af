<%@ Control Inherits="JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos.program_data_binding" AutoEventWireup="false" %>
<%@ Register TagPrefix="ftv" Namespace="JalveVex.Web.UI.WebControls.FlyTreeView" Assembly="FlyTreeView" %>
<p>The nodes come from a DataSet table:</p>
<ftv:FlyTreeView id="FTV_Bind" runat="server" />
<pre><%= JalveVex.Web.UI.WebControls.FlyTreeView.Samples.Utils.CodeEncode("if( !IsPostBack )\n{\n\ttable.Rows.Add(new object[5] { \"child node\", \"node1\", \"Child Node Text\", NBool.True, NBool.False });\n\tFTV_Bind.DataSource = ds;\n\tFTV_Bind.DataMember = table.TableName;\n\t[rr]// ID => ParentID links a row to its parent[/rr]\n\tFTV_Bind.DataFields.Key = \"ID\";\n\tFTV_Bind.DataFields.ParentKey = \"ParentID\";\n\t[bb]FTV_Bind.DataBind();[/bb]\n}") %></pre>
<asp:Button id="bPostBack" runat="server" Text="Postback" />
