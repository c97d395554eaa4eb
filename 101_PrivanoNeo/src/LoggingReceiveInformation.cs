/*
 * Keeps a per-user receive log as a DataSet whose first table holds one row per received data
 * file, with its derived file names, its state and the time of each step. Read must run first: it
 * loads the user's XML log from a folder or, when none exists, builds an empty table from the
 * embedded schema. The Set methods then move rows through the States values as files are received,
 * decompressed, transferred, merged, processed, suspended or cancelled, finding rows with DataView
 * filters built from the Columns names. Arrange deletes the files of finished rows and drops those
 * rows, the GetCountProcessing overloads count rows still in progress, and Write saves the table
 * back, keeping a temporary backup until the write succeeds.
 */
using System;
using System.Data;
using System.IO;
using System.Reflection;
using System.Text;

namespace Privano.Neo
{
	/// <summary>
	/// 受信一覧ログ情報を管理する。
	/// </summary>
	public class LoggingReceiveInformation : IDisposable
	{
		/// <summary>
		/// 列
		/// </summary>
		public enum Columns
		{
			/// <summary>
			/// システム利用者
			/// </summary>
			User = 0,

			/// <summary>
			/// ファイル
			/// </summary>
			File,

			/// <summary>
			/// 送信または受信区分
			/// </summary>
			SendOrReceive,

			/// <summary>
			/// 文書フォーマット
			/// </summary>
			DocumentFormat,

			/// <summary>
			/// 文書種別
			/// </summary>
			DocumentType,

			/// <summary>
			/// 圧縮形式
			/// </summary>
			CompressType,

			/// <summary>
			/// 受信データファイル名
			/// </summary>
			ReceiveDataFileName,

			/// <summary>
			/// 解凍データファイル名
			/// </summary>
			DecompressedDataFileName,

			/// <summary>
			/// 送信データファイル名
			/// </summary>
			TransferredDataFileName,

			/// <summary>
			/// 結合データファイル名
			/// </summary>
			MergedDataFileName,

			/// <summary>
			/// 状態
			/// </summary>
			State,

			/// <summary>
			/// 受信日時
			/// </summary>
			ReceivedDateTime,

			/// <summary>
			/// 解凍日時
			/// </summary>
			DecompressedDateTime,

			/// <summary>
			/// 送信日時
			/// </summary>
			TransferredDateTime,

			/// <summary>
			/// 結合日時
			/// </summary>
			MergedDateTime,

			/// <summary>
			/// 加工日時
			/// </summary>
			ProcessedDateTime,
		}

		/// <summary>
		/// 状態
		/// </summary>
		public enum States
		{
			/// <summary>
			/// 受信
			/// </summary>
			Received,

			/// <summary>
			/// 解凍
			/// </summary>
			Decompressed,

			/// <summary>
			/// 送信
			/// </summary>
			Transferred,

			/// <summary>
			/// 結合
			/// </summary>
			Merged,

			/// <summary>
			/// 保留
			/// </summary>
			Suspended,

			/// <summary>
			/// 取消し
			/// </summary>
			Cancelled,

			/// <summary>
			/// 加工
			/// </summary>
			Processed,
		}

		/// <summary>
		/// データ。
		/// </summary>
		protected DataSet _data;

		/// <summary>
		/// 受信一覧ログ情報を管理するコンストラクタ。
		/// </summary>
		public LoggingReceiveInformation()
		{
			// Until Read runs, _data stays null: the Set methods and Arrange then throw, the count
			// methods log the error and return 0, and Write treats the log as empty.
			_data = null;
		}

		/// <summary>
		/// デストラクタ。
		/// </summary>
		~LoggingReceiveInformation()
		{
			// The finalizer releases the DataSet through the same path as an explicit Dispose.
			Dispose();
		}

		#region IDisposable メンバ

		/// <summary>
		/// 保持しているデータを破棄する。
		/// </summary>
		public void Dispose()
		{
			// Dispose can be called more than once, because the first call leaves _data null; Read
			// also calls it to drop the previously loaded log.
			if (_data != null)
			{
				_data.Dispose();
				_data = null;
			}
		}

		#endregion

		#region プロパティ

		/// <summary>
		/// Gets and sets _data.
		/// </summary>
		public DataSet Data
		{
			get { return _data; }
			// Only this class and subclasses can replace the DataSet; callers can read it but not
			// swap it.
			protected set { _data = value; }
		}

		#endregion

