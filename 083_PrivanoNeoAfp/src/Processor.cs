/*
 * Runs one program execution: it takes an exclusion lock, checks the license, parses and validates
 * the command-line arguments, and then hands the chosen business flow to an execution form. The
 * static fields carry state between steps: _exclusive is shared with the form through callbacks,
 * _valid feeds its assignments to the controller, and host exposes a named-pipe WCF service while
 * the flow runs. After the run, the exit code may be changed for a delete-recent error or for
 * output failures, a GUI service is asked to refresh its AFP tree, and the final message for the
 * relation ID is printed.
 */
using System;
using System.Windows.Forms;
using System.Resources;
using System.IO;

//ADD 2011/06/10 BEGIN
using System.ServiceModel;
using Privano.Neo.Afp.DataAccess;
//ADD 2011/06/10 END

namespace Privano.Neo.Afp
{
	// メインクラス
	class Processor
	{
		private static readonly string[] _licenseMessages =
		{
			Resources.Statements.LicenseCode0, Resources.Statements.LicenseCode1,
			Resources.Statements.LicenseCode2, Resources.Statements.LicenseCode3,
			Resources.Statements.LicenseCode4, Resources.Statements.LicenseCode5,
			Resources.Statements.LicenseCode6, Resources.Statements.LicenseCode7,
			Resources.Statements.LicenseCode8, Resources.Statements.LicenseCode9
		};
		//ADD 2011/06/10 BEGIN
		private const int ERR_RECENT_OUT = 100;
		/// <summary>
		/// setExitCode adds these offsets to the current exit code; 400 is 200 plus 300, used when
		/// both the history output and the copy failed.
		/// </summary>
		private const int ERR_HISTORY_OUT = 200;
		private const int ERR_RECENT_COPY = 300;
		private const int ERR_HISTORY_OUT_RECENT_COPY = 400;
		//ADD 2011/06/10 END
		private static Parameters _param;
		/// <summary>
		/// Created only after the parameters pass, so it is non-null whenever execute runs.
		/// </summary>
		private static Validation _valid;
		/// <summary>
		/// Built from the license key; its Load, Unload and IsWaiting are also passed to the
		/// execution form.
		/// </summary>
		private static Exclusive _exclusive;
		//MOD 2011/06/10 BEGIN
		private static WcfService service;
		/// <summary>
		/// Created on every run but opened only when isReady is true, and closed at the end only if
		/// it reached the Opened state.
		/// </summary>
		private static ServiceHost host;
		private static NetNamedPipeBinding binding;
		//MOD 2011/06/10 END

