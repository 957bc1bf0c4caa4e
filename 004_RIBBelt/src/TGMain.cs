using System.Windows.Forms;

namespace RIB_Belt
{
    /// <summary>
    /// Grid helpers the recommend tab shares with the timing-belt window.
    /// </summary>
    internal static class TGMain
    {
        /// <summary>
        /// Marks the sorted column: its header shows the sort glyph, its Tag holds the order and
        /// the grid's Tag holds its index (grdRecommend_SortCompare compares both on the next
        /// click); the other columns lose their glyph.
        /// </summary>
        internal static void GridSortMart(DataGridView grd, int colIdx, SortOrder order)
        {
            foreach (DataGridViewColumn col in grd.Columns)
            {
                col.HeaderCell.SortGlyphDirection = SortOrder.None;
                col.Tag = null;
            }
            grd.Columns[colIdx].HeaderCell.SortGlyphDirection = order;
            grd.Columns[colIdx].Tag = order;
            grd.Tag = colIdx;
        }
    }
}
