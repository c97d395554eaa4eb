/*
 * Manages the list of file-monitor settings kept in one XML settings file, held in memory as a
 * DataSet whose layout comes from the data-access Setting class. Edit picks one stored row by its
 * five key columns and New prepares a default row; each sets the mode that Save later reads. Save
 * checks the license period and free disk space, validates the submitted rows alone, loads the
 * stored list, in Edit mode removes stored rows with the submitted key, merges, validates the
 * whole list again and writes it. Validation goes row by row against a flow index document from
 * AfpDa and builds a work copy, so duplicate-name and overlapping-path checks compare each row
 * only with rows before it, and the caller's DataSet is then replaced by that copy. Errors gather
 * in the inherited errorList field, which several methods recreate or clear, and are also logged
 * through PutError.
 */
using System;
using System.Data;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.FileMonitor.Biz.Entities;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.FileMonitor.Biz.Resources;
using System.IO;
using System.Collections.Generic;
using System.Xml.Schema;
using System.Xml;
using System.Collections;
using System.Reflection;
using System.Xml.Linq;
using System.Linq;

namespace Privano.Neo.FileMonitor.Biz
{
    /// <summary>
    /// FileMonitorSetting業務クラス
    /// </summary>
    public class Setting : BusinessLogics
    {
        #region Constants

        /// <summary>
        /// Passed as the first argument to License.GetLicenseInformation in GetLicense; the value
        /// that call returns, not this constant, decides how the expiration check behaves.
        /// </summary>
        private const int LICENSE_ENABLE_MAX = 1;

        /// <summary>
        /// 日付による動作
        /// </summary>
        private const int LICENSE_OPTION_MODE = 1;

        #endregion Constants

        #region Private members

        /// <summary>
        /// Return value of GetLicenseInformation, stored by GetLicense and read by
        /// IsLicenseExpired: below 1 skips the check, 1 (LICENSE_OPTION_MODE) compares days, above
        /// 1 counts as expired outright. If GetLicense fails it keeps its previous value, which
        /// starts at 0.
        /// </summary>
        private int _licenseResult = 0;

        /// <summary>
        /// Set to "Edit" by Edit and to "New" by New; Save reads it to decide whether stored rows
        /// with the submitted key are removed before merging. It is null until one of them runs, so
        /// Save must follow Edit or New on the same instance, otherwise the Equals call in Save
        /// throws and the catch there reports a write error.
        /// </summary>
        private string _Mode;

        private bool _IsValidateError;
        
        #endregion Private members

        #region Properties

        /// <summary>
        /// ValidateError情報
        /// </summary>
        public bool IsValidateError
        {
            // Set to true by GetSettingList when its optional validation finds errors; nothing in
            // this class sets it back to false, so a caller reusing the instance has to reset it.
            set { this._IsValidateError = value; }
            get { return this._IsValidateError; }
        }
        #endregion Properties

        #region Public Methods

        /// <summary>
        /// FileMonitor設定取得（プロトコル、ファイル入力名、ユーザを条件に指定）
        /// </summary>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">ユーザ</param>
        /// <param name="file">ファイル入力名</param>
        /// <param name="flow">フロー</param>
        /// <returns>FileMonitor設定</returns>
        public Entity Edit(string protocol, string user, string file, string flow, string filemonitor)
        {
            // Loads the one stored row whose protocol, flow, user, file input and FileMonitor name
            // match exactly (case-sensitive), wraps it in SettingEntities and switches to Edit
            // mode. When the read fails, only the first collected error is shown and an empty
            // SettingEntities is returned with the mode unchanged.
            Logging.DebugBegan();

            // The DataSet comes from the data-access layer with the settings table and its columns
            // already defined, so matched rows can be merged into it.
            DataSet dsSetting = InitialSetting();

            // The six-argument overload returns true whenever the file read succeeds, even if no
            // row matched; a read failure leaves its errors in errorList for the else branch.
            if (GetSettingList(dsSetting, protocol, user, file, flow, filemonitor))
            {
                // Zero rows means no stored setting has this exact key: error 10205057 is
                // formatted with the flow and FileMonitor name, logged and shown in a message box,
                // and the method still continues into Edit mode with the empty DataSet.
                if (0 >= dsSetting.Tables[0].Rows.Count)
                {
                    string errorCode = "10205057";
                    string errorMessage = this.getErrorMessages(errorCode, new string[] { flow, filemonitor });
                    BusinessLogics.PutError(errorCode, new string[] { flow, filemonitor });
                    Common.ShowMessageError(errorMessage, Statements.TitleFileMonitorSetting.ToString());
                }

                // entities wraps dsSetting, which holds the matched row or, in the not-found case,
                // an empty table.
                SettingEntities entities = new SettingEntities(dsSetting);

                // In Edit mode Save removes stored rows carrying the submitted key before merging,
                // so saving with an unchanged key replaces the stored row instead of adding a
                // second copy.
                this._Mode = "Edit";

                return entities;
            }
            else
            {
                // エラー時
                foreach (ErrorInfo error in errorList)
                {
                    // The break ends the loop after the first ErrorInfo, so only one message box
                    // appears even when several errors were collected.
                    Common.ShowMessageError(error.ErrorMessage, Statements.TitleFileMonitorSetting.ToString());
                    break;
                }

                // An empty SettingEntities lets the caller continue without a null check.
                return new SettingEntities();
            }
        }

        /// <summary>
        /// 新規モードに入るための関数
        /// </summary>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">ユーザ</param>
        /// <param name="file">ファイル入力名</param>
        /// <param name="flow">フロー</param>
        /// <returns>FileMonitor設定</returns>
        public Entity New(string protocol, string user, string file, string flow)
        {
            //保存するデータを作成する。
            DataSet dss = InitialSetting();
            // Builds one new row with default values in a fresh settings DataSet and switches to
            // New mode; nothing is written until Save. Columns are set by position in the same
            // order checkFileMonitorSetting reads them: 0 protocol, 1 flow, 2 user, 3 file input,
            // 4 FileMonitor name, then the detail columns.
            DataRow w_dr = dss.Tables[0].NewRow();

            w_dr[0] = protocol;
            w_dr[1] = flow;
            w_dr[2] = user;
            // The file input name is kept only when it is "BOX" in any letter case; for flows the
            // column is left empty, matching what validation does to non-box rows. Example: "box"
            // is stored as "box", "input1" becomes "".
            if (file.ToUpper().Equals("BOX"))
            {
                w_dr[3] = file;
            }
            else
            {
                w_dr[3] = string.Empty;
            }
            // The FileMonitor name starts empty; unless the user fills it in, validation reports
            // it as missing with code 10205101.
            w_dr[4] = string.Empty;

            // Target defaults to "File" with an empty path in column 7, so validation's File
            // branch will require a file path.
            w_dr[6] = "File";
            w_dr[7] = string.Empty;

            // AFP rows get receive type "Start" because validation rejects any other receive type
            // for AFP. Columns not assigned here (5, 8, 10, and 9 for other protocols) keep
            // whatever default the table defines; without one they read as empty strings and
            // validation reports them as missing.
            if (protocol.Equals(Common.Protocol.AFP.ToString()))
            {
                w_dr[9] = "Start";
            }

            w_dr[11] = string.Empty;

            // The row has to be added to the table before wrapping, since SettingEntities receives
            // the whole DataSet.
            dss.Tables[0].Rows.Add(w_dr);

            SettingEntities entities = new SettingEntities(dss);

            this._Mode = "New";

            return entities;
        }

