/*
 * Keeps a record of message IDs already seen in a text file beside the executing assembly, where
 * each line is a 17-digit timestamp followed by the ID. CleanupMessageIDFile loads the file into a
 * sorted dictionary keyed by ID, drops entries older than a configured number of days, and
 * rewrites the file. FindMessageId checks and adds IDs in memory only, so the file changes only
 * when Write or Write(string) is called afterwards. File errors go to the operation log when a
 * Logging instance is set; otherwise they are not recorded here.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using System.Reflection;
using System.Diagnostics;
using Privano.Neo;

namespace Privano.Neo.JxClient
{
    /// <summary>
    /// メッセージＩＤファイルを操作する型
    /// </summary>
    public class MessageIDFile
    {
        #region 型宣言、モジュール変数

        /// <summary>メッセージＩＤファイルの検索結果を表す型</summary>
        /// <remarks>
        /// OK: 検索完了、ファイル読込み完了、追加メッセージＩＤない
        /// NotFound: 検索完了、ファイル読込み完了、追加メッセージＩＤある
        /// Exists: 検索完了、ファイル読込み完了、追加メッセージＩＤ重複あり
        /// ReadingFailure: なし
        /// AdditionFailure: なし
        /// </remarks>
        public enum MessageIdState : int
        {
            OK = 0,
            NotFound = 1,
            Exists = 2,
            ReadingFailure = 3,
            AdditionFailure = 4
        }

        /// <summary>メッセージＩＤファイル名</summary>
        protected const string MESSAGE_ID_FILE_NAME = "JxMessageIds";

        /// <summary>メッセージＩＤファイルの文字コード</summary>
        protected static Encoding messageIdFileEncoding = Encoding.GetEncoding("Shift_JIS");

        /// <summary>メッセージＩＤファイルの書式（２列目）</summary>
        protected const string RECORD_FORMAT_COLUMN_1 = "yyyyMMddHHmmssfff";

        /// <summary>メッセージＩＤファイルの書式</summary>
        protected const string RECORD_FORMAT = "{0:" + RECORD_FORMAT_COLUMN_1 + "}{1}";

        /// <summary>メッセージＩＤファイル全体のＤｉｃｔｉｏｎａｒｙ</summary>
        protected SortedDictionary<string, string[]> messageIdDictionary;

        /// <summary>メッセージＩＤファイルの完全修飾パス</summary>
        protected string _MessageIdFilePath = string.Empty;

        /// <summary>ログ出力クラス</summary>
        public Logging Logging { get; set; }

        #endregion


        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <remarks>
        /// このコンストラクタを使用した場合、メッセージＩＤファイルへの操作エラーが発生したときは
        /// ロギングされない。
        /// </remarks>
        public MessageIDFile()
        {
            Logging.DebugBegan();

            // The dictionary starts empty, so until CleanupMessageIDFile loads the file,
            // FindMessageId compares only against IDs added by this instance.
            this.messageIdDictionary = new SortedDictionary<string, string[]>();
            string folderPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            // The path is the assembly folder and a fixed file name joined by a backslash, with no
            // extension.
            this._MessageIdFilePath = string.Format("{0}\\{1}", folderPath, MessageIDFile.MESSAGE_ID_FILE_NAME);

        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="logging">ログ出力クラス</param>
        public MessageIDFile(Logging logging)
            : this()
        {
            Logging.DebugBegan();

            // Runs after the parameterless constructor, so the path and dictionary are already
            // set; only here does Logging become non-null, which PutOperationFatal needs in order
            // to record anything.
            this.Logging = logging;
        }

        #endregion


        #region 型メンバ

        /// <summary>メッセージＩＤを生成</summary>
        /// <param name="sender">当グループの送信者ユーザＩＤ</param>
        /// <param name="direction">送信 or 受信</param>
        /// <param name="file">電文ファイルの完全修飾名</param>
        /// <returns>メッセージＩＤ文字列</returns>
        /// <remarks>書式：yyyyMMddHHmmssfff@***</remarks>
        public static string CreateMessageID(string sender, Common.SendOrReceive direction, string file)
        {
            Logging.DebugBegan();

            // The ID is built only from the current time to the millisecond and the sender;
            // direction and file do not affect it, so two calls with the same sender in the same
            // millisecond return the same string.
            return string.Format("{0:yyyyMMddHHmmssfff}@{1}", DateTime.Now, sender);
        }

        /// <summary>メッセージＩＤファイルの期限切れレコードを削除
        /// </summary>
        public void CleanupMessageIDFile()
        {
            Logging.DebugBegan();

            // The steps must run in this order: loading clears memory and reads the file, pruning
            // works on what was loaded, and Write overwrites the file with what remains.
            try
            {
                // ディクショナリを設定する
                this.SetDictionary();

                // 期限切れのレコードを削除
                this.ResetDictionary();

                // 最新のディクショナリでファイルを更新する
                this.Write();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>メッセージＩＤを検索
        /// </summary>
        /// <param name="messageId">メッセージＩＤ文字列</param>
        /// <returns>検索結果</returns>
        public MessageIDFile.MessageIdState FindMessageId(string messageId)
        {
            Logging.DebugBegan();

            // The ID itself is the dictionary key, so the lookup is an exact match under the
            // default string comparer.
            if (this.messageIdDictionary.ContainsKey(messageId))
            {
                // メッセージＩＤが見つかった場合、重複ありを返す。
                return MessageIDFile.MessageIdState.Exists;
            }

            // メッセージＩＤが見つからなかった場合、メッセージＩＤをディクショナリに追加する。
            try
            {
                // Stores the ID with the current time in the same 17-digit form the file uses, so
                // a later Write() keeps its age for pruning.
                this.messageIdDictionary.Add(messageId, new string[] { messageId, DateTime.Now.ToString(MessageIDFile.RECORD_FORMAT_COLUMN_1) });

                return MessageIDFile.MessageIdState.NotFound;
            }
            catch (Exception ex)
            {
                this.PutOperationFatal("20101125", new string[] { this._MessageIdFilePath, ex.Message });
                return MessageIDFile.MessageIdState.AdditionFailure;
            }
        }

        /// <summary>モジュール変数をセットする。</summary>
        protected void SetDictionary()
        {
            Logging.DebugBegan();

            // Clearing first means a missing file leaves an empty dictionary rather than entries
            // from an earlier load.
            this.messageIdDictionary.Clear();

            FileInfo messageIdFileInfo = new FileInfo(this._MessageIdFilePath);
            if (!messageIdFileInfo.Exists)  // メッセージＩＤファイルが存在しない場合、戻る
            {
                return;
            }

            try
            {
                // メッセージＩＤファイルを読み込み、メッセージＩＤを元にＤｉｃｔｉｏｎａｒｙオブジェクトに記録
                // （丁度書式と同じ構造なので、substring（）で取り出すだけで、残りのプロパティが埋まる）
                using (StreamReader sr = new StreamReader(messageIdFileInfo.FullName))
                {
                    string messageId = string.Empty;
                    string DateTimeNow = string.Empty;

                    string line = string.Empty;
                    while (!sr.EndOfStream)
                    {
                        line = sr.ReadLine();
                        // A line needs the 17 timestamp characters plus at least one ID character;
                        // shorter lines, including blank ones, are skipped.
                        if (line != null && (MessageIDFile.RECORD_FORMAT_COLUMN_1.Length + 1) <= line.Length) // 書式上、最低限の桁数 + メッセージＩＤ１桁
                        {
                            // For a 20-character line, characters 0 to 16 are the time and the
                            // last 3 are the ID.
                            messageId = line.Substring(MessageIDFile.RECORD_FORMAT_COLUMN_1.Length);
                            DateTimeNow = line.Substring(0, MessageIDFile.RECORD_FORMAT_COLUMN_1.Length);
                            // Add throws if the same ID appears on two lines, and that exception
                            // lands in the catch below.
                            this.messageIdDictionary.Add(messageId, new string[] { messageId, DateTimeNow });
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // The failure is logged and then rethrown, so CleanupMessageIDFile stops before
                // Write and the file is left unchanged.
                this.PutOperationFatal("20101125", new string[] { this._MessageIdFilePath, ex.Message });
                throw ex;
            }
        }

        /// <summary>
        /// 期限切れのメッセージＩＤをディクショナリから削除
        /// </summary>
        protected void ResetDictionary()
        {
            Logging.DebugBegan();

            // メッセージ格納時間表示文字列 < 有効期限時間表示文字列 で、有効期限切れを判断する
            // 比較元の時間表示文字列は、表示するために日時型→文字列型している形式と同じものを用いる
            // 比較先の時間表示文字列は、現在時刻から、因子値分のマイナス時間を差し引いて、算出する

            // 共通テーブル（共通項目）から、有効期限を取得する
            int expirationPeriod = this.GetExpirationPeriod();

            // モジュール内ＳｏｒｔｅｄＤｉｃｔｉｏｎａｒｙの、メッセージ格納時間をキーとする有効期限切れレコードを削除
            DateTime expirationTime = DateTime.Now;
            // Subtracts whole days from now; with a period of 30, the cutoff is the calendar day
            // 30 days back.
            expirationTime = expirationTime.AddDays(expirationPeriod * -1);
            string expirationDay = expirationTime.ToString("yyyyMMdd");
            // 削除前に対象レコードをメモリに配置する
            string[][] expirationRecords = this.messageIdDictionary.Values.Where(s => s[1].Substring(0, 8).CompareTo(expirationDay) < 0).ToArray();
            foreach (string[] record in expirationRecords)
            {  // 辞書を調べつつ削除は出来ないので、ここではキー値を整理する
                this.messageIdDictionary.Remove(record[0]);
            }
        }

        /// <summary>メッセージＩＤファイルを書き出す。</summary>
        public void Write()
        {
            Logging.DebugBegan();

            // モジュール変数からメッセージＩＤファイルに書き出し
            try
            {
                // Passing false overwrites the whole file; lines come out in the sorted
                // dictionary's key order, each as time then ID, which is the layout SetDictionary
                // reads back.
                using (StreamWriter sw = new StreamWriter(this._MessageIdFilePath, false, MessageIDFile.messageIdFileEncoding))
                {
                    foreach (string[] messageId in messageIdDictionary.Values)
                    {
                        sw.WriteLine(messageId[1] + messageId[0]);
                    }
                }
            }
            catch (Exception ex)
            {
                this.PutOperationFatal("20101126", new string[] { this._MessageIdFilePath, ex.Message });
                throw ex;
            }
        }

        /// <summary>メッセージＩＤファイルを書き出す。</summary>
        /// <param name="messageId">メッセージＩＤ</param>
        public void Write(string messageId)
        {
            Logging.DebugBegan();

            // メッセージＩＤファイルにメッセージＩＤを書き出し
            try
            {
                // Passing true appends a single line without touching the dictionary, so the
                // in-memory set and the file can differ until the next load.
                using (StreamWriter sw = new StreamWriter(this._MessageIdFilePath, true, MessageIDFile.messageIdFileEncoding))
                {
                    // RECORD_FORMAT renders the time with the same 17-digit pattern and then the
                    // ID with no separator.
                    sw.WriteLine(string.Format(MessageIDFile.RECORD_FORMAT, DateTime.Now, messageId));
                }
            }
            catch (Exception ex)
            {
                this.PutOperationFatal("20101126", new string[] { this._MessageIdFilePath, ex.Message });
                throw ex;
            }
        }

        /// <summary>メッセージＩＤ保存期間を取得する。</summary>
        /// <returns>メッセージＩＤ保存期間</returns>
        protected int GetExpirationPeriod()
        {
            Logging.DebugBegan();

            // 共通テーブル（共通項目）から、有効期限を取得する
            Common common = Common.GetInstance();
            common.GetSetting();

            // The value of 999 days stays when the setting is absent or its value is not an
            // integer.
            int expirationPeriod = 999;// 取得できなかった場合の既定値

            try
            {
                int parsedPeriod;
                // The first row whose SettingName contains LogStoragePeriod supplies the value; if
                // no row matches, First throws and the catch keeps the default.
                if (int.TryParse(common.DataTableSystemSettings.AsEnumerable()
                    .Where(settings => settings.Field<String>("SettingName").Contains("LogStoragePeriod"))
                    .First()
                    .Field<String>("SettingValue"), out parsedPeriod))
                {
                    expirationPeriod = parsedPeriod;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                // Logs whichever period is returned, whether it is the default or the parsed
                // value.
                Logging.Debug(string.Format("ログ保存期間は「{0}」", expirationPeriod));
            }

            return expirationPeriod;
        }

        /// <summary>運用ログエントリを出力する。</summary>
        /// <param name="logId">ログＩＤ</param>
        /// <param name="messages">運用ログメッセージ</param>
        protected void PutOperationFatal(string logId, params string[] messages)
        {
            // With the parameterless constructor, Logging stays null and errors are not recorded.
            if (this.Logging == null)
            {
                return;
            }
            // Time, ID and failure status are set before appending so that the appended entry
            // carries them.
            this.Logging.OperationDatetime = DateTime.Now;
            this.Logging.OperationID = logId;
            this.Logging.OperationStatus = Logging.OperationStatusType.失敗;
            this.Logging.OperationAppend(messages);
            return;
        }

        #endregion
    }
}
