/*
 * xUnit tests that build small trees and attach them to a grid with one TreeGridColumn. They check
 * the row numbering: pre-order over expanded, non-hidden nodes, with -1 for nodes that are not
 * shown. They also cover renumbering after collapse, move, hide and resume, a cancelled collapse,
 * and mouse hits on the expand box and image of a tree cell.
 */
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using TreeGridViewVirtual;
using Xunit;

public class TreeGridViewTests
{
	/// <summary>Grid with one tree column; the cell mouse entry is opened for the tests.</summary>
	private class TestGrid : TreeGridView
	{
		public TestGrid()
		{
			Columns.Add(new TreeGridColumn());
		}

		public void ClickCell(int rowIndex, int x)
		{
			// This sends a left press at column 0 of the row, x pixels from the cell's left, and
			// the grid hands it on to TreeGridCell.OnMouseDown.
			OnCellMouseDown(new DataGridViewCellMouseEventArgs(0, rowIndex, x, 5, new MouseEventArgs(MouseButtons.Left, 1, x, 5, 0)));
		}
	}

	/// <summary>A node whose IsHidden reports a request (like a pending hide), not the stored state.</summary>
	private class RequestNode : TreeGridNode
	{
		private bool _requested;
		/// <summary>
		/// The override never calls the base setter, so the stored hidden flag stays false.
		/// NumberingReadsStoredHiddenStateNotOverride relies on this.
		/// </summary>
		public override bool IsHidden
		{
			get { return _requested; }
			set { _requested = value; }
		}
	}

	private static TreeGridNode Node(params TreeGridNode[] children)
	{
		var node = new TreeGridNode();
		foreach (var child in children)
			node.Nodes.Add(child);
		return node;
	}

	private static int[] Indexes(params TreeGridNode[] nodes)
	{
		return nodes.Select(n => n.VirtualIndex).ToArray();
	}

	[Fact]
	public void RowsArePreOrderOverExpandedNodes()
	{
		// Only a and a1 get expanded, so b1 has no row. The pre-order gives a 0, a1 1, a1a 2, a2 3
		// and b 4. Levels count from the root at 0, so a1a is at level 3.
		TreeGridNode a1a = Node(), a1 = Node(a1a), a2 = Node(), a = Node(a1, a2), b1 = Node(), b = Node(b1);
		var grid = new TestGrid();
		grid.Nodes.Add(a);
		grid.Nodes.Add(b);
		a.Expand();
		a1.Expand();

		Assert.Equal(new[] { 0, 1, 2, 3, 4, -1 }, Indexes(a, a1, a1a, a2, b, b1));
		Assert.Equal(5, grid.RowCount);
		Assert.Same(a2, grid.GetNodeForVirtualIndex(3));
		Assert.Null(grid.GetNodeForVirtualIndex(-1));
		Assert.Null(grid.GetNodeForVirtualIndex(5));
		Assert.Equal(3, a1a.Level);
	}

	[Fact]
	public void CollapseUnnumbersSubtreeAndExpandParentShowsNode()
	{
		TreeGridNode a1a = Node(), a1 = Node(a1a), a = Node(a1), b = Node();
		var grid = new TestGrid();
		grid.Nodes.Add(a);
		grid.Nodes.Add(b);
		// ExpandParent expands a, then a1, from the top down, so all four nodes get rows.
		a1a.ExpandParent();
		Assert.Equal(new[] { 0, 1, 2, 3 }, Indexes(a, a1, a1a, b));

		a.Collapse();

		// Collapsing a removes the rows of a1 and a1a, and b moves up to row 1.
		Assert.Equal(new[] { 0, -1, -1, 1 }, Indexes(a, a1, a1a, b));
		Assert.Equal(2, grid.RowCount);
	}

