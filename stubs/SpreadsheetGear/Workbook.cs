// Stand-in for SpreadsheetGear (commercial, not available): a small working replacement written from
// the project's calls (ExcelController). The workbook is read and written by NPOI (HSSF, .xls).
using System;
using System.Collections.Generic;
using System.Drawing.Imaging;
using System.IO;
using NPOI.HSSF.UserModel;
using NP = NPOI.SS.UserModel;

namespace SpreadsheetGear
{
    public enum FileFormat { Excel8 }
    public enum HAlign { Left, Center, Right }
    public enum Pattern { Solid }
    public enum BordersIndex { EdgeTop, EdgeBottom, EdgeLeft, EdgeRight }
    public enum BorderWeight { Thin }

    public struct Color
    {
        internal readonly int Argb;
        Color(int argb) { Argb = argb; }
        public static Color FromArgb(int argb) { return new Color(argb); }
    }

    public static class Factory
    {
        /// <summary>A new workbook with one empty sheet.</summary>
        public static IWorkbook GetWorkbook()
        {
            var wb = new HSSFWorkbook();
            wb.CreateSheet("Sheet1");
            return new Workbook(wb);
        }

        /// <summary>Opens an .xls (or .xlsx, read only) file.</summary>
        public static IWorkbook GetWorkbook(string fileName)
        {
            using (var s = File.OpenRead(fileName)) return new Workbook(NP.WorkbookFactory.Create(s));
        }
    }

    public interface IWorkbook
    {
        IWorksheets Worksheets { get; }
        void SaveAs(string fileName, FileFormat fileFormat);
    }

    public interface IWorksheets
    {
        /// <summary>Nothing when no sheet has this name.</summary>
        IWorksheet this[string name] { get; }
        IWorksheet this[int index] { get; }
        /// <summary>Appends an empty sheet.</summary>
        IWorksheet Add();
    }

    public interface IWorksheet
    {
        string Name { get; set; }
        int Index { get; }
        IRange Cells { get; }
        IWorksheetWindowInfo WindowInfo { get; }
        Shapes.IShapes Shapes { get; }
        IPageSetup PageSetup { get; }
        void Delete();
        /// <summary>Puts a copy of this sheet right after <paramref name="sheet"/>.</summary>
        void CopyAfter(IWorksheet sheet);
    }

    public interface IWorksheetWindowInfo
    {
        /// <summary>Left edge of the column, in points.</summary>
        double ColumnToPoints(int column);
        /// <summary>Top edge of the row, in points.</summary>
        double RowToPoints(int row);
    }

    public interface IPageSetup
    {
        string RightHeader { get; set; }
    }

    public interface IRange
    {
        /// <summary>Cell at this offset (0-based) from the range's top left cell.</summary>
        IRange this[int row, int column] { get; }
        /// <summary>Double, String, Boolean, or Nothing when empty.</summary>
        object Value { get; set; }
        string NumberFormat { get; set; }
        HAlign HorizontalAlignment { set; }
        IInterior Interior { get; }
        IBorders Borders { get; }
        /// <summary>Copies the value and the format to <paramref name="destination"/>.</summary>
        void Copy(IRange destination);
    }

    public interface IInterior
    {
        Pattern Pattern { set; }
        Color Color { set; }
        Color PatternColor { set; }
    }

    public interface IBorders
    {
        IBorder this[BordersIndex index] { get; }
    }

    public interface IBorder
    {
        BorderWeight Weight { set; }
    }

    sealed class Workbook : IWorkbook, IWorksheets
    {
        internal readonly NP.IWorkbook Wb;
        // Changed styles are shared by cells that had the same style and got the same change (.xls holds ~4000).
        readonly Dictionary<string, NP.ICellStyle> styles = new Dictionary<string, NP.ICellStyle>();

        internal Workbook(NP.IWorkbook wb) { Wb = wb; }

        public IWorksheets Worksheets { get { return this; } }

        public IWorksheet this[string name]
        {
            get { var s = Wb.GetSheet(name); return s == null ? null : new Worksheet(this, s); }
        }

        public IWorksheet this[int index] { get { return new Worksheet(this, Wb.GetSheetAt(index)); } }

        public IWorksheet Add()
        {
            int n = Wb.NumberOfSheets + 1;
            while (Wb.GetSheet("Sheet" + n) != null) n++;
            return new Worksheet(this, Wb.CreateSheet("Sheet" + n));
        }

        /// <summary>
        /// The fileFormat argument is never read, and a workbook opened from an .xlsx file throws
        /// NotSupportedException here, whereas SpreadsheetGear writes any open workbook in the
        /// Excel8 format it is asked for.
        /// </summary>
        public void SaveAs(string fileName, FileFormat fileFormat)
        {
            var xls = Wb as HSSFWorkbook;
            if (xls == null) throw new NotSupportedException("Only .xls workbooks can be saved as Excel8.");
            xls.ForceFormulaRecalculation = true;
            using (var s = File.Create(fileName)) Wb.Write(s);
        }