        /// <summary>
        /// 登録処理（新規＆修正）
        /// </summary>
        /// <param name="entity">FileMonitor設定</param>
        public ErrorList Save(Entity entity)
        {
            // Validates and stores the rows of the given entity and returns the errors found; an
            // empty list means the settings were written. Each early return hands back the shared
            // errorList as it stands at that point.
            Logging.DebugBegan();

            //エラー発生用
            string errorCode = string.Empty;

            // errEnd names the failed step in the ErrorInfo; both errors this method creates
            // itself use "Write".
            string errEnd = string.Empty;

            string errorMessage = string.Empty;

            DataSet dsAddSetting = new DataSet();

            // Any exception below, including a write failure rethrown by SetSettingList, lands in
            // the catch at the end as error 10205051 with the exception text.
            try
            {
                //ライセンスの有効期限チェック
                if (!CheckExpiration())
                    return errorList;

                //サーバ空き容量のチェック
                if (Common.GetInstance().CheckDiskFull())
                {
                    // When the disk is reported full, earlier errors are discarded and a single
                    // 10205051 entry with the disk-full message is returned, so the caller sees
                    // only this cause.
                    errorCode = "10205051"; errEnd = "Write"; errorMessage = Statements.MessageOfDiskFull;
                    errorList.Clear();
                    errorList.Add(new ErrorInfo(string.Empty, errorMessage, errorCode, string.Empty, string.Empty, new string[] { errEnd }));
                    return errorList;
                }


                // The entity's source is the DataSet built by Edit or New; its first row supplies
                // the names used in the final info message.
                dsAddSetting = (DataSet)entity.GetSource();

                // Reading Rows[0] throws when the entity has no rows, which the catch turns into
                // error 10205051.
                string Flow = dsAddSetting.Tables[0].Rows[0][1].ToString();
                string User = dsAddSetting.Tables[0].Rows[0][2].ToString();
                string File = dsAddSetting.Tables[0].Rows[0][3].ToString();
                string FileMonitor = dsAddSetting.Tables[0].Rows[0][4].ToString();

                // 入力チェック
                errorList.Clear();
                // First pass with entry check on: checkFileMonitorSetting keeps every row in its
                // work copy even with errors, so the submitted rows are checked on their own,
                // including duplicates among themselves. It also normalizes dsAddSetting in place,
                // clearing the flow of box rows and the file input of other rows.
                errorList = this.CheckValidation(dsAddSetting, true);
                // Any error stops the save before the stored file is read; the list returned is
                // the one CheckValidation built.
                if (errorList.Count > 0)
                    return errorList;

                // Resets the static flag that checkFileMonitorSetting set from its argument.
                BusinessLogics.IsEntryCheck = false;

                // Reads the full stored list with neither schema check nor validation.
                DataSet dsTranSetting = this.InitialSetting();
                // On failure errorList already holds the 10205053 read error added by
                // GetSettingList.
                if (!this.GetSettingList(dsTranSetting))
                    return errorList;

                // 修正の場合は、編集前のFileMonitor設定情報をデータセットから削除する
                if (!_Mode.Equals("New"))
                {
                    // Only Edit mode removes rows; in New mode the submitted rows are merged on
                    // top of the stored list, and a clash with a stored key is then reported by
                    // the second validation pass.
                    if (_Mode.Equals("Edit"))
                    {
                        // For each submitted row, stored rows with the same five key values are
                        // marked deleted, so the saved row takes the place of the stored one with
                        // that key.
                        foreach (DataRow row in dsAddSetting.Tables[0].Rows)
                        {
                            // The filter must match letter case exactly, so a stored row whose
                            // names differ only in case is not removed; the flag is restored after
                            // each row's filter.
                            dsTranSetting.CaseSensitive = true;     //大文字小文字を区別して比較する。
                            DataView dv = new DataView(dsTranSetting.Tables[0]);
                            // Each value is placed inside a single-quoted filter literal, which is
                            // why apostrophes are doubled; Protocol is inserted unchanged.
                            dv.RowFilter = string.Format("Protocol='{0}' AND Flow ='{1}' AND User ='{2}' AND File ='{3}' AND FileMonitor ='{4}'",
                                                         row["Protocol"].ToString()
                                                         , row["Flow"].ToString().Replace("'", "''")    // アポストロフィはエスケープする
                                                         , row["User"].ToString().Replace("'", "''")    // アポストロフィはエスケープする
                                                         , row["File"].ToString().Replace("'", "''")    // アポストロフィはエスケープする
                                                         , row["FileMonitor"].ToString().Replace("'", "''")    // アポストロフィはエスケープする
                                                         );
                            foreach (DataRowView drv in dv)
                            {
                                // Deleting through the view marks the underlying row in
                                // dsTranSetting as deleted.
                                drv.Delete();
                            }
                            dsTranSetting.CaseSensitive = false;    //規定値に戻す。
                        }
                    }
                }

                // Adds the submitted rows to the stored list so the whole set can be validated and
                // written together.
                dsTranSetting.Merge(dsAddSetting);

                errorList.Clear();
                // Second pass over the merged list, again keeping every row, so duplicate
                // FileMonitor names and overlapping monitored paths are found between submitted
                // and stored rows; each row is compared only with rows earlier in the list.
                errorList = this.CheckValidation(dsTranSetting, true);
                if (errorList.Count > 0)
                    return errorList;

                BusinessLogics.IsEntryCheck = false;

                //XMLファイル更新
                if (!SetSettingList(dsTranSetting))
                    return errorList;

                // Display name for the info message, built from the first submitted row: for box
                // rows "<user> " plus the box label, otherwise the flow.
                string WindowTitle = this.GetFlowName(Flow, User, File);

                // Info 10205001 reports the save with that display name and the FileMonitor name.
                BusinessLogics.PutInfo("10205001", new string[] { WindowTitle, FileMonitor });

            }
            catch (Exception err)
            {
                // Exceptions from any step are added as error 10205051 without clearing entries
                // already in errorList.
                errorCode = "10205051"; errEnd = "Write"; errorMessage = err.Message;
                errorList.Add(new ErrorInfo(string.Empty, errorMessage, errorCode, string.Empty, string.Empty, new string[] { errEnd }));
            }
            // After a successful write this is the empty list left by the second validation pass.
            return errorList;
        }

        /// <summary>
        /// FileMonitor設定情報を取得する
        /// </summary>
        /// <param name="dsSetting">取得した設定値を格納するデータセット</param>
        /// <returns>取得成功：true、取得失敗：false</returns>
        public bool GetSettingList(DataSet dsSetting)
        {
            // Plain read of the stored list with neither schema nor content checks.
            Logging.DebugBegan();

            return GetSettingList(dsSetting, false, false);
        }

        /// <summary>
        /// FileMonitor設定情報を取得する
        /// </summary>
        /// <param name="dsSetting">取得した設定値を格納するデータセット</param>
        /// <param name="bIsValidate">入力値チェックを実施するか</param>
        /// <param name="isSchemaCheck">スキーマチェックを実施するか</param>
        /// <returns>取得成功：true、取得失敗：false</returns>
        public bool GetSettingList(DataSet dsSetting, bool bIsValidate, bool isSchemaCheck)
        {
            // Reads the settings file into the given DataSet. A missing file counts as success and
            // leaves the table empty; a failed schema check or read returns false with errors in
            // errorList. With bIsValidate, rows are checked with entry check off, which drops
            // failing rows from dsSetting and sets IsValidateError, while the method still returns
            // true.
            Logging.DebugBegan();

            //エラーチェックをしたいので、戻り値を取得する。
            ErrorList errList;

            //入力チェックを実施するかの判定
            bool bIsEntryCheck = false;

            //FileMonitor設定ファイル
            Privano.Neo.FileMonitor.Da.Setting da = new Privano.Neo.FileMonitor.Da.Setting();
            // da.Location is the file the data-access Setting class reads; when it does not exist
            // the stored list is treated as empty.
            if (!System.IO.File.Exists(da.Location))
            {
                // Returning true here leaves dsSetting with only its empty table.
                return true;
            }

            // スキーマ探査
            if (isSchemaCheck)
            {
                //  スキーマチェック

                if (!CheckXml())
                    return false;
            }

            try
            {
                // Every caller in this class passes a DataSet from InitialSetting, whose table
                // layout matches what da.Read fills.
                da.Read(dsSetting);
            }
            catch (Exception err)
            {
                // A read failure is recorded both in errorList, with "Read" as the step, and
                // through PutError, using code 10205053 with the exception text.
                string errorCode = "10205053";
                string errorMessage = getErrorMessages(errorCode, new string[] { err.Message });
                errorList.Add(new ErrorInfo(string.Empty, errorMessage, errorCode, string.Empty, string.Empty, new string[] { "Read" }));
                BusinessLogics.PutError(errorCode, new string[] { err.Message });
                return false;
            }

            // bIsEntryCheck is the local false declared above, so checkFileMonitorSetting keeps
            // only rows without errors and replaces the content of dsSetting with them.
            if (bIsValidate)
            {
                // The returned list is only counted; the errors themselves also remain in
                // errorList.
                errList = this.CheckValidation(dsSetting, bIsEntryCheck);
                if (0 < errList.Count)
                    this.IsValidateError = true;
            }

            // Validation errors do not change the result; callers read IsValidateError instead.
            return true;
        }