		// 起動処理
		[STAThread]
		static void Main(string[] args)
		{
			//ADD 2011/06/10 BEGIN
			// ログ出力
			Logging.DebugBegan();
			Logging.DebugEnvironment(System.Reflection.Assembly.GetExecutingAssembly());
			// Log出力情報を生成
			Log logTmp = DataAccess.StaticData.Log;
			// The relation ID set here later becomes part of the service endpoint address.
			DataAccess.StaticData.SetRelationId();
			//ADD 2011/06/10 END
			Application.SetCompatibleTextRenderingDefault(false);
			Application.EnableVisualStyles();

			// ADD 2011/09/30 [11A-037] BEGIN
			Console.CancelKeyPress += new ConsoleCancelEventHandler(OnPressedCancelKey);
			// ADD 2011/09/30 [11A-037] END

			_exclusive = null;

			/*
			 * Initializing
			 */
			_param = null;
			_valid = null;
			bool isParamsError = false;
			ResultExecution.Clear();

			//MOD 2011/06/10 BEGIN
			service = new WcfService();
			host = new ServiceHost(service);
			binding = new NetNamedPipeBinding();
			//MOD 2011/06/10 END

			_exclusive = new Exclusive(string.Format("C{0}", DataAccess.StaticData.GetLicenseKey()));
			// Becomes true only when the license, the parameters and the validation all pass
			// without an exception; it gates the service startup and execute.
			bool isReady = false;
			try
			{
				// The lock covers license, parameter and validation checks and is released in
				// finally on every path; failing branches also call Unload.
				_exclusive.StartExclusion();

				//ライセンスの取得
				if (!isLicenseCorrect())
				{
					// isLicenseCorrect has already set the exit code (license error or failure),
					// and that code is recorded here.
					DataAccess.StaticData.PutFailureOfChild("20201006", Environment.ExitCode,
						Environment.ExitCode.ToString());
					_exclusive.Unload();
				}
				else
				{
					/*
					 * アプリケーションパラメータの取得
					 */
					_param = new Parameters(args);

					// Kept outside the try block because it later stops the AFP tree refresh.
					isParamsError = !isParametersCorrect();
					if (isParamsError)
					{
						// A help request ends with exit code NoExecutionSuccess (0) and gets no
						// failure record.
						if (Environment.ExitCode != 0)
						{
							DataAccess.StaticData.PutFailureOfChild("20201007", Environment.ExitCode,
								Environment.ExitCode.ToString());
						}
						_exclusive.Unload();
					}
					else
					{
						//待機フォルダを作成
						DataAccess.Utility.PrepareFileSystem();

						/*
						 * 入力検証
						 */
						_valid = new Validation(_param);

						if (!isValid())
						{
							DataAccess.StaticData.PutFailureOfChild("20201007", Environment.ExitCode,
								Environment.ExitCode.ToString());
							_exclusive.Unload();
						}
						else
						{
							DataAccess.StaticData.SetDefaultValues();
							isReady = true;
						}
					}
				}
			}
			catch (IOException e)
			{
				// Each of the first three handlers records its own error code; all four handlers
				// set UnknownError and record a parent failure, but the generic handler writes no
				// PutError entry.
				Logging.DebugException(e);
				DataAccess.StaticData.PutError("20201589", e.GetType().Name, e.Message);
				Environment.ExitCode = (int)Neo.ReturnCode.UnknownError;
				DataAccess.StaticData.PutFailureOfParent("20201018", Environment.ExitCode,
					DataAccess.StaticData.ApplicationFlowName, Environment.ExitCode.ToString(), e.Message);
			}
			catch (UnauthorizedAccessException e)
			{
				Logging.DebugException(e);
				DataAccess.StaticData.PutError("20201590", e.GetType().Name, e.Message);
				Environment.ExitCode = (int)Neo.ReturnCode.UnknownError;
				DataAccess.StaticData.PutFailureOfParent("20201018", Environment.ExitCode,
					DataAccess.StaticData.ApplicationFlowName, Environment.ExitCode.ToString(), e.Message);
			}
			catch (OutOfMemoryException e)
			{
				Logging.DebugException(e);
				DataAccess.StaticData.PutError("20201591", e.GetType().Name, e.Message);
				Environment.ExitCode = (int)Neo.ReturnCode.UnknownError;
				DataAccess.StaticData.PutFailureOfParent("20201018", Environment.ExitCode,
					DataAccess.StaticData.ApplicationFlowName, Environment.ExitCode.ToString(), e.Message);
			}
			catch (Exception e)
			{
				Logging.DebugException(e);
				Environment.ExitCode = (int)Neo.ReturnCode.UnknownError;
				DataAccess.StaticData.PutFailureOfParent("20201018", Environment.ExitCode,
					DataAccess.StaticData.ApplicationFlowName, Environment.ExitCode.ToString(), e.Message);
			}
			finally
			{
				// ミューテックス終了
				_exclusive.EndExclusion();
			}

			if (isReady)
			{
				Cursor.Current = Cursors.Default;

				#region サービス接続
				//ADD 2011/06/10 BEGIN
				// リモーティング サービスの起動
				if (host.State == CommunicationState.Created)
				{
					// サービスの公開
					host.AddServiceEndpoint(typeof(IWcfService),
						binding, Common.GetWcfEndPointAddress(Common.WcfServices.Service, DataAccess.StaticData.Log.RelationID));

					// If the address is already in use, the exception is swallowed and the host
					// stays unopened, so the Close at the end is skipped.
					try
					{
						host.Open();
					}
					catch (AddressAlreadyInUseException)
					{
						// サービスが開いている状態なので何もしない
					}
				}
				//ADD 2011/06/10 END
				#endregion

				/*
				 * 処理内容を実行または帳票出力
				 */
				try
				{
					// execute sets the exit code from the form; if it throws, UnknownError
					// replaces that code.
					execute(args);
				}
				catch (Exception ex)
				{
					Logging.DebugException(ex);
					//MOD 2011/06/10 BEGIN
					Environment.ExitCode = (int)Neo.ReturnCode.UnknownError;
					DataAccess.StaticData.PutFailureOfParent("20201018", Environment.ExitCode,
						DataAccess.StaticData.ApplicationFlowName, Environment.ExitCode.ToString(), ex.Message);
					//MOD 2011/06/10 END
				}
			}

			// Forces Warning and also skips the tree refresh and the output-error mapping below.
			if (DataAccess.StaticData.IsErrorDeleteRecent)
			{
				//MOD 2011/06/10 BEGIN
				Environment.ExitCode = (int)ReturnCode.Warning;
				//MOD 2011/06/10 END
			}

			if (DataAccess.StaticData.IsExecute && !DataAccess.StaticData.IsErrorDeleteRecent)
			{
				if (!isParamsError)
				{
					refreshAfpTree();
				}

				// 業務設定フラグ
				if (!string.IsNullOrEmpty(DataAccess.StaticData.IsGetOutputError)
					&& DataAccess.StaticData.IsGetOutputError.ToLower().Equals("on"))
				{
					//MOD 2011/06/10 BEGIN
					Environment.ExitCode = setExitCode(DataAccess.StaticData.OutputRecentCode,
						DataAccess.StaticData.OutputHistoryCode, DataAccess.StaticData.CopyRecentCode);
					//MOD 2011/06/10 END
				}
			}

			// Printed on every path, after a blank line, using the final exit code.
			Console.WriteLine(String.Format("\r\n{0}", DataAccess.StaticData.GetLastExecuteOnRelationId(Environment.ExitCode)));
			if (host.State == CommunicationState.Opened)
			{
				host.Close();
			}

			// 2011/08/31 ADD [11A-022 No.32] BEGIN
			Cursor.Current = Cursors.Default;
			// 2011/08/31 ADD [11A-022 No.32] END
		}
		//ADD 2011/06/10 BEGIN
		// 戻り値の設定
		private static int setExitCode(int outputRecentCode, int outputHistoryCode, int copyRecentCode)
		{
			Logging.DebugBegan();

			// A zero code means that step failed. The recent-output check comes first, so it wins:
			// with ExitCode 1, recent 0 gives 101 whatever the other codes are; with recent
			// nonzero and history and copy both 0 the result is 401; history 0 alone gives 201.
			int exitCodeTmp = Int32.MinValue;
			if (outputRecentCode == 0)
			{
				// 最新帳票出力が失敗した場合、診断処理を行い更に「100」を加算して戻り値を設定する
				exitCodeTmp = Environment.ExitCode + ERR_RECENT_OUT;
			}
			else if (outputHistoryCode == 0 && copyRecentCode == 0)
			{
				// '200'(過去帳票出力の失敗)+'300'(保存フォルダへのコピー失敗)=400
				exitCodeTmp = Environment.ExitCode + ERR_HISTORY_OUT_RECENT_COPY;
			}
			else if (outputHistoryCode == 0)
			{
				// 過去帳票出力が失敗した場合、診断処理を行い更に「200」を加算して戻り値を設定する
				exitCodeTmp = Environment.ExitCode + ERR_HISTORY_OUT;
			}
			else if (copyRecentCode == 0)
			{
				// '300'(保存フォルダへのコピー失敗)
				exitCodeTmp = Environment.ExitCode + ERR_RECENT_COPY;
			}
			else
			{
				// All three steps succeeded, so the exit code is left as it is.
				exitCodeTmp = Environment.ExitCode;
			}

			return exitCodeTmp;
		}
		//ADD 2011/06/10 END

