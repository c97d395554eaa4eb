/*
 * Runs a modal dialog that edits one JX file-box receive entry, keyed by User and File, which the
 * caller sets together with Mode before showing it. Load reads that user's settings into dsUser
 * and dsFile, fills the controls from the first file row, and validates right away so stored
 * errors are marked. OK and a confirmed Cancel both go through checkEntry: it rereads all users,
 * writes the controls into a copy of dsFile, validates the copy and cuts it down to this entry,
 * after which saveSettings writes it and fills Common's exit code and message fields.
 * _ErrorInfoList is shared by every Settings call, and FormClosing uses its Count, together with
 * the _IsAccessError and _IsLicenseError flags, to decide whether the window may close.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Privano.Neo.UI;
using Privano.Neo.Gui.Resources;

namespace Privano.Neo.Gui
{
	/// <summary>
	/// フォーム。
	///	[JXﾌｧｲﾙﾎﾞｯｸｽ受信(JXCBox_ReceiveInfo)]
	/// </summary>
	/// <returns>なし</returns>
	/// <remarks>なし</remarks>
	public	class frmFileBoxReceive	: System.Windows.Forms.Form
	{
		/// <summary>ﾌｧｲﾙ入出力失敗</summary>
		private			const string		IO_ERROR				= "10201204";
		/// <summary>ﾌｧｲﾙ読込失敗</summary>
		private			const string		READ_ERROR				= "10201132";
		/// <summary>ﾌｧｲﾙ無し</summary>
		private			const string		FILE_NOT_EXIST			= "10000002";

		#region プライベート フィールド ****************************************
		/// <summary>Common.Neoｸﾗｽ</summary>
		private						Common					_NeoCommon;
		/// <summary>Neoｸﾗｽ</summary>
		private						Logging					_NeoLogger;
		/// <summary>Settings.Neoｸﾗｽ</summary>
		private						Settings				_NeoSettings;
		/// <summary>ErrorListｸﾗｽ</summary>
		private						ErrorList				_ErrorInfoList;
		/// <summary>HelpProvider</summary>
		private 					System.Windows.Forms.HelpProvider	_HelpProvider		= null;
		/// <summary>初期設定の無受信時作成ｼｸﾞﾅﾙ</summary>
		private						string					_DefaultZeroByteFileName;
		/// <summary>表示用伝送ﾌｧｲﾙ受信名</summary>
		private						string					_BoxReceiveName;
		/// <summary>備考情報(不要)</summary>
		private						string					_CommentValue;
		/// <summary>ｱｸｾｽ不可ﾌﾗｸﾞ</summary>
		private						bool					_IsAccessError			= false;
		/// <summary>ﾗｲｾﾝｽ無しﾌﾗｸﾞ</summary>
		private						bool					_IsLicenseError			= false;
		/// <summary>参照ﾀｲﾄﾙ</summary>
		private						string					_OpenFileDialogTitle;
		/// <summary>ﾕｰｻﾞ一覧DataSet</summary>
		private						DataSet					dsUser;
		/// <summary>伝送ﾌｧｲﾙ一覧DataSet</summary>
		private						DataSet					dsFile;
		/// <summary>変更されているか</summary>
		private						bool					_IsChanged					= false;
		#endregion プライベート フィールド*************************************

		#region パブリック プロパティ ******************************************
		/// <summary>ﾕｰｻﾞ名</summary>
		private string _User;
		/// <summary>
		/// Paired with File to find this entry's row in dsFile, and shown in lblUser. checkEntry
		/// compares each error's UserName with lblUser.Text to decide which errors to log.
		/// </summary>
		public string User
		{
			get {return _User;}
			set {_User = value;}
		}
		/// <summary>伝送ﾌｧｲﾙ名</summary>
		private string _File;
		/// <summary>
		/// Read by Load and checkEntry as the key of the entry being edited. After a successful
		/// WriteFile, saveSettings replaces it with _BoxReceiveName, so a caller reading it after
		/// close gets that display name.
		/// </summary>
		public string File
		{
			get {return _File;}
			set {_File = value;}
		}
		/// <summary>ﾓｰﾄﾞ</summary>
		private string _Mode;
		/// <summary>
		/// Must be set before Load, which calls Equals on it. "Copy" is passed to ReadFile as its
		/// copy flag, and "New" makes btnOK_Click treat the entry as changed without comparing
		/// fields.
		/// </summary>
		public string Mode
		{
			get {return _Mode;}
			set {_Mode = value;}
		}
		/// <summary>入出力失敗</summary>
		private bool _IsIOError;
		/// <summary>
		/// Set by Load, checkEntry and saveSettings when reading or writing fails, and left for the
		/// caller to read after the dialog closes.
		/// </summary>
		public bool IsIOError
		{
			get {return _IsIOError;}
			set {_IsIOError = value;}
		}
		#endregion パブリック プロパティ***************************************
		#region メソッド(プライベート) ******************************************

		/// <summary>
		/// 画面の値が変更されているか確認
		/// </summary>
		/// <returns>値変更有無(true:変更あり)</returns>
		private bool changedValues()
		{
			// Returns true on the first control that differs from the row whose File equals _File.
			// It returns false when nothing differs or no row matches. Because retValue starts as
			// true, an exception is logged and also reported as a change.
			Logging.DebugBegan();
			bool retValue = true;

			try
			{
				DataTable dt = dsFile.Tables[0];
				for (int i = 0; i < dt.Rows.Count; i++)
				{
					DataRow dr = dt.Rows[i];

					if (this._File.Equals(Common.TryParseString(dr["File"])))
					{
						// Each comparison is made on the string form that controlToDataSet would
						// store, so a value that round-trips unchanged counts as equal.
						if (!Utilitiy.GetBoxReceiveCount(rdoReceiveCount0).Equals(Common.TryParseString(dr["JXCBox_ReceiveCount"])))
							return retValue;

						if (!txtReceiveInformationFileName.Text.Equals(Common.TryParseString(dr["JXCBox_ReceiveInformationFileName"])))
							return retValue;

						if (!Utilitiy.GetIsRetry(rdoIsRetryTrue).Equals(Common.TryParseString(dr["JXCBox_IsRetry"])))
							return retValue;

						if (!Utilitiy.GetIsNoReceiveFile(rdoIsNoReceiveFileTrue).Equals(Common.TryParseString(dr["JXCBox_IsNoReceiveFile"])))
							return retValue;

						if (!Utilitiy.GetIsMakeZeroByteFile(rdoIsMakeZeroByteFileTrue).Equals(Common.TryParseString(dr["JXCBox_IsMakeZeroByteFile"])))
							return retValue;

						// The zero-byte name counts only while "make" is selected, matching
						// controlToDataSet, which stores an empty string in the other case.
						if (rdoIsMakeZeroByteFileTrue.Checked
							&& !txtZeroByteFileName.Text.Equals(Common.TryParseString(dr["JXCBox_ZeroByteFileName"])))
							return retValue;

						// The comment is compared with _CommentValue, captured in Load, and not
						// with the row, so this check does not depend on which row matched.
						if (!nxtComment.Text.Equals(_CommentValue))
							return retValue;
					}
				}

				// Reached only when no field returned early, for every row or when dsFile's table
				// has no rows.
				retValue = false;
			}
			catch(Exception ex)
			{
				_NeoLogger.OperationID = "10201501";
				_NeoLogger.OperationStatus = Logging.OperationStatusType.Exception;
				_NeoLogger.OperationAppend(this._User, this._BoxReceiveName, ex.Message);
			}

			return retValue;
		}

		/// <summary>
		/// 画面項目をﾃﾞｰﾀｾｯﾄに登録
		/// </summary>
		/// <param name="drFile">値を登録するﾃﾞｰﾀｾｯﾄ</param>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void controlToDataSet(ref DataRow drFile)
		{
			// Copies every control into the given row, along with the fixed protocol, User, File
			// and "BoxReceive" markers. An exception is logged and leaves the row filled only up
			// to the failing column.
			Logging.DebugBegan();

			try
			{
				drFile["Protcol"]								= Common.Protocol.JX.ToString();
				drFile["User"]									= _User;
				drFile["File"]									= _File;
				drFile["SendOrReceive"]							= "BoxReceive";
				drFile["JXCBox_ReceiveCount"]					= Utilitiy.GetBoxReceiveCount(rdoReceiveCount0);
				drFile["JXCBox_ReceiveInformationFileName"]	
																= txtReceiveInformationFileName.Text;
				drFile["JXCBox_IsRetry"]						= Utilitiy.GetIsRetry(rdoIsRetryTrue);
				drFile["JXCBox_IsNoReceiveFile"]				= Utilitiy.GetIsNoReceiveFile(rdoIsNoReceiveFileTrue);
				drFile["JXCBox_IsMakeZeroByteFile"]				= Utilitiy.GetIsMakeZeroByteFile(rdoIsMakeZeroByteFileTrue);
				// An empty name is stored when "make" is not selected, so a name typed and then
				// disabled is not saved.
				drFile["JXCBox_ZeroByteFileName"]				= rdoIsMakeZeroByteFileTrue.Checked ? txtZeroByteFileName.Text : string.Empty;
				drFile["JXCBox_Comment"]						= nxtComment.Text;
			}
			catch(Exception ex)
			{
				_NeoLogger.OperationID = "10201502";
				_NeoLogger.OperationStatus = Logging.OperationStatusType.Exception;
				_NeoLogger.OperationAppend(this._User, this._BoxReceiveName, ex.Message);
			}
		}

		/// <summary>
		/// 指定のﾃﾞｰﾀの変更を行う
		/// </summary>
		/// <param name="dsFile">値を登録するﾃﾞｰﾀｾｯﾄ</param>
		/// <returns>成功/失敗ﾌﾗｸﾞ(false:失敗 true:成功)</returns>
		/// <remarks>なし</remarks>
		private bool editDataSetFile(ref DataSet dsFile)
		{
			// Fills only the first row whose User and File both match. It returns true even when
			// no row matched, and false only when an exception is logged.
			Logging.DebugBegan();
			bool retValue	= false;

			try
			{
				DataTable dt = dsFile.Tables[0];
				for (int i = 0; i < dt.Rows.Count; i++)
				{
					DataRow dr = dt.Rows[i];
					if (Common.TryParseString(dr["User"]).Equals(this._User)
						&& Common.TryParseString(dr["File"]).Equals(this._File))
					{
						// The control values are written between BeginEdit and EndEdit, so the row
						// commits them as one edit at EndEdit.
						dr.BeginEdit();
						this.controlToDataSet(ref dr);
						dr.EndEdit();
						break;
					}
				}

				retValue = true;
			}
			catch(Exception ex)
			{
				_NeoLogger.OperationID = "10201502";
				_NeoLogger.OperationStatus = Logging.OperationStatusType.Exception;
				_NeoLogger.OperationAppend(this._User, this._BoxReceiveName, ex.Message);
			}

			return retValue;
		}

		/// <summary>
		/// ErrorProviderにｴﾗｰを設定
		/// </summary>
		/// <param name="elementName">項目要素名</param>
		/// <param name="errorMessage">ｴﾗｰﾒｯｾｰｼﾞ</param>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void setErrorProvider(string elementName, string errorMessage)
		{
			// Turns a validation element name into the name of the control that shows its error.
			// For example "Comment" becomes "nxtComment", "ZeroByteFileName" becomes
			// "txtZeroByteFileName", "ReceiveCount" becomes "rdoReceiveCountNot0" and "IsRetry"
			// becomes "rdoIsRetryFalse".
			Logging.DebugBegan();
			string controlName = string.Empty;
			try
			{
				if (elementName.Equals("ReceiveInformationFileName")
					|| elementName.Equals("ZeroByteFileName")
					|| elementName.Equals("Comment"))
				{
					// Only Comment lives in the NeoMultilineTextBox, so only that name takes the
					// "nxt" prefix. The other two text elements use "txt".
					controlName += (elementName.Equals("Comment") ? "nxt" : "txt") + elementName;
				}
				else if (elementName.Equals("ReceiveCount")
					|| elementName.Equals("IsRetry")
					|| elementName.Equals("IsNoReceiveFile")
					|| elementName.Equals("IsMakeZeroByteFile"))
				{
					if (elementName.Equals("ReceiveCount"))
						controlName += "rdo" + elementName + "Not0";
					else
						controlName += "rdo" + elementName + "False";
				}
				// An element name outside both lists leaves controlName empty, and an error is set
				// only when FindControl returns a control.
				Control ctrl = Utilitiy.FindControl(this, controlName);
				if (ctrl != null)
					errorProvider.SetError(ctrl, errorMessage);
			}
			catch(Exception ex)
			{
				Logging.DebugException(ex);
			}

		}

		/// <summary>
		/// ﾊﾞﾘﾃﾞｰｼｮﾝ
		/// </summary>
		/// <param name="dsUserCopy">ﾕｰｻﾞ情報</param>
		/// <param name="dsFileCopy">ﾌｧｲﾙ情報</param>
		/// <returns>ﾊﾞﾘﾃﾞｰｼｮﾝ結果(true:成功 false:失敗)</returns>
		/// <remarks>なし</remarks>
		private bool checkValidate(ref DataSet dsUserCopy, ref DataSet dsFileCopy)
		{
			// Runs Settings.Validate on the given copies. On failure it clears the old marks and
			// marks one control per element name of each error. The result is false only when at
			// least one element name was marked, and an exception returns the current retValue
			// after logging.
			Logging.DebugBegan();
			bool retValue = true;

			try
			{
				// The list is cleared first, so after this call it holds only this validation's
				// errors, which FormClosing and btnOK_Click then count.
				_ErrorInfoList.Clear();								//ｴﾗｰ情報ﾘｽﾄ初期化
				if (!_NeoSettings.Validate(dsUserCopy, dsFileCopy, ref _ErrorInfoList, _User, _File))
				{
					errorProvider.Clear();
					for (int i = 0; i < _ErrorInfoList.Count; i++)
					{
						foreach (string item in _ErrorInfoList[i].ElementNames)
						{
							setErrorProvider(item, _ErrorInfoList[i].ErrorMessage);
							retValue = false;
						}
					}
				}
			}
			catch(Exception ex)
			{
				_NeoLogger.OperationID = "10201503";
				_NeoLogger.OperationStatus = Logging.OperationStatusType.Exception;
				_NeoLogger.OperationAppend(this._User, this._BoxReceiveName, ex.Message);
				return retValue;
			}

			return retValue;
		}

		/// <summary>
		/// このｼｽﾃﾑで有効な入力項目かどうかのﾁｪｯｸ
		/// </summary>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void checkEntry()
		{
			// Runs the save-time checks. It first rereads all users, where an I/O error (code
			// 10201050) shows a message and closes the dialog. It then applies the screen to a
			// copy of dsFile and validates it. On success dsFile becomes that copy, reduced to
			// this entry. On failure the originals are reloaded and _ErrorInfoList stays non-empty
			// for the caller to see.
			Logging.DebugBegan();
			_IsIOError = false;

            try
            {
                DataSet dsFileCopy = dsFile.Copy();

                // dsUser and dsFile themselves are passed, so they hold every user's data after
                // this call and before the edit below.
                if (!_NeoSettings.ReadAllUser(dsUser, dsFile, ref _ErrorInfoList))			//全ﾕｰｻﾞ情報読込
                {
                    // ｴﾗｰﾘｽﾄ
                    for (int i = 0; i < _ErrorInfoList.Count; i++)
                    {
                        // ﾕｰｻﾞ名が一致するものがあればﾛｸﾞを残す
                        if (_ErrorInfoList[i].UserName.Equals(lblUser.Text))
                        {
                            string logMessage = string.Empty;
                            logMessage += Common.GetValueWithSeparater(_ErrorInfoList[i].Position, " : ");
                            logMessage += _ErrorInfoList[i].ErrorMessage;

                            // ｱﾌﾟﾘｹｰｼｮﾝ情報ｵﾍﾟﾚｰｼｮﾝ
                            this._NeoLogger.OperationID = "10201504";
                            this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warning;
                            this._NeoLogger.OperationAppend(this._User, _BoxReceiveName, logMessage);
                        }
                    }
                }
                else
                {
                    string operationMessage = string.Empty;
                    for (int i = 0; i < _ErrorInfoList.Count; i++)
                    {
                        // ﾕｰｻﾞ名が一致するものがあればﾛｸﾞを残す
                        if (_ErrorInfoList[i].UserName.Equals(lblUser.Text))
                        {
                            // Once code 10201050 appears, _IsIOError stays true for the rest of
                            // the loop, so later entries for this user are also logged with the
                            // fixed I/O message rather than their position.
                            if (_ErrorInfoList[i].ErrorCode == "10201050")
                            {
                                _IsIOError = true;
                            }

                            string logMessage = string.Empty;
                            if (_IsIOError)
                            {
                                _NeoCommon.MessageID = "10201507";
                                logMessage += _NeoCommon.GetFixedMessage() + Environment.NewLine;
                            }
                            else
                            {
                                logMessage += Common.GetValueWithSeparater(_ErrorInfoList[i].Position, " : ");
                            }
                            logMessage += _ErrorInfoList[i].ErrorMessage;

                            // ｱﾌﾟﾘｹｰｼｮﾝ情報ｵﾍﾟﾚｰｼｮﾝ
                            this._NeoLogger.OperationID = "10201504";
                            this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warning;
                            this._NeoLogger.OperationAppend(this._User, _BoxReceiveName, logMessage);

                            // ｴﾗｰ情報作成
                            if (_IsIOError)
                            {
                                // Only the first I/O message is kept to be shown, so the user sees
                                // a single dialog even when several errors match.
                                if (string.IsNullOrEmpty(operationMessage))
                                {
                                    operationMessage += logMessage;
                                }
                                else
                                {
                                    continue;
                                }
                            }
                        }
                    }

                    if (!string.IsNullOrEmpty(operationMessage))
                    {
                        Common.ShowMessageError(operationMessage, this.Text);
                        // The list is cleared before closing, so FormClosing does not keep the
                        // window open because of these errors.
                        _ErrorInfoList.Clear();
                        dsFileCopy.Dispose();
                        //ｴｸｽﾌﾟﾛｰﾗ起動中はｷｬﾝｾﾙ扱いでも更新死するのでOKに
                        DialogResult = DialogResult.OK;
                        Close();
                        return;
                    }
                }

                // The screen values go into copies, so a failed check leaves dsUser and dsFile as
                // they were read until they are reloaded below.
                DataSet dsUserCopy = dsUser.Copy();
                DataSet dsFileEdit = dsFile.Copy();

                //このｼｽﾃﾑで有効な入力項目かダイアログの入力値を取得
                if (this.editDataSetFile(ref dsFileEdit))
                {
					if (!checkValidate(ref dsUserCopy, ref dsFileEdit))				//入力ﾁｪｯｸ
					{
						// All three copies are disposed here because the method returns before the
						// disposal at the end.
						dsFileCopy.Dispose();
						dsUserCopy.Dispose();
						dsFileEdit.Dispose();
						dsUser.Clear();
						dsFile.Clear();
						// Reloads the originals after a failed check, using _File as the
						// file name. The caller keeps the dialog open through
						// _ErrorInfoList.Count.
						_NeoSettings.ReadFile(this._User, this._File, dsUser, dsFile, ref _ErrorInfoList, "BoxReceive");
						return;
					}

					//画面に入力された情報を追加
					DataTable dt = dsFileEdit.Tables[0];
					// Removes every row except the one for _User and _File, so the dsFile that
					// saveSettings writes holds only this entry.
					int rowCount = dt.Rows.Count;
					for (int i = 0; i < rowCount; i++)
					{
						DataRow dr = dt.Rows[i];
						if (!Common.TryParseString(dr["User"]).Equals(this._User))
						{
							dr.Delete();
							rowCount--;
							i--;
						}
						else if (!Common.TryParseString(dr["File"]).Equals(this._File))
						{
							dr.Delete();
							rowCount--;
							i--;
						}
					}

					// dsFile now refers to a fresh copy holding the edited row. The dsFileEdit it
					// came from is disposed just below.
					this.dsFile = dsFileEdit.Copy();
				}

				// DataSetCopyの解放
				dsFileCopy.Dispose();
				dsUserCopy.Dispose();
				dsFileEdit.Dispose();

			}
			catch (Exception ex)
			{
				Logging.DebugException(ex);
			}
			Logging.DebugFinishing();
		}

		/// <summary>
		/// 同系ﾌｧｲﾙの内容を反映させる
		/// </summary>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void saveSettings()
		{
			// Writes dsFile via Settings.WriteFile and leaves the outcome in Common's ExitCode and
			// message fields: 0 on success, 7 on a write or license error, 10 on an exception. On
			// failure each error is logged. Code "99999999" stops the loop after its message,
			// while code "1" or the "License" position sets the flags that FormClosing reads.
			Logging.DebugBegan();

            try
            {
                if (_NeoSettings.WriteFile(this.dsFile, ref _ErrorInfoList))			//伝送ﾌｧｲﾙ情報書込
                {
                    // From here on _File holds the display name, so the success log and variable
                    // message, as well as the File property, use it.
                    _File = _BoxReceiveName;

                    // ｱﾌﾟﾘｹｰｼｮﾝ情報ｵﾍﾟﾚｰｼｮﾝ
                    _NeoLogger.OperationID = "10201506";
                    _NeoLogger.OperationStatus = Logging.OperationStatusType.Information;
                    _NeoLogger.OperationAppend(this._User, this._File);

                    // ﾒｯｾｰｼﾞ出力
                    _NeoCommon.ExitCode = 0;
                    // MessageID takes the operation ID, so the fixed message, variable message and
                    // guidance that follow are looked up under 10201506.
                    _NeoCommon.MessageID = _NeoLogger.OperationID;
                    _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                    _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(this._User, this._File);
                    _NeoCommon.Guidance = _NeoCommon.GetGuidance();
                }
                else
                {
                    string logMessage = string.Empty;
                    for (int i = 0; i < _ErrorInfoList.Count; i++)
                    {
                        logMessage = string.Format("{0}{1}", Common.GetValueWithSeparater(_ErrorInfoList[i].Position, " : "),
                                                             _ErrorInfoList[i].ErrorMessage);

                        // This error ends the loop, so entries after it in _ErrorInfoList are
                        // neither logged nor shown.
                        if (_ErrorInfoList[i].ErrorCode.Equals("99999999"))
                        {
                            _NeoCommon.MessageID = "10201507";
                            _NeoCommon.ExitCode = 7;
                            _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                            _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(this._User, _BoxReceiveName, logMessage);
                            _NeoCommon.Guidance = _NeoCommon.GetGuidance();
                            logMessage = _NeoCommon.FixedMessage + Environment.NewLine + _NeoCommon.VariableMessage;

                            Common.ShowMessageError(_NeoCommon.FixedMessage, this.Text);
                            this._NeoLogger.OperationID = "10201507";
                            this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warning;
                            this._NeoLogger.OperationAppend(this._User, _BoxReceiveName, logMessage);

                            _IsIOError = true;
                            // _IsAccessError lets FormClosing close the dialog even though
                            // _ErrorInfoList still has entries.
                            _IsAccessError = true;
                            break;
                        }

                        this._NeoLogger.OperationID = "10201507";
                        this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warning;
                        this._NeoLogger.OperationAppend(this._User, _BoxReceiveName, logMessage);

                        if (_ErrorInfoList[i].ErrorCode.Equals("1"))
                        {
                            // ﾒｯｾｰｼﾞ出力
                            _NeoCommon.MessageID = "10201507";
                            _NeoCommon.ExitCode = 7;
                            _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                            _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(this._User, _BoxReceiveName, logMessage);
                            _NeoCommon.Guidance = _NeoCommon.GetGuidance();
                            logMessage = _NeoCommon.FixedMessage + Environment.NewLine + _NeoCommon.VariableMessage;

                            Common.ShowMessageError(_NeoCommon.FixedMessage, this.Text);
                            _IsIOError = true;
                            _IsAccessError = true;
                        }
                        else if (_ErrorInfoList[i].Position.Equals("License"))
                        {
                            // Showing the license message first and then setting ExitCode 7 leaves
                            // Common's fixed message, variable message and guidance built from
                            // 10201911.
                            _NeoCommon.MessageID = "10201911";
                            Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);

                            // ﾒｯｾｰｼﾞ出力
                            _NeoCommon.ExitCode = 7;
                            _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                            _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage();
                            _NeoCommon.Guidance = _NeoCommon.GetGuidance();

                            _IsIOError = true;
                            // _IsLicenseError makes FormClosing disable OK while it keeps the
                            // dialog open.
                            _IsLicenseError = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);

                //ﾒｯｾｰｼﾞ設定
                _NeoCommon.ExitCode = 10;
                _NeoCommon.MessageID = "20401902";
                _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(Common.GetProtocolName(Common.Protocol.JX),
                                                                           this._User,
                                                                           Common.GetSendOrReceive(Common.SendOrReceive.BoxReceive),
                                                                           this._BoxReceiveName,
                                                                           ex.Message);
                _NeoCommon.Guidance = _NeoCommon.GetGuidance();
            }
            Logging.DebugFinishing();
		}
		#endregion メソッド(プライベート) ************************************

		#region コンストラクタ **************************************************
		/// <summary>
		/// コンストラクタ
		/// </summary>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		public  frmFileBoxReceive()
		{
			// Sets up the helpers and the empty dsUser and dsFile layouts before Load fills them,
			// and resets the state flags.
			Logging.DebugBegan();
			InitializeComponent();
			_NeoCommon						= Common.GetInstance();
			_NeoLogger						= new Logging();
			_NeoSettings					= new Settings();
			_ErrorInfoList					= new ErrorList();
			dsUser							= Settings.CreateUserList();
			dsFile							= Settings.CreateFileList();
			_CommentValue					= string.Empty;
			_HelpProvider					= null;
			_IsAccessError					= false;
			_IsLicenseError					= false;
			_IsIOError						= false;
			_IsChanged						= false;
			// GetFixedMessage reads the current MessageID, so each ID must be set directly before
			// its lookup. Swapping these lines would give the dialog title and _BoxReceiveName
			// each other's text.
			_NeoCommon.MessageID			= "10201512";
			_OpenFileDialogTitle			= _NeoCommon.GetFixedMessage();
			_NeoCommon.MessageID			= "10201961";
			_BoxReceiveName					= _NeoCommon.GetFixedMessage();
		}
		#endregion コンストラクタ ***********************************************

		#region イベントハンドラ系 **********************************************

		/// <summary>
		/// OnLoad
		/// </summary>
		/// <param name="e">EventArgs</param>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void frmFileBoxReceive_Load(object sender, System.EventArgs e)
		{
			// Reads this user's entry, fills the controls from the first file row and validates
			// it, then wires the shared events, help and zero-byte enablement. A read failure with
			// listed errors closes with OK, and a read that finds no file row closes with Abort.
			Logging.DebugBegan();

			// Mode is compared without a null check, so it must be set before the form loads.
			bool isCopy = this._Mode.Equals("Copy");
			if (!_NeoSettings.ReadFile(this._User, this._File, dsUser, dsFile, ref _ErrorInfoList, "BoxReceive", isCopy, false))	//ﾕｰｻﾞ情報読込
			{
				_IsIOError					= false;
				string operationMessage = string.Empty;

				//全てのﾌｧｲﾙをﾁｪｯｸするとこれ以降がおかしくなるのでここでﾁｪｯｸしﾘｽﾄに値があれば終了
				for (int i = 0; i < _ErrorInfoList.Count; i++)
				{
					// Any 10201050 entry sets _IsIOError, but only the first message is kept in
					// operationMessage.
					if (_ErrorInfoList[i].ErrorCode == "10201050")
					{
						_IsIOError = true;
					}
					
					string logMessage = string.Empty;
					logMessage += _ErrorInfoList[i].Position + " : ";
					logMessage += _ErrorInfoList[i].ErrorMessage;

					// ｱﾌﾟﾘｹｰｼｮﾝ情報ｵﾍﾟﾚｰｼｮﾝ
					this._NeoLogger.OperationID = _ErrorInfoList[i].ErrorCode.Equals("10201504")
						? Neo.Gui.frmFileBoxReceive.FILE_NOT_EXIST
						: Neo.Gui.frmFileBoxReceive.IO_ERROR;
					this._NeoLogger.OperationStatus = Logging.OperationStatusType.Warning;
					this._NeoLogger.OperationAppend(this._User, this._File, logMessage);

					if (string.IsNullOrEmpty(operationMessage))
					{
						operationMessage += logMessage;
					}

					// The exit code follows the operation ID: FILE_NOT_EXIST gives 2 and IO_ERROR
					// gives 1. The fields are rewritten on every pass, so the last error decides
					// what Common holds and what the error dialog shows.
					_NeoCommon.ExitCode = this._NeoLogger.OperationID.Equals(Neo.Gui.frmFileBoxReceive.FILE_NOT_EXIST) ? 2 : 1;												// ﾒｯｾｰｼﾞ出力
					_NeoCommon.MessageID = this._NeoLogger.OperationID;
					_NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
					_NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(_User, this._File, logMessage);
					_NeoCommon.Guidance = _NeoCommon.GetGuidance();
				}

				// A false read with an empty error list does not close the dialog and goes on to
				// fill the controls.
				if (!string.IsNullOrEmpty(operationMessage))
				{
                    Common.ShowMessageError(_NeoCommon.FixedMessage, this.Text);
					_ErrorInfoList.Clear();
					Cursor = System.Windows.Forms.Cursors.Default;
					//ｴｸｽﾌﾟﾛｰﾗ起動中はｷｬﾝｾﾙ扱いでも更新死するのでOKに
					DialogResult = DialogResult.OK;
					Close();
					return;
				}
			}

			try
			{
				DataTable dt;
				// ﾌｧｲﾙ情報取得
				dt = dsFile.Tables[0];
				// With no row for this user and file there is nothing to edit, so the dialog logs
				// 10201504, sets exit code 1 and closes with Abort.
				if (dt.Rows.Count < 1)							//入力なし(エラー)
				{
					string message = Neo.Gui.Resources.Statements.NotExistBoxReceive;
					_NeoLogger.OperationID = "10201504";
					_NeoLogger.OperationStatus = Logging.OperationStatusType.Warning;
					_NeoLogger.OperationAppend(this._User, this._File, message);
					_NeoCommon.ExitCode = 1;						//ﾒｯｾｰｼﾞ出力
					_NeoCommon.MessageID = _NeoLogger.OperationID;
					_NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
					_NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(this._User, this._File, message);
					_NeoCommon.Guidance = _NeoCommon.GetGuidance();
					Common.ShowMessageError(_NeoCommon.FixedMessage, this.Text);
					_ErrorInfoList.Clear();
					Cursor = System.Windows.Forms.Cursors.Default;
					DialogResult = DialogResult.Abort;
					Close();
					return;
				}
				// Only the first row is shown, and ReadFile is relied on to put this entry first.
				DataRow dr = dt.Rows[0];
				lblUser.Text				= this._User;
				Utilitiy.SetBoxReceiveCount(rdoReceiveCount0
					 , rdoReceiveCountNot0
					 , Common.TryParseString(dr["JXCBox_ReceiveCount"]));
				txtReceiveInformationFileName.Text	
											= Common.TryParseString(dr["JXCBox_ReceiveInformationFileName"]);
				Utilitiy.SetIsRetry(rdoIsRetryTrue
					 , rdoIsRetryFalse
					 , Common.TryParseString(dr["JXCBox_IsRetry"]));
				Utilitiy.SetIsNoReceiveFile(rdoIsNoReceiveFileTrue
					 , rdoIsNoReceiveFileFalse
					 , Common.TryParseString(dr["JXCBox_IsNoReceiveFile"]));
				Utilitiy.SetIsMakeZeroByteFile(rdoIsMakeZeroByteFileTrue
					 , rdoIsMakeZeroByteFileFalse
					 , Common.TryParseString(dr["JXCBox_IsMakeZeroByteFile"]));
				// The stored zero-byte name is kept separately because EnabledZeroByteFileName is
				// given it each time the "make" option changes.
				_DefaultZeroByteFileName	= Common.TryParseString(dr["JXCBox_ZeroByteFileName"]);
				txtZeroByteFileName.Text	= _DefaultZeroByteFileName;
				Utilitiy.SetComment(nxtComment					, Common.TryParseString(dr["JXCBox_Comment"]));
				// _CommentValue starts empty, so after this it equals the loaded comment, the
				// baseline changedValues compares against.
				_CommentValue				+= nxtComment.Text;

				DataSet dsUserCopy = dsUser.Copy();
				DataSet dsFileCopy = dsFile.Copy();
				// Reading all users into copies lets checkValidate judge this entry against the
				// others without changing dsUser or dsFile. checkValidate then clears the list, so
				// it ends up holding only validation errors.
				_NeoSettings.ReadAllUser(dsUserCopy, dsFileCopy, ref _ErrorInfoList);
				checkValidate(ref dsUserCopy, ref dsFileCopy);							//入力ﾁｪｯｸ
				dsUserCopy.Dispose();
				dsFileCopy.Dispose();
			}
			catch (Exception ex)
			{
				// An exception here is logged and Load returns early, so the common events, help
				// and focus below are not set up.
				_NeoLogger.OperationID = "10201505";
				_NeoLogger.OperationStatus = Logging.OperationStatusType.Exception;
				_NeoLogger.OperationAppend(this._User, _BoxReceiveName, ex.Message);
				Cursor = System.Windows.Forms.Cursors.Default;
				return;
			}
			//共通初期化
			Utilitiy.SetCommonEvent(this);
			_HelpProvider					= new System.Windows.Forms.HelpProvider();
			Utilitiy.SetHelp(this, _HelpProvider);
			Utilitiy.EnabledZeroByteFileName(
						rdoIsMakeZeroByteFileTrue
						, txtZeroByteFileName
						, btnZeroByteFileName
						, _DefaultZeroByteFileName);
			// OK starts disabled in Load, whatever the controls contain.
			btnOK.Enabled				= false;
			// ﾌｫｰｶｽ設定
			if (rdoReceiveCount0.Checked)
			{
				rdoReceiveCount0.Focus();
			}
			else
			{
				rdoReceiveCountNot0.Focus();
			}
			if (rdoReceiveCount0.Checked)
			{
				this.ActiveControl = rdoReceiveCount0;
			}
			else
			{
				this.ActiveControl = rdoReceiveCountNot0;
			}
			this.Cursor = System.Windows.Forms.Cursors.Default;
			Logging.DebugFinishing();
		}
		/// <summary>
		/// OnFormClosing
		/// </summary>
		/// <param name="e">EventArgs</param>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void frmFileBoxReceive_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			// A Cancel result with unsaved changes asks the user. Yes runs the same check and save
			// as OK, No closes without saving, and Cancel keeps the form open. For any other
			// result an unchanged entry is reported as Cancel, and the form stays open while
			// validation errors remain unless an access error was recorded.
			Logging.DebugBegan();

			if (DialogResult == DialogResult.Cancel)
			{
				if (changedValues())						//ﾌﾗｸﾞがあるかﾁｪｯｸ
				{
                    _NeoCommon.MessageID = "10201707";
                    switch (MessageBox.Show(_NeoCommon.GetFixedMessage(), this.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning))
					{
						case DialogResult.No:				//NOｷｬﾝｾﾙ
							break;
						case DialogResult.Yes:				//YESｾｰﾌﾞ
							_IsIOError					= false;
							// An I/O failure ends the switch without cancelling, so the dialog
							// closes. Any other error left in _ErrorInfoList keeps it open so the
							// marks stay visible.
							checkEntry();					//入力ﾁｪｯｸ
							if (_IsIOError)					//入出力失敗
							{
								break;
							}

							if (_ErrorInfoList.Count > 0)
							{
								e.Cancel = true;
								break;
							}

							// The entry is saved here while DialogResult stays Cancel.
							saveSettings();					//ﾌﾗｸﾞが立っていればﾌﾟﾛﾊﾟﾃｨ変更
							break;
						default:							//ｷｬﾝｾﾙはﾌﾘｰｽﾞす
							e.Cancel = true;
							break;
					}
				}
			}
			else					//ｷｬﾝｾﾙ以外の場合
			{
				// When btnOK_Click found no change, the caller receives Cancel rather than OK.
				if (!_IsChanged)
				{
					DialogResult = DialogResult.Cancel;
				}
				// _IsAccessError is set by saveSettings on write errors, so those close the dialog
				// while validation errors keep it open.
				if (_ErrorInfoList.Count > 0
					&& !_IsAccessError)
				{
					e.Cancel = true;
					if (_IsLicenseError)
					{
						this.btnOK.Enabled = false;
					}
				}
			}
			Logging.DebugFinishing();
		}

		/// <summary>
		/// OnFormClosed
		/// </summary>
		/// <param name="e">System.EventArgs </param>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void frmFileBoxReceive_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
		{
			// dsFile and dsUser are disposed here and not in Dispose, because they are plain
			// fields and not designer components.
			Logging.DebugBegan();

			if (_HelpProvider != null)
			{
				_HelpProvider.Dispose();
			}
			if (dsFile != null)
			{
				dsFile.Dispose();
			}
			if (dsUser != null)
			{
				dsUser.Dispose();
			}
		}

		
		/// <summary>
		/// [OK] ボタンのクリックイベント
		/// </summary>
		/// <param name="e">System.EventArgs</param>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void btnOK_Click(object sender, System.EventArgs e)
		{
			// The button's DialogResult is OK, so the modal form closes after this handler even
			// when it returns early. FormClosing is what keeps it open while _ErrorInfoList has
			// entries.
			Logging.DebugBegan();

			// ﾃﾞｰﾀ変更ﾁｪｯｸ
			if(this._Mode.Equals("New"))
				this._IsChanged = true;
			else
				this._IsChanged = changedValues();							//ﾌﾗｸﾞがあるかﾁｪｯｸ

			_IsIOError						= false;
			checkEntry();													//入力ﾁｪｯｸ
			if (_IsIOError)													//入出力失敗
			{
				return;
			}

			// Validation errors are already marked on the controls by checkValidate, so this
			// handler only stops before saving.
			if (_ErrorInfoList.Count > 0)
			{
				return;
			}

			// An unchanged entry is not written, and FormClosing then reports Cancel to the
			// caller.
			if (this._IsChanged)
			{
				saveSettings();												//ﾌﾗｸﾞが立っていればﾌﾟﾛﾊﾟﾃｨ変更
			}
			this.Close();
			Logging.DebugFinishing();
		}
		
		/// <summary>
		/// [キャンセル] ボタンのクリックイベント
		/// </summary>
		/// <param name="e">System.EventArgs</param>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			// btnCancel carries DialogResult Cancel, so closing here takes the FormClosing path
			// that asks about unsaved changes.
			Logging.DebugBegan();
			this.Close();
		}
		
		/// <summary>
		/// [ｻｲﾍﾞ 0 ﾊﾞｲﾄ ﾌｧｲﾙ] ボタンのクリックイベント
		/// </summary>
		/// <param name="e">System.EventArgs</param>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void btnZeroByteFileName_Click(object sender, System.EventArgs e)
		{
			Logging.DebugBegan();
			// Lets the user pick the file for the zero-byte signal, using the title read in the
			// constructor under 10201512.
			Utilitiy.OpenFileDialog(
				openFileDialog
				,_OpenFileDialogTitle
				, txtZeroByteFileName
				, this);
		}
		
		/// <summary>
		/// [作る] ラジオボタンのクリックイベント
		/// </summary>
		/// <param name="e">System.EventArgs</param>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void rdoIsMakeZeroByteFileTrue_CheckedChanged(object sender, System.EventArgs e)
		{
			Logging.DebugBegan();
			// Runs whenever either zero-byte radio button changes the True button's state, passing
			// the stored default name along with the controls to enable or disable.
			Utilitiy.EnabledZeroByteFileName(
						rdoIsMakeZeroByteFileTrue
						, txtZeroByteFileName
						, btnZeroByteFileName
						, _DefaultZeroByteFileName);
		}
		
		/// <summary>
		/// [参照] ボタンのクリックイベント
		/// </summary>
		/// <param name="e">System.EventArgs</param>
		/// <returns>なし</returns>
		/// <remarks>なし</remarks>
		private void btnReceiveFilePath_Click(object sender, System.EventArgs e)
		{
			Logging.DebugBegan();
			// Uses the same dialog and title as the zero-byte picker, but puts the choice in
			// txtReceiveInformationFileName.
			Utilitiy.OpenFileDialog(
				openFileDialog
				,_OpenFileDialogTitle
				, txtReceiveInformationFileName
				, this);
		}
		#endregion イベントハンドラ系 ******************************************
        /// <summary> 
        /// 使用されているリソースをすべてクリーンアップします。
        /// </summary>
        protected override void Dispose( bool disposing )
        {
            // Only the designer's components container is disposed here, which includes
            // errorProvider. The help provider and datasets are released in FormClosed.
            if( disposing )
            {
                if(components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose( disposing );
        }
        private System.Windows.Forms.GroupBox       grpIndispensability;
        private System.Windows.Forms.Label          lblUser;
        private System.Windows.Forms.Label          lblSendOrReceive;
        private System.Windows.Forms.Label          label16;
        private System.Windows.Forms.Label          label1;
        private System.Windows.Forms.Button         btnCancel;
        private System.Windows.Forms.Button         btnOK;
        private System.Windows.Forms.Label          label2;
        private System.Windows.Forms.TabControl     tabControl;
        private System.Windows.Forms.TabPage        tabPageComm;
        private System.Windows.Forms.OpenFileDialog openFileDialog;
        private System.Windows.Forms.TabPage        tabPageEx;
        /// <summary>
        /// setErrorProvider builds names such as "rdoReceiveCountNot0" or "rdoIsRetryFalse" and
        /// finds the control through FindControl. Renaming these controls stops their validation
        /// errors from being marked.
        /// </summary>
        private System.Windows.Forms.RadioButton    rdoReceiveCountNot0;
        private System.Windows.Forms.RadioButton    rdoReceiveCount0;
        /// <summary>
        /// 必要な ﾃﾞｻﾞｲﾅ変数です。
        /// </summary>
        private System.ComponentModel.IContainer    components = null;
        /// <summary>
        /// Created with the components container and set never to blink. checkValidate clears it
        /// and then sets one mark per failing element.
        /// </summary>
        private System.Windows.Forms.ErrorProvider  errorProvider;
        private System.Windows.Forms.GroupBox       grpNoReceiveFileType;
        private System.Windows.Forms.Button         btnZeroByteFileName;
        private System.Windows.Forms.TextBox        txtZeroByteFileName;
        private System.Windows.Forms.Label          label12;
        private System.Windows.Forms.Panel          panel3;
        private System.Windows.Forms.RadioButton    rdoIsNoReceiveFileTrue;
        private System.Windows.Forms.RadioButton    rdoIsNoReceiveFileFalse;
        private System.Windows.Forms.Panel          panel2;
        private System.Windows.Forms.RadioButton    rdoIsMakeZeroByteFileTrue;
        private System.Windows.Forms.RadioButton    rdoIsMakeZeroByteFileFalse;
        private System.Windows.Forms.Panel          panel1;
        private System.Windows.Forms.RadioButton    rdoIsRetryTrue;
        private System.Windows.Forms.RadioButton    rdoIsRetryFalse;
        private System.Windows.Forms.Label          label13;
        private System.Windows.Forms.Label          label10;
        private System.Windows.Forms.Label          label6;
		private System.Windows.Forms.GroupBox       grpAnnotation;
		private Privano.Neo.UI.NeoMultilineTextBox		nxtComment;
        private System.Windows.Forms.Label          lblComment;
        private System.Windows.Forms.GroupBox       grpOption;
        private System.Windows.Forms.Button         btnReceiveFilePath;
        private System.Windows.Forms.TextBox        txtReceiveInformationFileName;
        private System.Windows.Forms.Label          label11;
        #region Windows フォーム デザイナで生成されたコード
        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Privano.Neo.Gui.frmFileBoxReceive));
            this.grpIndispensability = new System.Windows.Forms.GroupBox();
            this.rdoReceiveCountNot0 = new System.Windows.Forms.RadioButton();
            this.rdoReceiveCount0 = new System.Windows.Forms.RadioButton();
            this.label2 = new System.Windows.Forms.Label();
            this.lblUser = new System.Windows.Forms.Label();
            this.lblSendOrReceive = new System.Windows.Forms.Label();
            this.label16 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.btnCancel = new System.Windows.Forms.Button();
            this.btnOK = new System.Windows.Forms.Button();
            this.tabControl = new System.Windows.Forms.TabControl();
            this.tabPageComm = new System.Windows.Forms.TabPage();
            this.grpOption = new System.Windows.Forms.GroupBox();
            this.btnReceiveFilePath = new System.Windows.Forms.Button();
            this.txtReceiveInformationFileName = new System.Windows.Forms.TextBox();
            this.label11 = new System.Windows.Forms.Label();
            this.grpNoReceiveFileType = new System.Windows.Forms.GroupBox();
            this.btnZeroByteFileName = new System.Windows.Forms.Button();
            this.txtZeroByteFileName = new System.Windows.Forms.TextBox();
            this.label12 = new System.Windows.Forms.Label();
            this.panel3 = new System.Windows.Forms.Panel();
            this.rdoIsNoReceiveFileTrue = new System.Windows.Forms.RadioButton();
            this.rdoIsNoReceiveFileFalse = new System.Windows.Forms.RadioButton();
            this.panel2 = new System.Windows.Forms.Panel();
            this.rdoIsMakeZeroByteFileTrue = new System.Windows.Forms.RadioButton();
            this.rdoIsMakeZeroByteFileFalse = new System.Windows.Forms.RadioButton();
            this.panel1 = new System.Windows.Forms.Panel();
            this.rdoIsRetryTrue = new System.Windows.Forms.RadioButton();
            this.rdoIsRetryFalse = new System.Windows.Forms.RadioButton();
            this.label13 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.tabPageEx = new System.Windows.Forms.TabPage();
            this.grpAnnotation = new System.Windows.Forms.GroupBox();
            this.lblComment = new System.Windows.Forms.Label();
            this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this.errorProvider = new System.Windows.Forms.ErrorProvider(this.components);
            this.nxtComment = new Privano.Neo.UI.NeoMultilineTextBox();
            this.grpIndispensability.SuspendLayout();
            this.tabControl.SuspendLayout();
            this.tabPageComm.SuspendLayout();
            this.grpOption.SuspendLayout();
            this.grpNoReceiveFileType.SuspendLayout();
            this.panel3.SuspendLayout();
            this.panel2.SuspendLayout();
            this.panel1.SuspendLayout();
            this.tabPageEx.SuspendLayout();
            this.grpAnnotation.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
            this.SuspendLayout();
            //
            // grpIndispensability
            //
            this.grpIndispensability.Controls.Add(this.rdoReceiveCountNot0);
            this.grpIndispensability.Controls.Add(this.rdoReceiveCount0);
            this.grpIndispensability.Controls.Add(this.label2);
            this.grpIndispensability.Controls.Add(this.lblUser);
            this.grpIndispensability.Controls.Add(this.lblSendOrReceive);
            this.grpIndispensability.Controls.Add(this.label16);
            this.grpIndispensability.Controls.Add(this.label1);
            resources.ApplyResources(this.grpIndispensability, "grpIndispensability");
            this.grpIndispensability.Name = "grpIndispensability";
            this.grpIndispensability.TabStop = false;
            //
            // rdoReceiveCountNot0
            //
            resources.ApplyResources(this.rdoReceiveCountNot0, "rdoReceiveCountNot0");
            this.rdoReceiveCountNot0.Name = "rdoReceiveCountNot0";
            this.rdoReceiveCountNot0.UseVisualStyleBackColor = true;
            //
            // rdoReceiveCount0
            //
            resources.ApplyResources(this.rdoReceiveCount0, "rdoReceiveCount0");
            this.rdoReceiveCount0.Checked = true;
            this.rdoReceiveCount0.Name = "rdoReceiveCount0";
            this.rdoReceiveCount0.TabStop = true;
            this.rdoReceiveCount0.UseVisualStyleBackColor = true;
            //
            // label2
            //
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            //
            // lblUser
            //
            resources.ApplyResources(this.lblUser, "lblUser");
            this.lblUser.Name = "lblUser";
            //
            // lblSendOrReceive
            //
            resources.ApplyResources(this.lblSendOrReceive, "lblSendOrReceive");
            this.lblSendOrReceive.Name = "lblSendOrReceive";
            //
            // label16
            //
            resources.ApplyResources(this.label16, "label16");
            this.label16.Name = "label16";
            //
            // label1
            //
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            //
            // btnCancel
            //
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            //
            // btnOK
            //
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            //
            // tabControl
            //
            this.tabControl.Controls.Add(this.tabPageComm);
            this.tabControl.Controls.Add(this.tabPageEx);
            resources.ApplyResources(this.tabControl, "tabControl");
            this.tabControl.Name = "tabControl";
            this.tabControl.SelectedIndex = 0;
            //
            // tabPageComm
            //
            this.tabPageComm.Controls.Add(this.grpOption);
            this.tabPageComm.Controls.Add(this.grpNoReceiveFileType);
            this.tabPageComm.Controls.Add(this.grpIndispensability);
            resources.ApplyResources(this.tabPageComm, "tabPageComm");
            this.tabPageComm.Name = "tabPageComm";
            this.tabPageComm.UseVisualStyleBackColor = true;
            //
            // grpOption
            //
            this.grpOption.Controls.Add(this.btnReceiveFilePath);
            this.grpOption.Controls.Add(this.txtReceiveInformationFileName);
            this.grpOption.Controls.Add(this.label11);
            resources.ApplyResources(this.grpOption, "grpOption");
            this.grpOption.Name = "grpOption";
            this.grpOption.TabStop = false;
            //
            // btnReceiveFilePath
            //
            resources.ApplyResources(this.btnReceiveFilePath, "btnReceiveFilePath");
            this.btnReceiveFilePath.Name = "btnReceiveFilePath";
            this.btnReceiveFilePath.UseVisualStyleBackColor = true;
            this.btnReceiveFilePath.Click += new System.EventHandler(this.btnReceiveFilePath_Click);
            //
            // txtReceiveInformationFileName
            //
            resources.ApplyResources(this.txtReceiveInformationFileName, "txtReceiveInformationFileName");
            this.txtReceiveInformationFileName.Name = "txtReceiveInformationFileName";
            //
            // label11
            //
            resources.ApplyResources(this.label11, "label11");
            this.label11.Name = "label11";
            //
            // grpNoReceiveFileType
            //
            this.grpNoReceiveFileType.Controls.Add(this.btnZeroByteFileName);
            this.grpNoReceiveFileType.Controls.Add(this.txtZeroByteFileName);
            this.grpNoReceiveFileType.Controls.Add(this.label12);
            this.grpNoReceiveFileType.Controls.Add(this.panel3);
            this.grpNoReceiveFileType.Controls.Add(this.panel2);
            this.grpNoReceiveFileType.Controls.Add(this.panel1);
            this.grpNoReceiveFileType.Controls.Add(this.label13);
            this.grpNoReceiveFileType.Controls.Add(this.label10);
            this.grpNoReceiveFileType.Controls.Add(this.label6);
            resources.ApplyResources(this.grpNoReceiveFileType, "grpNoReceiveFileType");
            this.grpNoReceiveFileType.Name = "grpNoReceiveFileType";
            this.grpNoReceiveFileType.TabStop = false;
            //
            // btnZeroByteFileName
            //
            resources.ApplyResources(this.btnZeroByteFileName, "btnZeroByteFileName");
            this.btnZeroByteFileName.Name = "btnZeroByteFileName";
            this.btnZeroByteFileName.UseVisualStyleBackColor = true;
            this.btnZeroByteFileName.Click += new System.EventHandler(this.btnZeroByteFileName_Click);
            //
            // txtZeroByteFileName
            //
            resources.ApplyResources(this.txtZeroByteFileName, "txtZeroByteFileName");
            this.txtZeroByteFileName.Name = "txtZeroByteFileName";
            //
            // label12
            //
            resources.ApplyResources(this.label12, "label12");
            this.label12.Name = "label12";
            //
            // panel3
            //
            this.panel3.Controls.Add(this.rdoIsNoReceiveFileTrue);
            this.panel3.Controls.Add(this.rdoIsNoReceiveFileFalse);
            resources.ApplyResources(this.panel3, "panel3");
            this.panel3.Name = "panel3";
            //
            // rdoIsNoReceiveFileTrue
            //
            resources.ApplyResources(this.rdoIsNoReceiveFileTrue, "rdoIsNoReceiveFileTrue");
            this.rdoIsNoReceiveFileTrue.Name = "rdoIsNoReceiveFileTrue";
            this.rdoIsNoReceiveFileTrue.UseVisualStyleBackColor = true;
            //
            // rdoIsNoReceiveFileFalse
            //
            resources.ApplyResources(this.rdoIsNoReceiveFileFalse, "rdoIsNoReceiveFileFalse");
            this.rdoIsNoReceiveFileFalse.Checked = true;
            this.rdoIsNoReceiveFileFalse.Name = "rdoIsNoReceiveFileFalse";
            this.rdoIsNoReceiveFileFalse.TabStop = true;
            this.rdoIsNoReceiveFileFalse.UseVisualStyleBackColor = true;
            //
            // panel2
            //
            this.panel2.Controls.Add(this.rdoIsMakeZeroByteFileTrue);
            this.panel2.Controls.Add(this.rdoIsMakeZeroByteFileFalse);
            resources.ApplyResources(this.panel2, "panel2");
            this.panel2.Name = "panel2";
            //
            // rdoIsMakeZeroByteFileTrue
            //
            resources.ApplyResources(this.rdoIsMakeZeroByteFileTrue, "rdoIsMakeZeroByteFileTrue");
            this.rdoIsMakeZeroByteFileTrue.Name = "rdoIsMakeZeroByteFileTrue";
            this.rdoIsMakeZeroByteFileTrue.UseVisualStyleBackColor = true;
            this.rdoIsMakeZeroByteFileTrue.CheckedChanged += new System.EventHandler(this.rdoIsMakeZeroByteFileTrue_CheckedChanged);
            //
            // rdoIsMakeZeroByteFileFalse
            //
            resources.ApplyResources(this.rdoIsMakeZeroByteFileFalse, "rdoIsMakeZeroByteFileFalse");
            this.rdoIsMakeZeroByteFileFalse.Checked = true;
            this.rdoIsMakeZeroByteFileFalse.Name = "rdoIsMakeZeroByteFileFalse";
            this.rdoIsMakeZeroByteFileFalse.TabStop = true;
            this.rdoIsMakeZeroByteFileFalse.UseVisualStyleBackColor = true;
            //
            // panel1
            //
            this.panel1.Controls.Add(this.rdoIsRetryTrue);
            this.panel1.Controls.Add(this.rdoIsRetryFalse);
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Name = "panel1";
            //
            // rdoIsRetryTrue
            //
            resources.ApplyResources(this.rdoIsRetryTrue, "rdoIsRetryTrue");
            this.rdoIsRetryTrue.Name = "rdoIsRetryTrue";
            this.rdoIsRetryTrue.UseVisualStyleBackColor = true;
            //
            // rdoIsRetryFalse
            //
            resources.ApplyResources(this.rdoIsRetryFalse, "rdoIsRetryFalse");
            this.rdoIsRetryFalse.Checked = true;
            this.rdoIsRetryFalse.Name = "rdoIsRetryFalse";
            this.rdoIsRetryFalse.TabStop = true;
            this.rdoIsRetryFalse.UseVisualStyleBackColor = true;
            //
            // label13
            //
            resources.ApplyResources(this.label13, "label13");
            this.label13.Name = "label13";
            //
            // label10
            //
            resources.ApplyResources(this.label10, "label10");
            this.label10.Name = "label10";
            //
            // label6
            //
            resources.ApplyResources(this.label6, "label6");
            this.label6.Name = "label6";
            //
            // tabPageEx
            //
            this.tabPageEx.Controls.Add(this.grpAnnotation);
            resources.ApplyResources(this.tabPageEx, "tabPageEx");
            this.tabPageEx.Name = "tabPageEx";
            this.tabPageEx.UseVisualStyleBackColor = true;
            //
            // grpAnnotation
            //
            this.grpAnnotation.Controls.Add(this.lblComment);
            this.grpAnnotation.Controls.Add(this.nxtComment);
            resources.ApplyResources(this.grpAnnotation, "grpAnnotation");
            this.grpAnnotation.Name = "grpAnnotation";
            this.grpAnnotation.TabStop = false;
            //
            // lblComment
            //
            resources.ApplyResources(this.lblComment, "lblComment");
            this.lblComment.Name = "lblComment";
            //
            // openFileDialog
            //
            this.openFileDialog.FileName = "openFileDialog";
            //
            // errorProvider
            //
            this.errorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink;
            this.errorProvider.ContainerControl = this;
            //
            // nxtComment
            //
            resources.ApplyResources(this.nxtComment, "nxtComment");
            this.nxtComment.Name = "nxtComment";
            //
            // frmFileBoxReceive
            //
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.tabControl);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmFileBoxReceive";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.frmFileBoxReceive_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmFileBoxReceive_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmFileBoxReceive_FormClosing);
            this.grpIndispensability.ResumeLayout(false);
            this.grpIndispensability.PerformLayout();
            this.tabControl.ResumeLayout(false);
            this.tabPageComm.ResumeLayout(false);
            this.grpOption.ResumeLayout(false);
            this.grpOption.PerformLayout();
            this.grpNoReceiveFileType.ResumeLayout(false);
            this.grpNoReceiveFileType.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.tabPageEx.ResumeLayout(false);
            this.grpAnnotation.ResumeLayout(false);
            this.grpAnnotation.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion
    }
}