        internal NP.ICellStyle Style(NP.ICellStyle from, string change, Action<NP.ICellStyle> apply)
        {
            string key = from.Index + "|" + change;
            NP.ICellStyle style;
            if (!styles.TryGetValue(key, out style))
            {
                style = Wb.CreateCellStyle();
                style.CloneStyleFrom(from);
                apply(style);
                styles[key] = style;
            }
            return style;
        }

        internal short ColorIndex(Color color)
        {
            var palette = ((HSSFWorkbook)Wb).GetCustomPalette();
            byte r = (byte)(color.Argb >> 16), g = (byte)(color.Argb >> 8), b = (byte)color.Argb;
            return (palette.FindColor(r, g, b) ?? palette.FindSimilarColor(r, g, b)).Indexed;
        }
    }

    sealed class Worksheet : IWorksheet, IWorksheetWindowInfo, IPageSetup, Shapes.IShapes
    {
        internal readonly Workbook Book;
        internal readonly NP.ISheet Sheet;

        internal Worksheet(Workbook book, NP.ISheet sheet) { Book = book; Sheet = sheet; }

        public string Name
        {
            get { return Sheet.SheetName; }
            set { Book.Wb.SetSheetName(Index, value); }
        }

        public int Index { get { return Book.Wb.GetSheetIndex(Sheet); } }
        public IRange Cells { get { return new Range(this, 0, 0); } }
        public IWorksheetWindowInfo WindowInfo { get { return this; } }
        public Shapes.IShapes Shapes { get { return this; } }
        public IPageSetup PageSetup { get { return this; } }

        public void Delete() { Book.Wb.RemoveSheetAt(Index); }

        public void CopyAfter(IWorksheet sheet)
        {
            var copy = Book.Wb.CloneSheet(Index);
            Book.Wb.SetSheetOrder(copy.SheetName, sheet.Index + 1);
        }

        public string RightHeader
        {
            get { return Sheet.Header.Right; }
            set { Sheet.Header.Right = value; }
        }

        double ColumnPoints(int column)
        {
            return Sheet.IsColumnHidden(column) ? 0 : Sheet.GetColumnWidthInPixels(column) * 72 / 96;
        }

        double RowPoints(int row)
        {
            var r = Sheet.GetRow(row);
            return r == null ? Sheet.DefaultRowHeightInPoints : r.ZeroHeight ? 0 : r.HeightInPoints;
        }

        public double ColumnToPoints(int column)
        {
            double p = 0;
            for (int i = 0; i < column; i++) p += ColumnPoints(i);
            return p;
        }

        public double RowToPoints(int row)
        {
            double p = 0;
            for (int i = 0; i < row; i++) p += RowPoints(i);
            return p;
        }

        // Finds the column (row) holding a position in points and the offset inside it in anchor units.
        void Locate(double points, bool column, out int index, out int offset)
        {
            index = 0;
            double size;
            while ((size = column ? ColumnPoints(index) : RowPoints(index)) <= points && index < (column ? 255 : 65535))
            {
                points -= size;
                index++;
            }
            offset = size > 0 ? (int)Math.Min(points / size * (column ? 1023 : 255), column ? 1023 : 255) : 0;
        }

        public Shapes.IShape AddPicture(byte[] imageBytes, double left, double top, double width, double height)
        {
            var type = NP.PictureType.PNG;
            if (imageBytes.Length > 1 && imageBytes[0] == 0xFF && imageBytes[1] == 0xD8) type = NP.PictureType.JPEG;
            else if (imageBytes.Length < 4 || imageBytes[0] != 0x89 || imageBytes[1] != (byte)'P')
            {
                // .xls keeps PNG and JPEG pictures; anything else (BMP, GIF, ...) is turned into PNG.
                using (var src = new MemoryStream(imageBytes))
                using (var image = System.Drawing.Image.FromStream(src))
                using (var png = new MemoryStream())
                {
                    image.Save(png, ImageFormat.Png);
                    imageBytes = png.ToArray();
                }
            }
            int c1, dx1, r1, dy1, c2, dx2, r2, dy2;
            Locate(left, true, out c1, out dx1);
            Locate(top, false, out r1, out dy1);
            Locate(left + width, true, out c2, out dx2);
            Locate(top + height, false, out r2, out dy2);
            var anchor = new HSSFClientAnchor(dx1, dy1, dx2, dy2, c1, r1, c2, r2);
            var patriarch = Sheet.DrawingPatriarch ?? Sheet.CreateDrawingPatriarch();
            return new Shapes.Shape((HSSFShape)patriarch.CreatePicture(anchor, Book.Wb.AddPicture(imageBytes, type)));
        }
    }

    sealed class Range : IRange, IInterior, IBorders
    {
        readonly Worksheet ws;
        readonly int row, col;

        internal Range(Worksheet ws, int row, int col) { this.ws = ws; this.row = row; this.col = col; }

        public IRange this[int row, int column] { get { return new Range(ws, this.row + row, col + column); } }
        public IInterior Interior { get { return this; } }
        public IBorders Borders { get { return this; } }
        public IBorder this[BordersIndex index] { get { return new Border(this, index); } }

