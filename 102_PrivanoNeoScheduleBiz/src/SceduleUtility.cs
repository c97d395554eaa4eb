/*
 * Runs due schedule entries and works out how long to wait before the next one. CheckStartup turns
 * the settings into a next-run list. It logs each entry that is a minute or more overdue through
 * PutStartError without running it, advances that entry's previous schedule time and rebuilds the
 * list until no such entry is left. CheckNextSchdule reloads the list on each pass and handles the
 * first due row through ExecuteSchedule or the missed-start path, then rebuilds the list.
 * ExecuteSchedule marks the row Executing, runs NeoAfp.exe through ExecuteFlow, writes the outcome
 * back to the settings and flags the matching change-list row. Both check methods return either
 * GetRemainingTime for the earliest row or the MaxInterval resource.
 */
using System;
using System.Collections;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Text.RegularExpressions;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Schedule.Da;

namespace Privano.Neo.Schedule.Biz
{
    /// <summary>
    /// Class representation for SceduleUtility.
    /// </summary>
    internal class SceduleUtility : Watch
    {
        /// <summary>
        /// Relation-ID layout: the current time to the millisecond, a hyphen, then the schedule id.
        /// In a .NET custom format the '/' and ':' are replaced by the current culture's date and
        /// time separators.
        /// </summary>
        private const string _relationIdFormat = "{0:yyyy/MM/dd HH:mm:ss.fff}-{1}";

        /// <summary>
        /// Send the CheckNextSchdule.
        /// </summary>

