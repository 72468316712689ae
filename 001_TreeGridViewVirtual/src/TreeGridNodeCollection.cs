/*
 * Keeps a node's children in a private list and keeps parent, grid and row numbering in step with
 * that list. An insert first takes the node out of its old parent's collection, then sets the new
 * parent. When the owner is in a grid, it also hands that grid down the node's subtree and calls
 * Changed. A removal detaches the node, setting its parent and grid to null and its row to -1,
 * before Changed. Changed renumbers the whole grid when rows may move or renumbering is suspended.
 * Otherwise it repaints only the owner's row.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace TreeGridViewVirtual
{
	/// <summary>
	/// The children of a TreeGridNode. Changes to a collection in a grid renumber the grid rows at
	/// once (deferred by the grid while renumbering is suspended).
	/// </summary>
	public class TreeGridNodeCollection : IList<TreeGridNode>, IList
	{
		private readonly TreeGridNode _owner;
		private List<TreeGridNode> _list = new List<TreeGridNode>();

		internal TreeGridNodeCollection(TreeGridNode owner)
		{
			_owner = owner;
		}

		public TreeGridNode Owner
		{
			get { return _owner; }
		}

		public int Count
		{
			get { return _list.Count; }
		}

		public TreeGridNode this[int index]
		{
			get { return _list[index]; }
			set
			{
				// Replacing is a RemoveAt followed by an Insert, so the old node is fully detached
				// and the grid may renumber once for each step.
				RemoveAt(index);
				Insert(index, value);
			}
		}

		public void Add(TreeGridNode node)
		{
			Insert(_list.Count, node);
		}

		public void Insert(int index, TreeGridNode node)
		{
			if (node == null)
				throw new ArgumentNullException(nameof(node));
			// A node is never in two lists: moving it out of another parent can renumber the grid
			// there before it is added here.
			if (node.Parent != null)
				node.Parent.Nodes.Remove(node);
			_list.Insert(index, node);
			node.SetParent(_owner);
			if (_owner._grid != null)
			{
				node.SetGrid(_owner._grid);
				Changed(OwnerShowsChildren);
			}
		}

		public bool Remove(TreeGridNode node)
		{
			int index = _list.IndexOf(node);
			if (index < 0)
				return false;
			RemoveAt(index);
			return true;
		}

		public void RemoveAt(int index)
		{
			TreeGridNode node = _list[index];
			// This is read before Detach, which resets the index to -1. A child that had no row,
			// because its owner was collapsed, moves no rows when removed.
			bool wasShown = node.mVirtualIndex >= 0;
			_list.RemoveAt(index);
			Detach(node);
			if (_owner._grid != null)
				Changed(wasShown);
		}

		public void Clear()
		{
			if (_list.Count == 0)
				return;
			bool wasShown = false;
			foreach (TreeGridNode node in _list)
			{
				// This becomes true if any removed child had a row, since only then do the grid
				// rows shift.
				wasShown |= node.mVirtualIndex >= 0;
				Detach(node);
			}
			_list.Clear();
			if (_owner._grid != null)
				Changed(wasShown);
		}

		/// <summary>
		/// Sorts the direct children (stable).
		/// </summary>
		public void Sort(Comparison<TreeGridNode> comparison)
		{
			// Unlike List.Sort, OrderBy is a stable sort, so children that compare equal keep
			// their relative order.
			_list = _list.OrderBy(n => n, Comparer<TreeGridNode>.Create(comparison)).ToList();
			if (_owner._grid != null)
				Changed(OwnerShowsChildren);
		}

		public int IndexOf(TreeGridNode node)
		{
			return _list.IndexOf(node);
		}

		public bool Contains(TreeGridNode node)
		{
			return _list.Contains(node);
		}

		public void CopyTo(TreeGridNode[] array, int arrayIndex)
		{
			_list.CopyTo(array, arrayIndex);
		}

		public IEnumerator<TreeGridNode> GetEnumerator()
		{
			return _list.GetEnumerator();
		}

		private static void Detach(TreeGridNode node)
		{
			node.SetParent(null);
			node.SetGrid(null);
		}

		/// <summary>
		/// True when the children of the owner are shown (or may be: renumbering is deferred).
		/// </summary>
		private bool OwnerShowsChildren
		{
			// A collapsed or unshown owner shows no children, so adding or sorting under it moves
			// no rows. While renumbering is suspended, the indexes may be stale, so a renumber is
			// requested.
			get { return _owner.IsRoot || (_owner.IsExpanded && _owner.mVirtualIndex >= 0) || _owner._grid.RenumberingSuspended; }
		}

		/// <summary>
		/// Renumbers when the change moves rows; otherwise only the owner's row (its expand box) is
		/// repainted.
		/// </summary>
		private void Changed(bool rowsMoved)
		{
			TreeGridView grid = _owner._grid;
			// Adding a first child to a collapsed, shown node moves no rows, but the node now
			// needs an expand box, so only its row is invalidated.
			if (rowsMoved || grid.RenumberingSuspended)
			{
				grid.NumberVirtualRows();
				grid.Invalidate();
			}
			else
				_owner.InvalidateRow();
		}

		#region IList, ICollection
		bool ICollection<TreeGridNode>.IsReadOnly { get { return false; } }
		IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
		object IList.this[int index]
		{
			get { return this[index]; }
			set { this[index] = (TreeGridNode)value; }
		}
		bool IList.IsReadOnly { get { return false; } }
		bool IList.IsFixedSize { get { return false; } }
		/// <summary>
		/// Add always appends, so the new child's index is Count - 1. A value that is not a
		/// TreeGridNode throws InvalidCastException at the cast.
		/// </summary>
		int IList.Add(object value) { Add((TreeGridNode)value); return _list.Count - 1; }
		bool IList.Contains(object value) { return value is TreeGridNode && Contains((TreeGridNode)value); }
		int IList.IndexOf(object value) { return value is TreeGridNode ? IndexOf((TreeGridNode)value) : -1; }
		void IList.Insert(int index, object value) { Insert(index, (TreeGridNode)value); }
		void IList.Remove(object value) { if (value is TreeGridNode) Remove((TreeGridNode)value); }
		void ICollection.CopyTo(Array array, int index) { ((ICollection)_list).CopyTo(array, index); }
		bool ICollection.IsSynchronized { get { return false; } }
		object ICollection.SyncRoot { get { return ((ICollection)_list).SyncRoot; } }
		#endregion
	}
}