		/// <summary>
		/// 受信完了
		/// </summary>
		/// <param name="user">システム利用者</param>
		/// <param name="file">ファイル名（拡張子なし）</param>
		/// <param name="sendOrReceive">送信または受信区分</param>
		/// <param name="documentFormat">文書フォーマット</param>
		/// <param name="documentType">文書種別</param>
		/// <param name="compressType">圧縮形式</param>
		/// <param name="receiveDataFileName">受信データファイル名</param>
		public void SetReceived(string user, string file, string sendOrReceive, string documentFormat, string documentType, string compressType, string receiveDataFileName)
		{
			Logging.DebugBegan();

			// Column lookups use the Columns member names, so those names must equal the schema's
			// column names. State is not assigned here, so the new row keeps whatever the table
			// supplies for it.
			DataRow row = _data.Tables[0].NewRow();
			row[Columns.User.ToString()] = user;
			row[Columns.File.ToString()] = file;
			row[Columns.SendOrReceive.ToString()] = sendOrReceive;
			row[Columns.DocumentFormat.ToString()] = documentFormat;
			row[Columns.DocumentType.ToString()] = documentType;
			row[Columns.CompressType.ToString()] = compressType;
			row[Columns.ReceiveDataFileName.ToString()] = receiveDataFileName;
			// The row is keyed afterwards by ReceiveDataFileName, which the single-row Set methods
			// use to find it again.
			row[Columns.ReceivedDateTime.ToString()] = DateTime.Now;

			_data.Tables[0].Rows.Add(row);
		}

		/// <summary>
		/// 解凍完了
		/// </summary>
		/// <param name="receiveDataFileName">受信データファイル名</param>
		/// <param name="decompressedDataFileName">解凍データファイル名</param>
		public void SetDecompressed(string receiveDataFileName, string decompressedDataFileName)
		{
			Logging.DebugBegan();

			// A quote in the name is doubled so the filter stays well formed: for a'b.dat the
			// filter is ReceiveDataFileName = 'a''b.dat'.
			string filter = string.Format("{0} = '{1}'", Columns.ReceiveDataFileName.ToString(), EscapeFilterValue(receiveDataFileName));
			DataView view = new DataView(_data.Tables[0]);
			view.RowFilter = filter;
			// Only the first matching row is edited; if no row matches, view[0] throws and nothing
			// changes.
			view[0].BeginEdit();
			view[0][Columns.DecompressedDataFileName.ToString()] = decompressedDataFileName;
			view[0][Columns.DecompressedDateTime.ToString()] = DateTime.Now;
			// State is stored as the States member name, which is the text the other filters
			// compare against.
			view[0][Columns.State.ToString()] = States.Decompressed.ToString();
			view[0].EndEdit();
			view.Dispose();
		}

		/// <summary>
		/// 送信完了
		/// </summary>
		/// <param name="receiveDataFileName">受信データファイル名</param>
		/// <param name="transferredDataFileName">送信データファイル名</param>
		public void SetTransferred(string receiveDataFileName, string transferredDataFileName)
		{
			Logging.DebugBegan();

			// Same lookup as SetDecompressed; this step records the transferred file name and
			// time.
			string filter = string.Format("{0} = '{1}'", Columns.ReceiveDataFileName.ToString(), EscapeFilterValue(receiveDataFileName));
			DataView view = new DataView(_data.Tables[0]);
			view.RowFilter = filter;
			view[0].BeginEdit();
			view[0][Columns.TransferredDataFileName.ToString()] = transferredDataFileName;
			view[0][Columns.TransferredDateTime.ToString()] = DateTime.Now;
			view[0][Columns.State.ToString()] = States.Transferred.ToString();
			view[0].EndEdit();
			view.Dispose();
		}

