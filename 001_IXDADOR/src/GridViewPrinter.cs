using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace IXDADOR
{
    /// <summary>
    /// Draws a DataGridView onto a printed page: the title, then the visible columns' headers and
    /// the rows' cell texts as a table within the page's margins, and the page number. Each call
    /// draws the next page, so one printer serves one printing of the document.
    /// </summary>
    public class GridViewPrinter
    {
        private DataGridView dgv;
        private PrintDocument printDocument;
        private bool centerOnPage;
        private bool withTitle;
        private string titleText;
        private Font titleFont;
        private Color titleColor;
        private bool withPaging;
        private int rowIndex;
        private int pageNumber;

        public GridViewPrinter(DataGridView dgv, PrintDocument printDocument, bool centerOnPage, bool withTitle,
            string titleText, Font titleFont, Color titleColor, bool withPaging)
        {
            this.dgv = dgv;
            this.printDocument = printDocument;
            this.centerOnPage = centerOnPage;
            this.withTitle = withTitle;
            this.titleText = titleText;
            this.titleFont = titleFont;
            this.titleColor = titleColor;
            this.withPaging = withPaging;
        }

        /// <summary>
        /// Draws the rows that fit on the next page. Columns wider than the page together are
        /// narrowed in proportion. Returns true while rows are left for another page.
        /// </summary>
        public bool DrawDataGridView(Graphics g)
        {
            PageSettings ps = printDocument.DefaultPageSettings;
            float left = ps.Margins.Left;
            float top = ps.Margins.Top;
            float pageWidth = ps.Bounds.Width - ps.Margins.Left - ps.Margins.Right;
            float bottom = ps.Bounds.Height - ps.Margins.Bottom;
            Font font = dgv.Font;
            float rowHeight = font.GetHeight(g) + 6;

            List<DataGridViewColumn> columns = new List<DataGridViewColumn>();
            float tableWidth = 0;
            foreach (DataGridViewColumn col in dgv.Columns)
            {
                if (col.Visible)
                {
                    columns.Add(col);
                    tableWidth += col.Width;
                }
            }
            float scale = tableWidth > pageWidth ? pageWidth / tableWidth : 1;
            if (centerOnPage)
            {
                left += (pageWidth - tableWidth * scale) / 2;
            }

            StringFormat sf = new StringFormat();
            sf.LineAlignment = StringAlignment.Center;
            sf.Trimming = StringTrimming.EllipsisCharacter;
            sf.FormatFlags = StringFormatFlags.NoWrap;

            if (withTitle)
            {
                StringFormat titleFormat = new StringFormat();
                titleFormat.Alignment = centerOnPage ? StringAlignment.Center : StringAlignment.Near;
                float titleHeight = titleFont.GetHeight(g);
                using (Brush titleBrush = new SolidBrush(titleColor))
                {
                    g.DrawString(titleText, titleFont, titleBrush, new RectangleF(ps.Margins.Left, top, pageWidth, titleHeight), titleFormat);
                }
                top += titleHeight + 10;
            }

            if (withPaging)
            {
                bottom -= rowHeight;
            }

            // The header row, then one row for each grid row while it fits above the bottom margin.
            float x = left;
            foreach (DataGridViewColumn col in columns)
            {
                RectangleF cell = new RectangleF(x, top, col.Width * scale, rowHeight);
                g.FillRectangle(Brushes.LightGray, cell);
                g.DrawRectangle(Pens.Black, cell.X, cell.Y, cell.Width, cell.Height);
                g.DrawString(col.HeaderText, font, Brushes.Black, cell, sf);
                x += cell.Width;
            }
            top += rowHeight;
            for (; rowIndex < dgv.Rows.Count; rowIndex++)
            {
                DataGridViewRow row = dgv.Rows[rowIndex];
                if (top + rowHeight > bottom)
                {
                    break;
                }
                x = left;
                foreach (DataGridViewColumn col in columns)
                {
                    RectangleF cell = new RectangleF(x, top, col.Width * scale, rowHeight);
                    g.DrawRectangle(Pens.Black, cell.X, cell.Y, cell.Width, cell.Height);
                    object value = row.Cells[col.Index].FormattedValue;
                    g.DrawString(value == null ? "" : value.ToString(), font, Brushes.Black, cell, sf);
                    x += cell.Width;
                }
                top += rowHeight;
            }

            // The page number, counted from 1.
            pageNumber++;
            if (withPaging)
            {
                StringFormat pageFormat = new StringFormat();
                pageFormat.Alignment = StringAlignment.Center;
                g.DrawString(pageNumber.ToString(), font, Brushes.Black, new RectangleF(ps.Margins.Left, bottom, pageWidth, rowHeight), pageFormat);
            }
            return rowIndex < dgv.Rows.Count;
        }
    }
}