	[Fact]
	public void CancelledCollapseKeepsRows()
	{
		TreeGridNode a = Node(Node());
		var grid = new TestGrid();
		grid.Nodes.Add(a);
		a.Expand();
		// The handler cancels, so Collapse returns false and both rows stay.
		grid.NodeCollapsing += (s, e) => e.Cancel = true;

		Assert.False(a.Collapse());
		Assert.Equal(2, grid.RowCount);
	}

	[Fact]
	public void MovingNodeRenumbersAtOnceAndDetachedNodeHasNoRow()
	{
		TreeGridNode x = Node(), y = Node(), z = Node();
		var grid = new TestGrid();
		grid.Nodes.Add(x);
		grid.Nodes.Add(y);
		grid.Nodes.Add(z);

		// RemoveAt detaches z, leaving it with no parent and row -1. Inserting it at 0 renumbers
		// at once.
		grid.Nodes.RemoveAt(2);
		Assert.Equal(-1, z.VirtualIndex);
		Assert.Null(z.Parent);
		grid.Nodes.Insert(0, z);

		Assert.Equal(new[] { 0, 1, 2 }, Indexes(z, x, y));
		Assert.Equal(0, z.Index);
	}

	[Fact]
	public void RenumberingWaitsWhileSuspended()
	{
		var grid = new TestGrid();
		TreeGridNode a = Node(), b = Node();
		// While renumbering is suspended, the two adds leave RowCount at 0 until
		// ResumeRenumbering.
		grid.SuspendRenumbering();
		grid.Nodes.Add(a);
		grid.Nodes.Add(b);
		Assert.Equal(0, grid.RowCount);

		grid.ResumeRenumbering();

		Assert.Equal(2, grid.RowCount);
		Assert.Equal(1, b.VirtualIndex);
	}

	[Fact]
	public void HiddenSubtreeIsSkippedUnlessHiddenNodesShown()
	{
		TreeGridNode h1 = Node(), h = Node(h1), c = Node();
		var grid = new TestGrid();
		grid.Nodes.Add(h);
		grid.Nodes.Add(c);
		h.Expand();
		// Hiding h skips its whole subtree even though h is expanded, so c takes row 0.
		h.IsHidden = true;

		Assert.Equal(new[] { -1, -1, 0 }, Indexes(h, h1, c));
		Assert.Equal(1, grid.RowCount);

		grid.ShowHiddenNodes = true;

		Assert.Equal(new[] { 0, 1, 2 }, Indexes(h, h1, c));
	}

	[Fact]
	public void NumberingReadsStoredHiddenStateNotOverride()
	{
		var requested = new RequestNode();
		var grid = new TestGrid();
		grid.Nodes.Add(requested);

		// The stored flag stays false here, so the node keeps row 0.
		requested.IsHidden = true;
		grid.NumberVirtualRows();

		Assert.Equal(0, requested.VirtualIndex);
	}

	[Fact]
	public void ClickOnImageRaisesEventAndClickOnBoxToggles()
	{
		// With a 16-pixel image, a level 1 node has BoxLeft 0 and ImageLeft 16, so the image slot
		// covers x 16 to 31.
		var grid = new TestGrid { ImageList = new ImageList() };
		grid.ImageList.Images.Add(new Bitmap(16, 16));
		TreeGridNode child = Node(), parent = Node(child);
		parent.ImageIndex = 0;
		grid.Nodes.Add(parent);
		TreeGridNode clicked = null;
		grid.TreeGridCellImageClick += (s, e) => clicked = e.Node;

		grid.ClickCell(0, 20);   // image slot of a level 1 node: 16..31
		Assert.Same(parent, clicked);
		// An image click raises the event only; it does not toggle the node.
		Assert.False(parent.IsExpanded);

		// A box hit also needs grid.ShowLines and children, and parent has one child.
		grid.ClickCell(0, 8);    // expand box slot: 0..15
		Assert.True(parent.IsExpanded);
		Assert.Equal(1, child.VirtualIndex);
	}
}
