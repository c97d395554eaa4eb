/*
 * Keeps one XML record file per user that tracks each received data file as it moves through the
 * received, decompressed, transferred, merged, processed, suspended and cancelled states. The file
 * is read into a DataSet, whose first table holds one row per received file. Read must run before
 * any state setter, count or Arrange call, because those all work on that table. Write then saves
 * the table, or deletes the file if no rows are left. State values are stored as the names of
 * States, and all filters compare against those names. Arrange drops rows older than a cutoff and
 * deletes the data files those rows point to.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Text;
using Privano.Neo;
using Privano.Neo.Base.DataAccesses;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// One instance serves one function folder, set at construction. It can read and write many
    /// users' files in turn, but it holds only the DataSet from the most recent Read.
    /// </summary>
    public class ReceiveInformation : IDisposable
    {
        #region Nested Types

        /// <summary>DataFiles が受信情報の行から読む列（受信したデータ名と、受信後の手順が書いたデータ名）。</summary>
        public enum Index
        {
            /// <summary>
            /// Equals column 6 (the received file name), so it picks the same column as
            /// Columns.ReceiveDataFileName when used as an index.
            /// </summary>
            DataFileName = Columns.ReceiveDataFileName,
            /// <summary>
            /// Equals column 7, the decompressed file name, so the output of a row is its
            /// decompressed data file.
            /// </summary>
            OutputDataFileName = Columns.DecompressedDataFileName
        }

        /// <summary>
        /// 受信情報ファイル列
        /// </summary>
        public enum Columns
        {
            /// <summary>
            /// 利用者
            /// </summary>
            User = 0,
            /// <summary>
            /// ファイル
            /// </summary>
            File = 1,
            /// <summary>
            /// 送受信区分
            /// </summary>
            SendOrReceive = 2,
            /// <summary>
            /// 文書書式
            /// </summary>
            DocumentFormat = 3,
            /// <summary>
            /// 文書種別
            /// </summary>
            DocumentType = 4,
            /// <summary>
            /// 圧縮方式
            /// </summary>
            CompressType = 5,
            /// <summary>
            /// 受信データファイル名
            /// </summary>
            ReceiveDataFileName = 6,
            /// <summary>
            /// 解凍データファイル名
            /// </summary>
            DecompressedDataFileName = 7,
            /// <summary>
            /// 転換データファイル名
            /// </summary>
            TransferredDataFileName = 8,
            /// <summary>
            /// 併合データファイル名
            /// </summary>
            MergedDataFileName = 9,
            /// <summary>
            /// 状態
            /// </summary>
            State = 10,
            /// <summary>
            /// 受信日時
            /// </summary>
            ReceivedDateTime = 11,
            /// <summary>
            /// 解凍日時
            /// </summary>
            DecompressedDateTime = 12,
            /// <summary>
            /// 転換日時
            /// </summary>
            TransferredDateTime = 13,
            /// <summary>
            /// 併合日時
            /// </summary>
            MergedDateTime = 14,
            /// <summary>
            /// 処理日時
            /// </summary>
            ProcessedDateTime = 15
        };

        /// <summary>
        /// 状態
        /// </summary>
        public enum States
        {
            /// <summary>
            /// 受信済
            /// </summary>
            Received = 0,
            /// <summary>
            /// 解凍済
            /// </summary>
            Decompressed = 1,
            /// <summary>
            /// 転換済
            /// </summary>
            Transferred = 2,
            /// <summary>
            /// 併合済
            /// </summary>
            Merged = 3,
            /// <summary>
            /// 中断
            /// </summary>
            Suspended = 4,
            /// <summary>
            /// 取消済
            /// </summary>
            Cancelled = 5,
            /// <summary>
            /// 処理済
            /// </summary>
            Processed = 6
        };

        #endregion

        #region Variables

        /// <summary>
        /// 受信情報ファイル
        /// </summary>
        protected DataSet _data;

        /// <summary>
        /// ディレクトリ
        /// </summary>
        protected string directory;

        /// <summary>
        /// パス
        /// </summary>
        protected string path;

        #endregion

        #region Properties

        /// <summary>
        /// 受信情報ファイル
        /// </summary>
        public DataSet Data
        {
            // Returns null before the first Read and after Dispose.
            get { return _data; }
            // Subclasses may swap the DataSet. Whatever they set is what Write saves and what
            // Dispose releases.
            protected set { _data = value; }
        }

        #endregion

        #region Constructors/Destructor

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="function">対象</param>
        public ReceiveInformation(string function)
        {
            // Nothing is loaded yet; Read(user) must be called before the state setters or
            // Arrange, or they throw NullReferenceException.
            _data = null;
            directory = string.Format("{0}\\{1}\\{2}",
                Common.GetInstance().ApplicationPath, "Data", function);
            // The local variable of the same name in Arrange hides this field.
            path = string.Empty;
        }

        /// <summary>
        /// デストラクタ
        /// </summary>
        ~ReceiveInformation()
        {
            // Only releases the DataSet. Nothing is written to disk at finalization.
            Dispose();
        }

        /// <summary>
        /// リソースの破棄
        /// </summary>
        public void Dispose()
        {
            // The null check lets Dispose run more than once, and Read calls it on every load.
            // After Dispose, a call to Write deletes the user's file, because it treats a null
            // DataSet as an empty record.
            if (_data != null)
            {
                _data.Dispose();
                _data = null;
            }
        }

        #endregion

        #region Methods

        #region State Control Methods

        /// <summary>
        /// 受信済の設定
        /// </summary>
        /// <param name="user">利用者</param>
        /// <param name="file">ファイル</param>
        /// <param name="sendOrReceive">送受信区分</param>
        /// <param name="documentFormat">文書書式</param>
        /// <param name="documentType">文書種別</param>
        /// <param name="compressType">圧縮方式</param>
        /// <param name="receiveDataFileName">受信データファイル名</param>
        public void SetReceived(
            string user, string file, string sendOrReceive,
            string documentFormat, string documentType, string compressType,
            string receiveDataFileName)
        {
            // Adds a new row rather than updating one. Calling this twice with the same received
            // file name leaves two rows, and the single-name setters below then reach only the
            // first of them.
            Logging.DebugBegan();

            // The row takes its defaults from the table schema, which comes from the saved file or
            // from ReceiveInformation.xsd. This method does not write State or the later file
            // names and times.
            DataRow row = _data.Tables[0].NewRow();
            row[Columns.User.ToString()] = user;
            row[Columns.File.ToString()] = file;
            row[Columns.SendOrReceive.ToString()] = sendOrReceive;
            row[Columns.DocumentFormat.ToString()] = documentFormat;
            row[Columns.DocumentType.ToString()] = documentType;
            row[Columns.CompressType.ToString()] = compressType;
            row[Columns.ReceiveDataFileName.ToString()] = receiveDataFileName;

            // Arrange compares this timestamp against its cutoff, so it decides when the row and
            // its files expire.
            row[Columns.ReceivedDateTime.ToString()] = DateTime.Now;

            // The change lives only in memory until Write(user) saves it.
            _data.Tables[0].Rows.Add(row);

            // The first two arguments are fixed labels, and the values that follow are the inputs
            // as given.
            Logging.Debug(
                "受信情報ファイル",
                "受信登録",
                user,
                file,
                sendOrReceive,
                documentFormat,
                documentType,
                compressType,
                receiveDataFileName);
        }

        /// <summary>
        /// 解凍済の設定
        /// </summary>
        /// <param name="receiveDataFileName">受信データファイル名</param>
        /// <param name="decompressedDataFileName">解凍データファイル名</param>
        public void SetDecompressed(
            string receiveDataFileName, string decompressedDataFileName)
        {
            // Finds the row by its received file name, which serves as the key for the per-file
            // setters.
            Logging.DebugBegan();

            // 以下を条件とした設定
            // Columns.ReceiveDataFileName = receiveDataFileName

            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}'", Columns.ReceiveDataFileName.ToString(),
                receiveDataFileName);
            // The DataView applies the filter to the first table. If no row matches, view[0]
            // throws IndexOutOfRangeException and nothing is changed.
            DataView view = new DataView(_data.Tables[0]) { RowFilter = filter };
            // BeginEdit/EndEdit group the three assignments so the row takes them as one edit.
            view[0].BeginEdit();
            view[0][Columns.DecompressedDataFileName.ToString()] =
                decompressedDataFileName;
            view[0][Columns.DecompressedDateTime.ToString()] = DateTime.Now;
            // Stored as the text name "Decompressed", so the NOT IN and IN filters that compare
            // names will match it.
            view[0][Columns.State.ToString()] = States.Decompressed.ToString();
            view[0].EndEdit();
            // Disposing the view does not affect the rows. The edits stay in the table.
            view.Dispose();
        }

        /// <summary>
        /// 転換済の設定
        /// </summary>
        /// <param name="receiveDataFileName">受信データファイル名</param>
        /// <param name="transferredDataFileName">転換データファイル名</param>
        public void SetTransferred(
            string receiveDataFileName, string transferredDataFileName)
        {
            // Same lookup as SetDecompressed: the first row whose received file name matches is
            // updated, and no match throws.
            Logging.DebugBegan();

            // 以下を条件とした設定
            // Columns.ReceiveDataFileName = receiveDataFileName

            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}'", Columns.ReceiveDataFileName.ToString(),
                receiveDataFileName);
            // The filter finds the row by received data file name. Only view[0] is changed, so
            // duplicate names update only the first row in view order.
            DataView view = new DataView(_data.Tables[0]) { RowFilter = filter };
            view[0].BeginEdit();
            view[0][Columns.TransferredDataFileName.ToString()] =
                transferredDataFileName;
            view[0][Columns.TransferredDateTime.ToString()] = DateTime.Now;
            // Stores the state as its name, "Transferred", matching how the filters compare it.
            view[0][Columns.State.ToString()] = States.Transferred.ToString();
            view[0].EndEdit();
            view.Dispose();
        }

        /// <summary>
        /// 併合済の設定
        /// </summary>
        /// <param name="file">ファイル</param>
        /// <param name="mergedDataFileName">併合データファイル名</param>
        public void SetMerged(string file, string mergedDataFileName)
        {
            // Unlike the other setters, this one may update many rows: every row of the file that
            // is not yet Processed or Cancelled.
            Logging.DebugBegan();

            // 以下を条件とした設定
            // Columns.File = file AND
            // Columns.State != States.Processed AND
            // Columns.State != States.Cancelled

            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}' AND {2} NOT IN ('{3}', '{4}')",
                Columns.File.ToString(), file,
                Columns.State.ToString(),
                States.Processed.ToString(),
                States.Cancelled.ToString());
            DataView data = new DataView(_data.Tables[0]);
            data.RowFilter = filter;
            // The loop edits State, which is not the filtered column that would drop a row here,
            // so the view keeps its members while it runs.
            foreach (DataRowView row in data)
            {
                row.BeginEdit();
                // All the file's open rows get the same merged file name. SetProcessed and
                // SetSuspended later use this name to find the group.
                row[Columns.MergedDataFileName.ToString()] = mergedDataFileName;
                row[Columns.MergedDateTime.ToString()] = DateTime.Now;
                // Unlike the other setters, this line assigns the enum value itself rather than
                // its name.
                row[Columns.State.ToString()] = States.Merged;
                row.EndEdit();
            }
            data.Dispose();
        }

        /// <summary>
        /// 処理済の設定
        /// </summary>
        /// <param name="receiveDataFileName">受信データファイル名</param>
        public void SetProcessed(string receiveDataFileName)
        {
            // Closes one row by its received file name, and throws if there is none.
            Logging.DebugBegan();

            // 以下を条件とした設定
            // Columns.ReceiveDataFileName = receiveDataFileName

            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}'", Columns.ReceiveDataFileName.ToString(),
                receiveDataFileName);
            DataView view = new DataView(_data.Tables[0]) { RowFilter = filter };
            view[0].BeginEdit();
            // After this the row drops out of GetWhereProcessing, so the GetCountProcessing counts
            // no longer include it.
            view[0][Columns.State.ToString()] = States.Processed.ToString();
            view[0][Columns.ProcessedDateTime.ToString()] = DateTime.Now;
            view[0].EndEdit();
            view.Dispose();
        }

        /// <summary>
        /// 処理済の設定
        /// </summary>
        /// <param name="file">ファイル</param>
        /// <param name="mergedDataFileName">併合データファイル名</param>
        public void SetProcessed(string file, string mergedDataFileName)
        {
            // Closes a whole merged group: the rows of this file that carry this merged file name
            // and are still in the Merged state.
            Logging.DebugBegan();

            // 以下を条件とした設定
            // Columns.File = file AND
            // Columns.MergedDataFileName = mergedDataFileName AND
            // Columns.State = States.Merged

            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}' AND {2} = '{3}' AND {4} IN ('{5}')",
                Columns.File.ToString(), file,
                Columns.MergedDataFileName.ToString(), mergedDataFileName,
                Columns.State.ToString(), States.Merged.ToString());
            DataView data = new DataView(_data.Tables[0]);
            data.RowFilter = filter;
            // Setting State to Processed drops each row out of the filter, and a DataView's
            // contents follow such edits. Edits made while iterating can therefore change which
            // rows the loop still reaches, so this depends on how the view updates.
            foreach (DataRowView row in data)
            {
                row.BeginEdit();
                row[Columns.State.ToString()] = States.Processed.ToString();
                row[Columns.ProcessedDateTime.ToString()] = DateTime.Now;
                row.EndEdit();
            }
            data.Dispose();
        }

        /// <summary>
        /// 取消済の設定
        /// </summary>
        /// <param name="receiveDataFileName">受信データファイル名</param>
        public void SetCancelled(string receiveDataFileName)
        {
            // Cancelling one row by its received file name. Like the others, it throws if no row
            // matches.
            Logging.DebugBegan();

            // 以下を条件とした設定
            // Columns.ReceiveDataFileName = receiveDataFileName

            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}'", Columns.ReceiveDataFileName.ToString(),
                receiveDataFileName);
            DataView view = new DataView(_data.Tables[0]) { RowFilter = filter };
            view[0].BeginEdit();
            view[0][Columns.State.ToString()] = States.Cancelled.ToString();
            // A cancelled row gets its ProcessedDateTime set too, so that column holds the time
            // the row was closed either way.
            view[0][Columns.ProcessedDateTime.ToString()] = DateTime.Now;
            view[0].EndEdit();
            view.Dispose();
        }

        /// <summary>
        /// 中断の設定
        /// </summary>
        /// <param name="receiveDataFileName">受信データファイル名</param>
        public void SetSuspended(string receiveDataFileName)
        {
            // Marks one row Suspended without a timestamp. A later SetMerged for the same file
            // still picks the row up, because its filter only excludes Processed and Cancelled.
            Logging.DebugBegan();

            // 以下を条件とした設定
            // Columns.ReceiveDataFileName = receiveDataFileName

            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}'", Columns.ReceiveDataFileName.ToString(),
                receiveDataFileName);
            DataView view = new DataView(_data.Tables[0]) { RowFilter = filter };
            view[0].BeginEdit();
            view[0][Columns.State.ToString()] = States.Suspended.ToString();
            view[0].EndEdit();
            view.Dispose();
        }

        /// <summary>
        /// 中断の設定
        /// </summary>
        /// <param name="file">ファイル</param>
        /// <param name="mergedDataFileName">併合データファイル名</param>
        public void SetSuspended(string file, string mergedDataFileName)
        {
            // Suspends a merged group, using the same selection as SetProcessed(file,
            // mergedDataFileName).
            Logging.DebugBegan();

            // 以下を条件とした設定
            // Columns.File = file AND
            // Columns.MergedDataFileName = mergedDataFileName AND
            // Columns.State = States.Merged

            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}' AND {2} = '{3}' AND {4} IN ('{5}')",
                Columns.File.ToString(), file,
                Columns.MergedDataFileName.ToString(), mergedDataFileName,
                Columns.State.ToString(), States.Merged.ToString());
            DataView data = new DataView(_data.Tables[0]);
            data.RowFilter = filter;
            // As in the two-argument SetProcessed, each edit removes the row from the filter while
            // the loop runs over the view.
            foreach (DataRowView row in data)
            {
                row.BeginEdit();
                row[Columns.State.ToString()] = States.Suspended.ToString();
                row.EndEdit();
            }
            data.Dispose();
        }
        #endregion

        #region Data-Related Methods

        /// <summary>
        /// 受信情報ファイルの読込み
        /// </summary>
        /// <param name="user">利用者</param>
        public void Read(string user)
        {
            // Loads user.xml from the function folder, or starts an empty table when the file is
            // missing or empty.
            Logging.DebugBegan();

            // Releases any DataSet from an earlier Read before loading the next one, so only one
            // user's data is held at a time.
            Dispose();

            FileInfo file = new FileInfo(string.Format("{0}\\{1}.xml",
                directory, user));
            // A zero-length file is treated like a missing one, so the code never calls ReadXml on
            // empty content.
            if (file.Exists == true && 0 < file.Length)
            {
                try
                {
                    using (FileStream stream = file.OpenRead())
                    {
                        // The DataSet is named after the user and assigned before ReadXml. If
                        // reading fails, _data keeps a partly loaded set and the exception reaches
                        // the caller.
                        _data = new DataSet(user);
                        // Write saves with XmlWriteMode.WriteSchema, so the file carries its own
                        // schema. Reading it back restores column types and order without the XSD.
                        _data.ReadXml(stream);
                    }
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
            else
            {
                // The schema gives a new user the same table and columns a saved file would have.
                // This keeps the column positions used by Arrange and ClearItemsAfterReceiving
                // valid.
                string schema = XsdAccess.GetSchema("ReceiveInformation.xsd");
                using (MemoryStream stream =
                    new MemoryStream(Encoding.UTF8.GetBytes(schema)))
                {
                    // The result has the schema but no rows, so Write deletes or skips the file
                    // until a row is added.
                    _data = new DataSet();
                    _data.ReadXmlSchema(stream);
                }
            }
        }

        /// <summary>
        /// 受信情報ファイルの書込み
        /// </summary>
        /// <param name="user">利用者</param>
        public void Write(string user)
        {
            // Write should be given the same user as the last Read, because the path comes only
            // from the argument and not from what was loaded.
            Logging.DebugBegan();

            FileInfo file = new FileInfo(string.Format("{0}\\{1}.xml",
                directory, user));
            // The next three checks all mean "nothing to keep". Each deletes any existing file and
            // returns, so an empty record leaves no file at all, which Read then treats as a new
            // user.
            if (_data == null)
            {
                if (file.Exists == true)
                {
                    file.Delete();
                }
                return;
            }

            if (_data.Tables.Count == 0)
            {
                if (file.Exists == true)
                {
                    file.Delete();
                }
                return;
            }

            if (_data.Tables[0].Rows.Count == 0)
            {
                if (file.Exists == true)
                {
                    file.Delete();
                }
                return;
            }

            // Creates the function folder on first save, for example ...\Data\Recv for a new
            // function.
            if (file.Directory.Exists == false)
            {
                file.Directory.Create();
            }
            // Before overwriting, the existing file is copied to user.xml.tmp, replacing any old
            // .tmp.
            string backup = string.Format("{0}.tmp", file.FullName);
            if (file.Exists == true)
            {
                file.CopyTo(backup, true);
            }
            try
            {
                // WriteSchema embeds the table schema, which Read depends on to rebuild the
                // columns.
                _data.WriteXml(file.FullName, XmlWriteMode.WriteSchema);
            }
            catch (Exception ex)
            {
                // On failure the backup is copied back, so the previous contents survive. With no
                // backup, which means this was the first save, the partial file is removed.
                if (File.Exists(backup) == true)
                {
                    File.Copy(backup, file.FullName, true);
                }
                else if (File.Exists(file.FullName) == true)
                {
                    File.Delete(file.FullName);
                }
                throw ex;
            }
            finally
            {
                // The backup is removed whether or not the write succeeded, so no .tmp file is
                // left behind.
                if (File.Exists(backup) == true)
                {
                    File.Delete(backup);
                }
            }
        }

        /// <summary>
        /// 受信情報ファイルの整理
        /// </summary>
        /// <param name="expiration">期限</param>
        public void Arrange(DateTime expiration)
        {
            // Removes every row received before the cutoff and deletes the files it recorded, from
            // the merged file back to the received one.
            Logging.DebugBegan();

            // 以下を条件とした抽出
            // Columns.ReceivedDateTime < expiration

            string condition = string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0} < #{1}#",
                Columns.ReceivedDateTime.ToString(),
                expiration);
            // Select returns an array, separate from the table's row collection, so rows can be
            // removed from the table inside the loop below.
            DataRow[] rows = _data.Tables[0].Select(condition);
            string path = string.Empty;
            FileInfo file = null;
            foreach (DataRow row in rows)
            {
                try
                {
                    // The enum's hash code is its underlying number, so this reads column 9 by
                    // position. The table's column order must match Columns. A DBNull value makes
                    // the cast throw, and that is logged and skipped like any other failure.
                    path = (string)row[Columns.MergedDataFileName.GetHashCode()];
                    if (path != null && path.Equals(string.Empty) == false)
                    {
                        // Each file is handled in its own try block. A failed delete or missing
                        // value is only logged and never stops the remaining files or the row
                        // removal.
                        file = new FileInfo(path);
                        if (file.Exists == true)
                        {
                            file.Delete();
                            Logging.Debug(
                                string.Format("'{0}' removed.", file.FullName));
                        }
                    }
                }
                catch (Exception ex)
                {
                    Logging.DebugException(ex);
                }
                try
                {
                    // Column 8, the transferred file. Same handling as the merged file above.
                    path = (string)row[Columns.TransferredDataFileName.GetHashCode()];
                    if (path != null && path.Equals(string.Empty) == false)
                    {
                        file = new FileInfo(path);
                        if (file.Exists == true)
                        {
                            file.Delete();
                            Logging.Debug(
                                string.Format("'{0}' removed.", file.FullName));
                        }
                    }
                }
                catch (Exception ex)
                {
                    Logging.DebugException(ex);
                }
                try
                {
                    // Column 7, the decompressed file. Same handling again.
                    path = (string)row[Columns.DecompressedDataFileName.GetHashCode()];
                    if (path != null && path.Equals(string.Empty) == false)
                    {
                        file = new FileInfo(path);
                        if (file.Exists == true)
                        {
                            file.Delete();
                            Logging.Debug(
                                string.Format("'{0}' removed.", file.FullName));
                        }
                    }
                }
                catch (Exception ex)
                {
                    Logging.DebugException(ex);
                }
                try
                {
                    // Column 6, the received file itself, is deleted last.
                    path = (string)row[Columns.ReceiveDataFileName.GetHashCode()];
                    if (path != null && path.Equals(string.Empty) == false)
                    {
                        file = new FileInfo(path);
                        if (file.Exists == true)
                        {
                            file.Delete();
                            Logging.Debug(
                                string.Format("'{0}' removed.", file.FullName));
                        }
                    }
                }
                catch (Exception ex)
                {
                    Logging.DebugException(ex);
                }

                try
                {
                    // The row is removed even if some of its files could not be deleted. Those
                    // files are then no longer tracked in this record.
                    row.BeginEdit();
                    // Removal changes only memory. Write(user) must follow to save it, and if the
                    // table ends up empty, Write deletes the file.
                    _data.Tables[0].Rows.Remove(row);
                    row.EndEdit();
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
        }
        #endregion

        #region Get Counts

        /// <summary>
        /// 処理中の単票数を取得
        /// </summary>
        /// <returns>単票数</returns>
        public int GetCountProcessing()
        {
            // Counts rows that are neither Processed nor Cancelled, which covers Received,
            // Decompressed, Transferred, Merged and Suspended.
            int countDirs = 0;
            try
            {
                DataView dataDirs =
                    new DataView(_data.Tables[0]) { RowFilter = GetWhereProcessing() };
                countDirs = dataDirs.Count;
                dataDirs.Dispose();
            }
            catch (Exception ex)
            {
                // Any error, including a null _data before Read, is logged and gives 0. A result
                // of 0 can therefore also mean the count failed.
                Logging.DebugException(ex);
            }
            return countDirs;
        }

        /// <summary>
        /// 処理中の単票数を取得
        /// </summary>
        /// <param name="file">取得対象とするファイル</param>
        /// <returns>単票数</returns>
        public int GetCountProcessing(string file)
        {
            // Same count, limited to rows whose File column equals the argument.
            int countDirs = 0;
            try
            {
                DataView dataDirs =
                    new DataView(_data.Tables[0])
                    {
                        RowFilter = GetWhereProcessing(file)
                    };
                countDirs = dataDirs.Count;
                dataDirs.Dispose();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            return countDirs;
        }

        /// <summary>
        /// 処理中の単票数を取得
        /// </summary>
        /// <param name="files">取得対象とするファイル群</param>
        /// <returns>単票数</returns>
        public int GetCountProcessing(string[] files)
        {
            // Same count, limited to rows whose File is one of the given files. The filter itself
            // comes from Utility.CreateInCondition.
            int countDirs = 0;
            try
            {
                DataView dataDirs =
                    new DataView(_data.Tables[0])
                    {
                        RowFilter = GetWhereProcessing(files)
                    };
                countDirs = dataDirs.Count;
                dataDirs.Dispose();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            return countDirs;
        }

        #endregion

        #region Static Methods

        /// <summary>
        /// データの受信後に削除する項目を空にする
        /// </summary>
        /// <param name="row">行</param>
        public static void ClearItemsAfterReceiving(DataRowView row)
        {
            // Works on a row view and sets columns by position, so the schema's column order must
            // match Columns, as in Arrange.
            Logging.DebugBegan();

            // Clears the file names of columns 7, 8 and 9 and leaves the received file name in
            // column 6.
            row[Columns.DecompressedDataFileName.GetHashCode()] = string.Empty;
            row[Columns.TransferredDataFileName.GetHashCode()] = string.Empty;
            row[Columns.MergedDataFileName.GetHashCode()] = string.Empty;

            // DateTime.MinValue, not DBNull, stands for "not done" in the three step timestamps.
            row[Columns.DecompressedDateTime.GetHashCode()] = DateTime.MinValue;
            row[Columns.TransferredDateTime.GetHashCode()] = DateTime.MinValue;
            row[Columns.MergedDateTime.GetHashCode()] = DateTime.MinValue;
        }

        /// <summary>
        /// 以下を条件とした絞り込み式を作成
        /// "State NOT IN ('Processed', 'Cancelled')"
        /// </summary>
        /// <returns>絞り込み式</returns>
        public static string GetWhereProcessing()
        {
            // Builds the open-rows filter from the text names of Processed and Cancelled, which
            // match how the setters store State.
            return Utility.CreateNotInCondition(Columns.State.ToString(),
                new string[] { States.Processed.ToString(), States.Cancelled.ToString() });
        }

        /// <summary>
        /// 以下を条件とした絞り込み式を作成
        /// "State NOT IN ('Processed', 'Cancelled')" AND
        /// "File = '{0}'"
        /// </summary>
        /// <param name="file">取得対象とするファイル</param>
        /// <returns>絞り込み式</returns>
        public static string GetWhereProcessing(string file)
        {
            // The literal "File" is the same text as Columns.File.ToString(), so this names the
            // same column as the array overload.
            string conditionFile = Utility.QualifyWhereCondition(
                "File = '{0}'", file);
            // Joins the open-rows filter with the file filter through Utility.ConnectConditions,
            // which the XML doc above describes as an AND.
            return Utility.ConnectConditions(new string[] {
                GetWhereProcessing(), conditionFile});
        }

        /// <summary>
        /// 以下を条件とした絞り込み式を作成
        /// "State NOT IN ('Processed', 'Cancelled')" AND
        /// "File IN ({0})"
        /// </summary>
        /// <param name="files">取得対象とするファイル群</param>
        /// <returns>絞り込み式</returns>
        public static string GetWhereProcessing(string[] files)
        {
            // Turns the file list into an IN condition on the File column. How an empty array
            // comes out depends on Utility.CreateInCondition.
            string conditionFiles = Utility.CreateInCondition(
                Columns.File.ToString(), files);
            return Utility.ConnectConditions(new string[] {
                GetWhereProcessing(), conditionFiles});
        }
        #endregion

        #endregion
    }
}
