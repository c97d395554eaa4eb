/*
 * Console entry point of the JX client. Main gives the shared log a placeholder identity and uses
 * SubMain's result as the process exit code. SubMain checks the license and parses the arguments.
 * On success it configures and runs an Engine with the parsed JX method, then prints the verbose
 * XML. A license or parsing failure instead writes an execution-history record and shows the
 * result in a dialog or on the console.
 */
using System;
using System.Diagnostics;
using System.Reflection;
using static Privano.Neo.Common;
using Privano.Neo.Components.UI;
using Privano.Neo.JxClient.Resources;

namespace Privano.Neo.JxClient
{
	public class Program
	{
		#region フィールド

		/// <summary>
		/// Created in Main; SubMain and the helpers use it directly, so SubMain, which is public,
		/// needs Main to have set it first.
		/// </summary>
		private static Logging _neoLog = null;

		/// <summary>
		/// IsLicenseCorrect accepts any license code up to this value, so 0 and 1 pass and 2 or
		/// more fail.
		/// </summary>
		private const int LICENSE_ENABLE_MAX = 1;
		private const int LICENSE_OPTION_MODE = 2;

		private static readonly string[] LicenseResultMessages =
		{
			"正規のライセンスが発給されています。使用可能な機能の全てをご利用できます。",
			"評価版です。使用可能な機能の全てをご利用できます。",
			"ライセンスは期限が満了していますので、ご利用できません。",
			"評価版の期限は満了しました。正規のライセンスをご購入ください。",
			"本製品はServerOSでのご使用はできません。",
			"このライセンスでは、ご利用頂けない機能です。",
			"ライセンス情報の取得に失敗しました。しばらく時間をおいてから、再度実行してみてください。",
			string.Empty,
			string.Empty,
			"不正なライセンスです。",
		};

		#endregion


		#region メソッド

		/// <summary>
		/// メインメソッド
		/// </summary>
		/// <param name="args">起動引数</param>
		private static void Main(string[] args)
		{
			Logging.DebugBegan();
			Logging.DebugEnvironment(Assembly.GetExecutingAssembly());

			//終了コードの定義
			int transactionEndCode = 0;

			//操作ログを初期化
			_neoLog = new Logging();

			//リレーションIDの初期化
			//初期化が成功した場合は、SubMain内で初期化した値が入る
			_neoLog.ProtcolOrFunction = "N/A Protocol";
			_neoLog.User = "N/A User";
			// Placeholder ID: a timestamp to the millisecond, the user and the protocol, joined by
			// hyphens. Records written for a failed license or parameter error use it; SubMain
			// replaces it once parsing succeeds.
			_neoLog.RelationID = string.Format("{0:yyyy/MM/dd HH:mm:ss.fff}-{1}-{2}", DateTime.Now, _neoLog.User, _neoLog.ProtcolOrFunction);

			//サブメインを起動
			transactionEndCode = SubMain(args);

			//終了コードを設定
			Environment.ExitCode = transactionEndCode;
		}

