/*
 * Manages schedule settings kept in one XML file: it builds default or loaded setting rows for
 * editing, validates every row, and writes the whole list back. Save is the main path: it runs a
 * license check and a disk-space check, commits the entity, validates the edited rows, swaps them
 * into the stored list, validates the merged list again, writes it, prunes matching change-list
 * entries and rebuilds the next-run list. The check methods share the inherited errorList field
 * and reset it, so callers read errors from it right after a call. New or Edit must run on the
 * same instance before Save, because they set the mode Save branches on.
 */
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Schedule.Biz.Entities;
using Privano.Neo.Schedule.Biz.Resources;
using Privano.Neo.Schedule.Da;
using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Schema;

namespace Privano.Neo.Schedule.Biz
{
	/// <summary>
	/// One instance carries the mode chosen by New or Edit and the last license result, so a
	/// New/Edit call followed by Save must use the same object.
	/// </summary>
	public class Setting : BusinessLogics
	{
		/// <summary>
		/// Set to true only by GetSettingList when its validation pass finds errors; nothing in
		/// this class sets it back to false.
		/// </summary>
		public bool IsValidateError
		{
			get
			{
				return this._IsValidateError;
			}
			set
			{
				this._IsValidateError = value;
			}
		}

		/// <summary>
		/// DataSet.Copy copies both schema and rows, so changes to the returned entity do not reach
		/// the rows of the one passed in.
		/// </summary>
		public SettingEntities Copy(SettingEntities entity)
		{
			return new SettingEntities(((DataSet)entity.GetSource()).Copy());
		}

		/// <summary>
		/// Reads the whole list, keeps the row whose Protocol, Flow, User, File and Schedule all
		/// match, and wraps it in an Edit-mode entity. If the read fails, the first recorded error
		/// is shown and an empty entity comes back.
		/// </summary>
		public Entity Edit(string protocol, string user, string file, string flow, string schedule)
		{
			Logging.DebugBegan();
			DataSet dataSet = this.InitialSetting();
			// This overload also returns true when the file reads fine but no row matches, so the
			// row count has to be checked separately.
			if (this.GetSettingList(dataSet, protocol, user, file, flow, schedule))
			{
				// After the message, processing goes on, so the caller still gets an Edit-mode
				// entity, here over an empty table.
				if (dataSet.Tables[0].Rows.Count <= 0)
				{
					string code = "10204057";
					string errorMessages = this.getErrorMessages(code, new string[]
					{
						flow,
						schedule
					});
					Setting.PutError(code, new string[]
					{
						flow,
						schedule
					});
					Common.ShowMessageError(errorMessages, Statements.TitleScheduleSetting.ToString());
				}
				SettingEntities settingEntities = new SettingEntities(dataSet);
				settingEntities.Initialize();
				settingEntities.Mode = "Edit";
				// Save looks at this field, not at the entity's Mode, when it decides whether
				// stored rows get replaced.
				this._Mode = "Edit";
				return settingEntities;
			}
			// The loop stops after its first pass, so only the first error collected by
			// GetSettingList is shown.
			foreach (ErrorInfo errorInfo in this.errorList)
			{
				Common.ShowMessageError(errorInfo.ErrorMessage, Statements.TitleScheduleSetting.ToString());
				break;
			}
			return new SettingEntities();
		}

		/// <summary>
		/// Builds a single default row by column position: 0 Protocol, 1 Flow, 2 User, 3 File, 4
		/// Schedule, 5 period begin, 10 interval, 15 receive type. The table's other columns are
		/// left as they are when InitialSetting creates the table.
		/// </summary>
		public Entity New(string protocol, string user, string file, string flow)
		{
			DataSet dataSet = this.InitialSetting();
			DataRow dataRow = dataSet.Tables[0].NewRow();
			dataRow[0] = protocol;
			dataRow[1] = flow;
			dataRow[2] = user;
			// The comparison ignores case, but the value is stored as given. "box" stays "box",
			// and anything not equal to BOX becomes empty.
			if (!file.ToUpper().Equals("BOX"))
			{
				file = string.Empty;
			}
			dataRow[3] = file;
			dataRow[4] = string.Empty;
			// Formatting with a midnight time and parsing back drops the time of day, so the
			// period starts at 00:00:00 today (for example, 14:35 becomes 00:00).
			DateTime value = DateTime.Parse(DateTime.Now.ToString("yyyy/MM/dd 00:00:00"));
			dataRow[5] = value;
			dataRow[10] = "Daily";
			// CheckScheduleSetting requires ReceiveType "Start" for JX and rejects it for KTF. A
			// new JX row gets it here, so it passes that check by default.
			if (protocol.Equals(Common.Protocol.JX.ToString()))
			{
				dataRow[15] = "Start";
			}
			dataSet.Tables[0].Rows.Add(dataRow);
			SettingEntities settingEntities = new SettingEntities(dataSet);
			settingEntities.Mode = "New";
			this._Mode = "New";
			return settingEntities;
		}

