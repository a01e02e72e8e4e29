/*
 * Supplies design-time support for RadMenu. It adds a "Build RadMenu..." verb that runs the item
 * dialog inside a designer transaction. It renders design-time HTML, first binding the menu to
 * sample rows when a DataSource expression is bound. It exposes the data properties with dropdown
 * converters and edits the menu-wide and per-item templates. Initialize must run first because
 * every member uses _menu. The sample table cache is cleared whenever DataSource or DataMember
 * changes. The template verb cache is cleared before each item dialog, so the verbs match the
 * current items.
 */
using System;
using System.Collections;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Data;
using System.Web.UI.Design;
using System.Web.UI;
using System.Windows.Forms;

namespace Telerik.WebControls.Design
{
	#region RadMenuEditingVerb
	/// <summary>
	/// This verb remembers which menu item its template frame edits. The plain TemplateEditingVerb
	/// at index 0 stands for the menu-wide template.
	/// </summary>
	internal class MenuTemplateEditingVerb : TemplateEditingVerb 
	{
		private RadMenuItem _item;

		public RadMenuItem Item
		{
			get
			{
				return _item;
			}
		}

		public MenuTemplateEditingVerb(RadMenuItem item, string text, int index, 
			TemplatedControlDesigner designer) : base(text, index, designer)
		{
			_item = item;
		}
	}
	#endregion

	public class RadMenuDesigner : TemplatedControlDesigner, IDataSourceProvider
	{

		#region Init & private members
		private DesignerVerbCollection _verbs;
		private RadMenu _menu;
		private TemplateEditingVerb[] _templateEditingVerbs;
		public override void Initialize(IComponent component)
		{
			base.Initialize (component);
			_menu = (RadMenu) component;
		}

		public override DesignerVerbCollection Verbs
		{
			get
			{
				if(_verbs == null)
				{
					_verbs = new DesignerVerbCollection();
					DesignerVerb menuEditor = new DesignerVerb( "Build RadMenu...", new EventHandler(OnBuildMenu));
					_verbs.Add(menuEditor);
				}
				return _verbs;
			}
		}

		// IDataSourceProvider.GetResolvedSelectedDataSource()
		public IEnumerable GetResolvedSelectedDataSource()
		{
			IEnumerable selectedDataSource = null;
			// With no DataSource binding there is nothing to resolve, so null is returned; the
			// result is also narrowed by DataMember.
			DataBinding binding = DataBindings["DataSource"];
			if (binding != null)
			{
				selectedDataSource = DesignTimeData.GetSelectedDataSource(_menu, binding.Expression, this.DataMember);
			}

			return selectedDataSource;
		}

		// IDataSourceProvider.GetSelectedDataSource()
		public object GetSelectedDataSource()
		{
			object selectedDataSource = null;
			DataBinding binding = DataBindings["DataSource"];
			if (binding != null)
			{
				selectedDataSource = DesignTimeData.GetSelectedDataSource(_menu, binding.Expression);
			}

			return selectedDataSource;
		}		
		#endregion

		#region Design time rendering

		public override string GetDesignTimeHtml()
		{
			string designTimeHtml = GetEmptyDesignTimeHtml();

			try
			{
				// Bound menus get 5 sample rows and are data-bound, so the preview shows generated
				// items.
				if (IsDataBound())
				{
					// DataSource is the resolved one.
					_menu.DataSource = GetDesignTimeDataSource(GetResolvedSelectedDataSource(), 5);
					_menu.DataBind();
				}
				// A menu with no items keeps the "Right-click..." placeholder.
				if(_menu.Items.Count>0)
				{
					
					UpdateMenu();
					designTimeHtml = base.GetDesignTimeHtml();
				}

			}
			catch (Exception ex)
			{
				// Any failure while binding or rendering becomes placeholder HTML showing the
				// exception text.
				designTimeHtml = GetErrorDesignTimeHtml(ex);
			}
			finally
			{
				if (IsDataBound())
				{
					// This runs even after an exception and removes the items built from sample
					// data, so they do not stay on the component.
					_menu.Items.Clear();
				}
			}

			return designTimeHtml;
		}
		
