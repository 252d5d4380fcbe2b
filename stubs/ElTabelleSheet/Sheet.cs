// Stand-in for GrapeCity ElTabelleSheet (commercial, not available): a small working replacement written
// from the project's calls. This file: Sheet, an editable grid that draws itself.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Text;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelleSheet.Editors;

namespace GrapeCity.Win.ElTabelleSheet {
    /// <summary>
    /// A grid with column headers (one or more lines), a row-header column and a corner; the layout comes
    /// from Data (see SheetData). The user selects a cell or drags a block, clicks headers to select a
    /// column, a row or everything, drags header borders to resize, types into text and number cells (F2,
    /// Enter, a typed character or a double click start; Enter or leaving keeps the text, Esc drops it) and
    /// clicks check boxes and buttons.
    /// Events: a click without dragging raises CellClick; a changed selection of more than one cell, or any
    /// header selection, raises BlockSelected; a user change raises CellNotify ValueChanged, then
    /// ValueChanged; a check box click raises CellNotify OnUserButtonClicked first and CheckBoxChanged last
    /// (the value is committed at once, so handlers of CheckBoxChanged see the ValueChanged work done).
    /// A value set from code raises ValueChanged alone, when it differs.
    /// </summary>
    public class Sheet : Control, ISupportInitialize {
        internal readonly List<Column> cols = new List<Column>();
        internal readonly List<Row> rows = new List<Row>();
        internal readonly List<int> headHeights = new List<int>();
        internal readonly List<int> headWidths = new List<int>();
        internal int defaultHeight = 20;

        private readonly HeaderSection _colHeads, _rowHeads, _corner, _footer;
        private readonly VScrollBar _vbar = new VScrollBar();
        private readonly HScrollBar _hbar = new HScrollBar();
        private TextBox _box;
        private bool _editing, _redraw = true, _dirty, _rowSelect;
        private Position _active, _cellPos, _editPos;
        private Position? _down;
        private Range _sel, _selAtDown;
        private int _top, _left, _updating, _resizeCol = -1, _resizeRow = -1, _resizeFrom, _resizeSize;
        private ViewMode _viewMode;
        private SheetData _data;

        public Sheet() {
            SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer |
                     ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.AppWorkspace;
            _colHeads = new HeaderSection(this, HeaderKind.Columns);
            _rowHeads = new HeaderSection(this, HeaderKind.Rows);
            _corner = new HeaderSection(this, HeaderKind.Corner);
            _footer = new HeaderSection(this, HeaderKind.Footer);
            Columns = new ColumnCollection(this);
            Rows = new RowCollection(this);
            _vbar.Visible = _hbar.Visible = false;
            _vbar.ValueChanged += (s, e) => { _top = _vbar.Value; Invalidate(); };
            _hbar.ValueChanged += (s, e) => { _left = _hbar.Value; Invalidate(); };
            Controls.Add(_vbar);
            Controls.Add(_hbar);
            AllowClipboard = true;
            Apply(new SheetData(""));
        }

        #region Properties

        public int MaxRows {
            get => rows.Count;
            set {
                EndEdit(true);
                value = Math.Max(0, value);
                while (rows.Count < value) rows.Add(new Row(this, defaultHeight));
                if (rows.Count > value) rows.RemoveRange(value, rows.Count - value);
                Clamp();
            }
        }
        public int MaxColumns => cols.Count;
        public Cell this[int column, int row] => new Cell(this, column, row);
        public ColumnCollection Columns { get; }
        public RowCollection Rows { get; }
        public HeaderSection ColumnHeaders => _colHeads;
        public HeaderSection RowHeaders => _rowHeads;
        public HeaderSection CornerHeaders => _corner;
        /// <summary>Footers are never shown; the three share one section that keeps a Font.</summary>
        public HeaderSection ColumnFooters => _footer;
        public HeaderSection RowFooters => _footer;
        public HeaderSection CornerFooters => _footer;

        public Position ActivePosition {
            get => _active;
            set {
                EndEdit(true);
                MoveTo(value.Column, value.Row);
                _sel = _rowSelect ? RowRange(value.Row) : value.ToRange();
                EnsureVisible(value.Column, value.Row);
            }
        }
        public Cell ActiveCell => this[_active.Column, _active.Row];
        /// <summary>The first shown column and row.</summary>
        public Position TopLeft {
            get => new Position(_left, _top);
            set { _left = Math.Max(0, value.Column); _top = Math.Max(0, value.Row); Changed(true); }
        }
        /// <summary>The cell that CellEditor, CellValue and CellEnabled work on.</summary>
        public Position CellPosition { get => _cellPos; set => _cellPos = value; }
        public Editor CellEditor { get => ActiveAt.Editor; set => ActiveAt.Editor = value; }
        public object CellValue { get => ActiveAt.Value; set => ActiveAt.Value = value; }
        public bool CellEnabled { get => ActiveAt.Enabled; set => ActiveAt.Enabled = value; }
        private Cell ActiveAt => this[_cellPos.Column, _cellPos.Row];
        /// <summary>False stops drawing, like BeginUpdate.</summary>
        public bool Redraw { get => _redraw; set { _redraw = value; Changed(false); } }
        public bool AutoCalculate { get; set; }
        public bool TransformEditor { get; set; }
        public ViewMode ViewMode { get => _viewMode; set { _viewMode = value; if (!Live) EndEdit(true); Changed(false); } }
        /// <summary>The mouse cursor over the cells.</summary>
        public Cursor CrossCursor { get; set; }
        public bool EditState => _editing;
        /// <summary>The scroll bars the current sizes need.</summary>
        public ScrollBars ScrollBars {
            get {
                NeedBars(out bool v, out bool h);
                return v && h ? ScrollBars.Both : v ? ScrollBars.Vertical : h ? ScrollBars.Horizontal : ScrollBars.None;
            }
        }
        public bool AllowClipboard { get; set; }
        public DataTransferMode ClipMode { get; set; }
        /// <summary>The layout (see SheetData). Setting it rebuilds the sheet; reading gives what Save writes.</summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public SheetData Data { get => new SheetData(SaveText()); set { if (value != null) Apply(value); } }

