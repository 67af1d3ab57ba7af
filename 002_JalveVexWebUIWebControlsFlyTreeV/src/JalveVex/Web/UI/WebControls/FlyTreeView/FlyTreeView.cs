using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Data;
using System.IO;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView
{
	public delegate void SelectedNodeChangedEventHandler(object sender, SelectedNodeChangedEventArgs e);
	public delegate void NodeEventHandler(object sender, NodeEventArgs e);

	public class SelectedNodeChangedEventArgs : EventArgs
	{
		internal SelectedNodeChangedEventArgs(string[] oldNodeKeyList, string[] newNodeKeyList)
		{
			OldNodeKeyList = oldNodeKeyList;
			NewNodeKeyList = newNodeKeyList;
		}

		public string[] OldNodeKeyList { get; private set; }
		public string[] NewNodeKeyList { get; private set; }
	}

	public enum NodeEventType
	{
		Expanded,
		Collapsed,
		Checked,
		Unchecked
	}

	public class NodeEventArgs : EventArgs
	{
		internal NodeEventArgs(NodeEventType eventType, TreeNode node)
		{
			EventType = eventType;
			Node = node;
		}

		public NodeEventType EventType { get; private set; }
		public TreeNode Node { get; private set; }
	}

	/// <summary>
	/// What every node of the tree takes unless it sets its own.
	/// </summary>
	public class TreeNodeType
	{
		/// <summary>
		/// ID of the page's FlyContextMenu that opens on a right click on a node.
		/// </summary>
		public string ContextMenuID { get; set; }
	}

	/// <summary>
	/// The columns that DataBind reads a node's key and its parent's key from.
	/// </summary>
	public class DataFields
	{
		public string Key { get; set; }
		public string ParentKey { get; set; }
	}

	/// <summary>
	/// The tree. Nodes and their state persist in view state; the browser posts the state of
	/// every shown node in a hidden field named by UniqueID, as "path:flags" entries joined by
	/// "|", where the path is the node's indexes joined by "." and the flags are e (expanded),
	/// c (checked) and s (selected).
	/// </summary>
	public class FlyTreeView : WebControl, IPostBackDataHandler
	{
		private readonly TreeNodeCollection nodes = new TreeNodeCollection(null);
		private readonly TreeNodeType defaultNodeType = new TreeNodeType();
		private readonly DataFields dataFields = new DataFields();
		private string postedState;

		/// <summary>
		/// Folder under iconsets/ that the node icons come from; null shows none.
		/// </summary>
		internal string IconSet = "default";

		public FlyTreeView() : base(HtmlTextWriterTag.Div)
		{
		}

		public event SelectedNodeChangedEventHandler SelectedNodeChanged;
		public event NodeEventHandler NodeEvent;

		public TreeNodeCollection Nodes
		{
			get { return nodes; }
		}

		/// <summary>
		/// URL of the XML node set that gives the root nodes when the tree has none.
		/// </summary>
		public string NodeSrc { get; set; }
		public bool ShowLines { get; set; }
		public bool UseFadeEffect { get; set; }

		/// <summary>
		/// When true, the nodes come afresh from NodeSrc on every request instead of from view
		/// state, and the posted state is applied to them.
		/// </summary>
		public bool ForceInit { get; set; }

		public TreeNodeType DefaultNodeType
		{
			get { return defaultNodeType; }
		}

		public object DataSource { get; set; }
		public string DataMember { get; set; }

		public DataFields DataFields
		{
			get { return dataFields; }
		}

		/// <summary>
		/// Folder of the client script and its art, relative to the page.
		/// </summary>
		public string ClientRuntimePath
		{
			get { return "FlyTreeView_Client_" + Global.ASSEMBLY_VERSION_STR + "/"; }
		}

		public TreeNode SelectedNode
		{
			get
			{
				foreach( TreeNode node in nodes.All() )
					if( node.Selected )
						return node;
				return null;
			}
			set
			{
				foreach( TreeNode node in nodes.All() )
					node.Selected = node == value;
			}
		}

		public string[] SelectedNodeKeyList
		{
			get { return KeyList(SelectedNode); }
		}

		static string[] KeyList(TreeNode node)
		{
			return node == null ? new string[0] : node.GetKeyList();
		}

		/// <summary>
		/// The node at that key path from the root, or null.
		/// </summary>
		public TreeNode FindNode(string[] keyList)
		{
			TreeNode found = null;
			TreeNodeCollection level = nodes;
			foreach( string key in keyList )
			{
				found = null;
				foreach( TreeNode node in level )
					if( node.Key == key )
					{
						found = node;
						break;
					}
				if( found == null )
					return null;
				level = found.Nodes;
			}
			return found;
		}

		/// <summary>
		/// One node per row of the DataSet's table named by DataMember, under the row whose key
		/// its parent key names (none: a root node). Other columns set the node property of their
		/// name.
		/// </summary>
		public override void DataBind()
		{
			base.DataBind();
			DataTable table = ((DataSet)DataSource).Tables[DataMember];
			List<TreeNode> rowNodes = new List<TreeNode>();
			Dictionary<string, TreeNode> byKey = new Dictionary<string, TreeNode>();
			foreach( DataRow row in table.Rows )
			{
				TreeNode node = new TreeNode();
				node.Key = row[DataFields.Key].ToString();
				foreach( DataColumn column in table.Columns )
					if( column.ColumnName != DataFields.Key && column.ColumnName != DataFields.ParentKey && row[column] != DBNull.Value )
						NodeXml.SetProperty(node, column.ColumnName, row[column].ToString());
				rowNodes.Add(node);
				byKey[node.Key] = node;
			}
			nodes.Clear();
			for( int i = 0; i < rowNodes.Count; i++ )
			{
				object parentKey = table.Rows[i][DataFields.ParentKey];
				(parentKey == DBNull.Value ? nodes : byKey[parentKey.ToString()].Nodes).Add(rowNodes[i]);
			}
		}

		/// <summary>
		/// An URL ending in .xml is read from that file; any other is a page run in-process,
		/// whose output is the node set. Relative URLs are relative to the page.
		/// </summary>
		void LoadNodeSrc(TreeNodeCollection target, string src)
		{
			if( src == null )
				return;
			string xml;
			if( src.Split('?')[0].EndsWith(".xml", StringComparison.OrdinalIgnoreCase) )
				xml = File.ReadAllText(Context.Server.MapPath(src));
			else
			{
				StringWriter output = new StringWriter();
				string contentType = Context.Response.ContentType;
				Context.Server.Execute(src, output, false);
				Context.Response.ContentType = contentType;
				xml = output.ToString();
			}
			NodeXml.Read(target, xml);
		}

		TreeNode NodeAt(string path)
		{
			TreeNode node = null;
			TreeNodeCollection level = nodes;
			foreach( string index in path.Split('.') )
			{
				int i;
				if( !int.TryParse(index, out i) || i < 0 || i >= level.Count )
					return null;
				node = level[i];
				level = node.Nodes;
			}
			return node;
		}

		bool IPostBackDataHandler.LoadPostData(string postDataKey, NameValueCollection postCollection)
		{
			postedState = postCollection[postDataKey];
			return true;
		}

		/// <summary>
		/// Applies the posted state node by node, parents first, raising NodeEvent for each
		/// change and then SelectedNodeChanged.
		/// </summary>
		void IPostBackDataHandler.RaisePostDataChangedEvent()
		{
			if( ForceInit )
			{
				nodes.Clear();
				LoadNodeSrc(nodes, NodeSrc);
			}
			TreeNode oldSelected = SelectedNode, newSelected = null;
			foreach( string entry in postedState.Split('|') )
			{
				string[] parts = entry.Split(':');
				TreeNode node = NodeAt(parts[0]);
				if( node == null || parts.Length != 2 )
					continue;
				bool expanded = parts[1].Contains("e"), isChecked = parts[1].Contains("c");
				if( node.Expanded != expanded )
				{
					node.Expanded = expanded;
					if( expanded && node.Nodes.Count == 0 )
						LoadNodeSrc(node.Nodes, node.NodeSrc);
					OnNodeEvent(new NodeEventArgs(expanded ? NodeEventType.Expanded : NodeEventType.Collapsed, node));
				}
				if( node.Checked != isChecked )
				{
					node.Checked = isChecked;
					OnNodeEvent(new NodeEventArgs(isChecked ? NodeEventType.Checked : NodeEventType.Unchecked, node));
				}
				if( parts[1].Contains("s") )
					newSelected = node;
			}
			if( newSelected != oldSelected )
			{
				SelectedNode = newSelected;
				if( SelectedNodeChanged != null )
					SelectedNodeChanged(this, new SelectedNodeChangedEventArgs(KeyList(oldSelected), KeyList(newSelected)));
			}
		}

		void OnNodeEvent(NodeEventArgs e)
		{
			if( NodeEvent != null )
				NodeEvent(this, e);
		}

		protected override void LoadViewState(object savedState)
		{
			base.LoadViewState(savedState);
			string saved = (string)ViewState["Nodes"];
			if( saved != null )
			{
				nodes.Clear();
				NodeXml.Read(nodes, saved);
			}
		}

		protected override object SaveViewState()
		{
			ViewState["Nodes"] = NodeXml.Write(nodes);
			return base.SaveViewState();
		}

		protected override void OnPreRender(EventArgs e)
		{
			base.OnPreRender(e);
			if( nodes.Count == 0 )
				LoadNodeSrc(nodes, NodeSrc);
			Page.ClientScript.RegisterClientScriptInclude(typeof(FlyTreeView), "FlyTreeView", ClientRuntimePath + "flytreeview.js");
		}

		protected override void AddAttributesToRender(HtmlTextWriter writer)
		{
			base.AddAttributesToRender(writer);
			writer.AddAttribute(HtmlTextWriterAttribute.Class, "ftv" + (ShowLines ? " ftvLines" : "") + (UseFadeEffect ? " ftvFade" : ""));
			Control menu = DefaultNodeType.ContextMenuID == null ? null : Page.FindControl(DefaultNodeType.ContextMenuID);
			if( menu != null )
				writer.AddAttribute("data-menu", menu.ClientID);
		}

		protected override void RenderContents(HtmlTextWriter writer)
		{
			List<string> state = new List<string>();
			RenderNodes(writer, nodes, "", state);
			writer.AddAttribute(HtmlTextWriterAttribute.Type, "hidden");
			writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID);
			writer.AddAttribute(HtmlTextWriterAttribute.Value, string.Join("|", state.ToArray()));
			writer.RenderBeginTag(HtmlTextWriterTag.Input);
			writer.RenderEndTag();
		}

		void RenderNodes(HtmlTextWriter writer, TreeNodeCollection level, string prefix, List<string> state)
		{
			for( int i = 0; i < level.Count; i++ )
			{
				TreeNode node = level[i];
				string path = prefix + i;
				state.Add(path + ":" + (node.Expanded ? "e" : "") + (node.Checked ? "c" : "") + (node.Selected ? "s" : ""));
				writer.AddAttribute(HtmlTextWriterAttribute.Class, node.Expanded ? "ftvN ftvOpen" : "ftvN");
				writer.AddAttribute("data-p", path);
				if( node.Key != null )
					writer.AddAttribute("data-k", node.Key);
				if( node.NodeSrc != null && node.Nodes.Count == 0 )
					writer.AddAttribute("data-src", "1");
				if( node.CanBeSelected == NBool.False )
					writer.AddAttribute("data-ns", "1");
				if( node.PostBackOnCheck == NBool.True )
					writer.AddAttribute("data-pb", "1");
				writer.RenderBeginTag(HtmlTextWriterTag.Div);

				writer.AddAttribute(HtmlTextWriterAttribute.Class, "ftvT");
				writer.RenderBeginTag(HtmlTextWriterTag.Span);
				writer.Write(node.Nodes.Count == 0 && node.NodeSrc == null ? "&nbsp;" : node.Expanded ? "-" : "+");
				writer.RenderEndTag();
				if( node.IsCheckBox == NBool.True )
				{
					writer.AddAttribute(HtmlTextWriterAttribute.Type, "checkbox");
					if( node.Checked )
						writer.AddAttribute(HtmlTextWriterAttribute.Checked, "checked");
					writer.RenderBeginTag(HtmlTextWriterTag.Input);
					writer.RenderEndTag();
				}
				if( IconSet != null )
				{
					writer.AddAttribute(HtmlTextWriterAttribute.Src, ClientRuntimePath + "iconsets/" + IconSet + "/dot.gif");
					writer.AddAttribute(HtmlTextWriterAttribute.Alt, "");
					writer.RenderBeginTag(HtmlTextWriterTag.Img);
					writer.RenderEndTag();
				}
				writer.AddAttribute(HtmlTextWriterAttribute.Class, node.Selected ? "ftvX ftvSel" : "ftvX");
				if( node.ToolTip != null )
					writer.AddAttribute(HtmlTextWriterAttribute.Title, node.ToolTip, false);
				writer.RenderBeginTag(HtmlTextWriterTag.Span);
				writer.Write(node.Text);
				writer.RenderEndTag();

				if( node.Nodes.Count > 0 )
				{
					writer.AddAttribute(HtmlTextWriterAttribute.Class, "ftvC");
					writer.RenderBeginTag(HtmlTextWriterTag.Div);
					RenderNodes(writer, node.Nodes, path + ".", state);
					writer.RenderEndTag();
				}
				writer.RenderEndTag();
			}
		}
	}
}
