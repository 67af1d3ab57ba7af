using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos
{
	/// <summary>
	///		Summary description for draganddrop.
	/// </summary>
	public class program_draganddrop : System.Web.UI.UserControl
	{
		protected FlyTreeView FTV;
		protected System.Web.UI.WebControls.Button bPostBack;

		/// <summary>
		/// Set at load. The demo host page reads DemoTitle in OnPreRender, which comes after Load,
		/// so the title still shows.
		/// </summary>
		private void Page_Load(object sender, System.EventArgs e)
		{
			Attributes.Add("DemoTitle","Drag-and-Drop");
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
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
	}
}
