using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;
using System.IO;
using System.Reflection;
using System.Resources;
using System.Text;
using Privano.Neo.Base.Presentation;
using Privano.Neo.Afp.UI.Resources;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.Biz;
using Privano.Neo.Afp.Biz.Entities;
using static Privano.Neo.Afp.Biz.Parameters;
using Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Afp.UI
{
	/// <summary>
	/// Application flow exection window
	/// </summary>
	public partial class frmExecution : frmBindingBase
	{
		#region Constant

		/// <summary>
		/// Maximum number characters of the console string
		/// </summary>
		private const int CONSOLE_TEXT_MAX_SIZE = 34;

		#endregion

		#region Delegates

		/// <summary>
		/// Delegate that judges whether other job is progressing
		/// </summary>
		public delegate bool IsWaitingCallback();

		/// <summary>
		/// Delegate that performs processing at the time of Load
		/// </summary>
		public delegate void LoadCallback();

		/// <summary>
		/// Delegate that performs processing at the time of UnLoad
		/// </summary>
		public delegate void UnloadCallback();

		#endregion

		#region Class Variables

		/// <summary>
		/// Drawing entity of this window
		/// </summary>
		private ExecutionEntity _entity;

		/// <summary>
		/// Application flow execution processing object
		/// </summary>
		private ApplicationFlowBiz _biz;

		/// <summary>
		/// Application flow execution control object
		/// </summary>
		private ControlBiz _afc;

		/// <summary>
		/// Application flow execution data access object
		/// </summary>
		private ApplicationFlow _af;

		/// <summary>
		/// Mouse pointer
		/// </summary>
		private Cursor _defaultCursor;

		/// <summary>
		/// HelpProvider object
		/// </summary>
		private HelpProvider _helpProvider;

		/// <summary>
		/// Type of application flow to execute
		/// </summary>
		private ApplicationFlowTypes _type;

		/// <summary>
		/// Help resources
		/// </summary>
		private string _helpResource;

		/// <summary>
		/// Delegate that performs processing at the time of Load of this window
		/// </summary>
		private LoadCallback _loadCallback;

		/// <summary>
		/// Delegate that waiting at application flow executable
		/// </summary>
		private IsWaitingCallback _isWaitingCallback;

		/// <summary>
		/// Delegate that performs processing at the time of UnLoad of this window
		/// </summary>
		private UnloadCallback _unloadCallback;

		/// <summary>
		/// 実行の開始日時（RecentResult.xml の Execution の StartDateTime）
		/// </summary>
		private DateTime _startDateTime;

		#endregion

		#region Properties

		/// <summary>
		/// Return code to console
		/// </summary>
		public int ReturnCode { get; protected set; }

		#endregion

		#region Callback Setters

		/// <summary>
		/// Set the delegate called at the time of Load
		/// </summary>
		/// <param name="callback">Delegate</param>
		public void SetLoadCallback(LoadCallback callback)
		{
			this._loadCallback = callback;
		}

		/// <summary>
		/// Set the delegate that judges waiting
		/// </summary>
		/// <param name="callback">Delegate</param>
		public void SetIsWaitingCallback(IsWaitingCallback callback)
		{
			this._isWaitingCallback = callback;
		}

		/// <summary>
		/// Set the delegate called at the time of UnLoad
		/// </summary>
		/// <param name="callback">Delegate</param>
		public void SetUnloadCallback(UnloadCallback callback)
		{
			this._unloadCallback = callback;
		}

		#endregion

		#region Constructors

		/// <summary>
		/// Constructor
		/// </summary>
		public frmExecution()
		{
			// Initialization that difference depending on starter

			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				InitializeComponent();
				this.lblName.Text = String.Empty;
				this.txtInputDataFileName.Text = String.Empty;
				this.txtOutputDataFileName.Text = String.Empty;
			}

			// デリゲートの初期化
			this._helpResource = String.Empty;
			this._isWaitingCallback = null;
			this._loadCallback = null;
			this._unloadCallback = null;

			// インスタンスメンバの初期化
			this._entity = null;
			this._type = ApplicationFlowTypes.SystemUnknown;	// Unknown flow to send/receive
			this.ReturnCode = 0;
		}

		/// <summary>
		/// Constructor (Send/Receive)
		/// </summary>
		public frmExecution(ControlBiz control) :
			this()
		{
			// インスタンスメンバの生成
			this._afc = control;

			// コントロールオブジェクトが決定したときを選択する
			this._afc.DecidedApplicationFlow += new EventHandler<ApplicationFlowEventArgs>(this.applicationFlowDecided);
		}

		/// <summary>
		/// Constructor (Batch)
		/// </summary>
		/// <param name="control"></param>
		/// <param name="type"></param>
		public frmExecution(ControlBiz control, ApplicationFlowTypes type) :
			this(control)
		{
			this._type = type;
		}

		#endregion

		#region Private Control Method

		/// <summary>
		/// Sets the button state to running
		/// </summary>
		private void setButtonsRunning()
		{
			Logging.DebugBegan();

			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				// Enable switch
				this.btnOK.Enabled = false;
				this.btnClose.Enabled = this.btnOK.Enabled;
				this.btnAbort.Enabled = !this.btnOK.Enabled;

				this.txtInputDataFileName.Enabled = this.btnOK.Enabled;
				this.txtOutputDataFileName.Enabled = this.btnOK.Enabled;
				this.btnInputDataFileName.Enabled = this.btnOK.Enabled;
				this.btnOutputDataFileName.Enabled = this.btnOK.Enabled;
				this.grpReceiveType.Enabled = this.btnOK.Enabled;
				this.grpMode.Enabled = this.btnOK.Enabled;

				// 砂時計表示
				this._defaultCursor = Cursors.WaitCursor;
				this.Cursor = this._defaultCursor;
			}

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Set the state of the button to stand
		/// </summary>
		private void setButtonsStanding()
		{
			Logging.DebugBegan();

			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				// Enable switch
				this.btnOK.Enabled = true;
				this.btnClose.Enabled = this.btnOK.Enabled;
				this.btnAbort.Enabled = !this.btnOK.Enabled;

				this.txtInputDataFileName.Enabled = this.btnOK.Enabled;
				this.txtOutputDataFileName.Enabled = this.btnOK.Enabled;
				this.btnInputDataFileName.Enabled = this.btnOK.Enabled;
				this.btnOutputDataFileName.Enabled = this.btnOK.Enabled;
				this.grpReceiveType.Enabled = this.btnOK.Enabled;
				this.grpMode.Enabled = this.btnOK.Enabled;

				// After the flow name is determined, judge the enable of ReceiveType and Mode
				// Judge enable / disable of the batch file processing
				if ((this._type & ApplicationFlowTypes.BatchFile) == ApplicationFlowTypes.BatchFile)
				{
					// Change enabled / disabled
					this.txtInputDataFileName.Enabled = false;
					this.txtOutputDataFileName.Enabled = false;
					this.btnInputDataFileName.Enabled = false;
					this.btnOutputDataFileName.Enabled = false;

					this.rdoAll.Checked = true;
					this.grpReceiveType.Enabled = false;

					this.ActiveControl = this.grpMode;
				}
				else if ((this._type & ApplicationFlowTypes.Receive) == ApplicationFlowTypes.Receive)
				{
					this.grpMode.Enabled = false;

					// Index 2 of the sequence decides whether the receive-type choice is offered;
					// when that application is inactive, the receive type cannot be changed.
					if (this._af.Sequence.Applications[2].IsActive == false)
					{
						this.grpReceiveType.Enabled = false;
					}
				}
				else
				{
				// Change enabled / disabled
					this.grpReceiveType.Enabled = false;
					this.grpMode.Enabled = false;
				}

				// 元に戻す
				this._defaultCursor = this.DefaultCursor;
				this.Cursor = this._defaultCursor;
			}

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Set the state of the button to Finished
		/// </summary>
		private void setButtonsFinished()
		{
			Logging.DebugBegan();

			// Checked means keep the window open for review after the run; unchecked lets the
			// window close itself.
			bool isButtonDisabled = this.chkIsConnectEndNotified.Checked;
			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				// Enable switch
				// ReturnCodeが異常時は、強制的にあとしまつが必要なのでチェック値は無効にしてOKボタン有効に決まっている
				if (isButtonDisabled == false)
				{
					// A return code other than 0 or 6 forces the window to stay open even if the
					// notify box is unchecked, so a failed run cannot close itself. Codes 0
					// (success) and 6 (abort) follow the checkbox.
					if ((this.ReturnCode != 0) &&
						(this.ReturnCode != 6))
					{
						isButtonDisabled = true;
					}
				}
				this.btnClose.Enabled = true;
				if (isButtonDisabled == true)
				{
					this.btnAbort.Enabled = !this.btnClose.Enabled;

					// 元に戻す
					this._defaultCursor = this.DefaultCursor;
					this.Cursor = this._defaultCursor;

					this.Refresh();
				}
				else
				{
					// Closing is allowed here because btnClose was enabled just above, and
					// FormClosing cancels the close whenever that button is disabled.
					this.Close();
				}
			}

			Logging.DebugFinishing();
		}

		#region For console

		/// <summary>
		/// Write items to be displayed on	the console and the window
		/// </summary>
		private void writeDisplayingItems()
		{
			Logging.DebugBegan();

			// Get location that stores the assembly
			Assembly myAssembly = Assembly.GetExecutingAssembly();
			StackTrace myTrace = new StackTrace();
			// Frame 0 is this method, so this yields the namespace of frmExecution, and the
			// embedded resource name is built from it.
			string thisNamespace = myTrace.GetFrame(0).GetMethod().DeclaringType.Namespace;	// Get namespace of this class (Privano.Neo.Afp.UI)
			string resourceName = String.Format("{0}.Resources.{1}", thisNamespace, Statements.ConsoleExecution);

			// Text that displays the contents of the console
			string consoleText = String.Empty;

			// Resources of the window
			ResourceManager rr = new ResourceManager("Privano.Neo.Afp.UI.frmExecution", typeof(frmExecution).Assembly);

			// Extract the contents of the console display from file
			try
			{
				// Extract the file
				using (Stream s = myAssembly.GetManifestResourceStream(resourceName))
				{
					using (StreamReader sr = new StreamReader(s))
					{
						consoleText = sr.ReadToEnd();
					}
				}

				// Load resources
				string receiveType = String.Empty;
				string mode = String.Empty;
				if ((this._type & ApplicationFlowTypes.Receive) == ApplicationFlowTypes.Receive)
				{
					if ((this._type & ApplicationFlowTypes.ReceiveSpecified) == ApplicationFlowTypes.ReceiveSpecified)
					{
						receiveType = rr.GetString("rdoSpecified.Text");
					}
					else
					{
						receiveType = rr.GetString("rdoAll.Text");
					}
				}
				if ((this._type & ApplicationFlowTypes.BatchFile) == ApplicationFlowTypes.BatchFile)
				{
					// A mode that is neither Start nor Force leaves the mode text empty.
					if (this._entity.Mode == ModeOptionValues.Start)
					{
						mode = rr.GetString("rdoStart.Text");
					}
					else if (this._entity.Mode == ModeOptionValues.Force)
					{
						mode = rr.GetString("rdoForce.Text");
					}
				}
				
				// The embedded console template must use placeholders {0} to {4} in this order:
				// name, input file, output file, receive type, mode. Receive type and mode are
				// empty when they do not apply to the flow type.
				consoleText = String.Format(consoleText,
					 this._entity.Name,
					 this._entity.InputDataFileName,
					 this._entity.OutputDataFileName,
					 receiveType,
					 mode);

				// Display console
				Console.WriteLine(consoleText);
			}
			catch (Exception ex)
			{
				Logging.DebugException(ex);
				Console.WriteLine(ex.Message);
			}
		}

		#endregion

		/// <summary>
		/// Set items to be displayed on the console and the window
		/// </summary>
		private void setDisplayingItems()
		{
			Logging.DebugBegan();

			// Invoke the method in the UI thread
			if (this.InvokeRequired == true)
			{
				this.Invoke(new MethodInvoker(() =>
				{
					// メソッドを再帰します
					this.setDisplayingItems();
				}));
				return;
			}

			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				// Link entity be displayed
				this.bindProperties(this._entity);

				// Return to default the icon image
				for (int pos = 0; pos < 6; pos++)
				{
					this.setIcon(pos, StatusIconIndex.Blank);
				}

				this.Refresh();
			}

			// Bind status event of application flow
			this._af.ApplicationFlowStarted += new EventHandler<ApplicationFlowEventArgs>(this.applicatonFlowStarted);
			this._af.ApplicationFlowEnded += new EventHandler<ApplicationFlowEventArgs>(this.applicationFlowEnded);
			this._af.Sequence.ApplicationSequenceRepeated += new EventHandler<ApplicationFlowEventArgs>(this.applicationSequenceRepeated);

			// Bind status event of application
			this._af.Sequence.ApplicationStarted += new EventHandler<ApplicationEventArgs>(this.applicationStarted);
			this._af.Sequence.ApplicationEnded += new EventHandler<ApplicationEventArgs>(this.applicationEnded);

			// Active display
			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				WindowsUtility.Activate(this);
			}

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Reset items to be displayed on the console and the window
		/// </summary>
		/// <param name="point">Position to reset</param>
		private void resetDisplayingItems(int point)
		{
			Logging.DebugBegan();

			// Invoke the method in the UI thread
			if (this.InvokeRequired == true)
			{
				this.Invoke(new MethodInvoker(() =>
				{
					// Call the method recursive
					this.resetDisplayingItems(point);
				}));
				return;
			}

			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				// Return to default the icon image
				for (int pos = point; pos < 6; pos++)
				{
					this.setIcon(pos, StatusIconIndex.Blank);
				}

				this.Refresh();
			}
		}

		/// <summary>
		/// Unbound items to be displayed on the console and the window
		/// </summary>
		private void unsetDisplayingItems()
		{
			// Unbund status event of application flow
			this._af.ApplicationFlowStarted -= new EventHandler<ApplicationFlowEventArgs>(this.applicatonFlowStarted);
			this._af.ApplicationFlowEnded -= new EventHandler<ApplicationFlowEventArgs>(this.applicationFlowEnded);
			this._af.Sequence.ApplicationSequenceRepeated -= new EventHandler<ApplicationFlowEventArgs>(this.applicationSequenceRepeated);

			// Unbind status event of application
			this._af.Sequence.ApplicationStarted -= new EventHandler<ApplicationEventArgs>(this.applicationStarted);
			this._af.Sequence.ApplicationEnded -= new EventHandler<ApplicationEventArgs>(this.applicationEnded);
		}

		/// <summary>
		/// Active display (only GUI version)
		/// </summary>
		private void popWindow()
		{
			Logging.DebugBegan();

			// Invoke the method in the UI thread
			if (this.InvokeRequired == true)
			{
				this.Invoke(new MethodInvoker(() =>
				{
					this.popWindow();
				}));
				return;
			}

			WindowsUtility.Activate(this);

			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				Application.DoEvents();
			}
		}

		/// <summary>
		/// Set the picture of item
		/// </summary>
		/// <param name="pos">Item position</param>
		/// <param name="index">Index of icon image</param>
		private void setIcon(int pos, StatusIconIndex index)
		{
			Logging.DebugBegan();

			// The image key is the enum name, so StatusIconIndex names must match the keys
			// registered in imgStatusIcons: Success, Failure, Running and Cancelled. Blank has no
			// registered key, so it shows no image.
			if (pos == 0)
			{
				this.chkFirst.ImageKey = index.ToString();
			}
			else if (pos == 1)
			{
				this.chkSecond.ImageKey = index.ToString();
			}
			else if (pos == 2)
			{
				this.chkThird.ImageKey = index.ToString();
			}
			else if (pos == 3)
			{
				this.chkFourth.ImageKey = index.ToString();
			}
			else if (pos == 4)
			{
				this.chkFifth.ImageKey = index.ToString();
			}
			else if (pos == 5)
			{
				this.chkSixth.ImageKey = index.ToString();
			}
		}

		/// <summary>
		/// Starting of application
		/// </summary>
		/// <param name="e">Event information</param>
		private void setStarting(ApplicationEventArgs e)
		{
			Logging.DebugBegan();

			// Invoke the method in the UI thread
			if (this.InvokeRequired == true)
			{
				this.Invoke(new MethodInvoker(() =>
				{
					this.setStarting(e);
				}));
				return;
			}

			// Gets the display type from the value of the starter
			if (this._entity.Starter == StarterOptionValues.Command)
			{
				// For the console
				Console.WriteLine(String.Format("{0} {1}", e.Name, e.Message));
			}
			else
			{
				// For window
				// Change the icon , Represent "Running"
				this.setIcon(e.Position, StatusIconIndex.Running);
			}

			// Once drawing
			this.Refresh();
		}

		/// <summary>
		/// Writing conditions of application to the console
		/// </summary>
		/// <param name="e">Event information</param>
		private void writeStatus(ApplicationEventArgs e)
		{
			Logging.DebugBegan();

			// Get the application type
			string sApplicationType = e.ApplicationUnit.ApplicationType;
			// Padding is counted in Shift_JIS bytes rather than chars, so double-byte text lines
			// up in a console column. For example, a 4-char name in full-width kana is 8 bytes and
			// gets 34 - 8 = 26 spaces. A value of 34 bytes or more gets no padding and is not cut
			// short.
			int bytes = Encoding.GetEncoding("Shift_JIS").GetByteCount(sApplicationType);
			// Math.Max stops the space count from going negative, which would make the string
			// constructor throw.
			string f1 = String.Format("{0}{1}", sApplicationType, new string(' ', Math.Max(0, CONSOLE_TEXT_MAX_SIZE - bytes)));

			// Get application name
			string sApplicationName = e.ApplicationUnit.Name;
			bytes = Encoding.GetEncoding("Shift_JIS").GetByteCount(sApplicationName);
			string f2 = String.Format("{0}{1}", sApplicationName, new string(' ', Math.Max(0, CONSOLE_TEXT_MAX_SIZE - bytes)));

			// Get message
			string f3 = String.Format("[{0}] {1}", e.ReturnCode, e.Message);

			// Write away to the console
			Console.WriteLine(String.Format("{0}{1}{2}", f1, f2, f3));
		}

		/// <summary>
		/// Ending of application
		/// </summary>
		/// <param name="e">Event information</param>
		private void setStatus(ApplicationEventArgs e)
		{
			Logging.DebugBegan();

			// Invoke the method in the UI thread
			if (this.InvokeRequired == true)
			{
				this.Invoke(new MethodInvoker(() =>
				{
					this.setStatus(e);
				}));
				return;
			}

			// Gets the display type from the value of the starter
			if (this._entity.Starter == StarterOptionValues.Command)
			{
				// For the console
				Console.WriteLine(String.Format("{0} {1}", e.Name, e.Message));
			}
			else
			{
				// For window
				// Change the icon
				if (StaticData.RequestedAbort == true)
				{
					// キャンセルされた
					this.setIcon(e.Position, (StatusIconIndex.Cancelled));
				}
				else if (e.ApplicationUnit.EndedNormally == true)
				{
					this.setIcon(e.Position, (StatusIconIndex.Success));
				}
				else
				{
					this.setIcon(e.Position, (StatusIconIndex.Failure));
				}
			}

			// One drawing
			this.Refresh();
		}

		/// <summary>
		/// Execute Applicaton flow
		/// </summary>
		/// <returns>True if execution possible, otherwise flase.</returns>
		private bool isExecutable()
		{
			Logging.DebugBegan();

			bool result = false;

			//  Judge progress of other job
			if (this._isWaitingCallback())	// Other job is progressing
			{
				// When exclusive control is allowed, the run waits for the other job instead of
				// failing. A cancel in either dialog requests an abort and returns false.
				if (StaticData.ExclusiveControl.Equals(ExclusiveControlOptionValues.Wait.ToString()) == true)
				{
					// Reference other job
					StaticData.PutWarn("20201583",
						StaticData.ApplicationFlowName,
						Process.GetCurrentProcess().Id.ToString());

					if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
					{
						// Form or console
						using (frmExecutionExclusion dialog = new frmExecutionExclusion(StaticData.ApplicationFlowName, StaticData.User, StaticData.File))
						{
							// The GUI shows the exclusion notice first and then the waiting
							// dialog. Cancelling the first skips the wait entirely.
							DialogResult resultDialog = dialog.ShowDialog(this);
							if (resultDialog == DialogResult.Cancel)
							{
								StaticData.RequestAbort();
								return result;
							}
						}

						// Waiting form
						using (frmExecutionWaiting dialog = new frmExecutionWaiting(StaticData.ApplicationFlowName, StaticData.User, StaticData.File))
						{
							// Set callback method
							dialog.SetIsWaitingCallback(new frmExecutionWaiting.IsWaitingCallback(this._isWaitingCallback));

							DialogResult resultDialog = dialog.ShowDialog(this);
							if (resultDialog == DialogResult.Cancel)
							{
								StaticData.RequestAbort();
								return result;
							}
						}

						// Transit the next processing because has the same name of process
						result = true;
					}
					else
					{
						// Waiting form
						using (frmExecutionWaiting dialog = new frmExecutionWaiting(StaticData.ApplicationFlowName, StaticData.User, StaticData.File))
						{
							// Set callback method
							dialog.SetIsWaitingCallback(new frmExecutionWaiting.IsWaitingCallback(this._isWaitingCallback));

							// Console mode skips the exclusion notice and waits straight away
							// through ShowConsole.
							DialogResult resultDialog = dialog.ShowConsole();
							if (resultDialog == DialogResult.Cancel) 
							{
								StaticData.RequestAbort();
								return result;
							}
						}

						// Transit the next processing because has the same name of process
						result = true;
					}
				}
				else
				{
					// has the same name of process (Exit with a duplicate start-up error)
					StaticData.PutError("20201583",
						StaticData.ApplicationFlowName,
						Process.GetCurrentProcess().Id.ToString());

					result = false;
				}
			}
			else	// Other job doesn't execute
			{
				// Do nothing
				result = true;
			}

			return result;
		}

		/// <summary>
		/// Call Naiji agent process
		/// </summary>
		/// <returns>True　proceed to the next process, need to stop to next process.</returns>
		private bool cancelledReceiveInformation()
		{
			Logging.DebugBegan();

			bool result = true;

			// These early returns skip the agent call and report success. This applies when there
			// is no user, the flow type is unknown, there are no files, or a send is set to keep
			// untreated files.
			if (StaticData.User.Equals(String.Empty)) return result;
			if (this._type == ApplicationFlowTypes.SystemUnknown) return result;
			if (StaticData.Files.Length == 0) return result;
			if (this._type == ApplicationFlowTypes.Send &&
				StaticData.IsStockUntreatedFile.Equals(StockUntreatedFileOptionValues.On.ToString()) == true)
			{
				return result;
			}

			Logging.Debug(String.Format("Application flow {0} started by {1} start.",
				StaticData.ApplicationFlowName,
				StaticData.Clean.Equals(ValidOptionValues.Off.ToString()) ? "cold" : "warm"));

			// Executes processing unless a cold start
			if (StaticData.Clean.Equals(ValidOptionValues.On.ToString()) == true)
			{
				// nop
			}
			else
			{
				// 内区の場合でも共通の場所のファイルを参照します。
				string execFile = string.Format(@"{0}\{1}", Common.GetNeoRoot(), Statements.NaiAssembly);
				StringBuilder files = new StringBuilder();

				foreach (string file in StaticData.Files)
				{
					files.Append(String.Format("{0},", file));
				}
				// Removes the trailing comma so the list is joined as "a,b,c". With a single file
				// the result is just that file name.
				if (0 < files.Length)
				{
					files.Remove(files.Length - 1, 1);
				}

				// Double quotes in the user name are backslash-escaped so the quoted -User
				// argument stays one token. File names and RelationID are not escaped.
				string args = String.Format("-Mode cancelled -User \"{0}\" -SendOrReceive {1} -Files \"{2}\" -RelationId \"{3}\"",
					StaticData.User.Replace("\"", "\\\""),
					this._type == ApplicationFlowTypes.Send ? "send" : "receive",
					files.ToString(),
					StaticData.Log.RelationID);

				// Create application execution procedure
				StaticData.GetProcessStartInfo(execFile, args);

				// Start applicatioin flow
				try
				{
					// If request cancellation before startup, do nothing
					if (StaticData.RequestedAbort == true)
					{
						result = false;
						return result;
					}

					// Start application flow
					Process proc = StaticData.ExecuteProcess();
					if (proc == null)
					{
						result = false;
						return result;
					}

					// Waiting for completion
					proc.WaitForExit();

					// Judging and processing the return value
					if (proc.ExitCode != 0)
					{
						result = false;
						StaticData.PutError("20201588", string.Empty);
					}
				}
				catch (Exception ex)
				{
					result = false;
					Logging.DebugException(ex);
					StaticData.PutError("20201588", ex.Message);
				}
			}

			return result;
		}

		/// <summary>
		/// Ready about help
		/// </summary>
		private void setHelp()
		{
			// if there already is a HelpProvider, clean it
			if (this._helpProvider != null)
			{
				this._helpProvider.Dispose();
				this._helpProvider = null;
			}

			// create a new HelpProvider
			this._helpProvider = new HelpProvider();

			// create a new HelpNameSpace file that's based on an XML file
			Type t = new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().DeclaringType;
			string resourceName = string.Format("{0}.Resources.{1}", t.Namespace, this._helpResource);

			// Obtain instance
			using (Stream s = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName))
			{
				WindowsUtility.SetHelp(this, s, this._helpProvider);
			}
		}

		/// <summary>
		/// Display help
		/// </summary>
		/// <param name="control">Target control</param>
		private void showHelp(Control control)
		{
			// create a new HelpNameSpace file that's based on an XML file
			Type t = new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().DeclaringType;
			string resourceName = string.Format("{0}.Resources.{1}", t.Namespace, this._helpResource);

			// Obtain instance
			using (Stream s = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName))
			{
				WindowsUtility.ShowHelp(this, control, s, this._helpProvider);
			}
		}

		#endregion

		#region Events

		#region Window

		/// <summary>
		/// Load of window
		/// </summary>
		/// <param name="sender">Window</param>
		/// <param name="e">Event information</param>
		private void frmExecution_Load(object sender, EventArgs e)
		{
			Logging.DebugBegan();

			#region Common

			// Save mouse pointer
			this._defaultCursor = this.DefaultCursor;

			// Ready about help
			this._helpResource = Statements.HelpIndex;
			this.setHelp();

			// Syncrhonize explanatory text and button
			if (StaticData.IsReexecution == true)
			{
				// Reexecution
				this.Text = Statements.frmExecutionRestartingTitle;
			}
			else
			{
				// Normarity
				this.Text = Statements.frmExecutionStartingTitle;
			}

			// Create application flow management data access object
			this._af = this._afc.GetPresent();

			// Create application flow management processing object
			this._biz = new ApplicationFlowBiz();

			// Displayed drawing entity obtained	
			this._entity = this._biz.Edit(this._af);

			this.setDisplayingItems();

			#endregion
			
			// Set displaying items
			this.setButtonsStanding();
		}

		/// <summary>
		/// Closing of window
		/// </summary>
		/// <param name="sender">Window</param>
		/// <param name="e">Event information</param>
		private void frmExecution_FormClosing(object sender, FormClosingEventArgs e)
		{
			Logging.DebugBegan();

			// Cancel close if button is disabled
			if (this.btnClose.Enabled == false)
			{
				// State that cannot be operated
				StaticData.GetCommon().MessageID = "20201563";
				Common.ShowMessageWarn(StaticData.GetCommon().GetFixedMessage(), this.Text);
				e.Cancel = true;
			}
			Logging.DebugFinishing();
		}

		/// <summary>
		/// Closed of window
		/// </summary>
		/// <param name="sender">Window</param>
		/// <param name="e">Event information</param>
		private void frmExecution_FormClosed(object sender, FormClosedEventArgs e)
		{
			Logging.DebugBegan();

			// Details of save changes
			bool isButtonDisabled = false;
			try
			{
				// A missing or unparsable setting counts as false, so in that case any checked box
				// gets saved.
				isButtonDisabled = bool.Parse(Common.GetSystemSettings("IsConnectEndNotified"));
			}
			catch (Exception)
			{
				// nop
			}
			// The setting is saved only when the checkbox differs from the stored value, which
			// avoids a write on every close.
			if (isButtonDisabled != this.chkIsConnectEndNotified.Checked)
			{
				// Save config
				Dictionary<string, string> data = new Dictionary<string, string>();
				data.Add("IsConnectEndNotified", this.chkIsConnectEndNotified.Checked.ToString());
				Common.GetInstance().SetSetting(data);
			}

			// Release help provider
			try
			{
				if (this._helpProvider != null)
				{
					this._helpProvider.Dispose();
				}
			}
			catch (Exception ex)
			{
				Logging.DebugException(ex);
			}

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Help requested
		/// </summary>
		/// <param name="sender">Target control</param>
		/// <param name="hlpevent">Event information</param>
		private void frmExecution_HelpRequested(object sender, HelpEventArgs hlpevent)
		{
			Control ctrl = sender as Control;
			if (ctrl == null)
			{
				return;
			}
			// Context help for a control is offered only once help has moved past the initial
			// index, meaning during or after a run.
			if (this._helpResource.Equals(Statements.HelpIndex))
				return;

			// ヘルプを表示
			this.showHelp(ctrl);
			hlpevent.Handled = true;
		}

		/// <summary>
		/// Help requested
		/// </summary>
		/// <param name="sender">Target control</param>
		/// <param name="hlpevent">Event information</param>
		private void btnAbort_HelpRequested(object sender, HelpEventArgs hlpevent)
		{
			Control ctrl = sender as Control;
			if (ctrl == null)
			{
				return;
			}
			if (this._helpResource.Equals(Statements.HelpIndex))
				return;

			// ヘルプを表示
			this.showHelp(ctrl);
			hlpevent.Handled = true;
		}

		/// <summary>
		/// Help requested
		/// </summary>
		/// <param name="sender">Target control</param>
		/// <param name="hlpevent">Event information</param>
		private void btnClose_HelpRequested(object sender, HelpEventArgs hlpevent)
		{
			Control ctrl = sender as Control;
			if (ctrl == null)
			{
				return;
			}
			if (this._helpResource.Equals(Statements.HelpIndex))
				return;

			// ヘルプを表示
			this.showHelp(ctrl);
			hlpevent.Handled = true;
		}

		/// <summary>
		/// Refresh of the window
		/// </summary>
		private void refresh()
		{
			Logging.DebugBegan();

			// Invoke the method in the UI thread
			if (this.InvokeRequired == true)
			{
				this.Invoke(new MethodInvoker(() =>
				{
					this.refresh();
				}));
				return;
			}

			// Refresh
			this.Refresh();
		}

		#endregion

		#region Button

		/// <summary>
		/// Click of "OK" button
		/// </summary>
		/// <param name="sender">Target button</param>
		/// <param name="e">Event information</param>
		private void btnOK_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();

			// "Abort" button doesn't	work during processing
			StaticData.PrepareAbortion();

			#region "OK" button clicked

			// 入力ファイル
			if (this.txtInputDataFileName.Text.Equals(String.Empty) != true)
			{
				// Input folder or file check
				try
				{
					// folder or file existence check
					if (new DirectoryInfo(this.txtInputDataFileName.Text).Exists == true)
					{
						// Error message : input folder doesn't exist
						StaticData.GetCommon().MessageID = "20201561";
						StringBuilder message = new StringBuilder();
						message.Append(StaticData.GetCommon().GetFixedMessage());
						message.Append("\r\n");
						message.Append(StaticData.GetCommon().GetVariableMessage(this.txtInputDataFileName.Text));
						Common.ShowMessageWarn(message.ToString(), this.Text);
						this.ActiveControl = this.txtInputDataFileName;
						return;
					}
				}
				catch (Exception)
				{
					// 処理なし
				}
				try
				{
					// A missing file and an invalid path (the catch below) both show the same
					// message 20201561.
					if (new FileInfo(this.txtInputDataFileName.Text).Exists == false)
					{
						// Error message : input folder doesn't exist
						StaticData.GetCommon().MessageID = "20201561";
						StringBuilder message = new StringBuilder();
						message.Append(StaticData.GetCommon().GetFixedMessage());
						message.Append("\r\n");
						message.Append(StaticData.GetCommon().GetVariableMessage(this.txtInputDataFileName.Text));
						Common.ShowMessageWarn(message.ToString(), this.Text);
						this.ActiveControl = this.txtInputDataFileName;
						return;
					}
				}
				catch (Exception)
				{
					// Error message : access fails
					StaticData.GetCommon().MessageID = "20201561";
					StringBuilder message = new StringBuilder();
					message.Append(StaticData.GetCommon().GetFixedMessage());
					message.Append("\r\n");
					message.Append(StaticData.GetCommon().GetVariableMessage(this.txtInputDataFileName.Text));
					Common.ShowMessageWarn(message.ToString(), this.Text);
					this.ActiveControl = this.txtInputDataFileName;
					return;
				}
			}

			// Replace the file of the input
			if (this._af != null)
			{
				this._af.Sequence.InputDataFileName = this.txtInputDataFileName.Text;
			}

			// 出力ファイル
			if (this.txtOutputDataFileName.Text.Equals(String.Empty) != true)
			{
				// Output folder or file check
				try
				{
					// folder or file existence check
					if (new DirectoryInfo(this.txtOutputDataFileName.Text).Exists == true)
					{
						// Error message : output folder doesn't exist
						StaticData.GetCommon().MessageID = "20201562";
						StringBuilder message = new StringBuilder();
						message.Append(StaticData.GetCommon().GetFixedMessage());
						message.Append("\r\n");
						message.Append(StaticData.GetCommon().GetVariableMessage(this.txtOutputDataFileName.Text));
						Common.ShowMessageWarn(message.ToString(), this.Text);
						this.ActiveControl = this.txtOutputDataFileName;
						return;
					}
				}
				catch (Exception)
				{
					// 処理なし
				}
				try
				{
					// folder or file existence check
					new FileInfo(this.txtOutputDataFileName.Text);
				}
				catch (Exception)
				{
					// Error message : output folder doesn't exist
					StaticData.GetCommon().MessageID = "20201562";
					StringBuilder message = new StringBuilder();
					message.Append(StaticData.GetCommon().GetFixedMessage());
					message.Append("\r\n");
					message.Append(StaticData.GetCommon().GetVariableMessage(this.txtOutputDataFileName.Text));
					Common.ShowMessageWarn(message.ToString(), this.Text);
					this.ActiveControl = this.txtOutputDataFileName;
					return;
				}
			}

			// Replace the file of the input
			if (this._af != null)
			{
				this._af.Sequence.OutputDataFileName = this.txtOutputDataFileName.Text;
			}

			// 受信区分
			if (this.grpReceiveType.Enabled == true)
			{
				// The protocol decides how the receive-type radio maps onto ExecutionType and
				// _type. Only Generic switches between ResendingWithReceive and Receive, and
				// Jediam always ends as Send with a Receive | ReceiveSpecified type.
				if (StaticData.Protocol.Equals(Common.Protocol.Jediam.ToString()) == true)
				{
					if (this.rdoSpecified.Checked == true)
					{
						// 指定
						StaticData.ReceiveType = ReceiveTypeOptionValues.Specified.ToString();
					}
					else
					{
						// すべて
						StaticData.ReceiveType = ReceiveTypeOptionValues.All.ToString();
					}
					// Send and receive you process to perform (free space)
					StaticData.ExecutionType = ApplicationFlowExecutionTypes.Send;
					this._type = ApplicationFlowTypes.Receive | ApplicationFlowTypes.ReceiveSpecified;
				}
				else if (StaticData.Protocol.Equals(Common.Protocol.Generic.ToString()) == true)
				{
					if (this.rdoSpecified.Checked == true)
					{
						// 指定
						StaticData.ReceiveType = ReceiveTypeOptionValues.Specified.ToString();

						// Execution of "Send" is possible (free space)
						if (StaticData.ExecutionType == ApplicationFlowExecutionTypes.Receive)
						{
							StaticData.ExecutionType = ApplicationFlowExecutionTypes.ResendingWithReceive;
							this._type = ApplicationFlowTypes.Receive | ApplicationFlowTypes.Resending | ApplicationFlowTypes.ReceiveSpecified;
						}
						else if (StaticData.ExecutionType == ApplicationFlowExecutionTypes.ReceiveSpecified)
						{
							// Ditto image at the time of initialization
							StaticData.ExecutionType = ApplicationFlowExecutionTypes.Send;
							this._type = ApplicationFlowTypes.Receive | ApplicationFlowTypes.ReceiveSpecified;
						}
					}
					else
					{
						// すべて
						StaticData.ReceiveType = ReceiveTypeOptionValues.All.ToString();

						// Runnable is only "Receive"
						if (StaticData.ExecutionType == ApplicationFlowExecutionTypes.ResendingWithReceive)
						{
							StaticData.ExecutionType = ApplicationFlowExecutionTypes.Receive;
							this._type = ApplicationFlowTypes.Receive | ApplicationFlowTypes.Resending;
						}
						else if (StaticData.ExecutionType == ApplicationFlowExecutionTypes.Send)
						{
							// Ditto image at the time of initialization
							StaticData.ExecutionType = ApplicationFlowExecutionTypes.ReceiveSpecified;
							this._type = ApplicationFlowTypes.Receive;
						}
					}
				}
			}

			// Replace the file of the input
			if (this.grpMode.Enabled == true)
			{
				if (this.rdoStart.Checked == true)
				{
					// 通常
					StaticData.Mode = ModeOptionValues.Start.ToString();
				}
				else
				{
					// 再開
					StaticData.Mode = ModeOptionValues.Force.ToString();
				}
			}

			// Preserve (send and receive)
			StaticData.InFile = this.txtInputDataFileName.Text;
			StaticData.OutFile = this.txtOutputDataFileName.Text;

			// 動作時のボタン状態に設定
			this.setButtonsRunning();
			this.Refresh();

			// Button focus set to "Cancel"
			this.ActiveControl = this.btnAbort;

			// Launch a background process
			this.bgwExecution.RunWorkerAsync();
#endregion

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Click of "Abort" button
		/// </summary>
		/// <param name="sender">Target button</param>
		/// <param name="e">Event information</param>
		private void btnAbort_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();

			// This only asks the controller to stop. Icons and the return code are updated as the
			// flow reports its end.
			this._afc.Discontinue();

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Mouse enters a control usable while running
		/// </summary>
		/// <param name="sender">Target control</param>
		/// <param name="e">Event information</param>
		private void enableControlWhileRunning_MouseEnter(object sender, EventArgs e)
		{
			// While running, the form uses the wait cursor. Controls that stay usable show the
			// normal cursor on hover, and on leave the wait cursor comes back.
			this.Cursor = this.DefaultCursor;
		}

		/// <summary>
		/// Mouse leaves a control usable while running
		/// </summary>
		/// <param name="sender">Target control</param>
		/// <param name="e">Event information</param>
		private void enableControlWhileRunning_MouseLeave(object sender, EventArgs e)
		{
			this.Cursor = this._defaultCursor;
		}

		/// <summary>
		/// Click on the "Close" button
		/// </summary>
		/// <param name="sender">Target button</param>
		/// <param name="e">Event information</param>
		private void btnClose_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();

			// Close window
			this.Close();

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Acceptance destination search
		/// </summary>
		/// <param name="sender">Target button</param>
		/// <param name="e">Event information</param>
		private void btnInputDataFileName_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();

			Logging.DebugBegan();
			// 選択ウィンドウに表示させるメッセージのみ、ここで設定して共通メソッドに渡す
			this.searchReadFileName(this.Text, this.txtInputDataFileName, string.Empty);
			Logging.DebugFinishing();
		}

		/// <summary>
		/// Emission destination search
		/// </summary>
		/// <param name="sender">Target button</param>
		/// <param name="e">Event information</param>
		private void btnOutputDataFileName_Click(object sender, EventArgs e)
		{
			Logging.DebugBegan();

			Logging.DebugBegan();
			// 選択ウィンドウに表示させるメッセージのみ、ここで設定して共通メソッドに渡す
			this.searchWriteFileName(this.Text, this.txtOutputDataFileName, string.Empty);
			Logging.DebugFinishing();
		}

		#endregion

		/// <summary>
		/// Focus processing to an appright button from checkbox
		/// </summary>
		/// <param name="sender">Checkbox</param>
		/// <param name="e">Event information</param>
		private void chk_Enter(object sender, EventArgs e)
		{
			if (this.btnOK.Enabled == true)
			{
				this.ActiveControl = this.btnOK;
			}
			else if (this.btnAbort.Enabled == true)
			{
				this.ActiveControl = this.btnAbort;
			}
			else
			{
				this.ActiveControl = this.btnClose;
			}
		}

		#region background process (Code as faithfully as possible of writing on the console)

		/// <summary>
		/// Event of OnDoWork
		/// </summary>
		/// <param name="sender">Target control</param>
		/// <param name="e">Event information</param>
		private void bgwExecution_DoWork(object sender, DoWorkEventArgs e)
		{
			Logging.DebugBegan();

			// The free space is corresponding to the application flow
			Application.DoEvents();

			// For error cancellation
			bool catchErrorFlag = false;

			try
			{
				#region From the start of processing to the end of the processing

				// Processing at the time of Load
				this._loadCallback();

				// If the processing is executed, proceed to next process
				if (this.isExecutable() == true)
				{
					// The free space is corresponding to the application flow
					Application.DoEvents();

					// 内区、外区の呼び出し
					if (this.cancelledReceiveInformation() == true)
					{
						// Help is switched to the running-state index only in window mode. In
						// console mode the help provider is left as it is.
						if (this._entity.Starter != StarterOptionValues.Command)
						{
							// Ready about help
							this._helpResource = Statements.HelpIndex2;
							this.setHelp();
						}

						// Use free space to perform Application flow execution process
						this._startDateTime = DateTime.Now;
						this._afc.Execute();

						// 処理後のステータスを取得(送り定義再送やユーザ指定処理に関わらず同じ流れ
						this.ReturnCode = this._afc.ReturnCode;
					}
					else 
					{
						if (StaticData.RequestedAbort == true)
						{
							// 中止扱い
							this.ReturnCode = 6;
							StaticData.PutCancelOfParent("20201019", StaticData.User, string.Empty, this.ReturnCode.ToString());
						}
						else
						{
							// 異常扱い
							this.ReturnCode = 5;		// Possibly DB connection error
							StaticData.PutFailureOfParent("20201001", this.ReturnCode, string.Empty, string.Empty, string.Empty, this.ReturnCode.ToString());
						}
					}

					// The free space is corresponding to the application flow
					Application.DoEvents();
				}
				else
				{
					// has the same name of process

					string transaction = string.Empty;
					if (StaticData.ExecutionType == ApplicationFlowExecutionTypes.Batch)
					{
						transaction = string.Format("{0} - {1}", StaticData.User, Statements.FlowBoxName);
					}
					else
					{
						transaction = StaticData.ApplicationFlow.Name;
					}

					if (StaticData.RequestedAbort == true)
					{
						this.ReturnCode = 6;		// Abort in user forcibly
						StaticData.PutCancelOfParent("20201019", StaticData.User, transaction, this.ReturnCode.ToString());
					}
					else
					{
						// Code 4 marks a run refused because another job held it; code 6 is used
						// when the user cancelled while waiting.
						this.ReturnCode = 4;		// Possibly DB connection error
						StaticData.PutFailureOfParent("20201005", this.ReturnCode, transaction, this.ReturnCode.ToString());
					}
				}

				#endregion
			}
			#region Exception catch

			catch (IOException ex)
			{
				catchErrorFlag = true;
				Logging.DebugException(ex);
				StaticData.PutError("20201589", ex.GetType().Name, ex.Message);
				this.ReturnCode = 6;		// Abort in user forcibly
				StaticData.PutFailureOfParent("20201018", this.ReturnCode, StaticData.ApplicationFlowName, this.ReturnCode.ToString(), ex.Message);
			}
			catch (UnauthorizedAccessException ex)
			{
				catchErrorFlag = true;
				Logging.DebugException(ex);
				StaticData.PutError("20201590", ex.GetType().Name, ex.Message);
				this.ReturnCode = 6;		// Abort in user forcibly
				StaticData.PutFailureOfParent("20201018", this.ReturnCode, StaticData.ApplicationFlowName, this.ReturnCode.ToString(), ex.Message);
			}
			catch (OutOfMemoryException ex)
			{
				catchErrorFlag = true;
				Logging.DebugException(ex);
				StaticData.PutError("20201591", ex.GetType().Name, ex.Message);
				this.ReturnCode = 6;		// Abort in user forcibly
				StaticData.PutFailureOfParent("20201018", this.ReturnCode, StaticData.ApplicationFlowName, this.ReturnCode.ToString(), ex.Message);
			}
			catch (ApplicationFlowException ex)
			{
				catchErrorFlag = true;
				if (ex.ExceptionType == ExceptionTypes.ConnectionError)
				{
					this.ReturnCode = 5;		// ConnectionError
				}
				else if (ex.ExceptionType == ExceptionTypes.DirectoryNotExist)
				{
					this.ReturnCode = 1;		// DirectoryNotExist
				}
				else if (ex.ExceptionType == ExceptionTypes.NoRecordError)
				{
					this.ReturnCode = 1;		// NoRecordError
				}
				else if (ex.ExceptionType == ExceptionTypes.TimeoutError)
				{
					this.ReturnCode = 5;		// TimeoutError
				}
				else
				{
					this.ReturnCode = 5;		// etc...
				}
				// Whatever value the branches above chose, the return code is overwritten with 6
				// here, so every ApplicationFlowException reaches the status and history records
				// as 6.
				this.ReturnCode = 6;		// Abort in user forcibly
				StaticData.PutFailureOfParent("20201018", this.ReturnCode, StaticData.ApplicationFlowName, this.ReturnCode.ToString(), ex.Message);
			}
			catch (Exception ex)
			{
				catchErrorFlag = true;
				Logging.DebugException(ex);
				this.ReturnCode = 6;		// Abort in user forcibly
				StaticData.PutFailureOfParent("20201018", this.ReturnCode, StaticData.ApplicationFlowName, this.ReturnCode.ToString(), ex.Message);
			}
			#endregion
			finally
			{
				#region End of the processing

				// When a kind of flow compatible processing
				// Exception classification is not done during a cold start, but has a no problem.
				// Because you called the "Stopping", and internal cleanup is being executed.

				// Record teardown processing of flow information
				if (
					(StaticData.IsExecute == true) && 
					(StaticData.IsErrorDeleteRecent == false)
					)
				{
					// Status file (.sts)
					using (ResultStatus status = new ResultStatus())
					{
						// The status record is written once for every run that reaches this point;
						// on error it is written a second time below, and only that second result
						// is stored in OutputStatusCode.
						status.Write(
							StaticData.ApplicationFlowName, 
							StaticData.User, 
							StaticData.File,
							ReturnCode);
					}
					// Status file (.sts) - 異常時
					if (catchErrorFlag == true)
					{
						// Runs only after a caught exception. This second write is the one whose
						// return value is kept, so OutputStatusCode keeps its previous value on a
						// run that ended without an exception.
						using (ResultStatus status = new ResultStatus())
						{
							StaticData.OutputStatusCode = Convert.ToInt32(status.Write(
								StaticData.ApplicationFlowName, 
								StaticData.User, 
								StaticData.File,
								ReturnCode));
						}
					}

					// Execution denim
					Privano.Neo.ResultExecution.RelationID = StaticData.RelationID;
					Privano.Neo.ResultExecution.ExitCode = ReturnCode;
					// Error details are cleared only on a zero exit code; for a non-zero code,
					// whatever error number and unit type were set during the run are kept in the
					// result record.
					if (ReturnCode == 0)
					{
						Privano.Neo.ResultExecution.ErrorExecutionNumber = 0;
						Privano.Neo.ResultExecution.ErrorApplicationUnitType = Privano.Neo.Result.UnitType.Unknown;
					}
					Privano.Neo.ResultExecution.EndDateTime = Common.FormatDateTime(Common.StatementsType.ResultWriting, StaticData.Log.ExecuteDateTime);
					this.setResultExecution();

					// Recent information file (.sts)
					using (RecentResult recent = new RecentResult())
					{
						StaticData.OutputRecentCode = Convert.ToInt32(recent.Write());

						// Execution estimated to be moved to the suggested folder
						if ((!String.IsNullOrEmpty(StaticData.InfoFile)) && (StaticData.OutputRecentCode == 1))
						{
							StaticData.CopyRecentCode = Convert.ToInt32(recent.Copy(StaticData.InfoFile));
						}
					}

					// 履歴ファイル
					if (!String.IsNullOrEmpty(StaticData.IsOutputHistry) && StaticData.IsOutputHistry.ToLower().Equals("on"))
					{
						using (ResultHistory history = new ResultHistory())
						{
							StaticData.OutputHistoryCode = Convert.ToInt32(history.Write());
						}
					}
				}

				#endregion
			}

			#region Processing at the time of UnLoad of form

			try
			{
				// Processing at the time of UnLoad
				this._unloadCallback();
			}
			catch (Exception)
			{
				// nop
			}

			#endregion

			// To go to the next while you have any stocks
			StaticData.SetRelationId();

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Event of OnRunWorkerCompleted
		/// </summary>
		/// <param name="sender">Target control</param>
		/// <param name="e">Event information</param>
		private void bgwExecution_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			Logging.DebugBegan();

			// Controlling button resume
			this.setButtonsFinished();

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Event of OnProgressChanged
		/// </summary>
		/// <param name="sender">Target control</param>
		/// <param name="e">Event information</param>
		private void bgwExecution_ProgressChanged(object sender, ProgressChangedEventArgs e)
		{
			// 何もしない
		}

		#endregion

		#region Application Execution Controller Event

		/// <summary>
		/// Confirmation of possibility start
		/// </summary>
		/// <param name="sender">Target of execution</param>
		/// <param name="e">Event information</param>
		private void applicationFlowDecided(object sender, ApplicationFlowEventArgs e)
		{
			Logging.DebugBegan();

			// An event from any sender other than an ApplicationFlow is ignored, and the previous
			// flow and entity are kept.
			this._af = sender as ApplicationFlow;
			if (this._af == null) return;

			// Updates the display contents
			this._biz = new ApplicationFlowBiz();
			this._entity = this._biz.Edit(this._af);

			this.setDisplayingItems();
		}

		#endregion

		#region Application Flow Execution Event

		/// <summary>
		/// 実行の見出し（RecentResult.xml の Execution）に実行の値を入れます：開始日時、実行の種類、箱の実行か、名前、入出力データファイル
		/// </summary>
		private void setResultExecution()
		{
			Privano.Neo.ResultExecution.StartDateTime = Common.FormatDateTime(Common.StatementsType.ResultWriting, this._startDateTime);
			Privano.Neo.ResultExecution.Type = StaticData.ExecutionType.ToString();
			Privano.Neo.ResultExecution.Box = StaticData.ExecutionType == ApplicationFlowExecutionTypes.Batch;
			Privano.Neo.ResultExecution.Name = StaticData.ApplicationFlowName;
			if (this._af != null)
			{
				Privano.Neo.ResultExecution.InputDataFileName = Common.Nz(this._af.Sequence.InputDataFileName, string.Empty);
				Privano.Neo.ResultExecution.OutputDataFileName = Common.Nz(this._af.Sequence.OutputDataFileName, string.Empty);
			}
		}

		/// <summary>
		/// Starting of flow
		/// </summary>
		/// <param name="sender">Target of execution</param>
		/// <param name="e">Event information</param>
		private void applicatonFlowStarted(object sender, ApplicationFlowEventArgs e)
		{
			Logging.DebugBegan();
			Logging.Debug(e.Name, e.Message, e.ReturnCode.ToString());

			// Output method change
			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				// GUI processing at startup (Repeat)
				setDisplayingItems();
				this.popWindow();

				// The free space is corresponding to the application flow
				Application.DoEvents();
			}
			else
			{
				// Console processing at startup
				this.writeDisplayingItems();
			}

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Finishing of flow
		/// </summary>
		/// <param name="sender">Target of execution</param>
		/// <param name="e">Event information</param>
		private void applicationFlowEnded(object sender, ApplicationFlowEventArgs e)
		{
			Logging.DebugBegan();
			Logging.Debug(e.Name, e.Message, e.ReturnCode.ToString());

			// "つとめる" include exit process
			if (StaticData.ExecutionType == ApplicationFlowExecutionTypes.Batch)
			{
				// Unbound items to be displayed on the console and the window
				this.unsetDisplayingItems();
			}

			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				// Ready about help
				this._helpResource = Statements.HelpIndex3;
				this.setHelp();
			}

			// GUI processing at End
			this.popWindow();

			// The free space is corresponding to the application flow
			Application.DoEvents();

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Repeating of sequence
		/// </summary>
		/// <param name="sender">Target of execution</param>
		/// <param name="e">Event information</param>
		private void applicationSequenceRepeated(object sender, ApplicationFlowEventArgs e)
		{
			Logging.DebugBegan();

			// Output method change
			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				// GUI processing at startup (Repeat)
				this.resetDisplayingItems(e.RepetitionPoint);
				this.popWindow();

				// The free space is corresponding to the application flow
				Application.DoEvents();
			}
		}

		#endregion

		#region Application Execution Event

		/// <summary>
		/// Starting of application
		/// </summary>
		/// <param name="sender">Target of execution</param>
		/// <param name="e">Event information</param>
		private void applicationStarted(object sender, ApplicationEventArgs e)
		{
			Logging.DebugBegan();
			Logging.Debug(e.Position.ToString("00"), e.Name, e.FileName, e.Message, e.ReturnCode.ToString("00"));

			// Output method change
			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				// Starting process (wanted to align with the console application processing please put out screen)
				this.setStarting(e);
				this.popWindow();	// Screen flow issue response of "L" screen

				// The free space is corresponding to the application flow
				Application.DoEvents();
			}

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Finishing of application
		/// </summary>
		/// <param name="sender">Target of execution</param>
		/// <param name="e">Event information</param>
		private void applicationEnded(object sender, ApplicationEventArgs e)
		{
			Logging.DebugBegan();
			Logging.Debug(e.Position.ToString("00"), e.Name, e.FileName, e.Message, e.ReturnCode.ToString("00"));

			// Output method change
			if (StaticData.Starter.Equals(StarterOptionValues.Gui.ToString()) == true)
			{
				// Starting process (wanted to align with the console application processing please put out screen)
				this.setStatus(e);

				this.popWindow();	// Screen flow issue response of "L" screen

				// The free space is corresponding to the application flow
				Application.DoEvents();
			}
			else
			{
				// Writing to the console (Wanted to align with the console Please match)
				writeStatus(e);
			}

			Logging.DebugFinishing();
		}

		#endregion

		#endregion

		#region Public Method

		/// <summary>
		/// Display form
		/// </summary>
		public void DoReady()
		{
		}

		/// <summary>
		/// Display form
		/// </summary>
		public void DoWorkWithView()
		{
			Logging.DebugBegan();
			Logging.Debug("グラフィカル・ユーザー・インターフェース・モードです。");

			// 画面表示
			this.Show();

			// コントロールの状態変更
			this.setButtonsRunning();

			// 処理継続
			this.DoWorkWithoutView();

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Display form
		/// </summary>
		/// <param name="owner">Form class object</param>
		public void DoWorkWithView(IWin32Window owner)
		{
			Logging.DebugBegan();

			// Non-modal dialog
			this.Show(owner);

			// コントロールの状態変更
			this.setButtonsRunning();

			// 処理継続
			this.DoWorkWithoutView();

			Logging.DebugFinishing();
		}

		/// <summary>
		/// Non-form display
		/// </summary>
		public void DoWorkWithoutView()
		{
			Logging.DebugBegan();
			Logging.Debug("サイレント・モードです。");

			// Format proper termination flag
			bool isErrorHandling = false;
			try
			{
				#region From the start of processing to the end of the processing

				// Create application flow management data access object
				this._af = this._afc.GetPresent();

				// Create application flow management processing object
				this._biz = new ApplicationFlowBiz();

				// Displayed drawing entity obtained	
				// Group / application flow determined destination value is 0 depending on the contents of CLI case
				//       Instance to be in the display part is not required
				// Group / application flow determined destination value is certain in other cases
				//       Display part in console mode is required (separate window ) 
				//       I need to show the instance of determination results
				if (this._af != null)
				{
					this._entity = this._biz.Edit(_af);

					this.setDisplayingItems();
				}

				// Processing at the time of Load
				this._loadCallback();

				// If the processing is executed, proceed to next process
				if (this.isExecutable() == true)
				{
					// 内区、外区の呼び出し
					if (this.cancelledReceiveInformation() == true)
					{
						// Use free space to perform Application flow execution process
						// I want to align with the console application processing please put out screen
						this._startDateTime = DateTime.Now;
						this._afc.Execute();

						// 処理後のステータスを取得
						this.ReturnCode = this._afc.ReturnCode;
					}
					else
					{
						if (StaticData.RequestedAbort == true)
						{
							// 中止扱い
							this.ReturnCode = 6;
							StaticData.PutCancelOfParent("20201019", StaticData.User, string.Empty, this.ReturnCode.ToString());
						}
						else
						{
							// 異常扱い
							this.ReturnCode = 5;		// Possibly DB connection error
							StaticData.PutFailureOfParent("20201001", this.ReturnCode, string.Empty, string.Empty, string.Empty, this.ReturnCode.ToString());
						}
					}
				}
				else
				{
					// has the same name of process

					string transaction = string.Empty;
					if (StaticData.ExecutionType == ApplicationFlowExecutionTypes.Batch)
					{
						transaction = string.Format("{0} - {1}", StaticData.User, Statements.FlowBoxName);
					}
					else
					{
						transaction = StaticData.ApplicationFlow.Name;
					}

					if (StaticData.RequestedAbort == true)
					{
						this.ReturnCode = 6;		// Abort in user forcibly
						StaticData.PutCancelOfParent("20201019", StaticData.User, transaction, this.ReturnCode.ToString());
					}
					else
					{
						this.ReturnCode = 4;		// Possibly DB connection error
						StaticData.PutFailureOfParent("20201005", this.ReturnCode, transaction, this.ReturnCode.ToString());
					}
				}

				#endregion
			}
			#region Exception catch

			catch (IOException ex)
			{
				isErrorHandling = true;
				Logging.DebugException(ex);
				StaticData.PutError("20201589", ex.GetType().Name, ex.Message);
				this.ReturnCode = 6;		// Abort in user forcibly
				StaticData.PutFailureOfParent("20201018", this.ReturnCode, StaticData.ApplicationFlowName, this.ReturnCode.ToString(), ex.Message);
			}
			catch (UnauthorizedAccessException ex)
			{
				isErrorHandling = true;
				Logging.DebugException(ex);
				StaticData.PutError("20201590", ex.GetType().Name, ex.Message);
				this.ReturnCode = 6;		// Abort in user forcibly
				StaticData.PutFailureOfParent("20201018", this.ReturnCode, StaticData.ApplicationFlowName, this.ReturnCode.ToString(), ex.Message);
			}
			catch (OutOfMemoryException ex)
			{
				isErrorHandling = true;
				Logging.DebugException(ex);
				StaticData.PutError("20201591", ex.GetType().Name, ex.Message);
				this.ReturnCode = 6;		// Abort in user forcibly
				StaticData.PutFailureOfParent("20201018", this.ReturnCode, StaticData.ApplicationFlowName, this.ReturnCode.ToString(), ex.Message);
			}
			catch (ApplicationFlowException ex)
			{
				isErrorHandling = true;
				if (ex.ExceptionType == ExceptionTypes.ConnectionError)
				{
					this.ReturnCode = 5;		// ConnectionError
				}
				else if (ex.ExceptionType == ExceptionTypes.DirectoryNotExist)
				{
					this.ReturnCode = 1;		// DirectoryNotExist
				}
				else if (ex.ExceptionType == ExceptionTypes.NoRecordError)
				{
					this.ReturnCode = 1;		// NoRecordError
				}
				else if (ex.ExceptionType == ExceptionTypes.TimeoutError)
				{
					this.ReturnCode = 5;		// TimeoutError
				}
				else
				{
					this.ReturnCode = 5;		// etc...
				}
				// As in the background path, the per-type code chosen above is overwritten with 6
				// before it is recorded, so the classification has no effect on the result.
				this.ReturnCode = 6;		// Abort in user forcibly
				StaticData.PutFailureOfParent("20201018", this.ReturnCode, StaticData.ApplicationFlowName, this.ReturnCode.ToString(), ex.Message);
			}
			catch (Exception ex)
			{
				isErrorHandling = true;
				Logging.DebugException(ex);
				this.ReturnCode = 6;		// Abort in user forcibly
				StaticData.PutFailureOfParent("20201018", this.ReturnCode, StaticData.ApplicationFlowName, this.ReturnCode.ToString(), ex.Message);
			}
			#endregion
			finally
			{
				#region End of the processing

				// Default values output of the code related to flow information
				StaticData.OutputStatusCode = int.MinValue;
				StaticData.OutputRecentCode = int.MinValue;
				StaticData.CopyRecentCode = int.MinValue;
				StaticData.OutputHistoryCode = int.MinValue;

				// When a kind of flow compatible processing
				// Exception classification is not done during a cold start, but has a no problem.
				// Because you called the "Stopping", and internal cleanup is being executed.

				// Record teardown processing of flow information
				if (
					(StaticData.IsExecute == true) && 
					(StaticData.IsErrorDeleteRecent == false)
					)
				{
					// Status file (.sts)
					using (ResultStatus status = new ResultStatus())
					{
						// Same double write as in the background path: the first result is
						// discarded, and only the write done after an exception sets
						// OutputStatusCode.
						status.Write(
							StaticData.ApplicationFlowName, 
							StaticData.User, 
							StaticData.File,
							ReturnCode);
					}
					// Status file (.sts) - 異常時
					if (isErrorHandling == true)
					{
						using (ResultStatus status = new ResultStatus())
						{
							StaticData.OutputStatusCode = Convert.ToInt32(status.Write(
								StaticData.ApplicationFlowName, 
								StaticData.User, 
								StaticData.File,
								ReturnCode));
						}
					}

					// Execution denim
					Privano.Neo.ResultExecution.RelationID = StaticData.RelationID;
					Privano.Neo.ResultExecution.ExitCode = ReturnCode;
					if (ReturnCode == 0)
					{
						Privano.Neo.ResultExecution.ErrorExecutionNumber = 0;
						Privano.Neo.ResultExecution.ErrorApplicationUnitType = Privano.Neo.Result.UnitType.Unknown;
					}
					Privano.Neo.ResultExecution.EndDateTime = Common.FormatDateTime(Common.StatementsType.ResultWriting, StaticData.Log.ExecuteDateTime);
					this.setResultExecution();

					// Recent information file (.sts)
					using (RecentResult recent = new RecentResult())
					{
						StaticData.OutputRecentCode = Convert.ToInt32(recent.Write());

						// Execution estimated to be moved to the suggested folder
						if ((!String.IsNullOrEmpty(StaticData.InfoFile)) && (StaticData.OutputRecentCode == 1))
						{
							StaticData.CopyRecentCode = Convert.ToInt32(recent.Copy(StaticData.InfoFile));
						}
					}

					// 履歴ファイル
					if (!String.IsNullOrEmpty(StaticData.IsOutputHistry) && StaticData.IsOutputHistry.ToLower().Equals("on"))
					{
						using (ResultHistory history = new ResultHistory())
						{
							StaticData.OutputHistoryCode = Convert.ToInt32(history.Write());
						}
					}
				}

				#endregion
			}

			#region Processing at the time of UnLoad of form

			try
			{
				// Processing at the time of UnLoad
				this._unloadCallback();
			}
			catch (Exception)
			{
				// nop
			}

			#endregion

			Logging.DebugFinishing();
		}

		#endregion
	}
}
