/*
 * Runs a modal builder that edits the menu's items in place through a tree view and a property
 * grid. Each tree node's Tag holds its RadMenuItem. Every add, remove, rename or drag updates both
 * the item collections and the tree. On load, deep copies of the items go into savedItems. Any
 * close other than OK clears the menu's items and copies the snapshot back, so the restored items
 * are copies, not the original objects.
 */
using System;
using System.Resources;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel.Design;
using System.Web.UI.Design;
using System.Web.UI;

namespace Telerik.WebControls.Design
{
	internal class RadMenuEditorForm : Telerik.WebControls.Design.Menu.ControlBuilderForm
	{
		private RadMenu menu;
		/// <summary>
		/// The snapshot collection belongs to a separate, throwaway RadMenu, so the copies are
		/// never attached to the menu being edited.
		/// </summary>
		private RadMenuItemCollection savedItems = new RadMenu().Items;

		public RadMenuEditorForm(RadMenu menu):base()
		{
			this.menu = menu;
			InitializeComponent();
		}
		#region Events
		private void CreateNodesFromItems(RadMenuItemCollection items, TreeNodeCollection nodes)
		{
			foreach(RadMenuItem item in items)
			{
				// Items with empty text are labelled with their ID instead.
				TreeNode node = new TreeNode((item.Text == string.Empty)? item.ID : item.Text);
				node.Tag = item;
				nodes.Add(node);
				CreateNodesFromItems(item.Items, node.Nodes);
			}
		}
		private static void CopyItems(RadMenuItemCollection source, RadMenuItemCollection destination)
		{
			foreach(RadMenuItem item in source)
			{
				RadMenuItem copy = item.Clone();
				// The ID is copied explicitly onto each clone, and the children are cloned
				// recursively under the copy.
				copy.ID = item.ID;
				destination.Add(copy);
				CopyItems(item.Items, copy.Items);
			}
		}
		private void TreeView_AfterSelect(object sender, TreeViewEventArgs e)
		{			
			propertyGrid.SelectedObject = e.Node.Tag;
			propertyGrid.Update();
		}
		#endregion

		#region Methods

		protected void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(RadMenuEditorForm));
			this.SuspendLayout();

			this.propertyGrid.HelpVisible = true;
			this.propertyGrid.Name = "propertyGrid";
			this.propertyGrid.ToolbarVisible = true;
			this.propertyGrid.PropertyValueChanged += new PropertyValueChangedEventHandler(propertyGrid_PropertyValueChanged);


			this.treeView.Name = "treeView";
			this.treeView.KeyUp += new KeyEventHandler(treeView_KeyUp);
			this.treeView.AfterSelect += new TreeViewEventHandler(this.TreeView_AfterSelect);
			this.treeView.AfterLabelEdit += new NodeLabelEditEventHandler(this.treeView_AfterLabelEdit);
      
			
			this.btnOK.Name = "btnOK";
			this.btnOK.Click += new EventHandler(this.btnOK_Click);
     
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Click+=new EventHandler(btnCancel_Click);

			this.addRootItemButton.Name = "addRootItemButton";
			this.addRootItemButton.Click += new EventHandler(this.addRootItemButton_Click);
      
			this.addChildItemButton.Name = "addChildItemButton";
			this.addChildItemButton.Click += new EventHandler(this.addChildItemButton_Click);
      
			this.removeButton.Name = "removeButton";
			this.removeButton.Click += new EventHandler(this.removeButton_Click);

			this.btnClose.Name = "btnClose";
			this.btnClose.Click+=new EventHandler(btnClose_Click);

			this.label1.Name = "label1";
			this.label1.Text = "RadMenu Builder";

			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            

			this.ClientSize = new System.Drawing.Size(600, 425);
			this.Name = "RadMenuEditorForm";
			this.Load += new System.EventHandler(this.RadMenuEditorForm_Load);

