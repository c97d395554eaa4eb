/*
 * Holds the shared plumbing for the schedule business logic: static logging helpers, checks on
 * names and paths, and DataSet/DataTable helpers that build the schedule list display, row filters
 * and sorted tables. The logging helpers share one static Logging instance in _log. Each helper
 * first fills the operation or execution fields on it and then appends a record. PutEndExecution
 * only fills fields on whatever _log already holds, so an earlier call must have set it. Static
 * state (_common, _log, RelationID, IsEntryCheck) is shared by every instance, so a value set by
 * one instance affects all the others. The display helpers read setting rows by the ordinal
 * positions in the nested column enums and convert stored codes into resource text.
 */
using System;
using System.Data;
using System.Linq;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.Schedule.Biz.Entities;
using Privano.Neo.Schedule.Da;
using System.Xml;
using System.IO;

namespace Privano.Neo.Schedule.Biz {
    /// <summary>
    /// ビジネスロジッククラス
    /// Neoビジネスロジック用 データアクセスロジックで共通で使用する処理を実装する
    /// </summary>
    public class BusinessLogics : Privano.Neo.Base.BusinessLogics.BusinessLogic {
        /// <summary>
        /// Created lazily by GetCommon and then reused by every instance, so settings are loaded
        /// only once.
        /// </summary>
        private static Common _common;
        private static Logging _log;
        /// <summary>
        /// Set to the operation time after each successful append; a failed append leaves the
        /// previous value.
        /// </summary>
        private static DateTime _lastLogDateTime;
        /// <summary>
        /// When true, PutError writes nothing and getErrorMessages leaves out the variable part of
        /// a message.
        /// </summary>
        private static Boolean _isEntryCheck;

        /// <summary>
        /// putOperation copies this into every plain operation record; the start, end and error
        /// helpers take their own relation id as a parameter instead.
        /// </summary>
        private static string _RelationID;

        /// <summary>
        /// Per-instance error list, created or emptied by createErrorList.
        /// </summary>
        protected ErrorList errorList;

        public static Boolean IsEntryCheck { get { return _isEntryCheck; } set { _isEntryCheck = value; } }

        /// <summary>
        /// 連携ID
        /// </summary>
        public static string RelationID { get { return _RelationID; } set { _RelationID = value; } }

        /// <summary>
        /// システムで禁止している文字
        /// パスは「\ /」やその他の文字を使用可能。
        /// ファイル名でより制限をつける(ファイル名は「\ / :*?|<>」が使用不可となっている)。
        /// </summary>
        protected readonly string prohibitedCharactersOnName = @"\/:*?""<>|&";

        //Trimで空白文字チェックに使用する文字の配列
        private readonly char[] WhiteSpaceCollapse = " 　\r\n\t".ToCharArray();

        #region コンストラクタ
        /// <summary>
        /// errorList is still null here, so createErrorList builds a new list instead of clearing
        /// an old one.
        /// </summary>
        public BusinessLogics() {
            this.errorList = createErrorList();
            // RelationID is static, so creating any instance clears the relation id for all
            // logging that follows.
            RelationID = string.Empty;
        }
        #endregion

        /// <summary>
        /// 共通処理を提供するクラスを新規生成し、設定情報を取得して返却する
        /// </summary>
        /// <returns></returns>
        public static Common GetCommon() {
            // On the first call the instance is fetched and its settings are read with GetSetting;
            // later calls return the cached object without reloading.
            if (_common == null) {
                _common = Common.GetInstance();
                _common.GetSetting();
            }
            return _common;
        }

        #region ログ出力用設定
        /// <summary>
        /// Returns whatever _log already holds (possibly the base class log assigned by PutInfo and
        /// the others) and creates a new Logging only when it is null.
        /// </summary>
        public static Logging Log { get { if (_log == null) { _log = new Logging(); } return _log; } private set { _log = value; } }

