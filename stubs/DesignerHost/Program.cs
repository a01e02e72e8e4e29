// Stand-in for the Visual Studio designer host, which can't run here (Mono's
// System.Web.UI.Design is not implemented): it opens the "Build RadMenu..." dialog on a menu
// the way RadMenuDesigner.EditMenuItems does, and after OK prints the menu's items.
using System;
using System.Windows.Forms;

namespace Telerik.WebControls.Design
{
	internal class Program
	{
		private static RadMenuItem Item(string text, params RadMenuItem[] children)
		{
			RadMenuItem item = new RadMenuItem();
			item.Text = text;
			item.Items.AddRange(children);
			return item;
		}

		private static void Print(RadMenuItemCollection items)
		{
			foreach (RadMenuItem item in items)
			{
				Console.WriteLine(new string(' ', 2 * item.Level) + item.Text);
				Print(item.Items);
			}
		}

		[STAThread]
		private static int Main()
		{
			RadMenu menu = new RadMenu();
			menu.Items.Add(Item("File", Item("New"), Item("Open", Item("Recent")), Item("Exit")));
			menu.Items.Add(Item("Edit", Item("Cut"), Item("Copy"), Item("Paste")));
			menu.Items.Add(Item("Help"));

			RadMenuEditorForm form = new RadMenuEditorForm(menu);
			if (form.ShowDialog() != DialogResult.OK)
			{
				Console.WriteLine("Cancelled");
				return 1;
			}
			Print(menu.Items);
			return 0;
		}
	}
}
