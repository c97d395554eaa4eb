/*
 * Keeps a per-user table of received files and moves each row through processing states, saving
 * the table as an XML file together with its schema. Read must run first: it replaces the DataSet
 * with the user's saved file or, when that file is missing or empty, with an empty table built
 * from an embedded XSD. The Set methods then add a row on receipt, or find rows by data file name
 * or by file and merged file name through a DataView filter, and stamp a state and a time. Write
 * saves the table, Arrange removes rows and files older than a cutoff, and the GetCountProcessing
 * overloads count rows still in progress.
 */
using System;
using System.Data;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Text;

using Privano.Neo;

namespace Privano.Neo.JxClient
{
    /// <summary>
    /// Owns the DataSet it holds. Dispose and the finalizer both release it, and because the field
    /// is set to null, repeated calls do nothing more.
    /// </summary>
    public class ReceiveInformation :
        IDisposable
    {
        /// <summary>
        /// States are written to the State column as their names, so renaming a member changes the
        /// stored text and every filter built from it.
        /// </summary>
        public enum States
        {
            Received, Decompressed, Transferred, Merged, Suspended, Cancelled, Processed
        }

        /// <summary>
        /// Members are used two ways: by name in the filters and Set methods, and by position in
        /// Arrange and ClearItemsAfterReceiving. The names must therefore match the schema's column
        /// names, and their order must match its column order.
        /// </summary>
        public enum Columns
        {
            User, File, SendOrReceive, DocumentFormat, DocumentType, CompressType,
            ReceiveDataFileName, DecompressedDataFileName, TransferredDataFileName, MergedDataFileName,
            State, ReceivedDateTime, DecompressedDateTime, TransferredDateTime, MergedDateTime, ProcessedDateTime
        }

        /// <summary>
        /// The Set methods, Arrange and the counts all work on the first table of this set.
        /// </summary>
        protected DataSet _data;
        public DataSet Data
        {
            get
            {
                return _data;
            }

            protected set
            {
                _data = value;
            }
        }

        /// <summary>
        /// Leaves the data null, so Read has to be called before any Set method or Arrange, since
        /// these index the table without checking.
        /// </summary>
        public ReceiveInformation()
        {
            _data = null;
        }

        ~ReceiveInformation()
        {
            Dispose();
        }

        public void Dispose()
        {
            if (_data != null)
            {
                _data.Dispose();
                _data = null;
            }
        }

        /// <summary>
        /// Appends a row for a newly received file and stamps ReceivedDateTime with local time. The
        /// other file names, the dates and the State column are not set here.
        /// </summary>
        public void SetReceived(string user, string file, string sendOrReceive,
            string documentFormat, string documentType,
            string compressType, string receiveDataFileName)
        {
            Logging.DebugBegan();

            DataRow row = _data.Tables[0].NewRow();

            row[Columns.User.ToString()] = user;
            row[Columns.File.ToString()] = file;
            row[Columns.SendOrReceive.ToString()] = sendOrReceive;
            row[Columns.DocumentFormat.ToString()] = documentFormat;
            row[Columns.DocumentType.ToString()] = documentType;
            row[Columns.CompressType.ToString()] = compressType;
            row[Columns.ReceiveDataFileName.ToString()] = receiveDataFileName;
            row[Columns.ReceivedDateTime.ToString()] = DateTime.Now;

            _data.Tables[0].Rows.Add(row);
        }

        public void SetDecompressed(string receiveDataFileName, string decompressedDataFileName)
        {
            Logging.DebugBegan();

            // Matches on the receive data file name. view[0] assumes at least one match: it throws
            // when there is none, and updates only the first row when several share the name.
            string filter = Utility.QualifyWhereCondition("{0} = '{1}'",
                Columns.ReceiveDataFileName.ToString(), receiveDataFileName);

            DataView view = new DataView(_data.Tables[0]);
            view.RowFilter = filter;

            view[0].BeginEdit();
            view[0][Columns.DecompressedDataFileName.ToString()] = decompressedDataFileName;
            view[0][Columns.DecompressedDateTime.ToString()] = DateTime.Now;
            view[0][Columns.State.ToString()] = States.Decompressed.ToString();
            view[0].EndEdit();
            view.Dispose();
        }

        /// <summary>
        /// Same lookup as SetDecompressed, but advances the row to Transferred with its own file
        /// name and time.
        /// </summary>
        public void SetTransferred(string receiveDataFileName, string transferredDataFileName)
        {
            Logging.DebugBegan();

            string filter = Utility.QualifyWhereCondition("{0} = '{1}'",
                Columns.ReceiveDataFileName.ToString(), receiveDataFileName);

            DataView view = new DataView(_data.Tables[0]);
            view.RowFilter = filter;

            view[0].BeginEdit();
            view[0][Columns.TransferredDataFileName.ToString()] = transferredDataFileName;
            view[0][Columns.TransferredDateTime.ToString()] = DateTime.Now;
            view[0][Columns.State.ToString()] = States.Transferred.ToString();
            view[0].EndEdit();
            view.Dispose();
        }

        public void SetMerged(string file, string mergedDataFileName)
        {
            Logging.DebugBegan();

            // Selects every row of the file that is not yet Processed or Cancelled, so all of them
            // get one merged file name. For example, three pending rows of one file all receive
            // the same name and time.
            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}' AND {2} NOT IN ('{3}', '{4}')",
                Columns.File.ToString(), file,
                Columns.State.ToString(), States.Processed.ToString(),
                States.Cancelled.ToString());

