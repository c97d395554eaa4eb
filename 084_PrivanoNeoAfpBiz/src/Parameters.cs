/*
 * Parses the process command line into upper-cased option names and their values, and exposes them
 * as typed properties for the receive request. The constructor reads the arguments and runs
 * resolveArguments, which fills a SortedList and then copies each entry into its property.
 * CheckBaseOptions is called afterwards to check how USER, FILE and FLOW are combined, or whether
 * help was asked for. Result is shared by both steps: parsing can already set it to Parameters
 * before the check runs.
 */
using System;
using Privano.Neo.Base.BusinessLogics;
using System.Collections.Generic;
using System.Linq;
using Privano.Neo.Afp.DataAccess;

namespace Privano.Neo.Afp.Biz
{
	public class Parameters : BusinessLogic
	{
		#region "オプション名を定義"
		public enum Options
		{
			/// <summary>ヘルプ</summary>
			Help = 0,
			/// <summary>処理</summary>
			Flow = 1,
			/// <summary>ユーザ名</summary>
			User = 2,
			/// <summary>ファイル名</summary>
			File = 3,
			/// <summary>受信単位</summary>
			ReceiveType = 4,
			/// <summary>端末応答モード</summary>
			Mode = 5,
			/// <summary>メッセージ識別子</summary>
			MessageId = 6,
			/// <summary>入力ファイル名</summary>
			InFile = 7,
			/// <summary>出力ファイル名</summary>
			OutFile = 8,
			/// <summary>占有制御モード</summary>
			ExclusiveControl = 9,
			RelationId = 10,
			Valid = 11,
			Starter = 12,
		}
		#endregion
		#region "オプションパラメータの値を定義"
		public enum ExclusiveControlOptionValues
		{
			/// <summary>待たない</summary>
			NotWait,
			/// <summary>待つ</summary>
			Wait
		}
		public enum ModeOptionValues
		{
			/// <summary>応答開始</summary>
			Start,
			/// <summary>状態確認</summary>
			State,
			/// <summary>強制応答開始</summary>
			Force
		}
		public enum ReceiveTypeOptionValues
		{
			All,
			Specified,
			Start,
			Restart
		}
		public enum StockUntreatedFileOptionValues
		{
			On,
			Off
		}
		public enum StarterOptionValues
		{
			Command,
			/// <summary>コマンド モニタ</summary>
			Cmd,
			/// <summary>GUI モニタ</summary>
			Gui,
			/// <summary>GUI モニタ（再実行）</summary>
			Guir
		}
		public enum ValidOptionValues
		{
			On,
			Off
		}
		#endregion
		#region "変数の宣言"
		/// <summary>受信要求オプション名のプレフィクス</summary>
		private const string PREFIX_OF_OPTION = "-";
		/// <summary>受信要求オプションの配列</summary>
		private string [] _args;
		/// <summary>受信要求オプションに設定するキーバリューリスト</summary>
		private SortedList<string, string> _options;
		#endregion
		#region "プロパティの宣言(取得のみ)"
		/// <summary>受信要求からの値 [処理 : -FLOW]</summary>
		public string Flow { get; protected set; }
		/// <summary>受信要求からの値 [ユーザ名 : -USER]</summary>
		public string User { get; protected set; }
		/// <summary>受信要求からの値 [ファイル名 : -FILE]</summary>
		public string File { get; protected set; }
		/// <summary>受信要求からの値 [受信単位 : -RECEIVETYPE]</summary>
		public ReceiveTypeOptionValues ReceiveType { get; protected set; }
		/// <summary>受信要求からの値 [端末応答方法 : -MODE]</summary>
		public ModeOptionValues Mode { get; protected set; }
		/// <summary>受信要求からの値 [指定した受信データの親のメッセージ識別子 : -MESSAGEID]</summary>
		public string MessageId { get; protected set; }
		/// <summary>受信要求からの値 [入力ファイルのパス名 : -INFILE]</summary>
		public string InFile { get; protected set; }
		/// <summary>受信要求からの値 [出力ファイルのパス名 : -OUTFILE]</summary>
		public string OutFile { get; protected set; }
		/// <summary>受信要求からの値 [占有制御モード : -EXCLUSIVECONTROL]</summary>
		public ExclusiveControlOptionValues ExclusiveControl { get; protected set; }
		/// <summary>受信要求からの値 [指定した送信データの関連付け配下にある受信データを読み込む : -RELATIONID]</summary>
		public string RelationId { get; set; }
		/// <summary>受信要求からの値 [フォルダ階層チェック : -VALID]</summary>
		public ValidOptionValues Valid { get; protected set; }
		/// <summary>本機能の呼び出し元 [呼び出し元 : -STARTER]</summary>
		public StarterOptionValues Starter { get; protected set; }
		/// <summary>
		/// Starts as Ok in the constructor. It becomes Parameters when an option name is repeated
		/// or a check fails, and Help when help is requested.
		/// </summary>
		public Results Result { get; protected set; }
		#endregion
		/// <summary>
		/// 受信要求からの根源的なパラメタチェックを行う
		/// </summary>
		/// <returns>チェック結果</returns>
		public Results CheckBaseOptions()
		{
			Logging.DebugBegan();

			#region "受信要求オプションの内容をチェック"
			// The checks form a single else-if chain, so only the first matching case sets Result
			// and logs a message. If no case matches, Result is returned as it was left by
			// parsing.
			if (_options.Keys.Contains("?")) {
				Result = Results.Help;
				StaticData.PutInfo("20201500");
			} else if (_options.Keys.Contains("HELP")) {
				Result = Results.Help;
				StaticData.PutInfo("20201500");
			} else if (!_options.Keys.Contains("USER") && (!_options.Keys.Contains("FLOW"))) {
				Result = Results.Parameters;
				StaticData.PutError("20201501");
			} else if (_options.Keys.Contains("USER") && (!_options.Keys.Contains("FILE"))) {
				Result = Results.Parameters;
				StaticData.PutError("20201502");
			} else if (_options.Keys.Contains("FILE") && (!_options.Keys.Contains("USER"))) {
				Result = Results.Parameters;
				StaticData.PutError("20201502");
			} else if (_options.Keys.Contains("USER") && (_options.Values[_options.IndexOfKey("USER")].Equals(string.Empty))) {
				Result = Results.Parameters;
				StaticData.PutError("20201503");
			} else if (_options.Keys.Contains("FILE") && (_options.Values[_options.IndexOfKey("FILE")].Equals(string.Empty))) {
				Result = Results.Parameters;
				StaticData.PutError("20201504");
			} else if (_options.Keys.Contains("FLOW")) {
				if (_options.Values[_options.IndexOfKey("FLOW")].Equals(string.Empty)) {
					Result = Results.Parameters;
					StaticData.PutError("20201505");
				} else if (_options.Keys.Contains("USER")) {
					Result = Results.Parameters;
					StaticData.PutError("20201506");
				} else if (_options.Keys.Contains("FILE")) {
					Result = Results.Parameters;
					StaticData.PutError("20201506");
				}
			}
			#endregion

			// A duplicate option found while parsing still returns Parameters here even when every
			// check passes.
			return Result;
		}

