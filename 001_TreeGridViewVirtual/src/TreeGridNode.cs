using System.Collections.Generic;
using System.Drawing;

namespace TreeGridViewVirtual
{
	/// <summary>
	/// A node of a TreeGridView. The grid is virtual: a node is shown as the row whose index is its
	/// position in a pre-order walk over expanded, non-hidden nodes (see NumberVirtualRows).
	/// </summary>
	public class TreeGridNode
	{
		/// <summary>The grid this node is attached to, or null while detached.</summary>
		protected internal TreeGridView _grid;
		/// <summary>The grid row showing this node, or -1 when the node is not shown.</summary>
		protected internal int mVirtualIndex = -1;

		private TreeGridNode _parent;
		private TreeGridNodeCollection _nodes;
		private bool _isRoot;
		private bool _isExpanded;
		private bool _isHidden;
		private int _imageIndex = -1;
		private Image _image;

		// Paint data cached by NumberVirtualRows: the levels whose vertical line passes this row
		// (bit n = level n) and whether a later sibling is shown.
		internal int LineMask;
		internal bool HasLaterShownSibling;

		// Row map, kept by the root only.
		private List<TreeGridNode> _rows;

		public TreeGridNode()
		{
		}

		internal TreeGridNode(TreeGridView grid)
		{
			_grid = grid;
		}

		public TreeGridNodeCollection Nodes
		{
			get
			{
				if (_nodes == null)
					_nodes = new TreeGridNodeCollection(this);
				return _nodes;
			}
		}

		public TreeGridNode Parent
		{
			get { return _parent; }
		}

		internal void SetParent(TreeGridNode parent)
		{
			_parent = parent;
		}

		public TreeGridView Grid
		{
			get { return _grid; }
		}

		public bool IsRoot
		{
			get { return _isRoot; }
			internal set { _isRoot = value; }
		}

		/// <summary>Root = 0, top level nodes = 1, their children = 2, ...</summary>
		public int Level
		{
			get { return _parent == null ? 0 : _parent.Level + 1; }
		}

		/// <summary>Position among the siblings, -1 when detached.</summary>
		public int Index
		{
			get { return _parent == null ? -1 : _parent.Nodes.IndexOf(this); }
		}

		public int VirtualIndex
		{
			get { return mVirtualIndex; }
		}

		public bool HasChildren
		{
			get { return _nodes != null && _nodes.Count > 0; }
		}

		/// <summary>
		/// The stored flag only: TreeGridView.ExpandNode/CollapseNode set it and renumber.
		/// The root is always expanded.
		/// </summary>
		public bool IsExpanded
		{
			get { return _isRoot || _isExpanded; }
			set { _isExpanded = value; }
		}

		/// <summary>
		/// Hides the node (and its subtree) unless the grid shows hidden nodes. The grid numbers
		/// and paints from the value stored here, not from an override of this property.
		/// </summary>
		public virtual bool IsHidden
		{
			get { return _isHidden; }
			set
			{
				if (_isHidden == value)
					return;
				_isHidden = value;
				if (_grid != null && !_isRoot)
				{
					_grid.NumberVirtualRows();
					_grid.Invalidate();
				}
			}
		}

		internal bool StoredHidden
		{
			get { return _isHidden; }
		}

		/// <summary>Index into TreeGridView.ImageList; -1 for none.</summary>
		public int ImageIndex
		{
			get { return _imageIndex; }
			set
			{
				_imageIndex = value;
				InvalidateRow();
			}
		}

		public Image Image
		{
			get { return _image; }
			set
			{
				_image = value;
				InvalidateRow();
			}
		}

		public bool Selected
		{
			get
			{
				if (!IsShownInGrid)
					return false;
				return (_grid.Rows.GetRowState(mVirtualIndex) & System.Windows.Forms.DataGridViewElementStates.Selected) != 0;
			}
			set
			{
				if (IsShownInGrid)
					_grid.Rows[mVirtualIndex].Selected = value;
			}
		}

		private bool IsShownInGrid
		{
			get { return _grid != null && mVirtualIndex >= 0 && mVirtualIndex < _grid.RowCount; }
		}

		public virtual bool Expand()
		{
			if (_grid != null && !_isRoot)
			{
				bool expanded = _grid.ExpandNode(this);
				_grid.Invalidate();
				return expanded;
			}
			_isExpanded = true;
			return true;
		}

