// Stand-in for SpreadsheetGear's WorkbookView printing (commercial, not available): prints or previews
// the active sheet (or every visible sheet) as its used cells' text in a grid, with its pictures, through
// System.Drawing printing and WinForms' preview. Under mono both need an installed printer (CUPS).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Drawing.Printing;
using System.Threading;
using System.Windows.Forms;
using NPOI.HSSF.UserModel;
using NPOI.HSSF.Util;
using SpreadsheetGear.Printing;
using NP = NPOI.SS.UserModel;

namespace SpreadsheetGear.Printing
{
    public enum PrintWhat { ActiveSheet, Workbook }
}

namespace SpreadsheetGear.Windows.Forms
{
    public class WorkbookView : Control
    {
        readonly Workbook book;

        public WorkbookView(IWorkbook workbook) { book = (Workbook)workbook; }

        public void GetLock() { Monitor.Enter(book); }
        public void ReleaseLock() { Monitor.Exit(book); }

        /// <summary>Prints to the default printer, or to the one picked in a print dialog.</summary>
        public void Print(PrintWhat what, bool showPrintDialog)
        {
            OnUiThread(() =>
            {
                using (var doc = Document(what))
                using (var dialog = new PrintDialog { Document = doc })
                    if (!showPrintDialog || dialog.ShowDialog() == DialogResult.OK) doc.Print();
            });
        }

        public void PrintPreview(PrintWhat what)
        {
            OnUiThread(() =>
            {
                using (var doc = Document(what))
                using (var dialog = new PrintPreviewDialog { Document = doc, Width = 800, Height = 600 })
                    dialog.ShowDialog();
            });
        }

        // The report prints from a worker thread; dialogs need a single-threaded apartment.
        static void OnUiThread(ThreadStart action)
        {
            if (Thread.CurrentThread.GetApartmentState() == ApartmentState.STA) { action(); return; }
            Exception error = null;
            var t = new Thread(() => { try { action(); } catch (Exception e) { error = e; } });
            t.SetApartmentState(ApartmentState.STA);
            t.Start();
            t.Join();
            if (error != null) throw error;
        }

