// システム：NEOシリーズ
// サブシステム：PCサーバレスNEOシリーズ
// ファイル名：frmFileReceive.cs
// プログラム名、クラス名：Privano.Neo.Gui.frmFileReceiveクラスの定義
// 概　要：JCA・JXCファイル受信-条件設定看板クラスを定義する。

using System;
using System.Data;
using System.Windows.Forms;

namespace Privano.Neo.Gui
{
    public partial class frmFileReceive : Form
    {
        /// <summary>
        /// \クラス設計
        /// ・パブリック変数定義部
        /// プロパティ
        /// 
        ///・プライベート変数定義部
        /// 定数部
        /// NEO共通クラス
        /// 情報ログ出力クラス
        /// 初期情報読込・定義情報設定クラス
        /// エラー情報格納変数
        /// ヘルププロバイダ
        /// デフォルトの隔離ファイル名称
        /// デフォルトのバックアップファイル名称
        /// デフォルトの保存フォルダ
        /// デフォルトの拡張子
        /// コメントの変更前値
        /// 権限エラーチェック
        /// 使用許諾期間エラーチェック
        /// ファイル選択ダイアログの表示文言
        /// データセット（ユーザ）
        /// データセット（ファイル）
        /// 変更チェック
        /// ユーザ
        /// ファイル
        /// モード
        /// 入出力エラーチェック
        /// 
        /// </summary>




        #region  プロパティをここに定義します。


        public string User
        {
            get { return _User; }
            set { _User = value; }
        }

        /// <summary>
        /// Name of the file entry being edited or copied. Load, changedValues and editDataSetFile
        /// look it up in dsFile. After a successful write, saveSettings replaces it with the
        /// trimmed txtFile text.
        /// </summary>
        public string File
        {
            get { return _File; }
            set { _File = value; }
        }

        /// <summary>
        /// Selects how the form behaves; the code compares it with "New", "Edit" and "Copy". Load,
        /// btnOK_Click, checkEntry and editDataSetFile call Equals on it, so the caller must set it
        /// before the form loads.
        /// </summary>
        public string Mode
        {
            get { return _Mode; }
            set { _Mode = value; }
        }
        /// <summary>
        /// プロパティ設定:
        /// 入出力エラー
        /// </summary>
        public bool IsIOError
        {
            get { return _IsIOError; }
            set { _IsIOError = value; }
        }
        #endregion


        #region  プライベート変数を定義します。

        /// <summary>
        /// プライベート変数定義部
        /// 定数部
        /// エラー情報格納変数
        /// NEO共通クラス
        /// 情報ログ出力クラス
        /// 初期情報読込・定義情報設定クラス
        /// ヘルププロバイダ
        /// デフォルトの隔離ファイル名称
        /// デフォルトのバックアップファイル名称
        /// デフォルトの保存フォルダ
        /// デフォルトの拡張子
        /// コメントの変更前値
        /// 権限エラーチェック
        /// 使用許諾期間エラーチェック
        /// ファイル選択ダイアログの表示文言
        /// データセット（ユーザ）
        /// データセット（ファイル）
        /// 変更チェック
        /// ユーザ
        /// ファイル
        /// モード
        /// 入出力エラーチェック
        /// </summary>
        private const string IO_ERROR = "10201204";
        private const string READ_ERROR = "10201132";
        /// <summary>
        /// Load logs under this operation ID instead of IO_ERROR when a read error carries code
        /// 10201404, and then sets ExitCode 2 rather than 1.
        /// </summary>
        private const string FILE_NOT_EXIST = "10000002";
        /// <summary>
        /// Load, checkEntry and saveSettings write ExitCode and the message fields of this Common
        /// instance, which is where the result of the dialog is reported.
        /// </summary>
        private Common _NeoCommon;
        private Logging _NeoLogger;
        private Settings _NeoSettings;
        /// <summary>
        /// ReadFile, ReadAllUser, Validate and WriteFile all receive this list by ref. btnOK_Click
        /// and FormClosing read its Count afterwards to decide whether to stop, so any entry left
        /// in it keeps the form open.
        /// </summary>
        private ErrorList _ErrorInfoList;
        private HelpProvider _HelpProvider;
        /// <summary>
        /// Zero-byte file name as loaded from the row. EnabledZeroByteFileName receives it each
        /// time the zero-byte option changes.
        /// </summary>
        private string _DefaultZeroByteFileName;
        /// <summary>
        /// Backup name type that controlToDataSet writes when backup is on. The constructor sets
        /// "TypeB", Load replaces it with the stored value, and checking the backup option sets
        /// "TypeB" again.
        /// </summary>
        private string _DefaultBackupFileNameType;
        private string _DefaultSaveFolderName;
        private string _DefaultBackupExtension;
        /// <summary>
        /// Comment text as shown after loading. changedValues compares nxtComment with this value
        /// rather than with the row.
        /// </summary>
        private string _CommentValue;
        /// <summary>
        /// Set by saveSettings for write errors with code 99999999 or 1. While it is true,
        /// FormClosing lets the form close even with entries in _ErrorInfoList.
        /// </summary>
        private bool _IsAccessError;
        /// <summary>
        /// Set by saveSettings when an error's Position is "License". FormClosing then keeps the
        /// form open and disables OK.
        /// </summary>
        private bool _IsLicenseError;
        private string _OpenFileDialogTitle;
        /// <summary>
        /// checkEntry validates copies of these lists. After a successful check it replaces dsFile
        /// with a copy holding only the edited row, and that filtered set is what saveSettings
        /// writes.
        /// </summary>
        private DataSet dsUser;
        private DataSet dsFile;
        /// <summary>
        /// Decides whether OK saves: always true in New mode, otherwise the result of
        /// changedValues. When it is false, FormClosing turns the DialogResult into Cancel.
        /// </summary>
        private bool _IsChanged;
        private string _User;
        private string _File;
        private string _Mode;
        /// <summary>
        /// Cleared at the start of checkEntry and set there or in saveSettings. A true value stops
        /// the OK path and the Yes-to-save path before saving.
        /// </summary>
        private bool _IsIOError;
        #endregion

