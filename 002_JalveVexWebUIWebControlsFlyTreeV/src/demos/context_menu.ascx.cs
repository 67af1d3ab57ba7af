using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos
{
	/// <summary>
	///		Summary description for context_menu.
	/// </summary>
	public class program_context_menu : System.Web.UI.UserControl
	{
		protected FlyTreeView FTV;
		protected System.Web.UI.WebControls.Label lPostedBackContexMenu;
		protected System.Web.UI.WebControls.Button bPostBack;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// Put user code to initialize the page here
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
			Attributes.Add("DemoTitle","Context Menu");
			// The menu belongs to the hosting page, not to this control, so it is looked up
			// through Page. The host must contain a context menu with ID "ContextMenu1".
			FlyContextMenu contextMenu = (FlyContextMenu)this.Page.FindControl("ContextMenu1");
			contextMenu.MenuItemClick += new MenuItemClickEventHandler(contextMenu_MenuItemClick);

		}
		
		/// <summary>
		///		Required method for Designer support - do not modify
		///		the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		void contextMenu_MenuItemClick(object sender, MenuItemClickEventArgs e)
		{
			// Selects the node the menu was opened on, but only when its key path still resolves
			// to a node.
			TreeNode node = FTV.FindNode(e.NodeKeyList);
			if( node != null )
				FTV.SelectedNode = node;
			
			// The heading replaces earlier label text only when the event carries a node path. The
			// two lines below are always appended.
			if( e.NodeKeyList.Length > 0)
				lPostedBackContexMenu.Text="<b>MenuItemClick event occured:</b>";
			
			lPostedBackContexMenu.Text += "<br><b>MenuItemKey: </b> " + Server.HtmlEncode(e.MenuItemKey);
			// Keys are joined with "/" and HTML-encoded. For example, {"node1", "child node"}
			// shows as "node1/child node".
			lPostedBackContexMenu.Text += "<br><b>Node: </b> " + Server.HtmlEncode(string.Join("/", e.NodeKeyList));
		}
	}
}
