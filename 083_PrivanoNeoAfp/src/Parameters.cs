/*
 * Parses command-line arguments of the form "-Name value" into validated option values, copies
 * them into StaticData, checks how the options combine, and builds a reusable argument string.
 * Check is the entry point. It runs resolveArguments, then checkBaseOption, defaults the protocol,
 * then runs checkOptionCombination and finally setArgumentsString. Each later stage runs only
 * while Result has not risen above Results.Ok. Result is a flag set shared by all stages: errors
 * are reported through StaticData.PutError and then flagged on Result, sometimes by OR and
 * sometimes by plain assignment. Help separately returns text read from an embedded resource.
 */
namespace Privano.Neo.Afp
{
	using System;
	using System.Collections;
	using System.Collections.Generic;
	using System.IO;
	using System.Reflection;
	using Privano.Neo.Afp.DataAccess;
	using Privano.Neo.Afp.Resources;

	/// <summary>
	/// 各種パラメータクラス
	/// </summary>
	public class Parameters
	{
		/// <summary>
		/// プレフィックス文字列
		/// </summary>
		private const string PREFIX_OF_OPTION = "-";

		/// <summary>
		/// 引数配列
		/// </summary>
		string[] _args;

		/// <summary>
		/// 引数リスト
		/// </summary>
		SortedList<string, string> _optionParameters;

		/// <summary>
		/// オプション名一覧
		/// </summary>
		readonly string[] _options = 
				{
					"?", 
					"HELP", // 1
					"PROTOCOL", // 2
					"USER", 
					"FILE", // 4
					"SENDORRECEIVE", // 5
					"FLOW", // 6
					"RECEIVETYPE", 
					"MODE", 
					"INFILE", 
					"OUTFILE", 
					"STARTER", 
					"EXCLUSIVECONTROL", 
					"VALID", 
					"MESSAGEID", 
					"RELATIONID", 
					"CLEAN", 
					"INFOFILE", 
					"ISGETOUTPUTERROR", 
					"ISOUTPUTHISTORY", 
					"ISSTOCKUNTREATEDFILE"
				};

		/// <summary>
		/// プロパティ：　処理結果取得
		/// </summary>
		public Results Result { get; protected set; }

		/// <summary>
		/// プロパティ：　メッセージ取得
		/// </summary>
		public string Message { get; protected set; }

		/// <summary>
		/// 生成処理
		/// </summary>
		/// <param name="args">起動引数</param>
		public Parameters(string[] args)
		{ 
			// 初期化
			this.Result = Results.Ok;
			// Result starts at Ok; every stage of Check either ORs flags into it or overwrites it,
			// and Check compares it with Ok to decide whether to continue.
			this.Message = string.Empty;

			// 起動引数取得
			_args = args;

			// 引数リストインスタンス生成
			_optionParameters = new SortedList<string, string>();
		}

		/// <summary>
		/// オプション名取得<br />
		/// オプション名内にスペースが含まれる場合は、スペースを削除した文字列を返す<br />
		/// </summary>
		/// <param name="name">オプション</param>
		/// <returns>正式オプション名</returns>
		string getCorrectName(string name)
		{
			Logging.DebugBegan();

			// 該当項目無の場合、空白文字列で初期化
			string ret = string.Empty;

			// The exact-case match for "-?" or "-HELP" is tested first so that help also raises
			// the Help flag. resolveArguments passes option names already upper-cased, so "-help"
			// reaches this branch, whereas a value passed unchanged would only match
			// case-insensitively in the loop below, without setting Help.
			if (name.Equals(string.Format("{0}{1}", PREFIX_OF_OPTION, _options[0])) ||
				name.Equals(string.Format("{0}{1}", PREFIX_OF_OPTION, _options[1])))
			{
				// オプション名に “?”“help” を取得
				ret = _options[0];
				// Setting Help here makes resolveArguments stop on its next argument and makes
				// Check skip all later stages.
				Result |= Results.Help;
			}
			else
			{
				// Compares lower-cased forms with the dash included, so "-infile" matches
				// "INFILE"; the returned name is the canonical upper-case entry, used as the key
				// in _optionParameters.
				foreach (string option in _options)
				{
					// 大文字小文字を区別しないで、オプションをチェック
					if (name.ToLower().Equals(string.Format("{0}{1}", PREFIX_OF_OPTION, option.ToLower())))
					{
						// オプション名取得
						ret = option;
						break;
					}
				}
			}

			// An empty string means the argument is not a known option; callers use this both to
			// reject unknown options and to detect an option name given where a value was
			// expected.
			return ret;
		}

