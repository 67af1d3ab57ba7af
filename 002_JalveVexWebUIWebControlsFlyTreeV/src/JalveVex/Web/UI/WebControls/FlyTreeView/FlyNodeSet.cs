using System;
using System.Web.UI;

namespace JalveVex.Web.UI.WebControls.FlyTreeView
{
	/// <summary>
	/// Renders its nodes as an XML node set, the format a NodeSrc URL gives.
	/// </summary>
	public class FlyNodeSet : Control
	{
		private readonly TreeNodeCollection nodes = new TreeNodeCollection(null);

		public TreeNodeCollection Nodes
		{
			get { return nodes; }
		}

		protected override void Render(HtmlTextWriter writer)
		{
			writer.Write(NodeXml.Write(nodes));
		}
	}
}