        public int CheckNextSchdule()
        {
            // 開始ログ

            Logging.DebugBegan();

            // Loops until a pass finds no due row or GetNextList fails, and handles at most one
            // row per pass because every handled case breaks out of the foreach. A GetNextList
            // failure returns MaxInterval at once. A caught exception returns the MaxInterval
            // value held at that point, because the recomputed wait is only assigned after the
            // loop.
            var errorList = new ErrorList();

            var errCode = string.Empty;
            var message = string.Empty;
            // This parse runs before the try, so a non-numeric MaxInterval resource throws to the
            // caller instead of being logged here.
            var maxInterval = int.Parse(Resources.Statements.MaxInterval);

            // Both datasets are reused on every pass and cleared before each reload, so rows from
            // earlier passes never pile up.
            var dsNextList = InitialNextList();
            var dsSetting = InitialSetting();

            DateTime scheduleTime;
            DateTime prevScheduleTime;

            var protocol = string.Empty;
            var flow = string.Empty;
            var user = string.Empty;
            var file = string.Empty;
            var schedule = string.Empty;
            var status = string.Empty;

            var filter = string.Empty;

            var relationId = string.Empty;

            var flowname = string.Empty;

            var execute = false;
            var checkflg = false;

            // 繰り送り処理クラス
            var nextList = new NextList();

            // ビジネスロジックを呼び出すためのクラス
            var bl = new BusinessLogics();

            // 同時刻実行の可能性のあるバッチ情報格納変数
            var schedulelist = new ArrayList();

            try
            {
                // スケジュールチェック処理

                while (true)
                {
                    // Reset on each pass; if it stays false, no row was due and the loop exits to
                    // compute the wait.
                    execute = false;
                    dsNextList.Clear();
                    // Returns MaxInterval directly, skipping the re-sort and GetRemainingTime
                    // below.
                    if (GetNextList(dsNextList) == false)
                        return (maxInterval);

                    // Rows are scanned in stored order, and the first row whose time is now or
                    // earlier is the only one handled in this pass.
                    foreach (DataRow dr in dsNextList.Tables[0].Rows)
                    {
                        //スケジュール日時をDatetime型にする
                        if (DateTime.TryParse(dr["ScheduleDateTime"].ToString(), out scheduleTime) == false)
                        {
                            // スケジュール日時が変換できない
                            errCode = "30101755";

                            // An unparseable schedule time is logged and that row is skipped; the
                            // scan goes on with the next row.
                            PutError(errCode, flow, schedule);
                            continue;
                        }

                        // スケジュール日時と現在日時を比較し現在日時より過去ならバッチを実行
                        if (scheduleTime <= DateTime.Now)
                        {
                            // Marks that something was handled, so the list is rebuilt and scanned
                            // again.
                            execute = true;

                            // スケジュールの実行を開始する
                            protocol = dr["Protocol"].ToString();
                            flow = dr["Flow"].ToString();
                            user = dr["User"].ToString();
                            file = dr["File"].ToString();
                            schedule = dr["Schedule"].ToString();
                            // Parse throws on a malformed PrevDateTime; the catch below then ends
                            // the whole check.
                            prevScheduleTime = DateTime.Parse(dr["PrevDateTime"].ToString());
                            status = dr["Status"].ToString();

                            flowname = bl.GetFlowName(flow, user, file);
                            // 同時刻実行確認
                            checkflg = false;
                            // schedulelist lives only for this call. It records Wait rows already
                            // started in this call, keyed by flow, user, file and schedule time.
                            // If a rebuilt list offers the same Wait occurrence again, the second
                            // sighting falls through to the missed-start path below instead of
                            // running twice.
                            for (var i = 0; i < schedulelist.Count; i++)
                            {

                                if (((SameTimeSchedule)schedulelist[i]).flow.Equals(flow) &&
                                    ((SameTimeSchedule)schedulelist[i]).user.Equals(user) &&
                                    ((SameTimeSchedule)schedulelist[i]).file.Equals(file) &&
                                    ((SameTimeSchedule)schedulelist[i]).scheduleDateTime == scheduleTime)
                                {
                                    checkflg = true;
                                    break;
                                }
                            }
                            // 同時刻実行未確認
                            if (checkflg == false)
                            {
                                // Only Wait rows are recorded, so a Cancel row with no matching
                                // Wait record goes straight to ExecuteSchedule.
                                if (status.Equals("Wait"))
                                {
                                    var sts = new SameTimeSchedule();
                                    sts.flow = flow;
                                    sts.user = user;
                                    sts.file = file;
                                    sts.scheduleDateTime = scheduleTime;
                                    schedulelist.Add(sts);
                                }
                                // After the run the foreach is left, and the loop rebuilds the
                                // next list before scanning again.
                                ExecuteSchedule(dr);
                                break;

                            }
                            // バッチ待機取消
                            if (status.Equals("Cancel"))
                            {
                                // A Cancel row that matches a recorded Wait occurrence still goes
                                // to ExecuteSchedule, which logs the cancellation.
                                ExecuteSchedule(dr);
                                break;

                            }

                            // 開始
                            // Relation-ID 取得
                            relationId = string.Format(_relationIdFormat, DateTime.Now, schedule);

                            //前回スケジュール日時の値で処理を分ける
                            //未実行で未実行チェック時
                            if (prevScheduleTime == DateTime.Parse(Resources.Statements.DefaultDate))
                            {
                                // A repeat of an occurrence already started in this call is logged
                                // as a start error. The code depends on whether the previous time
                                // equals the DefaultDate resource, and the second form also logs
                                // the previous time.
                                errCode = "30101507";
                                BusinessLogics.PutStartError(user, relationId, errCode, scheduleTime, flowname, schedule);
                            }
                            //前回と現在が一致の時
                            else
                            {
                                errCode = "30101508";
                                BusinessLogics.PutStartError(user, relationId, errCode, scheduleTime, flowname, schedule, prevScheduleTime.ToString("yyyy/MM/dd HH:mm"));
                            }

                            // The settings are reloaded, and every row matched by GetFilter gets
                            // this occurrence's time as PrevScheduleDateTime before it is saved.
                            dsSetting.Clear();
                            if (GetSettingList(dsSetting))
                            {
                                //同時刻チェック
                                var view = new DataView(dsSetting.Tables[0]);
                                filter = bl.GetFilter(dr);
                                view.RowFilter = filter;
                                if (view.Count > 0)
                                {
                                    foreach (DataRowView drv in view)
                                    {
                                        drv.BeginEdit();

                                        drv["PrevScheduleDateTime"] = scheduleTime;

                                        drv.EndEdit();
                                    }

                                    SetSettingList(dsSetting);
                                }
                                else
                                {
                                    // If no settings row matches, the error is logged and the
                                    // settings are not saved for this occurrence.
                                    errCode = "30101751";

                                    PutError(errCode, flowname, schedule, scheduleTime.ToString(), Resources.Statements.SameTimeNotExecute);
                                }
                            }

                            // 変更情報削除
                            SetExecuteChangeList(protocol, flow, user, file, schedule, prevScheduleTime);

                            // Ends the scan after the one handled row, as the run branches above
                            // do.
                            break;
                        }
                    }

                    // スケジュール実行チェック誤りで回ったら抜ける
                    if (execute == false)
                        break;

                    // The list is rebuilt and stored, and the next pass reads it back through
                    // GetNextList.
                    dsNextList.Clear();
                    nextList.MakeNextList(dsNextList);
                    nextList.SetNextList(dsNextList);

                }

                {
                    // Next-Listを再読み込み
                    var dt = dsNextList.Tables[0];
                    // dsNextList still holds the list loaded in the last pass. After sorting, row
                    // 0 is taken as the next due entry.
                    bl.SortScheduleDateTime(dt);
                    dsNextList.Merge(dt);

                    //一番初めの行の日付を取得する
                    if (dsNextList.Tables[0].Rows.Count > 0)
                    {
                        // The earliest remaining time decides the returned wait; an empty list
                        // falls back to MaxInterval.
                        scheduleTime = DateTime.Parse(dsNextList.Tables[0].Rows[0]["ScheduleDateTime"].ToString());
                        //再度、誤差を計算する
                        maxInterval = GetRemainingTime(scheduleTime);
                    }
                    else
                    {
                        //起動時スケジュールがなかった時
                        maxInterval = int.Parse(Resources.Statements.MaxInterval);
                    }
                }

            }
            catch (Exception e)
            {
                // Any failure in the loop ends this check and is logged with its message.
                errCode = "30101753";

                message = e.Message;

                errorList.Add(new ErrorInfo(string.Empty, message, errCode, string.Empty, string.Empty, new string[] { "" }));

                PutError(errCode, message);
            }

            return (maxInterval);
        }