        //エラーログ要求：スケジュール記事
        public static void PutStartError(string user, string relationId, string id, DateTime scheduleDatetime, params string[] variables) {
            Logging.DebugBegan();
            // log is the base class's static log, the same instance PutInfo reads by its full
            // name, so start records go through the base logger.
            _log = log;
            _log.ProtcolOrFunction = string.Empty;
            _log.RelationID = relationId;
            // ステータス エラーを設定
            _log.OperationStatus = Logging.OperationStatusType.LogStatusError;
            _log.OperationDatetime = DateTime.Now;
            _log.OperationID = id;
            try {
                // The append goes to the private log with the scheduled date text as its second
                // argument.
                _log.OperationAppend(Logging.StarterType.PrivateLog, String.Format("{0:yyyy/MM/dd}", scheduleDatetime.ToString()), variables);
                _lastLogDateTime = _log.OperationDatetime;
            } catch (Exception ex) {
                Logging.DebugException(ex);
                throw ex;
            }
            // Reached only after a successful append; when the append throws, _log keeps this
            // relation id.
            _log.RelationID = string.Empty;
        }

        //開始ログ要求：スケジュール記事
        public static void PutStartLog(string user, string relationId, string id, DateTime scheduleDatetime, params string[] variables) {
            Logging.DebugBegan();
            _log = log;
            _log.ProtcolOrFunction = string.Empty;
            _log.RelationID = relationId;

            // ステータス 情報を設定
            _log.OperationStatus = Logging.OperationStatusType.LogStatusInfo;
            _log.OperationDatetime = DateTime.Now;
            _log.OperationID = id;
            try {
                _log.OperationAppend(Logging.StarterType.PrivateLog, String.Format("{0:yyyy/MM/dd}", scheduleDatetime.ToString()), variables);
                _lastLogDateTime = _log.OperationDatetime;
                _log.RelationID = string.Empty;
            } catch (Exception ex) {
                Logging.DebugException(ex);
                throw ex;
            }
        }

        //終了ログ要求

        /// <summary>
        /// 実行終了ログ
        /// </summary>
        /// <param name="id"></param>
        /// <param name="variables"></param>
        public static void PutEndExecution(string relationId, string id, int returnCode, DateTime scheduleDatetime, Boolean result, params string[] variables) {
            Logging.DebugBegan();
            // _log is not assigned in this method, so it must already hold an instance from Log or
            // one of the Put helpers.
            _log.RelationID = relationId;

            _log.ExecuteDateTime = DateTime.Now;
            _log.ExecuteMessageID = id;
            _log.ExecuteTransaction = Logging.ExecuteTransactionType.CloseTrans;
            _log.ExecuteID = returnCode.ToString();

            // The result flag picks the status: true records Normal and false records Error.
            if (result) {
                //正常完了
                _log.ExecuteStatus = Logging.ExecuteStatusType.Normal;
            }else{
                //エラー完了
                _log.ExecuteStatus = Logging.ExecuteStatusType.Error;
            }
            _log.ExecuteReExecute = false;

            //ログ追記
            try {
                _log.ExecuteAppend(Logging.StarterType.PrivateLog, String.Format("{0:yyyy/MM/dd}", scheduleDatetime.ToString()), variables);
                _log.RelationID = string.Empty;
            } catch (Exception ex) {
                Logging.DebugException(ex);
                // The failure is recorded as operation message 30201602 carrying the exception
                // text before rethrowing; PutError drops it while IsEntryCheck is true.
                PutError("30201602", new string[] { ex.Message });
                throw ex;
            }
        }

        //ログ出力：スケジュール記事
        public static void PutInfo(string id, params string[] variables) {
            Logging.DebugBegan();
            // ステータスを情報で設定
            _log = Privano.Neo.Base.BusinessLogics.BusinessLogic.log;
            _log.OperationStatus = Logging.OperationStatusType.LogStatusInfo;
            putOperation(id, variables);
        }

        //ログ出力：スケジュール記事
        public static void PutFatal(string id, params string[] variables) {
            Logging.DebugBegan();
            // ステータスを致命的で設定
            _log = Privano.Neo.Base.BusinessLogics.BusinessLogic.log;
            _log.OperationStatus = Logging.OperationStatusType.LogStatusFatal;
            putOperation(id, variables);
        }