		/// <summary>
		/// 列挙体値取得
		/// </summary>
		/// <param name="value">列挙体文字列</param>
		/// <param name="enumType">列挙体型</param>
		/// <returns>列挙体</returns>
		object getEnumValue(string value, Type enumType)
		{
			Logging.DebugBegan();

			// 指定した列挙体の要素取得
			string[] names = Enum.GetNames(enumType);
			// Case-insensitive match against the enum's member names, e.g. "jxc" against
			// ProtocolValues yields the member JXC; the boxed value later turns into its canonical
			// name through ToString.
			foreach (string name in names)
			{
				// 要素名と指定した値が一致
				if (name.ToLower().Equals(value.ToLower()))
				{
					// 指定された値を返す
					return Enum.Parse(enumType, name);
				}
			}

			// Null signals no matching member; getCorrectValue records an option-specific error
			// and passes the null on.
			return null; // 不正値
		}

		/// <summary>
		/// 正しい値の取得
		/// </summary>
		/// <param name="name">オプション名</param>
		/// <param name="value">値名</param>
		/// <returns>値</returns>
		object getCorrectValue(string name, string value)
		{
			// Returns the validated value for a canonical option name, or null when the value is
			// rejected; every null return makes resolveArguments flag Results.Param and stop
			// parsing.
			Logging.DebugBegan();

			/*-?/--help と -protocol は別ルート*/
			// オプション名に “?”、”--help” を指定した場合
			if ((name.Equals(_options[0])) || 
				(name.Equals(_options[1])))
			{
				// The help options carry no value.
				return null; // returnは null のみ
			}

			/*-protocol*/
			// オプション名に "-Protocol" を指定した場合
			else if (name.Equals(_options[2]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(ProtocolValues));
				// Enum-valued options all follow this pattern: an unmatched value records an
				// option-specific error code and the null is returned so the caller stops parsing.
				if (ret == null)
				{
					// エラー記録
					StaticData.PutError("20201528");
				}

				return ret;
			}

			/*-user*/
			// オプションに "-User" を指定した場合
			else if (name.Equals(_options[3]))
			{
				// 値をそのまま返す
				return value;
			}

			/*-File*/
			// オプションに "-File" を指定した場合
			else if (name.Equals(_options[4]))
			{
				// Param で指定された値が<付き保存ボックス>の場合
				if (value.ToLower().Equals(Statements.FileParameterBoxValue.ToLower()))
				{
					// Normalises any casing of the box keyword to the exact
					// Statements.FileParameterBoxValue string, because checkOptionCombination
					// compares StaticData.File with it using case-sensitive Equals.
					return Statements.FileParameterBoxValue;
				}
				else
				{
					// Any other file value is accepted unchanged; an empty value is stored but
					// later reads like an unspecified -File in checkBaseOption.
					return value;
				}
			}

			/*-SendOrReceive*/
			// オプションに "-SendOrReceive" を指定した場合
			else if (name.Equals(_options[5]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(SendOrReceiveValues));
				if (ret == null)
				{
					// エラー記録
					StaticData.PutError("20201529");
				}

				return ret;
			}

			/*-Flow*/
			// オプションに "-Flow" を指定した場合
			else if (name.Equals(_options[6]))
			{
				// 値をそのまま返す
				return value;
			}

			/*-ReceiveType*/
			// オプションに "-ReceiveType" を指定した場合
			else if (name.Equals(_options[7]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(ReceiveTypeValues));
				if (ret == null)
				{
					// エラー記録
					StaticData.PutError("20201512");
				}

				return ret;
			}

			/*-Mode*/
			// オプションに "-Mode" を指定した場合
			else if (name.Equals(_options[8]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(ModeValues));
				if (ret == null)
				{
					// エラー記録
					StaticData.PutError("20201511");
				}

				return ret;
			}

