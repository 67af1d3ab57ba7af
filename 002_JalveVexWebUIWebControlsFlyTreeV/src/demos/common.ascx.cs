/*
 * Shows the tree in one of several predefined styles, chosen by DemoName, which is kept in view
 * state so it survives postbacks. The first request takes the name from the "Default" query value.
 * Each load reapplies the style and syncs the line and fade checkboxes. A dropdown change applies
 * the new style and swaps the node source between an XML file and the file-system page. The host
 * page reads DemoName to pick its menu entry and reads the DemoTitle attribute set here for its
 * title.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Resources;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos
{
	/// <summary>
	///		Summary description for common.
	/// </summary>
	public class style_common : System.Web.UI.UserControl
	{
		protected FlyTreeView FTV;
		protected System.Web.UI.WebControls.Button Button1;
		protected System.Web.UI.WebControls.Button Button2;
		protected System.Web.UI.WebControls.CheckBox chbShowLines;
		protected System.Web.UI.WebControls.CheckBox chbUseFadeEffect;
		protected System.Web.UI.WebControls.Button bPostback;
		protected System.Web.UI.WebControls.DropDownList ddlStyle;

		private void Page_Load(object sender, System.EventArgs e)
		{
			FTV.UseFadeEffect = chbUseFadeEffect.Checked;
			if(!IsPostBack)
			{
				// With no "Default" query value this stores null, and the getter then returns
				// "Office2003".
				DemoName = Request.QueryString["Default"];
				
				if( DemoName == "Office2003" )
					FTV.NodeSrc = "NodeSrc/Office2003Nodes.xml";

				ddlStyle.SelectedIndex = ddlStyle.Items.IndexOf(ddlStyle.Items.FindByValue(DemoName));
			}

			// Runs on postbacks too, before the checkbox below overrides ShowLines, so a posted
			// checkbox state wins over the format's.
			ApplyStyleByName(DemoName);

			if(IsPostBack)
				FTV.ShowLines = chbShowLines.Checked;
			else
				chbShowLines.Checked = FTV.ShowLines;
		}

		public string DemoName
		{
			set
			{
				this.ViewState["DemoName"] = value;
			}

			get
			{
				object val = this.ViewState["DemoName"];
				if( val == null )
					return "Office2003";

				return (string)val;
			}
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
			this.ddlStyle.SelectedIndexChanged += new System.EventHandler(this.ddlStyle_SelectedIndexChanged);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		/// <summary>
		/// Each known name sets a title and applies its format; any other name throws.
		/// </summary>
		private void ApplyStyleByName(string name)
		{
			switch( name )
			{
				case "Office2003":
					Attributes.Add("DemoTitle", "Office 2003 Style");
					PredefinedFormat.Office2003Format.ApplyFormat(FTV);
					break;
				case "Classic":
					Attributes.Add("DemoTitle", "Classic Style");
					PredefinedFormat.ClassicFormat.ApplyFormat(FTV);
					break;
				case "WinXP":
					Attributes.Add("DemoTitle", "Windows XP Style");
					PredefinedFormat.WinXPFormat.ApplyFormat(FTV);
					break;
				case "Default":
					Attributes.Add("DemoTitle", "Default Style");
					PredefinedFormat.DefaultFormat.ApplyFormat(FTV);
					break;
				case "Iconless":
					Attributes.Add("DemoTitle", "Iconless Style");
					PredefinedFormat.IconlessFormat.ApplyFormat(FTV);
					break;
				case "Night":
					Attributes.Add("DemoTitle", "Night Style");
					PredefinedFormat.NightFormat.ApplyFormat(FTV);
					break;
				case "MSDN":
					Attributes.Add("DemoTitle", "MSDN Style");
					PredefinedFormat.MSDNFormat.ApplyFormat(FTV);
					break;
				default:
					throw new Exception("Unknows predefined format.");
			}

			FTV.DefaultNodeType.ContextMenuID = "ContextMenu1";
		}

		/// <summary>
		/// Runs after Page_Load, which has already applied the old style. The node source changes
		/// only when entering or leaving Office2003. Going from Office2003 to Classic, DemoName is
		/// still "Office2003" here, so the nodes are cleared and FileSystem.aspx is used before
		/// DemoName becomes "Classic".
		/// </summary>
		private void ddlStyle_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			ApplyStyleByName(ddlStyle.SelectedValue);
			chbShowLines.Checked = FTV.ShowLines;
			if( ddlStyle.SelectedValue == "Office2003")
			{
				FTV.Nodes.Clear();
				FTV.NodeSrc = "NodeSrc/Office2003Nodes.xml";
			}else if( DemoName == "Office2003")
			{
				FTV.Nodes.Clear();
				FTV.NodeSrc = "NodeSrc/FileSystem.aspx";
			}
			DemoName = ddlStyle.SelectedValue;
		}
	}
}