        /// <summary>
        /// FileMonitorデータ取得（プロトコル、ファイル入力名、ユーザを条件に指定）
        /// </summary>
        /// <param name="dsSetting">取得した設定値を格納するデータセット</param>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">ユーザ</param>
        /// <param name="file">ファイル入力名</param>
        /// <param name="flow">フロー</param>
        /// <returns>FileMonitorデータ</returns>
        public bool GetSettingList(DataSet dsSetting, string protocol, string user, string file, string flow, string filemonitor)
        {
            // Loads the whole stored list into a scratch DataSet and copies into dsSetting only
            // the rows whose five key columns match exactly. The result is true whenever the read
            // succeeds, including when nothing matches, so callers must look at the row count to
            // tell found from not found.
            bool blCheck = true;

            DataSet dsWork = this.InitialSetting();

            blCheck = this.GetSettingList(dsWork, false, false);

            if (blCheck)
            {
                //保存前のデータ取り出すまでに格納する

                DataTable dt = dsWork.Tables[0];

                // Case-sensitive matching makes "Flow1" and "flow1" different keys here, while
                // checkDuplicateFileMonitor compares flow, user and name in upper case.
                dt.CaseSensitive = true; 

                // The five values fill the template placeholders in this order: protocol, flow,
                // user, file, filemonitor.
                string strWhere = Utility.QualifyWhereCondition(
                    "Protocol = '{0}' AND Flow = '{1}' AND User = '{2}' AND File = '{3}' AND FileMonitor = '{4}'",
                    new string[] { protocol, flow, user, file, filemonitor }
                );

                DataRow[] dr_ary = dt.Select(strWhere);

                // With no match dsSetting is left unchanged and blCheck stays true.
                if (dr_ary.Length != 0)
                {
                    // Merge(DataRow[]) copies the matched rows into dsSetting's table, so they
                    // survive disposing the scratch set below.
                    dsSetting.Merge(dr_ary);
                    blCheck = true;
                }

            }

                dsWork.Dispose();

                return blCheck;
        }

        /// <summary>
        /// フロー＆ファイル入力に存在するFileMonitor名の一覧を返す
        /// </summary>
        /// <param name="protocol">プロトコル</param>
        /// <param name="flow">フロー</param>
        /// <param name="user">ユーザ</param>
        /// <param name="file">ファイル入力</param>
        /// <returns>FileMonitor名一覧</returns>
        public ArrayList GetFileMonitorNames(string protocol, string flow, string user, string file)
        {
            // Returns the FileMonitor names stored for a protocol and either a flow or, when flow
            // is empty, a user and file input. Failures are only logged, and the list holds
            // whatever was collected, possibly nothing.
            Logging.DebugBegan();
            //FileMonitor名一覧
            ArrayList filemonitors = new ArrayList();
            DataSet dsSetting = new DataSet();

            try
            {
                // XMLファイルの内容を取得
                dsSetting = this.InitialSetting();
                // The boolean result is not checked; after a failed read the table stays empty and
                // the list comes back empty.
                GetSettingList(dsSetting, false, false);

                // Tables[0] is the settings table created by InitialSetting.
                DataTable dt = dsSetting.Tables[0];
                //フロー取り出し用
                string Flow_data = string.Empty;

                string strWhere = string.Empty;


                //フローが空かどうかのチェックで分岐する。

                if (string.IsNullOrEmpty(flow))
                {
                    // Without a flow the rows are chosen by protocol, user and file input name,
                    // the columns that identify box rows.
                    strWhere = Utility.QualifyWhereCondition(
                    "Protocol = '{0}' AND User = '{1}' AND File = '{2}'",
                    new string[] { protocol, user, file });
                }
                else
                {

                    // 指定されたフロー＆ファイル入力のみフィルタリング
                    strWhere = Utility.QualifyWhereCondition(
                        "Protocol = '{0}' AND Flow = '{1}'",
                        new string[] { protocol, flow });

                }


                // The filter is built by Utility.QualifyWhereCondition from the template chosen
                // above.
                DataRow[] dr_ary = dt.Select(strWhere);
                foreach (DataRow dr in dr_ary)
                {
                    // Each matching row adds its FileMonitor value as the raw column object, in
                    // table order; duplicates are kept.
                    filemonitors.Add(dr["FileMonitor"]);

                }
            }
            catch (Exception err)
            {
                // Only logged; the caller gets the names collected before the failure.
                Logging.DebugException(err);
            }

            return filemonitors;
        }

        /// <summary>
        /// FileMonitor設定情報を設定する
        /// </summary>
        /// <param name="dsSetting">設定するデータセット</param>
        /// <returns>設定成功：true、設定失敗：false</returns>
        public bool SetSettingList(DataSet dsSetting)
        {
            // Hands the DataSet to the data-access Setting class for writing; Save passes the full
            // merged list. Exceptions are passed on to the caller, so true is the only value this
            // method returns.
            Logging.DebugBegan();
            bool blCheck = false;

            // 配信パス設定情報を設定します
            Privano.Neo.FileMonitor.Da.Setting da = new Privano.Neo.FileMonitor.Da.Setting();
            try
            {
                da.Write(dsSetting);
                blCheck = true;
            }
            catch (Exception err)
            {
                throw err;
            }
            return blCheck;
        }

        /// <summary>
        /// schema_checkメソッド警告：XMLのフォーマットを確認する
        /// </summary>
        public bool CheckXml()
        {
            // Runs the XSD check on the settings file and returns false if any schema error was
            // collected.
            Logging.DebugBegan();

            bool check = true;

            // createErrorList replaces the shared errorList before the check, so earlier errors on
            // this instance are dropped and only schema errors from this run are counted.
            errorList = createErrorList();

            //XML Schema チェック
            this.checkXmlSchema();

            if (errorList != null && 0 < errorList.Count)
                check = false;

            return check;
        }

        /// <summary>
        /// schema_checkメソッド警告：XMLのフォーマットを確認する
        /// </summary>
        public ErrorList CheckSchema()
        {
            // Same check as CheckXml, returning the collected schema errors instead of a flag.
            Logging.DebugBegan();
            this.CheckXml();

            return errorList;

        }

        /// <summary>
        /// CheckValMethod警告：入力したパラメータの有効性チェックを行う
        /// </summary>
        /// <param name="dsSetting">入力値チェックをしたいデータセット</param>
        public ErrorList CheckValidation(DataSet dsSetting, bool bIsEntryCheck)
        {
            // Validates every row of dsSetting and returns a new ErrorList with the errors found;
            // errorList is recreated and cleared first, so errors collected earlier on this
            // instance are lost. The flow index from AfpDa.CheckIndex is read once per call and
            // shared by all rows.
            Logging.DebugBegan();
            //エラーチェック戻り値用
            ErrorList erroList = new ErrorList();

            //フロー情報
            errorList = createErrorList();

            // フロー情報更新のための、フロー情報データの取得           
            System.Xml.Linq.XDocument IndexXml = (new Privano.Neo.Afp.DataAccess.AfpDa()).CheckIndex();

            //エラーリスト
            errorList.Clear();


            // Appends errors to errorList and rewrites dsSetting in place with the normalized, and
            // possibly filtered, rows.
            this.checkFileMonitorSetting(dsSetting, IndexXml, bIsEntryCheck);

            if (errorList != null && 0 < errorList.Count)
            {
                // The returned list is a separate collection holding the same ErrorInfo entries as
                // errorList.
                erroList.AddRange(errorList);
            }

            // 解放
            IndexXml = null;

            return erroList;
        }