			/*-INFile*/
			// オプションに "-INFile" を指定した場合
			else if (name.Equals(_options[9]))
			{
				// ファイルパス長
				if (256 < value.Length)
				{
					// 指定されたパス<{0}>が不正です。
					StaticData.PutError("20201561", value);
					// Paths longer than 256 characters are rejected before FileInfo is tried.
					return null;
				}

				try
				{
					// FileInfo is built only to validate the path: its constructor throws for
					// paths it cannot accept, and the object itself is discarded.
					var fileInfo = new FileInfo(value);
					// The original string is returned, not a normalised full path.
					return value;
				}
				catch (Exception)
				{
					// 指定されたパス<{0}>が不正です。
					StaticData.PutError("20201561", value);
					return null;
				}
			}

			/*-OUTFile*/
			// オプションに "-OUTFile" を指定した場合
			else if (name.Equals(_options[10]))
			{
				// ファイルパス長
				if (256 < value.Length)
				{
					// 指定されたパス名<{0}>が不正です。
					StaticData.PutError("20201564", value);
					// Same length limit as -INFile, with its own error code.
					return null;
				}

				try
				{
					// Same validation-only use of FileInfo as for -INFile; a failure here reports
					// a different code from the length check above.
					var fileInfo = new FileInfo(value);
					return value;
				}
				catch (Exception)
				{
					// 指定されたパス<{0}>が不正です。
					StaticData.PutError("20201562", value);
					return null;
				}
			}

			/*-Starter*/
			// オプションに "-Starter" を指定した場合
			else if (name.Equals(_options[11]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(StarterValues));
				if (ret == null)
				{
					// エラー記録
					StaticData.PutError("20201515");
				}

				return ret;
			}

			/*-ExclusiveControl*/
			// オプションに "-ExclusiveControl" を指定した場合
			else if (name.Equals(_options[12]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(ExclusiveControlValues));
				if (ret == null)
				{
					// エラー記録
					StaticData.PutError("20201516");
				}

				return ret;
			}
			/*-Valid*/
			// オプションに "-Valid" を指定した場合
			else if (name.Equals(_options[13]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(OnOffValues));
				if (ret == null)
				{
					// エラー記録
					StaticData.PutError("20201518");
				}

				return ret;
			}

			/*-MessageId*/
			// オプションに  "-MessageId" を指定した場合
			else if (name.Equals(_options[14]))
			{
				// 値をそのまま返す
				return value;
			}

			/*-RelationId*/
			// オプションに  "-RelationId" を指定した場合
			else if (name.Equals(_options[15]))
			{
				// 値をそのまま返す
				return value;
			}

			// オプションに "-Clean" を指定した場合
			else if (name.Equals(_options[16]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(OnOffValues));
				if (ret == null)
				{
					// エラー記録
					StaticData.PutError("20201519");
				}
				return ret;
			}

			// オプションに "-InfoFile" を指定した場合
			else if (name.Equals(_options[17]))
			{
				// -InfoFile has no length check; only the FileInfo constructor decides whether the
				// path is accepted.
				try
				{
					var fileInfo = new FileInfo(value);
					return value;
				}
				catch (Exception)
				{
					// 指定されたパス<{0}>が不正です。
					StaticData.PutError("20201530", value);
					return null;
				}
			}

			// オプションに "-IsGetOutputError" を指定した場合
			else if (name.Equals(_options[18]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(IsGetOutputErrorValues));
				if (ret == null)
				{
					//識別子は true 又は false の何れかの値でください。
					StaticData.PutError("20201531");
				}
				return ret;
			}

			// オプションに "-IsOutputHistry" を指定した場合
			else if (name.Equals(_options[19]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(IsOutputHistryValues));
				if (ret == null)
				{
					//識別子は true 又は false の何れかの値でください。
					StaticData.PutError("20201532");
				}
				return ret;
			}

			// オプションに "-IsStockUntreatedFile" を指定した場合
			else if (name.Equals(_options[20]))
			{
				// 左記オプションで指定した値に誤りがある場合、エラー
				var ret = this.getEnumValue(value, typeof(IsStockUntreatedFile));
				if (ret == null)
				{
					//識別子は true 又は false の何れかの値でください。
					StaticData.PutError("20201533");
				}
				return ret;
			}

