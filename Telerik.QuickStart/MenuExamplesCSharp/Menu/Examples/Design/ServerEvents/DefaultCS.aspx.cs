using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.MenuExamplesCSharp.Menu.Examples.Design.ServerEvents
{
	public class DefaultCS : XhtmlPage
	{
		protected RadMenu Menu1;
		protected Button Button1;
		protected Label Message;

		private string FullPath(RadMenuItem item)
		{
			//Recursive method for showing the full path
			if(item.Owner is RadMenuItem)
				return String.Format("{0} > {1}", FullPath((RadMenuItem)item.Owner), item.Text);
			else
				return item.Text;
		}
			
		private void Page_Load(object sender, EventArgs e)
		{
			Message.Text = string.Empty;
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
			this.Menu1.ItemClick += new RadMenuEventHandler(Menu1_ItemClick);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private void Menu1_ItemClick(object sender, Telerik.WebControls.RadMenuEventArgs e)
		{
			RadMenuItem item = e.Item;
			Message.Text = "Server event raised -- you clicked: " + FullPath(item);
		}
	}
}
