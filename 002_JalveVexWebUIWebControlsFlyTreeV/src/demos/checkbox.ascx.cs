using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos
{
	/// <summary>
	///		Summary description for checkbox.
	/// </summary>
	public class program_checkbox : System.Web.UI.UserControl
	{
		protected FlyTreeView FTV;
		protected System.Web.UI.WebControls.Button bPostBack;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// Set at load rather than in OnInit. The host reads the title in OnPreRender, so it is
			// still in time.
			Attributes.Add("DemoTitle","Check Boxes");
			// Set on every request, including postbacks.
			FTV.ForceInit = true;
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