		public virtual bool Collapse()
		{
			if (_isRoot)
				return false;
			if (_grid != null)
			{
				bool collapsed = _grid.CollapseNode(this);
				_grid.Invalidate();
				return collapsed;
			}
			_isExpanded = false;
			return true;
		}

		/// <summary>
		/// Expands every ancestor below the root, so that this node is shown.
		/// </summary>
		public void ExpandParent()
		{
			var ancestors = new List<TreeGridNode>();
			for (TreeGridNode p = _parent; p != null && !p._isRoot; p = p._parent)
				ancestors.Add(p);
			for (int i = ancestors.Count - 1; i >= 0; i--)
				if (!ancestors[i]._isExpanded)
					ancestors[i].Expand();
		}

		/// <summary>
		/// Makes the grid fetch the cell values of this node's row again.
		/// </summary>
		public void InvalidateRow()
		{
			if (IsShownInGrid)
				_grid.InvalidateRow(mVirtualIndex);
		}

		public void ClearNodes()
		{
			Nodes.Clear();
		}

		/// <summary>
		/// Numbers the rows of this node and its subtree in pre-order.
		/// </summary>
		/// <param name="currentIndex">The next row index; this node takes it when shown.</param>
		/// <param name="showHiddenNodes">Show hidden nodes too.</param>
		/// <param name="level">Level of this node (0 for the root).</param>
		/// <param name="lineMask">Levels above this node whose tree line continues (bit n = level n).</param>
		/// <param name="shown">1 when this node is shown, 0 inside a collapsed or hidden branch.</param>
		internal void NumberVirtualRows(ref int currentIndex, bool showHiddenNodes, int level, int lineMask, int shown)
		{
			List<TreeGridNode> rows = null;
			if (_isRoot)
			{
				if (_rows == null)
					_rows = new List<TreeGridNode>();
				_rows.Clear();
				rows = _rows;
			}
			Number(ref currentIndex, showHiddenNodes, level, lineMask, shown != 0, rows);
		}

		private void Number(ref int currentIndex, bool showHiddenNodes, int level, int lineMask, bool shown, List<TreeGridNode> rows)
		{
			if (!shown)
			{
				// A node that is not shown has no shown descendants either, so a subtree that is
				// already unnumbered needs no walk.
				if (mVirtualIndex == -1)
					return;
				mVirtualIndex = -1;
			}
			else
			{
				mVirtualIndex = currentIndex++;
				LineMask = lineMask;
				if (!_isRoot && rows != null)
					rows.Add(this);
			}
			if (_nodes == null || _nodes.Count == 0)
				return;

			bool childrenShown = shown && IsExpanded;
			int lastShown = -1;
			if (childrenShown)
				for (int i = _nodes.Count - 1; i >= 0; i--)
					if (showHiddenNodes || !_nodes[i]._isHidden)
					{
						lastShown = i;
						break;
					}
			int childMask = lineMask;
			if (!_isRoot && HasLaterShownSibling && level < 31)
				childMask |= 1 << level;
			for (int i = 0; i < _nodes.Count; i++)
			{
				TreeGridNode child = _nodes[i];
				bool childShown = childrenShown && (showHiddenNodes || !child._isHidden);
				if (childShown)
					child.HasLaterShownSibling = i < lastShown;
				child.Number(ref currentIndex, showHiddenNodes, level + 1, childMask, childShown, rows);
			}
		}

		/// <summary>
		/// Sets the grid of this node and its subtree (null detaches it and clears the row numbers).
		/// </summary>
		internal void SetGrid(TreeGridView grid)
		{
			_grid = grid;
			if (grid == null)
				mVirtualIndex = -1;
			if (_nodes != null)
				foreach (TreeGridNode child in _nodes)
					child.SetGrid(grid);
		}

		/// <summary>
		/// The node shown at row <paramref name="pos"/>, or null.
		/// </summary>
		internal TreeGridNode GetNodeForVirtualIndex(int pos)
		{
			if (_rows == null || pos < 0 || pos >= _rows.Count)
				return null;
			TreeGridNode node = _rows[pos];
			return node._grid == null ? null : node;
		}
	}
}
