/*
 * Drives the RadMenuEditorForm dialog over a live RadMenu by pressing its named buttons and
 * editing its tree, and checks the menu's item tree after each step through MenuTreeTests.Tree.
 * Each press also pumps the message loop, so the form has handled the click before the next
 * assertion. A second dialog ends with Cancel, and the test checks that its add and remove leave
 * the menu as the first dialog's OK left it.
 */
using System.Reflection;
using System.Windows.Forms;
using Telerik.WebControls;
using Telerik.WebControls.Design;
using Xunit;

namespace RadMenu.Tests
{
	/// <summary>
	/// The "Build RadMenu..." dialog driven over a menu, as its buttons and tree are used (under Xvfb).
	/// </summary>
	public class BuilderTests
	{
		[Fact]
		public void BuilderEditsTheMenusItems()
		{
			Telerik.WebControls.RadMenu menu = new Telerik.WebControls.RadMenu();
			RadMenuItem file = new RadMenuItem();
			file.Text = "File";
			menu.Items.Add(file);
			RadMenuEditorForm form = new RadMenuEditorForm(menu);
			form.Show();
			Application.DoEvents();
			TreeView tree = (TreeView)form.Controls["treeView"];
			PropertyGrid grid = (PropertyGrid)form.Controls["propertyGrid"];
			Assert.Equal("File", tree.Nodes[0].Text);
			Assert.Same(file, grid.SelectedObject);

			Press(form, "addRootItemButton");
			Press(form, "addRootItemButton");
			// The expected names number the two new root items 2 and 3, after File.
			Assert.Equal("File Root RadMenuItem 2 Root RadMenuItem 3", MenuTreeTests.Tree(menu.Items));
			tree.SelectedNode = tree.Nodes[0];
			Press(form, "addChildItemButton");
			Assert.Equal("File(Child RadMenuItem 1) Root RadMenuItem 2 Root RadMenuItem 3", MenuTreeTests.Tree(menu.Items));

			// OnAfterLabelEdit is protected, so it is invoked through reflection to finish a label
			// edit on node 1 without an edit box; the expected tree shows that the edit renames
			// the menu item too.
			typeof(TreeView).GetMethod("OnAfterLabelEdit", BindingFlags.Instance | BindingFlags.NonPublic)
				.Invoke(tree, new object[] { new NodeLabelEditEventArgs(tree.Nodes[1], "Edit") });
			Assert.Equal("File(Child RadMenuItem 1) Edit Root RadMenuItem 3", MenuTreeTests.Tree(menu.Items));

			// Node 2 is Root RadMenuItem 3, and the steps below act on it: it moves above Edit,
			// becomes File's last child, swaps with Child RadMenuItem 1 and back, then returns to
			// the root level.
			tree.SelectedNode = tree.Nodes[2];
			Press(form, "moveUpButton");
			Assert.Equal("File(Child RadMenuItem 1) Root RadMenuItem 3 Edit", MenuTreeTests.Tree(menu.Items));
			Press(form, "makeChildButton");
			Assert.Equal("File(Child RadMenuItem 1 Root RadMenuItem 3) Edit", MenuTreeTests.Tree(menu.Items));
			Press(form, "moveUpButton");
			Assert.Equal("File(Root RadMenuItem 3 Child RadMenuItem 1) Edit", MenuTreeTests.Tree(menu.Items));
			Press(form, "moveDownButton");
			Assert.Equal("File(Child RadMenuItem 1 Root RadMenuItem 3) Edit", MenuTreeTests.Tree(menu.Items));
			Press(form, "makeSiblingButton");
			Assert.Equal("File(Child RadMenuItem 1) Root RadMenuItem 3 Edit", MenuTreeTests.Tree(menu.Items));
			// After makeSibling the item's Owner is the menu again, not File.
			Assert.Same(menu, menu.Items[1].Owner);
			Press(form, "removeButton");
			Assert.Equal("File(Child RadMenuItem 1) Edit", MenuTreeTests.Tree(menu.Items));

			Press(form, "btnOK");
			Assert.Equal(DialogResult.OK, form.DialogResult);

			form = new RadMenuEditorForm(menu);
			form.Show();
			Application.DoEvents();
			tree = (TreeView)form.Controls["treeView"];
			Press(form, "addRootItemButton");
			tree.SelectedNode = tree.Nodes[0];
			Press(form, "removeButton");
			Press(form, "btnCancel");
			Assert.Equal("File(Child RadMenuItem 1) Edit", MenuTreeTests.Tree(menu.Items));
		}

		/// <summary>
		/// Clicks a button found by its control name, then runs DoEvents so that the handler's
		/// effects are visible to the caller.
		/// </summary>
		private static void Press(Form form, string button)
		{
			((Button)form.Controls[button]).PerformClick();
			Application.DoEvents();
		}
	}
}
