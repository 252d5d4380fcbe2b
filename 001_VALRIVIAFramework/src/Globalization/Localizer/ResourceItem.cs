using System;

namespace VALRIVIA.Framework.Globalization.Localizer
{
    /// <summary>
    /// リソースの項目(コンボボックスなどのリスト項目)です。
    /// </summary>
    [Serializable]
    public class ResourceItem : AbstractEntity
    {
        /// <summary>
        /// コンストラクタです。
        /// </summary>
        public ResourceItem()
        {
        }

        /// <summary>
        /// 項目から作成します。表示内容は項目の文字列表現です。
        /// </summary>
        /// <param name="item">項目</param>
        public ResourceItem(object item)
            : this(item == null ? null : item.ToString(), null, item)
        {
        }

        /// <summary>
        /// コンストラクタです。
        /// </summary>
        /// <param name="content">表示内容</param>
        /// <param name="description">説明</param>
        /// <param name="value">値</param>
        public ResourceItem(string content, string description, object value)
        {
            Content = content;
            Description = description;
            Value = value;
        }

        /// <summary>
        /// 表示内容を取得または設定します。
        /// </summary>
        public string Content { get; set; }

        /// <summary>
        /// 説明を取得または設定します。
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// 値を取得または設定します。
        /// </summary>
        public object Value { get; set; }

        /// <summary>
        /// 活性かどうかを取得または設定します(null は未指定)。
        /// </summary>
        public bool? Enabled { get; set; }

        /// <summary>
        /// 表示するかどうかを取得または設定します(null は未指定)。
        /// </summary>
        public bool? Visible { get; set; }
    }
}
