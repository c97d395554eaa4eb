/*
 * Parses the GUI's command-line arguments into typed settings and validates them, throwing
 * CommandException with a message ID and exit code at the first problem. Analyze builds a
 * key-to-value dictionary from alternating "-option value" tokens. SetOptionsValue then converts
 * each entry into the Mode, SendOrReceive, EditMode, User and File properties. The public check
 * methods read only those properties: CheckValues requires the mandatory ones, CheckCombination
 * enforces rules between them, CheckExist looks for the user's settings file and CheckLicense
 * queries the license for the chosen mode. Every error path logs through putError and then builds
 * its text with getMessage.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace Privano.Neo.Gui
{
	public class Parameters
	{
		/// <summary>
		/// Null until Analyze runs. It maps the canonical option name from checkOptionContains to
		/// its raw value, or to an empty string while that value is still pending.
		/// </summary>
		private Dictionary<string, string> _options;

		/// <summary>
		/// Names accepted as options; checkOptionContains matches arguments against these names
		/// ignoring case and the first character.
		/// </summary>
		public enum Options
		{
			Mode,
			User,
			File,
			SendOrReceive,
			EditMode
		}

		public enum ParseResult
		{
			Success,
			Help,
			Fail
		}

		/// <summary>プロトコル動作種別</summary>
		public ModeValues Mode { get; private set; }

		/// <summary>編集モード</summary>
		public EditModeType EditMode { get; private set; }

		/// <summary>送受信種類</summary>
		public TransmitType SendOrReceive { get; private set; }

		/// <summary>アイテムの識別情報</summary>
		public string User { get; private set; }

		public string File { get; private set; }

		/// <summary>
		/// All settings start as undefine or empty, so the Check methods can tell which options
		/// were never given.
		/// </summary>
		public Parameters()
		{
			Mode = ModeValues.undefine;
			SendOrReceive = TransmitType.undefine;
			EditMode = EditModeType.undefine;
			User = string.Empty;
			File = string.Empty;
			_options = null;
		}

		/// <summary>
		/// オプションにヘルプがあるか確認する
		/// </summary>
		/// <param name="args"></param>
		/// <returns></returns>
		public bool HasHelpOption(string[] args)
		{
			Logging.DebugBegan();
			bool ret = false;

			// Scans every argument, so -? or -help anywhere is found, with help matched ignoring
			// case; arguments of one character or less are skipped.
			foreach (string arg in args)
			{
				if (arg.Length <= 1)
				{
					continue;
				}

				if (arg.Substring(0, 1).Equals("-"))
				{
					if (arg.Substring(1).Equals("?"))
					{
						ret = true;
						break;
					}
					if (arg.Substring(1).ToUpper().Equals("HELP"))
					{
						ret = true;
						break;
					}
				}
			}

			return ret;
		}

		/// <summary>
		/// 引数解析
		/// </summary>
		/// <param name="common"></param>
		/// <param name="args"></param>
		/// <exception cref="CommandException"></exception>
		public void Analyze(Common cmn, string[] args)
		{
			Logging.DebugBegan();
			// The dictionary is recreated on each call, so earlier options are not seen again;
			// properties set by an earlier call are not reset, though.
			_options = new Dictionary<string, string>();
			string message = string.Empty;
			string messageId = string.Empty;
			// key holds the option waiting for its value; empty means the next argument must be an
			// option name.
			string key = string.Empty;
			string value = string.Empty;

			// With no arguments SetOptionsValue is skipped and every property keeps its
			// constructor default, which CheckValues then rejects.
			if (args.Length == 0)
			{
				return;
			}

			foreach (string arg in args)
			{
				if (key.Equals(string.Empty))
				{
					//引数値無しの場合、引数が-[オプション]なるはず
					if (arg.Length <= 1)
					{
						messageId = "20401001";
						putError(messageId);
						message = getMessage(cmn, messageId);

						throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
					}
					if (arg.Substring(0, 1).Equals("-"))
					{
						// Returns the canonical enum name, so '-MODE' and '-mode' both store
						// 'Mode', and the duplicate check below catches repeats written in any
						// case.
						key = checkOptionContains(arg);
						if (key.Equals(string.Empty))
						{
							messageId = "20401022";
							putError(messageId, arg);
							message = getMessage(cmn, messageId, arg);

							throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
						}
						//既に同じキーで登録されてる場合異常終了
						if (_options.Keys.Contains(key))
						{
							messageId = "20401021";
							putError(messageId);
							message = getMessage(cmn, messageId);

							throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
						}
						//オブションだったら処理得る
						_options.Add(key, string.Empty);
					}
					else
					{
						messageId = "20401001";
						putError(messageId);
						message = getMessage(cmn, messageId);

						throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
					}
				}
				else
				{
					//オプションだったら異常終了
					if (!checkOptionContains(arg).Equals(string.Empty))
					{
						messageId = "20401020";
						putError(messageId, key);
						message = getMessage(cmn, messageId, key);

						throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
					}
					// Replaces the empty placeholder with the real value and clears key, so the
					// next argument is read as an option again; '-Mode jxc -User abc' ends with
					// Mode=jxc and User=abc.
					_options.Remove(key);
					_options.Add(key, arg);
					key = string.Empty;
				}
			}
			SetOptionsValue(cmn);
		}

		/// <summary>
		/// 読み込んだ引数値を正規化する
		/// </summary>
		/// <param name="cmn"></param>
		/// <exception cref="CommandException"></exception>
		private void SetOptionsValue(Common cmn)
		{
			Logging.DebugBegan();
			string messageId = string.Empty;
			string message = string.Empty;
			string value = string.Empty;

			// Keys are compared ignoring case with the OptionType names, and a key matching no
			// branch changes no property. Values for Mode, SendOrReceive and EditMode are also
			// matched ignoring case, so 'JXC' selects ModeValues.jxc.
			foreach (string key in _options.Keys)
			{
				if (!_options.TryGetValue(key, out value))
				{
					messageId = "20401001";
					putError(messageId);
					message = getMessage(cmn, messageId);

					throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
				}
				//キーとバリューを項目ごとにチェック
				if (key.ToLower().Equals(OptionType.Mode.ToString().ToLower()))
				{
					if (value.ToLower().Equals(ModeValues.jxc.ToString().ToLower()))
					{
						Mode = ModeValues.jxc;
					}
					else if (value.ToLower().Equals(ModeValues.zgn.ToString().ToLower()))
					{
						Mode = ModeValues.zgn;
					}
					else
					{
						messageId = "20401002";
						putError(messageId, value);
						message = getMessage(cmn, messageId, value);

						throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
					}
				}
				else if (key.ToLower().Equals(OptionType.SendOrReceive.ToString().ToLower()))
				{
					if (value.ToLower().Equals(TransmitType.Send.ToString().ToLower()))
					{
						SendOrReceive = TransmitType.Send;
					}
					else if (value.ToLower().Equals(TransmitType.Receive.ToString().ToLower()))
					{
						SendOrReceive = TransmitType.Receive;
					}
					else if (value.ToLower().Equals(TransmitType.BoxReceive.ToString().ToLower()))
					{
						SendOrReceive = TransmitType.BoxReceive;
					}
					else
					{
						messageId = "20401003";
						putError(messageId);
						message = getMessage(cmn, messageId);

						throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
					}
				}
				else if (key.ToLower().Equals(OptionType.EditMode.ToString().ToLower()))
				{
					if (value.ToLower().Equals(EditModeType.New.ToString().ToLower()))
					{
						EditMode = EditModeType.New;
					}
					else if (value.ToLower().Equals(EditModeType.Edit.ToString().ToLower()))
					{
						EditMode = EditModeType.Edit;
					}
					else if (value.ToLower().Equals(EditModeType.Copy.ToString().ToLower()))
					{
						EditMode = EditModeType.Copy;
					}
					else
					{
						messageId = "20401004";
						putError(messageId);
						message = getMessage(cmn, messageId);

						throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
					}
				}
				else if (key.ToLower().Equals(OptionType.User.ToString().ToLower()))
				{
					if (string.IsNullOrEmpty(value))
					{
						messageId = "20401005";
						putError(messageId);
						message = getMessage(cmn, messageId);

						throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
					}
					else
					{
						User = value;
					}
				}
				else if (key.ToLower().Equals(OptionType.File.ToString().ToLower()))
				{
					if (string.IsNullOrEmpty(value))
					{
						messageId = "20401006";
						putError(messageId);
						message = getMessage(cmn, messageId);

						throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
					}
					else
					{
						File = value;
					}
				}
			}
		}

		/// <summary>
		/// ライセンス検査
		/// </summary>
		/// <param name="cmn"></param>
		/// <exception cref="CommandException"></exception>
		public void CheckLicense(Common cmn)
		{
			Logging.DebugBegan();
			string messageId = string.Empty;
			string message = string.Empty;
			int licensecode = -1;

			try
			{
				License license = new License();

				// Mode jxc asks for license code 2, zgn for 4, and any other mode, undefine
				// included, for 1.
				switch (Mode)
				{
					case ModeValues.jxc:
						licensecode = 2;
						break;

					case ModeValues.zgn:
						//全銀プロトコル製品機能
						licensecode = 4;
						break;

					default:
						licensecode = 1;
						break;
				}
				int termi = 0;
				int ret = license.GetLicenseInformation(licensecode, out termi);
				// termi is padded to eight digits and split 4/2/2 for the debug text; for example
				// 1234567 becomes '01234567' and then '0123/45/67'.
				string termis = termi.ToString("00000000");
				termis = string.Format("{0}/{1}/{2}", termis.Substring(0, 4), termis.Substring(4, 2), termis.Substring(6, 2));

				// Only results 0 and 1 return normally. Results 2 and 3 give the Expired exit
				// code, 5 gives Unlicensed with the protocol name in the message, and any other
				// value, 4 included, gives Tampering.
				switch (ret)
				{
					case 0: //有効
					case 1: //有効・期限間近
						Logging.Debug(string.Format("ライセンス検査は{0}でした。有効期限は{1}です。", ret, termis));
						return;


					case 2: //期限切れのため利用不能 
					case 3: //ライセンスキーが未登録
						messageId = "10201911";
						putError(messageId);
						message = getMessage(cmn, messageId);
						
						throw new CommandException(messageId, Common.GuiExitCodes.Expired, message);

					case 5: //製品機能が利用不能
						messageId = "10201919";
						ModeValues mode = Mode;
						string protocolName = Common.GetProtocolName(mode.ToString());
						putError(messageId, protocolName);
						message = getMessage(cmn, messageId, protocolName);

						throw new CommandException(messageId, Common.GuiExitCodes.Unlicensed, message);

					default:
						messageId = "10201900";
						putError(messageId);
						message = getMessage(cmn, messageId);

						throw new CommandException(messageId, Common.GuiExitCodes.Tampering, message);
				}

			}
			catch (Exception e)
			{
				// Logs any exception, the CommandExceptions thrown above included, before passing
				// it on.
				Logging.DebugException(e);
				throw e;
			}
		}

		/// <summary>
		/// 設定値として有効かを検査する
		/// </summary>
		/// <param name="common"></param>
		/// <exception cref="CommandException"></exception>
		public void CheckValues(Common cmn)
		{
			Logging.DebugBegan();
			string messageId = string.Empty;
			string message = string.Empty;

			// Only Mode and EditMode are mandatory here; SendOrReceive, User and File may stay
			// unset and are judged by CheckCombination.
			if (Mode == ModeValues.undefine)
			{
				messageId = "20401002";
				putError(messageId);
				message = getMessage(cmn, messageId);

				throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
			}
			if (EditMode == EditModeType.undefine)
			{
				messageId = "20401004";
				putError(messageId);
				message = getMessage(cmn, messageId);

				throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
			}
		}

		/// <summary>
		/// 引数の組み合わせの正常性を検査する
		/// </summary>
		/// <param name="cmn"></param>
		/// <returns></returns>
		/// <exception cref="CommandException"></exception>
		public void CheckCombination(Common cmn)
		{
			Logging.DebugBegan();
			string messageId = string.Empty;
			string message = string.Empty;

			// A send or receive direction is allowed only together with a user.
			if (string.IsNullOrEmpty(User))
			{
				if (SendOrReceive != TransmitType.undefine)
				{
					messageId = "20401011";
					putError(messageId);
					message = getMessage(cmn, messageId);

					throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
				}
			}
			//全銀の場合振ボックス受信が無い為
			if (Mode == ModeValues.zgn && SendOrReceive == TransmitType.BoxReceive)
			{
				messageId = "20401013";
				putError(messageId);
				message = getMessage(cmn, messageId);

				throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
			}
			// A Send or Receive for a user needs a file unless EditMode is New; BoxReceive is
			// exempt from this rule.
			if (SendOrReceive != TransmitType.undefine
				&& !string.IsNullOrEmpty(User)
				&& string.IsNullOrEmpty(File)
				&& EditMode != EditModeType.New
				&& SendOrReceive != TransmitType.BoxReceive)
			{
				messageId = "20401012";
				putError(messageId);
				message = getMessage(cmn, messageId);

				throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
			}

			// A file is accepted only with a direction and outside New mode, the mirror of the
			// rule above.
			if (!string.IsNullOrEmpty(File))
			{
				if (SendOrReceive == TransmitType.undefine)
				{
					messageId = "20401014";
					putError(messageId);
					message = getMessage(cmn, messageId);

					throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
				}
				if (SendOrReceive != TransmitType.undefine && EditMode == EditModeType.New)
				{
					messageId = "20401015";
					putError(messageId);
					message = getMessage(cmn, messageId);

					throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
				}
			}
			// BoxReceive rejects New and Copy, so once CheckValues has passed it can only be
			// combined with Edit.
			if (SendOrReceive == TransmitType.BoxReceive)
			{
				if (EditMode == EditModeType.New || EditMode == EditModeType.Copy)
				{
					messageId = "20401016";
					putError(messageId);
					message = getMessage(cmn, messageId);

					throw new CommandException(messageId, Common.GuiExitCodes.Invalid, message);
				}
			}
		}

		public void CheckExist(Common cmn)
		{
			Logging.DebugBegan();
			string messageId = string.Empty;
			string message = string.Empty;
			string path = string.Empty;
			// Only jxc and zgn are checked; any other mode, or an empty User, returns without
			// touching the disk.
			if (Mode == ModeValues.jxc)
			{
				if (User.Equals(string.Empty))
				{
					//なぁんもしなぁい。チェック終了
					return;
				}
				//アウトプットパスの取得（設定クラスからだと重そうだからstringで）
				path = string.Format(
					@"{0}\{1}\{2}\{3}.xml",
					Common.GetNeoRoot(),
					"Settings",
					"JX",
					User
				);
				try
				{
					FileInfo fi = new FileInfo(path);
					// The CommandException thrown here is caught by the catch below. That catch
					// rethrows a new one with the same ID and Closed code, but its text comes from
					// getMessage with the user name and inner message, so NotExistUser never
					// reaches the caller.
					if (!fi.Exists)
					{
						messageId = "10000002";
						message = Gui.Resources.Statements.NotExistUser;

						throw new CommandException(messageId, Common.GuiExitCodes.Closed, message);
					}
				}
				catch (Exception e)
				{
					messageId = "10000002";
					putError(messageId, User, e.Message);
					message = getMessage(cmn, messageId, User, e.Message);

					throw new CommandException(messageId, Common.GuiExitCodes.Closed, message ,e);
				}
			}
			else if (Mode == ModeValues.zgn)
			{
				if (User.Equals(string.Empty))
				{
					//なぁんもしなぁい。チェック終了
					return;
				}
				//アウトプットパスの取得（設定クラスからだと重そうだからstringで）
				path = string.Format(
					@"{0}\{1}\{2}\{3}.xml",
					Common.GetNeoRoot(),
					"Settings",
					"ZGN",
					User
				);
				try
				{
					FileInfo fi = new FileInfo(path);
					if (!fi.Exists)
					{
						messageId = "10206013";
						message = Gui.Resources.Statements.NotExistUser;

						throw new CommandException(messageId, Common.GuiExitCodes.Closed, message);
					}
				}
				catch (Exception e)
				{
					messageId = "10206013";
					putError(messageId, User, e.Message);
					message = getMessage(cmn, messageId, User, e.Message);

					throw new CommandException(messageId, Common.GuiExitCodes.Closed, message, e);
				}
			}
		}

		/// <summary>
		/// 引数のオプションが有効なオプションか
		/// </summary>
		/// <param name="arg"></param>
		/// <returns></returns>
		private string checkOptionContains(string arg)
		{
			string ret = string.Empty;
			// Walks the Options names in declaration order and returns the first match, or an
			// empty string when none matches; since arg's first character is skipped, '-User' and
			// '/user' both give 'User'.
			foreach (string option in Enum.GetNames(typeof(Options)))
			{
				//マジックナンバー1番目は-又は/で入っている為無視
				if (arg.Length > 1 && arg.Substring(1).ToUpper().Equals(option.ToUpper()))
				{
					ret = option;
					break;
				}
			}
			return ret;
		}

		private string getMessage(Common common, string id, params string[] variables)
		{
			Logging.DebugBegan();

			// Sets MessageID on the caller's Common instance before GetFixedMessage and
			// GetVariableMessage run; the ID stays set after this method returns.
			common.MessageID = id;
			StringBuilder message = new StringBuilder();
			try
			{
				message.Append(common.GetFixedMessage());
				message.Append(common.GetVariableMessage(variables));
			}
			catch (Exception e)
			{
				// If either lookup throws, whatever text was already appended is kept and a
				// fallback naming the ID is added, so callers always get a string rather than an
				// exception.
				Logging.DebugException(e);

				message.Append(string.Format("{0} は登録されてなぁいよぉ!!!@_@"
					, id));
			}
			return message.ToString();
		}

		private void putError(string messageID, params string[] variables)
		{
			Logging.DebugBegan();
			try
			{
				Logging logging = new Logging();
				logging.OperationID = messageID;
				logging.OperationStatus = Logging.OperationStatusType.Error;
			
				logging.OperationAppend(variables);
			}
			catch (Exception e)
			{
				// Logging failures are swallowed so the caller still goes on to throw its own
				// CommandException.
				Logging.DebugException(e);
			}
		}
	}
}