		/// <summary>
		/// コンストラクタ
		/// </summary>
		public Parameters()
		{
			Result = Results.Ok;
			_options = new SortedList<string, string>();
			// コマンドラインの解析
			_args = Environment.GetCommandLineArgs();

			// Properties are filled during construction, so they are ready as soon as the object
			// exists.
			resolveArguments();
		}

		/// <summary>
		/// コマンドラインを解析し、起動オプション文字列をSortedListに格納する
		/// </summary>
		private void resolveArguments()
		{
			Logging.DebugBegan();

			// Holds the option name still waiting for its value; empty means the next non-option
			// token is ignored. The executable path, which is the first argument, is dropped this
			// way.
			string key = string.Empty;

			foreach (string s in _args) {
				// A lone "-" is too short to be a name, so it is treated as a value.
				if ((s.Length >= 2) && (s.Substring(0, 1).Equals(PREFIX_OF_OPTION))) {
					// A repeated name marks the parameters as invalid and is not added again.
					if (_options.Keys.Contains(s.Substring(1).ToUpper())) {
						Result = Results.Parameters;
					} else {
						key = s.Substring(1).ToUpper();
						_options.Add (key, string.Empty);
					}
				} else {
					// The entry is removed and re-added because this code replaces a value by
					// removing the key and adding it again rather than assigning through the
					// indexer.
					if (!key.Equals(string.Empty)) {
						_options.Remove(key);
						if (key.Equals("FLOW") || key.Equals("USER")) {
							_options.Add(key, s);
						} else if (key.Equals("FILE")) {
							// FILE keeps its original case unless, once lower-cased, it equals the
							// configured box value; in that case the lower-cased form is stored.
							if (s.ToLower().Equals(Resources.Statements.FileParameterBoxValue)) {
								_options.Add(key, s.ToLower());
							} else {
								_options.Add(key, s);
							}
						} else if (key.Equals("MESSAGEID") || (key.Equals("INFILE")) || (key.Equals("OUTFILE")) || (key.Equals("RELATIONID"))) {
							_options.Add(key, s);
						} else {
							// All remaining options, the enum-like ones, are stored lower-cased;
							// the second loop compares them case-insensitively anyway.
							_options.Add(key, s.ToLower());
						}
						// Only one value token is taken per option name. In "-user a b", "b" is
						// ignored.
						key = string.Empty;
					}
				}
			}

			// Keys are visited in sorted order, but each key sets only its own property, so the
			// order does not change the result.
			int index = 0;
			foreach (string key1 in _options.Keys) {
				index = _options.IndexOfKey(key1);
				//-USER
				if (key1.Equals("USER")) {
					User = _options.Values[index];
					//-FILE
				} else if (key1.Equals("FILE")) {
					File = _options.Values[index];
					//-FLOW
				} else if (key1.Equals("FLOW")) {
					Flow = _options.Values[index];
					//-RECEIVETYPE
				} else if (key1.Equals("RECEIVETYPE")) {
					// Values are matched case-insensitively against the enum member names. A value
					// that matches nothing leaves the property at its default, the member with
					// value 0 (All here).
					if (_options.Values[index].ToUpper().Equals(ReceiveTypeOptionValues.All.ToString().ToUpper())) {
						ReceiveType = ReceiveTypeOptionValues.All;
					} else if (_options.Values[index].ToUpper().Equals(ReceiveTypeOptionValues.Specified.ToString().ToUpper())) {
						ReceiveType = ReceiveTypeOptionValues.Specified;
					} else if (_options.Values[index].ToUpper().Equals(ReceiveTypeOptionValues.Start.ToString().ToUpper())) {
						ReceiveType = ReceiveTypeOptionValues.Start;
					} else if (_options.Values[index].ToUpper().Equals(ReceiveTypeOptionValues.Restart.ToString().ToUpper())) {
						ReceiveType = ReceiveTypeOptionValues.Restart;
					}
					//-MODE
				} else if (key1.Equals("MODE")) {
					if (_options.Values[index].ToUpper().Equals(ModeOptionValues.Start.ToString().ToUpper())) {
						Mode = ModeOptionValues.Start;
					} else if (_options.Values[index].ToUpper().Equals(ModeOptionValues.Force.ToString().ToUpper())) {
						Mode = ModeOptionValues.Force;
					} else if (_options.Values[index].ToUpper().Equals(ModeOptionValues.State.ToString().ToUpper())) {
						Mode = ModeOptionValues.State;
					}
					//-INFILE
				} else if (key1.Equals("INFILE")) {
					InFile = _options.Values[index];
					//-OUTFILE
				} else if (key1.Equals("OUTFILE")) {
					OutFile = _options.Values[index];
					//-STARTER
				} else if (key1.Equals("STARTER")) {
					// Values of three characters or fewer can only select Cmd or Gui; any other
					// short value leaves Starter at its default, Command.
					if (_options.Values[index].Length <= 3) {   
						if (_options.Values[index].ToUpper().Equals(StarterOptionValues.Cmd.ToString().ToUpper())) {
							Starter = StarterOptionValues.Cmd;
						} else if (_options.Values[index].ToUpper().Equals(StarterOptionValues.Gui.ToString().ToUpper())) {
							Starter = StarterOptionValues.Gui;
						}
					} else {
						// This branch runs only for values of four or more characters, so
						// Substring(3, 1) is in range. A value such as "guir" or "GUIR2" sets
						// Starter to Gui and marks the run as a re-execution.
						if (((_options.Values[index].Substring(0, 3).ToLower().Equals("gui")) && (_options.Values[index].Substring(3, 1).ToLower()).Equals("r"))) {
							if (_options.Values[index].Substring(0, 3).ToUpper().Equals(StarterOptionValues.Cmd.ToString().ToUpper())) {
								Starter = StarterOptionValues.Cmd;
							} else if (_options.Values[index].Substring(0, 3).ToUpper().Equals(StarterOptionValues.Gui.ToString().ToUpper())) {
								Starter = StarterOptionValues.Gui;
							}
							// Sets a flag in shared static state rather than on this object, so
							// other code sees the re-execution mode.
							StaticData.IsReexecution = true;
						}
					}
					//-EXCLUSIVECONTROL
				} else if (key1.Equals("EXCLUSIVECONTROL")) {
					if (_options.Values[index].ToUpper().Equals(ExclusiveControlOptionValues.NotWait.ToString().ToUpper())) {
						ExclusiveControl = ExclusiveControlOptionValues.NotWait;
					} else if (_options.Values[index].ToUpper().Equals(ExclusiveControlOptionValues.Wait.ToString().ToUpper())) {
						ExclusiveControl = ExclusiveControlOptionValues.Wait;
					}
					//-VALID
				} else if (key1.Equals("VALID")) {
					if (_options.Values[index].ToUpper().Equals(ValidOptionValues.Off.ToString().ToUpper())) {
						Valid = ValidOptionValues.Off;
					} else if (_options.Values[index].ToUpper().Equals(ValidOptionValues.On.ToString().ToUpper())) {
						Valid = ValidOptionValues.On;
					}
					//-MESSAGEID
				} else if (key1.Equals("MESSAGEID")) {
					MessageId = _options.Values[index];
					//-RELATIONID
				} else if (key1.Equals("RELATIONID")) {
					RelationId = _options.Values[index];
				}
			}
			Logging.DebugFinishing();
		}
	}
}
