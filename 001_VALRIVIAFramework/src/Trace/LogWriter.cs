/*
 * Appends timestamped lines to one log file per day under Location, named from Name and the date,
 * and deletes old files on request. Writing and cleanup share one static lock, so within the
 * process no write from any instance overlaps another write or a deletion.
 */
using System;
using System.IO;
using System.Text;
using VALRIVIA.Framework.Util;

namespace VALRIVIA.Framework.Trace
{
    /// <summary>
    /// ログを日付ごとのテキストファイル (Location\Name_yyyyMMdd.log) に追記します。
    /// </summary>
    public class LogWriter : ILogWriter
    {
        private const int DefaultDays = 30;
        private static readonly object _lock = new object();

        /// <summary>
        /// コンストラクタです。出力先はアプリケーションフォルダの log です。
        /// </summary>
        public LogWriter()
        {
            Location = Path.Combine(AppUtils.GetAppPath(), "log");
            Name = "application";
        }

        /// <summary>
        /// ログの出力先フォルダを取得または設定します。
        /// </summary>
        public string Location { get; set; }

        /// <summary>
        /// ログの名称(ファイル名の先頭)を取得または設定します。
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// 情報としてログを出力します。
        /// </summary>
        public void Write(string message)
        {
            Write(EntryType.Information, message);
        }

        /// <summary>
        /// エントリーの種類を指定してログを出力します。
        /// </summary>
        public void Write(EntryType entry, string message)
        {
            DateTime now = DateTime.Now;
            // Each line holds the time to the millisecond, the entry type in brackets and the
            // message, and ends in a newline.
            string line = string.Format("{0:yyyy/MM/dd HH:mm:ss.fff} [{1}] {2}{3}", now, entry, message, Environment.NewLine);
            lock (_lock)
            {
                // This runs on every write, so a deleted folder is recreated; it does nothing when
                // the folder already exists.
                Directory.CreateDirectory(Location);
                // The file name uses the same time as the line, so an entry made just after
                // midnight goes into the new day's file.
                File.AppendAllText(Path.Combine(Location, string.Format("{0}_{1:yyyyMMdd}.log", Name, now)), line, Encoding.UTF8);
            }
        }

        /// <summary>
        /// 30日を超えたログファイルを削除します。
        /// </summary>
        public void Cleanup()
        {
            Cleanup(DefaultDays);
        }

        /// <summary>
        /// 保存期間を超えた(最終更新が指定日数より前の)ログファイルを削除します。
        /// </summary>
        public void Cleanup(int day)
        {
            lock (_lock)
            {
                if (!Directory.Exists(Location))
                {
                    return;
                }
                // Age is judged by last write time, not by the date in the name. With 30 days, a
                // file last written 31 days ago is deleted.
                DateTime limit = DateTime.Now.AddDays(-day);
                foreach (string file in Directory.GetFiles(Location, Name + "_*.log"))
                {
                    if (File.GetLastWriteTime(file) < limit)
                    {
                        File.Delete(file);
                    }
                }
            }
        }
    }
}
