/*
 * Marks records in a per-user XML data file as cancelled, either every unfinished record or only
 * the records for given files and one direction. Execute and ExecuteSpecific both call
 * base.Execute first, then setAllCancelled or setCancelled, whose parameterless forms pick the JX
 * and ZGN folders under the Neo root and call the directory overloads. Each directory overload
 * loads <user>.xml into a DataSet, selects rows through a DataView filter, logs each row, rewrites
 * its State column and saves the file back. Failures inside those overloads are logged through
 * CommonData and rethrown as AfpInfoException with ResultCodes.Execution.
 */
using System;
using System.IO;
using System.Data;
using System.Text;

using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.Info.Resources;
using TransferState = Privano.Neo.Afp.DataAccess.ReceiveInformationDa.States;

namespace Privano.Neo.Afp.Info
{
	public class CancelOption : Database, IDatabase
	{
		#region private

		/// <summary>
		/// Protocol name read by setAllCancelled(); empty selects both the JX and ZGN folders, and
		/// only the two-argument constructor sets it.
		/// </summary>
		private string _protocol;
		private string _user;
		/// <summary>
		/// Direction text taken from SendOrReceiveValues.ToString(); setCancelled compares it with
		/// exactly "send", so an empty or differently cased value falls to the negated condition.
		/// </summary>
		private string _sor;
		/// <summary>
		/// File names matched against the File column by setCancelled and listed in its error text;
		/// an empty array unless the three-argument constructor supplies them.
		/// </summary>
		private string[] _files;

		#endregion

		#region public

