namespace VALRIVIA.Framework.Serialization
{
    /// <summary>
    /// シリアライズ処理のインターフェースを定義します。
    /// </summary>
    public interface ISerialization
    {
        /// <summary>
        /// バイナリデータ形式から、.NET Framework のオブジェクトに逆シリアル化します。
        /// </summary>
        /// <param name="serializationStream">逆シリアル化するオブジェクトの格納元となるストリーム。</param>
        /// <returns>デシリアライズされたオブジェクト。</returns>
        object Deserialize(System.IO.Stream serializationStream);
        
        /// <summary>
        /// 指定した ストリームに .NET Framework オブジェクトのシリアル化された内容を格納します。
        /// </summary>
        /// <param name="serializationStream">書き込む先となるストリーム。</param>
        /// <param name="graph">シリアル化するオブジェクト。ルート要素。</param>
        void Serialize(System.IO.Stream serializationStream, object graph);
    }
}
