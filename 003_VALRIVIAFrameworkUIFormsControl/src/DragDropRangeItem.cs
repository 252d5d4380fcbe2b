/*
 * Pairs an ElTabelle Sheet with an array of Range values from that sheet. Both are set once by an
 * assembly-internal constructor and are only read afterwards. The class is also an IComparer that
 * orders Range values by their top row, so an instance can be passed to a sort over ranges.
 */
using System.Collections;

using GrapeCity.Win.ElTabelleSheet;

using VALRIVIA.Framework.Collections;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// ドラッグ＆ドロップ・アイテムを提供するクラスです。
    /// 
    /// DragDropRangeItem.csクラスはドラッグ＆ドロップ・アイテムを提供するクラスです。
    /// </summary>
    public class DragDropRangeItem : IComparer
    {
        //
        // メンバ変数
        //
        private Sheet _sheet;
        private Range[] _range;

        //
        // プロパティ
        //
        /// <summary>
        /// ElTabelle.Sheet・クラスのオブジェクトを取得します。
        /// </summary>
        public Sheet Sheet
        {
            get
            {
                return this._sheet;
            }
        }
        /// <summary>
        /// ElTabelle.Range・構造体の配列オブジェクトを取得します。
        /// </summary>
        public Range[] Range
        {
            get
            {
                return this._range;
            }
        }

        //
        // コンストラクタ
        //
        internal DragDropRangeItem( Sheet sheet, Range[] range )
        {
            this._sheet = sheet;
            this._range = range;
        }

        //
        // メソッド
        //
        /// <summary>
        ///  指定された2つのオブジェクトによって、比較を行い、値で示します。
        /// </summary>
        public int Compare( object x, object y )
        {
            // Both arguments must be boxed Range values, because the unboxing casts throw for any
            // other type and for null.
            Range range1 = (Range) x;
            Range range2 = (Range) y;

            // A negative result puts x first: a top row of 2 against 5 gives -3. Equal top rows
            // give 0, so columns play no part in the order.
            int result = range1.TopRow - range2.TopRow;

            return result;
        }
    }
}
