// Stand-in for GrapeCity ElTabelleSheet (commercial, not available): a small working replacement written
// from the project's calls. This file: cells, columns, rows and header sections of a Sheet.
using System;
using System.Collections.Generic;
using System.Drawing;
using GrapeCity.Win.ElTabelleSheet.Editors;

namespace GrapeCity.Win.ElTabelleSheet {
    /// <summary>What one cell holds. Colours stay Color.Empty until set, so the code can tell
    /// "never coloured" from any real colour; null Enabled/Lock means "as the column".</summary>
    internal class CellData {
        internal object Value, Tag;
        internal Editor Editor;
        internal bool? Enabled, Lock;
        internal Color Back, Fore, DisBack, DisFore;

        internal CellData Copy() => (CellData)MemberwiseClone();
    }

    /// <summary>A view of the cell at (column, row). Outside the sheet it reads defaults and ignores writes,
    /// because the code reads e.g. sheet(0, MaxRows - 1) on an empty sheet.</summary>
    public class Cell {
        private readonly Sheet _s;
        private readonly int _c, _r;

        internal Cell(Sheet sheet, int column, int row) { _s = sheet; _c = column; _r = row; }

        private CellData Get() => _s.CellAt(_c, _r, false);
        private void Set(Action<CellData> a) {
            CellData d = _s.CellAt(_c, _r, true);
            if (d == null) return;
            a(d);
            _s.Changed(false);
        }

        /// <summary>A different value set from code raises the sheet's ValueChanged (no CellNotify), as the grid does.</summary>
        public object Value {
            get => Get()?.Value;
            set { object old = Value; Set(d => d.Value = value); if (Get() != null && !Equals(old, value)) _s.OnValueChanged(_c, _r); }
        }
        public string Text { get => _s.TextOf(_c, _r); set => Value = _s.Parse(Editor, value, Value); }
        public object Tag { get => Get()?.Tag; set => Set(d => d.Tag = value); }
        /// <summary>The cell's own editor, else its row's, else its column's. Setting stores a copy.</summary>
        public Editor Editor { get => _s.EditorAt(_c, _r); set => Set(d => d.Editor = Sheet.Copy(value)); }
        public bool Enabled { get => _s.IsEnabled(_c, _r); set => Set(d => d.Enabled = value); }
        public bool Lock { get => _s.IsLocked(_c, _r); set => Set(d => d.Lock = value); }
        public Color BackColor { get => Get()?.Back ?? Color.Empty; set => Set(d => d.Back = value); }
        public Color ForeColor { get => Get()?.Fore ?? Color.Empty; set => Set(d => d.Fore = value); }
        public Color DisabledBackColor { get => Get()?.DisBack ?? Color.Empty; set => Set(d => d.DisBack = value); }
        public Color DisabledForeColor { get => Get()?.DisFore ?? Color.Empty; set => Set(d => d.DisFore = value); }
    }

    /// <summary>Setting a column's Editor, Enabled or Lock sets it for every cell of the column.</summary>
    public class Column {
        private readonly Sheet _s;
        private Editor _editor;
        private bool _enabled = true, _hidden, _lock;
        private int _width;

        internal Column(Sheet sheet, int width) { _s = sheet; _width = width; }

        private int Index => _s.cols.IndexOf(this);

        public Editor Editor { get => _editor; set { _editor = Sheet.Copy(value); _s.ForColumn(Index, d => d.Editor = null); } }
        public bool Enabled { get => _enabled; set { _enabled = value; _s.ForColumn(Index, d => d.Enabled = null); } }
        public bool Lock { get => _lock; set { _lock = value; _s.ForColumn(Index, d => d.Lock = null); } }
        public bool Hidden { get => _hidden; set { _hidden = value; _s.Changed(true); } }
        public object Tag { get; set; }
        public int Width { get => _width; set { _width = Math.Max(0, value); _s.Changed(true); } }
    }

    /// <summary>A row owns its cells, so sorting, inserting and removing rows moves them with their tags.</summary>
    public class Row {
        private readonly Sheet _s;
        internal CellData[] cells = new CellData[0];
        private Editor _editor;
        private bool _enabled = true, _hidden;
        private int _height;
        private Color _back;

        internal Row(Sheet sheet, int height) { _s = sheet; _height = height; }

        internal CellData CellAt(int c, bool create) {
            if (c >= cells.Length) {
                if (!create) return null;
                Array.Resize(ref cells, _s.cols.Count);
            }
            if (cells[c] == null && create) cells[c] = new CellData();
            return cells[c];
        }

        private void ForCells(Action<CellData> a) {
            foreach (CellData d in cells) if (d != null) a(d);
            _s.Changed(false);
        }

        public Editor Editor { get => _editor; set { _editor = Sheet.Copy(value); ForCells(d => d.Editor = null); } }
        public bool Enabled { get => _enabled; set { _enabled = value; ForCells(d => d.Enabled = null); } }
        public bool Hidden { get => _hidden; set { _hidden = value; _s.Changed(true); } }
        public object Tag { get; set; }
        public Color BackColor { get => _back; set { _back = value; ForCells(d => d.Back = Color.Empty); } }
        public int Height { get => _height; set { _height = Math.Max(0, value); _s.Changed(true); } }