		/// <summary>
		/// サブメインメソッド
		/// </summary>
		/// <param name="args">起動引数</param>
		/// <returns>終了コード</returns>
		public static int SubMain(string[] args)
		{
			Logging.DebugBegan();

			//終了コードの定義
			int transactionEndCode = 0;
			//引数の定義
			Parameters allArgs = new Parameters();
			allArgs.LogInstance = _neoLog;

			// A failed check skips Get, so allArgs holds only what a fresh Parameters contains
			// when the result is shown.
			if (IsLicenseCorrect(args) == false)
			{
				//ライセンス検査エラーの場合は、終了コードを8に設定
				transactionEndCode = 8;

				//実行結果画面を表示
				ShowResultDialog(allArgs.Starter, transactionEndCode, _neoLog.RelationID, string.Empty);
			}
			else
			{
				//起動パラメータを設定
				Parameters.ParseResult result = allArgs.Get(args);
				// A help request exits with 0 and any other parse failure exits with 3; both show
				// allArgs.Message.
				if (result != Parameters.ParseResult.Success)
				{
					if (result == Parameters.ParseResult.Help)
					{
						transactionEndCode = 0;
						ShowResultDialog(allArgs.Starter, transactionEndCode, _neoLog.RelationID, allArgs.Message);
					}
					else
					{
						transactionEndCode = 3;

						putParameterErrorExecutionInformation(args);

						//実行結果画面を表示
						ShowResultDialog(allArgs.Starter, transactionEndCode, _neoLog.RelationID, allArgs.Message);
					}
				}
				else
				{
					// Without a supplied relation ID, one is built as in Main but with the parsed
					// user and "JXC". Otherwise the supplied ID is reused.
					if (allArgs.RelationID.Equals(string.Empty))
					{
						_neoLog.ProtcolOrFunction = "JXC";
						_neoLog.User = allArgs.JxMethodInstance.User;
						_neoLog.RelationID = string.Format("{0:yyyy/MM/dd HH:mm:ss.fff}-{1}-{2}", DateTime.Now, allArgs.JxMethodInstance.User, "JXC");
					}
					else
					{
						_neoLog.ProtcolOrFunction = "JXC";
						_neoLog.User = allArgs.JxMethodInstance.User;
						_neoLog.RelationID = allArgs.RelationID;
					}

					//パラメータから、詳細出力クラスのVerboseControl型のインスタンス化を行い、静的変数に設定
					Components.CI.VerboseControl control = new Components.CI.VerboseControl(allArgs.Verbose, _neoLog, allArgs.JxMethodInstance);

					//起動構文解析クラスからプロパティを設定
					//-Starterオプションの指定の有無
					//-RelationIDオプションの指定の有無
					//-Verboseオプションの指定の有無
					Engine execute = new Engine(_neoLog);
					//-Starterオプション
					execute.Starter = allArgs.Starter;
					//排他制御の指定
					execute.ExclusiveControl = allArgs.ExclusiveControl;
					//正常時に出力する操作ログを設定
					execute.SucceedingLog = _neoLog;
					//-Verboseオプション
					execute.Verbose = control;
					//以降行われる、戻りコードの処理の指定
					execute.IsDuplicateExitCode = allArgs.IsDuplicateExitCode;
					//-IsDecompressオプション（受信のみ）
					if (allArgs.JxMethodInstance is Receive) { ((Receive)allArgs.JxMethodInstance).IsDecompress = allArgs.IsDecompress; }
					//JXメソッドのインスタンスを設定
					execute.JxMethodInstance = allArgs.JxMethodInstance;
					// This must come after the assignment above, because it writes through
					// execute.JxMethodInstance.
					execute.JxMethodInstance.SucceedingLog = _neoLog;
					execute.JxMethodInstance.CommandLineString = allArgs.CommandLineString;
					//ライセンスキーの指定
					execute.MutexProcessName = allArgs.getSystemSettings("LicenseKey");
					//JXメソッドの実行
					execute.Execute();
					//通信の際、生成したXMLを出力
					control.Print();

					//正常終了時の戻り値は、実行したメソッドが返した戻りコード
					transactionEndCode = (int)execute.ReturnCode;

					Logging.Debug("--------------------------------------------------------------------------");
					Logging.Debug(string.Format("Result{0} Level {1} HTTP {2}", execute.LastResultCode.ToString(), execute.LastErrorLevel.ToString(), execute.LastHttpStatus.ToString()));
					Logging.Debug(string.Format("ログのリレーションIDは{0}", _neoLog.RelationID));
					Logging.Debug("--------------------------------------------------------------------------");
				}
			}

			// Returns 0, 3 or 8, or the engine's return code, depending on the branch taken above.
			return transactionEndCode;
		}

