/*
 * Tracks one user's send and receive records in a DataSet that is saved as an XML file under a
 * protocol folder, and moves each record through states as files are received, decompressed,
 * converted, merged, processed, suspended or queued for sending. Read and Reread load the user's
 * file, and Reread empties the DataSet first and falls back to Create when the file is missing.
 * Write saves the data with its schema and keeps a .tmp copy so the old file can be restored. The
 * separate FileInformation table is kept out of the saved XML. Between Read and Write, callers
 * query through the Count and Get methods and change rows in memory through the Set methods, which
 * build RowFilter strings from small condition builders and apply them through DataViews sorted by
 * received time.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Privano.Neo.Base.DataAccesses;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// 送受信情報を取り扱うアクセスクラスです。
    /// </summary>
    public class ReceiveInformationDa : Base.DataAccesses.DataAccess
    {
        #region テーブル列挙型
        /// <summary>
        /// テーブルの列を表現する列挙型です。
        /// </summary>
        public enum Columns
        {
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            User, // ユーザー名
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            File, // ファイル名
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            SendOrReceive, // 送受信
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            DocumentFormat, // 業務ドキュメントフォーマット
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            DocumentType, // 業務ドキュメントタイプ
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            CompressType, // 圧縮タイプ
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            ReceiveDataFileName, // 受信データ名
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            DecompressedDataFileName, // 解凍後データ名
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            TransferredDataFileName, // 変換後データ名
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            MergedDataFileName, // 結合後データ名
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            State, // 状態
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            ReceivedDateTime, // 受信日時
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            DecompressedDateTime, // 解凍日時
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            TransferredDateTime, // 変換日時
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            MergedDateTime, // 結合日時
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            ProcessedDateTime, // 処理日時
            // 呼び出し側（084 / 086）が読む列
            Id, // 番号
            /// <summary>
            /// Every column is addressed by its ToString name, so each member's spelling must equal
            /// a column name in the table schema. The declared order also matters to
            /// ClearItemsAfterReceiving, which writes by position.
            /// </summary>
            DateTime, // 登録日時
            MessageId, // メッセージID
            CycleNo, // サイクル番号
            EndDate, // 終了日
        }
        #endregion

        #region 状態列挙型
        /// <summary>
        /// 状態を表す列挙型でです。
        /// </summary>
        public enum States
        {
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            Ready, // 未送信
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            Received, // 未処理
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            Sent, // 送信済(未送信)
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            Decompressed, // 未結合
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            Transferred, // 未結合
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            Merged, // 未処理
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            Suspended, // 処理停止
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            Cancelled, // 処理中止
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            Processed,  // 処理完了
            /// <summary>
            /// 列挙型要素です。
            /// </summary>
            Untreated,  // 未処理(未送信)
            /// <summary>
            /// States are stored in the State column as their member names through ToString, so
            /// renaming a member stops the filters from matching rows already saved in the XML
            /// files.
            /// </summary>
            Cancelling  // 取消中（086 の取消で、まだ通信に渡していないもの）
        }
        #endregion

        /// <summary>
        /// Folder that holds one XML file per user, named {user}.xml. It is set once by the
        /// constructor, and Read, Write and Reread all build their paths from it.
        /// </summary>
        private string _dir;

        #region 明示的コンストラクタ
        /// <summary>
        /// <see cref="ReceiveInformationDa"/>クラスの明示的コンストラクタです。
        /// </summary>
        public ReceiveInformationDa() : this(string.Empty) {}
        /// <summary>
        /// <see cref="ReceiveInformationDa"/>クラスの明示的コンストラクタです。
        /// </summary>
        /// <param name="protocol">プロトコル</param>
        public ReceiveInformationDa(string protocol) : base(XsdAccess.GetSchema("ReceiveInformation.xsd"))
        {
            // The protocol picks the subfolder. Only the exact names of Common.Protocol.JX and
            // Common.Protocol.ZGN give "JX" or "ZGN". Any other text, including the empty string
            // from the parameterless constructor, leaves the path ending at Data with no protocol
            // subfolder. A null protocol throws here because Equals is called on it.
            var protocolString = string.Empty;
            if (protocol.Equals(Common.Protocol.JX.ToString())) protocolString = "JX";
            else if (protocol.Equals(Common.Protocol.ZGN.ToString())) protocolString = "ZGN";
            _dir = $@"{Common.GetNeoRoot()}\Data\{protocolString}";
            var errorMessage = string.Empty;
            // The folder is passed to CheckFolder at construction, so this happens before Read or
            // Write builds a path inside it.
            Common.GetInstance().CheckFolder(_dir, string.Empty, ref errorMessage);
        }
        #endregion　コンストラクタ

        /// <summary>
        /// 送受信情報XMLファイルを現時点の情報に更新します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="user">ユーザー名</param>
        public void Reread(DataSet ds, string user)
        {
            Logging.DebugBegan();
            // The tables are copied into an array first, because removing from ds.Tables while
            // enumerating it would invalidate the enumerator. Each removed table is disposed,
            // which leaves ds empty so the following Read fills it fresh instead of adding rows to
            // the old data.
            var tableArray = new DataTable[ds.Tables.Count];
            for (var ii = 0; ii < ds.Tables.Count; ii++) tableArray[ii] = ds.Tables[ii];
            foreach (var dt in tableArray)
            {
                ds.Tables.Remove(dt);
                dt.Dispose();
            }

            // If reading fails because the file does not exist, the DataSet is built fresh by
            // Create instead. Any other read error is passed on to the caller.
            try { Read(ds, user); } 
            catch (Exception) when (!File.Exists($@"{_dir}\{user}.xml")) { Create(ds); }
        }
        
        /// <summary>
        /// 送受信情報XMLファイルを読み込みます。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="user">ユーザー名</param>
        public override void Read(DataSet ds, string user)
        {
            Logging.DebugBegan();

            try
            {
                // This must be the same path that Write uses so that a saved file is read back.
                // FileShare.ReadWrite lets the open succeed while another handle still has the
                // file open for reading or writing.
                var path = $@"{_dir}\{user}.xml";
                using (var fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                {
                    // ReadXml loads the schema and rows saved in the file into ds. Reread clears
                    // ds beforehand so these rows are not appended to earlier ones.
                    ds.ReadXml(fs);
                }

                // 制約設定
                if (ds.Tables.Contains(ParameterClass.TableNameReceiveInformation))
                {
                    // The loop finds the constraint whose name ends in Constraint1 and makes it a
                    // unique key over File plus ReceiveDataFileName. If it already spans two
                    // columns it is left alone. Otherwise it is replaced, and false means the new
                    // key is not the primary key. Example: rows (A, m1) and (A, m2) may coexist,
                    // but adding a second (A, m1) throws a ConstraintException.
                    var dt = ds.Tables[ParameterClass.TableNameReceiveInformation];
                    foreach (Constraint cons in dt.Constraints)
                    {
                        if (!cons.ConstraintName.EndsWith("Constraint1")) continue;
                        if (((UniqueConstraint) cons).Columns.Count() == 2) break;
                        dt.Constraints.Remove(cons);
                        var pConstraint = new UniqueConstraint(
                            "Constraint1",
                            new[] {dt.Columns[Columns.File.ToString()], dt.Columns[Columns.ReceiveDataFileName.ToString()]}, false);
                        dt.Constraints.Add(pConstraint);
                        // The constraint collection was just changed inside the foreach, so
                        // leaving the loop here is required; moving on would make the enumerator
                        // throw.
                        break;
                    }
                }

                // FileInformation is not part of the saved XML because Write takes it out before
                // saving. It is therefore created here whenever it is missing, then handed with
                // the file path to setFileInformation.
                if (!ds.Tables.Contains(ParameterClass.TableNameFileInformation))
                    ds.Tables.Add(createFileInformation());

                setFileInformation(ds.Tables[ParameterClass.TableNameFileInformation], path);
            }
            catch (Exception e) 
            { throw e; }
        }

        /// <summary>
        /// 送受信情報XMLファイルを書き込みます。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="user">ユーザー名</param>
        public override void Write(DataSet ds, string user)
        {
            Logging.DebugBegan();

            var path = $@"{_dir}\{user}.xml";
            // The backup sits beside the target as {user}.xml.tmp. The finally block deletes it
            // whether the write succeeded or failed, so it does not carry over to the next call.
            var backup = $@"{path}.tmp";

            try
            {
                DataTable dt = null;
                // FileInformation is taken out of ds so that WriteXml saves only the send and
                // receive data. After a successful write it is refreshed for the new file and put
                // back, so callers see the same set of tables as before.
                if (ds.Tables.Contains(ParameterClass.TableNameFileInformation))
                {
                    dt = ds.Tables[ParameterClass.TableNameFileInformation];
                    ds.Tables.Remove(dt);
                }

                if (File.Exists(path)) File.Copy(path, backup, true);
                // WriteSchema embeds the schema in the file, so a later ReadXml can rebuild the
                // tables and column types from the file alone.
                ds.WriteXml(path, XmlWriteMode.WriteSchema);

                if (dt != null)
                {
                    setFileInformation(dt, path);
                    ds.Tables.Add(dt);
                }                
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
                // Restore the previous contents from the .tmp copy. There is a copy only when the
                // file existed before the write.
                if (File.Exists(backup)) File.Copy(backup, path, true);
                throw e;
            }
            finally
            { if (File.Exists(backup)) File.Delete(backup); }
        }

        #region 抽出条件作成メソッド
        /// <summary>
        /// ファイルをフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="files">送受信データファイル名ファイル名(未指定ですべてのファイル)</param>
        /// <returns>フィルター抽出Condition文</returns>
        protected string createFilesCondition(params string[] files)
        {
            Logging.DebugBegan();
            // With no file names there is no file restriction at all. The caller gets an empty
            // condition, and the other parts of the filter alone decide the match.
            if (files.Length == 0) return string.Empty;

            return Utility.CreateInCondition(Columns.File.ToString(), files);
        }
        /// <summary>
        /// 送受信をフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="sor">送受信</param>
        /// <returns>フィルター抽出Condition文</returns>
        protected string createSendOrReceiveCondition(SendOrReceive sor)
        {
            Logging.DebugBegan();
            
            // Send gives a condition of the form SendOrReceive = 'Send', using the enum member's
            // name. Receive is written as the negation, so every row not marked Send counts as
            // received, whatever else the column holds. Any other value returns an empty string.
            if (sor == SendOrReceive.Send) return $"{Columns.SendOrReceive} = '{SendOrReceive.Send}'";
            if (sor == SendOrReceive.Receive) return $"{Columns.SendOrReceive} NOT = '{SendOrReceive.Send}'";
            return string.Empty;
        }
        /// <summary>
        /// 受信ファイルをフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="files">送受信データファイル名ファイル名(未指定ですべてのファイル)</param>
        /// <returns>フィルター抽出Condition文</returns>
        protected string createReceiveFilesCondition(params string[] files)
        {
            Logging.DebugBegan();

            // Selects receive rows, optionally narrowed to the given files. With no files, the
            // file condition is not joined, so every receive row qualifies.
            var cnd = createSendOrReceiveCondition(SendOrReceive.Receive);
            if (files.Length != 0) cnd = Utility.ConnectConditions(cnd, createFilesCondition(files));

            return cnd;
        }
        /// <summary>
        /// 送信ファイルをフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="file">送受信データファイル名ファイル名(必須)</param>
        /// <returns>フィルター抽出Condition文</returns>
        protected string createSendFileCondition(string file)
        {
            Logging.DebugBegan();

            // Only one name is passed, so the params array always has one element and the file
            // condition is always joined.
            var cnd = createSendOrReceiveCondition(SendOrReceive.Send);
            cnd = Utility.ConnectConditions(cnd, createFilesCondition(file));

            return cnd;
        }
        protected string createSendFileCondition(string file, string messageId)
        {
            Logging.DebugBegan();

            var cnd = createSendOrReceiveCondition(SendOrReceive.Send);
            cnd = Utility.ConnectConditions(cnd, createFilesCondition(file));
            // For send rows, ReceiveDataFileName holds the message ID: SetReady and addUntreated
            // store messageId there and put the send data name in DecompressedDataFileName. This
            // clause therefore picks one message of the file.
            cnd = Utility.ConnectConditions(cnd, $"{Columns.ReceiveDataFileName} IN ('{messageId}')");

            return cnd;
        }
        /// <summary>
        /// 状態をフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="not">true:NOT条件</param>
        /// <param name="states">状態</param>
        /// <returns>フィルター抽出Condition文</returns>
        protected string createStateCondition(bool not, params string[] states)
        {
            Logging.DebugBegan();

            // With not set to true, the listed states are excluded and every other state matches.
            // For example, (true, Processed, Cancelled) keeps Ready, Sent, Received, Suspended and
            // the rest.
            if (not) return Utility.CreateNotInCondition(Columns.State.ToString(), states);
            return Utility.CreateInCondition(Columns.State.ToString(), states);
        }
        /// <summary>
        /// 業務受信データファイル未送信をフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="file">送信データファイル名(必須)</param>
        /// <returns>フィルター抽出条件文</returns>
        protected string createReadyCondition(string file)
        {
            Logging.DebugBegan();
 
            // Selects send rows of the file that are in state Ready. The overload below narrows
            // this further to one message ID.
            var cnd = createSendFileCondition(file);
            cnd = Utility.ConnectConditions(cnd, createStateCondition(false, States.Ready.ToString()));
            Logging.Debug(cnd);
            return cnd;
       }
        /// <summary>
        /// Same as the form above plus the message clause. GetReady, CountReady and SetSent use
        /// this form to reach the Ready row of a single message.
        /// </summary>
        protected string createReadyCondition(string file, string messageId)
        {
            Logging.DebugBegan();

            var cnd = createSendFileCondition(file);
            cnd = Utility.ConnectConditions(cnd, createStateCondition(false, States.Ready.ToString()));
            cnd = Utility.ConnectConditions(cnd, $"{Columns.ReceiveDataFileName} IN ('{messageId}')");
            Logging.Debug(cnd);
            return cnd;
        }
        /// <summary>
        /// ステータス未処理をフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="file">送信データファイル名(必須)</param>
        /// <param name="messageId">メッセージID(必須)</param>
        /// <returns>フィルター抽出Condition文</returns>
        protected string createUntreatedCondition(string file, string messageId)
        {
            Logging.DebugBegan();

            // Untreated rows are the ones that addUntreated creates. CountUntreated uses this
            // condition to find them by file and message ID.
            var cnd = createSendFileCondition(file);
            cnd = Utility.ConnectConditions(cnd, createStateCondition(false, States.Untreated.ToString()));
            cnd = Utility.ConnectConditions(cnd, $"{Columns.ReceiveDataFileName} IN ('{messageId}')");
            Logging.Debug(cnd);
            return cnd;
        }
        /// <summary>
        /// 業務送信データファイル送信済をフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="file">送信データファイル名(必須)</param>
        /// <returns>フィルター抽出条件文</returns>
        protected string createSentCondition(string file)
        {
            Logging.DebugBegan();

            // Selects send rows of the file in state Sent. RemoveProcessed uses this form and
            // deletes the earliest match.
            var cnd = createSendFileCondition(file);
            cnd = Utility.ConnectConditions(cnd, createStateCondition(false, States.Sent.ToString()));
            Logging.Debug(cnd);
            return cnd;
       }
        protected string createSentCondition(string file, string messageId)
        {
            Logging.DebugBegan();

            var cnd = createSendFileCondition(file);
            // This message-narrowed form is the one CountSent uses.
            cnd = Utility.ConnectConditions(cnd, createStateCondition(false, States.Sent.ToString()));
            cnd = Utility.ConnectConditions(cnd, $"{Columns.ReceiveDataFileName} IN ('{messageId}')");
            Logging.Debug(cnd);
            return cnd;
        }
        /// <summary>
        /// 業務送信データファイル処理完了をフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="file">送信データファイル名(必須)</param>
        /// <returns>フィルター抽出条件文</returns>
        protected string createSendProcessingCondition(string file)
        {
            Logging.DebugBegan();

            // Selects send rows of the file that are not finished. Any state other than Processed
            // or Cancelled counts, so Ready, Sent and Untreated all match.
            var cnd = createSendFileCondition(file);
            cnd = Utility.ConnectConditions(cnd, createStateCondition(true, States.Processed.ToString(), States.Cancelled.ToString()));
            Logging.Debug(cnd);
            return cnd;
        }
        /// <summary>
        /// 業務受信データファイル受信済をフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="file">送信データファイル名(必須)</param>
        /// <returns>フィルター抽出条件文</returns>
        protected string createReceivedCondition(string file)
        {
            Logging.DebugBegan();

            // This builds on createSendFileCondition, so a row matches only if SendOrReceive is
            // Send and State is Received.
            var cnd = createSendFileCondition(file);
            cnd = Utility.ConnectConditions(cnd, createStateCondition(false, States.Received.ToString()));
            Logging.Debug(cnd);
            return cnd;
        }
        /// <summary>
        /// 処理中の条件をフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="files">送受信データファイル名ファイル名(未指定ですべてのファイル)</param>
        /// <returns>フィルター抽出条件文</returns>
        protected string createProcessingCondition(params string[] files)
        {
            Logging.DebugBegan();

            // Selects receive rows not yet Processed or Cancelled; with no files, every receive
            // file is included. A Suspended receive row still counts here.
            var cnd = createStateCondition(true, States.Processed.ToString(), States.Cancelled.ToString());
            cnd = Utility.ConnectConditions(cnd, createReceiveFilesCondition(files));
            Logging.Debug(cnd);
            return cnd;
        }
        /// <summary>
        /// 処理停止中の条件をフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="files">送受信データファイル名ファイル名(未指定ですべてのファイル)</param>
        /// <returns>フィルター抽出条件文</returns>
        protected string createSuspendingCondition(params string[] files)
        {
            Logging.DebugBegan();

            // Received is also excluded here. A receive row counts only once it has moved past
            // Received (for example Decompressed, Transferred, Merged or Suspended) and is not yet
            // finished.
            var cnd = createStateCondition(true, States.Received.ToString(), States.Processed.ToString(), States.Cancelled.ToString());
            cnd = Utility.ConnectConditions(cnd, createReceiveFilesCondition(files));
            Logging.Debug(cnd);
            return cnd;
        }
        /// <summary>
        /// 受入処理中の条件をフィルター抽出するCondition文を作成します。
        /// </summary>
        /// <param name="files">送受信データファイル名ファイル名(未指定ですべてのファイル)</param>
        /// <returns>フィルター抽出条件文</returns>
        protected string createReceptCondition(params string[] files)
        {
            Logging.DebugBegan();

            // Like the processing condition, but Suspended rows are left out as well. This counts
            // receive rows that are still moving through the pipeline.
            var cnd = createStateCondition(true, States.Processed.ToString(), States.Cancelled.ToString(), States.Suspended.ToString());
            cnd = Utility.ConnectConditions(cnd, createReceiveFilesCondition(files));
            Logging.Debug(cnd);
            return cnd;
        }
        protected string createFileNameCondition(States state, string name)
        {
            Logging.DebugBegan();

            // ReceiveDataFileName is the default, so states without a branch (Suspended,
            // Cancelled, Processed, Untreated, Cancelling) also look the name up there. Example:
            // Transferred with x.dat compares x.dat against TransferredDataFileName. Ready and
            // Sent compare against ReceiveDataFileName, which holds the message ID for send rows.
            var column = Columns.ReceiveDataFileName;

            if (state == States.Received) column = Columns.ReceiveDataFileName;
            else if (state == States.Decompressed) column = Columns.DecompressedDataFileName;
            else if (state == States.Transferred) column = Columns.TransferredDataFileName;
            else if (state == States.Merged) column = Columns.MergedDataFileName;

            // 送受信
            else if (state == States.Ready) column = Columns.ReceiveDataFileName;
            else if (state == States.Sent) column = Columns.ReceiveDataFileName;

            // Utility.QualifyWhereCondition fills the {0} = '{1}' pattern with the chosen column
            // name and the given name.
            var cnd = Utility.QualifyWhereCondition("{0} = '{1}'", column.ToString(), name);
            Logging.Debug(cnd);
            return cnd;
        }
        protected string createReceiveDataFileNameCondition(string name)
        {
            Logging.DebugBegan();
            // Exact match on ReceiveDataFileName. SetDecompressed, SetTransferred, the one-name
            // SetProcessed and the one-name SetSuspended use this as their row key and take the
            // first match.
            var cnd = Utility.QualifyWhereCondition("{0} = '{1}'", Columns.ReceiveDataFileName.ToString(), name);
            Logging.Debug(cnd);
            return cnd;
        }
        protected string createMergingCondition(string file)
        {
            Logging.DebugBegan();
            // Picks every row of the file in Received, Decompressed or Transferred, meaning all
            // parts not yet merged, processed, suspended or cancelled. There is no SendOrReceive
            // clause, so the state list alone decides.
            var cnd0 = Utility.QualifyWhereCondition("{0} = '{1}'", Columns.File.ToString(), file);
            var cnd1 = createStateCondition(false, States.Received.ToString(), States.Decompressed.ToString(), States.Transferred.ToString());
            var cnd = Utility.ConnectConditions(cnd0, cnd1);
            Logging.Debug(cnd);
            return cnd;
        }
        protected string createMergedCondition(string mergedDataFileName)
        {
            Logging.DebugBegan();
            // Matches every row that SetMerged stamped with this merged name, so the two-name
            // SetProcessed can finish all parts of one merged file together.
            var cnd = Utility.QualifyWhereCondition(
                "{0} = '{1}'",
                Columns.MergedDataFileName.ToString(), 
                mergedDataFileName);
            Logging.Debug(cnd);
            return cnd;
        }
        #endregion

        #region フィルター抽出メソッド
        /// <summary>
        /// 送受信情報データテーブルを抽出条件に従ってフィルターして、サブデータテーブルを返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="filter">抽出条件</param>
        /// <returns>サブデータテーブル</returns>
        protected DataView getByFilter(DataSet ds, string filter)
        {
            Logging.DebugBegan();

            // The sort on ReceivedDateTime makes dv[0] the earliest-received match, and that is
            // the row the single-row setters edit. The view stays live over the table, and the
            // caller owns it; every caller here disposes it with using.
            return new DataView(ds.Tables[ParameterClass.TableNameReceiveInformation])
            {
                RowFilter = filter, 
                Sort = $"{Columns.ReceivedDateTime}"
            };
        }
        /// <summary>
        /// 送受信情報データテーブルを抽出条件に従ってフィルターして、抽出行数を返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="filter">抽出条件</param>
        /// <returns>抽出行数</returns>
        protected int countByFilter(DataSet ds, string filter)
        {
            Logging.DebugBegan();

            var countPc = 0;
            // Any exception while building or counting the view, such as a filter the expression
            // parser rejects, is logged and reported as zero. Callers therefore see an error the
            // same way as no matching rows.
            try
            {
                var dv = new DataView(ds.Tables[ParameterClass.TableNameReceiveInformation])
                {
                    RowFilter = filter
                };
                countPc = dv.Count;
                dv.Dispose();
            }
            catch (Exception ex)
            { Logging.DebugException(ex); }

            return countPc;
        }
        /// <summary>
        /// 送受信情報データセットから処理中の行数を返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="files">抽出送受信対象ファイル名ファイル名(未指定ですべてのファイル)</param>
        /// <returns>処理中の行数</returns>
        public int CountProcessing(DataSet ds, params string[] files)
        {
            Logging.DebugBegan();
            // With no files, both branches build the same filter over every receive row. With
            // files, the count is narrowed to those names.
            if (files.Length == 0) return countByFilter(ds, createProcessingCondition());
            return countByFilter(ds, createProcessingCondition(files));
        }
        /// <summary>
        /// 送受信情報データセットから処理停止中の行数を返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="files">抽出送受信対象ファイル名ファイル名(未指定ですべてのファイル)</param>
        /// <returns>処理停止中の行数</returns>
        public int CountSuspending(DataSet ds, params string[] files)
        {
            Logging.DebugBegan();
            // Counts receive rows past Received that are not Processed or Cancelled; Suspended
            // rows are included.
            if (files.Length == 0) return countByFilter(ds, createSuspendingCondition());
            return countByFilter(ds, createSuspendingCondition(files));
        }
        /// <summary>
        /// 送受信情報データセットから受入処理中の行数を返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="files">抽出送受信対象ファイル名ファイル名(未指定ですべてのファイル)</param>
        /// <returns>受入処理中の行数</returns>
        public int CountRecept(DataSet ds, params string[] files)
        {
            Logging.DebugBegan();
            // Counts receive rows that are not Processed, Cancelled or Suspended.
            if (files.Length == 0) return countByFilter(ds, createReceptCondition());
            return countByFilter(ds, createReceptCondition(files));
        }
        /// <summary>
        /// 送信データファイル未送信を返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="file">送信データファイル名</param>
        /// <returns>送信データファイル未送信</returns>
        public int CountReady(DataSet ds, string file, string messageID)
        {
            Logging.DebugBegan();
            
            // Counts Ready send rows for this file and message. A result of 0 means SetSent would
            // find no row and throw.
            return countByFilter(ds, createReadyCondition(file, messageID));
        }
        /// <summary>
        /// 送信データファイル送信済を返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="file">送信データファイル名</param>
        /// <returns>送信データファイル送信済</returns>
        public int CountSent(DataSet ds, string file, string messageID)
        {
            Logging.DebugBegan();

            // Counts send rows of this file and message that are already in state Sent.
            return countByFilter(ds, createSentCondition(file, messageID));
        }
        /// <summary>
        /// ステータス未処理を返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="file">送信データファイル名</param>
        /// <param name="messageID">メッセージID</param>
        /// <returns>ステータス未処理行数</returns>
        public int CountUntreated(DataSet ds, string file, string messageID)
        {
            Logging.DebugBegan();

            // Counts rows added by addUntreated for this file and message that are still
            // Untreated.
            return countByFilter(ds, createUntreatedCondition(file, messageID));
        }
        /// <summary>
        /// 送信データファイル処理完了を返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="file">送信データファイル名</param>
        /// <returns>送信データファイル処理完了</returns>
        public int CountSendProcessing(DataSet ds, string file)
        {
            Logging.DebugBegan();

            // Counts send rows of the file in any state other than Processed or Cancelled, across
            // all message IDs.
            return countByFilter(ds, createSendProcessingCondition(file));
        }
        /// <summary>
        /// 受信データファイル受信済を返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="file">送信データファイル名</param>
        /// <returns>送信データファイル処理完了</returns>
        public int CountReceived(DataSet ds, string file)
        {
            Logging.DebugBegan();

            // Counts rows of the file marked Send whose State is Received.
            return countByFilter(ds, createReceivedCondition(file));
        }
        /// <summary>
        /// 処理中の送受信情報データビューを返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="files">抽出送受信対象ファイル名ファイル名(未指定ですべてのファイル)</param>
        /// <returns>送受信情報データビュー</returns>
        public DataView GetProcessing(DataSet ds, params string[] files)
        {
            Logging.DebugBegan();
            // Unlike the Count methods, the files array is passed straight through. An empty array
            // yields every receive row still in processing, oldest first.
            return getByFilter(ds, createProcessingCondition(files));
        }
        /// <summary>
        /// 未送信の送受信情報データビューを返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="file">送信データファイル名</param>
        /// <param name="messageId">処理結果ファイル名</param>
        /// <returns>送受信情報データビュー</returns>
        public DataView GetReady(DataSet ds, string file, string messageId)
        {
            Logging.DebugBegan();

            // Returns the Ready rows of one message, earliest first. The caller must dispose the
            // view.
            return getByFilter(ds, createReadyCondition(file, messageId));
        }
        /// <summary>
        /// 処理完了の送受信情報データビューを返却します。
        /// </summary>
        /// <param name="ds">対象の送受信情報データセット</param>
        /// <param name="file">送信データファイル名</param>
        /// <returns>送受信情報データビュー</returns>
        public DataView GetSendProcessing(DataSet ds, string file)
        {
            Logging.DebugBegan();

            // Returns the file's unfinished send rows across all messages, earliest first.
            return getByFilter(ds, createSendProcessingCondition(file));
        }
        #endregion

        #region 状態を保存するメソッド
        protected void setColumnValue(DataRow row, Columns col, object value)
        {
            Logging.DebugBegan();
            // The enum member's name must exist as a column in the table. A value the column's
            // type cannot take makes this assignment throw.
            row[col.ToString()] = value;
        } 
        /// <summary>
        /// 受信として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="user">ユーザー名</param>
        /// <param name="file">入出力ファイル名</param>
        /// <param name="sendOrReceive">送受信</param>
        /// <param name="documentFormat">業務ドキュメントフォーマット</param>
        /// <param name="documentType">業務ドキュメントタイプ</param>
        /// <param name="compressType">圧縮タイプ</param>
        /// <param name="receiveDataFileName">受信データ名</param>
        public void SetReceived(DataSet ds, string user, string file, string sendOrReceive, string documentFormat, string documentType, string compressType, string receiveDataFileName)
        {
            Logging.DebugBegan();

            // A new row is always appended, with no lookup for an existing one. State is not
            // written here, so it keeps whatever NewRow gives it from the schema. When the unique
            // key from Read is in place, a second call with the same File and ReceiveDataFileName
            // makes Rows.Add throw.
            var dr = ds.Tables[ParameterClass.TableNameReceiveInformation].NewRow();
            setColumnValue(dr, Columns.User, user);
            setColumnValue(dr, Columns.File, file);
            setColumnValue(dr, Columns.SendOrReceive, sendOrReceive);
            setColumnValue(dr, Columns.DocumentFormat, documentFormat);
            setColumnValue(dr, Columns.DocumentType, documentType);
            setColumnValue(dr, Columns.CompressType, compressType);
            setColumnValue(dr, Columns.ReceiveDataFileName, receiveDataFileName);
            setColumnValue(dr, Columns.ReceivedDateTime, DateTime.Now);
            ds.Tables[ParameterClass.TableNameReceiveInformation].Rows.Add(dr);
        }
        /// <summary>
        /// 未送信として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="user">ユーザー名</param>
        /// <param name="file">入出力ファイル名</param>
        /// <param name="documentFormat">業務ドキュメントフォーマット</param>
        /// <param name="documentType">業務ドキュメントタイプ</param>
        /// <param name="compressType">圧縮タイプ</param>
        /// <param name="sendDataFileName">送信データ名</param>
        /// <param name="messageId">処理結果データ名</param>
        public void SetReady(DataSet ds, string user, string file, string documentFormat, string documentType, string compressType, string sendDataFileName, string messageId)
        {
            Logging.DebugBegan();

            DataRow dr = null;
            // Works as an upsert keyed on file plus message ID among send rows in any state. An
            // existing row (the earliest, if there are several) is reused and reset to Ready.
            // Otherwise a new row is added to the table first and then filled.
            using (var dv = getByFilter(ds, createSendFileCondition(file, messageId)))
            {
                if (dv.Count <= 0)
                {
                    dr = ds.Tables[ParameterClass.TableNameReceiveInformation].NewRow();
                    ds.Tables[ParameterClass.TableNameReceiveInformation].Rows.Add(dr);
                }
                else
                    dr = dv[0].Row;

                // BeginEdit and EndEdit apply all the fields as one change, so views and
                // constraints see the finished row rather than each partial value.
                dr.BeginEdit();
                setColumnValue(dr, Columns.User, user);
                setColumnValue(dr, Columns.File, file);
                setColumnValue(dr, Columns.SendOrReceive, "Send");
                setColumnValue(dr, Columns.DocumentFormat, documentFormat);
                setColumnValue(dr, Columns.DocumentType, documentType);
                setColumnValue(dr, Columns.CompressType, compressType);
                // The message ID goes into ReceiveDataFileName and the send data name into
                // DecompressedDataFileName. Every send-side filter in this class depends on this
                // placement.
                setColumnValue(dr, Columns.ReceiveDataFileName, messageId);
                setColumnValue(dr, Columns.DecompressedDataFileName, sendDataFileName);
                // ReceivedDateTime is reset even when an existing row is reused, which moves that
                // row later in the time-sorted views.
                setColumnValue(dr, Columns.ReceivedDateTime, DateTime.Now);
                setColumnValue(dr, Columns.State, States.Ready.ToString());
                dr.EndEdit();

                if (dv.Count <= 0)
                    ds.Tables[ParameterClass.TableNameReceiveInformation].Rows.Add(dr);
            }
        }
        /// <summary>
        /// 送信済として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="file">入出力ファイル名</param>
        /// <param name="messageId">処理結果データ名</param>
        public void SetSent(DataSet ds, string file, string messageId)
        {
            Logging.DebugBegan();
            using (var dv = getByFilter(ds, createReadyCondition(file, messageId)))
            {
                // A Ready row for this file and message must exist; with none, dv[0] throws. The
                // DataRow is held directly because once State becomes Sent, the row no longer
                // matches the view's Ready filter.
                var dr = dv[0].Row;
                dr.BeginEdit();
                // Writes back the same message ID the filter matched, so the file and message key
                // is unchanged.
                setColumnValue(dr, Columns.ReceiveDataFileName, messageId);
                setColumnValue(dr, Columns.State, States.Sent.ToString());
                dr.EndEdit();
            }
        }
        /// <summary>
        /// 未処理として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="user">ユーザー名</param>
        /// <param name="file">入出力ファイル名</param>
        /// <param name="documentFormat">業務ドキュメントフォーマット</param>
        /// <param name="documentType">業務ドキュメントタイプ</param>
        /// <param name="compressType">圧縮タイプ</param>
        /// <param name="sendDataFileName">送信データ名</param>
        /// <param name="messageId">処理結果データ名</param>
        public void addUntreated(DataSet ds, string user, string file, string documentFormat,
            string documentType, string compressType, string sendDataFileName, string messageId)
        {
            Logging.DebugBegan();

            DataRow dr = null;
            // Unlike SetReady, there is no lookup: each call appends a new row, even for a file
            // and message already present. While the unique key from Read is in place, a repeated
            // pair fails when the edit ends.
            dr = ds.Tables[ParameterClass.TableNameReceiveInformation].NewRow();
            ds.Tables[ParameterClass.TableNameReceiveInformation].Rows.Add(dr);

            dr.BeginEdit();
            setColumnValue(dr, Columns.User, user);
            setColumnValue(dr, Columns.File, file);
            setColumnValue(dr, Columns.SendOrReceive, "Send");
            setColumnValue(dr, Columns.DocumentFormat, documentFormat);
            setColumnValue(dr, Columns.DocumentType, documentType);
            setColumnValue(dr, Columns.CompressType, compressType);
            setColumnValue(dr, Columns.ReceiveDataFileName, messageId);
            setColumnValue(dr, Columns.DecompressedDataFileName, sendDataFileName);
            setColumnValue(dr, Columns.ReceivedDateTime, DateTime.Now);
            setColumnValue(dr, Columns.State, States.Untreated.ToString());
            dr.EndEdit();
        }
        /// <summary>
        /// 解凍済として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="receiveDataFileName">受信データファイル名(一意キー)</param>
        /// <param name="decompressedDataFileName">解凍後データ名</param>
        public void SetDecompressed(DataSet ds, string receiveDataFileName, string decompressedDataFileName)
        {
            Logging.DebugBegan();

            using (var dv = getByFilter(ds, createReceiveDataFileNameCondition(receiveDataFileName)))
            {
                // The row is keyed by ReceiveDataFileName alone, and the earliest match is edited;
                // with no match, dv[0] throws. The edit does not change the filter column, so
                // dv[0] remains the same row throughout.
                dv[0].BeginEdit();
                setColumnValue(dv[0].Row, Columns.DecompressedDataFileName, decompressedDataFileName);
                setColumnValue(dv[0].Row, Columns.DecompressedDateTime, DateTime.Now);
                setColumnValue(dv[0].Row, Columns.State, States.Decompressed.ToString());
                dv[0].EndEdit();
            }
            Logging.Debug($"Decompressed {receiveDataFileName} to {decompressedDataFileName}.");
        }
        /// <summary>
        /// 変換済として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="receiveDataFileName">受信データファイル名(一意キー)</param>
        /// <param name="transferredDataFileName">変換後データ名</param>
        public void SetTransferred(DataSet ds, string receiveDataFileName, string transferredDataFileName)
        {
            Logging.DebugBegan();

            using (var dv = getByFilter(ds, createReceiveDataFileNameCondition(receiveDataFileName)))
            {
                // Same pattern as SetDecompressed: the first row with this received name moves to
                // Transferred and gets the new name and time.
                dv[0].BeginEdit();
                setColumnValue(dv[0].Row, Columns.TransferredDataFileName, transferredDataFileName);
                setColumnValue(dv[0].Row, Columns.TransferredDateTime, DateTime.Now);
                setColumnValue(dv[0].Row, Columns.State, States.Transferred.ToString());
                dv[0].EndEdit();
            }
            Logging.Debug($"Transferred {receiveDataFileName} to {transferredDataFileName}.");
        }
        /// <summary>
        /// 結合済として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="file">入力ファイル名</param>
        /// <param name="mergedDataFileName">結合後データファイル名(一意キー)</param>
        public void SetMerged(DataSet ds, string file, string mergedDataFileName)
        {
            Logging.DebugBegan();

            // Every unmerged part of the file gets the same merged name and time. A later
            // SetProcessed(ds, file, merged) can then find all of them through that name. With no
            // such rows, nothing changes.
            using (var dv = getByFilter(ds, createMergingCondition(file)))
            {
                foreach (DataRowView row in dv)
                {
                    row.BeginEdit();
                    setColumnValue(row.Row, Columns.MergedDataFileName, mergedDataFileName);
                    setColumnValue(row.Row, Columns.MergedDateTime, DateTime.Now);
                    setColumnValue(row.Row, Columns.State, States.Merged.ToString());
                    row.EndEdit();
                }
            }
            Logging.Debug($"Transferred {file} to {mergedDataFileName}.");
        }
        /// <summary>
        /// 処理済として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="receiveDataFileName">データファイル名(一意キー)</param>
        public void SetProcessed(DataSet ds, string receiveDataFileName)
        {
            Logging.DebugBegan();

            // Only the earliest row with this received name is marked Processed; the overload
            // below finishes every row of one merged file.
            using (var dv = getByFilter(ds, createReceiveDataFileNameCondition(receiveDataFileName)))
            {
                dv[0].BeginEdit();
                setColumnValue(dv[0].Row, Columns.ProcessedDateTime, DateTime.Now);
                setColumnValue(dv[0].Row, Columns.State, States.Processed.ToString());
                dv[0].EndEdit();
            }
            Logging.Debug($"Processed {receiveDataFileName}.");
        }
        /// <summary>
        /// 処理済として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="file">入力ファイル名</param>
        /// <param name="mergedDataFileName">結合後データファイル名(一意キー)</param>
        public void SetProcessed(DataSet ds, string file, string mergedDataFileName)
        {
            Logging.DebugBegan();

            // Rows are selected by merged name only, and file appears only in the log message.
            // Every row carrying this merged name becomes Processed, whatever its File value.
            using (var dv = getByFilter(ds, createMergedCondition(mergedDataFileName)))
            {
                foreach (DataRowView row in dv)
                {
                    row.BeginEdit();
                    setColumnValue(row.Row, Columns.ProcessedDateTime, DateTime.Now);
                    setColumnValue(row.Row, Columns.State, States.Processed.ToString());
                    row.EndEdit();
                }
            }
            Logging.Debug($"Processed {mergedDataFileName} to {file}.");
        }
        /// <summary>
        /// ファイルを削除します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="file">入力ファイル名</param>
        public void RemoveProcessed(DataSet ds, string file)
        {
            Logging.Debug();

            // Deletes the earliest Sent row of the file. Delete removes a row still in the Added
            // state at once; otherwise it marks the row Deleted. With no Sent row, dv[0] throws.
            using (var dv = getByFilter(ds, createSentCondition(file)))
            {
                dv[0].Delete();
            }
        }
        /// <summary>
        /// 処理停止として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="receiveDataFileName">データファイル名(一意キー)</param>
        public void SetSuspended(DataSet ds, string receiveDataFileName)
        {
            Logging.DebugBegan();

            // Only the earliest row with this received name is suspended; the overload below
            // suspends every match.
            using (var dv = getByFilter(ds, createReceiveDataFileNameCondition(receiveDataFileName)))
            {
                dv[0].BeginEdit();
                setColumnValue(dv[0].Row, Columns.State, States.Suspended.ToString());
                dv[0].EndEdit();
            }
        }
        /// <summary>
        /// 処理停止として保存します。
        /// </summary>
        /// <param name="ds">送受信情報データセット</param>
        /// <param name="state">ファイル状態</param>
        /// <param name="dataFilename">ファイル名</param>
        public void SetSuspended(DataSet ds, States state, string dataFilename)
        {
            Logging.DebugBegan();

            // The column searched depends on state through createFileNameCondition. For example,
            // Merged compares against MergedDataFileName, so all parts merged into one file are
            // suspended together.
            using (var dv = getByFilter(ds, createFileNameCondition(state, dataFilename)))
            {
                foreach (DataRowView row in dv)
                {
                    row.BeginEdit();
                    setColumnValue(row.Row, Columns.State, States.Suspended.ToString());
                    row.EndEdit();
                }
            }
        }
        #endregion

        /// <summary>
        /// 受信後のアイテムをクリアします。
        /// </summary>
        /// <param name="row">送受信情報データ</param>
        public void ClearItemsAfterReceiving(DataRowView row)
        {
            Logging.DebugBegan();

            // The row indexer uses the table's column order. Positions 7 to 9 and 12 to 14 are
            // those of DecompressedDataFileName through MergedDataFileName and
            // DecompressedDateTime through MergedDateTime in the Columns enum. They hit those
            // columns only while the schema's order matches the enum. Names are cleared to empty
            // and times to DateTime.MinValue, while the received name, State and ReceivedDateTime
            // are kept.
            row[7] = string.Empty;
            row[8] = string.Empty;
            row[9] = string.Empty;

            row[12] = DateTime.MinValue;
            row[13] = DateTime.MinValue;
            row[14] = DateTime.MinValue;
        }
    }
}
