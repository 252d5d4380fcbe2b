// Stand-in for SpreadsheetGear's WorkbookView printing (commercial, not available): prints or previews
// the active sheet's used cells as text in a grid, with System.Drawing printing and WinForms' preview.
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Threading;
using System.Windows.Forms;
using NPOI.HSSF.Util;
using SpreadsheetGear.Printing;
using NP = NPOI.SS.UserModel;

namespace SpreadsheetGear.Printing
{
    public enum PrintWhat { ActiveSheet }
}

namespace SpreadsheetGear.Windows.Forms
{
    public class WorkbookView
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
                using (var doc = Document())
                using (var dialog = new PrintDialog { Document = doc })
                    if (!showPrintDialog || dialog.ShowDialog() == DialogResult.OK) doc.Print();
            });
        }

        public void PrintPreview(PrintWhat what)
        {
            OnUiThread(() =>
            {
                using (var doc = Document())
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

        PrintDocument Document()
        {
            var wb = book.Wb;
            var sheet = wb.GetSheetAt(Math.Min(wb.ActiveSheetIndex, wb.NumberOfSheets - 1));
            var formatter = new NP.DataFormatter();
            var evaluator = wb.GetCreationHelper().CreateFormulaEvaluator();
            int rows = sheet.LastRowNum + 1, cols = 0;
            for (int r = 0; r < rows; r++)
            {
                var row = sheet.GetRow(r);
                if (row != null) cols = Math.Max(cols, row.LastCellNum);
            }
            // Sizes in hundredths of an inch, the printing graphics' unit.
            var widths = new float[cols];
            float total = 0;
            for (int c = 0; c < cols; c++)
                total += widths[c] = sheet.IsColumnHidden(c) ? 0 : (float)sheet.GetColumnWidthInPixels(c) * 100 / 96;
            int next = 0;
            Font font = null;
            var doc = new PrintDocument { DocumentName = sheet.SheetName };
            doc.BeginPrint += (s, e) => { next = 0; font = new Font("Arial", 8f); };
            doc.EndPrint += (s, e) => font.Dispose();
            doc.PrintPage += (s, e) =>
            {
                var g = e.Graphics;
                var m = e.MarginBounds;
                float scale = total > m.Width ? m.Width / total : 1, y = 0;
                g.TranslateTransform(m.Left, m.Top);
                g.ScaleTransform(scale, scale);
                for (; next < rows; next++)
                {
                    var row = sheet.GetRow(next);
                    float h = (row == null ? sheet.DefaultRowHeightInPoints : row.ZeroHeight ? 0 : row.HeightInPoints) * 100 / 72;
                    if (y > 0 && y + h > m.Height / scale) break;
                    float x = 0;
                    for (int c = 0; c < cols; x += widths[c++])
                    {
                        if (widths[c] == 0 || h == 0) continue;
                        var rect = new RectangleF(x, y, widths[c], h);
                        var cell = row == null ? null : row.GetCell(c);
                        if (cell != null) DrawCell(g, cell, rect, formatter.FormatCellValue(cell, evaluator), font);
                        g.DrawRectangle(Pens.LightGray, x, y, widths[c], h);
                    }
                    y += h;
                }
                e.HasMorePages = next < rows;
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