		/// <summary>
		/// Returns an empty list on success. Otherwise it returns the errors of whichever step
		/// failed: license, disk space, validation, read or write.
		/// </summary>
		public ErrorList Save(Entity entity)
		{
			Logging.DebugBegan();
			string empty = string.Empty;
			string empty2 = string.Empty;
			string empty3 = string.Empty;
			ErrorList errorList = new ErrorList();
			try
			{
				// CheckExpiration adds its error to this.errorList, so that list is returned
				// instead of the local one.
				if (!this.CheckExpiration())
				{
					return this.errorList;
				}
				// This path returns the local list, which holds only the disk-space error with
				// element name "Write".
				if (Common.GetInstance().CheckDiskFull())
				{
					empty = "10204051";
					empty2 = "Write";
					empty3 = Statements.MessageOfDiskFull;
					errorList.Add(new ErrorInfo(string.Empty, empty3, empty, string.Empty, string.Empty, new string[]
					{
						empty2
					}));
					return errorList;
				}
				((SettingEntities)entity).Commit();
				DataSet dataSet = (DataSet)entity.GetSource();
				DataRow dataRow = dataSet.Tables[0].Rows[0];
				// Flow, User, File and Schedule are read before validation, because
				// CheckScheduleSetting rewrites the DataSet and clears Flow on BOX rows. That
				// leaves the log message below with the values as entered.
				string text = dataRow[1].ToString();
				string text2 = dataRow[2].ToString();
				string text3 = dataRow[3].ToString();
				string text4 = dataRow[4].ToString();
				errorList.Clear();
				// Entry-check mode keeps every row in the DataSet even when it has errors, so the
				// edited rows survive to the merge step once this first pass succeeds.
				errorList = this.CheckValidation(dataSet, true);
				if (errorList.Count > 0)
				{
					return errorList;
				}
				// A missing settings file gives true with an empty table, so a first Save starts
				// from an empty list.
				DataSet dataSet2 = this.InitialSetting();
				if (!this.GetSettingList(dataSet2))
				{
					return this.errorList;
				}
				// In Edit mode, stored rows with the same five key values are deleted, so the
				// merged edited row replaces them instead of duplicating them. In New mode nothing
				// is removed, and an existing key is caught as a duplicate during the second
				// validation.
				if (!this._Mode.Equals("New") && this._Mode.Equals("Edit"))
				{
					foreach (DataRow dataRow2 in dataSet.Tables[0].Rows)
					{
						DataView dataView = new DataView(dataSet2.Tables[0]);
						// Single quotes are doubled to keep each value a valid RowFilter string
						// literal. For example, O'Hara becomes 'O''Hara'.
						dataView.RowFilter = string.Format("Protocol='{0}' AND Flow ='{1}' AND User ='{2}' AND File ='{3}' AND Schedule ='{4}'", new object[]
						{
							dataRow2["Protocol"].ToString().Replace("'", "''"),
							dataRow2["Flow"].ToString().Replace("'", "''"),
							dataRow2["User"].ToString().Replace("'", "''"),
							dataRow2["File"].ToString().Replace("'", "''"),
							dataRow2["Schedule"].ToString().Replace("'", "''")
						});
						foreach (object obj2 in dataView)
						{
							((DataRowView)obj2).Delete();
						}
					}
				}
				// Merge adds the edited rows to the remaining stored rows, so the DataSet written
				// next holds the complete list.
				dataSet2.Merge(dataSet);
				// The merged list is validated again as a whole. CheckDuplicateSchedule compares
				// each row only with rows accepted before it, so two rows with the same key show
				// up as a duplicate error on the second one.
				this.errorList = this.CheckValidation(dataSet2, true);
				if (this.errorList.Count > 0)
				{
					return this.errorList;
				}
				// SetSettingList rethrows write failures, so they end up in the catch below rather
				// than in this branch.
				if (!this.SetSettingList(dataSet2))
				{
					return this.errorList;
				}
				Watch watch = new Watch();
				DataSet dataSet3 = watch.InitialChangeList();
				// Change-list entries for the saved row's five key values are removed, and the
				// change list is written back only when the delete call reports true.
				if (watch.GetChangeList(dataSet3))
				{
					using (DataView dataView2 = new DataView(dataSet.Tables["Setting"]))
					{
						if (watch.DeleteChangeListDataSetExecute(dataSet3, Common.TryParseString(dataView2[0]["Protocol"]), Common.TryParseString(dataView2[0]["User"]), Common.TryParseString(dataView2[0]["File"]), Common.TryParseString(dataView2[0]["Flow"]), Common.TryParseString(dataView2[0]["Schedule"]), false))
						{
							watch.SetChangeList(dataSet3);
						}
					}
				}
				// The next-run list is rebuilt from the full merged settings, not only the edited
				// row, and then written.
				NextList nextList = new NextList();
				DataSet dataSet4 = nextList.InitialNextList();
				nextList.MakeNextList(dataSet4, dataSet2);
				nextList.SetNextList(dataSet4);
				string flowName = this.GetFlowName(text, text2, text3);
				Setting.PutInfo("10204001", new string[]
				{
					flowName,
					text4
				});
			}
			catch (Exception ex)
			{
				// Any exception, including one from the write, becomes a single error with element
				// name "Write", appended to this.errorList.
				empty = "10204051";
				empty2 = "Write";
				empty3 = ex.Message;
				this.errorList.Add(new ErrorInfo(string.Empty, empty3, empty, string.Empty, string.Empty, new string[]
				{
					empty2
				}));
			}
			// When every step succeeds, this.errorList holds the empty result of the last
			// validation, which callers read as success.
			return this.errorList;
		}

