using System.Configuration;

namespace VALRIVIA.Framework.Configuration
{
    /// <summary>
    /// アプリケーション構成ファイルに関するユーティリティです。
    /// </summary>
    public class ConfigurationUtils
    {
        /// <summary>
        /// appSettings セクションから値を取得します。
        /// </summary>
        /// <param name="key">キー</param>
        /// <returns>値(キーが存在しない場合はnull)</returns>
        public static string GetAppSetting(string key)
        {
            return ConfigurationManager.AppSettings[key];
        }
    }
}