		// 文書格納にあるAFPツリーのファイル情報を更新する
		private static void refreshAfpTree()
		{
			Logging.DebugBegan();

			try
			{
				//MOD 2011/06/10 BEGIN
				ChannelFactory<Neo.Gui.IWcfService> channelFactory
					= new ChannelFactory<Neo.Gui.IWcfService>(new NetNamedPipeBinding(),
					Common.GetWcfEndPointAddress(Common.WcfServices.Gui));

				// The state checked below is the factory's; if it is not Opened, no refresh is
				// sent.
				Neo.Gui.IWcfService wcfServiceTmp = channelFactory.CreateChannel();
				//MOD 2011/06/10 END

				if (channelFactory.State == System.ServiceModel.CommunicationState.Opened)
				{
					//MOD 2011/06/10 BEGIN
					Neo.Gui.AfpTreeData afpTreeDataTmp
						= new Neo.Gui.AfpTreeData();
					afpTreeDataTmp.Protocol = Common.GetProtocolName(DataAccess.StaticData.Protocol);
					afpTreeDataTmp.User = DataAccess.StaticData.User;
					afpTreeDataTmp.Flow = DataAccess.StaticData.ApplicationFlowName;

					wcfServiceTmp.RefreshAfpTree(afpTreeDataTmp);
					//MOD 2011/06/10 END
				}

				// No exception leaves this method: a missing endpoint is ignored and anything else
				// is only logged, so a failed refresh never changes the exit code.
				channelFactory.Close();
			}
			//MOD 2011/06/10 BEGIN
			catch (System.ServiceModel.EndpointNotFoundException)
			{
				// 何もしない
			}
			//MOD 2011/06/10 END
			catch (Exception ex)
			{
				Logging.DebugException(ex);
			}
		}

