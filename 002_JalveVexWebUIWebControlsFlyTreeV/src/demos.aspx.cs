/*
 * Hosts one demo user control, chosen by the "demo" query value and checked against a fixed list.
 * OnInit sets the page ID, then loads the control into demoHolder and keeps it in demoControl.
 * OnPreRender later reads that field to highlight the matching menu entry and to copy the
 * control's DemoTitle attribute into the label and the head module. Demo controls add DemoTitle
 * during their own init, load or postback handlers, so it is present by the page's prerender.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples
{
	/// <summary>
	///		Summary description for program_draganddrop.
	/// </summary>
	public class demos_program_draganddrop : System.Web.UI.Page
	{
		/// <summary>
		/// Menu entries, each with an ID of "demos_" plus a demo or style name, so OnPreRender can
		/// find one by building that string.
		/// </summary>
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_style_classic;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_style_winxp;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_style_night;
		protected System.Web.UI.WebControls.Label lbDemoTitle;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_behavior_handling_events;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_behavior_postback_options;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_behavior_client_behaviors;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_program_data_binding;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_program_flynodeset;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_style_combined;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_style_msdn;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_program_xml;
		protected System.Web.UI.WebControls.PlaceHolder demoHolder;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_style_office2003;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_style_default;

		/// <summary>
		/// Set in InitializeDemoHolder on every request and read in OnPreRender.
		/// </summary>
		System.Web.UI.UserControl demoControl;

		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_program_client_events;

		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_program_server_events;

		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_program_advanced_dom;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_program_context_menu;
		/// <summary>
		/// The style demo points node context menus at ContextMenu1 by ID, and the context menu
		/// demo finds it through the page to handle its clicks.
		/// </summary>
		protected JalveVex.Web.UI.WebControls.FlyTreeView.FlyContextMenu ContextMenu1;
		protected JalveVex.Web.UI.WebControls.FlyTreeView.FlyContextMenu ContextMenu2;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_program_client_sample1;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_program_checkbox;
		protected System.Web.UI.HtmlControls.HtmlGenericControl demos_behavior_keyboard;

		private void Page_Load(object sender, System.EventArgs e)
		{
		}
	
		protected override void OnPreRender(EventArgs e)
		{
			
			System.Web.UI.HtmlControls.HtmlControl menuItemToSelect =null;
			// Style demos share one control, so the entry comes from its DemoName: the default
			// "Office2003" gives "demos_style_office2003".
			if( demoControl is demos.style_common )
			{
				demos.style_common styleCommon = demoControl as demos.style_common;
				menuItemToSelect = (HtmlControl)FindControl("demos_style_" + styleCommon.DemoName.ToLower());
			}
			else
				menuItemToSelect = FindControl("demos_" + Request.QueryString["demo"] ) as HtmlControl;

			// No entry is highlighted when no HtmlControl has that ID; under Mono the page
			// itself answers to its own ID, demos_program_draganddrop.
			if( menuItemToSelect != null )
				menuItemToSelect.Style["BACKGROUND-COLOR"] = "#cccccc";

			// Title is null when the demo never added a DemoTitle attribute; then the label and
			// head keep their values.
			string title = demoControl.Attributes["DemoTitle"];
			if( title != null )
			{
				lbDemoTitle.Text=" : " + title;
				modules.head head = (modules.head)this.FindControl("Head");
				head.Title = title;
			}

			base.OnPreRender (e);
		}

		private void InitializeDemoHolder()
		{
			// A missing "demo" value falls back to the style demo.
			string userControlName = Request.QueryString["demo"];
			if( userControlName == null )
				userControlName = "style_common";

			// Security check
			string[] available = new string[]{"style_common", 
											  "style_combined",
											  "program_server_events",
											  "behavior_postback_options",
											  "behavior_client_behaviors",
											  "program_data_binding",
											  "program_flynodeset",
											  "program_xml",
											  "program_client_events",
											  "program_advanced_dom",
											  "program_context_menu",
											  "program_client_sample1",
											  "program_draganddrop",
											  "program_checkbox",
											  "behavior_keyboard"};

			// The match is exact and case sensitive: "program_xml" passes, "Program_XML" does not.
			bool isAllow = false;
			foreach( string allow in available)
			{
				if( allow == userControlName )
				{
					isAllow = true;
					break;
				}
			}

			// Any other name stops the request before a control path is built from it.
			if( !isAllow )
				throw new System.Security.SecurityException("Access denied.");

			// The path is built from the accepted name, e.g. "program_xml" loads
			// "demos/program_xml.ascx".
			demoControl = Page.LoadControl("demos/" + userControlName + ".ascx") as System.Web.UI.UserControl;
			demoHolder.Controls.Add(demoControl);
		}

		#region Web Form Designer generated code
		/// <summary>
		/// InitializeComponent runs first so the page ID is set before anything searches by it. The
		/// demo is then loaded during init on every request, postbacks included, so it can take
		/// part in view state and postback events.
		/// </summary>
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			InitializeDemoHolder();
			base.OnInit(e);
		}
		
		/// <summary>
		///		Required method for Designer support - do not modify
		///		the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			ID="demos_program_draganddrop"; // This is for menu function to find proper item and select it. 
		}
		#endregion
		
	}
}
