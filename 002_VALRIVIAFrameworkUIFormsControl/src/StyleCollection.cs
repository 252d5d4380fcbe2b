/*
 * A serializable list of StyleEntity items that is searched by its window and control key.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using System;
    using System.Xml.Serialization;
    using VALRIVIA.Framework.Collections;

    /// <summary>
    /// スタイルのコレクションです。
    /// </summary>
    [Serializable]
    [XmlRoot("StyleCollection")]
    public class StyleCollection : GenericCollection<StyleEntity>
    {
        /// <summary>
        /// キーが一致するスタイルを検索します。
        /// </summary>
        /// <param name="key">キー(ウィンドウ、コントロール)</param>
        /// <returns>スタイル(見つからない場合はnull)</returns>
        public StyleEntity GetStyleEntity(StyleEntity key)
        {
            // Matches through CompareTo, so FontName plays no part and a null window or control
            // matches an empty one.
            return Find(entity => entity.CompareTo(key) == 0);
        }
    }
}
