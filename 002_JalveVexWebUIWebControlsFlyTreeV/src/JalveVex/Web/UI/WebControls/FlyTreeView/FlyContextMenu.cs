using System;
using System.Collections.Generic;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView
{
	public delegate void MenuItemClickEventHandler(object sender, MenuItemClickEventArgs e);

	public class MenuItemClickEventArgs : EventArgs
	{
		internal MenuItemClickEventArgs(string menuItemKey, string[] nodeKeyList)
		{
			MenuItemKey = menuItemKey;
			NodeKeyList = nodeKeyList;
		}

		public string MenuItemKey { get; private set; }
		public string[] NodeKeyList { get; private set; }
	}

	/// <summary>
	/// An item of a FlyContextMenu, declared in the page markup. Text is HTML.
	/// </summary>
	public class MenuItem
	{
		public string Key { get; set; }
		public string Text { get; set; }
	}

	/// <summary>
	/// A menu that opens at the mouse on a right click on a node of a tree whose
	/// DefaultNodeType.ContextMenuID names it. Choosing an item posts back to the menu with the
	/// item's key and then the node's keys, one a line, as the event argument.
	/// </summary>
	[ParseChildren(true, "Items")]
	public class FlyContextMenu : WebControl, IPostBackEventHandler
	{
		private readonly List<MenuItem> items = new List<MenuItem>();

		public FlyContextMenu() : base(HtmlTextWriterTag.Div)
		{
		}

		public event MenuItemClickEventHandler MenuItemClick;

		public List<MenuItem> Items
		{
			get { return items; }
		}

		protected override void OnPreRender(EventArgs e)
		{
			base.OnPreRender(e);
			// Makes the page render __doPostBack, which the client script calls.
			Page.ClientScript.GetPostBackEventReference(this, "");
		}

		protected override void AddAttributesToRender(HtmlTextWriter writer)
		{
			base.AddAttributesToRender(writer);
			writer.AddAttribute(HtmlTextWriterAttribute.Class, "ftvMenu");
			writer.AddAttribute("data-u", UniqueID);
		}

		protected override void RenderContents(HtmlTextWriter writer)
		{
			foreach( MenuItem item in items )
			{
				writer.AddAttribute("data-k", item.Key);
				writer.RenderBeginTag(HtmlTextWriterTag.Div);
				writer.Write(item.Text);
				writer.RenderEndTag();
			}
		}

		void IPostBackEventHandler.RaisePostBackEvent(string eventArgument)
		{
			// A browser posts the line breaks as CR LF.
			string[] parts = eventArgument.Replace("\r", "").Split('\n');
			string[] nodeKeyList = new string[parts.Length - 1];
			Array.Copy(parts, 1, nodeKeyList, 0, nodeKeyList.Length);
			if( MenuItemClick != null )
				MenuItemClick(this, new MenuItemClickEventArgs(parts[0], nodeKeyList));
		}
	}
}