        #region ファイルの更新状態を確認処理を定義
        /// <summary>
        /// ファイルの更新状態を確認する
        /// </summary>
        /// <returns>更新確認値　true/false</returns>
        private bool changedValues()
        {
            Logging.DebugBegan();
            // bResult starts true and each mismatch returns it at once. It becomes false only
            // after the loop ends with no difference, so an exception skips that step and the
            // values count as changed.
            bool bResult = true;
            try
            {
                DataTable dtFile = dsFile.Tables[0];
                for (int i = 0; i < dtFile.Rows.Count; i++)
                {
                    DataRow drFile = dtFile.Rows[i];
                    // Only rows whose File equals _File are compared; User is not checked here. If
                    // no row matches, the loop ends and the method reports no change.
                    if (_File.Equals(Common.TryParseString(drFile["File"])))
                    {
                        // In Copy mode the file name is editable, so a new name alone counts as a
                        // change.
                        if (_Mode == "Copy")
                        {
                            if (!txtFile.Text.Equals(Common.TryParseString(drFile["File"])))
                            {
                                return bResult;
                            }
                        }
                        if (!cboFormatType.Text.Equals(Common.TryParseString(drFile["JXC_FormatType"])))
                        {
                            return bResult;
                        }
                        if (!cboDocumentType.Text.Equals(Common.TryParseString(drFile["JXC_DocumentType"])))
                        {
                            return bResult;
                        }
                        if (!txtDataFileName.Text.Equals(Common.TryParseString(drFile["JXC_DataFileName"])))
                        {
                            return bResult;
                        }
                        if (!txtReceiveInformationFileName.Text.Equals(Common.TryParseString(drFile["JXCReceive_ReceiveInformationFileName"])))
                        {
                            return bResult;
                        }
                        // The same Utilitiy getters that controlToDataSet uses to write the row
                        // turn each radio state into a string. That string is then compared as
                        // text with the stored column.
                        if (!Privano.Neo.UI.Utilitiy.GetReceiveCount(rdoReceiveCount0).Equals(Common.TryParseString(drFile["JXCReceive_ReceiveCount"])))
                        {
                            return bResult;
                        }
                        if (!Privano.Neo.UI.Utilitiy.GetIsRetry(rdoIsRetryTrue).Equals(Common.TryParseString(drFile["JXCReceive_IsRetry"])))
                        {
                            return bResult;
                        }
                        if (!Privano.Neo.UI.Utilitiy.GetIsNoReceiveFile(rdoIsNoReceiveFileTrue).Equals(Common.TryParseString(drFile["JXCReceive_IsNoReceiveFile"])))
                        {
                            return bResult;
                        }
                        if (!Privano.Neo.UI.Utilitiy.GetIsMakeZeroByteFile(rdoIsMakeZeroByteFileTrue).Equals(Common.TryParseString(drFile["JXCReceive_IsMakeZeroByteFile"])))
                        {
                            return bResult;
                        }
                        // The zero-byte name is compared only while that option is checked.
                        // controlToDataSet stores an empty string otherwise, so leftover text in a
                        // disabled box is not a change.
                        if (rdoIsMakeZeroByteFileTrue.Checked)
                        {
                            if (!txtZeroByteFileName.Text.Equals(Common.TryParseString(drFile["JXCReceive_ZeroByteFileName"])))
                            {
                                return bResult;
                            }
                        }
                        if (!Privano.Neo.UI.Utilitiy.GetIsBackup(rdoIsDataBackupTrue).Equals(Common.TryParseString(drFile["JXCReceive_IsDataBackup"])))
                        {
                            return bResult;
                        }
                        // Folder and extension are compared only while backup is checked, matching
                        // controlToDataSet, which empties them when backup is off.
                        if (rdoIsDataBackupTrue.Checked)
                        {
                            if (!txtSaveFolderName.Text.Equals(Common.TryParseString(drFile["JXCReceive_SaveFolderName"])))
                            {
                                return bResult;
                            }
                            if (!txtExtension.Text.Equals(Common.TryParseString(drFile["JXCReceive_Extension"])))
                            {
                                return bResult;
                            }
                        }
                        // The comment is compared with the value captured at load, not with the
                        // row's JXCReceive_Comment column.
                        if (!nxtComment.Text.Equals(_CommentValue))
                        {
                            return bResult;
                        }
                    }
                }
                bResult = false;
            }
            catch (Exception ex)
            {
                // The failure is logged with START status, and the method still returns true.
                _NeoLogger.OperationID = "10201401";
                _NeoLogger.OperationStatus = Logging.OperationStatusType.START;
                _NeoLogger.OperationAppend(_User, txtFile.Text, ex.Message);
            }
            return bResult;
        }
        #endregion