        /// <summary>Copies this row's cells onto another row (see DataTransferMode).</summary>
        public void Copy(int destRow, DataTransferMode mode) {
            if (destRow < 0 || destRow >= _s.rows.Count) return;
            Row dest = _s.rows[destRow];
            for (int c = 0; c < _s.cols.Count; c++) {
                CellData src = CellAt(c, false);
                if (mode == DataTransferMode.Entire) {
                    dest.CellAt(c, true);
                    dest.cells[c] = src == null ? null : src.Copy();
                }
                else {
                    CellData d = dest.CellAt(c, true);
                    d.Value = src?.Value;
                    d.Back = src?.Back ?? Color.Empty;
                }
            }
            _s.Changed(false);
        }
    }

    public class ColumnCollection {
        private readonly Sheet _s;
        internal ColumnCollection(Sheet sheet) { _s = sheet; }
        public Column this[int index] => _s.cols[index];
        public int Count => _s.cols.Count;
    }

    public class RowCollection {
        private readonly Sheet _s;
        internal RowCollection(Sheet sheet) { _s = sheet; }
        public Row this[int index] => _s.rows[index];
        public int Count => _s.rows.Count;
        public void SetAllRowsHeight(int height) {
            foreach (Row r in _s.rows) r.Height = height;
            _s.defaultHeight = height;
        }
    }

    internal enum HeaderKind { Columns, Rows, Corner, Footer }

    /// <summary>Column headers (one line per header row), row headers (one header column) and the corner.
    /// Footers are never shown; only their Font is kept.</summary>
    public class HeaderSection {
        private readonly Sheet _s;
        internal readonly HeaderKind kind;
        internal readonly Dictionary<long, object> captions = new Dictionary<long, object>();
        internal readonly List<Range> merges = new List<Range>();
        private Font _font;

        internal HeaderSection(Sheet sheet, HeaderKind kind) { _s = sheet; this.kind = kind; }

        public int MaxColumns => kind == HeaderKind.Columns ? _s.cols.Count : kind == HeaderKind.Footer ? 0 : _s.headWidths.Count;
        public int MaxRows => kind == HeaderKind.Rows ? _s.rows.Count : kind == HeaderKind.Footer ? 0 : _s.headHeights.Count;
        public HeaderCell this[int column, int row] => new HeaderCell(this, column, row);
        /// <summary>Column i of the column headers (row i of the row headers), first header line.</summary>
        public HeaderCell this[int index] => kind == HeaderKind.Rows ? this[0, index] : this[index, 0];
        public Font Font { get => _font ?? _s.Font; set { _font = value; _s.Changed(false); } }
        /// <summary>Whether the user may drag the borders (column headers: widths; row headers: heights).</summary>
        public bool AllowResize { get; set; } = true;
        public event ClickEventHandler HeaderClick;

        internal void OnHeaderClick(ClickEventArgs e) => HeaderClick?.Invoke(_s, e);
        internal Sheet Sheet => _s;

        public Range[] GetMergeBlocks() => merges.ToArray();
        public void Merge(Range range) { if (!merges.Contains(range)) merges.Add(range); _s.Changed(false); }
        public void UnMerge(Range range) { merges.Remove(range); _s.Changed(false); }
        /// <summary>A header line of the column headers; its Height is read and set.</summary>
        public HeaderSpan GetRow(int index) => new HeaderSpan(_s, _s.headHeights, index);
        /// <summary>A header column of the row headers; its Width is read and set.</summary>
        public HeaderSpan GetColumn(int index) => new HeaderSpan(_s, _s.headWidths, index);

        internal static long Key(int c, int r) => ((long)c << 32) | (uint)r;
        internal Range? Merged(int c, int r) { foreach (Range m in merges) if (m.Contains(c, r)) return m; return null; }
    }

    public class HeaderCell {
        private readonly HeaderSection _h;
        private readonly int _c, _r;

        internal HeaderCell(HeaderSection section, int column, int row) { _h = section; _c = column; _r = row; }

        public object Value {
            get => _h.captions.TryGetValue(HeaderSection.Key(_c, _r), out object v) ? v : null;
            set { _h.captions[HeaderSection.Key(_c, _r)] = value; _h.Sheet.Changed(false); }
        }
        public string Caption { get => Value?.ToString(); set => Value = value; }
        /// <summary>Pixel size; a hidden column or row counts 0.</summary>
        public Size Size {
            get {
                Sheet s = _h.Sheet;
                switch (_h.kind) {
                    case HeaderKind.Columns:
                        return new Size(s.ColWidth(_c), At(s.headHeights, _r));
                    case HeaderKind.Rows:
                        return new Size(At(s.headWidths, _c), s.RowHeight(_r));
                    case HeaderKind.Corner:
                        return new Size(At(s.headWidths, _c), At(s.headHeights, _r));
                }
                return Size.Empty;
            }
        }

        private static int At(List<int> list, int i) => i >= 0 && i < list.Count ? list[i] : 0;
    }

    /// <summary>The size of one header line (Height) or header column (Width); both name the same number.</summary>
    public class HeaderSpan {
        private readonly Sheet _s;
        private readonly List<int> _list;
        private readonly int _i;

        internal HeaderSpan(Sheet sheet, List<int> list, int index) { _s = sheet; _list = list; _i = index; }

        public int Width { get => _list[_i]; set { _list[_i] = Math.Max(0, value); _s.Changed(true); } }
        public int Height { get => Width; set => Width = value; }
    }
}
