/*
 * Resource keyed by window, control, column and row that carries optional display settings for one
 * control; a null setting means the entry leaves that property unspecified. Entities are ordered
 * by their four key parts, compared ordinally in that order, and ResourceCollection uses this
 * ordering to find a match. Clone replaces the Items list so that a copy can be edited on its own.
 */
using System;
using System.Collections.Generic;

namespace VALRIVIA.Framework.Globalization.Localizer
{
    /// <summary>
    /// ウィンドウ、コントロール、列、行をキーとするリソースです。
    /// 値が null のプロパティはコントロールに反映されません。
    /// </summary>
    [Serializable]
    public class ResourceEntity : AbstractEntity, IComparable, IComparable<ResourceEntity>
    {
        /// <summary>
        /// コンストラクタです。
        /// </summary>
        public ResourceEntity()
            : this(string.Empty, string.Empty)
        {
        }

        /// <summary>
        /// ウィンドウとコントロールを指定して作成します。
        /// </summary>
        /// <param name="window">ウィンドウ名</param>
        /// <param name="control">コントロール名</param>
        public ResourceEntity(string window, string control)
            : this(window, control, string.Empty, string.Empty)
        {
        }

        /// <summary>
        /// ウィンドウ、コントロール、列、行を指定して作成します。
        /// </summary>
        /// <param name="window">ウィンドウ名</param>
        /// <param name="control">コントロール名</param>
        /// <param name="column">列</param>
        /// <param name="row">行</param>
        public ResourceEntity(string window, string control, string column, string row)
        {
            Window = window;
            Control = control;
            Column = column;
            Row = row;
            // Items starts as an empty list so callers can add to it without a null check, while
            // Text and the nullable settings stay null.
            Items = new List<ResourceItem>();
        }

        /// <summary>ウィンドウ名を取得または設定します。</summary>
        public string Window { get; set; }

        /// <summary>コントロール名を取得または設定します。</summary>
        public string Control { get; set; }

        /// <summary>列を取得または設定します。</summary>
        public string Column { get; set; }

        /// <summary>行を取得または設定します。</summary>
        public string Row { get; set; }

        /// <summary>テキストを取得または設定します。</summary>
        public string Text { get; set; }

        /// <summary>ツールチップのテキストを取得または設定します。</summary>
        public string ToolTipText { get; set; }

        /// <summary>活性かどうかを取得または設定します。</summary>
        public bool? Enabled { get; set; }

        /// <summary>表示するかどうかを取得または設定します。</summary>
        public bool? Visible { get; set; }

        /// <summary>長さをバイト数で数えるかどうかを取得または設定します。</summary>
        public bool? LengthAsByte { get; set; }

        /// <summary>最大長を取得または設定します。</summary>
        public int? MaxLength { get; set; }

        /// <summary>最小の幅を取得または設定します。</summary>
        public int? MinimumWidth { get; set; }

        /// <summary>最小の高さを取得または設定します。</summary>
        public int? MinimumHeight { get; set; }

        /// <summary>リスト項目を取得または設定します。</summary>
        public List<ResourceItem> Items { get; set; }

        /// <summary>
        /// 項目も複製した詳細コピーを作成します。
        /// </summary>
        /// <returns>コピー</returns>
        public new ResourceEntity Clone()
        {
            // The shallow copy shares the Items list, so the list is replaced below. Strings and
            // nullable values need no separate copy.
            ResourceEntity entity = (ResourceEntity)ShallowClone();
            if (Items != null)
            {
                // Each item goes through ResourceItem's inherited Clone, a memberwise copy, so an
                // item's Value object is still shared between the two lists.
                entity.Items = Items.ConvertAll(item => (ResourceItem)item.Clone());
            }
            return entity;
        }

        /// <summary>
        /// キー(ウィンドウ、コントロール、列、行の順)で比較します。null は空文字列として扱います。
        /// </summary>
        /// <param name="other">比較対象</param>
        /// <returns>比較結果</returns>
        public int CompareTo(ResourceEntity other)
        {
            // Any entity sorts after null.
            if (other == null)
            {
                return 1;
            }

            // Earlier key parts decide first. For example, ("A","Z") sorts before ("B","A")
            // because the windows differ, and controls are compared only on a tie.
            int result = Compare(Window, other.Window);
            if (result == 0)
            {
                result = Compare(Control, other.Control);
            }
            if (result == 0)
            {
                result = Compare(Column, other.Column);
            }
            if (result == 0)
            {
                result = Compare(Row, other.Row);
            }
            return result;
        }

        /// <summary>
        /// キーで比較します。
        /// </summary>
        /// <param name="obj">比較対象</param>
        /// <returns>比較結果</returns>
        public int CompareTo(object obj)
        {
            // A non-entity argument becomes null through the as cast, so it is treated like null
            // and the result is 1.
            return CompareTo(obj as ResourceEntity);
        }

        private static int Compare(string x, string y)
        {
            // Ordinal comparison works on character codes, so "a" (97) sorts after "B" (66). A
            // null part counts as equal to an empty one.
            return string.CompareOrdinal(x ?? string.Empty, y ?? string.Empty);
        }
    }
}
