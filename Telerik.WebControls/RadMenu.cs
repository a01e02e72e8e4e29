/*
 * Renders a menu of nested items as nested lists, with a skin stylesheet and a client script
 * object, and turns postbacks back into server events. Items come from markup, from an XML file
 * through LoadContentFile, or from a data source in OnDataBinding. Each item is found again by a
 * path of indexes such as "0:2:1", which GetItemPath builds and FindItemByPath follows. View state
 * is saved as a pair: the control's own state and the state of its Items, so item state follows
 * item order. Render registers the paths of clickable items for event validation, which
 * RaisePostBackEvent checks before raising ItemClick, and the hidden input named UniqueID carries
 * attribute changes back to LoadPostData.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Data;
using System.Drawing.Design;
using System.Web;
using System.Web.UI;
using System.Xml;
using Telerik.WebControls.Design;
using Telerik.WebControls.Ide.IntelliSense.RadMenu;
using Telerik.WebControls.Serialization.Menu;

[assembly: WebResource("Telerik.WebControls.RadMenu.js", "text/javascript")]
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("DesignerHost")]
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("RadMenu.Tests")]

namespace Telerik.WebControls
{
	/// <summary>
	/// A hierarchical menu: root items laid out per Flow, each item's child items in a group
	/// that opens in the browser when the item is pointed at.
	/// </summary>
	[ParseChildren(true)]
	[PersistChildren(false)]
	[ToolboxData("<{0}:RadMenu runat=\"server\"></{0}:RadMenu>")]
	[Designer(typeof(RadMenuDesigner))]
	[RadControlAutoIntelliSense("Telerik.WebControls.RadMenu")]
	public class RadMenu : Control, IRadMenuItemContainer, INamingContainer, IPostBackEventHandler, IPostBackDataHandler, IClientObject
	{
		/// <summary>
		/// Both the embedded resource name and the Context.Items key that limits the script include
		/// to one per request.
		/// </summary>
		private const string ScriptName = "Telerik.WebControls.RadMenu.js";
		private RadMenuItemCollection _items;
		private ITemplate _itemTemplate;
		private object _dataSource;
		/// <summary>
		/// Created lazily by their getters and kept in this control's ViewState, under keys
		/// prefixed with their names.
		/// </summary>
		private AnimationSettings _expandAnimation;
		private AnimationSettings _collapseAnimation;

		/// <summary>
		/// Raised on postback for a clicked item. Render also checks whether it has handlers, to
		/// decide which items are registered for validation and to pass the true/false flag to the
		/// client object.
		/// </summary>
		public event RadMenuEventHandler ItemClick;

		public RadMenu()
		{
			_items = new RadMenuItemCollection(this);
			_items.SetUpItems(this);
		}

		#region Items

		/// <summary>
		/// A menu has no owner.
		/// </summary>
		[Browsable(false)]
		public IRadMenuItemContainer Owner
		{
			get
			{
				// Null marks the top of the owner chain. GetItemPath stops at a root item because
				// that item's Owner is this menu, not a RadMenuItem.
				return null;
			}
		}

		[PersistenceMode(PersistenceMode.InnerProperty)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Editor(typeof(MenuItemCollectionEditor), typeof(UITypeEditor))]
		[ClientSerializable]
		public RadMenuItemCollection Items
		{
			get
			{
				return _items;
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

		/// <summary>
		/// Joins an item to this menu: the item becomes a child control of its owner and gets
		/// its template.
		/// </summary>
		internal void SetUpMenuItem(IRadMenuItemContainer owner, RadMenuItem item, object dataObject, bool dataBound)
		{
			item.Menu = this;
			((Control)owner).Controls.Add(item);
			// An item's own template takes precedence over the menu-wide one.
			ITemplate template = item.ItemTemplate != null ? item.ItemTemplate : ItemTemplate;
			if (template != null)
				item.InstantiateTemplate(template);
			// DataItem is set before DataBind, and the template is instantiated before it, so the
			// template's controls exist and can read the data item when they are bound.
			if (dataBound)
			{
				item.DataItem = dataObject;
				item.DataBind();
			}
		}

		/// <summary>
		/// All items of the menu, at every level, parents before their children.
		/// </summary>
		public RadMenuItem[] GetAllItems()
		{
			// Pre-order walk: for File(New, Open(Recent)), Exit the result is File, New, Open,
			// Recent, Exit.
			ArrayList all = new ArrayList();
			AddItems(all, Items);
			return (RadMenuItem[])all.ToArray(typeof(RadMenuItem));
		}

		private static void AddItems(ArrayList all, RadMenuItemCollection items)
		{
			foreach (RadMenuItem item in items)
			{
				all.Add(item);
				AddItems(all, item.Items);
			}
		}

		/// <summary>
		/// Searches the flattened tree, so the first match in pre-order wins; returns null when no
		/// item matches. Each call rebuilds the whole item array.
		/// </summary>
		public RadMenuItem FindItemByText(string text)
		{
			foreach (RadMenuItem item in GetAllItems())
			{
				if (item.Text == text)
					return item;
			}
			return null;
		}

		public RadMenuItem FindItemByValue(string value)
		{
			foreach (RadMenuItem item in GetAllItems())
			{
				if (item.Value == value)
					return item;
			}
			return null;
		}

		/// <summary>
		/// Adds the items of an XML file: each Item element of the root element is an item, its
		/// Item elements its child items; an attribute names an item property (GroupSettings-Flow
		/// for a group setting), or else is a custom attribute.
		/// </summary>
		public void LoadContentFile(string virtualPath)
		{
			// With no resolver, external DTDs and entities referenced by the file are not fetched.
			XmlDocument document = new XmlDocument();
			document.XmlResolver = null;
			// MapPathSecure turns the virtual path into a file path on the server before loading.
			document.Load(MapPathSecure(virtualPath));
			LoadItems(Items, document.DocumentElement);
		}

		private static void LoadItems(RadMenuItemCollection items, XmlElement parent)
		{
			foreach (XmlNode node in parent.ChildNodes)
			{
				// Text, comments and elements with other names are skipped along with everything
				// under them.
				if (node.NodeType != XmlNodeType.Element || node.Name != "Item")
					continue;
				RadMenuItem item = new RadMenuItem();
				foreach (XmlAttribute attribute in node.Attributes)
				{
					object target = item;
					// "GroupSettings-Flow" splits into GroupSettings and Flow: the GroupSettings
					// value becomes the target and Flow is looked up on it. A plain name such as
					// "Text" is looked up on the item itself.
					string[] names = attribute.Name.Split('-');
					PropertyDescriptor property = TypeDescriptor.GetProperties(item)[names[0]];
					if (names.Length == 2 && property != null)
					{
						target = property.GetValue(item);
						property = TypeDescriptor.GetProperties(target)[names[1]];
					}
					// Values are parsed culture-independently, e.g. "false" for Enabled or an enum
					// name for Flow. An unknown or read-only property, including an unknown half
					// of a dashed name, stores the raw value in Attributes under the full
					// attribute name.
					if (property != null && !property.IsReadOnly)
						property.SetValue(target, property.Converter.ConvertFromInvariantString(attribute.Value));
					else
						item.Attributes[attribute.Name] = attribute.Value;
				}
				items.Add(item);
				// Recurses into the element, so the depth of the items follows the XML nesting.
				LoadItems(item.Items, (XmlElement)node);
			}
		}

		#endregion

		#region Data binding

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public object DataSource
		{
			get
			{
				return _dataSource;
			}
			set
			{
				_dataSource = value;
			}
		}

		/// <summary>
		/// An unset key reads as an empty string, which matches the DefaultValue("") of the
		/// properties that use it.
		/// </summary>
		private string GetString(string key)
		{
			object value = ViewState[key];
			return value == null ? string.Empty : (string)value;
		}

		[Category("Data")]
		[DefaultValue("")]
		public string DataMember
		{
			get { return GetString("DataMember"); }
			set { ViewState["DataMember"] = value; }
		}

		[Category("Data")]
		[DefaultValue("")]
		public string DataTextField
		{
			get { return GetString("DataTextField"); }
			set { ViewState["DataTextField"] = value; }
		}

		[Category("Data")]
		[DefaultValue("")]
		public string DataValueField
		{
			get { return GetString("DataValueField"); }
			set { ViewState["DataValueField"] = value; }
		}

		[Category("Data")]
		[DefaultValue("")]
		public string DataNavigateUrlField
		{
			get { return GetString("DataNavigateUrlField"); }
			set { ViewState["DataNavigateUrlField"] = value; }
		}

		/// <summary>
		/// The column that identifies a row; set, it makes the binding hierarchical.
		/// </summary>
		[Category("Data")]
		[DefaultValue("")]
		public string DataFieldID
		{
			get { return GetString("DataFieldID"); }
			set { ViewState["DataFieldID"] = value; }
		}

		/// <summary>
		/// The column that holds the DataFieldID of a row's parent (null for a root row).
		/// </summary>
		[Category("Data")]
		[DefaultValue("")]
		public string DataFieldParentID
		{
			get { return GetString("DataFieldParentID"); }
			set { ViewState["DataFieldParentID"] = value; }
		}

		[Category("Data")]
		[DefaultValue("")]
		public string DataTextFormatString
		{
			get { return GetString("DataTextFormatString"); }
			set { ViewState["DataTextFormatString"] = value; }
		}

		protected override void OnDataBinding(EventArgs e)
		{
			base.OnDataBinding(e);
			// With no DataSource, binding leaves Items as they are.
			if (DataSource == null)
				return;

			MenuDataBinder binder = new MenuDataBinder(this);
			// With no DataFieldID the source is bound as a flat list, using DataMember. Otherwise
			// the binding is hierarchical: a DataView is first converted to a table, and any other
			// source must be an IListSource, or the cast throws InvalidCastException.
			if (DataFieldID == string.Empty)
				binder.BindToIEnumerable(binder.ConvertToIEnumerable(DataSource, DataMember));
			else if (DataSource is DataView)
				binder.BindToIListSource(binder.ConvertDataViewToDataTable((DataView)DataSource));
			else
				binder.BindToIListSource((IListSource)DataSource);
		}

		#endregion

		#region Appearance and behaviour

		[Category("Appearance")]
		[DefaultValue("Default")]
		public string Skin
		{
			get
			{
				object skin = ViewState["Skin"];
				return skin == null ? "Default" : (string)skin;
			}
			set
			{
				ViewState["Skin"] = value;
			}
		}

		/// <summary>
		/// The folder that holds one folder a skin, each with its styles.css.
		/// </summary>
		[Category("Appearance")]
		[DefaultValue("~/RadControls/Menu/Skins")]
		public string SkinsPath
		{
			// Combined with Skin in Render: with the defaults, the stylesheet is
			// "~/RadControls/Menu/Skins/Default/styles.css".
			get
			{
				object path = ViewState["SkinsPath"];
				return path == null ? "~/RadControls/Menu/Skins" : (string)path;
			}
			set
			{
				ViewState["SkinsPath"] = value;
			}
		}

		/// <summary>
		/// The orientation of the root items.
		/// </summary>
		[ClientSerializable]
		[Category("Appearance")]
		[DefaultValue(ItemFlow.Horizontal)]
		public ItemFlow Flow
		{
			get
			{
				object flow = ViewState["Flow"];
				// Also used as a CSS class suffix, e.g. Horizontal gives "rmHorizontal" on the
				// root list.
				return flow == null ? ItemFlow.Horizontal : (ItemFlow)flow;
			}
			set
			{
				ViewState["Flow"] = value;
			}
		}

		[ClientSerializable]
		[Category("Behavior")]
		[PersistenceMode(PersistenceMode.InnerProperty)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AnimationSettings ExpandAnimation
		{
			get
			{
				// The prefix keeps its keys apart from the menu's own: ExpandAnimation.Duration is
				// stored as "ExpandAnimation.Duration".
				if (_expandAnimation == null)
					_expandAnimation = new AnimationSettings("ExpandAnimation", ViewState);
				return _expandAnimation;
			}
		}

		[ClientSerializable]
		[Category("Behavior")]
		[PersistenceMode(PersistenceMode.InnerProperty)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AnimationSettings CollapseAnimation
		{
			get
			{
				if (_collapseAnimation == null)
					_collapseAnimation = new AnimationSettings("CollapseAnimation", ViewState);
				return _collapseAnimation;
			}
		}

		private int GetInt(string key, int defaultValue)
		{
			object value = ViewState[key];
			return value == null ? defaultValue : (int)value;
		}

		/// <summary>
		/// Milliseconds between pointing at an item and the opening of its group.
		/// </summary>
		[ClientSerializable]
		[Category("Behavior")]
		[DefaultValue(100)]
		public int ExpandDelay
		{
			get { return GetInt("ExpandDelay", 100); }
			set { ViewState["ExpandDelay"] = value; }
		}

		/// <summary>
		/// Milliseconds between leaving an item and the closing of its group.
		/// </summary>
		[ClientSerializable]
		[Category("Behavior")]
		[DefaultValue(500)]
		public int CollapseDelay
		{
			get { return GetInt("CollapseDelay", 500); }
			set { ViewState["CollapseDelay"] = value; }
		}

		/// <summary>
		/// The client event properties are sent to the client script as strings by
		/// ClientSerializer; each is empty when unset.
		/// </summary>
		[ClientSerializable]
		[Category("Client events")]
		[DefaultValue("")]
		public string OnClientMouseOver
		{
			get { return GetString("OnClientMouseOver"); }
			set { ViewState["OnClientMouseOver"] = value; }
		}

		[ClientSerializable]
		[Category("Client events")]
		[DefaultValue("")]
		public string OnClientMouseOut
		{
			get { return GetString("OnClientMouseOut"); }
			set { ViewState["OnClientMouseOut"] = value; }
		}

		[ClientSerializable]
		[Category("Client events")]
		[DefaultValue("")]
		public string OnClientItemClicking
		{
			get { return GetString("OnClientItemClicking"); }
			set { ViewState["OnClientItemClicking"] = value; }
		}

		[ClientSerializable]
		[Category("Client events")]
		[DefaultValue("")]
		public string OnClientItemClicked
		{
			get { return GetString("OnClientItemClicked"); }
			set { ViewState["OnClientItemClicked"] = value; }
		}

		[ClientSerializable]
		[Category("Client events")]
		[DefaultValue("")]
		public string OnClientItemOpen
		{
			get { return GetString("OnClientItemOpen"); }
			set { ViewState["OnClientItemOpen"] = value; }
		}

		[ClientSerializable]
		[Category("Client events")]
		[DefaultValue("")]
		public string OnClientItemClose
		{
			get { return GetString("OnClientItemClose"); }
			set { ViewState["OnClientItemClose"] = value; }
		}

		[ClientSerializable]
		[Category("Client events")]
		[DefaultValue("")]
		public string OnClientItemFocus
		{
			get { return GetString("OnClientItemFocus"); }
			set { ViewState["OnClientItemFocus"] = value; }
		}

		[ClientSerializable]
		[Category("Client events")]
		[DefaultValue("")]
		public string OnClientItemBlur
		{
			get { return GetString("OnClientItemBlur"); }
			set { ViewState["OnClientItemBlur"] = value; }
		}

		#endregion

		#region View state

		protected override void TrackViewState()
		{
			// Items are tracked along with the control, so changes made from this point are
			// recorded and saved.
			base.TrackViewState();
			((IStateManager)Items).TrackViewState();
		}

		protected override object SaveViewState()
		{
			object baseState = base.SaveViewState();
			object itemsState = ((IStateManager)Items).SaveViewState();
			// Returns null when neither part has anything to save. Otherwise it returns a
			// two-element array that LoadViewState unpacks by position.
			if (baseState == null && itemsState == null)
				return null;
			return new object[] { baseState, itemsState };
		}

		protected override void LoadViewState(object savedState)
		{
			// Null means nothing was saved, so the defaults stand.
			if (savedState == null)
				return;
			object[] state = (object[])savedState;
			base.LoadViewState(state[0]);
			((IStateManager)Items).LoadViewState(state[1]);
		}

		#endregion

		#region Postback

		private RadMenuItem FindItemByPath(string path)
		{
			// For "1:0" this takes Items[1], then that item's Items[0]. A part that is not a
			// number makes int.Parse throw FormatException.
			RadMenuItem item = null;
			RadMenuItemCollection items = Items;
			foreach (string index in path.Split(':'))
			{
				item = items[int.Parse(index)];
				items = item.Items;
			}
			return item;
		}

		private static string GetItemPath(RadMenuItem item)
		{
			// The item's index within its owner, prefixed by the owner's path: the third child of
			// the first root item gives "0:2". The item must have an Owner.
			string path = item.Owner.Items.IndexOf(item).ToString();
			return item.Owner is RadMenuItem ? GetItemPath((RadMenuItem)item.Owner) + ":" + path : path;
		}

		protected virtual void OnItemClick(RadMenuEventArgs e)
		{
			if (ItemClick != null)
				ItemClick(this, e);
		}

		void IPostBackEventHandler.RaisePostBackEvent(string eventArgument)
		{
			// Throws if this argument was not registered for this UniqueID during Render, so only
			// paths rendered as clickable can raise ItemClick.
			Page.ClientScript.ValidateEvent(UniqueID, eventArgument);
			OnItemClick(new RadMenuEventArgs(FindItemByPath(eventArgument)));
		}

		/// <summary>
		/// Applies the custom attributes that the client script changed: entries of
		/// "path,name,value" joined by ';', each part URI-encoded.
		/// </summary>
		bool IPostBackDataHandler.LoadPostData(string postDataKey, NameValueCollection postCollection)
		{
			// The page matches this key to the hidden input rendered with name UniqueID.
			string state = postCollection[postDataKey];
			if (string.IsNullOrEmpty(state))
				return false;
			// Each part is URI-encoded on its own, so commas and semicolons in values don't break
			// the splits. For example, "0%3a1,color,red" sets Attributes["color"] = "red" on the
			// item at path "0:1".
			foreach (string entry in state.Split(';'))
			{
				string[] parts = entry.Split(',');
				FindItemByPath(HttpUtility.UrlDecode(parts[0])).Attributes[HttpUtility.UrlDecode(parts[1])] = HttpUtility.UrlDecode(parts[2]);
			}
			// Returning false means the page never calls RaisePostDataChangedEvent, which is why
			// that method is empty.
			return false;
		}

		void IPostBackDataHandler.RaisePostDataChangedEvent()
		{
		}

		#endregion

		#region Rendering

		protected override void OnPreRender(EventArgs e)
		{
			base.OnPreRender(e);
			if (ItemTemplate != null)
			{
				// Items that have not had a template instantiated and have no template of their
				// own get the menu's template here.
				foreach (RadMenuItem item in GetAllItems())
				{
					if (!item.TemplateInstantiated && item.ItemTemplate == null)
						item.InstantiateTemplate(ItemTemplate);
				}
			}
			// The returned string is discarded. The call makes the page emit the postback script
			// that the client uses to post item clicks.
			Page.ClientScript.GetPostBackEventReference(this, string.Empty);
		}

		protected override void Render(HtmlTextWriter writer)
		{
			// once a page; at design time there is no request, and no script
			string skinKey = "RadMenuSkin:" + SkinsPath + "/" + Skin;
			// The key is per skin folder, so two menus with the same skin on one request write a
			// single link. At design time the link is always written and nothing is recorded.
			if (DesignMode || !Context.Items.Contains(skinKey))
			{
				if (!DesignMode)
					Context.Items[skinKey] = true;
				writer.AddAttribute(HtmlTextWriterAttribute.Rel, "stylesheet");
				writer.AddAttribute(HtmlTextWriterAttribute.Type, "text/css");
				writer.AddAttribute(HtmlTextWriterAttribute.Href, ResolveUrl(SkinsPath + "/" + Skin + "/styles.css"));
				writer.RenderBeginTag(HtmlTextWriterTag.Link);
				writer.RenderEndTag();
			}

			// Markup: a div with id ClientID and classes "RadMenu RadMenu_Default", around a ul
			// with classes "rmRootGroup rmHorizontal" that holds the items, followed by the hidden
			// input named UniqueID.
			writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID);
			writer.AddAttribute(HtmlTextWriterAttribute.Class, "RadMenu RadMenu_" + Skin);
			writer.RenderBeginTag(HtmlTextWriterTag.Div);
			writer.AddAttribute(HtmlTextWriterAttribute.Class, "rmRootGroup rm" + Flow);
			writer.RenderBeginTag(HtmlTextWriterTag.Ul);
			foreach (RadMenuItem item in Items)
				item.RenderControl(writer);
			writer.RenderEndTag();
			writer.AddAttribute(HtmlTextWriterAttribute.Type, "hidden");
			writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID);
			writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID + "_ClientState");
			writer.AddAttribute(HtmlTextWriterAttribute.Value, string.Empty);
			writer.RenderBeginTag(HtmlTextWriterTag.Input);
			writer.RenderEndTag();
			writer.RenderEndTag();

			// At design time, rendering stops before validation registration and the scripts.
			if (DesignMode)
				return;
			// Registration has to happen during Render. Only enabled items without a NavigateUrl
			// are registered, and only while ItemClick has handlers, so other paths fail
			// validation on postback.
			foreach (RadMenuItem item in GetAllItems())
			{
				if (ItemClick != null && item.Enabled && item.NavigateUrl.Length == 0)
					Page.ClientScript.RegisterForEventValidation(UniqueID, GetItemPath(item));
			}

			if (!Context.Items.Contains(ScriptName))
			{
				Context.Items[ScriptName] = true;
				writer.AddAttribute(HtmlTextWriterAttribute.Src, Page.ClientScript.GetWebResourceUrl(typeof(RadMenu), ScriptName));
				writer.AddAttribute(HtmlTextWriterAttribute.Type, "text/javascript");
				writer.RenderBeginTag(HtmlTextWriterTag.Script);
				writer.RenderEndTag();
			}
			writer.AddAttribute(HtmlTextWriterAttribute.Type, "text/javascript");
			writer.RenderBeginTag(HtmlTextWriterTag.Script);
			// JavaScriptStringEncode with true adds the quotes, e.g. window["RadMenu1"] = new
			// RadMenuClass("RadMenu1", "RadMenu1", false, {...}); the last argument is the
			// serialized [ClientSerializable] properties.
			writer.Write("window[{0}] = new RadMenuClass({0}, {1}, {2}, {3});",
				HttpUtility.JavaScriptStringEncode(ClientID, true),
				HttpUtility.JavaScriptStringEncode(UniqueID, true),
				ItemClick != null ? "true" : "false",
				((IClientObject)this).Serialize());
			writer.RenderEndTag();
		}

		string IClientObject.Serialize()
		{
			return ClientSerializer.Serialize(this);
		}

		#endregion
	}
}
