/*
 * Reads and writes objects of type T as XML, either to a file path or to an open stream. The path
 * overloads open the file and delegate to the stream overloads, and the non-generic ISerialization
 * members route through the stream overloads too. Serializers come from a shared per-type cache.
 */
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using VALRIVIA.Framework.Xml;
using VALRIVIA.Framework.Xml.Serialization;

namespace VALRIVIA.Framework.Serialization
{
    /// <summary>
    /// オブジェクトを XML (UTF-8) でファイルまたはストリームに読み書きします。
    /// </summary>
    /// <typeparam name="T">対象の型</typeparam>
    public class XmlFileSerializer<T> : ISerialization
    {
        private XmlSerializer Serializer
        {
            get { return XmlSerializerCache.GetSerializer(typeof(T)); }
        }

        /// <summary>
        /// ファイルから逆シリアル化します。
        /// </summary>
        /// <param name="path">ファイルのパス</param>
        /// <returns>オブジェクト(ファイルが存在しない場合はnull)</returns>
        public T Deserialize(string path)
        {
            // A missing file is not an error: the result is default(T), which is null for
            // reference types.
            if (!File.Exists(path))
            {
                return default(T);
            }
            using (FileStream stream = new FileStream(path, FileMode.Open, FileAccess.Read))
            {
                return Deserialize(stream);
            }
        }

        /// <summary>
        /// ストリームから逆シリアル化します。ストリームは閉じません。
        /// </summary>
        /// <param name="stream">ストリーム</param>
        /// <returns>オブジェクト</returns>
        public T Deserialize(Stream stream)
        {
            return (T)Serializer.Deserialize(stream);
        }

        /// <summary>
        /// ファイルにシリアル化します。既存のファイルは上書きします。
        /// </summary>
        /// <param name="path">ファイルのパス</param>
        /// <param name="graph">オブジェクト</param>
        public void Serialize(string path, T graph)
        {
            // FileMode.Create truncates an existing file, so a shorter document leaves no old
            // bytes behind.
            using (FileStream stream = new FileStream(path, FileMode.Create))
            {
                Serialize(stream, graph);
            }
        }

        /// <summary>
        /// ストリームにシリアル化します。ストリームは閉じません。
        /// </summary>
        /// <param name="stream">ストリーム</param>
        /// <param name="graph">オブジェクト</param>
        public void Serialize(Stream stream, T graph)
        {
            // The writer settings leave the stream open, so disposing the writer flushes the XML
            // without closing the caller's stream.
            using (XmlWriter writer = XmlWriter.Create(stream, XmlUtils.CreateWriterSettings()))
            {
                Serializer.Serialize(writer, graph);
            }
        }

        object ISerialization.Deserialize(Stream serializationStream)
        {
            return Deserialize(serializationStream);
        }

        void ISerialization.Serialize(Stream serializationStream, object graph)
        {
            // A non-null graph of another type throws InvalidCastException here.
            Serialize(serializationStream, (T)graph);
        }
    }
}
