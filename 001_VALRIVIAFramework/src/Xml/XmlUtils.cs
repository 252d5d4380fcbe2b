/*
 * Builds the XmlWriter settings for XML output: UTF-8, indented, and leaving the underlying stream
 * open when the writer is disposed.
 */
using System.Text;
using System.Xml;

namespace VALRIVIA.Framework.Xml
{
    /// <summary>
    /// XML に関するユーティリティです。
    /// </summary>
    public class XmlUtils
    {
        /// <summary>
        /// UTF-8、インデント付きで出力する設定を作成します。出力先のストリームは閉じません。
        /// </summary>
        /// <returns>XmlWriter の設定</returns>
        public static XmlWriterSettings CreateWriterSettings()
        {
            return new XmlWriterSettings() { Encoding = Encoding.UTF8, Indent = true, CloseOutput = false };
        }
    }
}