        PrintDocument Document(PrintWhat what)
        {
            var wb = book.Wb;
            var sheets = new List<NP.ISheet>();
            for (int i = 0; i < wb.NumberOfSheets; i++)
                if (what == PrintWhat.Workbook ? !wb.IsSheetHidden(i) : i == Math.Min(wb.ActiveSheetIndex, wb.NumberOfSheets - 1))
                    sheets.Add(wb.GetSheetAt(i));
            var formatter = new NP.DataFormatter();
            var evaluator = wb.GetCreationHelper().CreateFormulaEvaluator();
            int sheetNo = 0, next = 0;
            Font font = null;
            var doc = new PrintDocument { DocumentName = sheets[0].SheetName };
            doc.BeginPrint += (s, e) => { sheetNo = next = 0; font = new Font("Arial", 8f / 0.72f); };
            doc.EndPrint += (s, e) => font.Dispose();
            doc.PrintPage += (s, e) =>
            {
                var sheet = sheets[sheetNo];
                var pictures = sheet.DrawingPatriarch is HSSFPatriarch p ? p.Children.OfType<HSSFPicture>().ToList() : new List<HSSFPicture>();
                int rows = sheet.LastRowNum + 1, cols = 0;
                foreach (var pic in pictures)
                {
                    var a = (HSSFClientAnchor)pic.Anchor;
                    rows = Math.Max(rows, a.Row2 + 1);
                    cols = Math.Max(cols, a.Col2 + 1);
                }
                for (int r = 0; r < rows; r++)
                {
                    var row = sheet.GetRow(r);
                    if (row != null) cols = Math.Max(cols, row.LastCellNum);
                }
                // Sizes in hundredths of an inch, the printing graphics' unit.
                var widths = new float[cols + 1];
                float total = 0;
                for (int c = 0; c < cols; c++)
                    total += widths[c] = sheet.IsColumnHidden(c) ? 0 : (float)sheet.GetColumnWidthInPixels(c) * 100 / 96;
                Func<int, float> height = r =>
                {
                    var row = sheet.GetRow(r);
                    return (row == null ? sheet.DefaultRowHeightInPoints : row.ZeroHeight ? 0 : row.HeightInPoints) * 100 / 72;
                };
                var g = e.Graphics;
                var m = e.MarginBounds;
                // Page setup is not read: print area, scaling, orientation, headers and footers
                // and repeated titles have no effect, and columns wider than the margins are only
                // shrunk to fit their width. SpreadsheetGear's own printing follows the sheet's
                // page setup.
                float scale = total > m.Width ? m.Width / total : 1, y = 0;
                // Mono's printer graphics place text in points whatever the page unit (0.72 pt is a hundredth of an
                // inch), and keep the transform from page to page.
                g.PageUnit = GraphicsUnit.Point;
                g.ResetTransform();
                g.ScaleTransform(0.72f, 0.72f);
                g.TranslateTransform(m.Left, m.Top);
                g.ScaleTransform(scale, scale);
                int first = next;
                for (; next < rows; next++)
                {
                    var row = sheet.GetRow(next);
                    float h = height(next);
                    if (y > 0 && y + h > m.Height / scale) break;
                    float x = 0;
                    for (int c = 0; c < cols; x += widths[c++])
                    {
                        if (widths[c] == 0 || h == 0) continue;
                        var rect = new RectangleF(x, y, widths[c], h);
                        var cell = row == null ? null : row.GetCell(c);
                        // Every cell is drawn in the single Arial font made at BeginPrint, black
                        // and without borders, taking only a solid fill and the horizontal
                        // alignment from its style. SpreadsheetGear prints each cell with its own
                        // font, colours and borders.
                        if (cell != null) DrawCell(g, cell, rect, formatter.FormatCellValue(cell, evaluator), font);
                        g.DrawRectangle(Pens.LightGray, x, y, widths[c], h);
                    }
                    y += h;
                }
                // Pictures are drawn on the page that holds their top row, at their anchor.
                Func<int, int, float> left = (c, dx) => widths.Take(c).Sum() + dx * widths[c] / 1024;
                Func<int, int, float> top = (r, dy) => Enumerable.Range(first, r - first).Sum(height) + dy * height(r) / 256;
                foreach (var pic in pictures)
                {
                    var a = (HSSFClientAnchor)pic.Anchor;
                    if (a.Row1 < first || a.Row1 >= next) continue;
                    using (var image = Image.FromStream(new MemoryStream(pic.PictureData.Data)))
                        g.DrawImage(image, RectangleF.FromLTRB(left(a.Col1, a.Dx1), top(a.Row1, a.Dy1), left(a.Col2, a.Dx2), top(a.Row2, a.Dy2)));
                }
                if (next >= rows) { sheetNo++; next = 0; }
                e.HasMorePages = sheetNo < sheets.Count;
            };
            return doc;
        }

        static void DrawCell(Graphics g, NP.ICell cell, RectangleF rect, string text, Font font)
        {
            var style = cell.CellStyle;
            var fill = style.FillForegroundColorColor as HSSFColor;
            if (style.FillPattern == NP.FillPattern.SolidForeground && fill != null)
                using (var brush = new SolidBrush(System.Drawing.Color.FromArgb(fill.RGB[0], fill.RGB[1], fill.RGB[2])))
                    g.FillRectangle(brush, rect);
            if (text.Length == 0) return;
            var align = style.Alignment;
            if (align == NP.HorizontalAlignment.General)
                align = cell.CellType == NP.CellType.Numeric ? NP.HorizontalAlignment.Right : NP.HorizontalAlignment.Left;
            using (var format = new StringFormat(StringFormatFlags.NoWrap | StringFormatFlags.NoClip))
            {
                format.LineAlignment = StringAlignment.Center;
                format.Alignment = align == NP.HorizontalAlignment.Center ? StringAlignment.Center
                    : align == NP.HorizontalAlignment.Right ? StringAlignment.Far : StringAlignment.Near;
                g.DrawString(text, font, Brushes.Black, rect, format);
            }
        }
    }
}
