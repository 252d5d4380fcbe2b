/*
 * Extends the base grid Sheet with click-to-sort column headers, a switch that suppresses
 * drop-down windows, row drag and drop between sheets, and typed value and text helpers. A header
 * click updates the shared sort key and order fields, and then Sort builds one SortItem from those
 * fields and the comparer. A left press in one of the DragDropStartArea areas records a point.
 * Moving out of the drag box and out of the control then starts a drag of the selected rows, and a
 * drop coming from another sheet raises DragDropRange. Subclasses get a one-time Initialize hook
 * on first control creation.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Xml.Serialization;

using ComponentModel = System.ComponentModel;

using GrapeCity.Win.ElTabelleSheet;
using GrapeCity.Win.ElTabelleSheet.Editors;

using SortOrder = GrapeCity.Win.ElTabelleSheet.SortOrder;

namespace VALRIVIA.Framework.UI.Forms.Control {
    /// <summary>
    /// Framework sheet class
    /// </summary>
    [global::System.Drawing.ToolboxBitmap(typeof(Sheet))]
    public abstract class AbstractSheet : Sheet {

        /// <summary>
        /// Checked first in ColumnHeaderClick; when false, header clicks do nothing.
        /// </summary>
        private bool _sortEnabled = true;
        /// <summary>
        /// Column index of the current sort key; -1 means no column has been chosen yet, so the
        /// next header click starts ascending on the clicked column.
        /// </summary>
        private int _sortKey = -1;
        private SortOrder _sortKeyOrder;
        /// <summary>
        /// Comparer given to each SortItem; defaults to a case-sensitive ColumnCompare.
        /// </summary>
        private global::System.Collections.IComparer _sortKeyCompare = new ColumnCompare();
        /// <summary>
        /// When false, OnCellNotify cancels the drop-downs of text, number and date editors whose
        /// ShowDropDown is Never; combo editors are left alone.
        /// </summary>
        private bool _allowDropDown = true;
        /// <summary>
        /// Gates all drag-and-drop handling below; when false, the mouse and drag overrides only
        /// run the base behaviour.
        /// </summary>
        private bool _allowDragDropRange;
        private DragDropRangeEventHandler _dragDropRange;
        /// <summary>
        /// Sheet areas where a left press may start a drag; the list is empty by default, so no
        /// drag starts until areas are added.
        /// </summary>
        private List<SheetArea> _dragDropStartArea = new List<SheetArea>();

        /// <summary>
        /// Point where the pending drag began; Point.Empty means no drag is pending.
        /// </summary>
        private Point _mouseDownPoint = Point.Empty;

        /// <summary>
        /// Set on the first OnCreateControl so that Initialize runs only once.
        /// </summary>
        private bool _isInitialize;

        #region パブリックプロパティ

        /// <summary>
        /// 並び替えを行うかどうかを示す値を取得または設定します。
        /// </summary>
        [ComponentModel::Description("並び替えを行うかどうかを示す値を取得または設定します。")]
        [ComponentModel::Category("フレームワーク拡張")]
        public bool SortEnabled {
            get { return _sortEnabled; }
            set { _sortEnabled = value; }
        }

        /// <summary>
        /// 並び替えの基準となる列の列番号を取得または設定します。
        /// </summary>
        [ComponentModel::Description("並び替えの基準となる列の列番号を取得または設定します。")]
        [ComponentModel::Category("フレームワーク拡張")]
        public int SortKey {
            get { return _sortKey; }
            set { _sortKey = value; }
        }

        /// <summary>
        /// 並び替えの方向を取得または設定します。
        /// </summary>
        [ComponentModel::Description("並び替えの方向を取得または設定します。")]
        [ComponentModel::Category("フレームワーク拡張")]
        public SortOrder SortKeyOrder {
            get { return _sortKeyOrder; }
            set { _sortKeyOrder = value; }
        }

        /// <summary>
        /// 並び替えに使用するコンベアを取得または設定します。
        /// </summary>
        [ComponentModel::Browsable(false)]
        [ComponentModel::Category("フレームワーク拡張")]
        public global::System.Collections.IComparer SortKeyCompare {
            get { return _sortKeyCompare; }
            set { _sortKeyCompare = value; }
        }

        /// <summary>
        /// ドロップダウンウィンドウの表示を行うかどうかを示す値を取得または設定します。
        /// </summary>
        [ComponentModel::Description("ドロップダウンウィンドウの表示を行うかどうかを示す値を取得または設定します。")]
        [ComponentModel::Category("フレームワーク拡張")]
        public bool AllowDropDown {
            get { return _allowDropDown; }
            set { _allowDropDown = value; }
        }

        [ComponentModel::Category("フレームワーク拡張")]
        [ComponentModel::Description("")]
        public bool AllowDragDropRange {
            get { return _allowDragDropRange; }
            set { _allowDragDropRange = value; }
        }

        /// <summary>
        /// The list is get-only and serialized by content, so designer code adds items to this
        /// instance instead of replacing it.
        /// </summary>
        [ComponentModel::DesignerSerializationVisibility(ComponentModel::DesignerSerializationVisibility.Content)]
        [ComponentModel::Category("フレームワーク拡張")]
        [ComponentModel::Description("")]
        [XmlArrayItem(typeof(SheetArea))]
        public List<SheetArea> DragDropStartArea {
            get { return _dragDropStartArea; }
        }

        #endregion

        #region パブリックイベント

        /// <summary>
        /// Raised from OnDragDrop when rows dragged from another sheet are dropped here.
        /// </summary>
        public event DragDropRangeEventHandler DragDropRange {
            add { _dragDropRange += value; }
            remove { _dragDropRange -= value; }
        }

        #endregion

        /// <summary>
        /// Framework sheet default constructor
        /// </summary>
        public AbstractSheet() {

            // Hooking the header click here is what makes every instance sort when a column header
            // is clicked.
            base.ColumnHeaders.HeaderClick += new ClickEventHandler(ColumnHeaderClick);

        }

        #region プロテクテッドメソッド

        /// <summary>
        /// Repeated clicks on one column toggle the order. Clicking column 3 first gives key 3
        /// ascending, a second click gives descending, and a third gives ascending again; clicking
        /// column 5 then resets to key 5 ascending.
        /// </summary>
        protected void ColumnHeaderClick(object sender, ClickEventArgs e) {
            if (!_sortEnabled)
                return;

            if (_sortKey == -1 || _sortKey != e.Column) {
                _sortKey = e.Column;
                _sortKeyOrder = SortOrder.Ascending;
            }
            else if (_sortKeyOrder == SortOrder.Ascending) {
                _sortKeyOrder = SortOrder.Descending;
            }
            else {
                _sortKeyOrder = SortOrder.Ascending;
            }

            // Header merge blocks are captured before sorting, unmerged, and merged again in
            // finally, so merged headers come back even when Sort throws; the exception is only
            // traced, not rethrown.
            Range[] ranges = ColumnHeaders.GetMergeBlocks();
            try {
                // BeginUpdate holds repainting while merges change and rows move; the EndUpdate in
                // finally releases it.
                BeginUpdate();

                // merge を解除する
                foreach (Range r in ranges) {
                    ColumnHeaders.UnMerge(r);
                }

                Sort();
            }
            catch (Exception exp) {
                global::System.Diagnostics.Trace.TraceError(exp.ToString());
            }
            finally {
                // merge を元に戻す
                foreach (Range r in ranges) {
                    ColumnHeaders.Merge(r);
                }
                EndUpdate();
            }
        }

        protected override void OnCreateControl() {
            base.OnCreateControl();

            // The flag stops Initialize from running again if OnCreateControl is called more than
            // once.
            if (!_isInitialize) {
                _isInitialize = true;
                Initialize();
            }
        }

        protected override void OnCellNotify(CellNotifyEventArgs e) {
            // Only the DropOpening notification is inspected; every notification still reaches
            // base.OnCellNotify at the end.
            if (e.Name == CellNotifyEvents.DropOpening) {
                if (!_allowDropDown) {
                    GrapeCity.Win.ElTabelleSheet.Editors.DropOpenEventArgs drop =
                        (GrapeCity.Win.ElTabelleSheet.Editors.DropOpenEventArgs)e.CellEvent;

                    // Combo editors are exempt, so their lists still open. The other editors are
                    // cancelled only when AllowDropDown is false and the editor's ShowDropDown is
                    // Never.
                    if (!(ActiveCell.Editor is ComboBoxEditor) &&
                        !(ActiveCell.Editor is SuperiorComboEditor)) {
                        if (ActiveCell.Editor is TextEditor) {
                            TextEditor ed = (TextEditor)ActiveCell.Editor;
                            if (ed.ShowDropDown == GrapeCity.Win.ElTabelleSheet.Editors.Visibility.Never) {
                                drop.Cancel = true;
                            }
                        }
                        else if (ActiveCell.Editor is NumberEditor) {
                            NumberEditor ed = (NumberEditor)ActiveCell.Editor;
                            if (ed.ShowDropDown == GrapeCity.Win.ElTabelleSheet.Editors.Visibility.Never) {
                                drop.Cancel = true;
                            }
                        }
                        else if (ActiveCell.Editor is DateEditor) {
                            DateEditor ed = (DateEditor)ActiveCell.Editor;
                            if (ed.ShowDropDown == GrapeCity.Win.ElTabelleSheet.Editors.Visibility.Never) {
                                drop.Cancel = true;
                            }
                        }
                    }
                }
            }

            base.OnCellNotify(e);
        }


        protected override void OnMouseDown(MouseEventArgs e) {
            base.OnMouseDown(e);

            if (!_allowDragDropRange)
                return;

            Range range = new Range();
            // HitTest also fills range, but only the returned area is used. Any press that is not
            // a left-button press in a start area clears the pending point.
            SheetArea area = HitTest(e.Location, ref range);
            if (e.Button == MouseButtons.Left && _dragDropStartArea.Contains(area)) {
                _mouseDownPoint = new Point(e.X, e.Y);
            }
            else
                _mouseDownPoint = Point.Empty;
        }

        protected override void OnMouseUp(MouseEventArgs e) {
            base.OnMouseUp(e);

            // Releasing the button cancels a pending drag that never left the control.
            if(_allowDragDropRange)
                _mouseDownPoint = Point.Empty;
        }

        protected override void OnMouseMove(MouseEventArgs e) {
            base.OnMouseMove(e);

            if (!_allowDragDropRange)
                return;

            if (_mouseDownPoint.IsEmpty)
                return;

            // The drag box is DragSize centred on the press point. With a 4x4 DragSize and a press
            // at (100,50), the box is (98,48,4,4), and moves inside it are ignored.
            int left = Convert.ToInt32(_mouseDownPoint.X - (SystemInformation.DragSize.Width / 2.0));
            int top = Convert.ToInt32(_mouseDownPoint.Y - (SystemInformation.DragSize.Height / 2.0));

            Rectangle rect = new Rectangle(left, top, SystemInformation.DragSize.Width, SystemInformation.DragSize.Height);
            if (rect.Contains(e.X, e.Y))
                return;

            // The drag only starts once the pointer has also left the client area, so moves inside
            // the sheet never start one.
            if (ClientRectangle.Contains(e.X, e.Y))
                return;

            if (e.Button == MouseButtons.Left) {
                // The payload carries this sheet and the selected row ranges. DoDragDrop returns
                // when the drag ends, and then the pending point is cleared.
                DragDropRangeItem data = new DragDropRangeItem(this, GetSelectedRows());
                base.DoDragDrop(data, DragDropEffects.Copy);
                _mouseDownPoint = Point.Empty;
            }
        }

        protected override void OnDragEnter(DragEventArgs drgevent) {
            base.OnDragEnter(drgevent);

            if (!_allowDragDropRange)
                return;

            // Only DragDropRangeItem payloads get the Copy effect; any other data keeps whatever
            // effect the base handler set.
            if (drgevent.Data.GetDataPresent(typeof(DragDropRangeItem))) {
                drgevent.Effect = DragDropEffects.Copy;
            }
        }

        protected override void OnDragDrop(DragEventArgs drgevent) {
            base.OnDragDrop(drgevent);

            if (!_allowDragDropRange)
                return;

            // With no subscribers there is nothing to raise, so the payload is not read.
            if (_dragDropRange == null)
                return;

            if (drgevent.Data.GetDataPresent(typeof(DragDropRangeItem))) {
                DragDropRangeItem item = (DragDropRangeItem)drgevent.Data.GetData(typeof(DragDropRangeItem));

                // Drops from this same sheet, and items without a sheet, raise nothing; handlers
                // receive this sheet as the sender.
                if (item.Sheet != null && !this.Equals(item.Sheet)) {
                    _dragDropRange(this, new DragDropRangeEventArgs(item));
                }
            }
        }

        #endregion

        #region パブリックメソッド

        /// <summary>
        /// Empty hook called once from OnCreateControl; subclasses override it for one-time setup.
        /// </summary>
        protected virtual void Initialize() { }

        /// <summary>
        /// シートを初期状態に戻します。
        /// </summary>
        public void Clear() {
            Clear(DataTransferMode.Entire);
        }

        /// <summary>
        /// シートを初期状態に戻します。
        /// </summary>
        public void Clear(DataTransferMode dataTransMode) {
            // Both Clear overloads end here with a RangeStyle.All range and the given transfer
            // mode; the parameterless overload uses DataTransferMode.Entire.
            base.Clear(new Range(0, 0, 0, 0, RangeStyle.All), dataTransMode);
        }

        /// <summary>
        /// セルの値と書式をクリップボードにコピーします。
        /// </summary>
        public void Copy() {
            Copy(DataTransferMode.Entire);
        }

        /// <summary>
        /// 指定した種類の値と書式をクリップボードにコピーします。
        /// </summary>
        public void Copy(DataTransferMode dataTransMode) {
            // The current clipboard settings are saved, then forced to allow copying in the
            // requested mode for UICopy, and restored in finally even if the copy throws.
            bool allowClip = AllowClipboard;
            DataTransferMode mode = ClipMode;
            try {
                AllowClipboard = true;
                ClipMode = dataTransMode;
                UICopy();
            }
            finally {
                ClipMode = mode;
                AllowClipboard = allowClip;
            }

        }

        /// <summary>
        /// 選択された列の範囲を取得します。
        /// </summary>
        public Range[] GetSelectedColumns() {
            // Each selection helper calls GetBlocks with a Column, Row or Cell type;
            // GetSelectedRows also supplies the drag payload in OnMouseMove.
            return GetBlocks(BlocksType.Column);
        }

        /// <summary>
        /// 選択された行の範囲を取得します。
        /// </summary>
        public Range[] GetSelectedRows() {
            return GetBlocks(BlocksType.Row);
        }

        /// <summary>
        /// 選択されたセルを取得します。
        /// </summary>
        public Range[] GetSelection() {
            return GetBlocks(BlocksType.Cell);
        }

        public object GetValue(int columnIndex, int rowIndex) {
            return GetValue(new Position(columnIndex, rowIndex));
        }

        public object GetValue(Position position) {
            // Value2 is read here and written by SetValue, so the two stay symmetric.
            return GetCellInfo(position, CellInfo.Value2);
        }

        public void SetValue(int columnIndex, int rowIndex, object value) {
            SetValue(new Position(columnIndex, rowIndex), value);
        }

        public void SetValue(Position position, object value) {
            // An enum value (a type whose base type is System.Enum) going into a
            // SuperiorComboEditor cell is stored as its int. Any other value, including null, is
            // stored unchanged.
            if (value != null && Object.ReferenceEquals(value.GetType().BaseType, typeof(System.Enum))) {
                if (GetCellInfo(position, CellInfo.Editor) is SuperiorComboEditor) {
                    SetCellInfo(position, CellInfo.Value2, (int)((int)value));
                    return;
                }
            }
            SetCellInfo(position, CellInfo.Value2, value);
        }


        public string GetText(int columnIndex, int rowIndex) {
            return GetText(new Position(columnIndex, rowIndex));
        }

        public string GetText(Position position) {
            // Reads CellInfo.Text and converts it with ToString; SetText writes the same field.
            return GetCellInfo(position, CellInfo.Text).ToString();
        }

        public void SetText(int columnIndex, int rowIndex, string value) {
            SetText(new Position(columnIndex, rowIndex), value);
        }

        public void SetText(Position position, string value) {
            SetCellInfo(position, CellInfo.Text, value);
        }


        /// <summary>
        /// Sorts by one key built from the current SortKey, SortKeyOrder and SortKeyCompare, so set
        /// those before calling this directly.
        /// </summary>
        public void Sort() {
            List<SortItem> sites = new List<SortItem>();
            sites.Add(new SortItem(_sortKey, _sortKeyOrder, _sortKeyCompare));

            Sort(sites.ToArray());
        }
        #endregion

    }
}