        #endregion

        #region Events

        public event ClickEventHandler CellClick, CellDoubleClick;
        public event BlockSelectedEventHandler BlockSelected;
        public event CellNotifyEventHandler CellNotify;
        public event ValueChangedEventHandler ValueChanged;
        public event EnterEditEventHandler EnterEdit;
        public event EventHandler EnteredCell;
        public event LeaveCellEventHandler LeaveCell;
        /// <summary>Raised when the user drags a column or row border; header sizes are not draggable.</summary>
        public event ResizedEventHandler ColumnWidthChanged, RowHeightChanged, ColumnHeadersRowHeightChanged, RowHeadersColumnWidthChanged;

        protected virtual void OnCellNotify(CellNotifyEventArgs e) => CellNotify?.Invoke(this, e);

        private void Notify(CellNotifyEvents name, int c, int r) => OnCellNotify(new CellNotifyEventArgs(name, new Position(c, r), null));

        private void UserChanged(int c, int r) {
            Invalidate();
            Notify(CellNotifyEvents.ValueChanged, c, r);
            OnValueChanged(c, r);
        }

        internal void OnValueChanged(int c, int r) => ValueChanged?.Invoke(this, new ValueChangedEventArgs(new Position(c, r)));

        private void Select(Range range, bool always) {
            bool changed = !range.Equals(_sel);
            _sel = range;
            Invalidate();
            if (changed && (always || !range.IsSingle)) BlockSelected?.Invoke(this, new BlockSelectedEventArgs(range));
        }

        #endregion

        #region Methods

        public void BeginInit() => BeginUpdate();
        public void EndInit() => EndUpdate();
        public void BeginUpdate() => _updating++;
        /// <summary>Ends the update however many BeginUpdate calls came before (the forms do not pair them).</summary>
        public void EndUpdate() { _updating = 0; Changed(false); }

        public void AutofitColumnWidth(int column) {
            int w = 0;
            for (int r = 0; r < rows.Count; r++) w = Math.Max(w, Measure(column, r).Width);
            for (int line = 0; line < headHeights.Count; line++)
                if (_colHeads.Merged(column, line) == null) w = Math.Max(w, TextRenderer.MeasureText(_colHeads[column, line].Caption ?? "", Font).Width);
            cols[column].Width = w + 8;
        }

        public void AutofitRowHeight() { for (int r = 0; r < rows.Count; r++) AutofitRowHeight(r); }

        public void AutofitRowHeight(int row) {
            int h = Font.Height;
            for (int c = 0; c < cols.Count; c++) h = Math.Max(h, Measure(c, row).Height);
            rows[row].Height = h + 6;
        }

        private Size Measure(int c, int r) => Value(c, r) is Image img ? img.Size : TextRenderer.MeasureText(TextOf(c, r), Font);

        /// <summary>Inserts an empty row; the flag is not used.</summary>
        public void InsertRow(int row, bool flag) {
            EndEdit(true);
            rows.Insert(Math.Max(0, Math.Min(row, rows.Count)), new Row(this, defaultHeight));
            Clamp();
        }

        /// <summary>Removes a row; the flag is not used.</summary>
        public void RemoveRow(int row, bool flag) {
            if (row < 0 || row >= rows.Count) return;
            EndEdit(false);
            rows.RemoveAt(row);
            Clamp();
        }

        /// <summary>Stable sort of whole rows by cell values (the item's comparer or a plain one; two empty
        /// cells are equal). Items outside the columns or with order None are skipped.</summary>
        public void Sort(SortItem[] items) {
            var keys = new List<SortItem>();
            foreach (SortItem i in items)
                if (i != null && i.Column >= 0 && i.Column < cols.Count && i.Order != SortOrder.None) keys.Add(i);
            if (keys.Count == 0) return;
            EndEdit(true);
            var order = new Dictionary<Row, int>();
            for (int i = 0; i < rows.Count; i++) order[rows[i]] = i;
            rows.Sort((a, b) => {
                foreach (SortItem k in keys) {
                    object x = a.CellAt(k.Column, false)?.Value, y = b.CellAt(k.Column, false)?.Value;
                    int n = x == null && y == null ? 0 : k.Comparer != null ? k.Comparer.Compare(x, y) : Compare(x, y);
                    if (n != 0) return k.Order == SortOrder.Descending ? -n : n;
                }
                return order[a] - order[b];
            });
            Changed(false);
        }

        /// <summary>The selection as one block: as is, widened to whole rows, or to whole columns.</summary>
        public Range[] GetBlocks(BlocksType type) {
            if (rows.Count == 0 || cols.Count == 0) return new Range[0];
            if (type == BlocksType.Row) return new[] { RowRange(_sel.TopRow, _sel.BottomRow) };
            if (type == BlocksType.Column) return new[] { new Range(_sel.LeftColumn, 0, _sel.RightColumn, rows.Count - 1) };
            return new[] { _sel };
        }