        NP.ICell Cell(bool create)
        {
            var r = ws.Sheet.GetRow(row);
            if (r == null && create) r = ws.Sheet.CreateRow(row);
            var c = r == null ? null : r.GetCell(col);
            if (c == null && create)
            {
                c = r.CreateCell(col);
                var style = r.RowStyle ?? ws.Sheet.GetColumnStyle(col);
                if (style != null) c.CellStyle = style;
            }
            return c;
        }

        internal void Restyle(string change, Action<NP.ICellStyle> apply)
        {
            var c = Cell(true);
            c.CellStyle = ws.Book.Style(c.CellStyle, change, apply);
        }

        public object Value
        {
            get
            {
                var c = Cell(false);
                if (c == null) return null;
                // A cell that holds an error also falls to null here, whereas SpreadsheetGear
                // gives a ValueError value for it.
                switch (c.CellType == NP.CellType.Formula ? c.CachedFormulaResultType : c.CellType)
                {
                    case NP.CellType.Numeric: return c.NumericCellValue;
                    case NP.CellType.String: return c.StringCellValue;
                    case NP.CellType.Boolean: return c.BooleanCellValue;
                    default: return null;
                }
            }
            set
            {
                var c = Cell(value != null && !(value is DBNull));
                if (c == null) return;
                if (c.CellType == NP.CellType.Formula) c.SetCellType(NP.CellType.Blank);
                switch (value == null ? TypeCode.Empty : Type.GetTypeCode(value.GetType()))
                {
                    case TypeCode.Empty: case TypeCode.DBNull: c.SetBlank(); break;
                    case TypeCode.Boolean: c.SetCellValue((bool)value); break;
                    case TypeCode.DateTime: c.SetCellValue((DateTime)value); break;
                    case TypeCode.Char: case TypeCode.String: case TypeCode.Object: c.SetCellValue(value.ToString()); break;
                    default: c.SetCellValue(Convert.ToDouble(value)); break;
                }
            }
        }

        public string NumberFormat
        {
            get { var c = Cell(false); return c == null ? "General" : c.CellStyle.GetDataFormatString(); }
            set { Restyle("f" + value, s => s.DataFormat = ws.Book.Wb.CreateDataFormat().GetFormat(value)); }
        }

        public HAlign HorizontalAlignment
        {
            set
            {
                var a = value == HAlign.Left ? NP.HorizontalAlignment.Left
                    : value == HAlign.Center ? NP.HorizontalAlignment.Center : NP.HorizontalAlignment.Right;
                Restyle("a" + a, s => s.Alignment = a);
            }
        }

        public Pattern Pattern { set { Restyle("p", s => s.FillPattern = NP.FillPattern.SolidForeground); } }

        // With a solid fill the shown colour is the fill's foreground; the pattern colour goes to its background.
        public Color Color
        {
            set { short i = ws.Book.ColorIndex(value); Restyle("c" + i, s => s.FillForegroundColor = i); }
        }

        public Color PatternColor
        {
            set { short i = ws.Book.ColorIndex(value); Restyle("k" + i, s => s.FillBackgroundColor = i); }
        }

        /// <summary>
        /// A formula cell reaches the destination only as its cached result, because Value reads
        /// that result, whereas SpreadsheetGear's Copy carries the formula itself, as Excel does.
        /// </summary>
        public void Copy(IRange destination)
        {
            var d = (Range)destination;
            var c = Cell(false);
            if (c != null) d.Cell(true).CellStyle = c.CellStyle;
            d.Value = Value;
        }
    }

    sealed class Border : IBorder
    {
        readonly Range range;
        readonly BordersIndex index;

        internal Border(Range range, BordersIndex index) { this.range = range; this.index = index; }

        public BorderWeight Weight
        {
            set
            {
                var b = NP.BorderStyle.Thin;
                switch (index)
                {
                    case BordersIndex.EdgeTop: range.Restyle("t", s => s.BorderTop = b); break;
                    case BordersIndex.EdgeBottom: range.Restyle("b", s => s.BorderBottom = b); break;
                    case BordersIndex.EdgeLeft: range.Restyle("l", s => s.BorderLeft = b); break;
                    default: range.Restyle("r", s => s.BorderRight = b); break;
                }
            }
        }
    }
}

namespace SpreadsheetGear.Shapes
{
    public interface IShapes
    {
        /// <summary>Adds a picture; position and size are in points.</summary>
        IShape AddPicture(byte[] imageBytes, double left, double top, double width, double height);
    }

    public interface IShape
    {
        bool LockAspectRatio { get; set; }
        ILineFormat Line { get; }
    }

    public interface ILineFormat
    {
        bool Visible { set; }
    }

    sealed class Shape : IShape, ILineFormat
    {
        readonly HSSFShape shape;

        internal Shape(HSSFShape shape) { this.shape = shape; }

        // NPOI writes .xls pictures with the aspect ratio already locked, and offers no way to change it.
        public bool LockAspectRatio { get; set; } = true;
        public ILineFormat Line { get { return this; } }
        public bool Visible { set { shape.LineStyle = value ? NP.LineStyle.Solid : NP.LineStyle.None; } }
    }
}
