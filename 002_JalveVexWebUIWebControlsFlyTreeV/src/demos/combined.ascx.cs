using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos
{
	/// <summary>
	///		Summary description for combined.
	/// </summary>
	public class style_combined : System.Web.UI.UserControl
	{
		protected FlyTreeView FTV;
		protected System.Web.UI.WebControls.CheckBox chbShowLines;
		protected System.Web.UI.WebControls.CheckBox chbUseFadeEffect;
		protected System.Web.UI.WebControls.Button Button1;
		protected System.Web.UI.WebControls.Button bPostBack;

		/// <summary>
		/// Left empty; it is still wired to Load in InitializeComponent.
		/// </summary>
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
			// The demo host page reads DemoTitle in OnPreRender to fill its title label and the
			// head title for this style demo.
			Attributes.Add("DemoTitle","Combining Styles");
		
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
