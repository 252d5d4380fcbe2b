// Stand-in for GrapeCity ElTabelleSheet (commercial, not available): a small working replacement written
// from the project's calls. This file: positions, ranges, enums, event arguments and the empty WorkBook.
using System;
using System.Collections;
using System.Windows.Forms;

namespace GrapeCity.Win.ElTabelleSheet {
    public struct Position {
        public Position(int column, int row) { Column = column; Row = row; }
        public int Column { get; set; }
        public int Row { get; set; }
        public Range ToRange() => new Range(Column, Row, Column, Row);
    }

    /// <summary>A block of cells, corners inclusive. RangeStyle.All stands for the whole sheet.</summary>
    public struct Range {
        public Range(int left, int top, int right, int bottom) : this(left, top, right, bottom, RangeStyle.Block) { }
        public Range(int left, int top, int right, int bottom, RangeStyle style) {
            LeftColumn = Math.Min(left, right); RightColumn = Math.Max(left, right);
            TopRow = Math.Min(top, bottom); BottomRow = Math.Max(top, bottom);
            Style = style;
        }
        public int LeftColumn { get; set; }
        public int TopRow { get; set; }
        public int RightColumn { get; set; }
        public int BottomRow { get; set; }
        public RangeStyle Style { get; set; }
        public Position Position => new Position(LeftColumn, TopRow);
        internal bool Contains(int c, int r) => c >= LeftColumn && c <= RightColumn && r >= TopRow && r <= BottomRow;
        internal bool IsSingle => LeftColumn == RightColumn && TopRow == BottomRow;
    }

    public class SortItem {
        public SortItem(int column, SortOrder order, IComparer comparer) { Column = column; Order = order; Comparer = comparer; }
        public SortItem(int column, bool descending) : this(column, descending ? SortOrder.Descending : SortOrder.Ascending, null) { }
        public int Column { get; set; }
        public SortOrder Order { get; set; }
        public IComparer Comparer { get; set; }
    }

    public enum SortOrder { None, Ascending, Descending }
    public enum RangeStyle { Block, All }
    public enum BlocksType { Cell, Row, Column }
    public enum CellInfo { Value2, Text, Editor }
    public enum SheetArea { None, Cell, ColumnHeader, RowHeader, CornerHeader }
    /// <summary>Only Normal and AlwaysEnabled let the user edit and show the selection. The code passes
    /// CType(3, ViewMode) where it otherwise uses Display, so Display is 3.</summary>
    public enum ViewMode { Normal = 0, ReadOnly = 1, Vacant = 2, Display = 3, AlwaysEnabled = 4 }
    /// <summary>All carries values and back colours;
    /// Entire carries the whole cell (also editor, fore colour, enabled, lock and tag).</summary>
    public enum DataTransferMode { Entire = 0, All = 3 }
    public enum CellNotifyEvents { DropOpening, OnUserButtonClicked, ValueChanged, CheckBoxChanged }

    public class ClickEventArgs : EventArgs {
        public ClickEventArgs(int column, int row) { Column = column; Row = row; }
        public int Column { get; }
        public int Row { get; }
    }

    public class BlockSelectedEventArgs : EventArgs {
        public BlockSelectedEventArgs(Range range) { Range = range; }
        public Range Range { get; }
    }

    public class CellNotifyEventArgs : EventArgs {
        public CellNotifyEventArgs(CellNotifyEvents name, Position position, object cellEvent) {
            Name = name; Position = position; CellEvent = cellEvent;
        }
        public CellNotifyEvents Name { get; }
        public Position Position { get; }
        public object CellEvent { get; }
    }

    public class ValueChangedEventArgs : EventArgs {
        public ValueChangedEventArgs(Position position) { Position = position; }
        public Position Position { get; }
    }

    public class EnterEditEventArgs : EventArgs { }
    public class LeaveCellEventArgs : EventArgs { }

    public class SpanSize {
        public SpanSize(int start, int count, int size) { Start = start; Count = count; Size = size; }
        public int Start { get; }
        public int Count { get; }
        public int Size { get; }
    }

    public class ResizedEventArgs : EventArgs {
        public ResizedEventArgs(SpanSize spanSize) { SpanSize = spanSize; }
        public SpanSize SpanSize { get; }
    }

    public delegate void ClickEventHandler(object sender, ClickEventArgs e);
    public delegate void BlockSelectedEventHandler(object sender, BlockSelectedEventArgs e);
    public delegate void CellNotifyEventHandler(object sender, CellNotifyEventArgs e);
    public delegate void ValueChangedEventHandler(object sender, ValueChangedEventArgs e);
    public delegate void EnterEditEventHandler(object sender, EnterEditEventArgs e);
    public delegate void LeaveCellEventHandler(object sender, LeaveCellEventArgs e);
    public delegate void ResizedEventHandler(object sender, ResizedEventArgs e);

    /// <summary>Only derived from (BasicWorkBook); no sheet of the project lives in one.</summary>
    public class WorkBook : Control { }
}
