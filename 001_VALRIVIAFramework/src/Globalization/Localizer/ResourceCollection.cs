/*
 * XML-serializable list of resources, looked up by their window, control, column and row key and
 * deep-copied through each entity's own Clone.
 */
using System;
using System.Xml.Serialization;
using VALRIVIA.Framework.Collections;

namespace VALRIVIA.Framework.Globalization.Localizer
{
    /// <summary>
    /// リソースのコレクションです。
    /// </summary>
    [Serializable]
    [XmlRoot("ResourceCollection")]
    public class ResourceCollection : GenericCollection<ResourceEntity>
    {
        /// <summary>
        /// キーが一致するリソースを検索します。ソートされていなくても検索できます。
        /// </summary>
        /// <param name="key">キー(ウィンドウ、コントロール、列、行)</param>
        /// <returns>リソース(見つからない場合はnull)</returns>
        public ResourceEntity GetResourceEntity(ResourceEntity key)
        {
            // Find scans the list in order and returns the first match, so when keys are
            // duplicated only the earliest entry is found.
            return Find(entity => entity.CompareTo(key) == 0);
        }

        /// <summary>
        /// 各リソースを複製したコピーを作成します。
        /// </summary>
        /// <returns>コピー</returns>
        public ResourceCollection Clone()
        {
            ResourceCollection collection = new ResourceCollection();
            foreach (ResourceEntity entity in this)
            {
                // ResourceEntity.Clone also copies Items, so editing the copy leaves this
                // collection unchanged.
                collection.Add(entity.Clone());
            }
            return collection;
        }
    }
}
