using System;
using System.ComponentModel;
using System.Data;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Data.OleDb;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.MenuExamplesCS.Programming.HierarchicalBinding
{
	public class DefaultCS : XhtmlPage
	{
		protected Label Label1;
		protected RadMenu RadMenu1;
			
		private void Page_Load(object sender, EventArgs e)
		{
			if (!Page.IsPostBack)
			{
				OleDbDataAdapter myCommand = new OleDbDataAdapter("SELECT * FROM Links", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Server.MapPath ("~/Menu/Data/data.mdb"));
				DataSet myDataSet = new DataSet();
				myCommand.Fill(myDataSet);
				RadMenu1.DataTextField="Text";
				RadMenu1.DataFieldID="Id";
				RadMenu1.DataFieldParentID="ParentId";
				RadMenu1.DataSource=myDataSet;
				RadMenu1.DataBind();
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
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion
	}
}