        //ログ出力：スケジュール記事
        public static void PutWarn(string id, params string[] variables) {
            Logging.DebugBegan();
            // ステータスを警告で設定
            _log = Privano.Neo.Base.BusinessLogics.BusinessLogic.log;
            _log.OperationStatus = Logging.OperationStatusType.LogStatusWarn;
            putOperation(id, variables);
        }

        //ログ出力：スケジュール記事
        public static void PutError(string id, params string[] variables) {

            Logging.DebugBegan();
            // During entry checks nothing is logged at all, not even the status change on _log.
            if (!IsEntryCheck) {
                _log = Log;
                // ステータスをエラーで設定
                _log.OperationStatus = Logging.OperationStatusType.LogStatusError;
                putOperation(id, variables);
            }
        }

        //ログ出力
        private static void putOperation(string id, params string[] variables) {
            Logging.DebugBegan();
            _log.OperationDatetime = DateTime.Now;
            _log.OperationID = id;
            _log.RelationID = RelationID;
            // The current static RelationID is stamped on each record, so callers set it
            // beforehand and the constructor resets it.
            try {
                _log.OperationAppend(variables);
                _lastLogDateTime = _log.OperationDatetime;
            } catch {
            }
        }

        //表示で使う用に名称戻し

        /// <summary>
        /// ステータス変換
        /// </summary>
        /// <param name="code"></param>
        /// <returns></returns>
        public string ConvertStatus(string code) {
            string returnValue = string.Empty;
            // Codes other than Wait, Cancel and Executing, including null, fall through and return
            // an empty string.
            switch (code) {
                case "Wait":
                    returnValue = Resources.Statements.Wait;
                    break;
                case "Cancel":
                    returnValue = Resources.Statements.Cancel;
                    break;
                case "Executing":
                    returnValue = Resources.Statements.Executing;
                    break;
            }
            return returnValue;

        }

        /// <summary>
        /// 前回実行結果変換
        /// </summary>
        /// <param name="code"></param>
        /// <returns></returns>
        public string ConvertResult(string code) {
            string returnValue = string.Empty;
            // Only Success and Failure are mapped; any other previous result code displays as
            // empty.
            switch (code) {
                case "Success":
                    returnValue = Resources.Statements.Success;
                    break;
                case "Failure":
                    returnValue = Resources.Statements.Failure;
                    break;
            }
            return returnValue;
        }


        #endregion

        /// <summary>
        /// ErrorListインスタンスを新規生成し、格納されているエラーリストをクリア後、返却する
        /// </summary>
        /// <returns></returns>
        protected ErrorList createErrorList() {
            Logging.DebugBegan();
            // An existing list is reused and emptied rather than replaced, so references held
            // elsewhere see the cleared list.
            if (this.errorList == null) {
                this.errorList = new ErrorList();
            }
            this.errorList.Clear();
            return this.errorList;
        }

        /// <summary>
        /// 指定されたコードと置換文字列に該当するエラーメッセージを取得し、返却する
        /// エラーメッセージ取得仕様変更 【】を排除
        /// ログ出力で使用するため
        /// </summary>
        /// <param name="code"></param>
        /// <param name="variable"></param>
        /// <returns></returns>
        protected string getErrorMessages(string code, params string[] variables) {
            Logging.DebugBegan();
            Common com = GetCommon();
            // MessageID is set on the shared Common instance, and the message getters below read
            // it.
            com.MessageID = code;

            // 入力チェック時は文言に変数指定が無いためJavascriptエラー発生につき(2)取得を実施しない。
            if (IsEntryCheck) {
                // Messages store line breaks as the literal four characters backslash r backslash
                // n; Replace turns them into real CR LF, so "A\r\nB" displays as two lines.
                return string.Format("{0}", com.GetFixedMessage().Replace("\\r\\n", "\r\n"));

            } else {
                // The fixed text and the text built from the variables are joined with nothing
                // between them.
                return string.Format("{0}{1}", com.GetFixedMessage().Replace("\\r\\n", "\r\n"), com.GetVariableMessage(variables).Replace("\\r\\n", "\r\n"));
            }
        }