        public object GetCellInfo(Position position, CellInfo info) {
            Cell cell = this[position.Column, position.Row];
            return info == CellInfo.Text ? cell.Text : info == CellInfo.Editor ? cell.Editor : cell.Value;
        }

        public void SetCellInfo(Position position, CellInfo info, object value) {
            Cell cell = this[position.Column, position.Row];
            if (info == CellInfo.Text) cell.Text = Convert.ToString(value, CultureInfo.CurrentCulture);
            else if (info == CellInfo.Editor) cell.Editor = value as Editor;
            else cell.Value = value;
        }

        public void Clear(Range range, DataTransferMode mode) {
            EndEdit(false);
            if (range.Style == RangeStyle.All) range = new Range(0, 0, cols.Count - 1, rows.Count - 1);
            for (int r = Math.Max(0, range.TopRow); r <= range.BottomRow && r < rows.Count; r++)
                for (int c = Math.Max(0, range.LeftColumn); c <= range.RightColumn && c < cols.Count; c++) {
                    CellData d = CellAt(c, r, false);
                    if (d == null) continue;
                    if (mode == DataTransferMode.Entire) rows[r].cells[c] = null;
                    else { d.Value = null; d.Back = Color.Empty; }
                }
            Changed(false);
        }

        /// <summary>Puts the selected cells' texts on the clipboard, tab-separated.</summary>
        public void UICopy() {
            if (!AllowClipboard || rows.Count == 0 || cols.Count == 0) return;
            var b = new StringBuilder();
            for (int r = _sel.TopRow; r <= _sel.BottomRow; r++) {
                for (int c = _sel.LeftColumn; c <= _sel.RightColumn; c++) b.Append(c > _sel.LeftColumn ? "\t" : "").Append(TextOf(c, r));
                b.Append("\r\n");
            }
            Clipboard.SetText(b.ToString());
        }

        public SheetArea HitTest(Point point, ref Range range) {
            int c = ColAt(point.X), r = RowAt(point.Y), hw = Sum(headWidths), hh = Sum(headHeights);
            if (point.X < hw && point.Y < hh) { range = new Range(0, 0, 0, 0); return SheetArea.CornerHeader; }
            if (point.Y < hh && c >= 0) {
                int line = 0;
                for (int y = headHeights[0]; y <= point.Y && line < headHeights.Count - 1; y += headHeights[++line]) { }
                range = new Range(c, line, c, line);
                return SheetArea.ColumnHeader;
            }
            if (point.X < hw && r >= 0) { range = new Range(0, r, 0, r); return SheetArea.RowHeader; }
            if (c >= 0 && r >= 0) { range = new Range(c, r, c, r); return SheetArea.Cell; }
            return SheetArea.None;
        }

        /// <summary>Writes the layout with the current rows, column widths (0 if hidden), locks, header captions and cell texts (see SheetData).</summary>
        public void Save(Stream stream) {
            using (var w = new StreamWriter(stream, new UTF8Encoding(false), 1024, true)) w.Write(SaveText());
        }

        public void Load(Stream stream) {
            using (var r = new StreamReader(stream, Encoding.UTF8, true, 1024, true)) Data = new SheetData(r.ReadToEnd());
        }

        #endregion

        #region Model

        private bool Valid(int c, int r) => r >= 0 && r < rows.Count && c >= 0 && c < cols.Count;
        internal CellData CellAt(int c, int r, bool create) => Valid(c, r) ? rows[r].CellAt(c, create) : null;
        private object Value(int c, int r) => CellAt(c, r, false)?.Value;
        internal Editor EditorAt(int c, int r) => Valid(c, r) ? CellAt(c, r, false)?.Editor ?? rows[r].Editor ?? cols[c].Editor : null;
        internal bool IsEnabled(int c, int r) => !Valid(c, r) || (CellAt(c, r, false)?.Enabled ?? (rows[r].Enabled && cols[c].Enabled));
        internal bool IsLocked(int c, int r) => Valid(c, r) && (CellAt(c, r, false)?.Lock ?? cols[c].Lock);
        internal static Editor Copy(Editor e) => (Editor)e?.Clone();

        internal void ForColumn(int c, Action<CellData> a) {
            foreach (Row r in rows) {
                CellData d = r.CellAt(c, false);
                if (d != null) a(d);
            }
            Changed(false);
        }

        /// <summary>The text a cell shows.</summary>
        internal string TextOf(int c, int r) {
            object v = Value(c, r);
            Editor ed = EditorAt(c, r);
            string s = (ed as NumberEditor)?.Show(v);
            if (s != null) return s;
            if (ed is SuperiorComboEditor sc)
                foreach (ComboItem i in sc.Items) if (Equals(i.Value, v)) return i.Content ?? "";
            if (v == null && ed is LabelEditor le) return le.Text ?? "";
            return v == null || v is Image ? "" : Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        /// <summary>The value a text gives in a cell with this editor (old when the text gives none).</summary>
        internal object Parse(Editor ed, string text, object old) {
            if (ed is NumberEditor ne) return ne.TryRead(text, out decimal? v) ? v : old;
            if (ed is CheckBoxEditor) return bool.TryParse(text, out bool b) ? b : text == "1";
            if (ed is SuperiorComboEditor sc) {
                foreach (ComboItem i in sc.Items) if (i.Content == text) return i.Value;
                return old;
            }
            return text;
        }

        private static bool IsTrue(object v) {
            try { return v != null && Convert.ToBoolean(v, CultureInfo.InvariantCulture); }
            catch (Exception) { return false; }
        }

        private static int Compare(object a, object b) {
            if (a == null || b == null) return a == null ? 1 : -1;
            if (a.GetType() == b.GetType() && a is IComparable x) return x.CompareTo(b);
            return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture);
        }