		/// <summary>
		/// Returns true when the setting file is absent or its time can't be read. Otherwise it
		/// returns false when IsLicenseExpired reports expiry; in that case it also clears the
		/// static BusinessLogic.isEntryCheck flag and adds an error tagged "License".
		/// </summary>
		public bool CheckExpiration()
		{
			Logging.DebugBegan();
			bool result = true;
			string item = "License";
			DateTime lastUpdated = this.GetLastUpdated();
			// MaxValue is the value GetLastUpdated returns for a missing or unreadable file, and
			// it means there is nothing to check.
			if (DateTime.MaxValue == lastUpdated)
			{
				return true;
			}
			if (this.IsLicenseExpired(lastUpdated))
			{
				BusinessLogic.isEntryCheck = false;
				string code = "10204055";
				string errorMessages = this.getErrorMessages(code, new string[]
				{
					string.Empty
				});
				this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
				{
					item
				}));
				BusinessLogic.putError(code, new string[]
				{
					string.Empty
				});
				result = false;
			}
			return result;
		}

		private DateTime GetLastUpdated()
		{
			Logging.DebugBegan();
			string neoRoot = Common.GetNeoRoot();
			// The path is the Neo root, then the schedule settings folder, then the settings file
			// name, joined with backslashes.
			string path = string.Format("{0}\\{1}\\{2}", neoRoot, Privano.Neo.Schedule.Da.Utility.SETTING_PATH_SCHEDULE, Privano.Neo.Schedule.Da.Utility.FILENAME_SCHEDULE_SETTING);
			DateTime result;
			try
			{
				FileInfo fileInfo = new FileInfo(path);
				if (!fileInfo.Exists)
				{
					result = DateTime.MaxValue;
				}
				else
				{
					// LastWriteTime is in local time, which matches the local install date it is
					// later compared with.
					result = fileInfo.LastWriteTime;
				}
			}
			catch (Exception ex)
			{
				Logging.DebugException(ex);
				result = DateTime.MaxValue;
			}
			return result;
		}

		/// <summary>
		/// A license result of 0 or below means not expired, 1 means expired only when the settings
		/// file was last written on a day before the install date, and anything above 1 always
		/// means expired.
		/// </summary>
		private bool IsLicenseExpired(DateTime dt)
		{
			Logging.DebugBegan();
			bool result = false;
			// If GetLicense throws, _licenseResult keeps its previous value, 0 on a fresh
			// instance, which counts as not expired.
			this.GetLicense();
			if (this._licenseResult >= 1)
			{
				if (this._licenseResult == 1)
				{
					// Comparing yyyyMMdd integers compares calendar days only, so the time of day
					// is ignored. An install date of MinValue can never be later, so a missing
					// install date never counts as expired.
					if (int.Parse(dt.ToString("yyyyMMdd")) < int.Parse(this.GetInstallDate().ToString("yyyyMMdd")))
					{
						result = true;
					}
				}
				else
				{
					result = true;
				}
			}
			return result;
		}

		private void GetLicense()
		{
			Logging.DebugBegan();
			try
			{
				License license = new License();
				int num;
				// Only the return value is kept; the out value is ignored.
				this._licenseResult = license.GetLicenseInformation(1, out num);
			}
			catch (Exception ex)
			{
				Logging.DebugException(ex);
			}
		}

		private DateTime GetInstallDate()
		{
			Logging.DebugBegan();
			// When the setting is empty or can't be parsed, the result is DateTime.MinValue.
			string systemSettings = Common.GetSystemSettings("InstallDate");
			if (systemSettings.Equals(string.Empty))
			{
				return DateTime.MinValue;
			}
			DateTime result = DateTime.MinValue;
			DateTime.TryParse(systemSettings, out result);
			return result;
		}

		/// <summary>
		/// Reads the list with no row validation and no schema check.
		/// </summary>
		public bool GetSettingList(DataSet dsSetting)
		{
			Logging.DebugBegan();
			return this.GetSettingList(dsSetting, false, false);
		}

		/// <summary>
		/// Fills dsSetting from the settings file. It returns true when the file is missing
		/// (dsSetting is left untouched), false when the schema check fails or reading throws, and
		/// true otherwise. Errors reported by Read are recorded in this.errorList but still lead to
		/// a true result.
		/// </summary>
		public bool GetSettingList(DataSet dsSetting, bool bIsValidate, bool isSchemaCheck)
		{
			Logging.DebugBegan();
			ErrorList errorList = this.createErrorList();
			string empty = string.Empty;
			string empty2 = string.Empty;
			string empty3 = string.Empty;
			// The shared list is cleared first, so only errors from this call are in it when the
			// method returns.
			this.errorList.Clear();
			Privano.Neo.Schedule.Da.Setting setting = new Privano.Neo.Schedule.Da.Setting();
			if (!File.Exists(setting.Location))
			{
				return true;
			}
			if (isSchemaCheck && !this.CheckXml())
			{
				return false;
			}
			try
			{
				errorList = setting.Read(dsSetting);
				foreach (ErrorInfo errorInfo in errorList)
				{
					empty = "10204053";
					// Each error reported by Read is re-coded, keeping its first element name as
					// the element reference.
					empty2 = errorInfo.ElementNames[0];
					empty3 = this.getErrorMessages(empty, new string[]
					{
						errorInfo.ErrorMessage
					});
					this.errorList.Add(new ErrorInfo(string.Empty, empty3, empty, string.Empty, string.Empty, new string[]
					{
						empty2
					}));
					Setting.PutError(empty, new string[]
					{
						empty3
					});
				}
			}
			catch (Exception ex)
			{
				empty = "10204053";
				empty2 = "Read";
				empty3 = this.getErrorMessages(empty, new string[]
				{
					ex.Message
				});
				this.errorList.Add(new ErrorInfo(string.Empty, empty3, empty, string.Empty, string.Empty, new string[]
				{
					empty2
				}));
				Setting.PutError(empty, new string[]
				{
					ex.Message
				});
				return false;
			}
			// Validation in non-entry mode removes rows with errors from dsSetting itself, so the
			// caller gets only valid rows plus the IsValidateError flag.
			if (bIsValidate)
			{
				errorList = this.CheckValidation(dsSetting, false);
				if (0 < errorList.Count)
				{
					this.IsValidateError = true;
				}
			}
			return true;
		}

		/// <summary>
		/// Merges into dsSetting the stored rows that match all five key values. It returns the
		/// read result, which is true even when no row matched.
		/// </summary>
		public bool GetSettingList(DataSet dsSetting, string protocol, string user, string file, string flow, string schedule)
		{
			bool flag = false;
			DataSet dataSet = this.InitialSetting();
			flag = this.GetSettingList(dataSet, false, false);
			if (flag)
			{
				DataTable table = dataSet.Tables[0];
				string filterExpression = Utility.QualifyWhereCondition("Protocol = '{0}' AND Flow = '{1}' AND User = '{2}' AND File = '{3}' AND Schedule = '{4}'", new string[]
				{
					protocol,
					flow,
					user,
					file,
					schedule
				});
				DataRow[] array = table.Select(filterExpression);
				if (array.Length > 0)
				{
					// The matching rows come from a temporary DataSet that is disposed just below.
					// Merge brings their values into dsSetting.
					dsSetting.Merge(array);
					flag = true;
				}
			}
			dataSet.Dispose();
			return flag;
		}

		/// <summary>
		/// Without a flow, rows are matched on Protocol, User and File; with a flow, on Protocol
		/// and Flow only. Read errors leave the table empty and give an empty list, and exceptions
		/// are logged, so the result may be empty or partial.
		/// </summary>
		public ArrayList GetScheduleNames(string protocol, string flow, string user, string file)
		{
			Logging.DebugBegan();
			ArrayList arrayList = new ArrayList();
			DataSet dataSet = new DataSet();
			try
			{
				dataSet = this.InitialSetting();
				this.GetSettingList(dataSet, false, false);
				DataTable table = dataSet.Tables[0];
				string filterExpression;
				if (string.IsNullOrEmpty(flow))
				{
					filterExpression = Utility.QualifyWhereCondition("Protocol = '{0}' AND User = '{1}' AND File = '{2}'", new string[]
					{
						protocol,
						user,
						file
					});
				}
				else
				{
					filterExpression = Utility.QualifyWhereCondition("Protocol = '{0}' AND Flow = '{1}'", new string[]
					{
						protocol,
						flow
					});
				}
				foreach (DataRow dataRow in table.Select(filterExpression))
				{
					arrayList.Add(dataRow["Schedule"]);
				}
			}
			catch (Exception ex)
			{
				Logging.DebugException(ex);
			}
			finally
			{
				dataSet.Dispose();
			}
			return arrayList;
		}

		/// <summary>
		/// Writes the whole DataSet through the data-access layer. It returns true on success and
		/// rethrows any exception, so it never returns false.
		/// </summary>
		public bool SetSettingList(DataSet dsSetting)
		{
			Logging.DebugBegan();
			bool result = false;
			try
			{
				new Privano.Neo.Schedule.Da.Setting().Write(dsSetting);
				result = true;
			}
			catch (Exception ex)
			{
				throw ex;
			}
			return result;
		}

		/// <summary>
		/// Every method here works on Tables[0] of the DataSet this returns.
		/// </summary>
		public DataSet InitialSetting()
		{
			return new Privano.Neo.Schedule.Da.Setting().CreateSetting();
		}

		/// <summary>
		/// Replaces the shared error list, then validates the settings file against the schema.
		/// Each schema error is added by checkEverySchemaError, and the result is false when at
		/// least one was added.
		/// </summary>
		public bool CheckXml()
		{
			Logging.DebugBegan();
			bool result = true;
			this.errorList = this.createErrorList();
			this.checkXmlSchema();
			if (this.errorList != null && 0 < this.errorList.Count)
			{
				result = false;
			}
			return result;
		}

		public ErrorList CheckSchema()
		{
			Logging.DebugBegan();
			this.CheckXml();
			return this.errorList;
		}

		/// <summary>
		/// Loads the flow index (Settings/Setting elements with Name and User children) and runs
		/// the row checks. It returns a separate list with the errors, and this.errorList keeps the
		/// same errors for callers that read the field.
		/// </summary>
		public ErrorList CheckValidation(DataSet dsSetting, bool bIsEntryCheck)
		{
			Logging.DebugBegan();
			ErrorList errorList = new ErrorList();
			this.errorList = this.createErrorList();
			XDocument xdocument = new Afp.DataAccess.AfpDa().CheckIndex();
			this.errorList.Clear();
			// This call can also change dsSetting: it may clear Flow on BOX rows and, when
			// bIsEntryCheck is false, it drops rows that have errors.
			this.CheckScheduleSetting(dsSetting, xdocument, bIsEntryCheck);
			if (this.errorList != null && 0 < this.errorList.Count)
			{
				errorList.AddRange(this.errorList);
			}
			xdocument = null;
			return errorList;
		}

		/// <summary>
		/// Checks each row's fields and records every problem in this.errorList and the log. Rows
		/// are collected in a fresh DataSet: all rows in entry-check mode, only error-free rows
		/// otherwise. At the end dsSetting is replaced with that set.
		/// </summary>
		private void CheckScheduleSetting(DataSet dsSetting, XDocument flowIndex, bool bIsEntryCheck)
		{
			Logging.DebugBegan();
			string code = "";
			string text = "";
			string errorMessages = "";
			string text2 = "";
			string item = "";
			string item2 = "";
			string item3 = "";
			string item4 = "";
			string item6 = "";
			// This set collects accepted rows and is also what each later row is checked against
			// for duplicates.
			DataSet dataSet = this.InitialSetting();
			try
			{
				string item7 = string.Empty;
				bool flag = false;
				// This static flag is shared by every business-logic instance, not just this one.
				BusinessLogics.IsEntryCheck = bIsEntryCheck;
				// Used only to turn a field name into a control name for each error.
				SettingEntities settingEntities = new SettingEntities();
				foreach (DataRow dataRow in dsSetting.Tables[0].Rows)
				{
					flag = false;
					text2 = dataRow[0].ToString();
					item = dataRow[1].ToString();
					item2 = dataRow[2].ToString();
					item3 = dataRow[3].ToString();
					item4 = dataRow[4].ToString();
					// Display name used in most error messages; it is built from flow, user and
					// file before any field is changed.
					item6 = this.GetFlowName(item, item2, item3);
					// An empty protocol is an error. For "none" in any case the user check is
					// skipped, and any other protocol needs a user that is neither empty nor the
					// no-file placeholder.
					if (string.IsNullOrEmpty(text2))
					{
						code = "10204101";
						text = "Protocol";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4,
							text
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							text
						});
						flag = true;
					}
					else if (!text2.ToLower().Equals("none"))
					{
						if (string.IsNullOrEmpty(item2))
						{
							code = "10205101";
							text = "User";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								text
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								text
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								text
							});
							flag = true;
						}
						else if (item2.Equals(Statements.NoFileOfFlow.ToString()))
						{
							code = "10205101";
							text = "User";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								text
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								text
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								text
							});
							flag = true;
						}
					}
					// For BOX rows, Flow is cleared in the row itself, and a user, if given, must
					// have no prohibited characters and exist as a JX user. For other rows, Flow
					// is required and must have no prohibited characters, and the user must be in
					// the flow index.
					if (item3.ToUpper().Equals("BOX"))
					{
						if (!string.IsNullOrEmpty(item))
						{
							dataRow[1] = string.Empty;
							item = string.Empty;
						}
						if (!string.IsNullOrEmpty(item2))
						{
							if (this.containsProhibitedCharacters(item2))
							{
								code = "10204112";
								text = "User";
								errorMessages = this.getErrorMessages(code, new string[]
								{
									item6,
									item4,
									item2
								});
								this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
								{
									text
								}));
								Setting.PutError(code, new string[]
								{
									item6,
									item4,
									text
								});
								flag = true;
							}
							else if (!Common.IsExistJXUser(item2))
							{
								code = "10204153";
								text = "User";
								errorMessages = this.getErrorMessages(code, new string[]
								{
									item2,
									item4
								});
								this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
								{
									this.getControlName(settingEntities, text)
								}));
								Setting.PutError(code, new string[]
								{
									item2,
									item4,
									text
								});
								flag = true;
							}
						}
					}
					else
					{
						if (string.IsNullOrEmpty(item))
						{
							code = "10204101";
							text = "Flow";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								text
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								text
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								text
							});
							flag = true;
						}
						else if (this.containsProhibitedCharacters(item))
						{
							code = "10204111";
							text = "Flow";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								text
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								text
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								text
							});
							flag = true;
						}
						if (!this.IsExistUser(flowIndex, item2))
						{
							code = "10204153";
							text = "User";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item2,
								item4
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								this.getControlName(settingEntities, text)
							}));
							Setting.PutError(code, new string[]
							{
								item2,
								item4,
								text
							});
							flag = true;
						}
					}
					// An empty flow passes both checks, so BOX rows, whose flow was just cleared,
					// always pass here. Otherwise the flow must exist, and it must also belong to
					// the row's user.
					if (!this.IsExistFlow(flowIndex, item))
					{
						code = "10204152";
						text = "Flow";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item,
							item4
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item,
							item4
						});
						flag = true;
					}
					else if (!this.IsCheckValidateFlow(flowIndex, item2, item3, item))
					{
						code = "10204155";
						text = "Flow";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item,
							item4,
							item2
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item,
							item4,
							item2
						});
						flag = true;
					}
					// The schedule name is required, must have no prohibited characters, and must
					// not repeat the key of a row already accepted in this pass.
					if (string.IsNullOrEmpty(item4))
					{
						code = "10204101";
						text = "Schedule";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4,
							text
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							text
						});
						flag = true;
					}
					else if (this.containsProhibitedCharacters(item4))
					{
						code = "10204114";
						text = "Schedule";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							text
						});
						flag = true;
					}
					else if (!this.CheckDuplicateSchedule(dataSet, text2, item, item2, item3, item4))
					{
						code = "10204151";
						text = "Schedule";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							text
						});
						flag = true;
					}
					// Columns 5 and 6 are cast directly. A value that isn't a DateTime throws into
					// the catch below, which ends the loop, so no later rows are checked or kept.
					DateTime dateTime = (DateTime)dataRow[5];
					DateTime dateTime2 = (DateTime)dataRow[6];
					if (dateTime > dateTime2)
					{
						code = "10204154";
						text = "PeriodBegin";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4,
							dateTime.ToString("yyyy/MM/dd"),
							dateTime2.ToString("yyyy/MM/dd")
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							dateTime.ToString("yyyy/MM/dd"),
							dateTime2.ToString("yyyy/MM/dd")
						});
						flag = true;
					}
					// Column 10 decides which detail column the switch checks: Weekly uses 11,
					// Monthly 12, Date 13. Any other value, such as Daily, needs no detail column.
					item7 = dataRow[10].ToString();
					if (string.IsNullOrEmpty(item7))
					{
						code = "10204101";
						text = "Interval";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4,
							text
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							text
						});
						flag = true;
					}
					switch (item7)
					{
					case "Weekly":
						item7 = dataRow[11].ToString();
						if (string.IsNullOrEmpty(item7))
						{
							code = "10204101";
							text = "ExecutionWeek";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								text
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								this.getControlName(settingEntities, text)
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								text
							});
							flag = true;
						}
						else if (Setting.WeeklyInitialArray.Equals(item7))
						{
							code = "10204101";
							text = "ExecutionWeek";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								text
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								this.getControlName(settingEntities, text)
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								text
							});
							flag = true;
						}
						else if (!this.IsCheckWeeklyArray(item7))
						{
							code = "10204119";
							text = "ExecutionWeek";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								item7
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								this.getControlName(settingEntities, text)
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								item7
							});
							flag = true;
						}
						break;
					case "Monthly":
						item7 = dataRow[12].ToString();
						if (string.IsNullOrEmpty(item7))
						{
							code = "10204101";
							text = "ExecutionDay";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								text
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								this.getControlName(settingEntities, text)
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								text
							});
							flag = true;
						}
						else if (!this.IsCheckExecutionDay(item7))
						{
							code = "10204115";
							text = "ExecutionDay";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								item7
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								this.getControlName(settingEntities, text)
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								item7
							});
							flag = true;
						}
						break;
					case "Date":
						item7 = dataRow[13].ToString();
						if (string.IsNullOrEmpty(item7))
						{
							code = "10204101";
							text = "SpecifiedDate";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								text
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								this.getControlName(settingEntities, text)
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								text
							});
							flag = true;
						}
						else if (!this.IsCheckSpecifiedDate(item7))
						{
							code = "10204116";
							text = "SpecifiedDate";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								item7
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								this.getControlName(settingEntities, text)
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								item7
							});
							flag = true;
						}
						else if (!this.IsCheckPeriodSpecifiedDate(item7, dateTime, dateTime2))
						{
							code = "10204118";
							text = "SpecifiedDate";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								item7
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								this.getControlName(settingEntities, text)
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								item7
							});
							flag = true;
						}
						break;
					}
					// Execution time in column 14 is required for every interval.
					item7 = dataRow[14].ToString();
					if (string.IsNullOrEmpty(item7))
					{
						code = "10204101";
						text = "ExecutionTime";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4,
							text
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							text
						});
						flag = true;
					}
					else if (!this.IsCheckExecutionTime(item7))
					{
						code = "10204117";
						text = "ExecutionTime";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4,
							item7
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							item7
						});
						flag = true;
					}
					// Receive type in column 15 is required. KTF rows must not use "Start", JX
					// rows must use "Start", and any other protocol accepts any non-empty value.
					item7 = dataRow[15].ToString();
					if (string.IsNullOrEmpty(item7))
					{
						code = "10204101";
						text = "ReceiveType";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4,
							text
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							text
						});
						flag = true;
					}
					else if (text2.Equals(Common.Protocol.KTF.ToString()))
					{
						if (item7.Equals("Start"))
						{
							code = "10204156";
							text = "ReceiveType";
							errorMessages = this.getErrorMessages(code, new string[]
							{
								item6,
								item4,
								text2,
								item2,
								text
							});
							this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
							{
								this.getControlName(settingEntities, text)
							}));
							Setting.PutError(code, new string[]
							{
								item6,
								item4,
								text2,
								item2,
								text
							});
							flag = true;
						}
					}
					else if (text2.Equals(Common.Protocol.JX.ToString()) && !item7.Equals("Start"))
					{
						code = "10204156";
						text = "ReceiveType";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4,
							text2,
							item2,
							text
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							text2,
							item2,
							text
						});
						flag = true;
					}
					item7 = dataRow[16].ToString();
					if (string.IsNullOrEmpty(item7))
					{
						code = "10204101";
						text = "ErrorSettings";
						errorMessages = this.getErrorMessages(code, new string[]
						{
							item6,
							item4,
							text
						});
						this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[]
						{
							this.getControlName(settingEntities, text)
						}));
						Setting.PutError(code, new string[]
						{
							item6,
							item4,
							text
						});
						flag = true;
					}
					// In entry-check mode every row is kept even with errors; otherwise only rows
					// with no errors are kept.
					if (bIsEntryCheck)
					{
						dataSet.Tables[0].ImportRow(dataRow);
					}
					else if (!flag)
					{
						dataSet.Tables[0].ImportRow(dataRow);
					}
				}
			}
			catch (Exception ex)
			{
				// This error has no element name. Rows handled before the exception stay in the
				// accepted set, and the failing row and those after it do not.
				code = "10204053";
				errorMessages = this.getErrorMessages(code, new string[]
				{
					ex.Message
				});
				this.errorList.Add(new ErrorInfo(string.Empty, errorMessages, code, string.Empty, string.Empty, new string[0]));
				Setting.PutError(code, new string[]
				{
					ex.Message
				});
			}
			// The caller's DataSet is emptied and refilled, so it now holds exactly the rows
			// accepted above.
			dsSetting.Clear();
			dsSetting.Merge(dataSet);
		}

		/// <summary>
		/// Valid only when there are exactly 7 comma-separated items, each "0" or "1", with at
		/// least one "1". For example, "1,0,0,0,0,0,1" passes, "0,0,0,0,0,0,0" fails, and "1,0,1"
		/// fails on the count.
		/// </summary>
		private bool IsCheckWeeklyArray(string checkData)
		{
			bool result = false;
			try
			{
				string[] array = checkData.Split(new char[]
				{
					','
				});
				if (array.Length != 7)
				{
					return false;
				}
				Regex regex = new Regex("^[0-1]{1}$");
				bool flag = false;
				bool flag2 = false;
				for (int i = 0; i < array.Length; i++)
				{
					if (!regex.IsMatch(array[i]))
					{
						flag = true;
						break;
					}
					if (array[i].Equals("1"))
					{
						flag2 = true;
					}
				}
				if (flag)
				{
					result = false;
				}
				else if (flag2)
				{
					result = true;
				}
				else
				{
					result = false;
				}
			}
			catch
			{
				result = false;
			}
			return result;
		}

		/// <summary>
		/// Valid when there are at most 24 items and each is exactly two digits with a value from 1
		/// to 31. "05,31" passes, while "5" (one digit), "00" and "32" fail. An empty string splits
		/// into one empty item, which fails the pattern.
		/// </summary>
		private bool IsCheckExecutionDay(string checkData)
		{
			bool result = false;
			try
			{
				string[] array = checkData.Split(new char[]
				{
					','
				});
				if (array.Length > 24)
				{
					return false;
				}
				Regex regex = new Regex("^[0-3]{1}[0-9]{1}$");
				bool flag = true;
				int num = -1;
				for (int i = 0; i < array.Length; i++)
				{
					if (!regex.IsMatch(array[i]))
					{
						flag = false;
						break;
					}
					if (!int.TryParse(array[i], out num))
					{
						flag = false;
						break;
					}
					if (1 > num)
					{
						flag = false;
						break;
					}
					if (31 < num)
					{
						flag = false;
						break;
					}
				}
				result = flag;
			}
			catch
			{
				result = false;
			}
			return result;
		}

		/// <summary>
		/// Valid when there are at most 24 items, each in yyyy/MM/dd shape, and each also parses as
		/// a date in the current culture. A day that fits the shape but not the month, such as 31
		/// in a 30-day month, fails parsing.
		/// </summary>
		private bool IsCheckSpecifiedDate(string checkData)
		{
			bool result = false;
			try
			{
				string[] array = checkData.Split(new char[]
				{
					','
				});
				if (array.Length > 24)
				{
					return false;
				}
				Regex regex = new Regex("^[0-9]{4}/[0-1]{1}[0-9]{1}/[0-3]{1}[0-9]{1}$");
				bool flag = true;
				for (int i = 0; i < array.Length; i++)
				{
					if (!regex.IsMatch(array[i]))
					{
						flag = false;
						break;
					}
					DateTime dateTime;
					if (!DateTime.TryParse(array[i], out dateTime))
					{
						flag = false;
						break;
					}
				}
				result = flag;
			}
			catch
			{
				result = false;
			}
			return result;
		}

		/// <summary>
		/// Each date must parse and fall within begin and end, both ends included. Begin carries
		/// its time of day, so a date on the begin day passes only when begin is at midnight, as
		/// New sets it.
		/// </summary>
		private bool IsCheckPeriodSpecifiedDate(string checkData, DateTime dtBegin, DateTime dtEnd)
		{
			bool result = false;
			try
			{
				string[] array = checkData.Split(new char[]
				{
					','
				});
				bool flag = true;
				for (int i = 0; i < array.Length; i++)
				{
					DateTime dateTime;
					if (!DateTime.TryParse(array[i], out dateTime))
					{
						flag = false;
						break;
					}
					if (dtBegin > dateTime)
					{
						flag = false;
						break;
					}
					if (dtEnd < dateTime)
					{
						flag = false;
						break;
					}
				}
				result = flag;
			}
			catch
			{
				result = false;
			}
			return result;
		}

		/// <summary>
		/// Valid when there are at most 24 items in HH:mm shape and each parses as a time. "23:59"
		/// passes, and "25:00" fits the pattern but fails parsing.
		/// </summary>
		private bool IsCheckExecutionTime(string checkData)
		{
			bool result = false;
			try
			{
				string[] array = checkData.Split(new char[]
				{
					','
				});
				if (array.Length > 24)
				{
					return false;
				}
				Regex regex = new Regex("^[0-2]{1}[0-9]{1}:[0-5]{1}[0-9]{1}$");
				bool flag = true;
				for (int i = 0; i < array.Length; i++)
				{
					if (!regex.IsMatch(array[i]))
					{
						flag = false;
						break;
					}
					DateTime dateTime;
					if (!DateTime.TryParse(array[i], out dateTime))
					{
						flag = false;
						break;
					}
				}
				result = flag;
			}
			catch
			{
				result = false;
			}
			return result;
		}

		/// <summary>
		/// An empty user or the no-file placeholder always passes. Otherwise some Setting element
		/// must have a User value equal to it, compared with case.
		/// </summary>
		private bool IsExistUser(XDocument flowIndex, string user)
		{
			bool result = false;
			if (string.IsNullOrEmpty(user))
			{
				result = true;
			}
			else if (Statements.NoFileOfFlow.Equals(user))
			{
				result = true;
			}
			else if (flowIndex.Element("Settings").Elements("Setting").Where((XElement c) => c.Element("User").Value.Equals(user)).Count<XElement>() > 0)
			{
				result = true;
			}
			return result;
		}

		/// <summary>
		/// An empty flow always passes. Otherwise some Setting element must have a Name equal to
		/// it, compared with case.
		/// </summary>
		private bool IsExistFlow(XDocument flowIndex, string flow)
		{
			bool result = false;
			if (string.IsNullOrEmpty(flow))
			{
				result = true;
			}
			else if (flowIndex.Element("Settings").Elements("Setting").Where((XElement c) => c.Element("Name").Value.Equals(flow)).Count<XElement>() > 0)
			{
				result = true;
			}
			return result;
		}

		/// <summary>
		/// An empty flow or a BOX file always passes. With the placeholder user only the flow name
		/// has to exist; otherwise one Setting element must match both the name and the user.
		/// </summary>
		private bool IsCheckValidateFlow(XDocument flowIndex, string user, string file, string flow)
		{
			bool result = false;
			if (string.IsNullOrEmpty(flow))
			{
				result = true;
				return result;
			}
			if (file.ToUpper().Equals("BOX"))
			{
				result = true;
				return result;
			}
			if (Statements.NoFileOfFlow.Equals(user))
			{
				if (flowIndex.Element("Settings").Elements("Setting").Where((XElement c) => c.Element("Name").Value.Equals(flow)).Count<XElement>() > 0)
				{
					result = true;
				}
			}
			else if (flowIndex.Element("Settings").Elements("Setting").Where((XElement c) => c.Element("Name").Value.Equals(flow) && c.Element("User").Value.Equals(user)).Count<XElement>() > 0)
			{
				result = true;
			}
			return result;
		}

		/// <summary>
		/// Returns false when dsCheck already has a row with the same key. CaseSensitive is turned
		/// off during Select, so the filter ignores case, and Flow, User and Schedule are then
		/// compared again in upper case. For example, stored "Job1" and new "JOB1" with the same
		/// flow and user count as a duplicate.
		/// </summary>
		private bool CheckDuplicateSchedule(DataSet dsCheck, string protocol, string Flow, string User, string File, string schedule)
		{
			bool result = true;
			dsCheck.CaseSensitive = false;
			DataTable table = dsCheck.Tables[0];
			string filterExpression = Utility.QualifyWhereCondition("Protocol = '{0}' And Flow = '{1}' And User = '{2}' And File = '{3}' And Schedule = '{4}'", new string[]
			{
				protocol,
				Flow,
				User,
				File,
				schedule
			});
			DataRow[] array = table.Select(filterExpression);
			if (array.Length > 0)
			{
				for (int i = 0; i < array.Length; i++)
				{
					DataRow dataRow = array[i];
					string text = dataRow[1].ToString().ToUpper();
					string text2 = dataRow[2].ToString().ToUpper();
					string text3 = dataRow[4].ToString().ToUpper();
					if (Flow.ToUpper().Equals(text) && User.ToUpper().Equals(text2) && schedule.ToUpper().Equals(text3))
					{
						result = false;
						break;
					}
				}
			}
			// This sets case sensitivity to true, not to whatever value it had before the call.
			dsCheck.CaseSensitive = true;
			return result;
		}

		/// <summary>
		/// Validates the settings file, found under the executing assembly's folder rather than the
		/// Neo root, against the schema held in the "SettingXsdPath" resource. Reading to the end
		/// fires the handler for each problem. Exceptions such as a missing file are swallowed and
		/// add no error.
		/// </summary>
		private void checkXmlSchema()
		{
			Logging.DebugBegan();
			XmlSchemaSet xmlSchemaSet = new XmlSchemaSet();
			using (Stream resourceStream = Privano.Neo.Schedule.Da.Utility.GetResourceStream("SettingXsdPath"))
			{
				using (XmlReader xmlReader = XmlReader.Create(resourceStream))
				{
					try
					{
						xmlSchemaSet.Add(null, xmlReader);
						XmlReaderSettings xmlReaderSettings = new XmlReaderSettings();
						xmlReaderSettings.ValidationType = ValidationType.Schema;
						xmlReaderSettings.Schemas = xmlSchemaSet;
						xmlReaderSettings.ValidationEventHandler += new ValidationEventHandler(this.checkEverySchemaError);
						string path = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) + "\\" + Privano.Neo.Schedule.Da.Utility.SETTING_PATH_SCHEDULE;
						using (XmlReader xmlReader2 = XmlReader.Create(path + "\\" + Privano.Neo.Schedule.Da.Utility.FILENAME_SCHEDULE_SETTING, xmlReaderSettings))
						{
							while (xmlReader2.Read())
							{
							}
						}
					}
					catch (Exception)
					{
					}
				}
			}
		}

		/// <summary>
		/// Only non-warning events are recorded. Each one adds an error tagged "XmlSchema" and
		/// writes it to the log.
		/// </summary>
		private void checkEverySchemaError(object sender, ValidationEventArgs args)
		{
			Logging.DebugBegan();
			if (args.Severity != XmlSeverityType.Warning)
			{
				this.errorList.Add(new ErrorInfo("XmlSchema", this.getErrorMessages("10204053", new string[]
				{
					args.Message
				}), "10204053", string.Empty, string.Empty, new string[0]));
				Setting.PutError("10204053", new string[]
				{
					args.Message
				});
			}
		}

		public void SetRelationID(string relationId)
		{
			// RelationID is static, so the value is shared by every business-logic instance.
			BusinessLogics.RelationID = relationId;
		}

		/// <summary>
		/// The limit on items in day, date and time lists; the checks use the same value 24 as a
		/// literal.
		/// </summary>
		public const int LIST_COUNT_MAX = 24;

		public const int DATE_MIN = 1;

		public const int DATE_MAX = 31;

		/// <summary>
		/// Equals the threshold used in IsLicenseExpired: a result of exactly 1 compares dates, and
		/// a higher result means expired.
		/// </summary>
		private const int LICENSE_ENABLE_MAX = 1;

		private const int LICENSE_OPTION_MODE = 1;

		/// <summary>
		/// Set by GetLicense and read by IsLicenseExpired. It stays 0 until a license read
		/// succeeds.
		/// </summary>
		private int _licenseResult;

		/// <summary>
		/// An all-days-off week; CheckScheduleSetting treats it as if no week were set.
		/// </summary>
		private const string WeeklyInitialArray = "0,0,0,0,0,0,0";

		private const int ARRAY_COUNT_WEEKLY = 7;

		/// <summary>
		/// Holds "New" or "Edit", set by New or Edit. Save reads it, so one of them has to run
		/// first on the same instance.
		/// </summary>
		private string _Mode;

		private bool _IsValidateError;
	}
}
