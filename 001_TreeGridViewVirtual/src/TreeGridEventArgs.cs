/*
 * Event argument types for the tree grid. The four expand and collapse types carry only the node.
 * The Expanding and Collapsing pair derive from CancelEventArgs, so a handler can set Cancel to
 * stop the change. The image-click type carries the node, row, column and mouse button, and the
 * delayed-validating type keeps the column, row and formatted text of a validating edit.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace TreeGridViewVirtual
{
	public class ExpandingEventArgs : CancelEventArgs
	{
		public ExpandingEventArgs(TreeGridNode node) { Node = node; }
		public TreeGridNode Node { get; }
	}

	public class ExpandedEventArgs : EventArgs
	{
		public ExpandedEventArgs(TreeGridNode node) { Node = node; }
		public TreeGridNode Node { get; }
	}

	public class CollapsingEventArgs : CancelEventArgs
	{
		public CollapsingEventArgs(TreeGridNode node) { Node = node; }
		public TreeGridNode Node { get; }
	}

	public class CollapsedEventArgs : EventArgs
	{
		public CollapsedEventArgs(TreeGridNode node) { Node = node; }
		public TreeGridNode Node { get; }
	}

	/// <summary>
	/// Raised by a TreeGridCell when the node image of a row is clicked.
	/// </summary>
	public class TreeGridCellImageClickEventArgs : EventArgs
	{
		/// <summary>
		/// TreeGridCell.OnMouseDown passes the row and column of its own mouse event, so RowIndex
		/// is the node's VirtualIndex at the time of the click.
		/// </summary>
		public TreeGridCellImageClickEventArgs(TreeGridNode node, int rowIndex, int columnIndex, MouseButtons button)
		{
			Node = node;
			RowIndex = rowIndex;
			ColumnIndex = columnIndex;
			Button = button;
		}
		public TreeGridNode Node { get; }
		public int RowIndex { get; }
		public int ColumnIndex { get; }
		public MouseButtons Button { get; }
	}

	/// <summary>
	/// Parameters of the DelayedValidating event, saved when a cell in edit mode validates.
	/// </summary>
	public class TreeGridDelayedValidatingEvents : EventArgs
	{
		public TreeGridDelayedValidatingEvents(int columnIndex, int rowIndex, string formattedValue)
		{
			ColumnIndex = columnIndex;
			RowIndex = rowIndex;
			FormattedValue = formattedValue;
		}
		public int ColumnIndex { get; }
		public int RowIndex { get; }
		public string FormattedValue { get; }
	}
}
