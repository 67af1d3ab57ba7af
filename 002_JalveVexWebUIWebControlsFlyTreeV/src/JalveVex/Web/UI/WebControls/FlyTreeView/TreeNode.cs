using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Reflection;
using System.Xml;

namespace JalveVex.Web.UI.WebControls.FlyTreeView
{
	/// <summary>
	/// One node of a tree. Text is HTML and is rendered as given.
	/// </summary>
	public class TreeNode
	{
		private TreeNodeCollection nodes;

		public string Text { get; set; }
		public string ToolTip { get; set; }
		public string Key { get; set; }
		/// <summary>
		/// URL of the XML node set that gives this node's children when it is first expanded.
		/// </summary>
		public string NodeSrc { get; set; }
		public NBool IsCheckBox { get; set; }
		public NBool CanBeSelected { get; set; }
		public NBool PostBackOnCheck { get; set; }

		internal bool Checked { get; set; }
		internal bool Expanded { get; set; }
		internal bool Selected { get; set; }
		internal TreeNode Parent { get; set; }

		public TreeNodeCollection Nodes
		{
			get
			{
				if( nodes == null )
					nodes = new TreeNodeCollection(this);
				return nodes;
			}
		}

		/// <summary>
		/// The keys from the root node down to this one.
		/// </summary>
		public string[] GetKeyList()
		{
			List<string> keys = new List<string>();
			for( TreeNode node = this; node != null; node = node.Parent )
				keys.Insert(0, node.Key);
			return keys.ToArray();
		}
	}

	public class TreeNodeCollection : Collection<TreeNode>
	{
		private readonly TreeNode owner;

		internal TreeNodeCollection(TreeNode owner)
		{
			this.owner = owner;
		}

		protected override void InsertItem(int index, TreeNode item)
		{
			item.Parent = owner;
			base.InsertItem(index, item);
		}

		/// <summary>
		/// These nodes and all their descendants, parents first.
		/// </summary>
		internal IEnumerable<TreeNode> All()
		{
			foreach( TreeNode node in this )
			{
				yield return node;
				foreach( TreeNode child in node.Nodes.All() )
					yield return child;
			}
		}
	}

	/// <summary>
	/// Reads and writes the XML node set: one TreeNode element per node, its properties as
	/// attributes and its children nested, inside a TreeNodes element.
	/// </summary>
	internal class NodeXml
	{
		static readonly string[] properties = { "Text", "ToolTip", "Key", "NodeSrc", "IsCheckBox", "CanBeSelected", "PostBackOnCheck", "Checked", "Expanded", "Selected" };

		/// <summary>
		/// Sets the node's property of that name from its text; a name that is no property is
		/// passed over.
		/// </summary>
		public static void SetProperty(TreeNode node, string name, string value)
		{
			if( Array.IndexOf(properties, name) < 0 )
				return;
			PropertyInfo property = typeof(TreeNode).GetProperty(name, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
			if( property.PropertyType == typeof(string) )
				property.SetValue(node, value, null);
			else if( property.PropertyType == typeof(NBool) )
				property.SetValue(node, Enum.Parse(typeof(NBool), value, true), null);
			else
				property.SetValue(node, bool.Parse(value), null);
		}

		public static void Read(TreeNodeCollection nodes, string xml)
		{
			XmlDocument doc = new XmlDocument();
			doc.LoadXml(xml);
			Read(nodes, doc.DocumentElement);
		}

		static void Read(TreeNodeCollection nodes, XmlElement parent)
		{
			foreach( XmlNode child in parent.ChildNodes )
			{
				XmlElement element = child as XmlElement;
				if( element == null )
					continue;
				TreeNode node = new TreeNode();
				foreach( XmlAttribute attribute in element.Attributes )
					SetProperty(node, attribute.Name, attribute.Value);
				nodes.Add(node);
				Read(node.Nodes, element);
			}
		}

		public static string Write(TreeNodeCollection nodes)
		{
			StringWriter text = new StringWriter();
			XmlWriterSettings settings = new XmlWriterSettings();
			settings.OmitXmlDeclaration = true;
			using( XmlWriter writer = XmlWriter.Create(text, settings) )
			{
				writer.WriteStartElement("TreeNodes");
				Write(writer, nodes);
				writer.WriteEndElement();
			}
			return text.ToString();
		}

		static void Write(XmlWriter writer, TreeNodeCollection nodes)
		{
			foreach( TreeNode node in nodes )
			{
				writer.WriteStartElement("TreeNode");
				foreach( string name in properties )
				{
					object value = typeof(TreeNode).GetProperty(name, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic).GetValue(node, null);
					if( value != null && !value.Equals(NBool.NotSet) && !value.Equals(false) )
						writer.WriteAttributeString(name, value.ToString());
				}
				Write(writer, node.Nodes);
				writer.WriteEndElement();
			}
		}
	}
}
