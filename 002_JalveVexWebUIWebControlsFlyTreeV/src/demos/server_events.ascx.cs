using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos
{
	/// <summary>
	///		Summary description for server_events.
	/// </summary>
	public class program_server_events : System.Web.UI.UserControl
	{
		protected System.Web.UI.WebControls.Label L_SelectedNode;
		protected System.Web.UI.WebControls.Label L_Changed;
		protected System.Web.UI.WebControls.Label L_Events;
		protected System.Web.UI.WebControls.Button bPostBack;
		protected FlyTreeView FTV;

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
			Attributes.Add("DemoTitle","Server Events");
			// PreRender runs after postback events, so the selected-node label reflects any change
			// those events made.
			this.PreRender += new EventHandler(ServerCode_PreRender);
		}
		
		/// <summary>
		///		Required method for Designer support - do not modify
		///		the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.FTV.SelectedNodeChanged += new JalveVex.Web.UI.WebControls.FlyTreeView.SelectedNodeChangedEventHandler(this.FTV_SelectedNodeChanged);
			this.FTV.NodeEvent+=new JalveVex.Web.UI.WebControls.FlyTreeView.NodeEventHandler(FTV_NodeEvent);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private void FTV_SelectedNodeChanged(object sender, SelectedNodeChangedEventArgs e)
		{
			// Both key lists pass through ConvertKeyListToHtmlString, so an empty list shows as
			// "[empty]".
			L_Changed.Text = string.Format("<b>SelectedNodeChanged:<br>Old key list:</b> {0}<br> <b>New key list:</b> {1}", ConvertKeyListToHtmlString(e.OldNodeKeyList), ConvertKeyListToHtmlString(e.NewNodeKeyList));
		}

		private void FTV_NodeEvent(object sender, NodeEventArgs e)
		{
			// The text is appended, so every node event raised in one postback is listed.
			L_Events.Text += string.Format("<br> {0} : {1}", e.EventType, ConvertKeyListToHtmlString(e.Node.GetKeyList()));
		}

		/// <summary>
		/// Joins the keys with a backslash and HTML-encodes them. For example, {"a", "b"} gives
		/// "a\b", and an empty array gives "[empty]".
		/// </summary>
		string ConvertKeyListToHtmlString(string[] keyList)
		{
			if( keyList.Length > 0)
				return Server.HtmlEncode( string.Join( "\\", keyList));
	
			return "[empty]";
		}

		/// <summary>
		/// Runs in PreRender, after the selection events, so the key shown is the final one.
		/// </summary>
		private void ServerCode_PreRender(object sender, EventArgs e)
		{
			L_SelectedNode.Text = "<b>Selected node key: </b>" + ConvertKeyListToHtmlString(FTV.SelectedNodeKeyList);
		}
	}
}