		/// <summary>
		/// ライセンス検査処理
		/// </summary>
		/// <param name="args">引数</param>
		/// <returns><c>true</c>:ライセンス検査成功、<c>false</c>:ライセンス検査失敗</returns>
		private static bool IsLicenseCorrect(string[] args)
		{
			Logging.DebugBegan();

			// Stays false unless the code check passes, so an exception from the license calls
			// also counts as a failure, and no records are written.
			bool returnLicenseCorrect = false;
			int licenseInformation = 0;
			string validityDate = string.Empty;

			try
			{
				Neo.License neoLicense = new Neo.License();
				// licenseInformation is treated as a date: it is padded to 8 digits and split
				// 4/2/2, so 1234567 becomes "01234567" and then "0123/45/67". It appears only in
				// the debug message.
				int getLicenseCode = neoLicense.GetLicenseInformation(LICENSE_OPTION_MODE, out licenseInformation);

				//ライセンスの有効期限を8桁の文字列に変換（0埋めあり）
				validityDate = licenseInformation.ToString("00000000");
				//yyyy/MM/dd形式に変換
				validityDate = string.Format("{0}/{1}/{2}", validityDate.Substring(0, 4), validityDate.Substring(4, 2), validityDate.Substring(6, 2));

				if (LICENSE_ENABLE_MAX >= getLicenseCode)
				{
					Logging.Debug(string.Format("ライセンス検査は{0}でした。有効期限は{1}です。", getLicenseCode, validityDate));
					returnLicenseCorrect = true;
				}
				else
				{
					//操作ログパラメータを設定
					_neoLog.OperationDatetime = DateTime.Now;
					// The failure writes an operation record and then an execution-history record.
					// Each append is guarded, so a logging error cannot change the false result.
					_neoLog.OperationID = "20101870";
					_neoLog.OperationStatus = Logging.OperationStatusType.OperationFailed;
					try { _neoLog.OperationAppend(); }
					catch (Exception exc) { Logging.DebugException(exc); }

					//実行履歴ログパラメータを設定
					_neoLog.ExecuteStatus = Logging.ExecuteStatusType.Failure;
					_neoLog.ExecuteAttribute = Logging.ExecuteAttributeType.Non;
					_neoLog.ExecuteDateTime = DateTime.Now;
					_neoLog.ExecuteMessageID = "20101889";
					_neoLog.ExecuteID = 8.ToString();
					_neoLog.ExecuteTransaction = Logging.ExecuteTransactionType.Connect;
					_neoLog.ExecuteReExecute = false;
					_neoLog.ExecuteExtend1 = string.Format("{0},,", Protocol.JX.ToString());

					//起動文字列を生成
					string commandString = string.Empty;
					// Joins the arguments, each followed by a space. For example,
					// ["-Starter","GUI","-x"] gives "-Starter GUI -x ", with the match at 0 and
					// temp 12. That leaves " -x ", which is trimmed to "-x".
					for (int index = 0; index < args.Length; index += 1)
					{
						commandString = commandString + args[index] + " ";
					}
					// The search ignores case and removes only the first occurrence. It matches
					// only when the two words are separated by one space, as the join produces.
					int count = commandString.ToLower().IndexOf("-Starter gui".ToLower());
					if (count != -1)
					{
						int temp = count + "-Starter gui".Length;
						commandString = commandString.Remove(count) + commandString.Substring(temp, commandString.Length - temp);
					}
					commandString = commandString.Trim();

					_neoLog.ExecuteExtend2 = commandString;
					try { _neoLog.ExecuteAppend(); }
					catch (Exception exc) { Logging.DebugException(exc); }
				}
			}
			catch (Exception exc)
			{
				Logging.DebugException(exc);
			}

			return returnLicenseCorrect;
		}

