/*
 * Carries a DragDropRangeItem as the event data for drag-and-drop range events. The item is fixed
 * when the object is built, which only code in the same assembly can do. It is then exposed
 * read-only through Item, so handlers can inspect the dragged ranges but not swap them.
 */
using System;

using VALRIVIA.Framework.UI.Forms.Control;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    ///  ドラッグアンドドロップイベントハンドラのイベントデータを提供するクラスです。
    /// 
    /// DragDropRangeEventArgs.csクラスはドラッグアンドドロップイベントハンドラのイベントデータを提供するクラスです。
    /// OnDragDropRange、OnDropRangeイベントにより発生するイベントパラメータです。
    /// </summary>
    public class DragDropRangeEventArgs : EventArgs
    {
        //
        // メンバ変数
        //
        private DragDropRangeItem _item;

        //
        // プロパティ
        //
        /// <summary>
        /// ドラッグ＆ドロップ・クラスのアイテムを返します。
        /// </summary>
        public DragDropRangeItem Item
        {
            get
            {
                return this._item;
            }
        }

        //
        // コンストラクタ
        //
        internal DragDropRangeEventArgs( DragDropRangeItem item )
        {
            // No null check is made, so Item returns exactly what was passed, null included.
            this._item = item;
        }
    }
}