        /// <summary>
        /// ExecuteSchedule.
        /// </summary>
        /// <param name="dr">dr.</param>
        private void ExecuteSchedule(DataRow dr)
        {
            // Acts on one due next-list row by its Status. Wait runs the flow and stores the
            // result, Cancel only logs the cancellation, and any other status does nothing. A
            // failure anywhere is caught and logged with whatever flow name, schedule, time and
            // result had been read by then.
            var dsNextList = InitialNextList();
            var dsSetting = InitialSetting();

            var result = string.Empty;
            var resultFile = string.Empty;

            var flow = string.Empty;
            var user = string.Empty;
            var schedule = string.Empty;

            var relationId = string.Empty;

            var protocol = string.Empty;
            var file = string.Empty;
            // This is the time the catch block logs if the failure comes before the row's own time
            // is parsed.
            var scheduleTime = DateTime.Parse("1900/01/01T00:00:00");
            var status = string.Empty;
            var filter = string.Empty;

            var message = string.Empty;

            var flowname = string.Empty;

            try
            {
                var bl = new BusinessLogics();
                protocol = dr["Protocol"].ToString();
                flow = dr["Flow"].ToString();
                user = dr["User"].ToString();
                file = dr["File"].ToString();
                schedule = dr["Schedule"].ToString();
                scheduleTime = DateTime.Parse(dr["ScheduleDateTime"].ToString());
                status = dr["Status"].ToString();
                flowname = bl.GetFlowName(flow, user, file);
                var prevScheduleTime = DateTime.Parse(dr["PrevDateTime"].ToString());

                var errCode = string.Empty;

                if (status.Equals("Wait"))
                {
                    // A fresh copy of the next list is loaded, so SetExecuting can change and save
                    // the status of this row.
                    dsNextList.Clear();
                    GetNextList(dsNextList);

                    // 実行中の NEXT に設定
                    SetExecuting(dsNextList, true, protocol, flow, user, file, schedule);

                    // ExecuteFlow blocks until the NeoAfp process exits and returns true only for
                    // exit code 0.
                    if (ExecuteFlow(protocol, flow, user, file, schedule, scheduleTime, prevScheduleTime))
                    {
                        result = "Success";
                    }
                    else
                    {
                        result = "Failure";
                    }

                    // 実行中の NEXT から解除
                    SetExecuting(dsNextList, false, protocol, flow, user, file, schedule);

                    // The settings are reloaded after the run, and each matching row gets the
                    // scheduled time, the finish time and Success or Failure.
                    dsSetting.Clear();
                    if (GetSettingList(dsSetting))
                    {

                        // スケジュール情報に実行結果を設定
                        var view = new DataView(dsSetting.Tables[0]);
                        //SCHEDULEリスト検索条件を取得
                        view.RowFilter = bl.GetFilter(dr);
                        // If no settings row matches, nothing is saved and the error is logged
                        // with the raw flow name and the result.
                        if (view.Count > 0)
                        {
                            foreach (DataRowView drv in view)
                            {
                                drv.BeginEdit();

                                drv["PrevScheduleDateTime"] = scheduleTime;
                                drv["ExecutedDateTime"] = DateTime.Now;
                                drv["ExecutedResult"] = result;

                                drv.EndEdit();
                            }

                            SetSettingList(dsSetting);
                        }
                        else
                        {
                            errCode = "30101751";

                            PutError(errCode, flow, schedule, scheduleTime.ToString(), result);
                        }
                    }

                    // 変更情報削除
                    SetExecuteChangeList(protocol, flow, user, file, schedule, prevScheduleTime);
                }
                else if (status.Equals("Cancel"))
                {
                    // バッチ実行待機取消
                    relationId = string.Format(_relationIdFormat, DateTime.Now, schedule);

                    // Cancel branch: nothing is executed; a start log records the cancellation,
                    // with the previous time added unless it equals DefaultDate.
                    if (prevScheduleTime == DateTime.Parse(Resources.Statements.DefaultDate))
                    {
                        //未実行で取消
                        errCode = "30101503";
                        BusinessLogics.PutStartLog(user, relationId, errCode, scheduleTime, flowname, schedule);
                    }
                    else
                    {
                        errCode = "30101504";
                        BusinessLogics.PutStartLog(user, relationId, errCode, scheduleTime, flowname, schedule, prevScheduleTime.ToString("yyyy/MM/dd HH:mm"));
                    }

                    dsSetting.Clear();
                    if (GetSettingList(dsSetting))
                    {

                        // スケジュール情報に実行結果を設定
                        var view = new DataView(dsSetting.Tables[0]);
                        view.RowFilter = bl.GetFilter(dr);
                        if (view.Count > 0)
                        {
                            foreach (DataRowView drv in view)
                            {
                                drv.BeginEdit();
                                // For a cancellation only the previous schedule time advances;
                                // ExecutedDateTime and ExecutedResult stay as they were.
                                drv["PrevScheduleDateTime"] = scheduleTime;

                                drv.EndEdit();
                            }

                            SetSettingList(dsSetting);
                        }
                        else
                        {
                            errCode = "30101751";

                            // Here result is still empty, because no run took place.
                            PutError(errCode, flowname, schedule, scheduleTime.ToString(), result);
                        }
                    }

                    // 変更情報削除
                    SetExecuteChangeList(protocol, flow, user, file, schedule, prevScheduleTime);

                }
            }
            catch (Exception)
            {
                //スケジュールリスト設定値取得の失敗
                const string errCode = "30101754";
                // Reached if any row field fails to parse, or if any load, save or log call
                // throws.
                PutError(errCode, flowname, schedule, scheduleTime.ToString(), result);
            }
        }