		public string DataDirectory
		{
			get { return string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Data", "JX"); }
		}

		#endregion

		#region private method

		private void setCancelled(string directory)
		{
			Logging.DebugBegan();

			string message = string.Empty;

			FileInfo fileInfo = new FileInfo(directory + @"\" + this._user + @".xml");

			try
			{
				if (fileInfo.Exists == true)	//ファイルが存在している時
				{
					DataSet ds = new DataSet();
					ds.ReadXml(fileInfo.FullName);

					// With no table, or a table with no rows, the method returns before writing,
					// so the file on disk stays as it was.
					if (ds.Tables.Count == 0)
					{
						return;
					}

					if (ds.Tables[0].Rows.Count == 0)
					{
						return;
					}

					//ユーザ単位なので送信・受信
					string sorCondition = Utility.QualifyWhereCondition("SendOrReceive {0} = 'Send'", new string[] { (_sor.Equals("send") ? "" : "NOT") });
					// The direction condition above keeps Send rows when _sor is "send" and
					// otherwise passes NOT into its template; this file condition limits rows to
					// names listed in _files.
					string inCondition = Utility.CreateInCondition(ReceiveInformationDa.Columns.File.ToString(), _files);

					//送信待機中・送信済・未処理
					string stateCondition = Utility.CreateInCondition(ReceiveInformationDa.Columns.State.ToString(), new string[] { ReceiveInformationDa.States.Ready.ToString(), ReceiveInformationDa.States.Sent.ToString(), ReceiveInformationDa.States.Untreated.ToString() });

					string message1 = string.Empty;
					string message2 = string.Empty;

					using (DataView dv = new DataView(ds.Tables[0]))
					{
						// First pass: rows in Ready, Sent or Untreated state that also match the
						// direction and file conditions are set to Cancelled.
						dv.RowFilter = Utility.ConnectConditions(new string[] { stateCondition, sorCondition, inCondition });

						foreach (DataRowView row in dv)
						{
							row.BeginEdit();

							message1 = "20202332";
							string[] messageItems1 = new string[4];
							messageItems1[0] = row[ReceiveInformationDa.Columns.Id.ToString()].ToString();
							messageItems1[1] = row[ReceiveInformationDa.Columns.DateTime.ToString()].ToString();
							messageItems1[2] = row[ReceiveInformationDa.Columns.File.ToString()].ToString();
							messageItems1[3] = row[ReceiveInformationDa.Columns.State.ToString()].ToString();

							// Id, DateTime, File and State are formatted for the console and also
							// passed to PutInfo under the same message id; State is read here,
							// before it is overwritten below.
							message = CommonData.GetMessage(message1, messageItems1);

							message2 = "20202332";
							string[] messageItems2 = new string[4];
							messageItems2[0] = row[ReceiveInformationDa.Columns.Id.ToString()].ToString();
							messageItems2[1] = row[ReceiveInformationDa.Columns.DateTime.ToString()].ToString();
							messageItems2[2] = row[ReceiveInformationDa.Columns.File.ToString()].ToString();
							messageItems2[3] = row[ReceiveInformationDa.Columns.State.ToString()].ToString();

							CommonData.PutInfo(message2, messageItems2);
							Console.WriteLine(message);

							row[ReceiveInformationDa.Columns.State.ToString()] = ReceiveInformationDa.States.Cancelled.ToString();

							row.EndEdit();
						}
					}

					// The second pass runs after the first, so rows just set to Cancelled are
					// excluded; it picks rows whose state is none of the six listed and moves them
					// to Cancelling rather than Cancelled.
					stateCondition = Utility.CreateNotInCondition(ReceiveInformationDa.Columns.State.ToString(), new string[] { ReceiveInformationDa.States.Cancelled.ToString(), ReceiveInformationDa.States.Processed.ToString(), ReceiveInformationDa.States.Received.ToString(), ReceiveInformationDa.States.Ready.ToString(), ReceiveInformationDa.States.Sent.ToString(), ReceiveInformationDa.States.Untreated.ToString() });

					using (DataView dv = new DataView(ds.Tables[0]))
					{
						dv.RowFilter = Utility.ConnectConditions(new string[] { stateCondition, sorCondition, inCondition });

						foreach (DataRowView row in dv)
						{
							row.BeginEdit();

							message1 = "20202331";
							string[] messageItems1 = new string[4];
							messageItems1[0] = row[ReceiveInformationDa.Columns.Id.ToString()].ToString();
							messageItems1[1] = row[ReceiveInformationDa.Columns.DateTime.ToString()].ToString();
							messageItems1[2] = row[ReceiveInformationDa.Columns.File.ToString()].ToString();
							messageItems1[3] = row[ReceiveInformationDa.Columns.State.ToString()].ToString();

							message = CommonData.GetMessage(message1, messageItems1);

							message2 = "20202331";
							string[] messageItems2 = new string[4];
							messageItems2[0] = row[ReceiveInformationDa.Columns.Id.ToString()].ToString();
							messageItems2[1] = row[ReceiveInformationDa.Columns.DateTime.ToString()].ToString();
							messageItems2[2] = row[ReceiveInformationDa.Columns.File.ToString()].ToString();
							messageItems2[3] = row[ReceiveInformationDa.Columns.State.ToString()].ToString();

							CommonData.PutInfo(message2, messageItems2);
							Console.WriteLine(message);

							row[ReceiveInformationDa.Columns.State.ToString()] = ReceiveInformationDa.States.Cancelling.ToString();

							row.EndEdit();
						}
					}

					// The schema is written with the data so the next ReadXml restores the column
					// definitions; saving happens only after both passes, so an exception during
					// either pass leaves the file unchanged.
					ds.WriteXml(fileInfo.FullName, XmlWriteMode.WriteSchema);

					ds.Dispose();
				}
			}
			catch (Exception ex)
			{
				// Joins _files with commas for the error text and drops the trailing comma:
				// {"a","b"} gives "a,b", and an empty array gives an empty string.
				StringBuilder sb = new StringBuilder();

				foreach (string file in _files)
				{
					sb.Append(string.Format(@"{0},", file));
				}
				if (0 < sb.Length)
				{
					sb.Remove(sb.Length - 1, 1);
				}

				//20202351 = DataFileSetException = {0} DataFile updates failed. User=[{1}] /SOR=[{2}] /File=[{3}] / {4}
				message = CommonData.GetMessage(MessageIDs.DataFileSetException, new string[] { this._user, this._sor, sb.ToString(), ex.Message });
				CommonData.PutError(MessageIDs.DataFileSetException, new string[] { this._user, this._sor, sb.ToString(), ex.Message });
				throw new AfpInfoException(ResultCodes.Execution, message);
			}
		}		

		/// <summary>
		/// Unlike setAllCancelled(), no protocol check is made here: the JX folder and then the ZGN
		/// folder are both processed with the same filters.
		/// </summary>
		private void setCancelled()
		{
			Logging.DebugBegan();

			string message = string.Empty;

			// コンフィグ情報よりデータフォルダを取得する
			string dataDirectory = string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Data", "JX");
			Common.GetInstance().CheckFolder(dataDirectory, string.Empty, ref message);
			
			setCancelled(dataDirectory);

			// コンフィグ情報よりデータフォルダを取得する
			dataDirectory = string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Data", "ZGN");
			Common.GetInstance().CheckFolder(dataDirectory, string.Empty, ref message);

			setCancelled(dataDirectory);
		}

		//以下、中止レコード全レコードの状態を変更する。
		private void setAllCancelled(string directory)
		{
			Logging.DebugBegan();

			string message = string.Empty;

			// Same user-named file as in setCancelled(string), but no direction or file condition
			// is applied.
			FileInfo fileInfo = new FileInfo(directory + @"\" + this._user + @".xml");

			try
			{
				if (fileInfo.Exists == true)	//ファイルが存在している時
				{
					DataSet ds = new DataSet();
					ds.ReadXml(fileInfo.FullName);

					if (ds.Tables.Count == 0)
					{
						return;
					}

					if (ds.Tables[0].Rows.Count == 0)
					{
						return;
					}

					//変更するのは途中で止まっている奴
					string condition = string.Format("State NOT IN ('{0}', '{1}')", ReceiveInformationDa.States.Processed, ReceiveInformationDa.States.Cancelled);
					// Every row whose State is neither Processed nor Cancelled is selected, so
					// Ready, Sent, Untreated and any other state are all set to Cancelled below.
					DataView dv = new DataView(ds.Tables[0]);
					dv.RowFilter = condition;

					string id = string.Empty;
					string user = string.Empty;
					string file = string.Empty;
					string state = string.Empty;
					string dataName = string.Empty;

					foreach (DataRowView row in dv)
					{
						row.BeginEdit();

						user = row[ReceiveInformationDa.Columns.User.ToString()].ToString();
						file = row[ReceiveInformationDa.Columns.File.ToString()].ToString();
						// The message id and the logged file-name column depend on the state:
						// Sent, Ready or Untreated rows use 20202332 with
						// DecompressedDataFileName, and every other selected row uses 20202330
						// with ReceiveDataFileName.
						if (row[ReceiveInformationDa.Columns.State.ToString()].Equals(TransferState.Sent.ToString())
							|| row[ReceiveInformationDa.Columns.State.ToString()].Equals(TransferState.Ready.ToString())
							|| row[ReceiveInformationDa.Columns.State.ToString()].Equals(TransferState.Untreated.ToString()))
						{
							id = "20202332";
							dataName = row[ReceiveInformationDa.Columns.DecompressedDataFileName.ToString()].ToString();
						}
						else
						{
							id = "20202330";
							dataName = row[ReceiveInformationDa.Columns.ReceiveDataFileName.ToString()].ToString();
						}
						// State is captured for the log before it is overwritten with Cancelled.
						state = row[ReceiveInformationDa.Columns.State.ToString()].ToString();

						message = CommonData.GetMessage(id, new string[] { user, file, dataName, state });
						CommonData.PutInfo(id, new string[] { user, file, dataName, state });
						Console.WriteLine(message);

						row[ReceiveInformationDa.Columns.State.ToString()] = ReceiveInformationDa.States.Cancelled.ToString();

						row.EndEdit();
					}

					ds.WriteXml(fileInfo.FullName, XmlWriteMode.WriteSchema);

					ds.Dispose();
				}
			}
			catch (Exception ex)
			{
				//20202350 = DataFileSetExceptionNotSuccess = {0} DataFile update failed. State=[{1}] {2}
				message = CommonData.GetMessage(MessageIDs.DataFileSetExceptionNotSuccess, new string[] { this._user + @".xml", ((int)MessageLibrary.LibraryIDs.Afp).ToString(), ex.Message });
				// The error text names the file as <user>.xml and adds the Afp library id as an
				// integer and the exception message.
				CommonData.PutError(MessageIDs.DataFileSetExceptionNotSuccess, new string[] { this._user + @".xml", ((int)MessageLibrary.LibraryIDs.Afp).ToString(), ex.Message });
				throw new AfpInfoException(ResultCodes.Execution, message);
			}
		}

		private void setAllCancelled()
		{
			Logging.DebugBegan();

			string message = string.Empty;
			string dataDirectory = string.Empty;

			// An empty protocol runs both blocks; otherwise the upper-cased value is compared with
			// the enum names, so "jxc" selects only the JX folder, "zgn" only ZGN, and any other
			// value neither.
			if (this._protocol.Equals(string.Empty)
				|| this._protocol.ToUpper().Equals(Common.Protocol.JXC.ToString()))
			{
				// コンフィグ情報よりデータフォルダを取得する
				dataDirectory = string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Data", "JX");
				Common.GetInstance().CheckFolder(dataDirectory, string.Empty, ref message);
				setAllCancelled(dataDirectory);
			}

			if (this._protocol.Equals(string.Empty)
				|| this._protocol.ToUpper().Equals(Common.Protocol.ZGN.ToString()))
			{
				// コンフィグ情報よりデータフォルダを取得する
				dataDirectory = string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Data", "ZGN");
				Common.GetInstance().CheckFolder(dataDirectory, string.Empty, ref message);
				setAllCancelled(dataDirectory);
			}
		}
		#endregion

		#region override method

		/// <summary>
		/// Cancels every unfinished record of the user in the folders chosen by _protocol.
		/// </summary>
		public override void Execute()
		{
			base.Execute();

			setAllCancelled();
		}

		/// <summary>
		/// Cancels only rows matching _sor and _files, which the three-argument constructor sets;
		/// with the other constructors they remain empty.
		/// </summary>
		public void ExecuteSpecific()
		{
			base.Execute();

			setCancelled();
		}

		#endregion
		
		#region constructor
		/// <summary>
		/// Every field starts as an empty string or empty array, so the parameterless form leaves
		/// no null field.
		/// </summary>
		public CancelOption()
		{
			this._user = string.Empty;
			this._protocol = string.Empty;
			this._sor = string.Empty;
			this._files = new string[] { };
		}

		public CancelOption(string user)
			: this()
		{
			this._user = user;
		}

		public CancelOption(string user, string protocol)
			: this(user)
		{
			this._protocol = protocol;
		}

		/// <summary>
		/// Chaining sets _user first; _protocol stays empty here, which only setAllCancelled reads.
		/// </summary>
		public CancelOption(string user, SendOrReceiveValues sor, string[] files)
			: this(user)
		{
			this._sor = sor.ToString();
			this._files = files;
		}
		#endregion
	}
}
