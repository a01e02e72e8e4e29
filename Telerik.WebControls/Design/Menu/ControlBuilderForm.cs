/*
 * A borderless dialog for editing an item hierarchy shown as a TreeView, with a PropertyGrid
 * beside it. Drag and drop and the move, make-child and make-sibling buttons change the TreeNodes
 * first. Each change is then reported through an empty protected virtual hook that gets the node
 * Tags, so a subclass can apply the same change to its own objects. A DragCue label inside the
 * tree shows the dragged node's text during a drag. On load, the form's outline is cut from a
 * background image through BitmapToRegion, and dragging the form surface or the title label moves
 * the window.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;

namespace Telerik.WebControls.Design.Menu
{
	public partial class ControlBuilderForm : System.Windows.Forms.Form
	{
		#region Custom drag and drop feedback
				
		/// <summary>
		/// A see-through label floating over the tree during a drag; it draws only its text, half
		/// transparent, and no background.
		/// </summary>
		private class DragCue : Label 
		{
			public DragCue()
			{
				SetStyle(ControlStyles.DoubleBuffer, false);
			}
			
			[Browsable(true)]
			public override string Text 
			{
				get 
				{
					return base.Text;
				}

				set 
				{
					base.Text = value;
					Invalidate();
				}
			}
			
			/// <summary>
			/// Hides Control.Invalidate so setting Text also invalidates the parent's area under
			/// the label; the parent repaints there, and because this control draws no background,
			/// that repaint is what erases the old text.
			/// </summary>
			protected void Invalidate() 
			{
				if (Parent != null) 
				{
					Parent.Invalidate(Bounds);
				}
				base.Invalidate();
			}
	
			protected override CreateParams CreateParams 
			{
			
				get 
				{
					CreateParams cp = base.CreateParams;
					// 0x20 is the WS_EX_TRANSPARENT extended window style, so siblings beneath are
					// painted first and show through.
					cp.ExStyle |= 0x00000020;
					return cp;
				}
			}

			protected override void OnPaintBackground(PaintEventArgs e) 
			{
			}
	
			protected override void OnPaint(PaintEventArgs e) 
			{
				// Alpha 128 blends the ForeColor about half way with what the parent painted
				// underneath.
				using (SolidBrush brush = new SolidBrush(Color.FromArgb(128, this.ForeColor))) 
				{
					e.Graphics.DrawString(Text, this.Font, brush, 0, 0);
				}
			}
		}		

		#endregion
				
		private System.ComponentModel.IContainer components;

		protected System.Windows.Forms.PropertyGrid propertyGrid;
		protected System.Windows.Forms.TreeView treeView;
		protected System.Windows.Forms.ToolTip toolTip;

		protected ImageButton btnOK;
		protected ImageButton btnCancel;		
		
		protected ImageButton addRootItemButton;
		protected ImageButton addChildItemButton;
		protected ImageButton removeButton;
		protected ImageButton btnClose;

		protected System.Windows.Forms.Label label1;
		protected ImageButton makeChildButton;
		protected ImageButton makeSiblingButton;
		protected ImageButton moveDownButton;
		protected ImageButton moveUpButton;

		/// <summary>
		/// Offset added to the screen cursor position to get the form's new Location while the left
		/// button is held.
		/// </summary>
		protected Point mouseOffset;

		private DragCue dragCue;

		public ControlBuilderForm()
		{
			InitializeComponent();			
		}

		protected override void Dispose( bool disposing ) 
		{
			if(disposing)
			{
				if(components != null)
				{
					components.Dispose();
				}
			}

			base.Dispose(disposing);
		}
					
		private void InitializeComponent() 
		{
			this.components = new System.ComponentModel.Container();
			this.treeView = new System.Windows.Forms.TreeView();
			this.propertyGrid = new System.Windows.Forms.PropertyGrid();
			this.toolTip = new System.Windows.Forms.ToolTip(components);
			this.label1 = new System.Windows.Forms.Label();
			this.moveUpButton = new ImageButton();
			this.moveDownButton = new ImageButton();
			this.makeSiblingButton = new ImageButton();
			this.makeChildButton = new ImageButton();
			this.btnClose = new ImageButton();
			this.removeButton = new ImageButton();
			this.addChildItemButton = new ImageButton();
			this.addRootItemButton = new ImageButton();
			this.btnCancel = new ImageButton();
			this.btnOK = new ImageButton();
			this.SuspendLayout();
			// 
			// treeView
			// 
			this.treeView.AllowDrop = true;
			this.treeView.BackColor = System.Drawing.Color.FromArgb(212, 212, 195);
			this.treeView.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.treeView.HideSelection = false;
			this.treeView.LabelEdit = true;
			this.treeView.Location = new System.Drawing.Point(8, 72);
			this.treeView.Name = "treeView";
			this.treeView.Size = new System.Drawing.Size(280, 311);
			this.treeView.TabIndex = 4;
			this.treeView.DragDrop += new System.Windows.Forms.DragEventHandler(this.treeView_DragDrop);
			this.treeView.DragOver += new System.Windows.Forms.DragEventHandler(this.treeView_DragOver);
			this.treeView.DragLeave += new System.EventHandler(this.treeView_DragLeave);
			this.treeView.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView_AfterSelect);
			this.treeView.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.treeView_ItemDrag);
			// 
			// propertyGrid
			// 
			this.propertyGrid.LineColor = System.Drawing.SystemColors.ScrollBar;
			this.propertyGrid.Location = new System.Drawing.Point(296, 40);
			this.propertyGrid.Name = "propertyGrid";
			this.propertyGrid.Size = new System.Drawing.Size(299, 344);
			this.propertyGrid.TabIndex = 5;
			// 
			// label1
			// 
			this.label1.BackColor = System.Drawing.Color.Transparent;
			this.label1.Font = new System.Drawing.Font("Arial", 11, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, ((System.Byte)(204)));
			this.label1.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51);
			this.label1.Location = new System.Drawing.Point(24, 16);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(120, 16);
			this.label1.TabIndex = 15;
			this.label1.MouseDown += new System.Windows.Forms.MouseEventHandler(this.label1_MouseDown);
			this.label1.MouseMove += new System.Windows.Forms.MouseEventHandler(this.label1_MouseMove);
			// 
			// moveUpButton
			// 
			this.moveUpButton.BackgroundImageSrc = "moveUp.png";
			this.moveUpButton.ClickImageSrc = "moveUpPress.png";
			this.moveUpButton.DisabledImageSrc = "moveUpDisabled.png";
			this.moveUpButton.HoverImageSrc = "moveUpHover.png";
			this.moveUpButton.Location = new System.Drawing.Point(167, 46);
			this.moveUpButton.Name = "moveUpButton";
			this.moveUpButton.Size = new System.Drawing.Size(25, 25);
			this.moveUpButton.TabIndex = 21;
			this.toolTip.SetToolTip(this.moveUpButton, "Move the item up amongst its siblings");
			this.moveUpButton.Click += new System.EventHandler(this.moveUpButton_Click);
			// 
			// moveDownButton
			// 
			this.moveDownButton.BackgroundImageSrc = "moveDown.png";
			this.moveDownButton.ClickImageSrc = "moveDownPress.png";
			this.moveDownButton.DisabledImageSrc = "moveDownDisabled.png";
			this.moveDownButton.HoverImageSrc = "moveDownHover.png";
			this.moveDownButton.Location = new System.Drawing.Point(198, 46);
			this.moveDownButton.Name = "moveDownButton";
			this.moveDownButton.Size = new System.Drawing.Size(25, 25);
			this.moveDownButton.TabIndex = 20;
			this.toolTip.SetToolTip(this.moveDownButton, "Move the item down amongst its siblings");
			this.moveDownButton.Click += new System.EventHandler(this.moveDownButton_Click);
			// 
			// makeSiblingButton
			// 
			this.makeSiblingButton.BackgroundImageSrc = "makeSibling.png";
			this.makeSiblingButton.ClickImageSrc = "makeSiblingPress.png";
			this.makeSiblingButton.DisabledImageSrc = "makeSiblingDisabled.png";
			this.makeSiblingButton.HoverImageSrc = "makeSiblingHover.png";
			this.makeSiblingButton.Location = new System.Drawing.Point(105, 46);
			this.makeSiblingButton.Name = "makeSiblingButton";
			this.makeSiblingButton.Size = new System.Drawing.Size(25, 25);
			this.makeSiblingButton.TabIndex = 19;
			this.toolTip.SetToolTip(this.makeSiblingButton, "Make the selected item a sibling of its parent");
			this.makeSiblingButton.Click += new System.EventHandler(this.makeSiblingButton_Click);
			// 
			// makeChildButton
			// 
			this.makeChildButton.BackgroundImageSrc = "makeChild.png";
			this.makeChildButton.ClickImageSrc = "makeChildPress.png";
			this.makeChildButton.DisabledImageSrc = "makeChildDisabled.png";
			this.makeChildButton.HoverImageSrc = "makeChildHover.png";
			this.makeChildButton.Location = new System.Drawing.Point(136, 46);
			this.makeChildButton.Name = "makeChildButton";
			this.makeChildButton.Size = new System.Drawing.Size(25, 25);
			this.makeChildButton.TabIndex = 18;
			this.toolTip.SetToolTip(this.makeChildButton, "Make the selected item child of its preceding sibling ");
			this.makeChildButton.Click += new System.EventHandler(this.makeChildButton_Click);
			// 
			// btnClose
			// 
			this.btnClose.BackgroundImageSrc = "close.png";
			this.btnClose.ClickImageSrc = "closePress.png";
			this.btnClose.DisabledImageSrc = null;
			this.btnClose.HoverImageSrc = "closeHover.png";
			this.btnClose.Location = new System.Drawing.Point(564, 8);
			this.btnClose.Name = "btnClose";
			this.btnClose.Size = new System.Drawing.Size(29, 25);
			this.btnClose.TabIndex = 14;
			// 
			// removeButton
			// 
			this.removeButton.BackgroundImageSrc = "remove.png";
			this.removeButton.ClickImageSrc = "removePress.png";
			this.removeButton.DisabledImageSrc = null;
			this.removeButton.HoverImageSrc = "removeHover.png";
			this.removeButton.Location = new System.Drawing.Point(74, 46);
			this.removeButton.Name = "removeButton";
			this.removeButton.Size = new System.Drawing.Size(25, 25);
			this.removeButton.TabIndex = 13;
			this.toolTip.SetToolTip(this.removeButton, "Remove selected item");
			// 
			// addChildItemButton
			// 
			this.addChildItemButton.BackgroundImageSrc = "addChild.png";
			this.addChildItemButton.ClickImageSrc = "addChildPress.png";
			this.addChildItemButton.DisabledImageSrc = null;
			this.addChildItemButton.HoverImageSrc = "addChildHover.png";
			this.addChildItemButton.Location = new System.Drawing.Point(43, 46);
			this.addChildItemButton.Name = "addChildItemButton";
			this.addChildItemButton.Size = new System.Drawing.Size(25, 25);
			this.addChildItemButton.TabIndex = 16;
			this.toolTip.SetToolTip(this.addChildItemButton, "Add child item");
			// 
			// addRootItemButton
			// 
			this.addRootItemButton.BackgroundImageSrc = "addRoot.png";
			this.addRootItemButton.ClickImageSrc = "addRootPress.png";
			this.addRootItemButton.DisabledImageSrc = null;
			this.addRootItemButton.HoverImageSrc = "addRootHover.png";
			this.addRootItemButton.Location = new System.Drawing.Point(12, 46);
			this.addRootItemButton.Name = "addRootItemButton";
			this.addRootItemButton.Size = new System.Drawing.Size(25, 25);
			this.addRootItemButton.TabIndex = 17;
			this.toolTip.SetToolTip(this.addRootItemButton, "Add root item");
			// 
			// btnCancel
			// 
			this.btnCancel.BackgroundImageSrc = "cancel.png";
			this.btnCancel.ClickImageSrc = "cancelPress.png";
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.DisabledImageSrc = null;
			this.btnCancel.HoverImageSrc = "cancelHover.png";
			this.btnCancel.Location = new System.Drawing.Point(480, 389);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(93, 27);
			this.btnCancel.TabIndex = 11;
			// 
			// btnOK
			// 
			this.btnOK.BackgroundImageSrc = "ok.png";
			this.btnOK.ClickImageSrc = "okPress.png";
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.DisabledImageSrc = null;
			this.btnOK.HoverImageSrc = "okHover.png";
			this.btnOK.Location = new System.Drawing.Point(368, 389);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(93, 27);
			this.btnOK.TabIndex = 10;
			// 
			// ControlBuilderForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(600, 425);
			this.Controls.Add(this.moveUpButton);
			this.Controls.Add(this.moveDownButton);
			this.Controls.Add(this.makeSiblingButton);
			this.Controls.Add(this.makeChildButton);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.btnClose);
			this.Controls.Add(this.removeButton);
			this.Controls.Add(this.addChildItemButton);
			this.Controls.Add(this.addRootItemButton);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.btnOK);
			this.Controls.Add(this.propertyGrid);
			this.Controls.Add(this.treeView);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
			this.Name = "ControlBuilderForm";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "RadMenu Builder";
			this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.ControlBuilderForm_MouseMove);
			this.MouseDown += new System.Windows.Forms.MouseEventHandler(this.ControlBuilderForm_MouseDown);
			this.Load += new System.EventHandler(this.ControlBuilderForm_Load);
			this.ResumeLayout(false);
		}

		private void treeView_ItemDrag(object sender, ItemDragEventArgs e)
		{
			// Set the drag node and initiate the DragDrop
			DoDragDrop(e.Item, DragDropEffects.Move);
		}

		private void treeView_DragOver(object sender, DragEventArgs e)
		{
			if (e.Data.GetDataPresent("System.Windows.Forms.TreeNode", false))
			{
				// Drops are only accepted for TreeNode data, so drags from outside the tree are
				// refused.
				e.Effect = DragDropEffects.Copy | DragDropEffects.Move | DragDropEffects.Scroll;

				TreeNode dest = GetDragDestinationNode(e);
				TreeNode source = GetDragSourceNode(e);

				//Dropping onto nothing, onto the same item or onto a child are invalid
				if (dest == null || dest.Tag == source.Tag || ChildOf(source, dest))
				{
					e.Effect = DragDropEffects.None; 
					dragCue.Visible = false;
					return;
				}

				// Selecting and expanding the hovered node is the drop-target feedback, and it
				// lets the user reach deeper levels.
				dest.Expand();
				dest.EnsureVisible();
				treeView.SelectedNode = dest;
				
				dragCue.Visible = true;

				// The cue sits 10 pixels up and left of the cursor, in treeView client
				// coordinates, because the cue is a child of treeView.
				Point cuePosition = treeView.PointToClient(new Point(e.X - 10, e.Y - 10));
				// Text is reset only when the cue moves, because setting Text triggers repaints of
				// the label and the tree under it.
				if (cuePosition != dragCue.Location) 
				{
					dragCue.Location = cuePosition;
					dragCue.Text = source.Text;
				}
			}
			else
			{
				e.Effect = DragDropEffects.None;
			}
		}
		
		/// <summary>
		/// Walks up from child's ancestors and returns true when parent is one of them, for example
		/// a grandchild of parent; a node is not counted as its own child.
		/// </summary>
		private bool ChildOf(TreeNode parent, TreeNode child)
		{
			for (; child.Parent != null; child = child.Parent)
			{
				if (child.Parent == parent)
				{
					return true;
				}
			}
			return false;
		}

		private TreeNode GetDragDestinationNode(DragEventArgs e)
		{
			Point p = treeView.PointToClient(new Point(e.X, e.Y));
			return treeView.GetNodeAt(p);
		}

		private TreeNode GetDragSourceNode(DragEventArgs e)
		{
			return (TreeNode)e.Data.GetData("System.Windows.Forms.TreeNode");
		}

		private void treeView_DragDrop(object sender, DragEventArgs e)
		{
			if (e.Data.GetDataPresent("System.Windows.Forms.TreeNode", false))
			{
				TreeNode dest = GetDragDestinationNode(e);
				TreeNode source = GetDragSourceNode(e);
				
				// A clone goes under dest, and PerformDragDrop runs while source is still in the
				// tree, so the hook can read source's old position before Remove detaches it.
				TreeNode newNode = (TreeNode) source.Clone();
				dest.Nodes.Add(newNode);
				PerformDragDrop(source, dest);
				source.Remove();

				newNode.EnsureVisible();
				newNode.Expand();
			}
			dragCue.Visible = false;
		}

		protected virtual void PerformDragDrop(TreeNode sourceNode, TreeNode destinationNode)
		{
		}

		private void ControlBuilderForm_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if( e.Button == MouseButtons.Left ) 
			{
				// Get the new location
				Point newLocation = Control.MousePosition;
				newLocation.Offset(mouseOffset.X, mouseOffset.Y);
				Location = newLocation;
			}
		}

		private void label1_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// Label coordinates are shifted by label1's location into form client coordinates, so
			// pressing on the title label starts the same window drag as pressing on the form.
			MouseEventArgs newArgs = new MouseEventArgs(e.Button, e.Clicks, e.X + label1.Location.X, e.Y + label1.Location.Y, e.Delta);
			ControlBuilderForm_MouseDown(sender, newArgs);
		}

		private void label1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			MouseEventArgs newArgs = new MouseEventArgs(e.Button, e.Clicks, e.X + label1.Location.X, e.Y + label1.Location.Y, e.Delta);
			ControlBuilderForm_MouseMove(sender, newArgs);
		}

		private void ControlBuilderForm_Load(object sender, System.EventArgs e)
		{
			dragCue = new DragCue();
			// Added to treeView rather than the form, so its Location uses the same client
			// coordinates that treeView_DragOver computes.
			this.treeView.Controls.Add(dragCue);
			dragCue.Visible = false;

			using (Bitmap bmp = new Bitmap(ImageButton.GetImageFromResource("background.png")))
			{

				Bitmap bmp2 = new Bitmap(this.Width,this.Height);

				using (Graphics gr = Graphics.FromImage(bmp2))
				{
					// Nearest-neighbour scaling keeps pixel colours exact when stretching; blended
					// edge pixels would no longer equal the corner colour that BitmapToRegion
					// compares against.
					gr.InterpolationMode = InterpolationMode.NearestNeighbor;
					gr.DrawImage(bmp,0,0,this.Width,this.Height);

					MemoryStream stream = new MemoryStream();
					bmp2.Save(stream,ImageFormat.Png);
					this.BackgroundImage = Image.FromStream(stream);
					// BitmapToRegion cuts away pixels matching the top-left pixel only when that
					// pixel is (255,0,255); otherwise the region is the whole rectangle.
					this.Region = BitmapToRegion.Convert((Bitmap)this.BackgroundImage);
				}
				bmp2.Dispose();
			}		
		}

		private void makeChildButton_Click(object sender, System.EventArgs e)
		{
			TreeNode node = this.treeView.SelectedNode;

			if (node != null)
			{
				TreeNode prevNode = node.PrevNode;			
				
				if (prevNode != null) 
				{
					// The node becomes the last child of its previous sibling; MakeChild gets the
					// node's Tag and the new parent's Tag.
					node.Remove();
					prevNode.Nodes.Add(node);
					MakeChild(node.Tag, prevNode.Tag);
					this.treeView.SelectedNode = node;
				}
			}
		}

		protected virtual void MakeChild(object source, object destination) 
		{
		}

		private void makeSiblingButton_Click(object sender, System.EventArgs e)
		{
			TreeNode node = this.treeView.SelectedNode;
						
			if (node != null)
			{
				TreeNode parentNode = node.Parent;
				
				if (parentNode != null) 
				{
					// With no grandparent the node moves to the tree's root collection, and
					// destination stays null to mark the root.
					TreeNodeCollection destinationTreeNodeCollection = treeView.Nodes;
					object destination = null;
					
					if (parentNode.Parent != null) 
					{
						destinationTreeNodeCollection = parentNode.Parent.Nodes;
						destination = parentNode.Parent.Tag;
					} 					
					
					if (parentNode != null) 
					{
						node.Remove();
						// After Remove, parentNode.Index is unchanged, so the node lands right
						// after its old parent; for example, parent at index 2 puts the node at 3.
						destinationTreeNodeCollection.Insert(parentNode.Index + 1, node);
						MakeSibling(parentNode.Index + 1, node.Tag, destination);
						this.treeView.SelectedNode = node;
					}
				}
			}
		}

		protected virtual void MakeSibling(int index, object source, object destination) 
		{
		}

		protected virtual void MoveDown(int index, object source, object destination)
		{			
		}

		protected virtual void MoveUp(int index, object source, object destination) 
		{
		}

		private void moveDownButton_Click(object sender, System.EventArgs e)
		{
			TreeNode node = this.treeView.SelectedNode;
						
			if (node != null)
			{
				TreeNode nextNode = node.NextNode;
				TreeNodeCollection sourceNodes = treeView.Nodes;
				object destination = null;
							
				if (node.Parent != null) 
				{
					sourceNodes = node.Parent.Nodes;
					destination = node.Parent.Tag;
				} 
				
				if (nextNode != null) 
				{
					node.Remove();
					// After Remove the next sibling shifts down one; node at 2 and next at 3
					// become next at 2, so inserting at 3 puts the node right after it.
					MoveDown(nextNode.Index + 1, node.Tag, destination);
					sourceNodes.Insert(nextNode.Index + 1, node);
					this.treeView.SelectedNode = node;
				}
			}
		}

		private void moveUpButton_Click(object sender, System.EventArgs e)
		{
			TreeNode node = this.treeView.SelectedNode;
						
			if (node != null)
			{
				TreeNode prevNode = node.PrevNode;
				TreeNodeCollection sourceNodes = treeView.Nodes;
				object destination = null;
								
				if (node.Parent != null) 
				{
					sourceNodes = node.Parent.Nodes;
					destination = node.Parent.Tag;
				} 
												
				if (prevNode != null) 
				{
					node.Remove();
					// prevNode keeps its index when the later node is removed, so inserting at
					// that index puts the node just before it.
					MoveUp(prevNode.Index, node.Tag, destination);
					sourceNodes.Insert(prevNode.Index, node);

					this.treeView.SelectedNode = node;
				}
			}
		}

		private void treeView_DragLeave(object sender, System.EventArgs e)
		{
			dragCue.Visible = false;
		}

		private void treeView_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
		{
			UpdateEnabledState();
		}
		
		private void UpdateEnabledState() 
		{	
			TreeNode node = this.treeView.SelectedNode;

			// With no selection the button states are left as they were.
			if (node != null) 
			{
				moveUpButton.Enabled = node.PrevNode != null;
				moveDownButton.Enabled = node.NextNode != null;
				makeChildButton.Enabled = node.PrevNode != null;
				makeSiblingButton.Enabled = node.Parent != null;
			}
		}
	}	
}