		protected override string GetErrorDesignTimeHtml(Exception e)
		{
			return CreatePlaceHolderDesignTimeHtml(e.ToString());
		}
		
		protected IEnumerable GetDesignTimeDataSource(IEnumerable selectedDataSource, int minimumRows)
		{
			DataTable dataTable = _designTimeDataTable;
			
			if (dataTable == null)
			{
				// Only a table sampled from a real data source is cached. The dummy table is
				// rebuilt on every call while no source resolves.
				if (selectedDataSource != null)
				{
					_designTimeDataTable = DesignTimeData.CreateSampleDataTable(selectedDataSource);
					dataTable = _designTimeDataTable;
				}
                
				if (dataTable == null)
				{
					dataTable = DesignTimeData.CreateDummyDataTable();
				}
			}

			// We always want to show a user-defined number of rows, irrespective of the
			// number of rows returned by the data source
			return DesignTimeData.GetDesignTimeDataSource(dataTable,  minimumRows);
		}

		protected internal virtual void OnDataSourceChanged()
		{
			_designTimeDataTable = null;
		}

		public override void OnComponentChanged(object sender, ComponentChangedEventArgs e)
		{
			// Update only the relevant parts of the UI
			if(e.Member != null)
			{
				string memberName = e.Member.Name;
				// A change event with a null Member (the whole component) leaves the cached sample
				// table alone.
				if(memberName.Equals("DataSource") || memberName.Equals("DataMember"))
				{
					OnDataSourceChanged();
				}
			}	
	
			base.OnComponentChanged(sender, e);
		}

		private bool IsDataBound()
		{
			return DataBindings["DataSource"] != null;
		}

		protected override string GetEmptyDesignTimeHtml()
		{
			return  CreatePlaceHolderDesignTimeHtml("Right-click and select Build RadMenu...");

		}
		#endregion

		#region Properties

		private void CreateProperty(string propertyName, IDictionary properties, System.Type converter)
		{
			// Each name must already be present in properties. The replacement is declared on the
			// designer type, so the property grid reads and writes the designer properties below,
			// which forward to the menu.
			PropertyDescriptor propertyDesc = (PropertyDescriptor)properties[propertyName];
			// The array is one slot larger than the existing attributes, and the converter goes in
			// the last slot: 3 attributes give 4 slots, with the converter at index 3.
			Attribute[] propertyAttrs = new Attribute[propertyDesc.Attributes.Count + 1];
			propertyDesc.Attributes.CopyTo(propertyAttrs,0);
			propertyAttrs[propertyDesc.Attributes.Count] = new TypeConverterAttribute(converter);
			properties[propertyDesc.Name] = TypeDescriptor.CreateProperty(GetType(),
				propertyDesc.Name, typeof(string),propertyAttrs);
		}

		protected override void PreFilterProperties(IDictionary properties)
		{
			base.PreFilterProperties (properties);


			CreateProperty("DataSource", properties, typeof(DataSourceConverter));
			CreateProperty("DataMember", properties, typeof(DataMemberConverter));
			CreateProperty("DataTextField", properties, typeof(DataFieldConverter));
			CreateProperty("DataFieldParentID", properties, typeof(DataFieldConverter));
			CreateProperty("DataFieldID", properties, typeof(DataFieldConverter));
			CreateProperty("DataValueField", properties, typeof(DataFieldConverter));
			CreateProperty("DataNavigateUrlField", properties, typeof(DataFieldConverter));
		}

		#region RadMenu delegate DataBinding properties

		public string DataNavigateUrlField
		{
			get
			{
				return _menu.DataNavigateUrlField;
			}
			set
			{
				_menu.DataNavigateUrlField = value;
			}
		}

