/*
 * Copies the operation-log entries for one relation id out of the last few operation log files
 * into a single XML file at OutputOperationPath. Execute runs base.Execute and then writeOperation
 * with the RelationId property. Errors are logged and rethrown as AfpInfoException.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml.Linq;
using System.Linq;
using Privano.Neo.Afp.Info.Resources;

namespace Privano.Neo.Afp.Info
{
	public class ExtractLog: Database, IDatabase
	{
		#region const

		/// <summary>
		/// At most this many of the last files in name order are read.
		/// </summary>
		private const int days = 3;

		#endregion

		#region

		public string OperationDirectory
		{
			get { return string.Format("{0}\\{1}", Common.GetNeoRoot(), CommonData.GetSettingValue(NeoLibrary.Config.OutputOperationLogFolder)); }
		}

		public string RelationId
		{
			set;
			get;
		}
		
		public string OutputOperationPath
		{
			set;
			get;
		}

		#endregion

		private void writeOperation(string relationId)
		{
			Logging.DebugBegan();

			string message = string.Empty;
			string outputDirectory = string.Empty;


			FileInfo outputOpre = new FileInfo(OutputOperationPath);

			try
			{
				if (outputOpre.Directory.Exists == false)
				{
					outputOpre.Directory.Create();
				}

				DirectoryInfo operationDirectory = new DirectoryInfo(OperationDirectory);

				// If the source folder is missing nothing is written and no error is raised,
				// although the output folder may already have been created above.
				if (operationDirectory.Exists == true)
				{
					// Keyed by file name, so the last entries are the last names in the
					// SortedList's string order.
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

					// Example: 5 files gives start 2, so indexes 2, 3 and 4 are read; with 3 or
					// fewer files all of them are read.
					if (days < count)
					{
						start = count - days;
					}

					XElement root = new XElement("OperationLog");

					for (int index = start; index < count; index++)
					{
						XElement temp = XElement.Load(operationFiles.Values[index].FullName);
						
							// Matching children are sorted by LogDateTime text within each file
							// only and appended file by file; a child without RelationID raises an
							// exception that the catch below turns into AfpInfoException.
							root.Add(
							 from e in temp.Elements()
							 where e.Element("RelationID").Value.Equals(relationId)
							 orderby e.Element("LogDateTime").Value
							 select e);


						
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

		public override void Execute()
		{
			base.Execute();

				writeOperation(RelationId);
		}

		#region constructor
		public ExtractLog()
		{
			RelationId = string.Empty;
			OutputOperationPath = string.Empty;
		}

		public ExtractLog(string relationId, string operationFile)
			: this()
		{
			RelationId = relationId;
			OutputOperationPath = operationFile;
		}
		#endregion
	}
}
