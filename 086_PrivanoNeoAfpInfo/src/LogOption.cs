/*
 * Extracts the operation and execute log entries for the most recent relation id into two XML
 * files. Execute calls getRelationId2, which takes the id from the last execute-log file, then
 * writeOperation and writeExecute each read the last few log files of their folder, keep the child
 * elements carrying that id, and save them under OutputOperationPath and OutputExecutePath. Each
 * step turns failures into a logged error and an AfpInfoException, so a missing relation id stops
 * both writes.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Xml;
using System.IO;
using System.Xml.Linq;
using System.Linq;

using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.Info.Resources;

namespace Privano.Neo.Afp.Info
{
	public class LogOption: Database, IDatabase
	{
		#region const

		/// <summary>
		/// At most this many of the last log files, in file-name order, are read by the two write
		/// methods.
		/// </summary>
		private const int days = 3;

		#endregion

		#region

		public string OperationDirectory
		{
			get { return string.Format("{0}\\{1}", Common.GetNeoRoot(), CommonData.GetSettingValue(NeoLibrary.Config.OutputOperationLogFolder)); }
		}

		public string ExecuteDirectory
		{
			get { return string.Format("{0}\\{1}", Common.GetNeoRoot(), CommonData.GetSettingValue(NeoLibrary.Config.OutputExecuteLogFolder)); }
		}

		public string OutputOperationPath
		{
			set;
			get;
		}

		public string OutputExecutePath
		{
			set;
			get;
		}

		public string DataDirectory
		{
			get { return string.Format("{0}\\{1}\\{2}", Common.GetNeoRoot(), "Data", "Afp"); }
		}

		public string DataFileName
		{
			get { return DataAccess.Utility.GetIndexString("RealTimeInformationPath"); }
		}

		#endregion

		private string getRelationId()
		{
			Logging.DebugBegan();

			string relationId = string.Empty;
			string message = string.Empty;
			string outputDirectory = string.Empty;

			try
			{
				// Reads the first row's RelationID from the real-time information file under
				// Data\Afp; a missing file, no table, no row or an empty id each throw, and the
				// catch rewraps them with message 20202250.
				FileInfo fileInfo = new FileInfo(DataDirectory + @"\" + DataFileName);

				if (fileInfo.Exists == true)
				{
					DataSet ds = new DataSet();
					ds.ReadXml(fileInfo.FullName);

					if (ds.Tables.Count == 0)
					{
						message = Resources.Messages.RelationIDNotFound;
						throw new AfpInfoException(ResultCodes.Execution, message);
					}

					if (ds.Tables[0].Rows.Count == 0)
					{
						message = Resources.Messages.RelationIDNotFound;
						throw new AfpInfoException(ResultCodes.Execution, message);
					}

					// The cast requires a string; a DBNull value or a missing column throws and
					// ends in the catch.
					relationId = (string)ds.Tables[0].Rows[0]["RelationID"];

					if (relationId.Equals(string.Empty) == true)
					{
						message = Resources.Messages.RelationIDNotFound;
						throw new AfpInfoException(ResultCodes.Execution, message);
					}
				}
				else
				{
					message = Resources.Messages.InformationNotFound;
					throw new AfpInfoException(ResultCodes.Execution, message);
				}
			}
			catch (Exception ex)
			{
				message = CommonData.GetMessage("20202250", new string[] { OutputOperationPath, ((int)MessageLibrary.LibraryIDs.Afp).ToString(), ex.Message });
				CommonData.PutError("20202250", new string[] { OutputOperationPath, ((int)MessageLibrary.LibraryIDs.Afp).ToString(), ex.Message });
				throw new AfpInfoException(ResultCodes.Execution, message);
			}

			return relationId;
		}

		private string getRelationId2()
		{
			Logging.DebugBegan();

			string relationId = string.Empty;
			string message = string.Empty;

			DirectoryInfo executeDirectory = new DirectoryInfo(ExecuteDirectory);

			SortedList<string, FileInfo> executeFiles;

			int executeLogCount;
			int nodesCount;

			try
			{
				executeFiles = new SortedList<string, FileInfo>();

				// A missing ExecuteDirectory makes GetFiles throw, which the catch reports like
				// the other failures.
				foreach (FileInfo item in executeDirectory.GetFiles("*.xml"))
				{
					// Keyed by full path; since all files share one folder, the order matches
					// ordering by name.
					executeFiles.Add(item.FullName, item);
				}

				executeLogCount = executeFiles.Count;

				if (executeLogCount == 0)
				{
					message = Resources.Messages.RelationIDNotFound;
					throw new AfpInfoException(ResultCodes.Execution, message);
				}

				XmlDocument work = new XmlDocument();

				// Only the last file in that order is loaded; with three files, index 2.
				work.Load(executeFiles.Values[executeLogCount - 1].FullName);

				var nodes = work.GetElementsByTagName("RelationID");

				nodesCount = nodes.Count;

				if (nodesCount == 0)
				{
					message = Resources.Messages.RelationIDNotFound;
					throw new AfpInfoException(ResultCodes.Execution, message);
				}

				// Of all RelationID elements in that file, the last in document order is used, and
				// its inner XML is taken as the id text.
				relationId = ((XmlElement)nodes.Item(nodesCount - 1)).InnerXml;

				if (relationId.Equals(string.Empty) == true)
				{
					message = Resources.Messages.RelationIDNotFound;
					throw new AfpInfoException(ResultCodes.Execution, message);
				}
			}
			catch (Exception ex)
			{
				// Failures here are reported with message 20202250 and the operation output path,
				// the same as in getRelationId.
				message = CommonData.GetMessage("20202250", new string[] { OutputOperationPath, ((int)MessageLibrary.LibraryIDs.Afp).ToString(), ex.Message });
				CommonData.PutError("20202250", new string[] { OutputOperationPath, ((int)MessageLibrary.LibraryIDs.Afp).ToString(), ex.Message });
				throw new AfpInfoException(ResultCodes.Execution, message);
			}

			return relationId;
		}

		private void writeOperation(string relationId)
		{
			Logging.DebugBegan();

			string message = string.Empty;
			string outputDirectory = string.Empty;


			// The output folder is created before the sources are read, so it may exist even when
			// nothing is written.
			FileInfo outputOpre = new FileInfo(OutputOperationPath);

			try
			{
				if (outputOpre.Directory.Exists == false)
				{
					outputOpre.Directory.Create();
				}

				DirectoryInfo operationDirectory = new DirectoryInfo(OperationDirectory);

				// If the operation log folder is missing, nothing is written and no error is
				// raised.
				if (operationDirectory.Exists == true)
				{
					SortedList<string, FileInfo> operationFiles = new SortedList<string, FileInfo>();

					foreach (FileInfo fileInfo in operationDirectory.GetFiles("*.xml"))
					{
						operationFiles.Add(fileInfo.Name, fileInfo);
					}

					int count = operationFiles.Count;
					int start = 0;

					if (count == 0)
					{
						message = Resources.Messages.LogNotFound;
						throw new AfpInfoException(ResultCodes.Execution, message);
					}

					// Example: 7 files gives start 4, reading indexes 4 to 6; with three or fewer
					// files start stays 0.
					if (days < count)
					{
						start = count - days;
					}

					XElement root = new XElement("OperationLog");

					for (int index = start; index < count; index++)
					{
						XElement temp = XElement.Load(operationFiles.Values[index].FullName);

						// Entries are sorted by LogDateTime text within each file and appended
						// file by file, so the output follows file order first.
						root.Add(
						 from item in temp.Elements()
						 where item.Element("RelationID").Value.Equals(relationId)
						 orderby item.Element("LogDateTime").Value
						 select item);
					}

					root.Save(OutputOperationPath);
				}
			}
			catch (Exception ex)
			{
				message = CommonData.GetMessage("20202250", new string[] { OutputOperationPath, ((int)MessageLibrary.LibraryIDs.Afp).ToString(), ex.Message });
				CommonData.PutError("20202250", new string[] { OutputOperationPath, ((int)MessageLibrary.LibraryIDs.Afp).ToString(), ex.Message });
				throw new AfpInfoException(ResultCodes.Execution, message);
			}
		}

		/// <summary>
		/// Same steps as writeOperation applied to ExecuteDirectory, producing an ExecuteLog root
		/// at OutputExecutePath and reporting failures with message 20202251.
		/// </summary>
		private void writeExecute(string relationId)
		{
			Logging.DebugBegan();

			string message = string.Empty;
			string outputDirectory = string.Empty;
			
			FileInfo outputExec = new FileInfo(OutputExecutePath);


			try
			{
				if (outputExec.Directory.Exists == false)
				{
					outputExec.Directory.Create();
				}

				DirectoryInfo executeDirectory = new DirectoryInfo(ExecuteDirectory);

				if (executeDirectory.Exists == true)
				{
					SortedList<string, FileInfo> executeFiles = new SortedList<string, FileInfo>();

					foreach (FileInfo fileInfo in executeDirectory.GetFiles("*.xml"))
					{
						executeFiles.Add(fileInfo.Name, fileInfo);
					}

					int count = executeFiles.Count;
					int start = 0;

					// An existing but empty folder is an error here with the ExecuteNotFound text,
					// rewrapped by the catch.
					if (count == 0)
					{
						message = Resources.Messages.ExecuteNotFound;
						throw new AfpInfoException(ResultCodes.Execution, message);
					}

					if (days < count)
					{
						start = count - days;
					}

					XElement root = new XElement("ExecuteLog");

					for (int index = start; index < count; index++)
					{
						XElement temp = XElement.Load(executeFiles.Values[index].FullName);

						root.Add(
						 from item in temp.Elements()
						 where item.Element("RelationID").Value.Equals(relationId)
						 orderby item.Element("LogDateTime").Value
						 select item);

					}

					root.Save(OutputExecutePath);
				}
			}
			catch (Exception ex)
			{
				message = CommonData.GetMessage("20202251", new string[] { OutputExecutePath, ((int)MessageLibrary.LibraryIDs.Afp).ToString(), ex.Message });
				CommonData.PutError("20202251", new string[] { OutputExecutePath, ((int)MessageLibrary.LibraryIDs.Afp).ToString(), ex.Message });
				throw new AfpInfoException(ResultCodes.Execution, message);
			}
		}

		public override void Execute()
		{
			base.Execute();

			string relationId = string.Empty;

			// The id is fetched first, so if it throws neither file is written; the operation file
			// is saved before the execute file, so a failure in writeExecute leaves the operation
			// file already written.
			relationId = getRelationId2();

			writeOperation(relationId);

			writeExecute(relationId);
		}

		#region constructor
		public LogOption()
		{
			OutputOperationPath = string.Empty;
			OutputExecutePath = string.Empty;
		}

		/// <summary>
		/// Relative paths are resolved by FileInfo against the current directory.
		/// </summary>
		public LogOption(string operationFile, string executeFile)
			: this()
		{
			OutputOperationPath = operationFile;
			OutputExecutePath = executeFile;
		}
		#endregion
	}
}
