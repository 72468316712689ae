using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing.Drawing2D;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace TreeGridViewVirtual
{
	[Designer(typeof(ControlDesigner)), DesignerCategory("code"), Docking(DockingBehavior.Ask), ComplexBindingProperties()]
	public class TreeGridView : DataGridView
	{

		/// <summary>
		/// The root node of the treelist.
		/// </summary>
		private TreeGridNode _root;

		/// <summary>
		/// The column where the clickable expandbox will appear.
		/// </summary>
		private TreeGridColumn _expandableColumn;

		/// <summary>
		/// Set to true during dispose so that row removing events don't call
		/// an Update on the control.
		/// </summary>
		private bool _disposing;
		/// <summary>
		/// ImageList that contains images available for nodes to use
		/// </summary>
		internal ImageList _imageList;

		/// <summary>
		/// Set to true during an expand/collapse operation so that the
		/// ExpandStateChanged event that is raised by modifying the virtual
		/// list doesn't call TreeGridView::NumberRows.
		/// </summary>
		private bool _inExpandCollapse;

		/// <summary>
		/// Set to true during expand/collapse in which the mouse click hasn't been
		/// released yet.  This prevents the regular MouseMove processing that would
		/// otherwise occur at the end of a mouse down processing.
		/// </summary>
		internal bool _inExpandCollapseMouseCapture;

		private System.Windows.Forms.Control hideScrollBarControl;
		bool _showLines;
		bool _virtualNodes;

		/// <summary>
		/// During paint operations it is illegal to delete rows.  Since DataGridView will call Sites during
		/// painting, calling Sites would expose us to crashes on repaint in VS.Net.  If UnsiteCount is >0 then
		/// TreeGridView should not do any operations involving removal of rows.
		/// </summary>
		private int mUnsitingCounter;

		/// <summary>
		/// Set when the mouse button or a key is down.  Used in current changed processing.
		/// </summary>
		private bool mMouseOrKeyDown;

		private bool mShowHiddenNodes;

		private bool mRenumberingSuspended;
		private bool mRenumberingPending;

		private System.Windows.Forms.Timer _mDelayedValidatingTimer;
		/// <summary>
		/// Cached parameters for remote DelayedValidatingEvent event.
		/// </summary>
		private TreeGridDelayedValidatingEvents mValidatingEventArgs;
		private System.Windows.Forms.Timer _mDelayedCellChangedTimer;
		/// <summary>
		/// Cached parameters for remote DelayedCellChangedInteractive event.
		/// </summary>
		private EventArgs mCellChangedEventArgs;

		private System.Windows.Forms.Timer mDelayedValidatingTimer
		{
			get
			{
				return _mDelayedValidatingTimer;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler withEventsField_mDelayedValidatingTimer_Tick = mDelayedValidatingTimer_Tick;
				if (_mDelayedValidatingTimer != null)
					_mDelayedValidatingTimer.Tick -= withEventsField_mDelayedValidatingTimer_Tick;
				_mDelayedValidatingTimer = value;
				if (_mDelayedValidatingTimer != null)
					_mDelayedValidatingTimer.Tick += withEventsField_mDelayedValidatingTimer_Tick;
			}
		}

		private Timer mDelayedCellChangedTimer
		{
			get
			{
				return _mDelayedCellChangedTimer;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler withEventsField_mDelayedCellChangedTimer_Tick = mDelayedCellChangedTimer_Tick;
				if (_mDelayedCellChangedTimer != null)
					_mDelayedCellChangedTimer.Tick -= withEventsField_mDelayedCellChangedTimer_Tick;
				_mDelayedCellChangedTimer = value;
				if (_mDelayedCellChangedTimer != null)
					_mDelayedCellChangedTimer.Tick += withEventsField_mDelayedCellChangedTimer_Tick;
			}
		}

		/// <summary>
		/// Constructor for the TreeGridView.
		/// </summary>
		public TreeGridView()
		{
			_disposing = false;
			_inExpandCollapse = false;
			_inExpandCollapseMouseCapture = false;
			_showLines = true;
			_virtualNodes = false;
			mUnsitingCounter = 0;
			mMouseOrKeyDown = false;
			mShowHiddenNodes = false;
			mRenumberingSuspended = false;
			mRenumberingPending = false;
			mDelayedValidatingTimer = new Timer();
			mValidatingEventArgs = null;
			mDelayedCellChangedTimer = new Timer();
			mCellChangedEventArgs = null;

			//
			// Implement the "virtual list" feature that is displayed.
			// With virtual mode, all work taken care of in CellValueNeeded handlers.
			//
			base.VirtualMode = true;
			EditMode = DataGridViewEditMode.EditProgrammatically;
			AllowUserToAddRows = false;
			AllowUserToDeleteRows = false;
			//
			// Create the root node
			//
			_root = new TreeGridNode(this);
			_root.IsRoot = true;
			Rows.CollectionChanged += CollectionChangedHandler;
		}


		private void CollectionChangedHandler(object sender, CollectionChangeEventArgs e)
		{
		}

		#region Block unused properties
		/// <summary>
		/// Disables the use of databinding for the tree grid
		/// </summary>

		[EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public object DataSource
		{
			get
			{
				return null;
			}
			set
			{
				throw new System.NotSupportedException("The TreeGridView does not support databinding");
			}
		}

		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public object DataMember
		{
			get
			{
				return null;
			}
			set
			{
				throw new System.NotSupportedException("The TreeGridView does not support databinding");
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public new DataGridViewRowCollection Rows
		{
			get
			{
				return base.Rows;
			}
		}
		/// <summary>
		/// Blocks the use of virtual mode (not supported by TreeGridView)
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public new bool VirtualMode
		{
			get
			{
				return false;
			}
			set
			{
				throw new System.NotSupportedException("The TreeGridView does not support virtual mode");
			}
		}

		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public new DataGridViewRow RowTemplate
		{
			get
			{
				return base.RowTemplate;
			}
			set
			{
				base.RowTemplate = value;
			}
		}
		#endregion

		/// <summary>
		/// Simulates a user pressing the up key in the grid.  Useful
		/// when deleting rows and you need to adjust the currently
		/// selected row.
		/// </summary>
		public void SimulateUpKey()
		{
			ProcessUpKey(System.Windows.Forms.Keys.Up);
		}

		/// <summary>
		/// Simulates a user pressing the down key in the grid.  Useful
		/// when deleting rows and you need to adjust the currently
		/// selected row.
		/// </summary>
		public void SimulateDownKey()
		{
			ProcessDownKey(System.Windows.Forms.Keys.Down);
		}

		/// <summary>
		/// Exposes the Nodes collection of the root TreeGridNode 
		/// object as a public collection named <c>Nodes</c> in the TreeGridView. 
		/// </summary>
		[Category("Data"), Editor(typeof(System.ComponentModel.Design.CollectionEditor), typeof(System.Drawing.Design.UITypeEditor)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("The collection of root nodes in the treelist.")]
		public TreeGridNodeCollection Nodes
		{
			get
			{
				return _root.Nodes;
			}
		}

		[Description("Causes nodes to always show As expandable. Use the NodeExpanding event to add nodes."), DefaultValue(false)]
		public bool VirtualNodes
		{
			get
			{
				return _virtualNodes;
			}
			set
			{
				_virtualNodes = value;
			}
		}

		/// <summary>
		/// Returns the currently selected node in the TreeGridView.
		/// Since TreeGridView does not support Selecting rows (except for explicit
		/// RowHeader selection) this will always return the same value as
		/// CurrentNode.
		/// CurrentNode is a property corresponding to the node
		/// currently selected in the delegate grid.
		/// </summary>
		public TreeGridNode CurrentNode
		{
			get
			{
				if (CurrentRow == null)
					return null;
				return GetNodeForVirtualIndex(CurrentRow.Index);
			}
		}

		/// <summary>
		/// Sets/gets whether the expand buttons and tree lines are displayed.
		/// Turning it off changes Treeview to a simple datagrid.
		/// </summary>
		[DefaultValue(true)]
		public bool ShowLines
		{
			get
			{
				return _showLines;
			}
			set
			{
				if (value != _showLines)
				{
					_showLines = value;
					//
					// All we need to do is update the control and the TreeGridCell will
					// take care of painting the lines.
					//
					Invalidate();
				}
			}
		}

		/// <summary>
		/// The ImageList of images that the treenodes can use.
		/// </summary>
		public ImageList ImageList
		{
			get
			{
				return _imageList;
			}
			set
			{
				_imageList = value;
			}
		}

		/// <summary>
		/// True if inside an unsite and removal of rows should be avoided
		/// </summary>
		public bool InUnsiting
		{
			get
			{
				return mUnsitingCounter > 0;
			}
		}

		/// <summary>
		/// True if a button or a key is down (or both).
		/// </summary>
		public bool MouseOrKeyDown
		{
			get
			{
				return mMouseOrKeyDown;
			}
		}

		public bool ShowHiddenNodes
		{
			get
			{
				return mShowHiddenNodes;
			}
			set
			{
				mShowHiddenNodes = value;
				NumberVirtualRows();
			}
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool RenumberingSuspended
		{
			get
			{
				return mRenumberingSuspended;
			}
		}

		/// <summary>
		/// Turn off support for the control's normal AllowUserToAddRows function
		/// because in a TreeView using virtual mode we listen for the new row event
		/// to add nodes to the tree.
		/// </summary>
		public new bool AllowUserToAddRows
		{
			get
			{
				return false;
			}
			set
			{
				if (value)
				{
					MessageBox.Show("The property AllowUserToAddRows is disabled for TreeGridView");
				}
				base.AllowUserToAddRows = false;
			}
		}


		/// <summary>
		/// Turn off support for the control's normal AllowUserToDeleteRows function
		/// because in a TreeView using virtual mode we listen for the new row event
		/// to add nodes to the tree.
		/// </summary>
		public new bool AllowUserToDeleteRows
		{
			get
			{
				return false;
			}
			set
			{
				if (value)
				{
					MessageBox.Show("The property AllowUserToDeleteRows is disabled for TreeGridView");
				}
				base.AllowUserToDeleteRows = false;
			}
		}


		/// <summary>
		/// Forces a node to collapse
		/// </summary>
		protected internal virtual bool CollapseNode(TreeGridNode node)
		{
			if (node.IsExpanded)
			{
				var args = new CollapsingEventArgs(node);
				OnNodeCollapsing(args);
				if (!args.Cancel)
				{
					LockVerticalScrollBarUpdate(true);
					this.SuspendLayout();
					_inExpandCollapse = true;
					node.IsExpanded = false;
					var e2 = new CollapsedEventArgs(node);
					OnNodeCollapsed(e2);
					_inExpandCollapse = false;
					this.LockVerticalScrollBarUpdate(false);
					this.ResumeLayout(true);
					NumberVirtualRows();
				}
				return !args.Cancel;
			}
			return false;
		}


		/// <summary>
		/// Forces a node to Expand
		/// </summary>
		protected internal virtual bool ExpandNode(TreeGridNode node)
		{
			if (!node.IsExpanded || _virtualNodes)
			{
				var args = new ExpandingEventArgs(node);
				OnNodeExpanding(args);
				if (!args.Cancel)
				{
					LockVerticalScrollBarUpdate(true);
					this.SuspendLayout();
					_inExpandCollapse = true;
					node.IsExpanded = true;
					var e2 = new ExpandedEventArgs(node);
					OnNodeExpanded(e2);
					_inExpandCollapse = false;
					this.LockVerticalScrollBarUpdate(false);
					this.ResumeLayout(true);
					NumberVirtualRows();
				}
				return !args.Cancel;
			}
			return false;
		}


		private void SetExpandedOnUnsitedNodes(TreeGridNodeCollection Nodes)
		{
			foreach (TreeGridNode Node in Nodes)
			{
				Node.IsExpanded = true;
				SetExpandedOnUnsitedNodes(Node.Nodes);
			}
		}

		private void ExpandAllNodesInternal(TreeGridNode Node)
		{
			if (Node.IsExpanded)
			{
				ExpandAllNodes(Node.Nodes);
			}
			else
			{
				SetExpandedOnUnsitedNodes(Node.Nodes);
				Node.Expand();
			}
		}

		private void ExpandAllNodes(TreeGridNodeCollection Nodes)
		{
			foreach (TreeGridNode n in Nodes)
				ExpandAllNodesInternal(n);
		}
		public void ExpandAll()
		{
			ExpandAllNodes(Nodes);
		}
		public void ExpandAll(TreeGridNode Node)
		{
			Node.ExpandParent();
			ExpandAllNodesInternal(Node);
		}

		private void CollapseAllNodes(TreeGridNodeCollection Nodes)
		{
			foreach (TreeGridNode n in Nodes)
			{
				n.Collapse();
				if (n.Nodes.Count > 0)
					CollapseAllNodes(n.Nodes);
			}
		}

		/// <summary>
		/// Collapses all child nodes of the requested node
		/// </summary>
		/// <param name="Node"></param>
		public void CollapseAll(TreeGridNode Node)
		{
			Node.Collapse();
			if (Node.Nodes.Count > 0)
				CollapseAllNodes(Node.Nodes);
		}
		public void CollapseAll()
		{
			CollapseAllNodes(Nodes);
		}

		/// <summary>
		/// This method expands all the levels and sub-levels.
		/// </summary>
		/// <param name="Level">The number of sub-levels to expand.</param>
		/// <param name="Nodes">The Node Collection this refers to.</param>
		public void ExpandLevels(int Level, TreeGridNodeCollection Nodes)
		{
			foreach (TreeGridNode n in Nodes)
			{
				// "If it is a top parent node then expand it's siblings"
				if (Level == 0)
				{
					n.Collapse();
				}
				else
				{
					if (!n.IsExpanded)
					{
						foreach (TreeGridNode c in n.Nodes)
							c.Collapse();
						n.Expand();
					}
					ExpandLevels(checked(Level - 1), n.Nodes);
				}
			}
		}

		/// <summary>
		/// Expands all the sub-levels
		/// </summary>
		public void ExpandLevels(int Level)
		{
			ExpandLevels(Level, Nodes);
		}

		/// <summary>
		/// This method calculates the number of rows (virtually)first,
		/// then sends the information to the RowCount property.
		/// This is necessary when a datagridview uses 'Virtual-mode'.
		/// </summary>

		public void NumberVirtualRows()
		{
			if (mRenumberingSuspended)
				mRenumberingPending = true;
			else
			{
				mRenumberingPending = false;
				int currentIndex = -1;
				_root.NumberVirtualRows(ref currentIndex, mShowHiddenNodes, 0, 0, 1);
				this.RowCount = currentIndex;
			}
		}

		public void SuspendRenumbering()
		{
			mRenumberingSuspended = true;
		}

		public void ResumeRenumbering()
		{
			mRenumberingSuspended = false;
			if (mRenumberingPending)
				NumberVirtualRows();
		}

		public TreeGridNode GetNodeForVirtualIndex(int Pos)
		{
			return _root.GetNodeForVirtualIndex(Pos);
		}

		#region Overrides

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			_inExpandCollapseMouseCapture = false;
		}


		protected override void OnMouseMove(MouseEventArgs e)
		{
			if (!_inExpandCollapseMouseCapture)
				base.OnMouseMove(e);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			try
			{
				mMouseOrKeyDown = true;
				base.OnMouseDown(e);
			}
			finally
			{
				mMouseOrKeyDown = false;
			}
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			try
			{
				mMouseOrKeyDown = true;
				base.OnKeyDown(e);
			}
			finally
			{
				mMouseOrKeyDown = false;
			}
		}
		#endregion

		#region Events
		private ExpandingEventHandler NodeExpandingEvent;
		public event ExpandingEventHandler NodeExpanding
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				NodeExpandingEvent = (ExpandingEventHandler)System.Delegate.Combine(NodeExpandingEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				NodeExpandingEvent = (ExpandingEventHandler)System.Delegate.Remove(NodeExpandingEvent, value);
			}
		}

		private ExpandedEventHandler NodeExpandedEvent;
		public event ExpandedEventHandler NodeExpanded
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				NodeExpandedEvent = (ExpandedEventHandler)System.Delegate.Combine(NodeExpandedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				NodeExpandedEvent = (ExpandedEventHandler)System.Delegate.Remove(NodeExpandedEvent, value);

			}
		}

		private CollapsingEventHandler NodeCollapsingEvent;
		public event CollapsingEventHandler NodeCollapsing
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				NodeCollapsingEvent = (CollapsingEventHandler)System.Delegate.Combine(NodeCollapsingEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				NodeCollapsingEvent = (CollapsingEventHandler)System.Delegate.Remove(NodeCollapsingEvent, value);
			}
		}


		private CollapsedEventHandler NodeCollapsedEvent;
		public event CollapsedEventHandler NodeCollapsed
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				NodeCollapsedEvent = (CollapsedEventHandler)System.Delegate.Combine(NodeCollapsedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				NodeCollapsedEvent = (CollapsedEventHandler)System.Delegate.Remove(NodeCollapsedEvent, value);

			}
		}

		private TreeGridCellImageClickEventHandler TreeGridCellImageClickEvent;
		public event TreeGridCellImageClickEventHandler TreeGridCellImageClick
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				TreeGridCellImageClickEvent = (TreeGridCellImageClickEventHandler)System.Delegate.Combine(TreeGridCellImageClickEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				TreeGridCellImageClickEvent = (TreeGridCellImageClickEventHandler)System.Delegate.Remove(TreeGridCellImageClickEvent, value);

			}
		}

		private DelayedValidatingEventHandler DelayedValidatingEvent;
		public event DelayedValidatingEventHandler DelayedValidating
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				DelayedValidatingEvent = (DelayedValidatingEventHandler)System.Delegate.Combine(DelayedValidatingEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				DelayedValidatingEvent = (DelayedValidatingEventHandler)System.Delegate.Remove(DelayedValidatingEvent, value);
			}
		}

		private EventHandler DelayedCellChangedInteractiveEvent;
		public event EventHandler DelayedCellChangedInteractive
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				DelayedCellChangedInteractiveEvent = (EventHandler)System.Delegate.Combine(DelayedCellChangedInteractiveEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				DelayedCellChangedInteractiveEvent = (EventHandler)System.Delegate.Remove(DelayedCellChangedInteractiveEvent, value);
			}
		}

		protected virtual void OnNodeExpanding(ExpandingEventArgs e)
		{
			ExpandingEventHandler NodeExpandingEvent = this.NodeExpandingEvent;
			if (NodeExpandingEvent != null)
				NodeExpandingEvent(this, e);
		}
		protected virtual void OnNodeExpanded(ExpandedEventArgs e)
		{
			ExpandedEventHandler NodeExpandedEvent = this.NodeExpandedEvent;
			if (NodeExpandedEvent != null)
				NodeExpandedEvent(this, e);
		}
		protected virtual void OnNodeCollapsing(CollapsingEventArgs e)
		{
			CollapsingEventHandler NodeCollapsingEvent = this.NodeCollapsingEvent;
			if (NodeCollapsingEvent != null)
				NodeCollapsingEvent(this, e);
		}
		protected virtual void OnNodeCollapsed(CollapsedEventArgs e)
		{
			CollapsedEventHandler NodeCollapsedEvent = this.NodeCollapsedEvent;
			if (NodeCollapsedEvent != null)
				NodeCollapsedEvent(this, e);
		}
		public virtual void OnTreeGridCellImageClick(TreeGridCellImageClickEventArgs e)
		{
			TreeGridCellImageClickEventHandler TreeGridCellImageClickEvent = this.TreeGridCellImageClickEvent;
			if (TreeGridCellImageClickEvent != null)
				TreeGridCellImageClickEvent(this, e);
		}
		#endregion

		protected override void Dispose(bool disposing)
		{
			_disposing = true;
			base.Dispose(disposing);
		}

		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated(e);
			hideScrollBarControl = new Control();
			hideScrollBarControl.Visible = false;
			hideScrollBarControl.Enabled = false;
			hideScrollBarControl.TabStop = false;
			Controls.Add(hideScrollBarControl);
		}


		/// <summary>
		/// Strange problem where the cancel flag is obeyed if set in mouse, but not 
		/// if on the leave event.  We recover from invalid content in the editing cell,
		/// but we wish for navigation to be blocked.
		/// </summary>
		protected override void OnCellValidating(DataGridViewCellValidatingEventArgs e)
		{
			base.OnCellValidating(e);
			if (IsCurrentCellInEditMode && mValidatingEventArgs == null)
			{
				mValidatingEventArgs = new TreeGridDelayedValidatingEvents(e.ColumnIndex, e.RowIndex, Microsoft.VisualBasic.CompilerServices.Conversions.ToString(e.FormattedValue));
				mDelayedValidatingTimer.Interval = 50;
				mDelayedValidatingTimer.Start();
			}
		}

		private void mDelayedValidatingTimer_Tick(object sender, EventArgs e)
		{
			mDelayedValidatingTimer.Stop();
			if (DelayedValidatingEvent != null)
				DelayedValidatingEvent(this, mValidatingEventArgs);
			mValidatingEventArgs = null;
		}

		protected override void OnCurrentCellChanged(EventArgs e)
		{
			base.OnCurrentCellChanged(e);
			//
			// DGV does remote method calls online during CurrentCellChanged.  We prevent that from
			// happening by ignoring the CurrentCellChanged and setting a flag to raise an event later.
			//
			if (mMouseOrKeyDown && mCellChangedEventArgs == null)
			{
				mCellChangedEventArgs = e;
				mDelayedCellChangedTimer.Interval = 50;
				mDelayedCellChangedTimer.Start();
			}
		}

		private void mDelayedCellChangedTimer_Tick(object sender, EventArgs e)
		{
			mDelayedCellChangedTimer.Stop();
			if (DelayedCellChangedInteractiveEvent != null)
				DelayedCellChangedInteractiveEvent(this, mCellChangedEventArgs);
			mCellChangedEventArgs = null;
		}

		private void LockVerticalScrollBarUpdate(bool lockUpdate)
		{
		}

		protected override void OnColumnAdded(DataGridViewColumnEventArgs e)
		{
			if (typeof(TreeGridColumn).IsAssignableFrom(e.Column.GetType()) && _expandableColumn == null)
			{
				_expandableColumn = (TreeGridColumn)e.Column;
			}
			e.Column.SortMode = DataGridViewColumnSortMode.NotSortable;
			base.OnColumnAdded(e);
		}

		protected override void OnColumnRemoved(DataGridViewColumnEventArgs e)
		{
			base.OnColumnRemoved(e);
		}

	}

	#region Helper Classes

	#region Events
	public delegate void ExpandingEventHandler(object sender, ExpandingEventArgs e);
	public delegate void ExpandedEventHandler(object sender, ExpandedEventArgs e);
	public delegate void CollapsingEventHandler(object sender, CollapsingEventArgs e);
	public delegate void CollapsedEventHandler(object sender, CollapsedEventArgs e);
	public delegate void TreeGridCellImageClickEventHandler(object sender, TreeGridCellImageClickEventArgs e);
	public delegate void DelayedValidatingEventHandler(object sender, TreeGridDelayedValidatingEvents e);
	#endregion

	#endregion
}