			this.ResumeLayout(false);
		}

		// the items are edited in place: a dialog closed without OK puts back the ones it found
		protected override void OnClosed(EventArgs e)
		{
			if(this.DialogResult != DialogResult.OK)
			{
				menu.Items.Clear();
				CopyItems(savedItems, menu.Items);
			}
			base.OnClosed(e);
		}

		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );
		}
		#endregion

		#region Event Handlers
		private void treeView_KeyUp(object sender, KeyEventArgs e)
		{
			if (e.KeyCode == Keys.F2 && treeView.SelectedNode!=null)
			{
				treeView.SelectedNode.BeginEdit();
				e.Handled = true;
			}
		}
		private void treeView_AfterLabelEdit(object sender, NodeLabelEditEventArgs e)
		{
			// A cancelled label edit gives a null label. That, or an empty label, leaves both the
			// item and the node unchanged.
			if(e.Label != string.Empty && e.Label != null)
			{
				RadMenuItem item = (RadMenuItem)e.Node.Tag;
				item.Text = e.Label;
				e.Node.Text = e.Label;
				propertyGrid.SelectedObject = e.Node.Tag;
				propertyGrid.Update();
			}
		}
		private void RadMenuEditorForm_Load(object sender, System.EventArgs e)
		{
			CopyItems(menu.Items, savedItems);
			CreateNodesFromItems(menu.Items, treeView.Nodes);

			if(treeView.Nodes.Count > 0)
			{
				// Selecting the first node fires AfterSelect, which shows that item in the
				// property grid.
				treeView.SelectedNode = treeView.Nodes[0];
			}

			this.treeView.Focus();
		}
		private void btnOK_Click(object sender, EventArgs e)
		{
			this.DialogResult = DialogResult.OK;
			this.Close();
		}
		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			this.DialogResult = DialogResult.Cancel;
			this.Close();
		}
		private void addRootItemButton_Click(object sender, EventArgs e)
		{
			RadMenuItem item = new RadMenuItem();
			// The item is added before its text is set, so the count includes it: the third root
			// becomes "Root RadMenuItem 3".
			menu.Items.Add(item);			
			item.Text = "Root RadMenuItem " + menu.Items.Count;
			
			TreeNode node = new TreeNode(item.Text);
			node.Tag = item;
			treeView.Nodes.Add(node);
			// Selecting the new node shows it in the property grid. Adding a child, by contrast,
			// keeps the parent selected.
			treeView.SelectedNode = treeView.Nodes[ treeView.Nodes.Count - 1];
		}
		private void addChildItemButton_Click(object sender, System.EventArgs e)
		{
			if(treeView.SelectedNode == null)
			{
				return;
			}
			RadMenuItem owner = (RadMenuItem)treeView.SelectedNode.Tag;
			RadMenuItem item = new RadMenuItem();
			owner.Items.Add(item);
			item.Text = "Child RadMenuItem " + owner.Items.Count;
			TreeNode node = new TreeNode(item.Text);	
			node.Tag = item;
			treeView.SelectedNode.Nodes.Add(node);
			treeView.SelectedNode.Expand();
			
		}
		private void removeButton_Click(object sender, EventArgs e)
		{
			TreeNode node = treeView.SelectedNode;
			if(node == null)
			{
				return;
			}
			RadMenuItem item = (RadMenuItem)node.Tag;
			// A node without a parent is a root item and comes out of the menu's own collection.
			// Child nodes and their items go with it.
			if(node.Parent == null)
			{
				menu.Items.Remove(item);
			}
			else
			{
				RadMenuItemCollection coll = ((RadMenuItem)node.Parent.Tag).Items;
				coll.Remove(item);
			}
			node.Remove();
		}
		private void btnClose_Click(object sender, System.EventArgs e)
		{
			this.DialogResult = DialogResult.Cancel;
			this.Close();
		}
		private void propertyGrid_PropertyValueChanged(object s, PropertyValueChangedEventArgs e)
		{
			if(e.ChangedItem.Label =="Text")
			{
				// This mirrors a Text change from the grid into the selected node's label.
				treeView.SelectedNode.Text = (string)e.ChangedItem.Value;
			}
		}

		
		
		#endregion

		#region Drag/Drop handlers

		protected override void PerformDragDrop(TreeNode sourceNode, TreeNode destinationNode)
		{
			RadMenuItem source = (RadMenuItem)sourceNode.Tag;
			RadMenuItem destination = (RadMenuItem)destinationNode.Tag;
			// The item is detached from its current owner before being appended, so it never sits
			// in two collections.
			source.Owner.Items.Remove(source);
			destination.Items.Add(source);
		}

		protected override void MakeChild(object source, object destination)
		{
			RadMenuItem src = (RadMenuItem)source;
			RadMenuItem dest = (RadMenuItem)destination;
			src.Owner.Items.Remove(src);
			dest.Items.Add(src);
		}

		protected override void MakeSibling(int index, object source, object destination)	
		{
			MoveItemAt(index, source, destination);
		}

		private void MoveItemAt(int index, object source, object destination)
		{
			RadMenuItem src = (RadMenuItem)source;
			RadMenuItem dest = (RadMenuItem)destination;
			// The item is removed before inserting, so index counts positions after the removal. A
			// null destination means root level.
			src.Owner.Items.Remove(src);
			if(dest != null)
			{
				dest.Items.Insert(index, src);
			}
			else
			{
				menu.Items.Insert(index, src);
			}
		}

		protected override void MoveDown(int index, object source, object destination)	
		{
			MoveItemAt(index, source, destination);
		}

		protected override void MoveUp(int index, object source, object destination)	
		{
			MoveItemAt(index, source, destination);
		}		
		#endregion
	}
}
