/*
 * Keeps one menu item's settings in its view state, its custom attributes in a separate StateBag,
 * and its child items in an item collection, and renders itself as a list element holding a link
 * and, when it has children, a nested group. The page does not save items through their child
 * controls. The owning collection calls the IStateManager members instead, and SaveViewState nests
 * the item's own state, attribute state and child state in that order so LoadViewState can unpack
 * them by position. Owner, Menu and Level place the item in the tree, and RadMenu uses them to
 * build paths and assign templates.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Web.UI;
using System.Web.UI.WebControls;
using AttributeCollection = System.Web.UI.AttributeCollection;
using Telerik.WebControls.Design.Menu;
using Telerik.WebControls.Serialization.Menu;

namespace Telerik.WebControls
{
	/// <summary>
	/// An item of a RadMenu. Its child items are its child controls.
	/// </summary>
	[ParseChildren(true)]
	[PersistChildren(false)]
	[ToolboxItem(false)]
	public class RadMenuItem : Control, IRadMenuItemContainer, IStateManager, INamingContainer, IAttributeAccessor, IClientObject
	{
		private RadMenuItemCollection _items;
		private RadMenuItemGroupSettings _groupSettings;
		private IRadMenuItemContainer _owner;
		private RadMenu _menu;
		private ITemplate _itemTemplate;
		/// <summary>
		/// The true argument makes keys case-insensitive, so "Color" and "color" are one attribute.
		/// </summary>
		private StateBag _attributeState = new StateBag(true);
		private AttributeCollection _attributes;
		private object _dataItem;
		/// <summary>
		/// Once set, Render writes the template's controls instead of Text, and RadMenu.OnPreRender
		/// leaves the item alone.
		/// </summary>
		internal bool TemplateInstantiated;

		public RadMenuItem()
		{
			_items = new RadMenuItemCollection(this);
			_attributes = new AttributeCollection(_attributeState);
			// the menu saves the items' state through its Items, in their order; the page's own
			// saving of child controls, by their place in Controls, leaves them out
			EnableViewState = false;
		}

		#region Properties

		[ClientSerializable]
		[DefaultValue("")]
		[Category("Appearance")]
		public string Text
		{
			get
			{
				object text = ViewState["Text"];
				return text == null ? string.Empty : (string)text;
			}
			set
			{
				ViewState["Text"] = value;
			}
		}

		[ClientSerializable]
		[DefaultValue("")]
		[Category("Behavior")]
		public string Value
		{
			get
			{
				object value = ViewState["Value"];
				return value == null ? string.Empty : (string)value;
			}
			set
			{
				ViewState["Value"] = value;
			}
		}

		[ClientSerializable]
		[DefaultValue("")]
		[Category("Behavior")]
		[Editor(typeof(UrlEditor), typeof(UITypeEditor))]
		public string NavigateUrl
		{
			get
			{
				object url = ViewState["NavigateUrl"];
				return url == null ? string.Empty : (string)url;
			}
			set
			{
				ViewState["NavigateUrl"] = value;
			}
		}

		[DefaultValue("")]
		[Category("Appearance")]
		[Editor(typeof(ImageUrlEditor), typeof(UITypeEditor))]
		public string ImageUrl
		{
			get
			{
				object url = ViewState["ImageUrl"];
				return url == null ? string.Empty : (string)url;
			}
			set
			{
				ViewState["ImageUrl"] = value;
			}
		}

		[DefaultValue("")]
		[Category("Appearance")]
		public string CssClass
		{
			get
			{
				object cssClass = ViewState["CssClass"];
				return cssClass == null ? string.Empty : (string)cssClass;
			}
			set
			{
				ViewState["CssClass"] = value;
			}
		}

		[ClientSerializable]
		[DefaultValue(true)]
		[Category("Behavior")]
		public bool Enabled
		{
			get
			{
				object enabled = ViewState["Enabled"];
				return enabled == null ? true : (bool)enabled;
			}
			set
			{
				ViewState["Enabled"] = value;
			}
		}

		/// <summary>
		/// The depth of the item: 0 for a root item.
		/// </summary>
		[Browsable(false)]
		public int Level
		{
			get
			{
				RadMenuItem parent = _owner as RadMenuItem;
				// Counts RadMenuItem owners upward: a child of a root item has Level 1.
				return parent == null ? 0 : parent.Level + 1;
			}
		}

		[Browsable(false)]
		public IRadMenuItemContainer Owner
		{
			get
			{
				return _owner;
			}
			internal set
			{
				// an item that gets an owner is set up again under it
				_owner = value;
				_menu = null;
			}
		}

		[Browsable(false)]
		public RadMenu Menu
		{
			get
			{
				return _menu;
			}
			internal set
			{
				_menu = value;
			}
		}

		[ClientSerializable]
		[Browsable(false)]
		[PersistenceMode(PersistenceMode.InnerProperty)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public RadMenuItemCollection Items
		{
			get
			{
				return _items;
			}
		}

		[ClientSerializable]
		[Category("Appearance")]
		[PersistenceMode(PersistenceMode.InnerProperty)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		public RadMenuItemGroupSettings GroupSettings
		{
			get
			{
				if (_groupSettings == null)
					_groupSettings = new RadMenuItemGroupSettings(ViewState);
				return _groupSettings;
			}
		}

		/// <summary>
		/// Custom attributes of the item, sent to the client script.
		/// </summary>
		[ClientSerializable]
		[Browsable(false)]
		public AttributeCollection Attributes
		{
			get
			{
				return _attributes;
			}
		}

		[Browsable(false)]
		[PersistenceMode(PersistenceMode.InnerProperty)]
		[TemplateContainer(typeof(RadMenuItem))]
		public ITemplate ItemTemplate
		{
			get
			{
				return _itemTemplate;
			}
			set
			{
				_itemTemplate = value;
			}
		}

		[Browsable(false)]
		public object DataItem
		{
			get
			{
				return _dataItem;
			}
			set
			{
				_dataItem = value;
			}
		}

		#endregion

		/// <summary>
		/// Copies the item alone, without its child items.
		/// </summary>
		public RadMenuItem Clone()
		{
			// The clone has no owner, menu, data item or child items, and TemplateInstantiated is
			// false, but it gets the same ItemTemplate reference.
			RadMenuItem clone = new RadMenuItem();
			foreach (string key in ViewState.Keys)
				clone.ViewState[key] = ViewState[key];
			foreach (string key in Attributes.Keys)
				clone.Attributes[key] = Attributes[key];
			clone.ItemTemplate = ItemTemplate;
			return clone;
		}

		/// <summary>
		/// Marks the whole state of the item and its child items to be saved.
		/// </summary>
		public void SetDirty()
		{
			// Marks every entry as changed, so values set before tracking began are saved too.
			// Without this, items built before TrackViewState would save nothing and be lost on
			// postback.
			ViewState.SetDirty(true);
			_attributeState.SetDirty(true);
			foreach (RadMenuItem item in Items)
				item.SetDirty();
		}

		internal void InstantiateTemplate(ITemplate template)
		{
			// The template's controls join the item's Controls next to its child items. Render
			// tells them apart by type.
			template.InstantiateIn(this);
			TemplateInstantiated = true;
		}

		protected override void Render(HtmlTextWriter writer)
		{
			// For example, CssClass "wide" on a disabled item gives "rmItem wide rmDisabled".
			string cssClass = "rmItem";
			if (CssClass.Length > 0)
				cssClass += " " + CssClass;
			if (!Enabled)
				cssClass += " rmDisabled";
			writer.AddAttribute(HtmlTextWriterAttribute.Class, cssClass);
			writer.RenderBeginTag(HtmlTextWriterTag.Li);

			// Without a NavigateUrl the link points to "#".
			writer.AddAttribute(HtmlTextWriterAttribute.Href, NavigateUrl.Length > 0 ? ResolveUrl(NavigateUrl) : "#");
			writer.AddAttribute(HtmlTextWriterAttribute.Class, "rmLink");
			writer.RenderBeginTag(HtmlTextWriterTag.A);
			if (ImageUrl.Length > 0)
			{
				writer.AddAttribute(HtmlTextWriterAttribute.Src, ResolveUrl(ImageUrl));
				writer.AddAttribute(HtmlTextWriterAttribute.Alt, string.Empty);
				writer.AddAttribute(HtmlTextWriterAttribute.Class, "rmImage");
				writer.RenderBeginTag(HtmlTextWriterTag.Img);
				writer.RenderEndTag();
			}
			if (TemplateInstantiated)
			{
				writer.AddAttribute(HtmlTextWriterAttribute.Class, "rmTemplate");
				writer.RenderBeginTag(HtmlTextWriterTag.Span);
				foreach (Control control in Controls)
				{
					// Child items are skipped here because they render only inside the group.
					if (!(control is RadMenuItem))
						control.RenderControl(writer);
				}
				writer.RenderEndTag();
			}
			else
			{
				writer.AddAttribute(HtmlTextWriterAttribute.Class, "rmText");
				writer.RenderBeginTag(HtmlTextWriterTag.Span);
				// HTML-encodes Text.
				writer.WriteEncodedText(Text);
				writer.RenderEndTag();
			}
			writer.RenderEndTag();

			// The group is rendered only for items that have children.
			if (Items.Count > 0)
				RenderGroup(writer, Items, GroupSettings);
			writer.RenderEndTag();
		}

		internal static void RenderGroup(HtmlTextWriter writer, RadMenuItemCollection items, RadMenuItemGroupSettings settings)
		{
			writer.AddAttribute(HtmlTextWriterAttribute.Class, "rmSlide");
			// Width and Height are written only when set. A set Height also gets overflow-y:auto,
			// so a taller list scrolls within that height.
			if (!settings.Width.IsEmpty)
				writer.AddStyleAttribute(HtmlTextWriterStyle.Width, settings.Width.ToString());
			if (!settings.Height.IsEmpty)
			{
				writer.AddStyleAttribute(HtmlTextWriterStyle.Height, settings.Height.ToString());
				writer.AddStyleAttribute(HtmlTextWriterStyle.OverflowY, "auto");
			}
			writer.RenderBeginTag(HtmlTextWriterTag.Div);
			// E.g. "rmGroup rmVertical" for a vertical group.
			writer.AddAttribute(HtmlTextWriterAttribute.Class, "rmGroup rm" + settings.Flow);
			writer.RenderBeginTag(HtmlTextWriterTag.Ul);
			foreach (RadMenuItem item in items)
				item.RenderControl(writer);
			writer.RenderEndTag();
			writer.RenderEndTag();
		}

		#region IStateManager, IAttributeAccessor and IClientObject Members

		bool IStateManager.IsTrackingViewState
		{
			get
			{
				return IsTrackingViewState;
			}
		}

		void IStateManager.LoadViewState(object state)
		{
			LoadViewState(state);
		}

		object IStateManager.SaveViewState()
		{
			return SaveViewState();
		}

		void IStateManager.TrackViewState()
		{
			TrackViewState();
		}

		protected override void LoadViewState(object savedState)
		{
			// The order of the elements must match SaveViewState: own state, attributes, child
			// items.
			object[] state = (object[])savedState;
			if (state == null)
				return;
			base.LoadViewState(state[0]);
			((IStateManager)_attributeState).LoadViewState(state[1]);
			((IStateManager)Items).LoadViewState(state[2]);
		}

		protected override object SaveViewState()
		{
			// never null, so that the collection keeps every item in its place
			return new object[] { base.SaveViewState(), ((IStateManager)_attributeState).SaveViewState(), ((IStateManager)Items).SaveViewState() };
		}

		protected override void TrackViewState()
		{
			// The attributes and child items are tracked with the item, so all three parts of the
			// saved state record changes from the same point.
			base.TrackViewState();
			((IStateManager)_attributeState).TrackViewState();
			((IStateManager)Items).TrackViewState();
		}

		string IAttributeAccessor.GetAttribute(string key)
		{
			// ASP.NET's parser uses this interface to put markup attributes that are not
			// properties into Attributes.
			return Attributes[key];
		}

		void IAttributeAccessor.SetAttribute(string key, string value)
		{
			Attributes[key] = value;
		}

		string IClientObject.Serialize()
		{
			return ClientSerializer.Serialize(this);
		}

		#endregion
	}
}