		public string DataFieldID
		{
			get
			{
				return _menu.DataFieldID;
			}
			set
			{
				_menu.DataFieldID = value;
			}
		}

		public string DataValueField
		{
			get
			{
				return _menu.DataValueField;
			}
			set
			{
				_menu.DataValueField = value;
			}
		}

		public string DataFieldParentID
		{
			get
			{
				return _menu.DataFieldParentID;
			}
			set
			{
				_menu.DataFieldParentID = value;
			}
		}

		public string DataMember
		{
			get
			{
				return _menu.DataMember;
			}
			set
			{
				_menu.DataMember = value;
				// Needed to reset DataTable for designer
				OnDataSourceChanged();
			}
		}

		public string DataTextField
		{
			get
			{
				return _menu.DataTextField;
			}
			set
			{
				_menu.DataTextField = value;
			}
		}	


		#endregion RadMenu delegate DataBinding properties

		#region Internal data-bound DataSource property

		/// <summary>
		/// DataSource is not stored on the menu. It lives only as the expression of the
		/// "DataSource" data binding, and an empty string means unbound.
		/// </summary>
		public string DataSource
		{
			get
			{
				DataBinding binding = DataBindings["DataSource"];
				if(binding != null)
				{
				    return binding.Expression;
				}

				return string.Empty;
			}

			set
			{
				if (value == null || value.Length == 0)
				{
					// A null or empty value unbinds the menu.
					DataBindings.Remove("DataSource");
				}
				else
				{
					// Set the new value
					DataBinding binding = DataBindings["DataSource"];
					if (binding == null)
					{
						binding = new DataBinding("DataSource",
							typeof(IEnumerable),value);
					}
					else
					{
						binding.Expression = value;
					}
					DataBindings.Add(binding);
				
				}
				// Needed to reset DataTable for designer
				OnDataSourceChanged();
				// Bound and unbound menus render differently, so the cached sample table is
				// dropped and the bindings change is announced.
				OnBindingsCollectionChanged("DataSource");
			}
		}
		public override bool DesignTimeHtmlRequiresLoadComplete
		{
			get
			{
				// Only a bound menu has to wait for load completion before its design-time HTML is
				// requested.
				return IsDataBound();
			}
		}
		#endregion
		#endregion
						

						
		#region Editor methods

		private void OnBuildMenu(Object sender, EventArgs e)
		{
			ComponentEditor editor =  new RadMenuComponentEditor(this.Component);
			
			editor.EditComponent(Component);
		}
		internal bool InvokeItemsCollectionEditor()
		{
			// OnComponentChanging comes before the edit and OnComponentChanged after it, inside
			// one transaction, so the host records the whole dialog as one change.
			IDesignerHost host = (IDesignerHost)Component.Site.GetService(typeof(IDesignerHost));
			
			
			using (DesignerTransaction trans = host.CreateTransaction("ItemsCollectionEditor"))
			{
				IComponentChangeService changeService =
					(IComponentChangeService)Component.Site.GetService(typeof(IComponentChangeService));
				if (changeService != null)
				{
					try
					{
						changeService.OnComponentChanging(Component, null);
					}
					catch (CheckoutException ex)
					{
						// A cancelled checkout aborts without showing the dialog; any other
						// checkout failure propagates.
						if (ex == CheckoutException.Canceled)
							return false;
						else
							throw ex;
					}
				}
				// eventually save new member items
				if (!EditMenuItems())
				{
					// A dialog closed without OK rolls the transaction back and reports false to
					// the caller.
					trans.Cancel();
					return false;
				}
				if (changeService != null)
				{
					changeService.OnComponentChanged(Component, null, null, null);
				}
				trans.Commit();
			}
			return true;
		}
		private bool EditMenuItems()
		{
			// the item template verbs are made again for the items the dialog leaves
			_templateEditingVerbs = null;
			using (RadMenuEditorForm form = new RadMenuEditorForm(_menu))
			{
				// The form edits _menu.Items in place and restores them itself when it is not
				// closed with OK.
				return form.ShowDialog() == DialogResult.OK;
			}
		}
		#endregion