        /// <summary>
        /// SetExecuteChangeList.
        /// </summary>
        /// <param name="protocol">protocol.</param>
        /// <param name="flow">flow.</param>
        /// <param name="user">user.</param>
        /// <param name="file">file.</param>
        /// <param name="schedule">schedule.</param>
        /// <param name="scheduleDateTime">scheduleDateTime.</param>
        private void SetExecuteChangeList(string protocol, string flow, string user, string file, string schedule, DateTime scheduleDateTime)
        {
            // Callers pass the previous schedule time. When it equals DefaultDate nothing is
            // flagged or saved. Otherwise the first change-list row whose five keys and
            // ScheduleDateTime all match gets IsExecute set to "true".
            if (scheduleDateTime != DateTime.Parse(Resources.Statements.DefaultDate))
            {

                var dsChangeList = InitialChangeList();
                if (GetChangeList(dsChangeList))
                {
                    foreach (DataRow dr in dsChangeList.Tables[0].Rows)
                    {
                        if (Common.TryParseString(dr["Protocol"]).Equals(protocol) &&
                            Common.TryParseString(dr["User"]).Equals(user) &&
                            Common.TryParseString(dr["File"]).Equals(file) &&
                            Common.TryParseString(dr["Flow"]).Equals(flow) &&
                            Common.TryParseString(dr["Schedule"]).Equals(schedule) &&
                            Common.TryParseDateTime(Common.TryParseString(dr["ScheduleDateTime"])) == scheduleDateTime)
                        {
                            // Only the first match is flagged, because of the break.
                            dr["IsExecute"] = "true";
                            break;
                        }
                    }
                }

                //変更リストの更新
                SetChangeList(dsChangeList);
            }
        }

