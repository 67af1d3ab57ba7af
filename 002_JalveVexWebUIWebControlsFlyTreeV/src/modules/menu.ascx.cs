using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples.modules
{
	/// <summary>
	///		Summary description for menu.
	/// </summary>
	public class menu : System.Web.UI.UserControl
	{
		protected System.Web.UI.HtmlControls.HtmlTableCell Overview;
		protected System.Web.UI.HtmlControls.HtmlTableCell Demos;
		protected System.Web.UI.HtmlControls.HtmlTableCell FAQ;
		protected System.Web.UI.HtmlControls.HtmlTableCell Tutorial;
		protected System.Web.UI.HtmlControls.HtmlTableCell Download;
		protected System.Web.UI.HtmlControls.HtmlTableCell Order;
		protected System.Web.UI.HtmlControls.HtmlTableCell Support;

		/// <summary>
		/// Used as the selection when the hosting page does not set Selected.
		/// </summary>
		string _selected = "Overview";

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
		/// <summary>
		/// Must equal the ID of one of the cells above, for example "FAQ", because Page_Load finds
		/// the cell by that ID.
		/// </summary>
		public string Selected
		{
			set
			{
				_selected = value; 
			}
			get
			{
				return _selected;
			}
		}
		private void Page_Load(object sender, System.EventArgs e)
		{
			// An ID with no matching cell makes FindControl return null.
			HtmlTableCell tdSelected = (HtmlTableCell)FindControl(Selected);
			tdSelected.Attributes["class"] = "vMenuItem_Selected";
		}
	}
}