        private Range RowRange(int top, int bottom = -1) => new Range(0, top, cols.Count - 1, bottom < 0 ? top : bottom);

        private void Clamp() {
            _active = new Position(Math.Max(0, Math.Min(_active.Column, cols.Count - 1)), Math.Max(0, Math.Min(_active.Row, rows.Count - 1)));
            if (_sel.BottomRow >= rows.Count || _sel.RightColumn >= cols.Count) _sel = _active.ToRange();
            Changed(true);
        }

        private void MoveTo(int c, int r) {
            if (c == _active.Column && r == _active.Row) return;
            LeaveCell?.Invoke(this, new LeaveCellEventArgs());
            _active = new Position(c, r);
            EnteredCell?.Invoke(this, EventArgs.Empty);
        }

        private bool Live => _viewMode == ViewMode.Normal || _viewMode == ViewMode.AlwaysEnabled;
        private bool CanChange(int c, int r) => Live && Enabled && Valid(c, r) && IsEnabled(c, r) && !IsLocked(c, r);

        private void Apply(SheetData d) {
            EndEdit(false);
            _data = d;
            int n = Math.Max(0, d.Int("cols", 4)), lines = Math.Max(1, d.Int("hrows", 1));
            string[] widths = d.List("widths", n), edits = d.List("edit", n), tags = d.List("tags", n), locks = d.List("lock", n), heights = d.List("hheight", lines);
            cols.Clear();
            rows.Clear();
            for (int c = 0; c < n; c++) {
                var col = new Column(this, SheetData.ToInt(widths, c, 64));
                cols.Add(col);
                if (edits != null && c < edits.Length) col.Editor = SheetData.ToEditor(edits[c]);
                if (tags != null && c < tags.Length) col.Tag = tags[c];
                if (locks != null && c < locks.Length) col.Lock = locks[c] == "1";
            }
            defaultHeight = d.Int("height", 20);
            for (int r = d.Int("rows", 0); r > 0; r--) rows.Add(new Row(this, defaultHeight));
            headHeights.Clear();
            for (int i = 0; i < lines; i++) headHeights.Add(SheetData.ToInt(heights, i, 20));
            headWidths.Clear();
            headWidths.Add(d.Int("hwidth", 40));
            _colHeads.captions.Clear();
            _colHeads.merges.Clear();
            _rowHeads.captions.Clear();
            _corner.captions.Clear();
            for (int i = 0; i < lines; i++) Captions(_colHeads, d.List(i == 0 ? "head" : "head" + i, 0), i, true);
            Captions(_rowHeads, d.List("rowhead", 0), 0, false);
            if (d["corner"] != null) _corner.captions[HeaderSection.Key(0, 0)] = d["corner"];
            foreach (string m in d.List("merge", 0) ?? new string[0]) {
                string[] p = m.Split(',');
                if (p.Length == 4) _colHeads.merges.Add(new Range(SheetData.ToInt(p, 0, 0), SheetData.ToInt(p, 1, 0), SheetData.ToInt(p, 2, 0), SheetData.ToInt(p, 3, 0)));
            }
            _rowSelect = string.Equals(d["select"], "row", StringComparison.OrdinalIgnoreCase);
            foreach (string item in d.List("cells", 0) ?? new string[0]) {
                string[] p = item.Split(new[] { ',' }, 3);
                int c = SheetData.ToInt(p, 0, -1), r = SheetData.ToInt(p, 1, -1);
                CellData cd = p.Length == 3 ? CellAt(c, r, true) : null;
                if (cd != null) cd.Value = Parse(EditorAt(c, r), p[2], null);
            }
            _active = new Position(0, 0);
            _sel = _rowSelect && n > 0 ? RowRange(0) : _active.ToRange();
            _top = _left = 0;
            Changed(true);
        }

        private static void Captions(HeaderSection h, string[] texts, int at, bool along) {
            for (int i = 0; i < (texts?.Length ?? 0); i++) h.captions[along ? HeaderSection.Key(i, at) : HeaderSection.Key(at, i)] = texts[i];
        }

        private string SaveText() {
            var b = new StringBuilder(_data?.ToString()).Append("\nrows=").Append(rows.Count)
                .Append("\nwidths=").Append(Join(c => ColWidth(c).ToString(CultureInfo.InvariantCulture))).Append("\nlock=").Append(Join(c => cols[c].Lock ? "1" : "0"));
            for (int i = 0; i < headHeights.Count && _colHeads.captions.Count > 0; i++)
                b.Append(i == 0 ? "\nhead=" : "\nhead" + i + "=").Append(Join(c => Plain(_colHeads[c, i].Caption)));
            b.Append("\ncells=");
            string sep = "";
            for (int r = 0; r < rows.Count; r++)
                for (int c = 0; c < cols.Count; c++) {
                    object v = Value(c, r);
                    if (v == null || v is Image) continue;
                    b.Append(sep).Append(c).Append(',').Append(r).Append(',').Append(Plain(TextOf(c, r)));
                    sep = "|";
                }
            return b.ToString();
        }

        private string Join(Func<int, string> item) {
            var items = new string[cols.Count];
            for (int c = 0; c < items.Length; c++) items[c] = item(c);
            return string.Join("|", items);
        }

        private static string Plain(string t) => (t ?? "").Replace(';', ' ').Replace('|', ' ').Replace('\r', ' ').Replace('\n', ' ');

        #endregion

        #region Geometry