		/// <summary>
		/// 結合完了
		/// </summary>
		/// <param name="file">ファイル名（拡張子なし）</param>
		/// <param name="mergedDataFileName">結合データファイル名</param>
		public void SetMerged(string file, string mergedDataFileName)
		{
			Logging.DebugBegan();

			// Every row of the same base file that is not Processed or Cancelled is selected, so
			// Suspended rows are merged too. For example, with three parts of file X where one is
			// Cancelled, the other two rows get the merged name and time.
			string filter = string.Format("{0} = '{1}' AND {2} NOT IN ('{3}', '{4}')", Columns.File.ToString(), EscapeFilterValue(file), Columns.State.ToString(),  States.Processed.ToString(), States.Cancelled.ToString());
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
		/// 結合完了（分割なし）
		/// </summary>
		/// <param name="receiveDataFileName">受信データファイル名</param>
		public void SetProcessed(string receiveDataFileName)
		{
			Logging.DebugBegan();

			// Single-row variant for a file that was not split: the row goes straight to Processed
			// without merge data.
			string filter = string.Format("{0} = '{1}'", Columns.ReceiveDataFileName.ToString(), EscapeFilterValue(receiveDataFileName));
			DataView view = new DataView(_data.Tables[0]);
			view.RowFilter = filter;
			view[0].BeginEdit();
			view[0][Columns.State.ToString()] = States.Processed.ToString();
			view[0][Columns.ProcessedDateTime.ToString()] = DateTime.Now;
			view[0].EndEdit();
			view.Dispose();
		}

		/// <summary>
		/// 結合完了
		/// </summary>
		/// <param name="file">ファイル名（拡張子なし）</param>
		/// <param name="mergedDataFileName">結合後のファイル名</param>
		public void SetProcessed(string file, string mergedDataFileName)
		{
			Logging.DebugBegan();

			// Only rows already Merged into exactly this merged file move to Processed, so parts
			// merged under another name stay untouched.
			string filter = string.Format("{0} = '{1}' AND {2} = '{3}' AND {4} IN ('{5}')", Columns.File.ToString(), EscapeFilterValue(file), Columns.MergedDataFileName.ToString(), EscapeFilterValue(mergedDataFileName), Columns.State.ToString(), States.Merged.ToString());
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
		/// 取消し
		/// </summary>
		/// <param name="receiveDataFileName">受信データファイル名</param>
		public void SetCancelled(string receiveDataFileName)
		{
			Logging.DebugBegan();

			// Cancellation stamps ProcessedDateTime, since the table has no separate
			// cancelled-time column.
			string filter = string.Format("{0} = '{1}'", Columns.ReceiveDataFileName.ToString(), EscapeFilterValue(receiveDataFileName));
			DataView view = new DataView(_data.Tables[0]);
			view.RowFilter = filter;
			view[0].BeginEdit();
			view[0][Columns.State.ToString()] = States.Cancelled.ToString();
			view[0][Columns.ProcessedDateTime.ToString()] = DateTime.Now;
			view[0].EndEdit();
			view.Dispose();
		}

		/// <summary>
		/// 保留し
		/// </summary>
		/// <param name="receiveDataFileName">受信データファイル名</param>
		public void SetSuspended(string receiveDataFileName)
		{
			Logging.DebugBegan();

			string filter = string.Format("{0} = '{1}'", Columns.ReceiveDataFileName.ToString(), EscapeFilterValue(receiveDataFileName));
			DataView view = new DataView(_data.Tables[0]);
			view.RowFilter = filter;
			// Suspending a single row leaves all its timestamps as they were.
			view[0].BeginEdit();
			view[0][Columns.State.ToString()] = States.Suspended.ToString();
			view[0].EndEdit();
			view.Dispose();
		}

		/// <summary>
		/// 保留し
		/// </summary>
		/// <param name="file">ファイル名（拡張子なし）</param>
		/// <param name="mergedDataFileName">結合後のファイル名</param>
		public void SetSuspended(string file, string mergedDataFileName)
		{
			Logging.DebugBegan();

			// Selects the same rows as the matching SetProcessed overload, but only changes their
			// state.
			string filter = string.Format("{0} = '{1}' AND {2} = '{3}' AND {4} IN ('{5}')", Columns.File.ToString(), EscapeFilterValue(file), Columns.MergedDataFileName.ToString(), EscapeFilterValue(mergedDataFileName), Columns.State.ToString(), States.Merged.ToString());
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
		/// <summary>
		/// 受信ログ情報を読込む。
		/// </summary>
		/// <param name="user">利用者（xmlファイル名）。</param>
		/// <param name="path">読込むxmlファイル名（拡張子を除く）が存在するフォルダ。</param>
		public void Read(string user, string path)
		{
			// The old DataSet is released first, so a missing or unreadable file never leaves the
			// previous user's rows in place.
			Dispose();

			FileInfo info = new FileInfo(CreateFileName(user, path));
			if (info.Exists)
			{
				try
				{
					using (FileStream stream = info.OpenRead())
					{
						// The DataSet is named after the user; ReadXml takes the column
						// definitions from the schema that Write embeds in the file.
						_data = new DataSet(user);
						_data.ReadXml(stream);
					}
				}
				catch (Exception e)
				{
					// The error is passed on to the caller; _data already holds the DataSet
					// created for this read.
					throw e;
				}
			}
			else
			{
				// With no saved log, the embedded schema yields an empty table, so SetReceived can
				// add rows at once.
				Assembly assembly = Assembly.GetExecutingAssembly();
				string name = string.Format(@"Privano.Neo.Resources.ReceiveInformation.xsd");
				using (Stream stream = assembly.GetManifestResourceStream(name))
				{
					_data = new DataSet();
					_data.ReadXmlSchema(stream);
				}
			}
		}

		/// <summary>
		/// 受信ログ情報を書き込む。
		/// </summary>
		/// <param name="user">利用者（xmlファイル名）。</param>
		/// <param name="path">書き込むxmlファイル名（拡張子を除く）のフォルダ。</param>
		public void Write(string user, string path)
		{
			Logging.DebugBegan();

			FileInfo info = new FileInfo(CreateFileName(user, path));
			// A null set, a set without tables and an empty first table all delete any saved file
			// and return, so an emptied log leaves no file behind.
			if (_data == null)
			{
				if (info.Exists)
				{
					info.Delete();
				}
				return;
			}
			if (_data.Tables.Count == 0)
			{
				if (info.Exists)
				{
					info.Delete();
				}
				return;
			}
			if (_data.Tables[0].Rows.Count == 0)
			{
				if (info.Exists)
				{
					info.Delete();
				}
				return;
			}

			// The folder is created on first save.
			if (!info.Directory.Exists)
			{
				info.Directory.Create();
			}

			// The backup sits next to the log, e.g. u1.xml.tmp for u1.xml, and overwrites any
			// leftover backup.
			string temporaryFileName = string.Format(@"{0}.tmp", info.FullName);
			if (info.Exists)
			{
				info.CopyTo(temporaryFileName, true);
			}
			try
			{
				// The schema is written with the data so Read can rebuild the columns without the
				// embedded resource.
				_data.WriteXml(info.FullName, XmlWriteMode.WriteSchema);
			}
			catch (Exception e)
			{
				// On failure the previous log is restored from the backup or, if there was none,
				// the partly written file is removed before the error is rethrown.
				if (File.Exists(temporaryFileName))
				{
					File.Copy(temporaryFileName, info.FullName, true);
				}
				else if (File.Exists(info.FullName))
				{
					File.Delete(info.FullName);
				}
				throw e;
			}
			finally
			{
				// The backup is removed both after success and after failure.
				if (File.Exists(temporaryFileName))
				{
					File.Delete(temporaryFileName);
				}
			}
		}

		/// <summary>
		/// 取消し、処理済は、ファイル名称を変更して保持していた不要ファイルを削除する。
		/// </summary>
		public void Arrange()
		{
			Logging.DebugBegan();

			// Unlike the other filters, the state values compared here come from resource strings,
			// not from the States names.
			string filter = string.Format("{0} = '{1}' OR {0} = '{2}'", Columns.State.ToString(), Privano.Neo.Resources.Statements.ReceiveInfoStateCancelld, Privano.Neo.Resources.Statements.ReceiveInfoStateProcessd);

			// Select returns an array, so removing rows from the table inside the loop does not
			// disturb the iteration.
			DataRow[] rows = _data.Tables[0].Select(filter);

			string filename = string.Empty;
			FileInfo info = null;
			foreach (DataRow row in rows)
			{
				// Columns are read by ordinal here, so the Columns order must match the schema's
				// column order. A DBNull value fails the string cast; each file is deleted in its
				// own try block, so such an error is logged and the remaining files are still
				// handled.
				try
				{
					//結合ファイル情報
					filename = (string)row[(int)Columns.MergedDataFileName];
					if (filename != null && !filename.Equals(string.Empty))
					{
						info = new FileInfo(filename);
						if (info.Exists)
						{
							info.Delete();
							Logging.Debug(string.Format(@"'{0}' removed.", info.FullName));
						}
					}
				}
				catch (Exception e)
				{
					Logging.DebugException(e);
				}

				// Transferred file, handled the same way as the merged file above.
				try
				{
					//送信ファイル情報
					filename = (string)row[(int)Columns.TransferredDataFileName];
					if (filename != null && !filename.Equals(string.Empty))
					{
						info = new FileInfo(filename);
						if (info.Exists)
						{
							info.Delete();
							Logging.Debug(string.Format(@"'{0}' removed.", info.FullName));
						}
					}
				}
				catch (Exception e)
				{
					Logging.DebugException(e);
				}

				// Decompressed file, handled the same way.
				try
				{
					//ファイル情報取得解凍ファイル
					filename = (string)row[(int)Columns.DecompressedDataFileName];
					if (filename != null && !filename.Equals(string.Empty))
					{
						info = new FileInfo(filename);
						if (info.Exists)
						{
							info.Delete();
							Logging.Debug(string.Format(@"'{0}' removed.", info.FullName));
						}
					}
				}
				catch (Exception e)
				{
					Logging.DebugException(e);
				}

				// The originally received file is deleted last.
				try
				{
					//受信ファイル
					filename = (string)row[(int)Columns.ReceiveDataFileName];
					if (filename != null && !filename.Equals(string.Empty))
					{
						info = new FileInfo(filename);
						if (info.Exists)
						{
							info.Delete();
							Logging.Debug(string.Format(@"'{0}' removed.", info.FullName));
						}
					}
				}
				catch(Exception e)
				{
					Logging.DebugException(e);
				}

				try
				{
					// Removal errors are rethrown and stop Arrange, so later rows keep both their
					// files and their entries.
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
		/// Counts rows that are neither Processed nor Cancelled; any error is logged and 0 is
		/// returned.
		/// </summary>
		public int GetCountProcessing()
		{
			int count = 0;
			try
			{
				DataView view = new DataView(_data.Tables[0]);
				view.RowFilter = GetWhereProcessing();
				count = view.Count;
				view.Dispose();
			}
			catch (Exception e)
			{
				Logging.DebugException(e);
			}

			return count;
		}

		/// <summary>
		/// Same count, limited to one base file name.
		/// </summary>
		public int GetCountProcessing(string file)
		{
			int count = 0;
			try
			{
				DataView view = new DataView(_data.Tables[0]);
				view.RowFilter = GetWhereProcessing(file);
				count = view.Count;
				view.Dispose();
			}
			catch (Exception e)
			{
				Logging.DebugException(e);
			}

			return count;
		}

		/// <summary>
		/// Same count for rows whose base file name is any of files; a null array throws inside the
		/// try and yields 0.
		/// </summary>
		public int GetCountProcessing(string[] files)
		{
			int count = 0;
			try
			{
				DataView view = new DataView(_data.Tables[0]);
				view.RowFilter = GetWhereProcessing(files);
				count = view.Count;
				view.Dispose();
			}
			catch (Exception e)
			{
				Logging.DebugException(e);
			}

			return count;
		}

		/// <summary>
		/// このアセンブリの実行パスを返す。
		/// </summary>
		/// <returns>このアセンブリの実行パス。</returns>
		public static string GetRootAssemblyPath()
		{
			// Returns the folder containing the executing assembly.
			string path = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
			return path;
		}

		/// <summary>
		/// ファイルパスを渡して受信ログ情報ファイルのファイルパスを返す。
		/// </summary>
		/// <param name="user">利用者（xmlファイル名）。</param>
		/// <param name="path">書き込むxmlファイル名（拡張子を除く）のフォルダ。</param>
		/// <returns>受信ログ情報ファイルのファイルパス。</returns>
		public static string CreateFileName(string user, string path)
		{
			return string.Format(@"{0}\{1}.xml", path, user);
		}

		public static string GetWhereProcessing()
		{
			// Base filter shared by all counts and by the file-specific overloads below.
			return string.Format("State NOT IN ('{0}', '{1}')", States.Processed.ToString(), States.Cancelled.ToString());
		}

		public static string GetWhereProcessing(string file)
		{
			// The file name is escaped so a quote cannot end the string literal.
			string whereFile = string.Format("File = '{0}'", EscapeFilterValue(file));

			return string.Format("{0} AND {1}", GetWhereProcessing(), whereFile);
		}

		public static string GetWhereProcessing(string[] files)
		{
			StringBuilder sb = new StringBuilder();
			sb.Append("File IN (");
			foreach (string file in files)
			{
				// Each name is quoted and followed by a comma.
				sb.Append(string.Format("'{0}',", EscapeFilterValue(file)));
			}

			//末尾の余分な ',' を取り除く
			int removalRangeBegin = sb.Length - 1;
			// Remove takes a start index and a count, so exactly one character goes: for A and B
			// the text File IN ('A','B', loses its comma and then becomes File IN ('A','B').
			int removalRangeEnd = 1;
			sb.Remove(removalRangeBegin, removalRangeEnd);
			
			sb.Append(")");

			// The result is the base filter AND the file list.
			return string.Format("{0} AND {1}", GetWhereProcessing(), sb.ToString());
		}

		/// <summary>
		/// 行フィルタ式の文字列値に含まれる引用符をエスケープする。
		/// </summary>
		/// <param name="value">値。</param>
		/// <returns>エスケープした値。</returns>
		private static string EscapeFilterValue(string value)
		{
			// Single quotes are doubled, e.g. a'b becomes a''b; null passes through, and
			// string.Format writes it as empty text, giving a comparison with ''.
			return value == null ? null : value.Replace("'", "''");
		}
	}
}