        /// <summary>
        /// 入力チェック用にbindingControlNameから該当する項目のコントロール名を取得
        /// </summary>
        /// <param name="up"></param>
        /// <param name="name"></param>
        /// <returns></returns>
        protected string getControlName(Object up, string name) {
            Logging.DebugBegan();
            try {
                // The property is looked up by name through reflection. A missing property or a
                // property without the attribute throws, and the catch below turns that into an
                // empty string.
                Base.BusinessLogics.Entities.BindingTargetAttribute attr = up.GetType().GetProperty(name).GetCustomAttributes(typeof(Base.BusinessLogics.Entities.BindingTargetAttribute), true)[0] as Base.BusinessLogics.Entities.BindingTargetAttribute;
                if (attr == null) {
                    return string.Empty;
                }
                return attr.GetName();
            } catch (Exception) {
                return string.Empty;
            }
        }

        /// <summary>
        /// 指定した文字列が指定した文字を含むかどうかを表す値を返します。
        /// </summary>
        /// <param name="text"></param>
        /// <returns></returns>
        protected bool containsProhibitedCharacters(string text) {
            string prohibited = prohibitedCharactersOnName;
            // An empty name counts as having no prohibited characters; a null text would throw on
            // Equals.
            if (text.Equals(String.Empty)) {
                return false;
            }
            //空白のみは不正
            if (text.Trim(WhiteSpaceCollapse).Equals(String.Empty)) {
                return true;
            }
            //前後に空白があれば不正
            if (text.Length > text.Trim(WhiteSpaceCollapse).Length) {
                // Any surrounding whitespace is rejected: " box" has length 4 but trims to length
                // 3.
                return true;
            }
            //先頭に「-」は不正
            if (text.Trim(WhiteSpaceCollapse).Substring(0, 1).Equals("-")) {
                // Because the check above already rejects surrounding whitespace, the trimmed text
                // equals the text here, so this tests the real first character.
                return true;
            }
            //禁止文字を含む場合不正
            for (int i = 0; i < prohibited.Length; i++) {
                // Each character of the prohibited string is tested separately; "a&b" fails on the
                // ampersand.
                if (text.Contains(prohibited.Substring(i, 1))) {
                    return true;
                }
            }
            //ＢＯＸ名のチェック(禁止文字チェック追加）
            if (!Common.CheckBoxName(text, Common.BoxType.BoxName)) {
                return true;
            }
            return false;
        }