		#region Templates

		protected override ITemplateEditingFrame CreateTemplateEditingFrame(TemplateEditingVerb verb)
		{
			ITemplateEditingFrame frame = null;

			ITemplateEditingService service = (ITemplateEditingService)GetService(typeof(ITemplateEditingService));

			if (service != null)
			{
				// Index 0 is the "Item Template" verb and gets a "TabTemplate" frame. Every
				// per-item verb gets a "Template" frame.
				if(verb.Index == 0)
				{
					frame = service.CreateFrame(this, verb.Text, new string[] { "TabTemplate" });
				}
				else
				{
					frame = service.CreateFrame(this, verb.Text, new string[] { "Template" });
				}
				
			}

			return frame;
		}

		protected override TemplateEditingVerb[] GetCachedTemplateEditingVerbs() 
		{
			if (_templateEditingVerbs == null) {

				ArrayList verbList = new ArrayList();
				// Verb indexes follow list position: the menu-wide verb is 0, and the items from
				// GetAllItems get 1, 2, and so on in that order.
				verbList.Add(new TemplateEditingVerb("Item Template", 0, this));
				
				foreach(RadMenuItem item in _menu.GetAllItems())
				{
					verbList.Add(new MenuTemplateEditingVerb(item, item.Text, verbList.Count, this));
				}

				_templateEditingVerbs = (TemplateEditingVerb[])verbList.ToArray(typeof(TemplateEditingVerb));
			}
			return _templateEditingVerbs;
		} 

		public override string GetTemplateContent(ITemplateEditingFrame  editingFrame, string templateName, out bool allowEditing)
		{
			allowEditing = true;
			// templateName is not consulted; the verb's type alone decides whether an item's
			// template or the menu's template is read.
			if(editingFrame.Verb is MenuTemplateEditingVerb)
			{
				MenuTemplateEditingVerb verb = (MenuTemplateEditingVerb)editingFrame.Verb;
				return GetTextFromTemplate(verb.Item.ItemTemplate);
			}
			else
			{
				return GetTextFromTemplate(_menu.ItemTemplate);
			}
		}

		public override void SetTemplateContent(ITemplateEditingFrame  editingFrame, string templateName, string templateContent)
		{
			// Empty content returns early, so clearing the editor leaves the previous template in
			// place.
			if ((templateContent == null) || (templateContent.Length == 0))
			{
                return;
			}
			if(editingFrame.Verb is MenuTemplateEditingVerb)
			{
				MenuTemplateEditingVerb verb = (MenuTemplateEditingVerb)editingFrame.Verb;
				verb.Item.ItemTemplate = GetTemplateFromText(templateContent);	
			}
			else
			{
				_menu.ItemTemplate = GetTemplateFromText(templateContent);	
			}
		}
		#endregion		

		private void UpdateMenu()
		{
			// The child controls are rebuilt from the current items before base rendering, so the
			// preview reflects edits made since the last render.
			_menu.Controls.Clear();
			UpdateMenu(_menu, _menu.Items);
		}
		private void UpdateMenu(IRadMenuItemContainer container, RadMenuItemCollection items)
		{
			foreach(RadMenuItem item in items)
			{
				item.Controls.Clear();
				// Each item is set up under its own container and then its children are recursed
				// into, giving a depth-first walk of the whole item tree.
				_menu.SetUpMenuItem(container, item, null, false);
				if(item.Items.Count>0)
				{
					UpdateMenu(item, item.Items);
				}
			}
		}
		/// <summary>
		/// The sample table cached by GetDesignTimeDataSource; null means it must be rebuilt.
		/// </summary>
		private DataTable _designTimeDataTable;
	}
}
