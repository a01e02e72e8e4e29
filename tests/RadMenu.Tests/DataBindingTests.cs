/*
 * Binds RadMenu instances to in-memory DataSets, DataViews and arrays and checks the resulting
 * items through MenuTreeTests.Tree. When DataFieldID and DataFieldParentID are set, a row goes
 * under the row whose Id equals its ParentId, and a null ParentId makes it a root. In the flat
 * tests, each row or object becomes one root item.
 */
using System;
using System.Data;
using Telerik.WebControls;
using Xunit;

namespace RadMenu.Tests
{
	/// <summary>
	/// RadMenu.DataBind through MenuDataBinder: hierarchical from a table of rows with a parent
	/// column, flat otherwise.
	/// </summary>
	public class DataBindingTests
	{
		/// <summary>
		/// The Links table of the HierarchicalBinding pages' database.
		/// </summary>
		private static DataSet Links()
		{
			DataSet links = new DataSet();
			DataTable table = links.Tables.Add("Links");
			table.Columns.Add("Id", typeof(int));
			table.Columns.Add("ParentId", typeof(int));
			table.Columns.Add("Text", typeof(string));
			// Rows 1 and 4 have no parent and become roots; Grid, row 5, comes last but belongs
			// under Products, after Menu.
			table.Rows.Add(1, null, "Products");
			table.Rows.Add(2, 1, "Menu");
			table.Rows.Add(3, 2, "Examples");
			table.Rows.Add(4, null, "Support");
			table.Rows.Add(5, 1, "Grid");
			return links;
		}

		private static Telerik.WebControls.RadMenu HierarchicalMenu(object dataSource)
		{
			Telerik.WebControls.RadMenu menu = new Telerik.WebControls.RadMenu();
			menu.DataTextField = "Text";
			menu.DataFieldID = "Id";
			menu.DataFieldParentID = "ParentId";
			menu.DataSource = dataSource;
			return menu;
		}

		[Fact]
		public void LinksBoundAsTheHierarchicalBindingPageDoesGiveTheTree()
		{
			Telerik.WebControls.RadMenu menu = HierarchicalMenu(Links());
			menu.DataBind();

			// Traced: Products holds Menu, which holds Examples, then Grid; Support is the second
			// root.
			Assert.Equal("Products(Menu(Examples) Grid) Support", MenuTreeTests.Tree(menu.Items));
			RadMenuItem examples = menu.FindItemByText("Examples");
			// Root items are at level 0, so Examples, two parents down, is at level 2.
			Assert.Equal(2, examples.Level);
			Assert.Same(menu.FindItemByText("Menu"), examples.Parent);
			Assert.Same(menu, examples.Menu);
		}

		[Fact]
		public void DataViewIsBoundWithTheRowsItShows()
		{
			// The filter drops Grid, row 5, so the bound tree has the view's rows only.
			DataView view = new DataView(Links().Tables[0], "Id <> 5", "Id", DataViewRowState.CurrentRows);
			Telerik.WebControls.RadMenu menu = HierarchicalMenu(view);
			menu.DataBind();

			Assert.Equal("Products(Menu(Examples)) Support", MenuTreeTests.Tree(menu.Items));
		}

		[Fact]
		public void MissingIdOrParentColumnIsRefused()
		{
			Telerik.WebControls.RadMenu menu = HierarchicalMenu(Links());
			// A column name that is not in the table makes DataBind throw ArgumentException, for
			// the parent field and for the id field alike.
			menu.DataFieldParentID = "Parent";
			Assert.Throws<ArgumentException>(() => menu.DataBind());
			menu.DataFieldParentID = "ParentId";
			menu.DataFieldID = "Key";
			Assert.Throws<ArgumentException>(() => menu.DataBind());
		}

		[Fact]
		public void FlatBindingSetsTextValueAndUrlFromTheFields()
		{
			DataSet data = Links();
			DataTable pages = data.Tables.Add("Pages");
			pages.Columns.Add("Title", typeof(string));
			pages.Columns.Add("Code", typeof(string));
			pages.Columns.Add("Url", typeof(string));
			pages.Rows.Add("Home", "h", "~/Default.aspx");
			pages.Rows.Add("About", "a", "~/About.aspx");
			Telerik.WebControls.RadMenu menu = new Telerik.WebControls.RadMenu();
			menu.DataSource = data;
			// DataMember picks the Pages table from a DataSet that also holds Links.
			menu.DataMember = "Pages";
			menu.DataTextField = "Title";
			menu.DataValueField = "Code";
			menu.DataNavigateUrlField = "Url";
			// The format wraps each text, so Home becomes [Home].
			menu.DataTextFormatString = "[{0}]";
			menu.DataBind();

			Assert.Equal("[Home] [About]", MenuTreeTests.Tree(menu.Items));
			Assert.Equal("a", menu.Items[1].Value);
			Assert.Equal("~/About.aspx", menu.Items[1].NavigateUrl);
		}

		[Fact]
		public void FlatBindingOfPlainObjectsUsesTheirText()
		{
			Telerik.WebControls.RadMenu menu = new Telerik.WebControls.RadMenu();
			// Without DataTextField, each string becomes an item's text.
			menu.DataSource = new[] { "One", "Two" };
			menu.DataBind();

			Assert.Equal("One Two", MenuTreeTests.Tree(menu.Items));

			menu = new Telerik.WebControls.RadMenu();
			// The null Url of the second object gives an empty NavigateUrl, as the check below
			// shows.
			menu.DataSource = new[] { new { Title = "Home", Url = "~/Default.aspx" }, new { Title = "Soon", Url = (string)null } };
			menu.DataTextField = "Title";
			menu.DataNavigateUrlField = "Url";
			menu.DataBind();
			Assert.Equal("Home Soon", MenuTreeTests.Tree(menu.Items));
			Assert.Equal(string.Empty, menu.Items[1].NavigateUrl);
		}
	}
}