        internal int ColWidth(int c) => c >= 0 && c < cols.Count && !cols[c].Hidden ? cols[c].Width : 0;
        internal int RowHeight(int r) => r >= 0 && r < rows.Count && !rows[r].Hidden ? rows[r].Height : 0;
        private static int Sum(List<int> sizes) { int s = 0; foreach (int x in sizes) s += x; return s; }

        private Rectangle View => Rectangle.FromLTRB(Sum(headWidths), Sum(headHeights),
            ClientSize.Width - (_vbar.Visible ? _vbar.Width : 0), ClientSize.Height - (_hbar.Visible ? _hbar.Height : 0));

        /// <summary>The column (row) at a pixel: -1 before the cells, -2 after the last one.</summary>
        private static int At(int p, int start, int first, int count, Func<int, int> size) {
            if (p < start) return -1;
            for (int i = first; i < count; i++) if (p < (start += size(i))) return i;
            return -2;
        }
        private int ColAt(int x) => At(x, Sum(headWidths), _left, cols.Count, ColWidth);
        private int RowAt(int y) => At(y, Sum(headHeights), _top, rows.Count, RowHeight);

        /// <summary>The column (row) whose far border is within 3 pixels, or -1.</summary>
        private static int Edge(int p, int start, int first, int count, Func<int, int> size) {
            for (int i = first; i < count; i++)
                if (size(i) > 0 && Math.Abs(p - (start += size(i))) <= 3) return i;
            return -1;
        }
        private int ColEdge(int x) => Edge(x, Sum(headWidths), _left, cols.Count, ColWidth);
        private int RowEdge(int y) => Edge(y, Sum(headHeights), _top, rows.Count, RowHeight);

        private Rectangle CellRect(int c, int r) {
            if (c < _left || r < _top) return Rectangle.Empty;
            int x = Sum(headWidths), y = Sum(headHeights);
            for (int i = _left; i < c; i++) x += ColWidth(i);
            for (int i = _top; i < r; i++) y += RowHeight(i);
            return new Rectangle(x, y, ColWidth(c), RowHeight(r));
        }

        private void NeedBars(out bool v, out bool h) {
            int tw = 0, th = 0, aw = ClientSize.Width - Sum(headWidths), ah = ClientSize.Height - Sum(headHeights);
            for (int c = 0; c < cols.Count; c++) tw += ColWidth(c);
            for (int r = 0; r < rows.Count; r++) th += RowHeight(r);
            v = th > ah;
            h = tw > (v ? aw - _vbar.Width : aw);
            if (h && !v) v = th > ah - _hbar.Height;
        }

        /// <summary>The first index from which all items to the end fit into room.</summary>
        private static int LastFirst(int count, Func<int, int> size, int room) {
            int i = count, sum = 0;
            while (i > 0 && sum + size(i - 1) <= room) sum += size(--i);
            return Math.Min(i, Math.Max(0, count - 1));
        }

        private static void SetBar(ScrollBar bar, int count, int last, int value) {
            bar.Minimum = 0;
            bar.Maximum = Math.Max(0, count - 1);
            bar.LargeChange = Math.Max(1, count - last);
            bar.Value = Math.Min(value, bar.Maximum);
        }

        private void UpdateBars() {
            _dirty = false;
            NeedBars(out bool v, out bool h);
            int w = ClientSize.Width, ht = ClientSize.Height;
            _vbar.SetBounds(w - _vbar.Width, 0, _vbar.Width, ht - (h ? _hbar.Height : 0));
            _hbar.SetBounds(0, ht - _hbar.Height, w - (v ? _vbar.Width : 0), _hbar.Height);
            _vbar.Visible = v;
            _hbar.Visible = h;
            Rectangle view = View;
            int lastRow = LastFirst(rows.Count, RowHeight, view.Height), lastCol = LastFirst(cols.Count, ColWidth, view.Width);
            int top = _top = v ? Math.Min(_top, lastRow) : 0, left = _left = h ? Math.Min(_left, lastCol) : 0;
            SetBar(_vbar, rows.Count, lastRow, top);
            SetBar(_hbar, cols.Count, lastCol, left);
        }

        /// <summary>Redraws now, or after the last EndUpdate; geometry also resizes the scroll bars.</summary>
        internal void Changed(bool geometry) {
            _dirty |= geometry;
            if (_updating > 0 || !_redraw) return;
            if (_dirty) UpdateBars();
            Invalidate();
        }

