using System;
using System.IO;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples.NodeSources
{
	/// <summary>
	/// Summary description for FileSystem.
	/// </summary>
	public class FileSystem : System.Web.UI.Page
	{
		protected JalveVex.Web.UI.WebControls.FlyTreeView.FlyNodeSet FNS_FileSystem;

		/// <summary>
		/// Root of the drive that holds the system folder; a system folder on C: gives "C:\", and
		/// no system folder (Mono's is "") gives "/".
		/// Subclasses may override it.
		/// </summary>
		virtual protected string GetInitialDir()
		{
			DirectoryInfo myDirInfo = new DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.System) + Path.DirectorySeparatorChar);
			return myDirInfo.Root.FullName;
		}

		private void Page_Load(object sender, System.EventArgs e)
		{
			string folder = Request["folder"];
			string parentFolder = GetInitialDir();

			// Falls back to the root when folder is missing, does not exist, or does not start
			// with the root path. The prefix comparison ignores case.
			if( folder == null || !Directory.Exists(folder) || !folder.ToLower().StartsWith(parentFolder.ToLower()))
				folder = parentFolder;

			try
			{
				string[] directoryes = System.IO.Directory.GetDirectories(folder);
				// All paths share the parent prefix, so sorting orders them by folder name.
				Array.Sort(directoryes);
				foreach(string directory in directoryes)
				{
					DirectoryInfo directoryInfo = new DirectoryInfo(directory);
					TreeNode node = new TreeNode();
					// Text and tooltip are HTML-encoded, while the key keeps the raw name.
					node.Text = Server.HtmlEncode(directoryInfo.Name);
					node.ToolTip = Server.HtmlEncode(directoryInfo.Name);
					node.Key = directoryInfo.Name;

					try
					{
						// Only checks whether subfolders exist. Children load on demand from this
						// same page, with the full path URL-encoded into "folder".
						string[] subDirs = Directory.GetDirectories(directory);
						if( subDirs.Length  > 0)
							node.NodeSrc = "NodeSrc/FileSystem.aspx?" + "folder=" + Server.UrlEncode(directoryInfo.FullName);
					}
					catch(System.Exception ex1)
					{
						// A folder whose subfolders cannot be listed still appears, with the error
						// as its child.
						AddExceptionNode(node.Nodes, ex1);
					}
					FNS_FileSystem.Nodes.Add(node);
				}
			}
			catch(System.Exception ex)
			{
				// The error node is added after any nodes already added.
				AddExceptionNode(FNS_FileSystem.Nodes, ex);
			}
		}

		/// <summary>
		/// Error nodes are red and bold, cannot be selected and have no check box. The message is
		/// HTML-encoded before it is wrapped in markup.
		/// </summary>
		private void AddExceptionNode(TreeNodeCollection tnc, Exception ex)
		{			
			TreeNode node = new TreeNode();
			node.IsCheckBox = NBool.False;
			node.Text ="<font color=red><b>"+ Server.HtmlEncode(ex.Message) + "</b></font>";
			node.CanBeSelected = NBool.False;
			tnc.Add(node);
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