        #region データセットに受信入力内容を設定する処理を定義(ChangeSDK/10.171)
        /// <summary>
        /// データセットに受信入力内容を設定する
        /// </summary>
        /// <param name="drFile">データセット（ファイル）</param>
        private void controlToDataSet(ref DataRow drFile)
        {
            Logging.DebugBegan();
            try
            {
                // Every column is overwritten from the controls, with the protocol fixed to JCA
                // and the direction to "Receive". A column name that is missing from the row's
                // table throws and lands in the catch.
                drFile["Protcol"] = Common.Protocol.JCA.ToString();
                drFile["User"] = _User;
                // File comes from txtFile, so in Copy mode the row receives the new name.
                drFile["File"] = txtFile.Text;
                drFile["SendOrReceive"] = "Receive";
                drFile["JXC_FormatType"] = cboFormatType.Text;
                drFile["JXC_DocumentType"] = cboDocumentType.Text;
                drFile["JXC_DataFileName"] = txtDataFileName.Text;
                drFile["JXCReceive_ReceiveInformationFileName"] = txtReceiveInformationFileName.Text;
                drFile["JXCReceive_ReceiveCount"] = Privano.Neo.UI.Utilitiy.GetReceiveCount(rdoReceiveCount0);
                drFile["JXCReceive_IsRetry"] = Privano.Neo.UI.Utilitiy.GetIsRetry(rdoIsRetryTrue);
                drFile["JXCReceive_IsNoReceiveFile"] = Privano.Neo.UI.Utilitiy.GetIsNoReceiveFile(rdoIsNoReceiveFileTrue);
                drFile["JXCReceive_IsMakeZeroByteFile"] = Privano.Neo.UI.Utilitiy.GetIsMakeZeroByteFile(rdoIsMakeZeroByteFileTrue);
                // Unchecked options store empty strings in their dependent columns. This is why
                // changedValues skips those fields when the option is off.
                if (rdoIsMakeZeroByteFileTrue.Checked)
                {
                    drFile["JXCReceive_ZeroByteFileName"] = txtZeroByteFileName.Text;
                }
                else
                {
                    drFile["JXCReceive_ZeroByteFileName"] = string.Empty;
                }
                drFile["JXCReceive_IsDataBackup"] = Privano.Neo.UI.Utilitiy.GetIsBackup(rdoIsDataBackupTrue);
                // Both branches below overwrite this value: the current type when backup is on, an
                // empty string when it is off.
                drFile["JXCReceive_BackupFileNameType"] = _DefaultBackupFileNameType;
                if (rdoIsDataBackupTrue.Checked)
                {
                    drFile["JXCReceive_BackupFileNameType"] = _DefaultBackupFileNameType;
                    drFile["JXCReceive_SaveFolderName"] = txtSaveFolderName.Text;
                    drFile["JXCReceive_Extension"] = txtExtension.Text;
                }
                else
                {
                    drFile["JXCReceive_BackupFileNameType"] = string.Empty;
                    drFile["JXCReceive_SaveFolderName"] = string.Empty;
                    drFile["JXCReceive_Extension"] = string.Empty;
                }
                drFile["JXCReceive_Comment"] = nxtComment.Text;
            }
            catch (Exception ex)
            {
                // Errors are only logged. The caller still runs EndEdit, and editDataSetFile still
                // returns true, so the row may be only partly filled.
                _NeoLogger.OperationID = "10201402";
                _NeoLogger.OperationStatus = Logging.OperationStatusType.START;
                _NeoLogger.OperationAppend(_User, txtFile.Text, ex.Message);
            }
        }
        #endregion

        #region データセット上のファイルを編集（追加・更新）する処理を定義
        /// <summary>
        /// データセット上のファイルを更新する
        /// </summary>
        /// <param name="dsFile">データセット（ファイル）</param>
        /// <returns>処理結果　true/false</returns>
        private bool editDataSetFile(ref DataSet dsFile)
        {
            Logging.DebugBegan();
            bool bResult = false;
            try
            {
                // Edit mode updates, in place, the first row that matches both _User and _File. If
                // no row matches, nothing changes, but the result is still true.
                if (_Mode.Equals("Edit"))
                {
                    DataTable dtFile = dsFile.Tables[0];
                    for (int i = 0; i < dtFile.Rows.Count; i++)
                    {
                        DataRow drFile = dtFile.Rows[i];
                        if (Common.TryParseString(drFile["User"]).Equals(_User) && Common.TryParseString(drFile["File"]).Equals(_File))
                        {
                            drFile.BeginEdit();
                            controlToDataSet(ref drFile);
                            drFile.EndEdit();
                            break;
                        }
                    }
                }
                else
                {
                    // New and Copy modes build a fresh row from the controls and append it to
                    // Tables[0] of the dataset passed in. checkEntry passes a copy, so dsFile
                    // itself is left as it was.
                    dsFile.Tables.Add();// テーブル作成
                    DataTable dtFile = dsFile.Tables[0];
                    DataRow drFile = dtFile.NewRow();
                    controlToDataSet(ref drFile);
                    dtFile.Rows.Add(drFile);
                }
                // Reached whenever no exception occurs, including when Edit mode found no matching
                // row.
                bResult = true;
            }
            catch (Exception ex)
            {
                _NeoLogger.OperationID = "10201402";
                _NeoLogger.OperationStatus = Logging.OperationStatusType.START;
                _NeoLogger.OperationAppend(_User, txtFile.Text, ex.Message);
            }

            return bResult;
        }
        #endregion


