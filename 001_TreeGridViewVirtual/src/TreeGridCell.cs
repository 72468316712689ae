using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace TreeGridViewVirtual
{
	/// <summary>
	/// Text cell that draws the node's indent, tree lines, expand box and image before the text.
	/// A click on the box expands/collapses the node; a click on the image raises
	/// TreeGridView.TreeGridCellImageClick.
	/// </summary>
	public class TreeGridCell : DataGridViewTextBoxCell
	{
		/// <summary>Width of one level of indent; the expand box is centred in the node's own level slot.</summary>
		private const int IndentWidth = 16;
		private const int BoxSize = 8;
		private const int ImageGap = 2;

		/// <summary>
		/// Horizontal layout of a node's tree part, relative to the left of the cell.
		/// </summary>
		private struct Layout
		{
			public int BoxLeft;     // left of the level slot holding the expand box
			public int ImageLeft;
			public int ImageWidth;  // 0 when the node reserves no image slot
			public int TextLeft;
		}

		private static TreeGridNode NodeAt(DataGridView dataGridView, int rowIndex)
		{
			var grid = dataGridView as TreeGridView;
			return grid == null || rowIndex < 0 ? null : grid.GetNodeForVirtualIndex(rowIndex);
		}

		/// <summary>
		/// The image to draw: the node's Image, else ImageList[ImageIndex], else the column's
		/// DefaultNodeImage.
		/// </summary>
		private Image NodeImage(TreeGridView grid, TreeGridNode node)
		{
			if (node.Image != null)
				return node.Image;
			ImageList list = grid._imageList;
			if (list != null && node.ImageIndex >= 0 && node.ImageIndex < list.Images.Count)
				return list.Images[node.ImageIndex];
			var column = OwningColumn as TreeGridColumn;
			return column == null ? null : column.DefaultNodeImage;
		}

		/// <summary>
		/// A node reserves an image slot when it has an image to draw or an ImageIndex, so that
		/// image clicks work for grids that keep a state in ImageIndex without an ImageList.
		/// </summary>
		private Layout GetLayout(TreeGridView grid, TreeGridNode node, Image image)
		{
			var layout = new Layout();
			layout.BoxLeft = (node.Level - 1) * IndentWidth;
			layout.ImageLeft = layout.BoxLeft + IndentWidth;
			if (image != null)
				layout.ImageWidth = image.Width;
			else if (node.ImageIndex >= 0)
				layout.ImageWidth = grid._imageList != null ? grid._imageList.ImageSize.Width : 16;
			layout.TextLeft = layout.ImageLeft + (layout.ImageWidth > 0 ? layout.ImageWidth + ImageGap : 0);
			return layout;
		}

		protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex,
			DataGridViewElementStates cellState, object value, object formattedValue, string errorText,
			DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle,
			DataGridViewPaintParts paintParts)
		{
			var grid = DataGridView as TreeGridView;
			TreeGridNode node = NodeAt(grid, rowIndex);
			if (node == null)
			{
				base.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts);
				return;
			}

			Image image = NodeImage(grid, node);
			Layout layout = GetLayout(grid, node, image);

			// The text starts after the tree part.
			var style = new DataGridViewCellStyle(cellStyle);
			Padding padding = style.Padding;
			padding.Left += layout.TextLeft;
			style.Padding = padding;
			base.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, style, advancedBorderStyle, paintParts);

			if ((paintParts & DataGridViewPaintParts.ContentForeground) == 0)
				return;

			GraphicsState state = graphics.Save();
			graphics.SetClip(Rectangle.Intersect(clipBounds, cellBounds));
			int top = cellBounds.Top;
			int bottom = cellBounds.Bottom - 1;
			int middle = top + cellBounds.Height / 2;
			int level = node.Level;
			int cx = cellBounds.Left + layout.BoxLeft + IndentWidth / 2;

			if (grid.ShowLines)
			{
				using (var pen = new Pen(SystemColors.ControlDark))
				{
					pen.DashStyle = DashStyle.Dot;
					// Lines of the ancestor levels that continue below this row.
					for (int l = 1; l < level && l < 32; l++)
						if ((node.LineMask & (1 << l)) != 0)
						{
							int x = cellBounds.Left + (l - 1) * IndentWidth + IndentWidth / 2;
							graphics.DrawLine(pen, x, top, x, bottom);
						}
					// This node's own elbow.
					bool first = level == 1 && node.VirtualIndex == 0;
					graphics.DrawLine(pen, cx, first ? middle : top, cx, node.HasLaterShownSibling ? bottom : middle);
					graphics.DrawLine(pen, cx, middle, cellBounds.Left + layout.ImageLeft - 1, middle);
				}

				if (node.HasChildren || grid.VirtualNodes)
				{
					var box = new Rectangle(cx - BoxSize / 2, middle - BoxSize / 2, BoxSize, BoxSize);
					graphics.FillRectangle(SystemBrushes.Window, box);
					graphics.DrawRectangle(SystemPens.ControlDarkDark, box);
					graphics.DrawLine(SystemPens.ControlText, box.Left + 2, middle, box.Right - 2, middle);
					if (!node.IsExpanded)
						graphics.DrawLine(SystemPens.ControlText, box.Left + BoxSize / 2, box.Top + 2, box.Left + BoxSize / 2, box.Bottom - 2);
				}
			}

			if (image != null)
			{
				int y = top + (cellBounds.Height - image.Height) / 2;
				graphics.DrawImage(image, new Rectangle(cellBounds.Left + layout.ImageLeft, y, image.Width, image.Height));
			}
			graphics.Restore(state);
		}

		protected override void OnMouseDown(DataGridViewCellMouseEventArgs e)
		{
			var grid = DataGridView as TreeGridView;
			TreeGridNode node = NodeAt(grid, e.RowIndex);
			if (node == null || e.Button != MouseButtons.Left)
			{
				base.OnMouseDown(e);
				return;
			}
			Layout layout = GetLayout(grid, node, NodeImage(grid, node));
			if (e.X >= layout.BoxLeft && e.X < layout.ImageLeft && grid.ShowLines && (node.HasChildren || grid.VirtualNodes))
			{
				grid._inExpandCollapseMouseCapture = true;
				if (node.IsExpanded)
					node.Collapse();
				else
					node.Expand();
			}
			else if (layout.ImageWidth > 0 && e.X >= layout.ImageLeft && e.X < layout.ImageLeft + layout.ImageWidth)
				grid.OnTreeGridCellImageClick(new TreeGridCellImageClickEventArgs(node, e.RowIndex, e.ColumnIndex, e.Button));
			else
				base.OnMouseDown(e);
		}
	}
}
