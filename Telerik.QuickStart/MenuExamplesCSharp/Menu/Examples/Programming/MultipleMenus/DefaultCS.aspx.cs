using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.MenuExamplesCSharp.Menu.Examples.Programming.MultipleMenus
{
	public class DefaultCS : XhtmlPage
	{
		protected RadMenu Menu1;
		protected RadMenu RadMenu1;

		/// <summary>
		/// Copies child menu items.
		/// </summary>
		/// <param name="sourceItem">The source item.</param>
		/// <param name="targetItem">The target item.</param>
		private void CopyChildItems(RadMenuItem sourceItem, RadMenuItem targetItem)
		{
			for(int i = 0; i < sourceItem.Items.Count; i++)
			{
				targetItem.Items.Add(sourceItem.Items[i].Clone());
				if(sourceItem.Items[i].Items.Count > 0) CopyChildItems(sourceItem.Items[i], targetItem.Items[i]);
			}
		}
		/// <summary>
		/// Shows the Child items of the menu.
		/// </summary>
		/// <param name="rootItem">The RadMenuItem to be shown.</param>
		protected void FilterMenu(RadMenuItem rootItem)
		{
			RadMenu1.Items.Clear();
			RadMenuItem source;
			for(int i = 0; i < rootItem.Items.Count; i++)
			{
				source = rootItem.Items[i].Clone();
				RadMenu1.Items.Add(source);
				CopyChildItems(rootItem.Items[i], RadMenu1.Items[i]);
			}
		}
			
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
			this.Menu1.ItemClick += new Telerik.WebControls.RadMenuEventHandler(this.Menu1_ItemClick);
			this.Load += new System.EventHandler(this.Page_Load);

		}
		#endregion

		private void Menu1_ItemClick(object sender, Telerik.WebControls.RadMenuEventArgs e)
		{
			FilterMenu(e.Item); 
		}
}
}
