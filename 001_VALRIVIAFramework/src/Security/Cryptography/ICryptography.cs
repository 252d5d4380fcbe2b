using System.IO;

namespace VALRIVIA.Framework.Security.Cryptography
{
    /// <summary>
    /// 暗号化のインターフェースを定義します。
    /// </summary>
    public interface ICryptography
    {
        #region メソッド

        /// <summary>
        /// 暗号文字列を復号化します。
        /// </summary>
        /// <param name="cipherText">暗号文字列</param>
        /// <param name="password">パスワード</param>
        /// <returns>復号した文字列</returns>
        string Decrypt(string cipherText, string password);

        /// <summary>
        /// 暗号バイト配列を復号化します。
        /// </summary>
        /// <param name="cipherData">暗号バイト配列</param>
        /// <param name="password">パスワード</param>
        /// <returns>復号したバイト配列</returns>
        byte[] Decrypt(byte[] cipherData, string password);

        /// <summary>
        /// 暗号バイト配列を復号化します。
        /// </summary>
        /// <param name="stream">ストリーム</param>
        /// <param name="cipherData">暗号バイト配列</param>
        /// <param name="password">パスワード</param>
        void Decrypt(Stream stream, byte[] cipherData, string password);

        /// <summary>
        /// テキストを暗号化します。
        /// </summary>
        /// <param name="clearText">文字列</param>
        /// <param name="password">password</param>
        /// <returns>暗号テキスト</returns>
        string Encrypt(string clearText, string password);

        /// <summary>
        /// テキストを暗号化します。
        /// </summary>
        /// <param name="clearData">バイト配列</param>
        /// <param name="password">password</param>
        /// <returns>暗号テキスト</returns>
        byte[] Encrypt(byte[] clearData, string password);

        /// <summary>
        /// テキストを暗号化します。
        /// </summary>
        /// <param name="stream">ストリーム</param>
        /// <param name="clearData">バイト配列</param>
        /// <param name="password">password</param>
        void Encrypt(Stream stream, byte[] clearData, string password);

        #endregion // メソッド
    }
}
