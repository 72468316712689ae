using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace TreeGridViewVirtual
{
	/// <summary>
	/// Text column whose cells draw the tree (indent, lines, expand box and node image).
	/// </summary>
	public class TreeGridColumn : DataGridViewTextBoxColumn
	{
		public TreeGridColumn()
		{
			CellTemplate = new TreeGridCell();
		}

		/// <summary>
		/// Image drawn for nodes that have neither an Image nor a valid ImageIndex.
		/// </summary>
		[DefaultValue(null)]
		public Image DefaultNodeImage { get; set; }

		public override object Clone()
		{
			var column = (TreeGridColumn)base.Clone();
			column.DefaultNodeImage = DefaultNodeImage;
			return column;
		}
	}
}
