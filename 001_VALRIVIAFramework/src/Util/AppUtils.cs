/*
 * Static helpers that pass appSettings lookups on to ConfigurationUtils and report the
 * application's base folder.
 */
using System;
using System.IO;
using VALRIVIA.Framework.Configuration;

namespace VALRIVIA.Framework.Util
{
    /// <summary>
    /// アプリケーションに関するユーティリティです。
    /// </summary>
    public class AppUtils
    {
        /// <summary>
        /// アプリケーション構成ファイルの appSettings から値を取得します。
        /// </summary>
        /// <param name="key">キー</param>
        /// <returns>値(キーが存在しない場合はnull)</returns>
        public static string GetAppSetting(string key)
        {
            return ConfigurationUtils.GetAppSetting(key);
        }

        /// <summary>
        /// アプリケーションのフォルダを末尾の区切り文字なしで取得します。
        /// </summary>
        /// <returns>フォルダのパス</returns>
        public static string GetAppPath()
        {
            // Both separator kinds are trimmed, so a base directory of C:\App\ comes back as
            // C:\App.
            return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar);
        }
    }
}