        /// <summary>
        /// Escapes a value so that it stays a single quoted command-line argument.
        /// </summary>
        /// <param name="value">value.</param>
        /// <returns>escaped value.</returns>
        private static string EscapeArgument(string value)
        {
            // Null or empty is returned unchanged; the caller's quotes then turn an empty value
            // into an empty argument "".
            if (string.IsNullOrEmpty(value))
                return value;
            // Uses Windows command-line quoting rules: n backslashes before a double quote become
            // 2n backslashes plus \". For example a"b becomes a\"b, and x\"y becomes x\\\"y, so
            // the quote stays literal.
            var escaped = Regex.Replace(value, @"(\\*)""", @"$1$1\""");
            // Trailing backslashes are doubled so that they do not escape the closing quote the
            // caller adds. For example C:\dir\ becomes C:\dir\\ and parses back as C:\dir\.
            return Regex.Replace(escaped, @"(\\+)$", @"$1$1");
        }

        /// <summary>
        /// To Execute Flow.
        /// </summary>
        /// <param name="protocol"> Protocol type of the relevant Flow.</param>
        /// <param name="flow">Flow name of the Flow wherein the batch processing will be executed.</param>
        /// <param name="user">User name of the Flow wherein the batch processing will be executed.</param>
        /// <param name="file">File name of the Flow wherein the batch processing will be executed.</param>
        /// <param name="schedule">Batch Schedule Id</param>
        /// <param name="scheduleDatetime">Schedule DateTime of the relevant Flow.</param> 
        /// <param name="prevDateTime">Previous schedule DateTime of the relevant Flow.</param>
        /// <returns>boolean value.</returns>
        public bool ExecuteFlow(string protocol, string flow, string user, string file, string schedule, DateTime scheduleDatetime, DateTime prevDateTime)
        {
            // Builds NeoAfp.exe arguments from the flow, user, file and setting row, logs the
            // start, and runs the process hidden until it exits. It returns true only for exit
            // code 0. A missing exe or missing setting row returns false, as does an exception
            // thrown before result is set.
            Logging.DebugBegan();

            // バッチ起動の成功/失敗
            var result = false;

            try
            {
                // 実行結果のメッセージID
                var messageID = string.Empty;

                // NeoAfp アセンブリのパスを取得
                var afpPath = Common.GetAssembly("NeoAfp.exe");
                // A missing NeoAfp.exe is logged and returns false before any start log or
                // relation ID is written.
                if (!File.Exists(afpPath))
                {

                    //NeoAfp.exe が見つからない
                    messageID = "30001210";

                    BusinessLogics.PutError(messageID);

                    return (result);
                }

                // 起動する NeoAfp のパラメーター
                var startArguments = string.Empty;

                var dsSetting = InitialSetting();
                DataRow dr;

                var transactionId = string.Empty;
                var mode = string.Empty;
                // A file named BOX, in any case, passes User, File and Mode. Every other file
                // passes only Flow.
                if (file.ToUpper().Equals("BOX"))
                {
                    //user

                    startArguments += string.Format("-{0} \"{1}\" ", "User", EscapeArgument(user));
                    //file
                    startArguments += string.Format("-{0} \"{1}\" ", "File", EscapeArgument(file));

                    // If the setting row cannot be loaded, this returns false without writing a
                    // start log.
                    if (!GetSettingList(dsSetting, protocol, user, file, flow, schedule))
                    {
                        return result;
                    }

                    // Columns are read by position, so Mode depends on column 16 of the settings
                    // table keeping its place.
                    dr = dsSetting.Tables[0].Rows[0];
                    mode = dr[16].ToString();

                    //mode
                    startArguments += string.Format("-{0} \"{1}\" ", "Mode", EscapeArgument(mode));
                }
                else
                {
                    //flow
                    startArguments += string.Format("-{0} \"{1}\" ", "Flow", EscapeArgument(flow));
                }

                //flow type が送信の場合
                var afpDa = new AfpDa();
                // Only Transmitting flows add arguments here; every other flow type leaves
                // startArguments as it is.
                var flowtype = afpDa.GetApplicationFlowType(flow);
                switch (flowtype)
                {
                    case ApplicationFlowTypes.Transmitting:

                        // The setting row is loaded again for transmitting flows, whether or not
                        // the BOX branch already loaded it.
                        if (!GetSettingList(dsSetting, protocol, user, file, flow, schedule))
                        {
                            return result;
                        }

                        dr = dsSetting.Tables[0].Rows[0];

                        //FTPクライアントのプロトコルの場合
                        if (protocol.ToUpper().Equals(Common.Protocol.FC.ToString()))
                        {
                            // FC transmitting flows pass ReceiveType from column 15 and Mode from
                            // column 16. SC flows pass only ReceiveType.
                            transactionId = dr[15].ToString();
                            startArguments += string.Format("-{0} \"{1}\" ", "ReceiveType", EscapeArgument(transactionId));
                            mode = dr[16].ToString();
                            startArguments += string.Format("-{0} \"{1}\" ", "Mode", EscapeArgument(mode));
                        }
                        //Neo-sChangeクライアントのプロトコルの場合
                        else if (protocol.ToUpper().Equals(Common.Protocol.SC.ToString()))
                        {
                            transactionId = dr[15].ToString();
                            startArguments += string.Format("-{0} \"{1}\" ", "ReceiveType", EscapeArgument(transactionId));
                        }
                        break;
                    case ApplicationFlowTypes.Receiving:

                        break;
                    case ApplicationFlowTypes.Archive:

                        break;
                    case ApplicationFlowTypes.WebAccessReceiving:

                        break;
                    default:

                        break;
                }

                // Relation-ID の算出（日時+Schedule名）
                var relationId = string.Format(_relationIdFormat, DateTime.Now, schedule);

                //ログ出力の開始ログ
                var bl = new BusinessLogics();
                var flowname = bl.GetFlowName(flow, user, file);

                // The start-log code depends on whether the previous time equals DefaultDate;
                // otherwise the previous time is logged too.
                if (prevDateTime == DateTime.Parse(Resources.Statements.DefaultDate))
                {
                    //未実行
                    messageID = "30101501";
                    BusinessLogics.PutStartLog(user, relationId, messageID, scheduleDatetime, flowname, schedule);
                }
                else
                {
                    messageID = "30101502";
                    BusinessLogics.PutStartLog(user, relationId, messageID, scheduleDatetime, flowname, schedule, prevDateTime.ToString("yyyy/MM/dd HH:mm"));
                }

                // A resulting command line looks like: -Flow "F1" -RelationId "<time>-S1"
                // -ExclusiveControl wait -Clean off. The two constant switches are added unquoted.
                startArguments += string.Format("-{0} \"{1}\" ", "RelationId", EscapeArgument(relationId));

                // ExclusiveControl に wait を付加する。
                startArguments += " -ExclusiveControl wait";

                //ワンタイムワークの削除
                startArguments += " -Clean off";

                // NeoAfp の起動
                var afp = new ProcessStartInfo(afpPath);
                afp.CreateNoWindow = true;
                afp.WindowStyle = ProcessWindowStyle.Hidden;

                // UseShellExecute must be false for CreateNoWindow to take effect when the exe is
                // started directly.
                afp.UseShellExecute = false;

                // NeoAfp への引数の設定
                afp.Arguments = startArguments;

                // バッチを起動し、プロセスが終了するまで待つ
                var process = Process.Start(afp);
                // Polls until exit, calling Utility.DoEvents between checks. WaitForExit(0)
                // returns at once instead of blocking.
                while (true)
                {
                    Utility.DoEvents();
                    if (process.HasExited == true)
                        break;
                    else if (process.WaitForExit(0) == true)
                        break;
                }

                // ExitCode is read before Close, because it cannot be read once the process
                // resources are released.
                var exitCode = process.ExitCode;

                // 正常// 異常
                if (exitCode == 0)
                {
                    messageID = "30101001";
                    result = true;
                }
                else
                {
                    messageID = "30101002";
                    result = false;
                }

                //プロセスを閉じる
                process.Close();
                // Dispose follows Close.
                process.Dispose();

                // リレーションログへの出力
                BusinessLogics.PutEndExecution(relationId, messageID, exitCode, scheduleDatetime, result);
            }
            catch (Exception e)
            {
                // The exception is swallowed and the current result is returned. If
                // PutEndExecution throws after a zero exit code, true is still returned.
                Logging.DebugException(e);
            }

            return (result);
        }

        /// <summary>
        /// 起動時スケジュールチェック処理
        /// </summary>
        public int CheckStartup()
        {

            // 開始ログ

            Logging.DebugBegan();

            // Loads the settings, builds the next list from them and stores it; if any of these
            // steps fails, MaxInterval is returned. It then logs overdue entries without running
            // them, saves the settings and next list, and returns the wait until the earliest
            // entry.
            var maxInterval = int.Parse(Resources.Statements.MaxInterval);

            var errorList = new ErrorList();

            var errCode = string.Empty;
            var message = string.Empty;
            var protocol = string.Empty;
            var flow = string.Empty;
            var user = string.Empty;
            var file = string.Empty;
            var schedule = string.Empty;
            DateTime scheduleDateTime;
            DateTime prevScheduleDateTime;

            var relationId = string.Empty;

            var status = string.Empty;

            var filter = string.Empty;

            var flowname = string.Empty;

            var bl = new BusinessLogics();
            var timespan = new TimeSpan();

            var finflg = false;

            var dsSetting = InitialSetting();
            var dsNextList = InitialNextList();

            //scheduleの設定値を取得する
            if (!GetSettingList(dsSetting))
            {
                // MaxInterval is parsed here again rather than taken from maxInterval.
                return int.Parse(Resources.Statements.MaxInterval);
            }

            //設定値を次回リストに変更する
            if (!MakeNextList(dsNextList, dsSetting))
            {
                return int.Parse(Resources.Statements.MaxInterval);
            }

            //Schedule.xmlをNEXT_LISTにセットする
            if (!SetNextList(dsNextList))
            {
                return int.Parse(Resources.Statements.MaxInterval);
            }

            //現在時刻からスケジュールの時間を引く
            DateTime nextSchedule;
            try
            {
                // The view is over dsSetting's own table, so edits made through it change the rows
                // that MakeNextList rebuilds from below.
                using (var dv = new DataView(dsSetting.Tables[0]))
                {

                    //スケジュールリストと次回検索リストを読み込みもう実行するのがないと判断するまで
                    while (finflg == false)
                    {
                        // The loop ends only when a rebuilt list has no row a minute or more
                        // overdue. It therefore relies on MakeNextList giving later times once
                        // PrevScheduleDateTime has advanced.
                        finflg = true;

                        foreach (DataRow dr in dsNextList.Tables[0].Rows)
                        {
                            dr.BeginEdit();

                            // The cast needs a DateTime column; any other type throws, and the
                            // catch below ends the whole scan.
                            timespan = DateTime.Now - ((DateTime)dr["ScheduleDateTime"]);

                            //定時実行のスケジュール起動を行う 
                            if ((int)timespan.TotalMinutes >= 1)
                            {
                                // Overdue means at least one whole minute late after truncation.
                                // For an 08:00 row, 08:00:59 gives 0.98 minutes, which truncates
                                // to 0 and the row is left; 08:01:00 gives 1 and the row is
                                // handled.
                                finflg = false;
                                protocol = dr["Protocol"].ToString();
                                flow = dr["Flow"].ToString();
                                user = dr["User"].ToString();
                                file = dr["File"].ToString();
                                schedule = dr["Schedule"].ToString();
                                scheduleDateTime = DateTime.Parse(dr["ScheduleDateTime"].ToString());
                                prevScheduleDateTime = DateTime.Parse(dr["PrevDateTime"].ToString());
                                // The converted status is passed on only to the start-error log.
                                status = bl.ConvertStatus(dr["Status"].ToString());

                                flowname = bl.GetFlowName(flow, user, file);

                                //教辞起動ログを出力する
                                relationId = string.Format(_relationIdFormat, DateTime.Now, schedule);

                                if (prevScheduleDateTime == DateTime.Parse(Resources.Statements.DefaultDate))
                                {
                                    // Overdue rows are only logged, never run. The code depends on
                                    // whether a previous time exists, and the second form also
                                    // logs it.
                                    errCode = "30101505";
                                    BusinessLogics.PutStartError(user, relationId, errCode, scheduleDateTime, flowname, schedule, status);
                                }
                                else
                                {
                                    errCode = "30101506";
                                    BusinessLogics.PutStartError(user, relationId, errCode, scheduleDateTime, flowname, schedule, status, prevScheduleDateTime.ToString("yyyy/MM/dd HH:mm"));
                                }

                                //スケジュールの前回スケジュール実行日時変更
                                dv.RowFilter = bl.GetFilter(dr);
                                // Each settings row matched by GetFilter gets the overdue time as
                                // its previous schedule time.
                                foreach (DataRowView drv in dv)
                                {
                                    drv.BeginEdit();
                                    drv["PrevScheduleDateTime"] = scheduleDateTime;
                                    drv.EndEdit();
                                }

                                // 変更情報削除
                                SetExecuteChangeList(protocol, flow, user, file, schedule, prevScheduleDateTime);
                            }

                            // BeginEdit and EndEdit bracket each row, whether or not it was
                            // overdue.
                            dr.EndEdit();
                        }

                        //次にもう実行するリストがないとき新たに作成する
                        if (finflg == false)
                        {
                            //一番下のスケジュールを探す
                            dsNextList.Clear();
                            // The list is rebuilt from the updated settings for the next pass; the
                            // return value of MakeNextList is ignored.
                            MakeNextList(dsNextList, dsSetting);
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // A failure stops the scan, but the settings and next list are still saved below.
                errCode = "30101752";
                message = e.Message;
                errorList.Add(new ErrorInfo(string.Empty, message, errCode, string.Empty, string.Empty, new string[] { "" }));

                PutError(errCode, message);
            }

            // Schedule.xmlの前回スケジュール日時を保存する
            SetSettingList(dsSetting);

            // Next-Listを設定
            SetNextList(dsNextList);

            //再度、誤差を計算する
            nextSchedule = new DateTime();

            // Row 0 after the sort is taken as the earliest entry, and its time decides the
            // returned wait.
            var dt = dsNextList.Tables[0];
            bl.SortScheduleDateTime(dt);
            dsNextList.Merge(dt);

            //一番初めの行の日付を取得する
            if (dsNextList.Tables[0].Rows.Count > 0)
            {
                // Parse throws here, after the catch, so a malformed time propagates to the
                // caller.
                nextSchedule = DateTime.Parse(dsNextList.Tables[0].Rows[0]["ScheduleDateTime"].ToString());
                //再度、誤差を計算する
                maxInterval = GetRemainingTime(nextSchedule);
            }
            else
            {
                //起動時スケジュールがなかった時
                maxInterval = int.Parse(Resources.Statements.MaxInterval);
            }

            return maxInterval;
        }

        /// <summary>
        /// SetExecuting.
        /// </summary>
        /// <param name="dsNextList">dsNextList.</param>
        /// <param name="isExecute">isExecute.</param>
        /// <param name="protocol">protocol.</param>
        /// <param name="flow">flow.</param>
        /// <param name="user">user.</param>
        /// <param name="file">file.</param>
        /// <param name="schedule">schedule.</param>
        private void SetExecuting(DataSet dsNextList, bool isExecute, string protocol, string flow, string user, string file, string schedule)
        {
            // Sets Executing or Wait on the first next-list row matching all five keys, then saves
            // the dataset with SetNextList(…, true). The save happens even if no row matched.
            var value = string.Empty;

            // NEXT_LIST ひとフローの場合はフロー名での比較でも良い
            foreach (DataRow dr in dsNextList.Tables[0].Rows)
            {
                if (Common.TryParseString(dr["Protocol"]).Equals(protocol) &&
                    Common.TryParseString(dr["User"]).Equals(user) &&
                    Common.TryParseString(dr["File"]).Equals(file) &&
                    Common.TryParseString(dr["Flow"]).Equals(flow) &&
                    Common.TryParseString(dr["Schedule"]).Equals(schedule))
                {
                    //実行中かどうかをチェックする
                    if (isExecute)
                    {
                        value = "Executing";
                    }
                    else
                    {
                        value = "Wait";
                    }
                    dr["Status"] = value;

                    break;
                }
            }

            SetNextList(dsNextList, true);
        }

        /// <summary>
        /// Describes the class SameTimeSchedule.
        /// </summary>
        public class SameTimeSchedule
        {
            /// <summary>
            ///The field flow.
            /// </summary>
            public string flow;

            /// <summary>
            ///The field user.
            /// </summary>
            public string user;

            /// <summary>
            ///The field file.
            /// </summary>
            public string file;

            /// <summary>
            ///The field scheduleDateTime.
            /// </summary>
            public DateTime scheduleDateTime;

        }

    }
}
