using System;
using System.ComponentModel;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.MenuExamplesCSharp.Programming.XmlDefinition
{
	public class DefaultCS : XhtmlPage
	{
		protected RadMenu RadMenu1;
			
		private void Page_Load(object sender, EventArgs e)
		{
			if (! Page.IsPostBack)
				RadMenu1.LoadContentFile( "~/Menu/Examples/Programming/XmlDefinition/Menu.xml" );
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
