/*
 * Adds hidden one-pixel image tags for tree icon sets and sample images to a preload element on
 * every page load, so the browser fetches and caches those images early. Each URL is the
 * FlyTreeView ClientRuntimePath joined with a relative image path. A static helper separately
 * turns plain code text into HTML, keeping bracket markers as bold or red spans and tabs as
 * spaces.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

using JalveVex.Web.UI.WebControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples
{
	public  class _TreeView : System.Web.UI.Page
	{
		/// <summary>
		/// Nothing in this class assigns this field, but AddPrecachedImage dereferences it, so it
		/// has to be set before OnLoad runs.
		/// </summary>
		protected System.Web.UI.HtmlControls.HtmlGenericControl dPreload;

		private void Page_Load(object sender, System.EventArgs e)
		{
		}

		protected override void OnLoad(EventArgs e)
		{
			// Calling the base first raises the Load event, so Page_Load finishes before any image
			// tags are appended.
			base.OnLoad(e);

			// Precache images for dropdown samples		
			AddPrecachedImage("images/office2003_calendar.gif");
			AddPrecachedImage("images/office2003_contacts.gif");
			AddPrecachedImage("images/office2003_drafts.gif");
			AddPrecachedImage("images/office2003_folder.gif");
			AddPrecachedImage("images/office2003_inbox.gif");
			AddPrecachedImage("images/office2003_journal.gif");
			AddPrecachedImage("images/office2003_junk.gif");
			AddPrecachedImage("images/office2003_notes.gif");
			AddPrecachedImage("images/office2003_outbox.gif");
			AddPrecachedImage("images/office2003_personal.gif");
			AddPrecachedImage("images/office2003_search.gif");
			AddPrecachedImage("images/office2003_sent.gif");
			AddPrecachedImage("images/office2003_tasks.gif");

			// Office 2003
			AddPrecachedImage("iconsets/office2003/dot.gif");
			AddPrecachedImage("iconsets/office2003/plus.gif");
			AddPrecachedImage("iconsets/office2003/minus.gif");
			AddPrecachedImage("iconsets/office2003/T.gif");
			AddPrecachedImage("iconsets/office2003/I.gif");
			AddPrecachedImage("iconsets/office2003/Z2.gif");
			AddPrecachedImage("iconsets/office2003/Z.gif");
			AddPrecachedImage("iconsets/office2003/L.gif");
			AddPrecachedImage("iconsets/office2003/P.gif");
			AddPrecachedImage("iconsets/office2003/_.gif");

			// Classic
			AddPrecachedImage("iconsets/classic/dot.gif");
			AddPrecachedImage("iconsets/classic/plus.gif");
			AddPrecachedImage("iconsets/classic/minus.gif");
			AddPrecachedImage("iconsets/classic/T.gif");
			AddPrecachedImage("iconsets/classic/I.gif");
			AddPrecachedImage("iconsets/classic/Z2.gif");
			AddPrecachedImage("iconsets/classic/Z.gif");
			AddPrecachedImage("iconsets/classic/L.gif");
			AddPrecachedImage("iconsets/classic/P.gif");
			AddPrecachedImage("iconsets/classic/_.gif");

			// Default
			AddPrecachedImage("iconsets/default/plus.gif");
			AddPrecachedImage("iconsets/default/minus.gif");
			AddPrecachedImage("iconsets/default/dot.gif");
			AddPrecachedImage("iconsets/default/T.gif");
			AddPrecachedImage("iconsets/default/Z2.gif");
			AddPrecachedImage("iconsets/default/Z.gif");
			AddPrecachedImage("iconsets/default/minus.gif");
			AddPrecachedImage("images/winxp/default.gif");

			// XP
			AddPrecachedImage("iconsets/winxp/minus.gif");
			AddPrecachedImage("iconsets/winxp/plus.gif");
			AddPrecachedImage("iconsets/winxp/dot.gif");
			AddPrecachedImage("iconsets/winxp/T.gif");
			AddPrecachedImage("iconsets/winxp/Z2.gif");

			// MSDN
			AddPrecachedImage("iconsets/msdn/minus.gif");
			AddPrecachedImage("iconsets/msdn/plus.gif");
			AddPrecachedImage("iconsets/msdn/dot.gif");
			AddPrecachedImage("iconsets/msdn/T.gif");

			// Night
			AddPrecachedImage("iconsets/night/minus.gif");
			AddPrecachedImage("iconsets/night/plus.gif");
			AddPrecachedImage("iconsets/night/dot.gif");
			AddPrecachedImage("iconsets/night/T.gif");
			AddPrecachedImage("iconsets/night/Z2.gif");

			// Checkbox
			AddPrecachedImage("iconsets/classic/chb0.gif");
			AddPrecachedImage("iconsets/classic/chb1.gif");

			AddPrecachedImage("iconsets/winxp/chb0.gif");
			AddPrecachedImage("iconsets/winxp/chb1.gif");

			AddPrecachedImage("iconsets/default/chb0.gif");
			AddPrecachedImage("iconsets/default/chb1.gif");

			// MSDN
			AddPrecachedImage("iconsets/msdn/Z2.gif");
		}

		/// <summary>
		/// Created with the page instance, so it exists before OnLoad. It is used only to read
		/// ClientRuntimePath and is not added to the page's controls here.
		/// </summary>
		private FlyTreeView ftv = new FlyTreeView();

		private void AddPrecachedImage(string imgSrc)
		{
			// Precache images for dropdown samples					
			string sUrl = ftv.ClientRuntimePath+imgSrc;

			// Each call appends one more tag, so calling it twice with the same path emits two
			// tags. The 1x1 size keeps the images almost invisible while still making the browser
			// download them.
			dPreload.InnerHtml += String.Format("<img src='{0}' width='1' height='1' border='0'>",sUrl);
		}
		

		#region Web Form Designer generated code
		/// <summary>
		/// InitializeComponent runs before base.OnInit, so Page_Load is hooked to Load before the
		/// page's load stage starts.
		/// </summary>
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion
	}

	public class Utils
	{
		public static string CodeEncode(string s)
		{
			// Encoding must come first. If the markers were replaced first, the tags they produce
			// would be escaped too. The markers hold no characters that encoding changes, so they
			// survive it. Example: "a<b [bb]x[/bb]" becomes "a&lt;b <b>x</b>".
			s = HttpUtility.HtmlEncode(s);
			// Each marker is replaced on its own, so an unmatched marker yields an unclosed or
			// stray tag.
			s = s.Replace("[bb]","<b>").Replace("[/bb]","</b>");
			s = s.Replace("[rr]","<font color=red>").Replace("[/rr]","</font>");

			// Each tab becomes four non-breaking spaces, because HTML would otherwise collapse the
			// tab and lose the indentation.
			s = s.Replace("\t","&nbsp;&nbsp;&nbsp;&nbsp;");

			return s;
		}
	}
}