        /// <summary>
        /// 指定した文字列が指定した文字を含むかどうかを表す値を返します。
        /// </summary>
        /// <param name="text"></param>
        /// <returns></returns>
        protected bool containsProhibitedCharactersForFile(string path, string prohibited) {
            // Unlike the name check, leading or trailing spaces are allowed here; only an
            // all-whitespace path or a listed character fails.
            if (path.Equals(String.Empty)) {
                return false;
            }
            if (path.Trim(WhiteSpaceCollapse).Equals(String.Empty)) {
                return true;
            }
            //禁止文字を含む場合true
            for (int i = 0; i < prohibited.Length; i++) {
                if (path.Contains(prohibited.Substring(i, 1))) {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// 指定した文字列にWindowsで禁止されている文字を含むかどうかを表す値を返します。
        /// <br/>パス区切り文字と各禁止文字
        /// </summary>
        /// <param name="text"></param>
        /// <returns></returns>
        protected bool containsProhibitedCharactersWithinFileName(string path) {
            if (path.Equals(String.Empty)) {
                return false;
            }

            //ディレクトリ部を確認
            string prohibited = new string(System.IO.Path.GetInvalidPathChars());
            //禁止文字を含む場合true
            if (containsProhibitedCharactersForFile(path, prohibited)) {
                return true;
            }

            //ファイル名部を取得
            string file = System.IO.Path.GetFileName(path);
            prohibited = new string(System.IO.Path.GetInvalidFileNameChars());
            //禁止文字を含む場合true
            if (containsProhibitedCharactersForFile(file, prohibited)) {
                return true;
            }

            return false;
        }

        /// <summary>
        /// 絶対パスチェック（絶対パスの形式があっている文字はtrue、違う文字はfalse）
        /// </summary>
        protected bool IsAbsoluteFileCorrect(string address) {
            // An empty address is accepted, so callers treat an empty field as valid.
            if (address.Equals(String.Empty)) { return true; }
            try {
                // Only the constructor's exception matters; "C:\data\a.txt" parses as an absolute
                // file URI and returns true, while "data\a.txt" throws and returns false.
                new Uri(address, UriKind.Absolute);
                return true;
            } catch (Exception ex) {
                var err = ex.Message.Length;
                return false;
            }
        }

        /// <summary>
        /// ファイル名チェック（形式があっている文字はtrue、違う文字はfalse）
        /// </summary>
        protected bool IsFileNameCorrect(string address) {
            // An empty name is accepted, as in IsAbsoluteFileCorrect.
            if (address.Equals(String.Empty)) {
                return true;
            }

            try {
                // FileInfo resolves the name to a full path, so relative names are checked against
                // the current directory's path; a name the constructor rejects goes to the catch
                // and returns false.
                var file = new System.IO.FileInfo(address);
                var pathChars = System.IO.Path.GetInvalidPathChars();
                for (var i = 0; i < pathChars.Length; i++) {

                    // The directory part is checked against invalid path characters and the name
                    // part against invalid file-name characters.
                    if (file.DirectoryName.Contains(pathChars[i]))
                        return false;
                }

                var fileNameChars = System.IO.Path.GetInvalidFileNameChars();
                for (var i = 0; i < fileNameChars.Length; i++) {
                    if (file.Name.Contains(fileNameChars[i]))
                        return false;
                }
                return true;
            } catch (Exception ex) {
                // Any exception from constructing or inspecting the FileInfo counts as an
                // incorrect file name.
                var err = ex.Message.Length;
                return false;
            }
        }

        /// <summary>
        /// データへ表示情報の設定を行う
        /// 
        /// </summary>
        /// <param name="dsSource"></param>
        /// <returns></returns>
        protected bool SetDisplayInformation(DataSet dsSource) {
            bool returnValue = false;
            try {
                Privano.Neo.Schedule.Da.NextList nextList = new Privano.Neo.Schedule.Da.NextList();

                //表示用テーブルが無ければ生成して追加する
                if (dsSource.Tables.Contains(nextList.TableNameDisplay) == false) {
                    // Clone copies only the structure, so an empty display table is added to
                    // receive the merged rows later.
                    DataTable dt = nextList.CreateNextListDisplay().Tables[0].Clone();
                    dsSource.Tables.Add(dt);
                }

                // Rows are built in a separate DataSet and merged in at the end, so a failure
                // partway through leaves dsSource's display table without any of the new rows.
                DataSet source = nextList.CreateNextListDisplay();

                DataRow dr = null;
                DateTime date;
                // 1900/01/01 00:00 is the stored value meaning no date; matching dates are shown
                // as empty text.
                DateTime MinDateTime = DateTime.Parse("1900/01/01 0:00:00");

                //整形する
                foreach (DataRow row in dsSource.Tables[nextList.TableNameSetting].Rows) {
                    dr = source.Tables[nextList.TableNameDisplay].NewRow();

                    dr["Protocol"] = row[(int)ListColumns.Protocol].ToString();
                    dr["Flow"] = row[(int)ListColumns.Flow].ToString();
                    dr["User"] = row[(int)ListColumns.User].ToString();
                    dr["File"] = row[(int)ListColumns.File].ToString();
                    dr["Schedule"] = row[(int)ListColumns.Schedule].ToString();

                    // The cast throws on DBNull or a non-date value, which ends the whole
                    // conversion with a false result.
                    date = (DateTime)row[(int)ListColumns.ScheduleDateTime];
                    dr["ScheduleDateTime"] = Common.FormatDateTime(Common.StatementsType.HyphenYMD, date);

                    dr["Status"] = row[(int)ListColumns.Status].ToString();

                    // Both the localized interval text and the raw code are kept, so the display
                    // can show the text while logic still compares the code.
                    dr["Interval"] = ConvertInterval(row[(int)ListColumns.Interval].ToString());
                    dr["IntervalCode"] = row[(int)ListColumns.Interval].ToString();

                    date = (DateTime)row[(int)ListColumns.PrevDateTime];
                    //前回日時非表示
                    if (date == MinDateTime) {
                        dr["PrevDateTime"] = "";
                    } else {
                        dr["PrevDateTime"] = Common.FormatDateTime(Common.StatementsType.HyphenYMD, date);
                    }

                    //前回実行日時非表示
                    date = (DateTime)row[(int)ListColumns.ExecutedDateTime];
                    if (date == MinDateTime) {
                        dr["ExecutedDateTime"] = "";
                    } else {
                        // The executed date uses the YMDHMS format while the scheduled and
                        // previous dates use HyphenYMD.
                        dr["ExecutedDateTime"] = Common.FormatDateTime(Common.StatementsType.YMDHMS, date);
                    }

                    dr["ExecutedResult"] = row[(int)ListColumns.ExecutedResult].ToString();

                    dr["PrevScheduleDateTime"] = row[(int)ListColumns.PrevScheduleDateTime].ToString();


                    source.Tables[nextList.TableNameDisplay].Rows.Add(dr);
                }

                // Merge brings the built rows into dsSource's display table, matched by table
                // name.
                dsSource.Merge(source);
                returnValue = true;
            } catch (Exception ex) {
                var s = ex.Message;
                returnValue = false;
            }
            return returnValue;
        }

        /// <summary>
        /// スケジュールグリッドと同じ条件を作る(日時以外のキー項目で作成)
        /// </summary>
        /// <param name="row"></param>
        /// <returns></returns>
        public string GetFilter(DataRow row) {
            // Builds a DataView/DataTable.Select expression on the non-date key columns. Quotes
            // inside Flow, User, File and Schedule are doubled, so a value like O'Brien becomes
            // 'O''Brien'.
            return string.Format("Protocol='{0}' AND Flow ='{1}' AND User ='{2}' AND File ='{3}' AND Schedule ='{4}'",
                                        row["Protocol"].ToString(),
                                        row["Flow"].ToString().Replace("'", "''"),
                                        row["User"].ToString().Replace("'", "''"),
                                        row["File"].ToString().Replace("'", "''"),
                                        row["Schedule"].ToString().Replace("'", "''"));
        }


        /// <summary>
        /// スケジュールグリッドと同じ条件を作る(日時含めたキー項目)
        /// </summary>
        /// <param name="row"></param>
        /// <returns></returns>
        public string GetFilter(DataRow row, DateTime NextDay) {
            // NextDay is inserted in its default string form under the current culture, unlike
            // GetFilterChange, which uses the invariant culture and # date delimiters.
            return string.Format("Protocol='{0}' AND Flow ='{1}' AND User ='{2}' AND File ='{3}' AND Schedule ='{4}' AND ScheduleDateTime='{5}' ",
                                        row["Protocol"].ToString(),
                                        row["Flow"].ToString().Replace("'", "''"),
                                        row["User"].ToString().Replace("'", "''"),
                                        row["File"].ToString().Replace("'", "''"),
                                        row["Schedule"].ToString().Replace("'", "''"),
                                        NextDay);
        }


        /// <summary>
        /// 未実行かつ変更設定日時が初期値以外かつスケジュールグリッドと同じ条件を作る
        /// NextListChangeから削除する際のフィルターを作成
        /// リストとリストチェンジの条件に日付時刻を含めない
        /// リストとリストチェンジの設定日時が違う場合、
        /// または変更設定日時が違う場合は表示も変わってしまうため下記が
        /// 条件となった
        /// </summary>
        /// <param name="row"></param>
        /// <returns></returns>
        public string GetFilterChange(DataRow row) {
            //リストチェンジ初期値
            //却下時には変更日時は初期値に戻す
            DateTime MinChangeDt = DateTime.Parse("1900/01/01 0:00");
            // The invariant culture makes false print as False and the date as 01/01/1900 00:00:00
            // inside #...#, the date-literal form that DataColumn expressions expect.
            return string.Format(System.Globalization.CultureInfo.InvariantCulture, "Protocol='{0}' AND Flow ='{1}' AND User ='{2}' AND File ='{3}' AND Schedule ='{4}' AND IsExecute ='{5}' AND ChangeDateTime <> #{6}#",
                                        row["Protocol"].ToString(),
                                        row["Flow"].ToString().Replace("'", "''"),
                                        row["User"].ToString().Replace("'", "''"),
                                        row["File"].ToString().Replace("'", "''"),
                                        row["Schedule"].ToString().Replace("'", "''"),
                                        false,
                                        MinChangeDt);
        }

        /// <summary>
        /// 日時をもとに実行予定日時ソート(スケジュールは表示順に実行する為)
        /// 実行予定日時、スケジュール名（実行時刻を数字、実行間隔を文字でスケジュール名が決まる為）にソート
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public bool SortScheduleDateTime(DataTable data) {
            bool returnValue = false;
            try {
                //実行予定日時、スケジュール名につきソートを行う
                DataTable sortdata = data.Clone();
                DataView dv = new DataView(data);
                // Rows with the same ScheduleDateTime are ordered by the Schedule name as a
                // string.
                dv.Sort = "ScheduleDateTime, Schedule";

                foreach (DataRowView val in dv) {
                    sortdata.ImportRow(val.Row);
                }

                // Clear followed by Merge refills the same table object, so callers holding a
                // reference to data see the sorted rows.
                data.Clear();
                data.Merge(sortdata);

                returnValue = true;
            } catch (Exception ex) {
                var err = ex.Message;
                returnValue = false;
            }

            return returnValue;
        }

        /// <summary>
        /// 日時をもとに実行予定日時ソート
        /// 実行予定日時、スケジュール名、前回日時（実行間隔を文字でスケジュール名が決まる為同じ日時でスケジュール名が複数個所在する場合有る為その対策を前回日時で行う）
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public bool SortScheduleList(DataTable data) {
            bool returnValue = false;
            try {
                //実行予定日時、スケジュール名、前回日時につきソートを行う
                DataTable sortdata = data.Clone();
                DataView dv = new DataView(data);
                // PrevDateTime is the third key, used when the same date and schedule name occur
                // more than once.
                dv.Sort = "ScheduleDateTime, Schedule,PrevDateTime";

                foreach (DataRowView val in dv) {
                    sortdata.ImportRow(val.Row);
                }

                data.Clear();
                data.Merge(sortdata);

                returnValue = true;
            } catch (Exception ex) {
                var err = ex.Message;
                returnValue = false;
            }

            return returnValue;
        }

        /// <summary>
        /// 日時をもとに実行予定日時ソート
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public bool SortScheduleDateTime(DataTable data, DataTable SortData) {
            bool returnValue = false;
            try {
                SortData = data.Clone();
                DataView dv = new DataView(data);
                // This overload orders rows by ScheduleDateTime alone.
                dv.Sort = "ScheduleDateTime";

                foreach (DataRowView val in dv) {
                    SortData.ImportRow(val.Row);
                }

                data.Clear();
                // The sorted copy is merged back into data, which is emptied first, as in the
                // other sort methods.
                data.Merge(SortData);

                returnValue = true;
            } catch (Exception ex) {
                var err = ex.Message;
                returnValue = false;
            }

            return returnValue;
        }

        /// <summary>
        /// 実行サーバかの判定
        /// </summary>
        /// <returns></returns>
        public bool IsActiveSchedule() {
            // When the config file or key is missing, GetConfig returns an empty string and the
            // result is whatever Common.TryParseBool gives for it.
            return Common.TryParseBool(GetConfig("IsActiveScheduler"));
        }

        private string GetConfig(string cfgKey) {
            string returnValue = string.Empty;
            // The settings file is the executable's .config file in the root folder returned by
            // Common.
            string path = string.Format("{0}\\{1}.config", Common.GetNeoRoot(), "NeoAutoOperation.exe");
            
            if (!File.Exists(path)) {
                // A missing file yields an empty value instead of an exception.
                return returnValue;
            }

            XmlDocument doc = new XmlDocument();
            // With no resolver, the document's external references are not fetched while loading.
            doc.XmlResolver = null;
            doc.Load(path);

            //configから設定値を取得
            var nodes = doc.SelectSingleNode("/configuration/appSettings");
            // The file must contain /configuration/appSettings, and every add element reached
            // before a match needs a key attribute, otherwise this loop throws.
            foreach (XmlNode node in nodes) {
                if (node.Name.Equals("add")
                    && node.Attributes.GetNamedItem("key").Value.Equals(cfgKey)) {
                    returnValue = node.Attributes.GetNamedItem("value").Value;
                    break;
                }
            }
            return returnValue;
        }

        /// <summary>
        /// 方法がBOXファイルの場合は、特別に作ったフロー名を割り当てる
        /// </summary>
        /// <param name="flow"></param>
        /// <param name="user"></param>
        /// <param name="file"></param>
        /// <returns></returns>
        public string GetFlowName(string flow, string user, string file) {
            string returnValue = string.Empty;
            // The comparison ignores case, so "box" and "Box" also match; for user u1 the result
            // is "<u1> " followed by the FlowBox resource text.
            if (file.ToUpper().Equals("BOX")) {
                returnValue = "<" + user + "> " + Resources.Statements.FlowBox;
            } else {
                returnValue = flow;
            }
            return returnValue;
        }

        /// <summary>
        /// 実行間隔表示変換
        /// </summary>
        /// <param name="code"></param>
        /// <returns></returns>
        private string ConvertInterval(string code) {
            string returnValue = string.Empty;
            // Used by SetDisplayInformation; interval codes other than the five listed return an
            // empty string.
            switch (code) {
                case "Daily":
                    returnValue = Resources.Statements.Daily;
                    break;
                case "Weekly":
                    returnValue = Resources.Statements.Weekly;
                    break;
                case "Monthly":
                    returnValue = Resources.Statements.Monthly;
                    break;
                case "EndMonth":
                    returnValue = Resources.Statements.EndMonth;
                    break;
                case "Date":
                    returnValue = Resources.Statements.Date;
                    break;
            }
            return returnValue;

        }

        /// <summary>
        /// Ordinal column positions of the change table: Protocol is 0 and Interval is 9.
        /// </summary>
        public enum ChangeColumns {
            Protocol,
            Flow,
            User,
            File,
            Schedule,
            ScheduleDateTime,
            Status,
            ChangeDateTime,
            IsExecute,
            Interval
        }

        /// <summary>
        /// Ordinal positions that SetDisplayInformation uses to read setting rows: Protocol is 0
        /// and PrevScheduleDateTime is 11.
        /// </summary>
        public enum ListColumns {
            Protocol,
            Flow,
            User,
            File,
            Schedule,
            ScheduleDateTime,
            Status,
            Interval,
            PrevDateTime,
            ExecutedDateTime,
            ExecutedResult,
            PrevScheduleDateTime
        }

        /// <summary>
        /// Ordinal column positions of the schedule settings, from Protocol at 0 to Comment at 17.
        /// </summary>
        public enum SettingColumns {
            Protocol,
            Flow,
            User,
            File,
            Schedule,
            PeriodBegin,
            PeriodEnd,
            PrevScheduleDateTime,
            ExecutedDateTime,
            ExecutedResult,
            Interval,
            ExecutionWeek,
            ExecutionDay,
            SpecifiedDate,
            ExecutionTime,
            ReceiveType,
            ErrorSettings,
            Comment
        }
    }
}