		/// <summary>
		/// Builds the same execution-history record as the license failure, but with exit ID 3 and
		/// a parameter-error message ID. The command text also has "-Starter gui" removed.
		/// </summary>
		private static void putParameterErrorExecutionInformation(string[] args)
		{
			//実行履歴ログパラメータを設定
			_neoLog.ExecuteStatus = Logging.ExecuteStatusType.Failure;
			_neoLog.ExecuteAttribute = Logging.ExecuteAttributeType.Non;
			_neoLog.ExecuteDateTime = DateTime.Now;
			_neoLog.ExecuteMessageID = "20101890";//実行履歴ログ（起動パラメータ不正）20101890
			_neoLog.ExecuteID = 3.ToString();
			_neoLog.ExecuteTransaction = Logging.ExecuteTransactionType.Connect;
			_neoLog.ExecuteReExecute = false;
			_neoLog.ExecuteExtend1 = string.Format("{0},,", Protocol.JX.ToString());

			//起動文字列を生成
			string commandString = string.Empty;
			for (int index = 0; index < args.Length; index += 1)
			{
				commandString = commandString + args[index] + " ";
			}
			int count = commandString.ToLower().IndexOf("-Starter gui".ToLower());
			if (count != -1)
			{
				int temp = count + "-Starter gui".Length;
				commandString = commandString.Remove(count) + commandString.Substring(temp, commandString.Length - temp);
			}
			commandString = commandString.Trim();

			_neoLog.ExecuteExtend2 = commandString;
			// A failed append is only logged, so the error result is still shown.
			try { _neoLog.ExecuteAppend(); }
			catch (Exception exc) { Logging.DebugException(exc); }
		}

		/// <summary>
		/// 実行結果を画面またはコンソールに表示する
		/// </summary>
		/// <param name="starter">Starterオプション値</param>
		/// <param name="returnCode">戻りコード</param>
		/// <param name="relationId">相関ID</param>
		/// <param name="message">エンド通知パラメータから取得したメッセージ、parameterutilやconfigutilで出力する為に必要</param>
		private static void ShowResultDialog(string starter, int returnCode, string relationId, string message)
		{
			Logging.DebugBegan();
			Logging.Debug(string.Format("プロセスID={0}、スタイル={1}", Process.GetCurrentProcess().Id, Process.GetCurrentProcess().StartInfo.WindowStyle.ToString()));

			// Only a Starter value of GUI, ignoring case and surrounding spaces, opens the dialog;
			// any other value writes to the console.
			if (starter.Trim().ToUpper().Equals("GUI") == true)
			{
				using (frmExecutionResult result = new frmExecutionResult())
				{
					//実行日時などで使用
					result.TransferedDateTime = Engine.GetDateTimeOfExecute(relationId, returnCode);
					//戻りコード
					result.TransferedReturnCode = (ReturnCode)returnCode;
					//画面に渡す実績結果
					result.TransferedResultMessage = Engine.GetResultMessages(relationId, returnCode);
					// Blocks until the window closes; the using block then disposes the form.
					result.ShowDialog();
				}
			}
			else
			{
				// This is a resource key. GetResourceValue resolves it to the name passed to
				// GetStreamInResources.
				string filenameToUse = "ConsoleResultFileName";

				string resultTitle = Engine.GetResourceValue("ResultTitleIsResult");
				string resultStatus = string.Empty;
				// Only code 0 is reported as normal, so a help result also shows as normal.
				if (returnCode == 0)
				{
					resultStatus = Engine.GetResourceValue("StatusValueIsNormal");
				}
				else
				{
					resultStatus = Engine.GetResourceValue("StatusValueIsAbnormal");
				}

				string consoleString = string.Empty;
				using (System.IO.Stream stream = Engine.GetStreamInResources(Engine.GetResourceValue(filenameToUse)))
				{
					using (System.IO.StreamReader streamReader = new System.IO.StreamReader(stream, System.Text.Encoding.GetEncoding("Shift_JIS")))
					{
						consoleString = streamReader.ReadToEnd();
					}
				}

				// The template's placeholders {0} to {4} receive the title, the current time in
				// the full date/time pattern, the status, the return code and the result messages
				// for the relation ID.
				Console.Write(string.Format(consoleString, resultTitle, System.DateTime.Now.ToString("F"), resultStatus, returnCode, Engine.GetResultMessages(relationId, returnCode)));

				//戻りコードの値が正常でもエラーでも、引数setting,config,parameterutilは正常終了にしているのでエラーレベルが返却されない為、
				//ここでオプション毎の値を標準出力に出力するように対応
				if (message != null && message.Length > 0)
				{
					Console.WriteLine(message);
				}
			}
		}

		#endregion
	}
}
