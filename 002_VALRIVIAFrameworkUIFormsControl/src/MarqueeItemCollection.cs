using System;
using System.Collections;
using System.Collections.Generic;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// MarqueeItemのコレクションするクラスです
    /// </summary>
    public class MarqueeItemCollection : CollectionBase
    {
        public MarqueeItem this[int index]
        {
            get { return (MarqueeItem)InnerList[index]; }
            // Replacing an item through the indexer raises CollectionChanged, so the layout is
            // recalculated.
            set { InnerList[index] = value; OnCollectionChanged(this, new EventArgs()); }
        }
        #region event
        /// <summary>
        /// このコレクションに対するメンバーの追加、削除時に発生するイベントです
        /// </summary>
        private EventHandler _collectionChanged;

        /// <summary>
        /// Marqueeがコレクションの変更を検知すために使用するイベントです
        /// </summary>
        /// <value>The CollectionChanged</value>
        internal event EventHandler CollectionChanged
        {
            // This is internal, so only Marquee can subscribe to it.
            add { _collectionChanged += value; }
            remove { _collectionChanged -= value; }
        }

        private void OnCollectionChanged(object sender, EventArgs e)
        {
            if (_collectionChanged != null)
            {
                _collectionChanged(sender, e);
            }
        }
        #endregion


        #region method

        /// <summary>
        /// コレクションに項目を追加します
        /// </summary>
        /// <param name="value">追加する項目</param>
        /// <returns>追加されたインデックス</returns>
        public int Add(MarqueeItem value)
        {
            // Add, InsertAt, Remove and the indexer raise CollectionChanged. The inherited RemoveAt
            // and Clear raise it through OnRemoveComplete and OnClearComplete.
            int index = InnerList.Add(value);
            OnCollectionChanged(this, new EventArgs());
            return index;
        }
        /// <summary>
        /// コレクションにテキストの文字列を追加します
        /// </summary>
        /// <param name="text">追加するテキストの文字列</param>
        /// <returns></returns>
        public int Add(String text)
        {
            return Add(new MarqueeItem(text));
        }
        /// <summary>
        /// コレクションにイメージを追加します
        /// </summary>
        /// <param name="image">追加するイメージ</param>
        /// <returns></returns>
        public int Add(System.Drawing.Image image)
        {
            return Add(new MarqueeItem(image));
        }

        /// <summary>
        /// 指定したインデックス位置に要素を挿入します
        /// </summary>
        /// <param name="index">挿入する位置のインデックス</param>
        /// <param name="value">挿入するオブジェクト</param>
        public void InsertAt(int index, MarqueeItem value)
        {
            // An index outside 0..Count throws before the event is raised.
            InnerList.Insert(index, value);
            OnCollectionChanged(this, new EventArgs());
        }

        /// <summary>
        /// コレクションから指定のオブジェクトを削除します
        /// </summary>
        /// <param name="value">削除するオブジェクト</param>
        public void Remove(MarqueeItem value)
        {
            // Removing an item that is not present changes nothing but still raises the event,
            // which triggers a relayout.
            InnerList.Remove(value);
            OnCollectionChanged(this, new EventArgs());
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            base.OnRemoveComplete(index, value);
            OnCollectionChanged(this, new EventArgs());
        }

        protected override void OnClearComplete()
        {
            base.OnClearComplete();
            OnCollectionChanged(this, new EventArgs());
        }
        #endregion
    }
}