		private static void execute(string[] args)
		{
			Neo.Logging.DebugBegan();

			// 実行タイプの初期化
			ApplicationFlowTypes appType = new ApplicationFlowTypes();
			// An execution type not listed here leaves appType at its default value of zero.
			switch (DataAccess.StaticData.ExecutionType)
			{
				// 業務設定のみの実行
				case DataAccess.ClassesV1.ApplicationFlowExecutionTypes.ApplicationFlowSetting:
					appType = ApplicationFlowTypes.None;
					break;

				// 業務フロー設定のみの実行
				case DataAccess.ClassesV1.ApplicationFlowExecutionTypes.ApplicationFlow:
					appType = ApplicationFlowTypes.ApplicationFlow;
					break;

				// ダウンロードの実行
				case DataAccess.ClassesV1.ApplicationFlowExecutionTypes.Download:
					appType = ApplicationFlowTypes.Download;
					break;

				// 抽出帳票出力の実行
				case DataAccess.ClassesV1.ApplicationFlowExecutionTypes.OutputPagedLayout:
					appType = ApplicationFlowTypes.OutputPagedLayout;
					break;

				// アップロードの実行
				case DataAccess.ClassesV1.ApplicationFlowExecutionTypes.Upload:
					appType = ApplicationFlowTypes.Upload;
					break;

				// CSV出力の実行
				case DataAccess.ClassesV1.ApplicationFlowExecutionTypes.OutputImage:
					appType = ApplicationFlowTypes.OutputImage;
					break;

				// 合成帳票出力の実行
				case DataAccess.ClassesV1.ApplicationFlowExecutionTypes.ComposeLayout:
					appType = ApplicationFlowTypes.ComposeLayout;
					break;
			}

			// 業務制御クラスの生成
			ControlBiz controlBiz;
			// Group is a bit mask; when all its bits are set, the controller gets the assignments
			// produced by validation.
			if ((appType & ApplicationFlowTypes.Group) == ApplicationFlowTypes.Group)
			{
				controlBiz = new ControlBiz(appType, DataAccess.StaticData.User, _valid.Assignments);
			}
			else if (appType == ApplicationFlowTypes.None)
			{
				// The setting-only run passes no user to the controller.
				controlBiz = new ControlBiz(appType, DataAccess.StaticData.ApplicationFlow);
			}
			else
			{
				controlBiz = new ControlBiz(appType, DataAccess.StaticData.User, DataAccess.StaticData.ApplicationFlow);
			}

			// 実行画面
			UI.frmExecution execution = new UI.frmExecution(controlBiz, appType);

			// ADD 2011/09/30 [11A-037] BEGIN
			execution.SetIsWaitingCallback(new UI.frmExecution.IsWaitingCallback(isWaiting));
			// ADD 2011/09/30 [11A-037] END
			execution.SetLoadCallback(new UI.frmExecution.LoadCallback(_exclusive.Load));
			// These delegates let the form query, take and release the exclusion lock during its
			// run.
			execution.SetUnloadCallback(new UI.frmExecution.UnloadCallback(_exclusive.Unload));

			/*
			 * 表示モード
			 */
			if (DataAccess.StaticData.Starter.Equals(StarterValues.Gui.ToString()))
			{
				// With a GUI starter, State mode shows a modal dialog and any other mode runs with
				// a view; any other starter runs without a view.
				if (DataAccess.StaticData.Mode.Equals(ModeValues.State.ToString()))
				{
					execution.ShowDialog();
				}
				else
				{
					execution.DoWorkWithView();
				}
			}
			else
			{
				execution.DoWorkWithoutView();
			}

			//戻り値
			Environment.ExitCode = execution.ReturnCode;
			// ReturnCode is read before Dispose so the result survives disposal of the form.
			execution.Dispose();
			Neo.Logging.DebugFinishing();
		}

