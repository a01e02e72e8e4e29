/*
 * Routes both the component editor and the Items property editor to the menu designer's item
 * dialog. Each of them looks up the RadMenuDesigner through the designer host and calls
 * InvokeItemsCollectionEditor, which runs the dialog inside a designer transaction.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Windows.Forms;

namespace Telerik.WebControls.Design
{
	internal class RadMenuComponentEditor:ComponentEditor
	{
		private IComponent _instance;
		
		public RadMenuComponentEditor(IComponent instance):base()
		{
			_instance = instance;
		}

		/// <summary>
		/// Both arguments are ignored; the menu given to the constructor is edited. The result is
		/// true only when the dialog closed with OK.
		/// </summary>
		public override bool EditComponent(ITypeDescriptorContext context, object component)
		{
			IDesignerHost host = (IDesignerHost) (_instance.Site.GetService(typeof(IDesignerHost)));
			RadMenu menu = (RadMenu)_instance;
			RadMenuDesigner designer = (RadMenuDesigner)host.GetDesigner(menu);
			return designer.InvokeItemsCollectionEditor();		
		}
	}


	public class MenuItemCollectionEditor : UITypeEditor
	{
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IDesignerHost host = (IDesignerHost) context.GetService(typeof(IDesignerHost));
			IComponent comp = (IComponent)context.Instance;
			RadMenuDesigner designer = (RadMenuDesigner)host.GetDesigner(comp);
			designer.InvokeItemsCollectionEditor();
			// The items are edited in place on the menu, so the original collection object is
			// handed back.
			return value;
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}
	}
}