        #endregion Public Methods

        #region Private Methods
        /// <summary>
        ///  CheckValidation処理で使われるタートの入力値チェックを行う
        /// </summary>
        /// <param name="dsSetting">入力値チェックをしたいデータ抽出元</param>
        /// <param name="flowIndex">入力値チェックをしたいデータ</param>
        private void checkFileMonitorSetting(DataSet dsSetting, XDocument flowIndex, bool bIsEntryCheck)
        {
            // Checks each row in table order and builds dsWork, a copy of the rows checked so far;
            // the duplicate-name and path checks compare a row only with rows already in dsWork,
            // so of two clashing rows the later one is flagged. With bIsEntryCheck every row goes
            // into dsWork, otherwise only rows without errors. At the end dsSetting is cleared and
            // refilled from dsWork.
            Logging.DebugBegan();

            //本エラーコード用
            string errorCode = string.Empty;

            //本エラー場所用
            string errStart = string.Empty;

            //本エラー理由用
            string errMessage = string.Empty;

            //対象項目
            string errTargetItem = string.Empty;

            //プロトコル取り出し用
            string Protocol = string.Empty;

            //フロー取り出し用
            string Flow = string.Empty;

            //ユーザー取り出し用
            string User = string.Empty;

            //ファイル名取り出し用
            string File = string.Empty;

            //FileMonitor名取り出し用
            string FileMonitor = string.Empty;

            //チェック保存用ロジック(有り、true、無い、false)
            bool blCheck = false;

            // Empty DataSet with the same layout, filled one row at the end of each pass of the
            // loop below.
            DataSet dsWork = this.InitialSetting();

            try
            {
                //パスをチェックする時に使う
                String Path = string.Empty;

                //入力チェックを実施するかの判定
                BusinessLogics.IsEntryCheck = bIsEntryCheck;

                //フロー情報の基幹の名前取得用
                SettingEntities SettingEntities = new SettingEntities();

                foreach (DataRow row in dsSetting.Tables[0].Rows)
                {
                    // blCheck records whether this row produced any error; with entry check off it
                    // decides whether the row is kept.
                    blCheck = false;

                    // The values are copied before the row is normalized below, so these locals
                    // keep the original flow and file input even after the row's columns are
                    // cleared.
                    Protocol = row[0].ToString();
                    Flow = row[1].ToString();
                    User = row[2].ToString();
                    File = row[3].ToString();
                    FileMonitor = row[4].ToString();

                    //エラーの時に出すフローの情報名称取得
                    string FlowName = this.GetFlowName(Flow, User, File);


                    //プロトコル未入力チェック
                    if (string.IsNullOrEmpty(Protocol))
                    {
                        // 10205101 is the code this method uses for every empty required field;
                        // the third message argument names the field.
                        errorCode = "10205101";
                        errStart = "Protocol";
                        errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });

                        //エラーリストに書き込み
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { errStart }));