			// Reached only by a name outside the handled list; getCorrectName only yields names
			// from _options, and every entry is handled above.
			return null;
		}

		/// <summary>
		/// 起動引数解析<br />
		/// 引数を取得
		/// </summary>
		void resolveArguments()
		{
			// Walks _args as name/value pairs. While option is empty, the next argument must be a
			// "-name"; otherwise it is the value for the remembered option. The first failure sets
			// a flag and breaks out, so at most one parse error is reported.
			Logging.DebugBegan();

			// オプション指定であることを記憶する変数
			string option = string.Empty;

			// 値
			object value = null;

			// 起動引数解析
			foreach (string arg in _args)
			{
				// 処理中断チェック
				if ((this.Result & Results.Help) == Results.Help)
				{
					// Stops once help was requested, so arguments after "-?" or "-Help" are
					// ignored.
					break;
				}

				// 文字列が空白の場合
				if (option.Equals(string.Empty))
				{
					// 引数前に '-' を指定している場合
					if (arg.Substring(0, 1).Equals(PREFIX_OF_OPTION))
					{
						// オプション名を正式名に置き換える
						option = this.getCorrectName(arg.ToUpper());
						// An unknown option name flags Option and stops parsing.
						if (option.Equals(string.Empty))
						{
							// 不正な引数<{0}>が指定されました。
							StaticData.PutError("20201510");
							Result |= Results.Option;
							break;
						}

						// リストに登録されていない場合、次の項目をチェック
						if (!_optionParameters.Keys.Contains(option))
						{
							// For a new option, keep the name in option so the next argument is
							// read as its value.
							continue;
						}

						// オブション<{0}>が重複して指定されています。
						StaticData.PutError("20201521");
						// A repeated option is rejected rather than overwritten; SortedList.Add
						// would otherwise throw on the duplicate key.
						this.Result |= Results.DuplexOption;
						break;
					}

					// 引数の先頭が '-' で始まっていない場合
					// 不正な引数<{0}>が指定されました。
					StaticData.PutError("20201510");
					// An argument without a leading dash where a name was expected, e.g. a second
					// value as in "-User a b", is rejected.
					Result |= Results.Option;
					break;
				}

				// オプションの値が指定されることを想定
				value = this.getCorrectName(arg);
				// A value that itself spells an option, e.g. "-User -File", means the option's
				// value is missing. Ordinary values not starting with a dash always give an empty
				// name here. A value of exactly "-?" or "-HELP" also raises Help inside
				// getCorrectName.
				if (!value.Equals(string.Empty))
				{
					// オプション<{0}>に値が指定されていません。
					StaticData.PutError("20201520", option);
					Result |= Results.Param;
					break;
				}

				// 値取得
				value = this.getCorrectValue(option, arg);
				// getCorrectValue has already recorded its specific error, so only the Param flag
				// is added here.
				if (value == null)
				{
					Result |= Results.Param;
					break;
				}
				else // 問題なし
				{
					// オプションをリストに登録
					_optionParameters.Add(option, value.ToString());
					// Stored values are strings, so enum results become their member names;
					// clearing option makes the next argument be read as a name again.
					option = string.Empty;
					value = null;
				}
			}

			// エラー以外の時にオプションに値が無い場合
			if ((this.Result == Results.Ok) &&
				 (!option.Equals(string.Empty)))
			{
				// オプション<{0}>に値が指定されていません。
				StaticData.PutError("20201520", option);
				// A trailing option with no value, e.g. arguments ending in "-Mode", is flagged
				// only when no earlier error occurred, so a break from the loop is not reported
				// twice.
				Result |= Results.Param;
			}

			// オプションに指定された値を静的メンバに取得
			foreach (string key in _optionParameters.Keys)
			{
				// 処理中断チェック
				if ((this.Result & Results.Help) == Results.Help)
				{
					// This copy loop also runs when parsing failed, so options stored before the
					// failure still reach StaticData; it stops only for help.
					break;
				}

				// "-Protocol"
				if (key.Equals("PROTOCOL"))
				{
					// Each recognised key is copied to its StaticData field. Fields for keys not
					// given keep whatever they already held, and the later checks test those
					// fields against empty strings.
					StaticData.Protocol = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-User"
				else if (key.Equals("USER"))
				{
					StaticData.User = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-File"
				else if (key.Equals("FILE"))
				{
					StaticData.File = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-SendOrReceive"
				else if (key.Equals("SENDORRECEIVE"))
				{
					StaticData.SendOrReceive = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-Flow"
				else if (key.Equals("FLOW"))
				{
					StaticData.ApplicationFlowName = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-ReceiveType"
				else if (key.Equals("RECEIVETYPE"))
				{
					StaticData.ReceiveType = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-Mode"
				else if (key.Equals("MODE"))
				{
					StaticData.Mode = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-INFile"
				else if (key.Equals("INFILE"))
				{
					StaticData.InFile = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-OUTFile"
				else if (key.Equals("OUTFILE"))
				{
					StaticData.OutFile = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-Starter"
				else if (key.Equals("STARTER"))
				{
					// Starter values longer than three characters may carry a trailing "r" marker.
					// For example, "GuiR" in any casing is stored as "Gui" with IsReexecution set.
					// Values of three characters or fewer, and longer values not starting with
					// "gui" plus "r", are stored unchanged.
					int index = _optionParameters.Values[_optionParameters.IndexOfKey(key)].Length;
					if (index <= 3)
					{
						StaticData.Starter = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
					}
					else
					{
						if (
							(_optionParameters.Values[_optionParameters.IndexOfKey(key)].Substring(0, 3).ToLower().Equals("gui"))
							  && (_optionParameters.Values[_optionParameters.IndexOfKey(key)].Substring(3, 1).ToLower().Equals("r"))
						   )
						{
							StaticData.Starter = _optionParameters.Values[_optionParameters.IndexOfKey(key)].Substring(0, 3);
							StaticData.IsReexecution = true;
						}
						else
						{
							StaticData.Starter = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
						}
					}
				}
				// "-ExclusiveControl"
				else if (key.Equals("EXCLUSIVECONTROL"))
				{
					StaticData.ExclusiveControl = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-Valid"
				else if (key.Equals("VALID"))
				{
					StaticData.Valid = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-MessageId"
				else if (key.Equals("MESSAGEID"))
				{
					StaticData.MessageId = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				// "-RelationId"
				else if (key.Equals("RELATIONID"))
				{
					StaticData.RelationId = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				}
				else
				{
					// "-Clean"
					if (key.Equals("CLEAN"))
					{
						StaticData.Clean = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
					}

					// "-InfoFile"
					if (key.Equals("INFOFILE"))
					{
						StaticData.InfoFile = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
					}

					// "-IsGetOutputError"
					if (key.Equals("ISGETOUTPUTERROR"))
					{
						StaticData.IsGetOutputError = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
					}

					// "-IsOutputHistry"
					if (key.Equals("ISOUTPUTHISTORY"))
					{
						StaticData.IsOutputHistry = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
					}

					// "-IsStockUntreatedFile"
					if (key.Equals("ISSTOCKUNTREATEDFILE"))
					{
						StaticData.IsStockUntreatedFile = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
					}
				}
			}

			Logging.DebugFinishing();
		}

		/// <summary>
		/// 引数の持つ値を確認
		/// </summary>
		void checkBaseOption()
		{
			// Checks which of Flow, User, File, Protocol and SendOrReceive were given, reading
			// them from StaticData; each test calls Equals on them, so they must be non-null
			// strings.
			Logging.DebugBegan();

			// Skipped entirely after a help request.
			if ((this.Result & Results.Help) != Results.Help)
			{
				// フローを使用した識別子を指定していない場合
				if (StaticData.ApplicationFlowName.Equals(string.Empty))
				{
					// Without -Flow, both -User and -File are required.
					if ((StaticData.User.Equals(string.Empty)) ||
						 (StaticData.File.Equals(string.Empty)))
					{
						// "-User"、または "-File" のどちらかが指定されていません。
						StaticData.PutError("20201501");
						this.Result |= Results.Option;

						Logging.DebugFinishing();
						return;
					}
				}

				// フローを使用した識別子を指定している場合
				if (!StaticData.ApplicationFlowName.Equals(string.Empty))
				{
					if (!StaticData.Protocol.Equals(string.Empty))
					{
						// "-Protocol" を指定することはできません。
						StaticData.PutError("20201506");
						// With -Flow, none of -Protocol, -User, -File or -SendOrReceive may be
						// given, and all four report the same code. Plain assignment here replaces
						// the flag set instead of adding to it.
						this.Result = Results.Param;

						Logging.DebugFinishing();
						return;
					}
					if (!StaticData.User.Equals(string.Empty))
					{
						// "-User" を指定することはできません。
						StaticData.PutError("20201506");
						this.Result = Results.Param;

						Logging.DebugFinishing();
						return;
					}
					if (!StaticData.File.Equals(string.Empty))
					{
						// "-File" を指定することはできません。
						StaticData.PutError("20201506");
						this.Result = Results.Param;

						Logging.DebugFinishing();
						return;
					}
					if (!StaticData.SendOrReceive.Equals(string.Empty))
					{
						// "-SendOrReceive" を指定することはできません。
						StaticData.PutError("20201506");
						this.Result = Results.Param;

						Logging.DebugFinishing();
						return;
					}
				}

				// "-Protocol" を指定している場合
				if (!StaticData.Protocol.Equals(string.Empty))
				{

					if ((StaticData.User.Equals(string.Empty)) ||
						 (StaticData.File.Equals(string.Empty)))
					{
						// "-RelationId" を指定する場合、"-Protocol"、"-User"、"-File" を指定してください。
						StaticData.PutError("20201502");
						this.Result = Results.Option;

						Logging.DebugFinishing();
						return;
					}
				}

				// "-User" を指定し、"-File" を指定していない場合
				if ((!StaticData.User.Equals(string.Empty)) &&
					 (StaticData.File.Equals(string.Empty)))
				{
					// "-RelationId" を指定する場合、"-Protocol"、"-User"、"-File" を指定してください。
					StaticData.PutError("20201502");
					this.Result = Results.Option;
				}

				// "-File" を指定し、"-User" を指定していない場合
				else if ((!StaticData.File.Equals(string.Empty)) &&
						  (StaticData.User.Equals(string.Empty)))
				{
					// "-RelationId" を指定する場合、"-Protocol"、"-User"、"-File" を指定してください。
					StaticData.PutError("20201502");
					this.Result = Results.Option;
				}

				// "-SendOrReceive" を指定している場合
				else if (!StaticData.SendOrReceive.Equals(string.Empty))
				{
					// Reached when -User and -File are both given or both absent. -SendOrReceive
					// additionally needs -Protocol, and because Check applies the default protocol
					// only after this method, an explicit -Protocol is required.
					if ((StaticData.Protocol.Equals(string.Empty)) ||
						(StaticData.User.Equals(string.Empty)) ||
						(StaticData.File.Equals(string.Empty)))
					{
						// "-RelationId" を指定する場合、"-Protocol"、"-User"、"-File" を指定してください。
						StaticData.PutError("20201502");
						this.Result = Results.Option;
					}
				}
			}

			Logging.DebugFinishing();
		}

		/// <summary>
		/// オプションの組合せチェック
		/// </summary>
		void checkOptionCombination()
		{
			// Runs after Check has defaulted the protocol to JXC whenever -User was given without
			// -Protocol, so a plain "-User u -File f" call is checked under the JXC rules below.
			Logging.DebugBegan();

			// Protocol holds the enum member name produced by ToString, so comparing with
			// ProtocolValues.JXC.ToString() matches whatever casing the user typed.
			if (StaticData.Protocol.Equals(ProtocolValues.JXC.ToString()))
			{
				if (!StaticData.SendOrReceive.Equals(string.Empty))
				{
					// プロトコルは JX-T 標準プロトコルで送受信区分は指定できません。
					StaticData.PutError("20201502");
					this.Result = Results.Param;
					Logging.DebugFinishing();
					return;
				}

				// Under JXC, the Start and Restart receive types are refused.
				if (StaticData.ReceiveType.Equals(ReceiveTypeValues.Start.ToString()) ||
					 StaticData.ReceiveType.Equals(ReceiveTypeValues.Restart.ToString()))
				{
					// プロトコルは JX-T 標準プロトコルで再送方式が指定できません。
					StaticData.PutError("20201512");
					this.Result = Results.Param;
					Logging.DebugFinishing();
					return;
				}
			}

			// Under ZGN, -SendOrReceive is required, and both the All and Specified receive types
			// and the box keyword as -File are refused.
			if (StaticData.Protocol.Equals(ProtocolValues.ZGN.ToString()))
			{
				if (StaticData.SendOrReceive.Equals(string.Empty))
				{
					// プロトコルは JX-T 全銀プロトコルで送受信区分が必要です。
					StaticData.PutError("20201502");
					this.Result = Results.Param;
					Logging.DebugFinishing();
					return;
				}

				if (StaticData.ReceiveType.Equals(ReceiveTypeValues.All.ToString()) ||
					 StaticData.ReceiveType.Equals(ReceiveTypeValues.Specified.ToString()))
				{
					// プロトコルは JX-T 全銀プロトコルです。<付き保存ボックス>と通常ボックスが連携できません。
					StaticData.PutError("20201512");
					this.Result = Results.Param;
					Logging.DebugFinishing();
					return;
				}

				// Exact comparison works because getCorrectValue normalised the keyword's casing.
				if (StaticData.File.Equals(Statements.FileParameterBoxValue))
				{
					// プロトコルは JX-T 全銀プロトコルで、<付き保存ボックス>を指定した場合は全てのファイルが取得できます。
					StaticData.PutError("20201525");
					this.Result = Results.Param;
					Logging.DebugFinishing();
					return;
				}
			}

			// State mode forces the starter to Gui, overriding any -Starter value, and refuses
			// -ExclusiveControl.
			if (StaticData.Mode.Equals(ModeValues.State.ToString()))
			{
				// 常にGUIスタートとします。
				StaticData.Starter = StarterValues.Gui.ToString();
				if (!StaticData.ExclusiveControl.Equals(string.Empty))
				{
					// 状態監視は専有制御の指定が出来ません。
					StaticData.PutError("20201522");
					this.Result = Results.Param;
					Logging.DebugFinishing();
					return;
				}
			}

			// <付き保存ボックス>を指定しない場合
			if (!StaticData.File.Equals(Statements.FileParameterBoxValue))
			{
				// Force mode is allowed only together with the box keyword as -File.
				if (StaticData.Mode.Equals(ModeValues.Force.ToString()))
				{
					// 強制設定は<付き保存ボックス>指定時のみ指定可能です。
					StaticData.PutError("20201527");
					this.Result = Results.Param;
					Logging.DebugFinishing();
					return;
				}
			}
			else
			{
				// With the box keyword, an unspecified receive type defaults to All in StaticData,
				// and any other receive type or a -MessageId is refused.
				if (StaticData.ReceiveType.Equals(string.Empty)) StaticData.ReceiveType = ReceiveTypeValues.All.ToString();
				if (!StaticData.ReceiveType.Equals(ReceiveTypeValues.All.ToString()))
				{
					// プロトコルに関わらず<付き保存ボックス>を指定した場合は全てのファイルが取得できます。
					StaticData.PutError("20201525");
					this.Result = Results.Param;
					Logging.DebugFinishing();
					return;
				}

				if (!StaticData.MessageId.Equals(string.Empty))
				{
					// 通番指定では<付き保存ボックス>を指定できません。
					StaticData.PutError("20201525");
					this.Result = Results.Param;
					Logging.DebugFinishing();
					return;
				}
			}

			// A receive type and a -MessageId cannot be combined, whether the receive type was
			// typed or defaulted above.
			if (!StaticData.ReceiveType.Equals(string.Empty) && !StaticData.MessageId.Equals(string.Empty))
			{
				// 再送モード削除を指定した場合は通番を指定できません。
				StaticData.PutError("20201524");
				this.Result = Results.Param;
			}

			Logging.DebugFinishing();
		}

		/// <summary>
		/// 起動引数文字列作成
		/// </summary>
		void setArgumentsString()
		{
			// Builds StaticData.BaseArguments from the options actually typed, in the SortedList's
			// key order, leaving out the keys listed below. Values only set later in StaticData,
			// such as the default JXC protocol, are not included.
			Logging.DebugBegan();

			var argString = new System.Text.StringBuilder();

			string argValue = string.Empty;

			// For example, "-user u -file f.txt" gives "-File \"f.txt\" -User \"u\"", because the
			// keys are iterated in sorted order.
			foreach (string key in this._optionParameters.Keys)
			{
				if (key.Equals("MODE"))
				{
					continue;
				}
				else if (key.Equals("RECEIVETYPE"))
				{
					continue;
				}
				else if (key.Equals("STARTER"))
				{
					continue;
				}
				else if (key.Equals("EXCLUSIVECONTROL"))
				{
					continue;
				}
				else if (key.Equals("INFILE"))
				{
					continue;
				}
				else if (key.Equals("OUTFILE"))
				{
					continue;
				}
				else if (key.Equals("VALID"))
				{
					continue;
				}
				else if (key.Equals("MESSAGEID"))
				{
					continue;
				}
				else if (key.Equals("RELATIONID"))
				{
					continue;
				}
				else if (key.Equals("CLEAN"))
				{
					continue;
				}

				argValue = _optionParameters.Values[_optionParameters.IndexOfKey(key)];
				// The canonical key is re-cased to an initial capital and a lower-case rest, so
				// "SENDORRECEIVE" is written as "-Sendorreceive". Each value is wrapped in double
				// quotes and followed by a space.
				argString.Append(string.Format("-{0}{1} \"{2}\" ",
						key.Substring(0, 1).ToUpper(),
						key.Substring(1).ToLower(),
						argValue));
			}

			// Drops the single trailing space left by the last entry; with no included options the
			// string stays empty.
			if (0 < argString.Length) argString.Remove(argString.Length - 1, 1);

			StaticData.BaseArguments = argString.ToString();

			Logging.DebugFinishing();
		}

		/// <summary>
		/// メインチェック
		/// </summary>
		public void Check()
		{
			// The stages run in this fixed order because each reads what the previous one wrote to
			// StaticData.
			Logging.DebugBegan();

			// 起動引数解析・格納処理
			this.resolveArguments();

			// 起動引数の持つ値を確認
			if (Result <= Results.Ok)
			{
				// The base checks run before the JXC default below, so they see only the protocol
				// actually typed.
				this.checkBaseOption();

				// オプションの組合せチェック、起動パラメータ作成
				if (Result <= Results.Ok)
				{
					// "-User" を指定していて "-Protocol" が無い時、"-Protocol" を "JXC" に設定する
					if (!StaticData.User.Equals(string.Empty) && StaticData.Protocol.Equals(string.Empty))
					{
						// Defaulting here, after the base checks but before the combination
						// checks, makes an implicit JXC subject to the JXC rules. It also keeps it
						// out of BaseArguments, which is built from the typed options only.
						StaticData.Protocol = ProtocolValues.JXC.ToString();
					}

					this.checkOptionCombination();
					// BaseArguments is built only when every check passed.
					if (Result <= Results.Ok)
					{
						// 共通起動引数文字列作成
						this.setArgumentsString();
					}
				}
			}

			Logging.DebugFinishing();
		}

		/// <summary>
		/// ヘルプメッセージ作成
		/// </summary>
		/// <returns>ヘルプメッセージ</returns>
		public string Help()
		{
			Logging.DebugBegan();

			try
			{
				// 現在のメソッドが属している namespace
				var callerStackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
				// Frame 0 is this Help method itself, so the namespace is that of Parameters. The
				// resource name is therefore "Privano.Neo.Afp.Resources." followed by
				// Statements.Help.
				var namespaceName = callerStackFrame.GetMethod().DeclaringType.Namespace;

				var resourceName = string.Format("{0}.Resources.{1}", namespaceName, Statements.Help);
				var assembly = Assembly.GetExecutingAssembly();
				var helpMessage = string.Empty;

				// If the resource is missing, GetManifestResourceStream returns null and the
				// StreamReader constructor throws, which the catch below turns into an empty
				// string.
				using (var stream = assembly.GetManifestResourceStream(resourceName))
				using (var reader = new StreamReader(stream))
				{
					helpMessage = reader.ReadToEnd();
				}

				return helpMessage;
			}
			catch (Exception e)
			{
				Logging.DebugException(e);
				// Any failure yields an empty message rather than an exception; the exception is
				// only logged.
				return string.Empty;
			}
		}
	}
}
