using System;
using System.Data;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView.Samples.demos
{
	/// <summary>
	///		Summary description for data_binding.
	/// </summary>
	public class program_data_binding : System.Web.UI.UserControl
	{
		
		protected FlyTreeView FTV_Bind;
		protected System.Web.UI.WebControls.Button bPostBack;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// Put user code to initialize the page here
			if( !IsPostBack)
			{
				// Create DataSet using 2 DataTable
				DataSet ds = new DataSet("My DataSet");
				// Table1 is added but left empty. Only Table2 is bound, and it is chosen through
				// DataMember.
				DataTable tableTrees = new DataTable("Table1");
				DataTable table = new DataTable("Table2");
				ds.Tables.Add(tableTrees);
				ds.Tables.Add(table);

				table.Columns.Add("ID");
				table.Columns.Add("ParentID");
				table.Columns.Add("Text");
				table.Columns.Add("IsCheckBox");
				table.Columns.Add("PostBackOnCheck");
		
				// Rows with a null ParentID become root nodes. "child node" names "node1" as its
				// parent, so it nests under that node.
				table.Rows.Add(new object[5] { "node1", null, "Node1 Text", NBool.False, NBool.False });
				table.Rows.Add(new object[5] { "node2", null, "Node21 Text", NBool.False, NBool.False });
				table.Rows.Add(new object[5] { "child node", "node1", "Child Node Text", NBool.True, NBool.False });
				table.Rows.Add(new object[5] { "Node with checkbox", null, "Node with checkbox", NBool.True, NBool.True});

				FTV_Bind.DataSource = ds;
				FTV_Bind.DataMember = table.TableName;
				// Key and ParentKey name the columns that link each row to its parent's ID.
				FTV_Bind.DataFields.Key = "ID";
				FTV_Bind.DataFields.ParentKey = "ParentID";
				FTV_Bind.DataBind();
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
			Attributes.Add("DemoTitle","Data Binding");
		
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