                        //FileMonitor名：にプロトコルが入っていません。
                        BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                        blCheck = true;
                    }
                    else if (!Protocol.ToLower().Equals("none"))
                    {
                        //ユーザ未入力チェック
                        if (string.IsNullOrEmpty(User))
                        {
                            // For any protocol other than "none" (in any letter case) a user is
                            // required, and the NoFileOfFlow value counts as missing just like an
                            // empty string; for "none" both user checks are skipped.
                            errorCode = "10205101";
                            errStart = "User";
                            errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                            errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { errStart }));
                            //フロー名：にユーザが入力されていません。
                            BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                            blCheck = true;
                        }
                        else if (User.Equals(Statements.NoFileOfFlow.ToString()))
                        {
                            errorCode = "10205101";
                            errStart = "User";
                            errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                            errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { errStart }));
                            //フロー名：にユーザが入力されていません。
                            BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                            blCheck = true;
                        }
                    }

                    //フローかボックスかの判定処理
                    if (File.ToUpper().Equals("BOX"))
                    {
                        //ボックス指定時はフロー名を空にする
                        row[1] = string.Empty;

                        // For box rows the flow column has just been cleared in the row itself, so
                        // it is stored empty; the user checks below run only when a user is given.
                        if (!string.IsNullOrEmpty(User))
                        {
                            //ユーザ指定不正文字列チェック

                            if (containsProhibitedCharacters(User))
                            {
                                // A box user with prohibited characters gets 10205112; only
                                // otherwise is the user looked up.
                                errorCode = "10205112";
                                errStart = "User";
                                errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, User });
                                errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { errStart }));
                                //フロー名：のユーザ：XXXXXXXXXXに禁則文字が入っています。
                                BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                                blCheck = true;
                            }
                            else
                            {
                                //ユーザ存在チェック
                                if (!Common.IsExistJXUser(User))
                                {
                                    // Box users are looked up through Common.IsExistJXUser rather
                                    // than the flow index used for flow rows.
                                    errorCode = "10204153";
                                    errStart = "User";
                                    errMessage = getErrorMessages(errorCode, new string[] { User, FileMonitor });
                                    errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));
                                    //ユーザ：XXXXXXXXXXが存在していません。
                                    BusinessLogics.PutError(errorCode, new string[] { User, FileMonitor, errStart });

                                    blCheck = true;
                                }
                            }
                        }
                    }
                    else
                    {
                        //フロー指定時はファイル入力名を空にする
                        row[3] = string.Empty;

                        //フローが未入力チェック
                        if (string.IsNullOrEmpty(Flow))
                        {
                            // Non-box rows have just had the file input column cleared; the flow
                            // is then required and must be free of prohibited characters.
                            errorCode = "10205101";
                            errStart = "Flow";
                            errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                            errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { errStart }));
                            //   フロー名： にフロー名が入っていません。
                            BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                            blCheck = true;
                        }
                        else if (containsProhibitedCharacters(Flow))
                        {
                            errorCode = "10205111";
                            errStart = "Flow";
                            errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                            errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { errStart }));
                            //フロー名：のフロー名に禁則文字が入っています。 
                            BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                            blCheck = true;
                        }

                        //ユーザ存在チェック
                        if (!IsExistUser(flowIndex, User))
                        {
                            // The user must appear as the User of at least one Setting in the flow
                            // index, unless it is the NoFileOfFlow value; this runs even when the
                            // flow failed above.
                            errorCode = "10205153";
                            errStart = "User";
                            errMessage = getErrorMessages(errorCode, new string[] { User, FileMonitor });
                            errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));
                            //ユーザ：XXXXXXXXXXが存在していません。
                            BusinessLogics.PutError(errorCode, new string[] { User, FileMonitor, errStart });

                            blCheck = true;
                        }
                    }

                    //フロー存在チェック
                    if (!IsExistFlow(flowIndex, Flow))
                    {
                        // Runs for every row, box or not, using the local Flow read before any
                        // column was cleared; an empty Flow passes, and only when the flow exists
                        // is the pairing of flow and user checked.
                        errorCode = "10205152";
                        errStart = "Flow";
                        errMessage = getErrorMessages(errorCode, new string[] { Flow, FileMonitor });
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));
                        // フロー：XXXXXXXXXXが存在していません。
                        BusinessLogics.PutError(errorCode, new string[] { Flow, FileMonitor, errStart });

                        blCheck = true;
                    }
                    else if (!IsCheckValidateFlow(flowIndex, User, File, Flow))
                    {
                        // For a named user the index must hold one Setting with this Name and User
                        // together; error 10205155 carries flow, FileMonitor name and user.
                        errorCode = "10205155";
                        errStart = "Flow";
                        errMessage = getErrorMessages(errorCode, new string[] { Flow, FileMonitor, User });
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));
                        //フロー：XXXXXXXXXXのユーザ設定が一致しません。
                        BusinessLogics.PutError(errorCode, new string[] { Flow, FileMonitor, User });

                        blCheck = true;
                    }

                    //FileMonitor名未入力チェック
                    if (string.IsNullOrEmpty(FileMonitor))
                    {
                        // A missing FileMonitor name gives 10205101, prohibited characters give
                        // 10205109.
                        errorCode = "10205101";
                        errStart = "FileMonitor";
                        errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                        //フロー名：のFileMonitor名が入力されていません。
                        BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                        blCheck = true;
                    }
                    //FileMonitor名不正文字列チェック
                    else if (containsProhibitedCharacters(FileMonitor))
                    {
                        errorCode = "10205109";
                        errStart = "FileMonitor";
                        errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor });
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                        //フロー名：のFileMonitor名にに禁則文字が入っています。
                        BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                        blCheck = true;
                    }

                    // Runs even when the name failed above. Since dsWork holds only earlier rows,
                    // of two rows with the same key the first passes and the second gets 10205151.
                    if (!checkDuplicateFileMonitor(dsWork, Protocol, Flow, User, File, FileMonitor))
                    {

                        errorCode = "10205151";
                        errStart = "FileMonitor";
                        errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));
                        //フロー名：のFileMonitor名(FileMonitor名)は既に存在しています。（ファイル入力名／ユーザ：XXXXXXXXXX、プロトコル：XXXXXXXXXX）
                        BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });


                        blCheck = true;

                    }


                    //有効／無効設定未入力チェック
                    errStart = row[5].ToString();

                    // errStart first holds the column 5 value and only becomes the field label
                    // "IsActive" when that value is empty.
                    if (string.IsNullOrEmpty(errStart))
                    {
                        errorCode = "10205101";
                        errStart = "IsActive";
                        errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                        //フロー名：のFileMonitor名:有効／無効設定が入力されていません。
                        BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                        blCheck = true;
                    }

                    //対象未入力チェック
                    errTargetItem = row[6].ToString();

                    // Column 6 is the target; the path in column 7 is checked for "File" and
                    // "Folder" only.
                    if (string.IsNullOrEmpty(errTargetItem))
                    {
                        errorCode = "10205101";
                        errStart = "Target";
                        errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                        //フロー名： のFileMonitor名に、対象が入力されてていません。
                        BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                        blCheck = true;
                    }
                    else
                    {
                        //パスの入力チェック
                        //パス中身取得検査用パス
                        Path = row[7].ToString();

                        // The switch is case-sensitive, so a target such as "file" gets no path
                        // checks.
                        switch (errTargetItem)
                        {
                            // File checks run in this order: empty, prohibited characters
                            // (IsFileNameCorrect), absolute path (IsAbsoluteFileCorrect), then
                            // overlap with earlier rows; only the first failure is reported, and
                            // checkFilePath writes its own code through the ref argument.
                            case "File":
                                if (string.IsNullOrEmpty(Path))
                                {
                                    errorCode = "10205101";
                                    errStart = "FilePath";
                                    errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                                    errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                                    //フロー名： のFileMonitor名:ファイルパスが入力されていません。
                                    BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                                    blCheck = true;
                                }
                                else if (!this.IsFileNameCorrect(Path))
                                {
                                    errorCode = "10205111";
                                    errStart = "FilePath";
                                    errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, Path });
                                    errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                                    //フロー名： のファイルパスに禁則文字が入っています。
                                    BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, Path });

                                    blCheck = true;
                                }
                                else if (!this.IsAbsoluteFileCorrect(Path))
                                {
                                    errorCode = "10205113";
                                    errStart = "FilePath";
                                    errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, Path });
                                    errorList.Add(
                                        new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) })
                                    );

                                    //フロー名： のファイルパスが絶対パスになっていません。
                                    BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, Path });

                                    blCheck = true;
                                }
                                else if (!checkFilePath(errTargetItem, Path, dsWork, ref errorCode))
                                {
                                    // errorCode here is what checkFilePath wrote: 10205123 or
                                    // 10205124 for files.
                                    errStart = "FilePath";
                                    errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, Path });
                                    errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                                    //フロー名： のファイルパスが不正です。
                                    BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, Path });

                                    blCheck = true;
                                }

                                break;
                            // Folder checks follow the same order with their own codes: 10205110
                            // for prohibited characters, 10205112 for a relative path, and
                            // 10205120, 10205121 or 10205122 from checkFilePath.
                            case "Folder":
                                if (string.IsNullOrEmpty(Path))
                                {
                                    errorCode = "10205101";
                                    errStart = "FolderPath";
                                    errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                                    errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                                    //フロー名： のFileMonitor名:監視フォルダが入力されていません。
                                    BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                                    blCheck = true;
                                }
                                else if (!this.IsFileNameCorrect(Path))
                                {
                                    errorCode = "10205110";
                                    errStart = "FolderPath";
                                    errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, Path });
                                    errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                                    //フロー名： の監視フォルダに禁則文字が入っています。
                                    BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, Path });

                                    blCheck = true;
                                }
                                else if (!this.IsAbsoluteFileCorrect(Path))
                                {
                                    errorCode = "10205112";
                                    errStart = "FolderPath";
                                    errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, Path });
                                    errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                                    //フロー名： の監視フォルダが絶対パスになっていません。
                                    BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, Path });

                                    blCheck = true;
                                }
                                else if (!checkFilePath(errTargetItem, Path, dsWork, ref errorCode))
                                {
                                    errStart = "FolderPath";
                                    errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, Path });
                                    errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                                    //フロー名： の監視フォルダが不正です。
                                    BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, Path });

                                    blCheck = true;
                                }

                                break;
                            default:
                                break;
                        }

                    }

                    //ファイル判定タイミング（ファイルの作成日時、ファイルのタイムスタンプ、ファイルの存在のみ）
                    errStart = row[8].ToString();
                    // Column 8 must be non-empty; it is reported as IsInputFile.
                    if (string.IsNullOrEmpty(errStart))
                    {
                        errorCode = "10205101";
                        errStart = "IsInputFile";
                        errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                        //フロー名： のFileMonitor名:ファイル判定タイミングが入力されてていません。
                        BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                        blCheck = true;
                    }


                    //受信契機（Start、Finish）
                    errStart = row[9].ToString();
                    // Column 9 is the receive type: EDI rows may not use "Start" and AFP rows must
                    // use it, both reported as 10205156 with protocol and user in the message;
                    // other protocols accept any non-empty value.
                    if (string.IsNullOrEmpty(errStart))
                    {
                        errorCode = "10205101";
                        errStart = "ReceiveType";
                        errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                        //フロー名： のFileMonitor名:受信契機が入力されていません。
                        BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                        blCheck = true;
                    }
                    else
                    {
                        // Protocol is compared case-sensitively with the names of the
                        // Common.Protocol values.
                        if (Protocol.Equals(Common.Protocol.EDI.ToString()))
                        {
                            if (errStart.Equals("Start"))
                            {
                                errorCode = "10205156";
                                errStart = "ReceiveType";
                                errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, Protocol, User, errStart });
                                errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                                //フロー名：のFileMonitor名：プロトコル（ユーザ）の受信契機に「Start」は指定できません。
                                BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, Protocol, User, errStart });

                                blCheck = true;
                            }
                        }
                        else if (Protocol.Equals(Common.Protocol.AFP.ToString()))
                        {
                            if (!errStart.Equals("Start"))
                            {
                                errorCode = "10205156";
                                errStart = "ReceiveType";
                                errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, Protocol, User, errStart });
                                errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                                //フロー名：のFileMonitor名：プロトコル（ユーザ）の受信契機に「Start」以外は指定できません。
                                BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, Protocol, User, errStart });


                                blCheck = true;
                            }
                        }
                    }

                    //エラー設定未入力チェック
                    errStart = row[10].ToString();
                    // Column 10, reported as ErrorSettings, must be non-empty.
                    if (string.IsNullOrEmpty(errStart))
                    {
                        errorCode = "10205101";
                        errStart = "ErrorSettings";
                        errMessage = getErrorMessages(errorCode, new string[] { FlowName, FileMonitor, errStart });
                        errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { getControlName(SettingEntities, errStart) }));

                        //フロー名： のFileMonitor名:エラー設定が入力されていません
                        BusinessLogics.PutError(errorCode, new string[] { FlowName, FileMonitor, errStart });

                        blCheck = true;
                    }

                    // With entry check on the row is kept even with errors, so the whole set
                    // returns to the caller and later rows are still compared with it; with it off
                    // only rows without errors are kept, which drops failing rows from dsSetting.
                    if (bIsEntryCheck)
                        dsWork.Tables[0].ImportRow(row);
                    else if (!blCheck)
                        dsWork.Tables[0].ImportRow(row);
                }
            }
            catch (Exception err)
            {
                // An unexpected exception ends the loop; the rows processed so far still replace
                // dsSetting below.
                errorCode = "10205053";
                errMessage = getErrorMessages(errorCode, new string[] { err.Message });
                errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[0]));
                BusinessLogics.PutError(errorCode, new string[] { err.Message });
            }

            // Clearing then merging puts the work copy, with its cleared flow or file input
            // columns, back into the caller's DataSet; Save relies on this when it merges and
            // writes dsTranSetting.
            dsSetting.Clear();
            dsSetting.Merge(dsWork);
        }
        /// <summary>
        ///  FileMonitor設定情報データセットを初期化する　FileMonitor設定情報を管理するテーブル、カラムを作成を作る
        /// </summary>
        /// <returns>FileMonitor設定情報データセット</returns>
        public DataSet InitialSetting()
        {
            // Each call creates a new DataSet from the data-access Setting class, so callers get
            // independent tables.
            Privano.Neo.FileMonitor.Da.Setting da = new Privano.Neo.FileMonitor.Da.Setting();
            return da.CreateSetting();
        }

        /// <summary>
        /// 画面表示用フロー名を取得する
        /// 対象は全て画面表示時のフロー名
        /// </summary>
        /// <param name="flow">フロー(フロー表示時のフロー名)</param>
        /// <param name="user">ユーザ名</param>
        /// <param name="file">ファイル名</param>
        /// <returns>フロー名（File=Boxなら"<ユーザ名> その他"≒ボックス表示，それ以外フロー名）</returns>
        public string GetFlowName(string flow, string user, string file)
        {
            // Example: flow "F1", user "u1" and file "Box" give "<u1> " followed by
            // Statements.FlowBox; file "input" gives "F1". The box test ignores letter case.
            string flowName = string.Empty;

            if (file.ToUpper().Equals("BOX"))
            {
                flowName = "<" + user + "> " + Statements.FlowBox;
            }
            else
            {
                flowName = flow;
            }

            return flowName;
        }

        #region XMLスキーマチェック用
        //XML事前チェック用
        private void checkXmlSchema()
        {
            // Validates the settings file against the XSD read from the resource "SettingXsdPath";
            // errors reach errorList through checkEverySchemaError, and reading to the end drives
            // validation over the whole document.
            Logging.DebugBegan();

            string errStart = string.Empty;

            //スキーマーチェック用の変数
            System.Xml.Schema.XmlSchemaSet myschema = new XmlSchemaSet();

            //XSDファイルの位置
            using (Stream fileStreem = Privano.Neo.FileMonitor.Da.Utility.GetResourceStream("SettingXsdPath"))
            {
                using (XmlReader r = XmlReader.Create(fileStreem))
                {
                    // Exceptions from loading the schema or reading the file are swallowed below,
                    // adding no error, so CheckXml then reports success unless the handler already
                    // recorded errors.
                    try
                    {
                        //全てのスキーマを読み込む
                        myschema.Add(null, r);

                        XmlReaderSettings set = new XmlReaderSettings();

                        //検証をスキーマで行う
                        set.ValidationType = ValidationType.Schema;

                        //XMLのXSD(テンプレ)を読み込む
                        set.Schemas = myschema;

                        // The file checked lies under the executing assembly's folder, joined from
                        // SETTING_PATH_FILEMONITOR and FILENAME_FILEMONITOR_SETTING.
                        set.ValidationEventHandler += new ValidationEventHandler(checkEverySchemaError);

                        //この中が検査対象
                        using (XmlReader read = XmlReader.Create(System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) + "\\" + Privano.Neo.FileMonitor.Da.Utility.SETTING_PATH_FILEMONITOR + "\\" + Privano.Neo.FileMonitor.Da.Utility.FILENAME_FILEMONITOR_SETTING, set))
                        {
                            //検証後の全国表示処理
                            while (read.Read()) { }
                        }

                    }
                    catch (Exception)
                    {

                        //エラーは追記しない。失敗はXMLを直すのが目的な為
                    }
                }
            }
        }
        #endregion XMLスキーマチェック用

        /// <summary>
        /// ライセンスが違法かチェックする
        /// </summary>
        /// <returns>true:正常、false:異常</returns>
        public bool CheckExpiration()
        {
            // Returns false when the license period is exceeded, after adding 10205055 to
            // errorList and reporting it through BusinessLogic.putError.
            Logging.DebugBegan();
            bool result = true;
            string errStart = "License";

            // 終了日取得
            DateTime dt = this.GetLastUpdated();
            // GetLastUpdated returns MaxValue when the settings file is missing or its info cannot
            // be read, and the check is then skipped, so a save with no stored file passes.
            if (System.DateTime.MaxValue == dt)
            {
                // エラーは起きません
                return true;
            }

            // チェック実行
            if (this.IsLicenseExpired(dt))
            {
                //※ フロー設定からの呼び出し対応のため、以下の対応実施
                Privano.Neo.Base.BusinessLogics.BusinessLogic.isEntryCheck = false;

                string errorCode = "10205055";
                string errMessage = this.getErrorMessages(errorCode, new string[] { string.Empty });
                errorList.Add(new ErrorInfo(string.Empty, errMessage, errorCode, string.Empty, string.Empty, new string[] { errStart }));

                //規定期間を超えていますので、登録できません。
                //※ フロー設定からの呼び出し対応のため、以下の対応に変更
                Privano.Neo.Base.BusinessLogics.BusinessLogic.putError(errorCode, new string[] { string.Empty });
                result = false;
            }

            return result;
        }

        /// <summary>
        /// FileMonitor名が同一フロー上であるかのチェック
        /// </summary>
        /// <param name="dsCheck">FileMonitor名チェック用＿　整合チェック後のデータセット</param>
        /// <param name="protocol">プロトコル</param>
        /// <param name="Flow">フロー</param>
        /// <param name="User">ユーザ名</param>
        /// <param name="File">ファイル名</param>
        /// <param name="filemonitor">FileMonitor名</param>
        /// <returns></returns>
        bool checkDuplicateFileMonitor(DataSet dsCheck, string protocol, string Flow, string User, string File, string filemonitor)
        {
            //戻り値TrueでOK
            bool checkFlg = true;

            // Returns false when dsCheck already holds a row with the same protocol, flow, user,
            // file input and FileMonitor name. Rows found by the Select are confirmed by an
            // upper-case comparison of flow, user and name; protocol and file input are matched by
            // the Select alone.
            DataTable dt = dsCheck.Tables[0];

            string strWhere = Utility.QualifyWhereCondition(
               "Protocol = '{0}' And Flow = '{1}' And User = '{2}' And File = '{3}' And FileMonitor = '{4}'",
               new string[] { protocol, Flow, User, File, filemonitor }
            );


            // 覚書：※※※プロトコル＆フロー＆ユーザ＆ファイル入力＆FileMonitor名は、必ず一意でなくてはならないことに注意！！※※※
            // なぜなら、配信パス設定を更新するとき、プロトコルFile or FTPはフロー＆ユーザ＆ファイル入力の完全一致で検索するから


            DataRow[] dr_ary = dt.Select(strWhere);

            if (dr_ary.Length != 0)
            {

                foreach (DataRow tmpdr in dr_ary)
                {
                    //大文字小文字を区別せずに比較し、一致すればエラー
                    if (
                        Flow.ToUpper().Equals(tmpdr[1].ToString().ToUpper()) &&
                        User.ToUpper().Equals(tmpdr[2].ToString().ToUpper()) &&
                        filemonitor.ToUpper().Equals(tmpdr[4].ToString().ToUpper())
                      )

                    {
                        checkFlg = false;
                        break;
                    }
                }
            }

            // true means no earlier row in dsCheck uses this key.
            return checkFlg;
        }

        /// <summary>
        ///パス名がほかと被ってないかをチェック
        /// </summary>
        /// <param name="Target">監視フォルダかファイルか</param>
        /// <param name="path">パス文字列</param>
        /// <param name="dsWork">相手のDataSet</param>
        /// <param name="code">エラー発生時のエラーコード</param>
        /// <returns>false：存在しているのでエラー</returns>
        bool checkFilePath(string Target, string path, DataSet dsWork, ref string code)
        {
            //パスルートがあっているか比較に使うための私物化するもの
            string strRootPath = Path.GetPathRoot(path);

            //比較チェックするパスRootかどうかは別で処理する
            string strPath = string.Empty;

            // Returns false and sets code when path clashes with a monitored path already in
            // dsWork. A file must not be registered already and no folder target may equal its
            // directory or any ancestor; a folder must not be registered already, must not equal
            // or lie inside a monitored folder, and must not contain any registered path.
            DataTable dtCheck = dsWork.Tables[0];

            switch (Target)
            {
                case "File":

                    //Path４の場合は"ファイル名"をのぞいた"フォルダ"の部分に対してチェックを行う
                    strPath = Path.GetDirectoryName(path);

                    //パス比較：同一パスじゃないかのチェック
                    if (!this.checkEqualPath(dsWork.Tables[0], path, Target))
                    {
                        // 10205123: a File row with the same FilePath is already in dsWork.
                        code = "10205123";
                        return false;
                    }

                    //パスルートが一致するまで繰り返し処理を行う

                    while (true)
                    {

                        // Example for "C:\data\in\a.csv": strPath starts at "C:\data\in", then
                        // "C:\data", then "C:\", which equals the root from Path.GetPathRoot and
                        // ends the loop after it is checked; a folder target at any level gives
                        // 10205124.
                        if (!this.checkOnPath(dtCheck, strPath))
                        {
                            //そのルートなり親なりが下も手もないか確認
                            code = "10205124";
                            return false;
                        }


                        //下までチェック終了か
                        if (strPath.Equals(strRootPath))
                            break;

                        //上の階層へ移動
                        strPath = Path.GetDirectoryName(strPath);

                    }
                    break;

                case "Folder":

                    //Folderの場合はそのパスをそのままチェックする
                    //同一パスじゃないかのチェック
                    strPath = path;

                    // 10205120: a Folder row with the same path is already in dsWork.
                    if (!this.checkEqualPath(dsWork.Tables[0], path, Target))
                    {
                        code = "10205120";
                        return false;
                    }

                    //パスルートが一致するまで繰り返し処理を行う
                    while (true)
                    {
                        // Example for folder "C:\data\in": the loop checks "C:\data\in", "C:\data"
                        // and "C:\"; a folder target at any of them gives 10205121.
                        if (!this.checkOnPath(dtCheck, strPath))
                        {
                            //そのルートなり親なりが下も手もないか確認
                            code = "10205121";
                            return false;
                        }


                        //下までチェック終了か
                        if (strPath.Equals(strRootPath))
                            break;

                        //上の階層へ移動
                        strPath = Path.GetDirectoryName(strPath);

                    }


                    //パスルートが一致した上での上下の階層にフォルダの指定があるかのチェック
                    if (!this.checkUnderPath(dtCheck, path))
                    {
                        // 10205122: a row already in dsWork has a path that contains this folder
                        // path plus a separator, so something is registered beneath it.
                        code = "10205122";
                        return false;
                    }

                    break;
                default:
                    break;
            }

            // Reached when every check passed or the target is neither "File" nor "Folder".
            return true;
        }

        /// <summary>
        /// 監視フォルダまたはファイルパスの重複をチェックする
        /// </summary>
        /// <param name="dt">パスチェック用のバッファ</param>
        /// <param name="path">監視フォルダまたはファイルパス</param>
        /// <returns>フォルダまたはファイルパスが重複していたらFSLE</returns>
        private bool checkEqualPath(DataTable dt, String path, string Target)
        {
            // Returns false when dt has a row with this target and this path; column 7 is the
            // FilePath column named in the filter.
            String checking = string.Empty;

            //戻り値TrueでOK
            bool checkFlg = true;


            // 終了条件
            string strPathCheck = Utility.QualifyWhereCondition(
               "Target = '{0}' And FilePath = '{1}'",
               new string[] { Target, path }
           );

            // The Select finds candidates; the upper-case comparison below confirms each one.
            DataRow[] dr_ary = dt.Select(strPathCheck);

            if (dr_ary.Length != 0)
            {

                foreach (DataRow tmpdr in dr_ary)
                {

                    checking = tmpdr[7].ToString().ToUpper();

                    if (path.ToUpper().Equals(checking))
                    {
                        checkFlg = false;
                        break;
                    }
                }
            }

            return checkFlg;
        }

        /// <summary>
        /// 特定ルートの一階層分だけを比較する
        /// バッファ名から同一フォルダの指定が無いかをチェックする
        /// </summary>
        /// <param name="dt">パスチェック用のバッファ</param>
        /// <param name="path">検索対象の階層</param>
        /// <returns>下付近にフォルダが見つかった場合エラー</returns>
        private bool checkOnPath(DataTable dt, string path)
        {
            //戻り値TrueでOK
            bool checkFlg = true;

            // 終了条件
            string strPathCheck = Utility.QualifyWhereCondition(
                "Target = 'Folder' And FilePath = '{0}'",
                new string[] { path }
            );

            // Returns false when a Folder target row has exactly this path; checkFilePath calls it
            // once per ancestor level, so one call looks at one level only.
            DataRow[] dr_ary = dt.Select(strPathCheck);

            if (dr_ary.Length != 0)
            {

                foreach (DataRow tmpdr in dr_ary)
                {
                    String checking = tmpdr[7].ToString().ToUpper();

                    if (path.ToUpper().Equals(checking))
                    {
                        checkFlg = false;
                        break;
                    }

                }
            }

            return checkFlg;
        }

        /// <summary>
        /// パスルート名をチェックして下階層にフォルダがあるか比較する
        /// 完全なパスを指定されているかをチェックする
        /// </summary>
        /// <param name="dt">パスチェック用のバッファ</param>
        /// <param name="path">検索対象の階層</param>
        /// <returns>下付近にフォルダが見つかった場合エラー</returns>
        private bool checkUnderPath(DataTable dt, String path)
        {
            // Returns false when any row's column 7 contains path followed by a backslash,
            // ignoring letter case; File and Folder rows both count. The added separator keeps
            // "C:\temp\test2" from matching "C:\temp\test", and Contains accepts the text at any
            // position in the stored path.
            string checking = string.Empty;

            string root = string.Empty;

            //フルパスの文字列のみ対象としたいので\"を付け足して包含関係にあるかを確認する
            path = path + "\\";

            //戻り値TrueでOK
            bool checkFlg = true;

            foreach (DataRow tmpdr in dt.Rows)
            {
                // Every row of dt is scanned, whatever its target.
                checking = tmpdr[7].ToString();
                root = tmpdr[6].ToString();

                // Containsで包含関係を確かめる
                //簡単に書くと
                //C:\temp\test 
                //C:\ -> 上の階層になかったという意味でOK
                //c:\temp\test\sub ->　下の階層にあるからNG


                if (checking.ToUpper().Contains(path.ToUpper()))
                {
                    checkFlg = false;
                    break;
                }

            }


            return checkFlg;
        }

        /// <summary>
        /// XML内容チェックイベント格納用
        /// </summary>
        /// <param name="sender">発生地点</param>
        /// <param name="args">XMLチェック結果</param>
        private void checkEverySchemaError(object sender, ValidationEventArgs args)
        {
            // Validation callback: warnings are ignored, while each error is recorded with source
            // "XmlSchema" and code 10205053 and logged through PutError; it runs once per problem,
            // so one file can add many entries.
            Logging.DebugBegan();

            //警告は許す
            //XMLがスキーマをチェックしたとき

            if (args.Severity != XmlSeverityType.Warning)
            {
                errorList.Add(new ErrorInfo("XmlSchema", getErrorMessages("10205053", new string[] { args.Message }), "10205053", string.Empty, string.Empty, new string[0]));
                BusinessLogics.PutError("10205053", new string[] { args.Message });
            }
        }

        /// <summary>
        /// 終了日を取得する
        /// </summary>
        /// <returns>終了日</returns>
        private DateTime GetLastUpdated()
        {
            // Returns the last write time of the settings file, or DateTime.MaxValue when the file
            // is missing or its info cannot be read.
            Logging.DebugBegan();
            string strNeoRoot = Common.GetNeoRoot();
            // The path joins the folder from Common.GetNeoRoot with the same folder and file
            // constants that checkXmlSchema joins onto the assembly's folder.
            string location = string.Format(@"{0}\{1}\{2}", strNeoRoot, Privano.Neo.FileMonitor.Da.Utility.SETTING_PATH_FILEMONITOR, Privano.Neo.FileMonitor.Da.Utility.FILENAME_FILEMONITOR_SETTING);
            try
            {
                FileInfo fi = new FileInfo(location);
                if (!fi.Exists)
                {
                    return System.DateTime.MaxValue;
                }
                return fi.LastWriteTime;
            }
            catch (Exception err)
            {
                Logging.DebugException(err);
                return System.DateTime.MaxValue;
            }
        }

        /// <summary>
        /// ライセンスが違法かチェックする
        /// </summary>
        /// <param name="dt">終了日</param>
        /// <returns>違法判定結果</returns>
        private bool IsLicenseExpired(DateTime dt)
        {
            // With _licenseResult 1, expiration means the file's last write day is earlier than
            // the install day; both are turned into yyyyMMdd integers, so the time of day is
            // ignored and the same day does not count. Values above 1 count as expired without any
            // date, values below 1 skip the check.
            Logging.DebugBegan();
            bool result = false;

            this.GetLicense();
            if (_licenseResult >= 1)
            {
                // LICENSE_OPTION_MODE 日付
                if (this._licenseResult == LICENSE_OPTION_MODE)
                {
                    // 終了日＜インストール日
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

        /// <summary>
        /// ライセンスの有効期限を取得する
        /// </summary>
        private void GetLicense()
        {
            // Stores the license API result in _licenseResult; on an exception the error is logged
            // and the previous value stays.
            Logging.DebugBegan();
            try
            {
                License neoLicense = new License();
                int days = 0;
                this._licenseResult = neoLicense.GetLicenseInformation(LICENSE_ENABLE_MAX, out days);
            }
            catch (Exception err)
            {
                Logging.DebugException(err);
            }
        }

        /// <summary>
        /// インストール日を取得する
        /// </summary>
        /// <returns>インストール日</returns>
        private DateTime GetInstallDate()
        {
            // Reads the "InstallDate" system setting. An empty or unparsable value yields
            // DateTime.MinValue, and no day is earlier than that, so IsLicenseExpired does not
            // flag expiration in that case.
            Logging.DebugBegan();
            string result = getSystemSettingData("InstallDate");
            if (result.Equals(string.Empty))
            {
                return System.DateTime.MinValue;
            }
            DateTime installDate = System.DateTime.MinValue;
            DateTime.TryParse(result, out installDate);
            return installDate;
        }

        /// <summary>
        /// Returns the SettingValue of the first row in the common system-settings table whose
        /// SettingName equals key, or an empty string when there is none.
        /// </summary>
        private static string getSystemSettingData(string key)
        {
            Logging.DebugBegan();
            // GetCommon().DataTableSystemSettings supplies the name and value pairs; the filter
            // picks rows by SettingName.
            DataView dv = new DataView(GetCommon().DataTableSystemSettings);
            dv.RowFilter = Utility.QualifyWhereCondition("SettingName = '{0}'", new string[] { key });
            string result = string.Empty;
            foreach (DataRowView v in dv)
            {
                // The first match wins; the break stops after one row.
                result = (string)v["SettingValue"];
                break;
            }
            dv.Dispose();
            return result;
        }

        /// <summary>
        /// The NoFileOfFlow value passes without lookup; any other user must equal,
        /// case-sensitively, the User child of some Setting under the index's Settings root.
        /// </summary>
        private bool IsExistUser(XDocument flowIndex, string user)
        {
            bool existFlag = false;
            if (user.Equals(Statements.NoFileOfFlow.ToString()))
            {
                existFlag = true;
            }
            // Edit Or New
            else if (0 < flowIndex.Element("Settings").Elements("Setting").Where(c => c.Element("User").Value.Equals(user)).Count())
            {
                existFlag = true;
            }
            return existFlag;
        }

        /// <summary>
        /// An empty flow passes; otherwise a Setting whose Name equals flow exactly must exist in
        /// the index.
        /// </summary>
        private bool IsExistFlow(XDocument flowIndex, string flow)
        {
            bool existFlag = false;
            if (string.IsNullOrEmpty(flow))
            {
                existFlag = true;
            }
            else if (0 < flowIndex.Element("Settings").Elements("Setting").Where(c => c.Element("Name").Value.Equals(flow)).Count())
            {
                existFlag = true;
            }
            return existFlag;
        }

        /// <summary>
        /// Confirms the flow belongs to the user. An empty flow and a box file input pass; with the
        /// NoFileOfFlow user only the flow name must exist; otherwise one Setting must carry both
        /// this Name and this User.
        /// </summary>
        private bool IsCheckValidateFlow(XDocument flowIndex, string user, string file, string flow)
        {
            bool existFlag = false;
            if (string.IsNullOrEmpty(flow))
            {
                existFlag = true;
            }
            else if (file.ToUpper().Equals("BOX"))
            {
                existFlag = true;
            }
            else if (Statements.NoFileOfFlow.Equals(user))
            {
                if (0 < flowIndex.Element("Settings").Elements("Setting").Where(c => c.Element("Name").Value.Equals(flow)).Count())
                {
                    existFlag = true;
                }
            }
            else
            {
                if (0 < flowIndex.Element("Settings").Elements("Setting").Where(c => c.Element("Name").Value.Equals(flow)
                    && c.Element("User").Value.Equals(user)).Count())
                {
                    existFlag = true;
                }
            }
            return existFlag;
        }

        /// <summary>
        /// ファイルモニタ設定情報を複写する
        /// </summary>
        /// <param name="entity">コピー元</param>
        /// <returns>コピー結果</returns>
        public SettingEntities Copy(SettingEntities entity)
        {
            // DataSet.Copy copies table layout and rows, so edits to the copy leave the source
            // entity's DataSet untouched.
            return new SettingEntities(((DataSet)entity.GetSource()).Copy());
        }

        /// <summary>
        /// RelationIDを登録する
        /// </summary>
        /// <param name="relationId">relationId</param>
        public void SetRelationID(string relationId)
        {
            // The id is stored in the static BusinessLogics.RelationID property, not on this
            // instance.
            BusinessLogics.RelationID = relationId;
        }

        #endregion Private Methods
    }
}