        #region エラープロバイダの設定を行う処理を定義
        /// <summary>
        /// エラープロバイダに異常内容を設定
        /// </summary>
        /// <param name="elementName">入力項目のエラーオブジェクト</param>
        /// <param name="errorMessage">異常内容</param>
        private void setErrorProvider(string elementName, string errorMessage)
        {
            Logging.DebugBegan();
            string errorCtrlName = string.Empty;
            try
            {
                // Maps a validation element name to a control name by adding a prefix. For
                // example, "Comment" becomes "nxtComment" and "DataFileName" becomes
                // "txtDataFileName".
                if (elementName.Equals("File") || elementName.Equals("DataFileName") || elementName.Equals("ReceiveInformationFileName")
                    || elementName.Equals("ZeroByteFileName") || elementName.Equals("Comment"))
                {
                    errorCtrlName += (elementName.Equals("Comment") ? "nxt" : "txt") + elementName;
                }
                else if (elementName.Equals("ReceiveCount") || elementName.Equals("IsRetry") || elementName.Equals("IsNoReceiveFile") || elementName.Equals("IsMakeZeroByteFile"))
                {
                    // For radio groups a specific button receives the icon. "ReceiveCount" becomes
                    // "rdoReceiveCountNot0", while "IsRetry" becomes "rdoIsRetryFalse".
                    if (elementName.Equals("ReceiveCount"))
                    {
                        errorCtrlName += "rdo" + elementName + "Not0";
                    }
                    else
                    {
                        errorCtrlName += "rdo" + elementName + "False";
                    }
                }
                else if (elementName.Equals("FormatType") || elementName.Equals("DocumentType"))
                {
                    errorCtrlName += "cbo" + elementName;
                }
                else if (elementName.Equals("SaveFolderName"))
                {
                    errorCtrlName += "txtSaveFolderName";
                }
                else if (elementName.Equals("Extension"))
                {
                    errorCtrlName += "txtExtension";
                }

                // Any element name not listed above leaves errorCtrlName empty. The error is set
                // only when FindControl returns a control.
                Control err = Privano.Neo.UI.Utilitiy.FindControl(this, errorCtrlName);
                if (err != null)
                {
                    errorProvider.SetError(err, errorMessage);
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }
        #endregion

        #region Settings.Validateメソッドを使用して、チェックを行う処理を定義
        /// <summary>
        /// Settings.Validateメソッドを使用して、入力チェックを行う
        /// </summary>
        /// <param name="dsUserCopy">データセット（ユーザ）</param>
        /// <param name="dsFileCopy">データセット（ファイル）</param>
        /// <returns>処理結果　true/false</returns>
        private bool checkValidate(ref DataSet dsUserCopy, ref DataSet dsFileCopy)
        {
            Logging.DebugBegan();
            bool bResult = true;
            try
            {
                // The list is cleared first so that only this validation's errors remain.
                // btnOK_Click and FormClosing count those entries afterwards.
                _ErrorInfoList.Clear(); 
				// ItemErrOutput is false only around the Validate call. If Validate throws, the
				// catch leaves it false.
				_NeoSettings.ItemErrOutput = false;
                bool bRtn = _NeoSettings.Validate(dsUserCopy, dsFileCopy, ref _ErrorInfoList, _User, txtFile.Text);
                _NeoSettings.ItemErrOutput = true;
                if (!bRtn)
                {
                    // Old icons are cleared only when validation fails; after a success, earlier
                    // icons stay on the controls.
                    this.errorProvider.Clear();
                    for (int iCnt = 0; iCnt < _ErrorInfoList.Count; iCnt++)
                    {
                        foreach (string elementName in _ErrorInfoList[iCnt].ElementNames)
                        {
                            this.setErrorProvider(elementName, _ErrorInfoList[iCnt].ErrorMessage);
                            // Failure is reported only if at least one error names an element.
                            // Errors without ElementNames leave bResult true even though Validate
                            // returned false.
                            bResult = false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                _NeoLogger.OperationID = "10201403";
                _NeoLogger.OperationStatus = Logging.OperationStatusType.START;
                _NeoLogger.OperationAppend(_User, txtFile.Text, ex.Message);
            }
            return bResult;
        }
        #endregion


        #region 入力値のチェックと保存ファイルのファイルパスの値をチェックを行う処理を定義
        /// <summary>
        /// 入力値のチェックと保存ファイルのファイルパスをチェックを行う
        /// </summary>
        private void checkEntry()
        {
            Logging.DebugBegan();
            // Reset so that the flag reflects only this run; the callers check it right after this
            // method returns.
            _IsIOError = false;
            try
            {
                DataSet dsFileCopy = dsFile.Copy();
                //ファイル一覧ファイル・ユーザ一覧ファイルの読込を行う
                if (!_NeoSettings.ReadAllUser(this.dsUser, this.dsFile, ref _ErrorInfoList))
                {
                    //エラーをログに記録
                    for (int i = 0; i < _ErrorInfoList.Count; i++)
                    {
                        // Only errors for the user in lblUser are logged. When ReadAllUser fails,
                        // each one is logged as IO_ERROR with its position prefix, and validation
                        // still goes ahead.
                        if (_ErrorInfoList[i].UserName.Equals(lblUser.Text))
                        {
                            string logMsg = string.Empty;
                            logMsg += (Common.GetValueWithSeparater(_ErrorInfoList[i].Position, " : ") + _ErrorInfoList[i].ErrorMessage);
                            _NeoLogger.OperationID = IO_ERROR;
                            _NeoLogger.OperationStatus = Logging.OperationStatusType.NG;
                            _NeoLogger.OperationAppend(this.Text, _User, txtFile.Text, logMsg);
                        }
                    }
                }
                else
                {
                    string errMsgTotal = string.Empty;
                    for (int i = 0; i < _ErrorInfoList.Count; i++)
                    {
                        if (_ErrorInfoList[i].UserName.Equals(lblUser.Text))
                        {
                            // Code 10201050 marks an I/O error. Once set, the flag stays true for
                            // the remaining entries, so later entries are logged with the fixed
                            // 10201407 text instead of a position prefix.
                            if (_ErrorInfoList[i].ErrorCode == "10201050")
                            {
                                _IsIOError = true;
                            }

                            string logMsg = string.Empty;
                            if (_IsIOError == true)
                            {
                                _NeoCommon.MessageID = "10201407";
                                logMsg += _NeoCommon.GetFixedMessage() + Environment.NewLine;
                            }
                            else
                            {
                                logMsg += Common.GetValueWithSeparater(_ErrorInfoList[i].Position, " : ");
                            }
                            logMsg += _ErrorInfoList[i].ErrorMessage;
                            _NeoLogger.OperationID = IO_ERROR;
                            _NeoLogger.OperationStatus = Logging.OperationStatusType.NG;
                            _NeoLogger.OperationAppend(this.Text, _User, txtFile.Text, logMsg);
                            // Only the first I/O error message is kept for the message box.
                            if (_IsIOError == true && string.IsNullOrEmpty(errMsgTotal))
                            {
                                errMsgTotal += logMsg;
                            }
                        }
                    }

                    // An I/O error ends the dialog. The message is shown, the list is cleared so
                    // FormClosing will not cancel, and the form closes with OK.
                    if (!string.IsNullOrEmpty(errMsgTotal))
                    {
                        Common.ShowMessageError(errMsgTotal, this.Text);
                        _ErrorInfoList.Clear();
                        dsFileCopy.Dispose();
                        this.DialogResult = DialogResult.OK;
                        this.Close();
                        return;
                    }
                }

                // ユーザ一覧ファイルやファイル一覧ファイルの情報をコピーして一時的にリストを作成し、有効性チェックを行う
                DataSet dsUserCopy = this.dsUser.Copy();
                // The form values are written into copies before validation, so the live datasets
                // stay as read until the check passes.
                DataSet dsFileCopyTmp = dsFile.Copy();
                if (this.editDataSetFile(ref dsFileCopyTmp))
                {

                    // 有効性チェックを行う
                    if (!this.checkValidate(ref dsUserCopy, ref dsFileCopyTmp))
                    {
                        dsFileCopy.Dispose();
                        dsUserCopy.Dispose();
                        dsFileCopyTmp.Dispose();
                        // Outside Copy mode, a failed check empties the live datasets and reloads
                        // them for this user and file. In Copy mode they are kept as they were.
                        if (!_Mode.Equals("Copy"))
                        {
                            // ユーザ一覧ファイル・ファイル一覧ファイル情報の読込
                            dsUser.Clear();
                            dsFile.Clear();
                            _NeoSettings.ReadFile(_User, txtFile.Text, dsUser, dsFile, ref _ErrorInfoList, "Receive");
                        }
                        return;
                    }
                    else
                    {
                        // 編集対象の行以外を削除する
                        DataTable dtFileCopyTmp = dsFileCopyTmp.Tables[0];
                        // Deletes every row except the one for _User and txtFile.Text. After each
                        // Delete, i and rowCount step back so the row that shifts into slot i is
                        // checked next, which relies on Delete removing the row from Rows. For
                        // example, with rows A, B (edited), C: A is deleted, B moves to slot 0 and
                        // is kept, then C is deleted.
                        int rowCount = dtFileCopyTmp.Rows.Count;
                        for (int i = 0; i < rowCount; i++)
                        {
                            DataRow drFileCopyTmp = dtFileCopyTmp.Rows[i];
                            if (!Common.TryParseString(drFileCopyTmp["User"]).Equals(_User))
                            {
                                drFileCopyTmp.Delete();
                                rowCount--;
                                i--;
                            }
                            else
                            {
                                if (!Common.TryParseString(drFileCopyTmp["File"]).Equals(txtFile.Text))
                                {
                                    drFileCopyTmp.Delete();
                                    rowCount--;
                                    i--;
                                }
                            }
                        }
                        dsFile = null;
                        // From here on dsFile holds just the edited row, which saveSettings
                        // writes.
                        dsFile = dsFileCopyTmp.Copy();
                    }
                }
                dsFileCopy.Dispose();
                dsUserCopy.Dispose();
                dsFileCopyTmp.Dispose();
            }
            catch (Exception ex)
            {
                // 処理中例外
                Logging.DebugException(ex);
            }
            Logging.DebugFinishing();
        }

        #endregion

        #region 受信条件設定ファイル登録を行う処理を定義
        /// <summary>
        /// 受信条件設定ファイル登録する
        /// </summary>
        private void saveSettings()
        {
            Logging.DebugBegan();
            try
            {
                // WriteFile receives the filtered dsFile left by checkEntry, so this method must
                // run after a successful checkEntry.
                if (_NeoSettings.WriteFile(this.dsFile, ref _ErrorInfoList))
                {
                    // After a successful write, _File takes the trimmed name, so a caller reading
                    // File sees the saved name even after a Copy.
                    _File = txtFile.Text.Trim();
                    // 登録処理成功、ログ出力
                    _NeoLogger.OperationID = "10201406";
                    _NeoLogger.OperationStatus = Logging.OperationStatusType.OK;
                    _NeoLogger.OperationAppend(_User, _File);

                    // NEO共通クラスプロパティ設定
                    _NeoCommon.ExitCode = 0;
                    _NeoCommon.MessageID = _NeoLogger.OperationID;
                    _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                    _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(_User, _File);
                    _NeoCommon.Guidance = _NeoCommon.GetGuidance();
                }
                else
                {
                    // 編集エラー処理
                    string errMsg = string.Empty;
                    for (int i = 0; i < _ErrorInfoList.Count; i++)
                    {
                        errMsg = string.Format("{0}{1}", Common.GetValueWithSeparater(_ErrorInfoList[i].Position, " : "), _ErrorInfoList[i].ErrorMessage);
                        // 書込エラーのエラーコードが99999999の場合、アクセス権限エラー
                        if (_ErrorInfoList[i].ErrorCode.Equals("99999999"))
                        {
                            _NeoCommon.MessageID = "10201407";
                            _NeoCommon.ExitCode = 7;
                            _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                            _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(_User, txtFile.Text, errMsg);
                            _NeoCommon.Guidance = _NeoCommon.GetGuidance();

                            errMsg = string.Format("{0}{1}{2}", _NeoCommon.FixedMessage, Environment.NewLine, _NeoCommon.VariableMessage);
                            Common.ShowMessageError(_NeoCommon.FixedMessage, this.Text);
                            _NeoLogger.OperationID = "10201407";
                            _NeoLogger.OperationStatus = Logging.OperationStatusType.NG;
                            _NeoLogger.OperationAppend(_User, txtFile.Text, errMsg);
                            _IsIOError = true;
                            _IsAccessError = true;
                            break;
                        }
                        else
                        {
                            _NeoLogger.OperationID = "10201407";
                            _NeoLogger.OperationStatus = Logging.OperationStatusType.NG;
                            _NeoLogger.OperationAppend(_User, txtFile.Text, errMsg);

                            // 書込エラーのエラーコードが1の場合は、ファイルアクセスエラー情報をメッセージ表示する。
                            if (_ErrorInfoList[i].ErrorCode.Equals("1"))
                            {
                                _NeoCommon.MessageID = "10201407";
                                _NeoCommon.ExitCode = 7;
                                _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                                _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(_User, txtFile.Text, errMsg);
                                _NeoCommon.Guidance = _NeoCommon.GetGuidance();

                                errMsg = string.Format("{0}{1}{2}", _NeoCommon.FixedMessage, Environment.NewLine, _NeoCommon.VariableMessage);
                                Common.ShowMessageError(_NeoCommon.FixedMessage, this.Text);
                                _IsIOError = true;
                                _IsAccessError = true;
                            }
                            else if (_ErrorInfoList[i].Position.Equals("License"))
                            {
                                _NeoCommon.MessageID = "10201911";
                                Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);
                                _NeoCommon.ExitCode = 7;
                                _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                                _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage();
                                _NeoCommon.Guidance = _NeoCommon.GetGuidance();
                                _IsIOError = true;
                                _IsLicenseError = true;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                // Unexpected exceptions set ExitCode 10 and message 20401902, but no message box
                // is shown.
                _NeoCommon.ExitCode = 10;
                _NeoCommon.MessageID = "20401902";
                _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(Common.GetProtocolName(Common.Protocol.JCA), _User, Common.GetSendOrReceive(Common.SendOrReceive.Receive), txtFile.Text, ex.Message);
                _NeoCommon.Guidance = _NeoCommon.GetGuidance();
            }
            Logging.DebugFinishing();
        }
        #endregion

        #region フォームコンストラクタ処理を定義



        /// <summary>
        ///　フォームコンストラクタ処理
        /// </summary>
        public frmFileReceive()
        {
            Logging.DebugBegan();

            // Controls must exist before the fields below are used with them.
            InitializeComponent();

            _NeoCommon = Common.GetInstance();
            _NeoLogger = new Logging();
            _NeoSettings = new Settings();
            _ErrorInfoList = new ErrorList();
            // Empty user and file lists in the schema that Settings provides. Load fills them
            // unless Mode is New.
            dsUser = Settings.CreateUserList();
            dsFile = Settings.CreateFileList();
            _CommentValue = string.Empty;
            _HelpProvider = null;
            _IsAccessError = false;
            _IsLicenseError = false;
            _IsIOError = false;
            _IsChanged = false;
             // Each GetFixedMessage call reads the message for the MessageID assigned just before
             // it, so the ID must be set first. Here the call fetches the file dialog title.
             _NeoCommon.MessageID = "10201408";
            _OpenFileDialogTitle = _NeoCommon.GetFixedMessage();
            // Default name type for New mode; Load overwrites it with the stored value.
            _DefaultBackupFileNameType = "TypeB";
        }
        #endregion

        #region フォームロード処理(ChangeSDK/2010.4.16)を定義
        /// <summary>
        /// Runs after the caller has set User, File and Mode. Outside New mode it reads the stored
        /// entry and fills the controls; then shared setup wires events, help and the enabled
        /// states.
        /// </summary>
        private void frmFileReceive_Load(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // 更新の場合は、設定情報ファイルの読込を行う
            if (!_Mode.Equals("New"))
            {
                // Copy mode is passed to ReadFile as isCopy; its effect lies inside Settings.
                bool isCopy = _Mode.Equals("Copy");
                if (!_NeoSettings.ReadFile(_User, _File, this.dsUser, this.dsFile, ref _ErrorInfoList, "Receive", isCopy, false))
                {
                    _IsIOError = false;
                    string logMsg2 = string.Empty;
                    for (int i = 0; i < _ErrorInfoList.Count; i++)
                    {
                        if (_ErrorInfoList[i].ErrorCode == "10201050")
                        {
                            _IsIOError = true;
                        }

                        string logMsg = string.Empty;
                        logMsg = logMsg + _ErrorInfoList[i].Position + " : ";
                        logMsg = logMsg + _ErrorInfoList[i].ErrorMessage;
                        // Code 10201404 is logged as FILE_NOT_EXIST and gives ExitCode 2; any
                        // other code is logged as IO_ERROR and gives ExitCode 1. The Common fields
                        // end up holding the last error's values.
                        _NeoLogger.OperationID = _ErrorInfoList[i].ErrorCode.Equals("10201404") ? FILE_NOT_EXIST : IO_ERROR;
                        _NeoLogger.OperationStatus = Logging.OperationStatusType.NG;
                        _NeoLogger.OperationAppend(_User, _File, logMsg);
                        // logMsg always contains at least " : ", so the first error fills logMsg2.
                        // As a result, any failed read leads to the close below.
                        if (string.IsNullOrEmpty(logMsg2))
                        {
                            logMsg2 += logMsg;
                        }

                        _NeoCommon.ExitCode = _NeoLogger.OperationID.Equals(FILE_NOT_EXIST) ? 2 : 1;
                        _NeoCommon.MessageID = _NeoLogger.OperationID;
                        _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                        _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(_User, _File, logMsg);
                        _NeoCommon.Guidance = _NeoCommon.GetGuidance();
                    }
                    // Shows the last fixed message and closes the form with OK.
                    if (!string.IsNullOrEmpty(logMsg2))
                    {
                        Common.ShowMessageError(_NeoCommon.FixedMessage, this.Text);
                        _ErrorInfoList.Clear();
                        this.Cursor = Cursors.Default;
                        this.DialogResult = DialogResult.OK;
                        this.Close();
                        return;
                    }
                }

                try
                {
                    // データセット（ファイル情報）の取得
                    DataTable dtFile = dsFile.Tables[0];

                    // A read that succeeds but returns no rows closes with Abort instead. It is
                    // logged under 10201404 with ExitCode 1.
                    if (dtFile.Rows.Count < 1)
                    {
                        // 受信ファイルが存在しない
                        string logMsg = Privano.Neo.Gui.Resources.Statements.NotExistReceiveFile;
                        _NeoLogger.OperationID = "10201404";
                        _NeoLogger.OperationStatus = Logging.OperationStatusType.NG;
                        _NeoLogger.OperationAppend(_User, _File, logMsg);
                        _NeoCommon.ExitCode = 1;
                        _NeoCommon.MessageID = _NeoLogger.OperationID;
                        _NeoCommon.FixedMessage = _NeoCommon.GetFixedMessage();
                        _NeoCommon.VariableMessage = _NeoCommon.GetVariableMessage(_User, _File, logMsg);
                        _NeoCommon.Guidance = _NeoCommon.GetGuidance();
                        Common.ShowMessageError(_NeoCommon.FixedMessage, this.Text);
                        _ErrorInfoList.Clear();
                        this.Cursor = Cursors.Default;
                        this.DialogResult = DialogResult.Abort;
                        this.Close();
                        return;
                    }

                    // Only the first row is used; ReadFile was given this user and this file.
                    DataRow drFile = dtFile.Rows[0];

                    lblUser.Text = _User;
                    txtFile.Text = _File;
                    // The file name is locked except in Copy mode, where the user must enter a new
                    // name.
                    if (!_Mode.Equals("Copy"))
                    {
                        txtFile.Enabled = false;
                    }
                    Privano.Neo.UI.Utilitiy.SetFormatType(cboFormatType, Common.TryParseString(drFile["JXC_FormatType"]));
                    Privano.Neo.UI.Utilitiy.SetDocumentType(cboDocumentType, Common.TryParseString(drFile["JXC_DocumentType"]));
                    txtDataFileName.Text = Common.TryParseString(drFile["JXC_DataFileName"]);
                    txtReceiveInformationFileName.Text = Common.TryParseString(drFile["JXCReceive_ReceiveInformationFileName"]);
                    Privano.Neo.UI.Utilitiy.SetReceiveCount(rdoReceiveCount0, rdoReceiveCountNot0, Common.TryParseString(drFile["JXCReceive_ReceiveCount"]));
                    Privano.Neo.UI.Utilitiy.SetIsRetry(rdoIsRetryTrue, rdoIsRetryFalse, Common.TryParseString(drFile["JXCReceive_IsRetry"]));
                    Privano.Neo.UI.Utilitiy.SetIsNoReceiveFile(rdoIsNoReceiveFileTrue, rdoIsNoReceiveFileFalse, Common.TryParseString(drFile["JXCReceive_IsNoReceiveFile"]));
                    Privano.Neo.UI.Utilitiy.SetIsMakeZeroByteFile(rdoIsMakeZeroByteFileTrue, rdoIsMakeZeroByteFileFalse, Common.TryParseString(drFile["JXCReceive_IsMakeZeroByteFile"]));
                    _DefaultZeroByteFileName = Common.TryParseString(drFile["JXCReceive_ZeroByteFileName"]);
                    txtZeroByteFileName.Text = _DefaultZeroByteFileName;
                    Privano.Neo.UI.Utilitiy.SetIsBackup(rdoIsDataBackupTrue, rdoIsDataBackupFalse, Common.TryParseString(drFile["JXCReceive_IsDataBackup"]));
                    _DefaultBackupFileNameType = Common.TryParseString(drFile["JXCReceive_BackupFileNameType"]);
                    _DefaultSaveFolderName = Common.TryParseString(drFile["JXCReceive_SaveFolderName"]);
                    _DefaultBackupExtension = Common.TryParseString(drFile["JXCReceive_Extension"]);
                    Privano.Neo.UI.Utilitiy.SetComment(nxtComment, Common.TryParseString(drFile["JXCReceive_Comment"]));
                    // _CommentValue starts empty, so it ends equal to the displayed comment, the
                    // baseline that changedValues compares against.
                    _CommentValue += nxtComment.Text;

                    // フォームモードにより処理を分岐する
                    if (_Mode.Equals("Edit"))
                    {
                        // フォーカスの位置設定
                        this.ActiveControl = cboFormatType;
                    }
                    else if (_Mode.Equals("Copy"))
                    {
                        // Copy mode pre-marks the file name, format and document type with error
                        // icons, prompting the user to change them.
                        errorProvider.Clear();
                        string errorMessage = string.Empty;
                        _NeoCommon.MessageID = "10201003";
                        errorMessage += _NeoCommon.GetFixedMessage();
                        errorProvider.SetError(txtFile, errorMessage);

                        _NeoCommon.MessageID = "10201005";
                        errorMessage = string.Empty;
                        errorMessage += _NeoCommon.GetFixedMessage();
                        errorProvider.SetError(cboFormatType, errorMessage);
                        errorProvider.SetError(cboDocumentType, errorMessage);

                        // フォーカスの位置設定
                        this.ActiveControl = txtFile;
                    }
                }
                catch (Exception ex)
                {
                    // 受信ファイル情報の設定エラー発生時
                    _NeoLogger.OperationID = "10201405";
                    _NeoLogger.OperationStatus = Logging.OperationStatusType.START;
                    _NeoLogger.OperationAppend(_User, _File, ex.Message);
                    // カーソルを通常に戻す
                    this.Cursor = Cursors.Default;
                    // An exception here returns before the shared setup below, so event wiring,
                    // the help provider and the control enabling are all skipped.
                    return;
                }
            }
            else
            {
                // New mode starts with an empty file name and the designer's default radio
                // choices.
                lblUser.Text = _User;
                txtFile.Text = string.Empty;
                // フォーカスの位置設定
                this.ActiveControl = txtFile;
            }

            // フォーカスのイベントを登録
            Privano.Neo.UI.Utilitiy.SetCommonEvent(this);

            // ヘルププロバイダ設定
            _HelpProvider = new HelpProvider();
            Privano.Neo.UI.Utilitiy.SetHelp(this, _HelpProvider);

            // 隔離ファイル名・バックアップ関連情報入力項目の有効化をチェック
            Privano.Neo.UI.Utilitiy.EnabledZeroByteFileName(rdoIsMakeZeroByteFileTrue, txtZeroByteFileName, btnZeroByteFileName, _DefaultZeroByteFileName);
            Privano.Neo.UI.Utilitiy.SetBackupSettings(rdoIsDataBackupTrue, txtSaveFolderName, _DefaultSaveFolderName, btnSaveFolderName, txtExtension, _DefaultBackupExtension, lblBackupFileName, lblBackupExplain);
            // OK is disabled once all setup has finished.
            btnOK.Enabled = false;
            // カーソルを通常に戻す
            this.Cursor = Cursors.Default;
            Logging.DebugFinishing();
        }
        #endregion

        #region フォームのクローズ処理(ChangeSDK/2010.4.16)を定義
        private void frmFileReceive_FormClosing(object sender, FormClosingEventArgs e)
        {
            Logging.DebugBegan();

            // On the Cancel path, changed values trigger a Yes/No/Cancel prompt. Yes runs the same
            // check-and-save as OK, No closes without saving, and Cancel keeps the form open.
            if (this.DialogResult == DialogResult.Cancel)
            {
                // データの更新が発生しているか確認する。
                if (this.changedValues())
                {
                    _NeoCommon.MessageID = "10201411";
                    switch (
                        MessageBox.Show(
                        _NeoCommon.GetFixedMessage(),
                        this.Text,
                        MessageBoxButtons.YesNoCancel,
                        MessageBoxIcon.Warning))
                    {
                        case DialogResult.Yes:
                            _IsIOError = false;
                            // 入力値チェックと保存ファイルのチェック
                            this.checkEntry();
                            // ファイル入出力エラーの場合
                            if (_IsIOError == true)
                            {
                                // On an I/O error checkEntry has already shown the message and
                                // begun closing, so this does not save.
                                break;
                            }
                            // リストの件数(＞0)
                            if (_ErrorInfoList.Count > 0)
                            {
                                // Validation errors keep the form open with their icons shown.
                                e.Cancel = true;
                                break;
                            }
                            // 受信条件設定ファイルの保存処理
                            this.saveSettings();
                            break;
                        case DialogResult.No:
                            break;
                        default:
                            // フォーム一時消
                            e.Cancel = true;
                            break;
                    }
                }
            }
            else
            {
                // On the OK path with nothing changed, the result becomes Cancel, so the caller
                // can tell that nothing was saved.
                if (!_IsChanged)
                {
                    this.DialogResult = DialogResult.Cancel;
                }

                // リストの件数(＞0)の場合
                if (_ErrorInfoList.Count > 0)
                {
                    // ファイルアクセスエラーじゃない場合(isAccessError == false)
                    if (_IsAccessError == false)
                    {
                        // Remaining errors keep the form open unless saveSettings flagged an
                        // access error. A license error also disables OK.
                        e.Cancel = true;
                        // 使用許諾期間エラーの場合、[OK(O)]は無効にする。
                        if (_IsLicenseError == true)
                        {
                            this.btnOK.Enabled = false;
                        }
                    }
                }
            }

            Logging.DebugFinishing();
        }
        #endregion

        #region フォームを閉じた後の処理を定義
        private void frmFileReceive_FormClosed(object sender, FormClosedEventArgs e)
        {
            Logging.DebugBegan();

            // Releases the help provider and both datasets. dsFile may by now be the filtered copy
            // made in checkEntry.
            if (_HelpProvider != null)
            {
                _HelpProvider.Dispose();
            }
            if (dsUser != null)
            {
                dsUser.Dispose();
            }
            if (dsFile != null)
            {
                dsFile.Dispose();
            }
        }
        #endregion

        #region OKボタンクリック処理(ChangeSDK/2010.4.17)を定義
        private void btnOK_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            //データの更新が発生しているか確認する(New以外)。
            if (_Mode.Equals("New"))
            {
                _IsChanged = true;
            }
            else
            {
                // New mode always saves. Other modes save only when changedValues finds a
                // difference, but checkEntry validates in every mode.
                _IsChanged = this.changedValues();
            }
            _IsIOError = false;

            // 入力値チェックと保存ファイルのチェック
            this.checkEntry();

            // ファイル入出力エラーの場合
            if (_IsIOError == true)
            {
                // After an I/O error checkEntry has already closed the form, so this just stops.
                return;
            }
            // リストの件数(＞0)
            if (_ErrorInfoList.Count > 0)
            {
                // Validation errors leave the form open for correction.
                return;
            }
            if (_IsChanged)
            {
                // 受信条件設定ファイルの保存処理
                this.saveSettings();
            }

            // Close raises FormClosing, which checks _IsChanged and the error list again.
            Close();
            Logging.DebugFinishing();
        }
        #endregion

        #region キャンセルボタンクリック処理(ChangeSDK/2010.4.17)を定義
        private void btnCancel_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // btnCancel carries DialogResult.Cancel from the designer, so FormClosing takes its
            // unsaved-changes path.
            Close();
        }
        #endregion

        #region 紐付き処理を定義




        #region ファイル選択ダイアログ（データファイル名称）
        private void btnDataFileName_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // All three file buttons share one OpenFileDialog and the title fetched in the
            // constructor; each passes the text box that should receive the path.
            Privano.Neo.UI.Utilitiy.OpenFileDialog(this.openFileDialog, _OpenFileDialogTitle, this.txtDataFileName, this);
        }
        #endregion

        #region ファイル選択ダイアログ（受信情報ファイル名称）
        
        private void btnReceiveInformationFileName_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            Privano.Neo.UI.Utilitiy.OpenFileDialog(this.openFileDialog, _OpenFileDialogTitle, this.txtReceiveInformationFileName, this);
        }
        #endregion

        #region ファイル選択ダイアログ（0バイトファイル名称）
        
        private void btnZeroByteFileName_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            Privano.Neo.UI.Utilitiy.OpenFileDialog(this.openFileDialog, _OpenFileDialogTitle, this.txtZeroByteFileName, this);
        }
        #endregion

        #region 無受信の場合、0バイトファイルを作成に対して
        
        private void rdoIsMakeZeroByteFileTrue_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            
            // Runs on both check and uncheck, so the zero-byte name field follows the option, with
            // the loaded default passed along.
            Privano.Neo.UI.Utilitiy.EnabledZeroByteFileName(this.rdoIsMakeZeroByteFileTrue, this.txtZeroByteFileName, this.btnZeroByteFileName, _DefaultZeroByteFileName);
        }
        #endregion

        #region データファイルのバックアップを行う項目に対して
        
        private void rdoIsDataBackupTrue_CheckedChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            Privano.Neo.UI.Utilitiy.SetBackupSettings(rdoIsDataBackupTrue, txtSaveFolderName, _DefaultSaveFolderName, btnSaveFolderName, txtExtension, _DefaultBackupExtension, lblBackupFileName, lblBackupExplain);
            // Turning backup on resets the name type to "TypeB", replacing any value loaded from
            // the file.
            if (rdoIsDataBackupTrue.Checked == true)
            {
                _DefaultBackupFileNameType = "TypeB";
            }
        }
        #endregion

        #region フォルダ選択ダイアログ        
        private void btnSaveFolderName_Click(object sender, EventArgs e)
        {
            // The dialog starts at the current text, and its result is not checked. On Cancel,
            // SelectedPath keeps the preset path, so the text is written back unchanged.
            this.openFolderDialog.SelectedPath = this.txtSaveFolderName.Text;
            this.openFolderDialog.ShowDialog();
            this.txtSaveFolderName.Text = this.openFolderDialog.SelectedPath;
        }
        #endregion




        #endregion


    }
}
