using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.MenuExamplesCS.Programming.ShowPath
{
	public class DefaultCS : XhtmlPage
	{
		protected RadMenu RadMenu1;
			
		private void Page_Load(object sender, EventArgs e)
		{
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
			this.RadMenu1.ItemClick += new RadMenuEventHandler(RadMenu1_ItemClick);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private void RadMenu1_ItemClick(object sender, RadMenuEventArgs e)
		{
			foreach(RadMenuItem item in e.Item.Menu.GetAllItems())
				item.CssClass="";
			e.Item.CssClass="focused"; 
			RadMenuItem parent = e.Item;
			for(int i=0; i < e.Item.Level; i++)
			{
				parent = (RadMenuItem)parent.Parent;
				parent.CssClass="focused";
			}
		}
	}
}
