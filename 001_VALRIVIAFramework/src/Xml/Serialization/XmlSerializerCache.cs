/*
 * Process-wide cache that builds one XmlSerializer per type on first request and returns that same
 * instance afterwards.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace VALRIVIA.Framework.Xml.Serialization
{
    /// <summary>
    /// 型ごとの XmlSerializer を保持します。
    /// </summary>
    public class XmlSerializerCache
    {
        private static readonly Dictionary<Type, XmlSerializer> _serializers = new Dictionary<Type, XmlSerializer>();

        /// <summary>
        /// 指定した型の XmlSerializer を取得します。初回のみ生成します。
        /// </summary>
        /// <param name="type">型</param>
        /// <returns>XmlSerializer</returns>
        public static XmlSerializer GetSerializer(Type type)
        {
            // The lock covers both the lookup and the insertion, so two threads asking for a new
            // type cannot both add it and make Add throw on the duplicate key.
            lock (_serializers)
            {
                XmlSerializer serializer;
                if (!_serializers.TryGetValue(type, out serializer))
                {
                    serializer = new XmlSerializer(type);
                    _serializers.Add(type, serializer);
                }
                return serializer;
            }
        }
    }
}