            DataView view = new DataView(_data.Tables[0]);
            view.RowFilter = filter;

            foreach (DataRowView row in view)
            {
                row.BeginEdit();
                row[Columns.MergedDataFileName.ToString()] = mergedDataFileName;
                row[Columns.MergedDateTime.ToString()] = DateTime.Now;
                row[Columns.State.ToString()] = States.Merged;
                row.EndEdit();
            }

            view.Dispose();
        }

        /// <summary>
        /// Marks the first row with this data file name as Processed and stamps ProcessedDateTime.
        /// From then on, GetCountProcessing no longer counts the row and SetMerged skips it.
        /// </summary>
        public void SetProcessed(string receiveDataFileName)
        {
            Logging.DebugBegan();

            string filter = Utility.QualifyWhereCondition("{0} = '{1}'",
                Columns.ReceiveDataFileName.ToString(), receiveDataFileName);

            DataView view = new DataView(_data.Tables[0]);
            view.RowFilter = filter;

            view[0].BeginEdit();
            view[0][Columns.State.ToString()] = States.Processed.ToString();
            view[0][Columns.ProcessedDateTime.ToString()] = DateTime.Now;
            view[0].EndEdit();
            view.Dispose();
        }

        /// <summary>
        /// Finishes only rows still in the Merged state with this file and merged file name, so
        /// suspended or already processed rows stay as they are.
        /// </summary>
        public void SetProcessed(string file, string mergedDataFileName)
        {
            Logging.DebugBegan();

            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}' AND {2} = '{3}' AND {4} IN ('{5}')",
                Columns.File.ToString(), file,
                Columns.MergedDataFileName.ToString(), mergedDataFileName,
                Columns.State.ToString(), States.Merged.ToString());

            DataView view = new DataView(_data.Tables[0]);
            view.RowFilter = filter;

            foreach (DataRowView row in view)
            {
                row.BeginEdit();
                row[Columns.State.ToString()] = States.Processed.ToString();
                row[Columns.ProcessedDateTime.ToString()] = DateTime.Now;
                row.EndEdit();
            }

            view.Dispose();
        }

        /// <summary>
        /// Cancelled uses the same ProcessedDateTime column as Processed, and GetWhereProcessing
        /// excludes both states, so a cancelled row stops counting as in progress.
        /// </summary>
        public void SetCancelled(string receiveDataFileName)
        {
            Logging.DebugBegan();

            string filter = Utility.QualifyWhereCondition("{0} = '{1}'",
                Columns.ReceiveDataFileName.ToString(), receiveDataFileName);

            DataView view = new DataView(_data.Tables[0]);
            view.RowFilter = filter;

            view[0].BeginEdit();
            view[0][Columns.State.ToString()] = States.Cancelled.ToString();
            view[0][Columns.ProcessedDateTime.ToString()] = DateTime.Now;
            view[0].EndEdit();
            view.Dispose();
        }

        /// <summary>
        /// Suspended leaves the timestamps untouched and is not excluded by GetWhereProcessing, so
        /// a suspended row still counts as in progress.
        /// </summary>
        public void SetSuspended(string receiveDataFileName)
        {
            Logging.DebugBegan();

            string filter = Utility.QualifyWhereCondition("{0} = '{1}'",
                Columns.ReceiveDataFileName.ToString(), receiveDataFileName);

            DataView view = new DataView(_data.Tables[0]);
            view.RowFilter = filter;

            view[0].BeginEdit();
            view[0][Columns.State.ToString()] = States.Suspended.ToString();
            view[0].EndEdit();
            view.Dispose();
        }

        /// <summary>
        /// Same selection as the merged SetProcessed overload, but the rows move to Suspended
        /// instead.
        /// </summary>
        public void SetSuspended(string file, string mergedDataFileName)
        {
            Logging.DebugBegan();

            string filter = Utility.QualifyWhereCondition(
                "{0} = '{1}' AND {2} = '{3}' AND {4} IN ('{5}')",
                Columns.File.ToString(), file,
                Columns.MergedDataFileName.ToString(), mergedDataFileName,
                Columns.State.ToString(), States.Merged.ToString());

            DataView view = new DataView(_data.Tables[0]);
            view.RowFilter = filter;

            foreach (DataRowView row in view)
            {
                row.BeginEdit();
                row[Columns.State.ToString()] = States.Suspended.ToString();
                row.EndEdit();
            }

            view.Dispose();
        }

        public void Read(string user)
        {
            // Releases the current data before loading, so rows from an earlier Read never mix
            // with the ones being read.
            Dispose();

            FileInfo f = new FileInfo(CreateFileName(user));
            // A zero-length file takes the schema branch, the same as a missing file.
            if (f.Exists && (0 < f.Length))
            {
                try
                {
                    using (FileStream fs = f.OpenRead())
                    {
                        _data = new DataSet(user);
                        // Write saves with XmlWriteMode.WriteSchema, so the file carries its own
                        // schema and the column types come back as they were saved.
                        _data.ReadXml(fs);
                    }
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
            else
            {
                // Without a saved file, the table is built empty from the XSD embedded in this
                // assembly, under a resource name prefixed with Privano.Neo.Resources.
                Assembly a = Assembly.GetExecutingAssembly();
                string resourceKeyName = string.Format("Privano.Neo.Resources.{0}", Neo.Resources.Index.ReceiveInformationXsd);

                using (Stream stm = a.GetManifestResourceStream(resourceKeyName))
                {
                    _data = new DataSet();
                    _data.ReadXmlSchema(stm);
                }
            }

        }

        public void Write(string user)
        {
            Logging.DebugBegan();

            FileInfo f = new FileInfo(CreateFileName(user));

            // A null data set, no tables or no rows each delete the saved file, so the next Read
            // starts again from the embedded schema.
            if (_data == null)
            {
                if (f.Exists)
                {
                    f.Delete();
                }

                return;
            }

            if (_data.Tables.Count == 0)
            {
                if (f.Exists)
                {
                    f.Delete();
                }

                return;
            }

            if (_data.Tables[0].Rows.Count == 0)
            {
                if (f.Exists)
                {
                    f.Delete();
                }

                return;
            }

            if (!f.Directory.Exists)
            {
                f.Directory.Create();
            }

            //  とりあえずカレントの情報ファイルを保存する。
            string tempFileName = string.Format("{0}.tmp", f.FullName);

            // For user abc the backup is the same path with .tmp appended, giving abc.xml.tmp. The
            // backup is only made when an earlier file exists.
            if (f.Exists)
            {
                f.CopyTo(tempFileName, true);
            }

            try
            {
                _data.WriteXml(f.FullName, XmlWriteMode.WriteSchema);
            }
            catch (Exception e)
            {
                // If the write fails, the earlier content is restored from the backup, or the
                // partial file is removed when there was no backup, and the exception still
                // reaches the caller.
                if (File.Exists(tempFileName))
                {
                    File.Copy(tempFileName, f.FullName, true);
                }
                else if (File.Exists(f.FullName))
                {
                    File.Delete(f.FullName);
                }

                throw e;
            }
            finally
            {
                // The backup is removed whether or not the write succeeded.
                if (File.Exists(tempFileName))
                {
                    File.Delete(tempFileName);
                }
            }
        }

        /// <summary>
        /// Removes each row received before the expiration time, deleting its merged, transferred,
        /// decompressed and received files first. The filter is formatted with the invariant
        /// culture because a #...# date literal in a DataTable expression must use the invariant
        /// date format.
        /// </summary>
        public void Arrange(DateTime expiration)
        {
            Logging.DebugBegan();

            //  期限切れの条件を生成する。
            string filter = string.Format(CultureInfo.InvariantCulture, "{0} < #{1}#", Columns.ReceivedDateTime.ToString(), expiration);

            //  期限切れの行だけを選択する。
            DataRow[] rows = _data.Tables[0].Select(filter);

            string fileName = string.Empty;
            FileInfo f = null;

            // Select returns an array, so rows can be removed from the table inside this loop
            // without disturbing the iteration.
            foreach (DataRow row in rows)
            {
                //  処理済みのデータファイルがあればそれを削除する。
                try
                {
                    // Each file is deleted in its own try block, so one failure is logged and the
                    // remaining files are still deleted; a DBNull cell failing the string cast is
                    // one such failure. Several rows can share one merged file: the first deletes
                    // it, and later rows find it already gone.
                    fileName = (string)row[(int)Columns.MergedDataFileName];

                    if ((fileName != null) && (!fileName.Equals(string.Empty)))
                    {
                        f = new FileInfo(fileName);

                        if (f.Exists)
                        {
                            f.Delete();
                            Logging.Debug(string.Format("'{0}' removed.", f.FullName));
                        }
                    }
                }
                catch (Exception e)
                {
                    Logging.DebugException(e);
                }

                //  一時データファイルの削除。
                try
                {
                    fileName = (string)row[(int)Columns.TransferredDataFileName];

                    if ((fileName != null) && (!fileName.Equals(string.Empty)))
                    {
                        f = new FileInfo(fileName);

                        if (f.Exists)
                        {
                            f.Delete();
                            Logging.Debug(string.Format("'{0}' removed.", f.FullName));
                        }
                    }
                }
                catch (Exception e)
                {
                    Logging.DebugException(e);
                }

                //  解凍したファイルの削除。
                try
                {
                    fileName = (string)row[(int)Columns.DecompressedDataFileName];

                    if ((fileName != null) && (!fileName.Equals(string.Empty)))
                    {
                        f = new FileInfo(fileName);

                        if (f.Exists)
                        {
                            f.Delete();
                            Logging.Debug(string.Format("'{0}' removed.", f.FullName));
                        }
                    }
                }
                catch (Exception e)
                {
                    Logging.DebugException(e);
                }

                //  受信したファイルの削除。
                try
                {
                    fileName = (string)row[(int)Columns.ReceiveDataFileName];

                    if ((fileName != null) && (!fileName.Equals(string.Empty)))
                    {
                        f = new FileInfo(fileName);

                        if (f.Exists)
                        {
                            f.Delete();
                            Logging.Debug(string.Format("'{0}' removed.", f.FullName));
                        }
                    }
                }
                catch (Exception e)
                {
                    Logging.DebugException(e);
                }

                //  情報行の削除。
                try
                {
                    // A failure removing the row is rethrown and ends the loop. By then this row's
                    // files are already deleted, and later expired rows stay in place.
                    row.BeginEdit();
                    _data.Tables[0].Rows.Remove(row);
                    row.EndEdit();
                }
                catch (Exception e)
                {
                    throw e;
                }
            }
        }

        /// <summary>
        /// Counts rows that are neither Processed nor Cancelled. Any error, including having no
        /// data loaded, is logged and reported as 0, so a result of 0 can also mean a failure.
        /// </summary>
        public int GetCountProcessing()
        {
            int n = 0;

            try
            {
                DataView view = new DataView(_data.Tables[0]);
                view.RowFilter = GetWhereProcessing();

                n = view.Count;
                view.Dispose();
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }

            return n;
        }

        /// <summary>
        /// Narrows the count to rows of one file name.
        /// </summary>
        public int GetCountProcessing(string file)
        {
            int n = 0;

            try
            {
                DataView view = new DataView(_data.Tables[0]);
                view.RowFilter = GetWhereProcessing(file);

                n = view.Count;
                view.Dispose();
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }

            return n;
        }

        /// <summary>
        /// Narrows the count to rows whose file is any of the given names.
        /// </summary>
        public int GetCountProcessing(string[] files)
        {
            int n = 0;

            try
            {
                DataView view = new DataView(_data.Tables[0]);
                view.RowFilter = GetWhereProcessing(files);

                n = view.Count;
                view.Dispose();
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }

            return n;
        }

        /// <summary>
        /// Joins the root assembly path, the configured folder and the user name with backslashes,
        /// so user abc gives root\folder\abc.xml. Read and Write both locate the file through this
        /// method.
        /// </summary>
        public static string CreateFileName(string user)
        {
            return string.Format(@"{0}\{1}\{2}.xml",
                Utility.GetRootAssemblyPath(), Neo.Resources.Index.ReceiveInformationPath, user);
        }

        /// <summary>
        /// Blanks the decompressed, transferred and merged file names and sets their times to
        /// DateTime.MinValue. The received name, received time and State are left as they are, and
        /// the cells are written by column position.
        /// </summary>
        public static void ClearItemsAfterReceiving(DataRowView row)
        {
            Logging.DebugBegan();

            //  受信データを削除するようになったのでデータファイル名を初期化する。
            row[(int)Columns.DecompressedDataFileName] = string.Empty;
            row[(int)Columns.TransferredDataFileName] = string.Empty;
            row[(int)Columns.MergedDataFileName] = string.Empty;

            //  時刻もリセットする。
            row[(int)Columns.DecompressedDateTime] = DateTime.MinValue;
            row[(int)Columns.TransferredDateTime] = DateTime.MinValue;
            row[(int)Columns.MergedDateTime] = DateTime.MinValue;
        }

        /// <summary>
        /// The State column name is written out literally here, giving State NOT IN ('Processed',
        /// 'Cancelled').
        /// </summary>
        public static string GetWhereProcessing()
        {
            return string.Format("State NOT IN ('{0}', '{1}')", States.Processed.ToString(), States.Cancelled.ToString());
        }

        public static string GetWhereProcessing(string file)
        {
            // Single quotes are doubled, so a name like a'b.dat becomes 'a''b.dat' inside the
            // literal.
            string s = string.Format("File = '{0}'", file.Replace("'", "''"));

            return string.Format("{0} AND {1}", GetWhereProcessing(), s);
        }

        public static string GetWhereProcessing(string[] files)
        {
            // For the names a and b, the loop builds File IN ('a','b', and the Remove call then
            // drops the trailing comma before the closing parenthesis is added.
            StringBuilder x = new StringBuilder();
            x.Append("File IN (");

            foreach (string file in files)
            {
                x.Append(string.Format("'{0}',", file.Replace("'", "''")));
            }

            x.Remove(x.Length - 1, 1);
            x.Append(")");

            return string.Format("{0} AND {1}", GetWhereProcessing(), x.ToString());
        }
    }
}