        private void EnsureVisible(int c, int r) {
            Rectangle view = View;
            if (r < _top) _top = Math.Max(0, r);
            else while (_top < r && CellRect(c, r).Bottom > view.Bottom) _top++;
            if (c < _left) _left = Math.Max(0, c);
            else while (_left < c && CellRect(c, r).Right > view.Right) _left++;
            Changed(true);
        }

        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); Changed(true); }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); Changed(true); }

        #endregion

        #region Drawing

        protected override void OnPaint(PaintEventArgs e) {
            Graphics g = e.Graphics;
            g.Clear(BackColor);
            Rectangle view = View;
            int hw = view.Left, hh = view.Top;
            var vc = new List<int[]>();
            var vr = new List<int[]>();
            for (int c = _left, x = hw; c < cols.Count && x < view.Right; c++)
                if (ColWidth(c) > 0) { vc.Add(new[] { c, x, ColWidth(c) }); x += ColWidth(c); }
            for (int r = _top, y = hh; r < rows.Count && y < view.Bottom; r++)
                if (RowHeight(r) > 0) { vr.Add(new[] { r, y, RowHeight(r) }); y += RowHeight(r); }

            g.SetClip(view);
            Rectangle sel = Rectangle.Empty;
            foreach (int[] r in vr)
                foreach (int[] c in vc) {
                    var rc = new Rectangle(c[1], r[1], c[2], r[2]);
                    DrawCell(g, c[0], r[0], rc);
                    if (_sel.Contains(c[0], r[0])) sel = sel.IsEmpty ? rc : Rectangle.Union(sel, rc);
                }
            if (Live && !sel.IsEmpty) {
                if (!_sel.IsSingle)
                    using (var b = new SolidBrush(Color.FromArgb(60, SystemColors.Highlight))) g.FillRectangle(b, sel);
                Rectangle act = CellRect(_active.Column, _active.Row);
                if (act.Width > 0 && act.Height > 0)
                    using (var p = new Pen(SystemColors.WindowText, 2)) g.DrawRectangle(p, act.X + 1, act.Y + 1, act.Width - 2, act.Height - 2);
            }

            g.SetClip(Rectangle.FromLTRB(hw, 0, view.Right, hh));
            for (int line = 0, y = 0; line < headHeights.Count; y += headHeights[line++])
                foreach (int[] c in vc) {
                    var rc = new Rectangle(c[1], y, c[2], headHeights[line]);
                    int cc = c[0], cl = line;
                    Range? m = _colHeads.Merged(cc, line);
                    if (m != null) {
                        Range mr = m.Value;
                        if (line != mr.TopRow || (cc != mr.LeftColumn && cc != _left)) continue;
                        for (int i = cc + 1; i <= mr.RightColumn; i++) rc.Width += ColWidth(i);
                        for (int i = line + 1; i <= mr.BottomRow && i < headHeights.Count; i++) rc.Height += headHeights[i];
                        cc = mr.LeftColumn;
                        cl = mr.TopRow;
                    }
                    string t = _colHeads.captions.Count > 0 ? _colHeads[cc, cl].Caption : line == headHeights.Count - 1 ? ColName(cc) : "";
                    DrawHeader(g, rc, t, _colHeads.Font, Live && cc >= _sel.LeftColumn && cc <= _sel.RightColumn);
                }
            g.SetClip(Rectangle.FromLTRB(0, hh, hw, view.Bottom));
            foreach (int[] r in vr) {
                string t = _rowHeads.captions.Count > 0 ? _rowHeads[0, r[0]].Caption : (r[0] + 1).ToString(CultureInfo.CurrentCulture);
                DrawHeader(g, new Rectangle(0, r[1], hw, r[2]), t, _rowHeads.Font, Live && r[0] >= _sel.TopRow && r[0] <= _sel.BottomRow);
            }
            g.ResetClip();
            DrawHeader(g, new Rectangle(0, 0, hw, hh), _corner[0, 0].Caption, _corner.Font, false);
            base.OnPaint(e);
        }

        private static string ColName(int c) {
            string s = "";
            for (int n = c + 1; n > 0; n = (n - 1) / 26) s = (char)('A' + (n - 1) % 26) + s;
            return s;
        }

        private void DrawHeader(Graphics g, Rectangle rc, string text, Font font, bool lit) {
            if (rc.Width <= 0 || rc.Height <= 0) return;
            g.FillRectangle(lit ? SystemBrushes.ControlDark : SystemBrushes.Control, rc);
            g.DrawRectangle(SystemPens.ControlDarkDark, rc.X, rc.Y, rc.Width - 1, rc.Height - 1);
            TextRenderer.DrawText(g, text, font ?? Font, rc, SystemColors.ControlText,
                TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak | TextFormatFlags.NoPrefix);
        }

        private void DrawCell(Graphics g, int c, int r, Rectangle rc) {
            CellData d = CellAt(c, r, false) ?? new CellData();
            bool en = IsEnabled(c, r) && (Enabled || _viewMode == ViewMode.AlwaysEnabled);
            Color back = !d.Back.IsEmpty ? d.Back : !rows[r].BackColor.IsEmpty ? rows[r].BackColor : SystemColors.Window;
            if (!en && !d.DisBack.IsEmpty) back = d.DisBack;
            Color fore = en ? (d.Fore.IsEmpty ? ForeColor : d.Fore) : (d.DisFore.IsEmpty ? SystemColors.GrayText : d.DisFore);
            using (var b = new SolidBrush(back)) g.FillRectangle(b, rc);
            g.DrawLines(Pens.Silver, new[] { new Point(rc.Right - 1, rc.Top), new Point(rc.Right - 1, rc.Bottom - 1), new Point(rc.Left, rc.Bottom - 1) });
            Editor ed = EditorAt(c, r);
            if (d.Value is Image img) {
                int w = Math.Min(img.Width, rc.Width - 2), h = Math.Min(img.Height, rc.Height - 2);
                if (w > 0 && h > 0) g.DrawImage(img, new Rectangle(rc.X + 1, rc.Y + 1, w, h), new Rectangle(0, 0, w, h), GraphicsUnit.Pixel);
            }
            else if (ed is CheckBoxEditor cb) DrawCheck(g, cb, rc, IsTrue(d.Value), fore);
            else if (ed is ButtonEditor be) {
                ControlPaint.DrawButton(g, Rectangle.Inflate(rc, -1, -1), ButtonState.Normal);
                DrawText(g, be.Text ?? TextOf(c, r), rc, fore, TextFormatFlags.HorizontalCenter);
            }
            else DrawText(g, TextOf(c, r), Rectangle.Inflate(rc, -3, 0), fore, ed is NumberEditor ? TextFormatFlags.Right : TextFormatFlags.Left);
        }

        private void DrawText(Graphics g, string text, Rectangle rc, Color color, TextFormatFlags align) =>
            TextRenderer.DrawText(g, text, Font, rc, color, align | TextFormatFlags.VerticalCenter | TextFormatFlags.NoPrefix | TextFormatFlags.EndEllipsis);

        private void DrawCheck(Graphics g, CheckBoxEditor ed, Rectangle rc, bool on, Color fore) {
            const int S = 13;
            string align = ed.CheckAlign.ToString();
            bool text = !string.IsNullOrEmpty(ed.Text);
            int x = align.EndsWith("Right") ? rc.Right - S - 3 : align.EndsWith("Left") || text ? rc.X + 3 : rc.X + (rc.Width - S) / 2;
            int y = rc.Y + (rc.Height - S) / 2;
            g.FillRectangle(Brushes.White, x, y, S, S);
            using (var p = new Pen(fore)) g.DrawRectangle(p, x, y, S - 1, S - 1);
            if (on)
                using (var p = new Pen(fore, 2)) g.DrawLines(p, new[] { new Point(x + 3, y + 6), new Point(x + 5, y + 9), new Point(x + 10, y + 3) });
            if (text) DrawText(g, ed.Text, Rectangle.FromLTRB(x + S + 2, rc.Y, rc.Right, rc.Bottom), fore, TextFormatFlags.Left);
        }

        #endregion

        #region Mouse and keys

        protected override void OnMouseDown(MouseEventArgs e) {
            base.OnMouseDown(e);
            EndEdit(true);
            if (!Focused) Focus();
            if (e.Button != MouseButtons.Left) return;
            Rectangle view = View;
            if (e.Y < view.Top && e.X >= view.Left && _colHeads.AllowResize && (_resizeCol = ColEdge(e.X)) >= 0) {
                _resizeFrom = e.X;
                _resizeSize = cols[_resizeCol].Width;
                return;
            }
            if (e.X < view.Left && e.Y >= view.Top && _rowHeads.AllowResize && (_resizeRow = RowEdge(e.Y)) >= 0) {
                _resizeFrom = e.Y;
                _resizeSize = rows[_resizeRow].Height;
                return;
            }
            Range hit = new Range();
            SheetArea area = HitTest(e.Location, ref hit);
            int c = hit.LeftColumn, r = hit.TopRow;
            if (area == SheetArea.ColumnHeader) _colHeads.OnHeaderClick(new ClickEventArgs(c, r));
            else if (area == SheetArea.RowHeader) _rowHeads.OnHeaderClick(new ClickEventArgs(0, r));
            else if (area == SheetArea.CornerHeader) _corner.OnHeaderClick(new ClickEventArgs(0, 0));
            if (rows.Count == 0 || cols.Count == 0) return;
            switch (area) {
                case SheetArea.Cell:
                    _down = hit.Position;
                    _selAtDown = _sel;
                    if (IsEnabled(c, r)) MoveTo(c, r);
                    _sel = _rowSelect ? RowRange(r) : hit;
                    Invalidate();
                    break;
                case SheetArea.ColumnHeader:
                    MoveTo(c, 0);
                    Select(new Range(c, 0, c, rows.Count - 1), true);
                    break;
                case SheetArea.RowHeader:
                    MoveTo(0, r);
                    Select(RowRange(r), true);
                    break;
                case SheetArea.CornerHeader:
                    MoveTo(0, 0);
                    Select(new Range(0, 0, cols.Count - 1, rows.Count - 1), true);
                    break;
            }
        }

        protected override void OnMouseMove(MouseEventArgs e) {
            base.OnMouseMove(e);
            if (_resizeCol >= 0) { cols[_resizeCol].Width = Math.Max(4, _resizeSize + e.X - _resizeFrom); return; }
            if (_resizeRow >= 0) { rows[_resizeRow].Height = Math.Max(4, _resizeSize + e.Y - _resizeFrom); return; }
            if (_down != null) {
                int c = ColAt(e.X), r = RowAt(e.Y);
                var range = new Range(_down.Value.Column, _down.Value.Row, c, r);
                if (!_rowSelect && c >= 0 && r >= 0 && !range.Equals(_sel)) { _sel = range; Invalidate(); }
                return;
            }
            Rectangle view = View;
            bool head = e.Y < view.Top, side = e.X < view.Left;
            Cursor = head && !side && _colHeads.AllowResize && ColEdge(e.X) >= 0 ? Cursors.VSplit
                   : side && !head && _rowHeads.AllowResize && RowEdge(e.Y) >= 0 ? Cursors.HSplit
                   : !head && !side ? CrossCursor ?? Cursors.Default : Cursors.Default;
        }

        protected override void OnMouseUp(MouseEventArgs e) {
            base.OnMouseUp(e);
            if (_resizeCol >= 0 || _resizeRow >= 0) {
                bool col = _resizeCol >= 0;
                int i = col ? _resizeCol : _resizeRow;
                _resizeCol = _resizeRow = -1;
                (col ? ColumnWidthChanged : RowHeightChanged)?.Invoke(this, new ResizedEventArgs(new SpanSize(i, 1, col ? cols[i].Width : rows[i].Height)));
                return;
            }
            if (_down == null) return;
            Position p = _down.Value;
            _down = null;
            Range now = _sel, hit = new Range();
            _sel = _selAtDown;
            Select(now, false);
            if (HitTest(e.Location, ref hit) == SheetArea.Cell && hit.LeftColumn == p.Column && hit.TopRow == p.Row) {
                CellClick?.Invoke(this, new ClickEventArgs(p.Column, p.Row));
                Press(p.Column, p.Row);
            }
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e) {
            base.OnMouseDoubleClick(e);
            Range hit = new Range();
            if (HitTest(e.Location, ref hit) != SheetArea.Cell) return;
            CellDoubleClick?.Invoke(this, new ClickEventArgs(hit.LeftColumn, hit.TopRow));
            if (_active.Column == hit.LeftColumn && _active.Row == hit.TopRow) BeginEdit(null);
        }

        protected override void OnMouseWheel(MouseEventArgs e) {
            base.OnMouseWheel(e);
            if (_vbar.Visible) _vbar.Value = Math.Max(0, Math.Min(_vbar.Maximum - _vbar.LargeChange + 1, _top - e.Delta / 40));
        }

        /// <summary>A user click (or Space) on a check box or button cell.</summary>
        private void Press(int c, int r) {
            if (!CanChange(c, r)) return;
            Editor ed = EditorAt(c, r);
            if (ed is ButtonEditor) Notify(CellNotifyEvents.OnUserButtonClicked, c, r);
            if (!(ed is CheckBoxEditor)) return;
            CellData d = CellAt(c, r, true);
            d.Value = !IsTrue(d.Value);
            Invalidate();
            Notify(CellNotifyEvents.OnUserButtonClicked, c, r);
            UserChanged(c, r);
            Notify(CellNotifyEvents.CheckBoxChanged, c, r);
        }

        protected override bool IsInputKey(Keys keyData) {
            Keys k = keyData & Keys.KeyCode;
            return k == Keys.Up || k == Keys.Down || k == Keys.Left || k == Keys.Right || k == Keys.Enter || base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e) {
            bool editing = _editing;
            base.OnKeyDown(e);
            if (e.Handled || editing || rows.Count == 0 || cols.Count == 0) return;
            switch (e.KeyCode) {
                case Keys.Up: Step(0, -1); break;
                case Keys.Down: Step(0, 1); break;
                case Keys.Left: Step(-1, 0); break;
                case Keys.Right: Step(1, 0); break;
                case Keys.F2: case Keys.Enter: BeginEdit(null); break;
                case Keys.Space: Press(_active.Column, _active.Row); break;
                case Keys.C: if (e.Control) UICopy(); break;
            }
        }

        protected override void OnKeyPress(KeyPressEventArgs e) {
            base.OnKeyPress(e);
            if (!e.Handled && !_editing && !char.IsControl(e.KeyChar) && e.KeyChar != ' ') BeginEdit(e.KeyChar.ToString());
        }

        /// <summary>Moves the active cell, passing hidden and disabled cells.</summary>
        private void Step(int dc, int dr) {
            int c = _active.Column, r = _active.Row;
            do { c += dc; r += dr; }
            while (Valid(c, r) && (ColWidth(c) == 0 || RowHeight(r) == 0 || !IsEnabled(c, r)));
            if (!Valid(c, r)) return;
            MoveTo(c, r);
            EnsureVisible(c, r);
            Select(_rowSelect ? RowRange(r) : new Range(c, r, c, r), false);
        }

        #endregion

        #region Editing

        /// <summary>Text, number, date, mask and list cells are typed into a text box over the cell.</summary>
        private void BeginEdit(string typed) {
            int c = _active.Column, r = _active.Row;
            Editor ed = EditorAt(c, r);
            if (!CanChange(c, r) || ed is CheckBoxEditor || ed is LabelEditor || ed is ButtonEditor || ed is RadioGroupEditor) return;
            EnterEdit?.Invoke(this, new EnterEditEventArgs());
            EnsureVisible(c, r);
            if (_box == null) {
                _box = new TextBox { BorderStyle = BorderStyle.None, Visible = false };
                _box.KeyDown += EditKeyDown;
                _box.Leave += (s, e) => EndEdit(true, false);
                Controls.Add(_box);
            }
            var ne = ed as NumberEditor;
            _box.Font = Font;
            _box.TextAlign = ne != null ? HorizontalAlignment.Right : HorizontalAlignment.Left;
            _box.MaxLength = (ed as TextEditor)?.MaxLength > 0 ? ((TextEditor)ed).MaxLength : 32767;
            _box.Text = typed ?? ne?.EditText(Value(c, r)) ?? TextOf(c, r);
            _box.SelectionStart = _box.Text.Length;
            Rectangle rc = CellRect(c, r);
            _box.Bounds = new Rectangle(rc.X + 3, rc.Y + (rc.Height - _box.Height) / 2, rc.Width - 6, _box.Height);
            _editPos = new Position(c, r);
            _editing = _box.Visible = true;
            _box.Focus();
        }

        /// <summary>Enter keeps, Esc drops the typing; Up and Down also reach the sheet's KeyDown handlers.</summary>
        private void EditKeyDown(object sender, KeyEventArgs e) {
            if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape) {
                EndEdit(e.KeyCode == Keys.Enter);
                e.Handled = e.SuppressKeyPress = true;
            }
            else if (e.KeyCode == Keys.Up || e.KeyCode == Keys.Down) OnKeyDown(e);
        }

        private void EndEdit(bool keep, bool refocus = true) {
            if (!_editing) return;
            _editing = false;
            bool focused = _box.Focused;
            _box.Visible = false;
            if (refocus && focused) Focus();
            int c = _editPos.Column, r = _editPos.Row;
            CellData d = CellAt(c, r, true);
            if (!keep || d == null) return;
            object value = Parse(EditorAt(c, r), _box.Text, d.Value);
            if (Equals(value, d.Value)) return;
            d.Value = value;
            UserChanged(c, r);
        }

        #endregion
    }
}
