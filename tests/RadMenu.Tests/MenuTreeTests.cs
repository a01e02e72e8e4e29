/*
 * Checks the server-side RadMenu item tree. It covers how added, removed and moved items get their
 * Owner, Parent, Menu and Level, and how the collection's view state carries edits to a fresh copy
 * of the same declared menu. It also checks how finds search and what Clone copies. Tree renders a
 * collection as one string, and the other test classes use it too.
 */
using System.IO;
using System.Web.UI;
using Telerik.WebControls;
using Xunit;

namespace RadMenu.Tests
{
	/// <summary>
	/// The item tree on the server: its joins, its view state and its finds.
	/// </summary>
	public class MenuTreeTests
	{
		private static RadMenuItem Item(string text)
		{
			RadMenuItem item = new RadMenuItem();
			item.Text = text;
			return item;
		}

		/// <summary>
		/// Builds File(Open) Edit before TrackViewState, so these items act as the declared
		/// baseline and only later changes go into view state; the postback copy is built the same
		/// way so that loaded state applies on top of it.
		/// </summary>
		private static Telerik.WebControls.RadMenu DeclaredMenu()
		{
			Telerik.WebControls.RadMenu menu = new Telerik.WebControls.RadMenu();
			menu.Items.Add(Item("File"));
			menu.Items[0].Items.Add(Item("Open"));
			menu.Items.Add(Item("Edit"));
			((IStateManager)menu.Items).TrackViewState();
			return menu;
		}

		/// <summary>
		/// The items as "Text(children) Text", with (disabled) and the custom attribute Key as [Key].
		/// </summary>
		internal static string Tree(RadMenuItemCollection items)
		{
			string tree = "";
			foreach (RadMenuItem item in items)
			{
				tree += item.Text + (item.Enabled ? "" : "(disabled)") + (item.Attributes["Key"] == null ? "" : "[" + item.Attributes["Key"] + "]");
				if (item.Items.Count > 0)
					tree += "(" + Tree(item.Items) + ")";
				tree += " ";
			}
			return tree.Trim();
		}

		[Fact]
		public void ItemsJoinTheirOwnerMenuAndParentAtEveryLevel()
		{
			Telerik.WebControls.RadMenu menu = DeclaredMenu();
			RadMenuItem file = menu.Items[0], open = file.Items[0];
			RadMenuItem recent = Item("Recent"), first = Item("First");
			recent.Items.Add(first);
			// First has no Menu until its branch joins one.
			Assert.Null(first.Menu);
			open.Items.Add(recent);

			// A root item's Owner and Parent are both the menu, while a child's Owner is its
			// parent item.
			Assert.Same(menu, file.Owner);
			Assert.Same(menu, file.Parent);
			Assert.Equal(0, file.Level);
			Assert.Same(file, open.Owner);
			Assert.Same(file, open.Parent);
			Assert.Equal(1, open.Level);
			Assert.Same(recent, first.Parent);
			Assert.Same(menu, first.Menu);
			// First sits below File at 0, Open at 1 and Recent at 2, so its level is 3.
			Assert.Equal(3, first.Level);
			Assert.Null(menu.Owner);

			// Moving Open to the root level must recompute its subtree, so First drops to level 2
			// and File is left with no child controls.
			file.Items.Remove(open);
			menu.Items.Insert(0, open);
			Assert.Same(menu, open.Parent);
			Assert.Same(menu, open.Owner);
			Assert.Same(open, menu.Items[0]);
			Assert.Same(menu, open.Menu);
			Assert.Equal(0, file.Controls.Count);
			Assert.Equal(2, first.Level);
		}

		[Fact]
		public void ViewStateKeepsChangedAddedAndRemovedItems()
		{
			Telerik.WebControls.RadMenu menu = DeclaredMenu();
			menu.Items[0].Items[0].Text = "Open...";
			menu.Items[1].Enabled = false;
			menu.Items[1].Items.Add(Item("Cut"));
			menu.Items[1].Items.Add(Item("Copy"));
			menu.Items[1].Items[1].Attributes["Key"] = "C";
			menu.Items[1].Items[1].Items.Add(Item("As text"));
			// Removing Cut leaves Copy, with its Key and its child, as Edit's only child.
			menu.Items[1].Items.RemoveAt(0);
			menu.Items.Add(Item("Help"));
			// The saved state goes through LosFormatter and back, as a page's state would, before
			// it is loaded into the fresh menu.
			LosFormatter formatter = new LosFormatter();
			StringWriter state = new StringWriter();
			formatter.Serialize(state, ((IStateManager)menu.Items).SaveViewState());

			Telerik.WebControls.RadMenu postBack = DeclaredMenu();
			((IStateManager)postBack.Items).LoadViewState(formatter.Deserialize(state.ToString()));

			Assert.Equal("File(Open...) Edit(disabled)(Copy[C](As text)) Help", Tree(postBack.Items));
			Assert.Same(postBack, postBack.FindItemByText("As text").Menu);
			Assert.Same(postBack.FindItemByText("Copy"), postBack.FindItemByText("As text").Parent);
		}

		[Fact]
		public void FindsSearchEveryLevelOfTheMenuAndOneLevelOfACollection()
		{
			Telerik.WebControls.RadMenu menu = DeclaredMenu();
			menu.Items[0].Items[0].Items.Add(Item("Recent"));
			menu.Items[0].Items[0].Items[0].Value = "r";
			RadMenuItem recent = menu.Items[0].Items[0].Items[0];

			Assert.Same(recent, menu.FindItemByText("Recent"));
			Assert.Same(recent, menu.FindItemByValue("r"));
			Assert.Null(menu.FindItemByText("Missing"));
			// A collection's find searches only its own level, and Recent is two levels below the
			// root.
			Assert.Null(menu.Items.FindItemByText("Recent"));
			// GetAllItems lists each item before its children, depth first.
			Assert.Equal(new[] { "File", "Open", "Recent", "Edit" }, System.Array.ConvertAll(menu.GetAllItems(), i => i.Text));
		}

		[Fact]
		public void CloneCopiesTheItemAloneWithItsSettings()
		{
			RadMenuItem item = Item("File");
			item.Attributes["Key"] = "F";
			item.GroupSettings.OffsetX = 7;
			item.Items.Add(Item("Open"));
			// The clone keeps the attribute and GroupSettings but none of the child items.
			RadMenuItem clone = item.Clone();

			Assert.Equal("File[F]", Tree(Wrap(clone)));
			Assert.Equal(7, clone.GroupSettings.OffsetX);
			Assert.Empty(clone.Items);
		}

		/// <summary>
		/// Tree takes a collection, so the item is placed in a new menu's Items.
		/// </summary>
		private static RadMenuItemCollection Wrap(RadMenuItem item)
		{
			Telerik.WebControls.RadMenu menu = new Telerik.WebControls.RadMenu();
			menu.Items.Add(item);
			return menu.Items;
		}
	}
}