		private static bool isParametersCorrect()
		{
			Logging.DebugBegan();

			bool isParamsEnable = false;

			// Check must run before Result is read. Both Help and an error print the help text;
			// only the exit code differs.
			_param.Check();

			if (_param.Result == Results.Ok)
			{
				isParamsEnable = true;
			}
			else if (_param.Result == Results.Help)
			{
				Console.WriteLine(_param.Help());
				Environment.ExitCode = (int)ReturnCode.NoExecutionSuccess;
			}
			else
			{
				Console.WriteLine(_param.Help());
				Environment.ExitCode = (int)ReturnCode.NoExecutionParamError;
			}

			return isParamsEnable;
		}

		private static bool isValid()
		{
			Logging.DebugBegan();

			bool isValidEnable = false;

			// Chooses the check: with no flow name and File set to the box value it checks the
			// box; with no flow name it checks the user; otherwise it checks the flow.
			if (DataAccess.StaticData.ApplicationFlowName.Equals(string.Empty)
				&& DataAccess.StaticData.File.Equals(Neo.Afp.Resources.Statements.FileParameterBoxValue))
			{
				_valid.CheckSpecifiedBox();
			}
			else if (DataAccess.StaticData.ApplicationFlowName.Equals(string.Empty))
			{
				_valid.CheckSpecifiedUser();
			}
			else
			{
				_valid.CheckSpecifiedFlow();
			}

			if (_valid.Result == Results.Ok)
			{
				isValidEnable = true;
			}
			else
			{
				// Any validation result other than Ok is reported as a parameter error.
				Environment.ExitCode = (int)ReturnCode.NoExecutionParamError;
			}

			// 処理終了
			return isValidEnable;
		}

		private static bool isLicenseCorrect()
		{
			Logging.DebugBegan();

			bool isLicenseEnable = false;

			try
			{
				// If loading the license throws, error 20201581 is recorded, its first message is
				// printed and the exit code becomes NoExecutionFailure.
				DataAccess.StaticData.GetLicense();

				if (DataAccess.StaticData.IsLicenseCorrect())
				{
					isLicenseEnable = true;
				}
				else
				{
					DataAccess.StaticData.PutError("20201580");
					Environment.ExitCode = (int)ReturnCode.NoExecutionLicenseError;
				}
			}
			catch (Exception ex)
			{
				Logging.DebugException(ex);

				DataAccess.StaticData.PutError("20201581", ex.Message);
				Console.WriteLine(DataAccess.StaticData.GetFirstMessageOnRelationId());
				Environment.ExitCode = (int)ReturnCode.NoExecutionFailure;
			}

			// 処理終了
			return isLicenseEnable;
		}

		private static bool isWaiting()
		{
			// Passed to the execution form as its waiting callback.
			return _exclusive.IsWaiting();
		}

		// Ctrl+C | ctrl+BREAK によりプログラムが終了された場合の処理
		private static void OnPressedCancelKey(object sernder, ConsoleCancelEventArgs e)
		{
			Logging.DebugBegan();
			Logging.Debug("コンソールからキャンセル要求...");

			// Every key sets Cancel, so the process is never ended directly; only Ctrl+C goes on
			// to request an abort, while Ctrl+Break and any other key are ignored.
			if (e.SpecialKey == ConsoleSpecialKey.ControlBreak)
			{
				e.Cancel = true;
				return;
			}
			else if (e.SpecialKey == ConsoleSpecialKey.ControlC)
			{
				e.Cancel = true;
			}
			else
			{
				e.Cancel = true;
				return;
			}

			DataAccess.StaticData.RequestAbort();
		}
	}
}
