/*
 * Holds numbered messages read from an XML file whose root MessageCollection lists MessageEntity
 * elements, each with an Id attribute and text content. MessageManager keeps one collection, which
 * Load or the Messages setter replaces whole. GetMessage then looks up text by number and returns
 * an empty string, never null, when nothing matches.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using System;
    using System.Xml.Serialization;
    using VALRIVIA.Framework.Collections;
    using VALRIVIA.Framework.Serialization;

    /// <summary>
    /// 番号付きのメッセージです。XML では &lt;MessageEntity Id="1"&gt;テキスト&lt;/MessageEntity&gt; です。
    /// </summary>
    [Serializable]
    public class MessageEntity
    {
        /// <summary>メッセージ番号を取得または設定します。</summary>
        [XmlAttribute]
        public int Id { get; set; }

        /// <summary>メッセージのテキストを取得または設定します。</summary>
        [XmlText]
        public string Text { get; set; }
    }

    /// <summary>
    /// メッセージのコレクションです。メッセージファイルのルート要素は MessageCollection です。
    /// </summary>
    [Serializable]
    [XmlRoot("MessageCollection")]
    public class MessageCollection : GenericCollection<MessageEntity>
    {
    }

    /// <summary>
    /// 番号からメッセージを取得します。
    /// </summary>
    public class MessageManager
    {
        /// <summary>
        /// This can be null only when null is passed to the constructor or to Messages, and
        /// GetMessage allows for that.
        /// </summary>
        private MessageCollection _messages;

        public MessageManager()
            : this(new MessageCollection())
        {
        }

        public MessageManager(MessageCollection messages)
        {
            _messages = messages;
        }

        /// <summary>
        /// メッセージのコレクションを取得または設定します。
        /// </summary>
        public MessageCollection Messages
        {
            get { return _messages; }
            set { _messages = value; }
        }

        /// <summary>
        /// メッセージファイル(MessageCollection の XML)を読み込みます。
        /// </summary>
        /// <param name="path">ファイルのパス</param>
        /// <returns>ファイルが存在した場合はtrue(存在しない場合は空になります)</returns>
        public bool Load(string path)
        {
            // A null result from the serializer is treated as a missing file. An empty collection
            // is put in its place, so later lookups still work and return empty strings.
            _messages = new XmlFileSerializer<MessageCollection>().Deserialize(path);
            if (_messages == null)
            {
                _messages = new MessageCollection();
                return false;
            }
            return true;
        }

        /// <summary>
        /// 番号のメッセージを取得します。
        /// </summary>
        /// <param name="id">メッセージ番号</param>
        /// <returns>メッセージ(見つからない場合は空文字列)</returns>
        public string GetMessage(int id)
        {
            MessageEntity message = _messages == null ? null : _messages.Find(entity => entity.Id == id);
            // A missing entry and an entry without text both give an empty string, so callers can
            // format the result without null checks.
            return message == null || message.Text == null ? string.Empty : message.Text;
        }
    }
}
