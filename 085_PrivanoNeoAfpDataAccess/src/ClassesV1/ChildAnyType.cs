/*
 * Describes one "any" transfer step and runs it by handing an input file, a setting file and
 * parameters to an external launcher. Execute takes the input file name, checks the setting and
 * input files before the run, and writes a failure record if either check fails. Otherwise it
 * names an output file and a matching ".skp" file and starts the launcher. While the launcher
 * runs, a thread-pool watcher polls for an abort request. After the run it judges success from the
 * return code and from the sizes of the output and skip files, then may run the fault or skip
 * action. Both paths end by appending a result record, with the run number the caller passes in.
 */
using System;
using System.IO;
using System.Threading;
using System.Xml.Serialization;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Afp.DataAccess.ClassesV1.Attributes;
using Privano.Neo.Afp.DataAccess.Resources;

namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
	/// <summary>
	/// NeoAmpé§åì∞åjé⁄åjäÓïÍë§ÇÃêeÉNÉâÉX
	/// </summary>
	[XmlInclude(typeof(BranchAction))]
	public class ChildAnyType : ApplicationUnit
	{
		/// <summary>
		/// Outcome of a transfer, built by OR-ing flags: Transferred (1) and Skipped (2) combine to
		/// 3, which equals Both, and None (0) means neither file has data.
		/// </summary>
		protected enum ResultOfTransfering
		{
			None,
			Transferred,
			Skipped,
			Both,
		}	// ResultOfTransfering

		#region Member Fields
		/// <summary>
		/// Launcher for the current run, created anew by each Execute call and read by the watcher
		/// thread when it calls Abort.
		/// </summary>
		private Privano.Neo.AnyConnector.Launcher _any;
		/// <summary>
		/// Set true just before the watcher is queued and false once the launcher returns, which is
		/// the signal that ends the watcher loop.
		/// </summary>
		private bool _isExecuting;
		/// <summary>
		/// Input, output and skip file paths for the current run, shared by Execute and the error
		/// checks.
		/// </summary>
		private string _in;
		private string _out;
		private string _skp;
		protected string _settingPath;
		protected string _parameters;
		/// <summary>
		/// Choose which transfer outcomes hasErrorAfterExecution accepts without reporting an
		/// error.
		/// </summary>
		protected bool _isProcessContinuedWhenNoDataTransferred;
		protected bool _isProcessContinuedWhenAnyDataTransferred;
		#endregion	// Member Fields

		#region Properties
		[XmlElement(Type = typeof(string), IsNullable=true)]
		[IsBinding(true)]
		[BindingTarget("txtSettingPath", BindingTypes.Text)]
		public string SettingPath
		{
			get { return this._settingPath; }
			set
			{
				try
				{
					// The field is assigned only when the base isDifference check reports a
					// change, and every bound property setter here follows this pattern.
					if (this.isDifference(this._settingPath, value))
					{
						this._settingPath = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// SettingPath

		[XmlElement(Type = typeof(string), IsNullable=true)]
		[IsBinding(true)]
		[BindingTarget("txtParameters", BindingTypes.Text)]
		public string Parameters
		{
			get { return this._parameters; }
			set
			{
				try
				{
					if (this.isDifference(this._parameters, value))
					{
						this._parameters = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// Parameters

		[XmlElement(Type = typeof(bool))]
		[IsBinding(true)]
		[BindingTarget("chkIsProcessContinuedWhenNoDataTransferred", BindingTypes.Checked)]
		public bool IsProcessContinuedWhenNoDataTransferred
		{
			get { return this._isProcessContinuedWhenNoDataTransferred; }
			set
			{
				try
				{
					if (this.isDifference(this._isProcessContinuedWhenNoDataTransferred, value))
					{
						this._isProcessContinuedWhenNoDataTransferred = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// IsProcessContinuedWhenNoDataTransferred

		[XmlElement(Type = typeof(bool))]
		[IsBinding(true)]
		[BindingTarget("chkIsProcessContinuedWhenAnyDataTransferred", BindingTypes.Checked)]
		public bool IsProcessContinuedWhenAnyDataTransferred
		{
			get { return this._isProcessContinuedWhenAnyDataTransferred; }
			set
			{
				try
				{
					if (this.isDifference(this._isProcessContinuedWhenAnyDataTransferred, value))
					{
						this._isProcessContinuedWhenAnyDataTransferred = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// IsProcessContinuedWhenAnyDataTransferred

		/// <summary>
		/// Serialized actions, created in the constructor; the bound Is…Active and …ProgramPath
		/// properties below read and write through them, so they must not be null.
		/// </summary>
		[XmlElement(Type = typeof(BranchAction))]
		public BranchAction FaultAction { get; set; }

		[XmlElement(Type = typeof(BranchAction))]
		public BranchAction SkipAction { get; set; }

		/// <summary>
		/// Marked XmlIgnore because the value is already stored inside the serialized FaultAction
		/// element.
		/// </summary>
		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("chkIsFaultActionActive", BindingTypes.Checked)]
		public bool IsFaultActionActive
		{
			get { return this.FaultAction.IsActive; }
			set
			{
				try
				{
					if (this.isDifference(this.FaultAction.IsActive, value))
					{
						this.FaultAction.IsActive = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// IsFaultActionActive

		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("txtFaultProgramPath", BindingTypes.Text)]
		public string FaultActionProgramPath
		{
			get { return this.FaultAction.ProgramPath; }
			set
			{
				try
				{
					if (this.isDifference(this.FaultAction.ProgramPath, value))
					{
						this.FaultAction.ProgramPath = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// FaultActionProgramPath

		/// <summary>
		/// Read-only view of the action's arguments: the setter discards whatever is assigned.
		/// </summary>
		[XmlIgnore]
		public string[] FaultActionProgramArguments
		{
			get { return this.FaultAction.ProgramArguments; }
			protected set
			{
			}	// set
		}	// FaultActionProgramArguments

		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("chkIsSkipActionActive", BindingTypes.Checked)]
		public bool IsSkipActionActive
		{
			get { return this.SkipAction.IsActive; }
			set
			{
				try
				{
					if (this.isDifference(this.SkipAction.IsActive, value))
					{
						this.SkipAction.IsActive = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// IsSkipActionActive

		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("txtSkipProgramPath", BindingTypes.Text)]
		public string SkipActionProgramPath
		{
			get { return this.SkipAction.ProgramPath; }
			set
			{
				try
				{
					if (this.isDifference(this.SkipAction.ProgramPath, value))
					{
						this.SkipAction.ProgramPath = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// SkipActionProgramPath

		[XmlIgnore]
		public string[] SkipActionProgramArguments
		{
			get { return this.SkipAction.ProgramArguments; }
			protected set
			{
			}	// set
		}	// SkipActionProgramArguments
		#endregion	// Properties

		#region Methods
		/// <summary>
		/// Runs the pre-run checks in a fixed order: empty setting path, missing setting file,
		/// empty input path, then missing input file. The else-if chain reports only the first
		/// failure and returns true for it.
		/// </summary>
		private bool hasErrorBeforeExecution()
		{
			Logging.DebugBegan();
			bool returnValue = false;
			// _settingPath and _in must be non-null here, because Equals is called on them; the
			// constructor and Execute set them before this point.
			if (this._settingPath.Equals(string.Empty))
			{
				// 20201700:Ç`ÇmÇeçsÇ»ÇµÇ≈ÇÕÇÕÇmÇeçsì‡ $(1) $(2) ÇÃÉÇÅ[ÉhÇ…ÇÊÇ¡ÇƒÅA $(3) $(4) $(5) $(6) $(7) ÇÃóvàˆÇ™ïsê≥Ç≈Ç∑ÅB $(8)
				StaticData.PutError("20201700", new string[] { this.Parent.Parent.Name, this.Name, this._settingPath, string.Empty, string.Empty, string.Empty, string.Empty });
				returnValue = true;
			}	// if
			else if (!File.Exists(this._settingPath))
			{
				// 20201700:Ç`ÇmÇeçsÇ»ÇµÇ≈ÇÕÇÕÇmÇeçsì‡ $(1) $(2) ÇÃÉÇÅ[ÉhÇ…ÇÊÇ¡ÇƒÅA $(3) $(4) $(5) $(6) $(7) ÇÃóvàˆÇ™ïsê≥Ç≈Ç∑ÅB $(8)
				StaticData.PutError("20201700", new string[] { this.Parent.Parent.Name, this.Name, this._settingPath, string.Empty, string.Empty, string.Empty, string.Empty });
				returnValue = true;
			}	// else if
			else if (this._in.Equals(string.Empty))
			{
				// 20201601:NeoAmpÇ≈ÇÕÅ@$(1) ÅA $(2) ÅAÅm$(3)Ånì‡$(4)ÇÃÉpÉåÅ[É^Ç™ïsê≥Ç≈Ç∑ÅB
				StaticData.PutError("20201601", new string[] { this.Parent.Parent.Name, this.ApplicationType, this.Name, this._in });
				returnValue = true;
			}	// else if
			else if (!File.Exists(this._in))
			{
				// 20201601:NeoAmpÇ≈ÇÕÅ@$(1) ÅA $(2) ÅAÅm$(3)Ånì‡$(4)ÇÃÉpÉåÅ[É^Ç™ïsê≥Ç≈Ç∑ÅB
				StaticData.PutError("20201601", new string[] { this.Parent.Parent.Name, this.ApplicationType, this.Name, this._in });
				returnValue = true;
			}	// else if
			return returnValue;
		}	// hasErrorBeforeExecution()

		/// <summary>
		/// Returns true and reports an error after the run unless the outcome is accepted. Return
		/// codes 1 and 2 always fail. Otherwise only the output and skip files are inspected.
		/// </summary>
		private bool hasErrorAfterExecution()
		{
			Logging.DebugBegan();
			bool returnValue = false;
			// Return codes 1 and 2 are treated as failure at once, without looking at the output
			// files.
			if ((this.ReturnCode == 1) || (this.ReturnCode == 2))
			{
				// 20201700:Ç`ÇmÇeçsÇ»ÇµÇ≈ÇÕÇÕÇmÇeçsì‡ $(1) $(2) ÇÃÉÇÅ[ÉhÇ…ÇÊÇ¡ÇƒÅA $(3) $(4) $(5) $(6) $(7) ÇÃóvàˆÇ™ïsê≥Ç≈Ç∑ÅB $(8)
				StaticData.PutError("20201700", new string[] { this.Parent.Parent.Name, this.Name, this.SettingPath, this._in, this._out, this._skp, this.ReturnCode.ToString() });
				returnValue = true;
			}	// if
			else
			{
				FileInfo fo = new FileInfo(this._out);
				FileInfo fs = new FileInfo(this._skp);
				// A file counts only if it exists and is longer than 0 bytes. For example, a
				// 10-byte output file and an empty skip file give Transferred, while both
				// non-empty give 1|2 = Both.
				ChildAnyType.ResultOfTransfering resultOfTransfering = ChildAnyType.ResultOfTransfering.None;
				if ((fo.Exists) && (0L < fo.Length)) resultOfTransfering |= ChildAnyType.ResultOfTransfering.Transferred;
				if ((fs.Exists) && (0L < fs.Length)) resultOfTransfering |= ChildAnyType.ResultOfTransfering.Skipped;
				// Acceptance table: Transferred always passes, Both passes with the any-data flag,
				// Skipped passes with either flag, and None passes with the no-data flag. Every
				// other combination reports error 20201700.
				if (resultOfTransfering != ChildAnyType.ResultOfTransfering.Transferred)
				{
					if (!((resultOfTransfering == ChildAnyType.ResultOfTransfering.Both) && (this._isProcessContinuedWhenAnyDataTransferred)))
					{
						if (!((resultOfTransfering == ChildAnyType.ResultOfTransfering.Skipped) && ((this._isProcessContinuedWhenNoDataTransferred) || (this._isProcessContinuedWhenAnyDataTransferred))))
						{
							if (!((resultOfTransfering == ChildAnyType.ResultOfTransfering.None) && (this._isProcessContinuedWhenNoDataTransferred)))
							{
								// 20201700:Ç`ÇmÇeçsÇ»ÇµÇ≈ÇÕÇÕÇmÇeçsì‡ $(1) $(2) ÇÃÉÇÅ[ÉhÇ…ÇÊÇ¡ÇƒÅA $(3) $(4) $(5) $(6) $(7) ÇÃóvàˆÇ™ïsê≥Ç≈Ç∑ÅB $(8)
								StaticData.PutError("20201700", new string[] { this.Parent.Parent.Name, this.Name, this.SettingPath, this._in, this._out, this._skp, this.ReturnCode.ToString() });
								returnValue = true;
							}	// if
						}	// if
					}	// if
				}	// if
			}	// else
			return returnValue;
		}	// hasErrorAfterExecution()

		/// <summary>
		/// Watcher run on a thread-pool thread. It polls every WATCH_INTERVAL until the run ends or
		/// an abort is requested, and logs any exception instead of letting it escape the pool
		/// thread.
		/// </summary>
		private void abortAnyTran(Object state)
		{
			Logging.DebugBegan();
			try
			{
				while (true)
				{
					if (!this._isExecuting) break;

					if (StaticData.RequestedAbort)
					{
						// Aborting the launcher ends the run early, and Execute then skips the
						// post-run checks because RequestedAbort is set.
						this._any.Abort();
						break;
					}	// if

					Logging.Debug("Watching AnyConnectorExecution...");
					Thread.Sleep(WATCH_INTERVAL);
				}	// while
				Logging.Debug("...done");
			}	// try
			catch (Exception ex)
			{
				Logging.DebugException(ex);
			}	// catch
		}	// abortAnyTran(*)
		#endregion	// Methods

		#region Constructors
		/// <summary>
		/// Passes typeof(Any) to the base class. By default FaultAction is active and SkipAction is
		/// inactive.
		/// </summary>
		public ChildAnyType()
			: base(typeof(Any))
		{
			this._any = null;
			this._isExecuting = false;
			this._name = string.Empty;
			this._settingPath = string.Empty;
			this._parameters = string.Empty;

			this.IsProcessContinuedWhenNoDataTransferred = false;
			this.IsProcessContinuedWhenAnyDataTransferred = false;

			this.FaultAction = new BranchAction();
			this.FaultAction.IsActive = true;
			this.SkipAction = new BranchAction();
			this.SkipAction.IsActive = false;
		}	// ChildAnyType()

		/// <summary>
		/// Ç›ÇÒçëå`ë§Ç≈óLå¯ÇÊ...
		/// </summary>
		public override void SetFixedValues()
		{
			// Forces the fault action on and fixes the application type, whatever the stored
			// settings say.
			base.SetFixedValues();
			this.FaultAction.IsActive = true;
			this.ApplicationType = Privano.Neo.Afp.DataAccess.Resources.ApplicationTypes.Any;
		}	// SetFixedValues()
		#endregion	// Constructors

		#region Overridden Methods
		public override void RepairValues()
		{
			base.RepairValues();
			// Only SettingPath is trimmed with the shared whitespace set; Parameters is kept as
			// entered.
			this._settingPath = this._settingPath.Trim(StaticData.WhiteSpaceCollapse);
			this.FaultAction.RepairValues();
			this.SkipAction.RepairValues();
		}	// RepairValues()

		/// <summary>
		/// childAnyNumber is copied into all three result records, so the records of several
		/// children can be told apart.
		/// </summary>
		public void Execute(int childAnyNumber)
		{
			base.Execute();
			Logging.DebugBegan();

			string operationDateTime = string.Empty;

			// NeoAmpÉGÉâÅ[
			bool haveNeoAmpError = false;

			// The input file must be known before hasErrorBeforeExecution, which checks it.
			this._in = DataFiles.GetInputDataFileName();
			Logging.Debug(string.Format("ChildAny Execute!! ChildAnyNumber=<{0}>.", childAnyNumber));

			this.doEvents();

			haveNeoAmpError = this.hasErrorBeforeExecution();
			if (haveNeoAmpError)
			{
				// âflîåâªèëÇ´çûÇ›
				using (RecentResult rr = new RecentResult())
				{
					ResultAny result1 = new ResultAny();
					result1.Flow = this.Parent.Parent.Name;
					result1.InputDataFileName = this._in;
					// Position 1 maps to index Any05 and any other position maps to Any12; both
					// result blocks use this mapping.
					result1.Index = (this.Position == 1)
			                    ? Result.IndexType.Any05
				                : Result.IndexType.Any12;
					result1.Name = this.Name;
					result1.SettingPath = this._settingPath;
					result1.Parameters = this.Parameters;
					result1.IsProcessContinuedWhenNoDataTransferrd = this.IsProcessContinuedWhenNoDataTransferred;
					result1.IsProcessContinuedWhenAnyDataTransferrd = this.IsProcessContinuedWhenAnyDataTransferred;
					result1.ExitCode = this.ReturnCode;
					result1.OutputDataFileName = this._out;
					ResultAnyFault result2 = new ResultAnyFault();
					result2.SuccessCodePattern = this.FaultAction.SuccessCodePattern;
					result2.ProgramPath = this.FaultAction.ProgramPath;
					result2.ProgramArguments = ResultExecution.GetProgramArguments(this.FaultAction.ProgramArguments);
					result2.ProgramExitCode = this.FaultAction.ProgramExitCode;
					ResultAnySkip result3 = new ResultAnySkip();
					result3.SuccessCodePattern = this.SkipAction.SuccessCodePattern;
					result3.ProgramPath = this.SkipAction.ProgramPath;
					result3.ProgramArguments = ResultExecution.GetProgramArguments(this.SkipAction.ProgramArguments);
					result3.ProgramExitCode = this.SkipAction.ProgramExitCode;
					result1.ChildAnyNumber = childAnyNumber;
					result2.ChildAnyNumber = childAnyNumber;
					result3.ChildAnyNumber = childAnyNumber;

					// AmpÇÃé¿çsåãâ Ç…åãâ çÄñ⁄Çí«â¡
					rr.ResultAppendAny(result1, result2, result3);
				}	// using

				// On the pre-check failure path the launcher never runs, so ReturnCode and the
				// action fields in the record keep their earlier values and no start time is
				// written.
				this.EndedNormally = false;
			}	// if
			else
			{
				this.doEvents();
				DateTime ns = DateTime.Now;
				this._out = DataFiles.CreateOutputDataFileName(this.Parent.Parent, this.Position, ns);
				// The skip file name is the output file name with ".skp" appended, for example
				// "abc.dat" gives "abc.dat.skp".
				this._skp = string.Format("{0}.skp", this._out);
				Logging.Debug(string.Format("{0} {1} {2} {3} {4}", "AnyTran.exe", this.Parameters, this.SettingPath, this._in, this._out, this._skp));
				this._any = new Privano.Neo.AnyConnector.Launcher();
				this._any.NeoLog = StaticData.Log;
				this._any.StartOnGui = StaticData.Starter.Equals("Gui");
				// The flag must be set before the watcher is queued; otherwise the watcher would
				// see false and return at once.
				this._isExecuting = true;
				ThreadPool.QueueUserWorkItem(new WaitCallback(this.abortAnyTran));
				StaticData.PutProgress(ProgressMessageIds.Transfering, new string[] { this.Parent.Parent.Name, this.Name, this._settingPath, this._in, this._out, this._skp });
				operationDateTime = Common.FormatDateTime(Common.StatementsType.Start, StaticData.Log.OperationDatetime);
				StaticData.GetRealTimeInformation().Preset(this.Parent.Parent, this, string.Format(@"{0}\{1}", Common.GetNeoRoot(), Privano.Neo.Afp.DataAccess.Resources.Index.AnyTranAssembly));
				StaticData.GetRealTimeInformation().SetStarted(this._in, this._out);
				StaticData.GetRealTimeInformation().Write();
				// ReturnCode is read right after this call, so the run is taken to be finished
				// when ExeStart returns; the timestamp passed in is the same one used to name the
				// output file.
				this._any.ExeStart(this._in, this._out, this.SettingPath, this.Parameters, ns.ToString("yyyyMMddHHmmssfff"));
				this.ReturnCode = this._any.ReturnCode;
				this._isExecuting = false;
				Logging.Debug(string.Format("ChildAny Execute End. ReturnCode=<{0}>.", this.ReturnCode));
				this.doEvents();
				// When an abort was requested, the error checks and both actions are skipped, but
				// the end status and progress are still written.
				if (!StaticData.RequestedAbort)
				{
					if (this.hasErrorAfterExecution())
					{
						// ì]ëóé∏îsé ÅAì]ëóñºè¡é∏éûÇÃèàóù
						if (!this.FaultAction.ProgramPath.Equals(string.Empty))
						{
							Logging.Debug(string.Format("ChildAny FaultAction Execute!!  ChildAnyNumber=<{0}>.", childAnyNumber));
							this.FaultAction.Execute(this);
						}	// if
						this.EndedNormally = false;
					}	// if
					if (!StaticData.RequestedAbort)
					{
						try
						{
							// The skip action runs independently of the error result: it needs a
							// non-empty skip file and an active SkipAction.
							FileInfo fileInfoSkip = new FileInfo(this._skp);
							if ((fileInfoSkip.Exists) && (0L < fileInfoSkip.Length))
							{
								if (this.SkipAction.IsActive)
								{
									// ìÆìÆì]ëóåãâ 0åèé_ëóÅAìÆìÆì]ëóñºè¡é∏éûÇÃèàóù
									Logging.Debug(string.Format("ChildAny SkipAction Execute!!  ChildAnyNumber=<{0}>.", childAnyNumber));
									this.SkipAction.Execute(this, true);
								}	// if
							}	// if
						}	// try
						catch (Exception ex)
						{
							Logging.DebugException(ex);
						}	// catch
					}	// if
				}	// if
				this.doEvents();
				// End status is written even after an abort or an error, so the real-time
				// information always closes the run it opened.
				StaticData.GetRealTimeInformation().SetEnded(this._in, this._out, this.ReturnCode);
				StaticData.GetRealTimeInformation().Write();
				StaticData.PutProgress(ProgressMessageIds.Transferred, new string[] { this.Parent.Parent.Name, this.Name, this._settingPath, this._in, this._out, this._skp, this.ReturnCode.ToString() });
			}	// else

			// A result record is written on the launcher path only; the pre-check path already
			// wrote its own record. This one also includes the start time and the times of the
			// fault and skip actions.
			if (!haveNeoAmpError)
			{
				using (RecentResult rr = new RecentResult())
				{
					ResultAny result1 = new ResultAny();
					result1.Flow = this.Parent.Parent.Name;
					result1.StartDateTime = operationDateTime;
					result1.InputDataFileName = this._in;
					result1.Index = (this.Position == 1)
					                ? Result.IndexType.Any05
					                : Result.IndexType.Any12;
					result1.Name = this.Name;
					result1.SettingPath = this._settingPath;
					result1.Parameters = this.Parameters;
					result1.IsProcessContinuedWhenNoDataTransferrd = this.IsProcessContinuedWhenNoDataTransferred;
					result1.IsProcessContinuedWhenAnyDataTransferrd = this.IsProcessContinuedWhenAnyDataTransferred;
					result1.ExitCode = this.ReturnCode;
					result1.OutputDataFileName = this._out;
					ResultAnyFault result2 = new ResultAnyFault();
					result2.StartDateTime = this.FaultAction.StartDateTime;
					result2.EndDateTime = this.FaultAction.EndDateTime;
					result2.SuccessCodePattern = this.FaultAction.SuccessCodePattern;
					result2.ProgramPath = this.FaultAction.ProgramPath;
					result2.ProgramArguments = ResultExecution.GetProgramArguments(this.FaultAction.ProgramArguments);
					result2.ProgramExitCode = this.FaultAction.ProgramExitCode;
					ResultAnySkip result3 = new ResultAnySkip();
					result3.StartDateTime = this.SkipAction.StartDateTime;
					result3.SuccessCodePattern = this.SkipAction.SuccessCodePattern;
					result3.ProgramPath = this.SkipAction.ProgramPath;
					result3.ProgramArguments = ResultExecution.GetProgramArguments(this.SkipAction.ProgramArguments);
					result3.ProgramExitCode = this.SkipAction.ProgramExitCode;
					result3.EndDateTime = this.SkipAction.EndDateTime;
					result1.ChildAnyNumber = childAnyNumber;
					result2.ChildAnyNumber = childAnyNumber;
					result3.ChildAnyNumber = childAnyNumber;

					rr.ResultAppendAny(result1, result2, result3);
				}	// using
			}	// if
			Logging.DebugFinishing();
		}	// Execute(*)
		#endregion	// Overridden Methods
	}	// class ChildAnyType
}	// namespace Privano.Neo.Afp.DataAccess.ClassesV1
