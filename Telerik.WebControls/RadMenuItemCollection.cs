/*
 * Keeps an ordered list of menu items for one item container and keeps each item's ID, owner, menu
 * link and view-state tracking in step with the list. Add and Insert both go through AddAt, which
 * inserts the item, sets its ID to "m" plus its index, sets its owner, wires the whole subtree to
 * the menu once one is known, and starts state tracking when the collection is already tracking.
 * View state is saved as an array matched to the items by position, and loading creates new items
 * for extra entries.
 */
using System;
using System.Collections;
using System.Web.UI;
using System.Web;

namespace Telerik.WebControls
{
	public class RadMenuItemCollection : CollectionBase, IStateManager
	{
		private RadMenu _menu;
		private IRadMenuItemContainer _owner;
		private bool _isTrackingViewState = false;

		public RadMenuItemCollection(IRadMenuItemContainer owner)
		{
			_owner = owner;
		}

		internal RadMenu Menu
		{
			get
			{
				return _menu;
			}
		}

		public void Add(RadMenuItem item)
		{
			AddAt(List.Count, item, false);
		}

		public void AddRange(RadMenuItem[] items)
		{
			if (null != items)
			{
				foreach (RadMenuItem item in items)
					Add(item);
			}
		}

		public void Insert(int index, RadMenuItem item)
		{
			AddAt(index, item, true);
		}

		/// <summary>
		/// Insert renumbers every ID because later items shift; for example, inserting at 0 before
		/// m0 and m1 turns them into m1 and m2. Add appends at the end, so only the new item needs
		/// an ID.
		/// </summary>
		private void AddAt(int index, RadMenuItem item, bool regenerateIds)
		{
			List.Insert(index, item);

			GenerateItemId(item);

			if (regenerateIds)
				RegenerateItemsId();

			item.Owner = _owner;

			if (null != _menu)
				SetUpItems(_menu);

			if (_isTrackingViewState)
			{
				((IStateManager)item).TrackViewState();
				item.SetDirty();
			}
		}

		internal void AddDataBoundItem(RadMenuItem item, object dataObject)
		{
			List.Add(item);
			GenerateItemId(item);

			// Passes the menu to the child collection so nested data-bound items can reach it;
			// _menu must already be set by SetUpItems.
			item.Items._menu = _menu;
			if (null == item.Owner)
			{
				item.Owner = _owner;
				_menu.SetUpMenuItem(_owner, item, dataObject, true);
			}

			if (_isTrackingViewState)
			{
				((IStateManager)item).TrackViewState();
				item.SetDirty();
			}
		}

		private void RegenerateItemsId()
		{
			foreach (RadMenuItem item in this)
				GenerateItemId(item);
		}

		private void GenerateItemId(RadMenuItem item)
		{
			// Without a current HTTP request the item's ID is left unchanged.
			if (null != HttpContext.Current)
				item.ID = "m" + IndexOf(item);
		}

		public int IndexOf(RadMenuItem item)
		{
			return List.IndexOf(item);
		}

		public bool Contains(RadMenuItem item)
		{
			return List.Contains(item);
		}

		public void Remove(RadMenuItem item)
		{
			RemoveAt(IndexOf(item));
		}

		public void RemoveAt(int index)
		{
			((Control)_owner).Controls.Remove(this[index]);
			List.RemoveAt(index);
			RegenerateItemsId();
		}

		public void Clear()
		{
			List.Clear();
			((Control)_owner).Controls.Clear();
		}

		public RadMenuItem this[int index]
		{
			get
			{
				return (RadMenuItem)List[index];
			}
			set
			{
				List[index] = value;
			}
		}

		#region IStateManager Members

		bool IStateManager.IsTrackingViewState
		{
			get
			{
				return _isTrackingViewState;
			}
		}

		void IStateManager.LoadViewState(object savedState)
		{
			if (savedState != null)
			{
				object[] tmp = (object[])savedState;
				// Entries are applied to items by position. For 3 items and 5 entries, items 0 to
				// 2 load entries 0 to 2, and entries 3 and 4 are handled below.
				for (int i = Math.Min(this.Count, tmp.Length), j = 0; j < i; j++)
					((IStateManager)this[j]).LoadViewState(tmp[j]);
				for (int j = this.Count; j < tmp.Length; j++)
				{
					if (tmp[j] != null)
					{
						RadMenuItem newItem = new RadMenuItem();
						((IStateManager)newItem).LoadViewState(tmp[j]);
						// The item is added after its state is loaded, so Add can set its ID and
						// owner and, when tracking, mark it dirty so it is saved again.
						this.Add(newItem);
					}
				}
			}
		}

		object IStateManager.SaveViewState()
		{
			int count = List.Count;
			object[] state = new object[count];
			bool saveAll = false;
			for (int i = 0; i < count; i++)
			{
				state[i] = ((IStateManager)List[i]).SaveViewState();
				if (state[i] != null)
					saveAll = true;
			}
			// Returning null when no item has state keeps an unchanged collection out of view
			// state; null slots in a returned array mean that item had nothing to save.
			if (!saveAll)
			{
				return null;
			}
			else
			{
				return state;
			}
		}

		void IStateManager.TrackViewState()
		{
			if (!_isTrackingViewState)
			{
				_isTrackingViewState = true;
				for (int i = this.Count, j = 0; j < i; j++)
					((IStateManager)this[j]).TrackViewState();
			}
		}
		#endregion

		internal void SetUpItems(RadMenu radMenu)
		{
			_menu = radMenu;

			foreach (RadMenuItem item in List)
			{
				// Only items without a menu are set up, but the recursion below reaches every
				// descendant.
				if (null == item.Menu)
				{
					_menu.SetUpMenuItem(_owner, item, null, false);
				}

				item.Items.SetUpItems(radMenu);
			}
		}

		public RadMenuItem FindItemByText(string text)
		{
			foreach (RadMenuItem item in this)
			{
				if (item.Text == text)
				{
					return item;
				}
			}

			return null;
		}

		public RadMenuItem FindItemByValue(string value)
		{
			foreach (RadMenuItem item in this)
			{
				if (item.Value == value)
				{
					return item;
				}
			}

			return null;
		}

		public RadMenuItem FindItemByUrl(string url)
		{
			foreach (RadMenuItem item in this)
			{
				// Compares the resolved URL, so the argument must be given in resolved form.
				if (item.ResolveUrl(item.NavigateUrl) == url)
				{
					return item;
				}
			}

			return null;
		}
	}
}
