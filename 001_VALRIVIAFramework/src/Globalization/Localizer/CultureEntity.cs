using System;

namespace VALRIVIA.Framework.Globalization.Localizer
{
    /// <summary>
    /// 表示に使うカルチャ(国・言語)です。
    /// </summary>
    [Serializable]
    public class CultureEntity
    {
        /// <summary>
        /// コンストラクタです。
        /// </summary>
        public CultureEntity()
            : this(string.Empty)
        {
        }

        /// <summary>
        /// 名称を指定して作成します。
        /// </summary>
        /// <param name="name">名称</param>
        public CultureEntity(string name)
        {
            Name = name;
        }

        /// <summary>
        /// カルチャの名称を取得または設定します。国別設定ファイルの検索キーになります。
        /// </summary>
        public string Name { get; set; }
    }
}
