/*
 * Coordinates the scheduler's stored data for the screens and the background service: the schedule
 * settings, the change list of per-run status overrides, and the computed next list of upcoming
 * runs. Each call creates fresh Setting, ChangeList or NextList helpers and DataSets, because the
 * class keeps no fields and all state lives in those stores. A DataSet must come from the matching
 * Initial* method before a Get* call fills it and a Set* call writes it back. Status changes run
 * ChangeStatus, then SetChangeData, then CheckChangeStatus and CheckPeriod; the edited change list
 * is then saved and the next list rebuilt. Deletions remove matching change-list and setting rows,
 * save both, log each removed schedule and rebuild the next list the same way.
 */
using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using System.Threading;

namespace Privano.Neo.Schedule.Biz
{
    /// <summary>
    /// Stateless facade: every method works only on its arguments and on objects it creates, so
    /// instances can be created per call without sharing anything.
    /// </summary>
    public class Watch
    {
        /// <summary>
        /// GetScheduleList casts this to int before passing it on, so the explicit numeric values
        /// 0, 1 and 2 are what the list builder receives and must not be renumbered.
        /// </summary>
        public enum ScheduleType
        {
            None = 0,
            Daily = 1,
            Monthly = 2
        }

        /// <summary>
        /// Requested actions, not stored states: SetChangeData writes Cancel as the status text
        /// "Cancel", and writes both Execute and an undone cancel (Wait) as the text "Change".
        /// </summary>
        public enum StatusType
        {
            Wait,
            Cancel,
            Execute
        }

        /// <summary>
        /// The aliases share the underlying values of NextList (0) and ScheduleList (1), so NEXT,
        /// FlowWatch and NextList compare equal with == and Equals, as do the three ScheduleList
        /// names.
        /// </summary>
        public enum ListType
        {
            NextList,       // 30101551
            ScheduleList,   // 30101552
            // 104 の呼び名（次回予約一覧 = フロー監視状態画面、スケジュール一覧 = スケジュール監視状態画面）
            NEXT = NextList, FlowWatch = NextList,
            SCHEDULE = ScheduleList, ScheduleWatch = ScheduleList
        }

        // 表示処理 *****************************************************

        // <summary>
        // 処理開始
        // </summary>
        public int Execute()
        {
            // Asks SceduleUtility to check for the next due schedule and returns the timer
            // interval it computes.
            Logging.DebugBegan();
            // This parsed value is always replaced by the utility's result below, but the parse
            // still runs and throws if the MaxInterval resource text is not an integer.
            int iTimerInterval = int.Parse(Resources.Statements.MaxInterval);

            SceduleUtility sceduleUtility = new SceduleUtility();
            iTimerInterval = sceduleUtility.CheckNextSchdule();

            return iTimerInterval;
        }

        // Neoスケジューラー起動時の処理開始
        public int Startup()
        {
            // Same shape as Execute, but runs the utility's start-up check that the scheduler
            // performs when it is launched.
            Logging.DebugBegan();
            int iTimerInterval = int.Parse(Resources.Statements.MaxInterval);

            SceduleUtility sceduleUtility = new SceduleUtility();
            iTimerInterval = sceduleUtility.CheckStartup();

            return iTimerInterval;
        }

        // <summary>
        // Neoスケジューラ変更状態テーブル登録処理
        // </summary>
        // <remarks>スケジュール一覧画面専用</remarks>
        public bool ChangeStatus(StatusType statusType, string protocol, string flow, string user, string file,
                                 string schedule, DateTime scheduleDateTime, DateTime prevDateTime)
        {
            // Entry for the list screen: the change is recorded as a NextList change, so new rows
            // are copied from the matching next-list entry rather than built from parameters.
            Logging.DebugBegan();
            ListType listType = ListType.NextList;
            DataSet dsSetting = InitialSetting();
            GetSettingList(dsSetting, protocol, user, file, flow, schedule);

            // Refuses when no setting row matches the five keys any more. The return value is true
            // after the error message, so true here does not mean a change was saved.
            if (dsSetting.Tables[0].Rows.Count < 1)
            {
                Common.ShowMessageError(Resources.Statements.MessageOfNotSettingData + "\r\n" + Resources.Statements.UpdateScheduleList,
                                        Resources.Statements.TitleChangeStatus);
                return true;
            }

            // The filler arguments switch off checks. With DefaultDate as the previous schedule
            // time, the already-executed comparison in CheckChangeStatus is skipped, because it
            // needs that value to exceed DefaultDate. The empty liststatus never equals "Cancel".
            // MaxDate as the display time means the settings-file timestamp check fires only for a
            // file written after MaxDate.
            return SetChangeData(listType, statusType, protocol, flow, user, file, schedule, scheduleDateTime,
                                 "", DateTime.Parse(Resources.Statements.DefaultDate), prevDateTime,
                                 string.Empty, DateTime.Parse(Resources.Statements.MaxDate));
        }

        // <summary>
        // Neoスケジューラ変更状態テーブル登録処理
        // </summary>
        // <remarks>スケジュール管理画面専用</remarks>
        public bool ChangeStatus(StatusType statusType, string protocol, string flow, string user, string file,
                                 string schedule, DateTime scheduleDateTime, string interval, DateTime prevscheduleDateTime, DateTime prevDateTime,
                                 string liststatus, DateTime listdisplaytime)
        {
            // Entry for the management screen: the caller supplies the interval, the previous
            // times, the list status and the time the list was displayed, and all of them take
            // part in the checks in SetChangeData.
            Logging.DebugBegan();
            ListType listType = ListType.ScheduleList;

            return SetChangeData(listType, statusType, protocol, flow, user, file, schedule, scheduleDateTime,
                                 interval, prevscheduleDateTime, prevDateTime, liststatus, listdisplaytime);
        }

        // <summary>
        // Neoスケジューラ変更状態テーブル登録処理
        // </summary>
        // <param name="interval">現在のインターバル</param>
        // <param name="liststatus">スケジュールの状態</param>
        // <remarks>スケジュール一覧画面とスケジュール管理画面共有</remarks>
        public bool SetChangeData(ListType listtype, StatusType statusType, string protocol, string flow, string user, string file,
                                                    string schedule, DateTime scheduleDateTime, string interval, DateTime prevscheduleDateTime, DateTime prevDateTime,
                                                    string liststatus, DateTime listdisplaytime)
        {
            // Shared by both screens. Returns true, after showing a message, when the change is
            // refused. Returns false when the change list cannot be read. Otherwise it returns the
            // outcome of the saves, or false if an exception is caught before any save has run.
            // The steps are checks, locating existing change rows, editing or adding rows in
            // memory, re-checking, saving and logging, then rebuilding the next list.
            bool bReturn = false;
            BusinessLogics blLog = new BusinessLogics();

            // Blocks the change when the setting is gone, any schedule is running, the run already
            // happened, or the settings file changed after the list was displayed.
            if (CheckChangeStatus(protocol, flow, user, file, schedule, scheduleDateTime, prevscheduleDateTime, prevDateTime, listdisplaytime))    // 30101555,30101556
            {
                return true;
            }

            // 期間の確認
            if (statusType.Equals(StatusType.Execute) && CheckPeriod(protocol, user, file, flow, schedule))
            {
                // Reached only for Execute when today falls outside the setting's period;
                // CheckPeriod has already shown the period message.
                return true;
            }

            // Row filter template for the change-list table. Slot {5} is a schedule time rendered
            // through DateTime.ToString, so matching relies on the stored values having that same
            // string form.
            string sQuery = "Protocol='{0}' AND Flow ='{1}' AND User ='{2}' AND File = '{3}'  AND Schedule ='{4}' AND ScheduleDateTime ='{5}'";
            DataSet dsChangeList = InitialChangeList();

            // Loads the whole change list; the edited copy is what SetChangeList writes back, so
            // the full table has to be present.
            if (!GetChangeList(dsChangeList))
            {
                return false;
            }

            bool isDataNotMatch = false;
            DataView dataview = new DataView();
            DataView dvNowChange = new DataView(dsChangeList.Tables[0]);
            DataView dvPrevChange = new DataView(dsChangeList.Tables[0]);

            // MinValue marks "no previous time". It becomes the 1900/01/01 sentinel so that the
            // same value can be used in the filter and in the refusal test below.
            if (prevDateTime == DateTime.MinValue)
            {
                prevDateTime = DateTime.Parse("1900/01/01 00:00:00");
            }

            // Two views over one table. dvNowChange holds change rows keyed by the requested
            // schedule time, and dvPrevChange holds rows keyed by the previous time, which covers
            // an entry whose time has already moved.
            dvNowChange.RowFilter = Utility.QualifyWhereCondition(sQuery,
                                                                  protocol, flow, user, file, schedule, scheduleDateTime.ToString());
            dvPrevChange.RowFilter = Utility.QualifyWhereCondition(sQuery,
                                                                  protocol, flow, user, file, schedule, prevDateTime.ToString());
            // The four combinations choose the rows to edit: none, both, only current, or only
            // previous. For example, with no matching rows, an empty liststatus and prevDateTime
            // at the sentinel, no change entry exists yet, so a new row is added further down.
            if (dvNowChange.Count == 0 && dvPrevChange.Count == 0)
            {
                // A missing entry is an error when the caller believed one existed. That is the
                // case when the caller shows the schedule as cancelled, or passed a real previous
                // time, which means the list it displayed is stale.
                if (liststatus.Equals("Cancel") ||
                    prevDateTime != DateTime.Parse("1900/01/01 00:00:00"))
                {
                    ShowMessage(listtype);
                    return true;
                }
                else
                {
                    // Flags the add-new-row path; dataview stays an empty view, so the edit loop
                    // further down does nothing.
                    isDataNotMatch = true;
                }
            }
            else if (dvNowChange.Count != 0 && dvPrevChange.Count != 0)
            {
                // When both times have rows, only a row keyed by the previous time whose
                // ChangeDateTime equals the requested time is edited. The arguments are passed in
                // order, so prevDateTime fills the ScheduleDateTime slot and scheduleDateTime
                // fills the ChangeDateTime slot.
                string sQuerydiff = "Protocol='{0}' AND Flow ='{1}' AND User ='{2}' AND File = '{3}'  AND Schedule ='{4}' AND ScheduleDateTime ='{5}' AND ChangeDateTime='{6}'";
                DataView dvDiff = new DataView(dsChangeList.Tables[0]);
                dvDiff.RowFilter = Utility.QualifyWhereCondition(sQuerydiff,
                                                              protocol, flow, user, file, schedule, prevDateTime.ToString(), scheduleDateTime.ToString());
                // If no row satisfies both conditions, dataview stays empty and no existing row is
                // edited, though the re-check and saves below still run.
                if (dvDiff.Count != 0)
                {
                    dataview = dvDiff;
                }
            }
            else if (dvNowChange.Count != 0 && dvPrevChange.Count == 0)
            {
                // Only the requested time has a change entry, so that entry is edited.
                dataview = dvNowChange;
            }
            else if (dvNowChange.Count == 0 && dvPrevChange.Count != 0)
            {
                // Only the previous time has a change entry, so that entry is edited.
                dataview = dvPrevChange;
            }

            // Loads only the next-list entries for this schedule and time; the NextList variant of
            // AddChangeData copies its columns from these rows, and the executing check reads
            // them.
            DataSet dsNextList = InitialNextList();
            GetNextList(dsNextList, protocol, user, file, flow, schedule, scheduleDateTime);
            DataTable dtNextList = dsNextList.Tables[0];

            string sChangeStatus = string.Empty;

            DataTable dtChangeList = dsChangeList.Tables[0];
            try
            {
                // New-row path. No change entry exists yet, so a row is created with the status
                // text that matches the requested action.
                if (isDataNotMatch)
                {
                    switch (statusType)
                    {
                        // A new cancel row gets DefaultDate as its change time. The Wait branch
                        // below uses that marker to remove the row entirely instead of editing it.
                        case StatusType.Cancel:
                            sChangeStatus = StatusType.Cancel.ToString();
                            if (listtype.Equals(ListType.NextList))
                            {
                                AddChangeData(listtype, dtChangeList, dtNextList, sChangeStatus,
                                              DateTime.Parse(Resources.Statements.DefaultDate));
                            }
                            if (listtype.Equals(ListType.ScheduleList))
                            {
                                AddChangeData(listtype, dtChangeList, protocol, flow, user, file, schedule, scheduleDateTime,
                                              sChangeStatus, DateTime.Parse(Resources.Statements.DefaultDate), interval);
                            }
                            break;
                        // A new execute row is stored with status "Change" and the current time as
                        // its change time.
                        case StatusType.Execute:
                            sChangeStatus = "Change";
                            DateTime dtCurrentDateTime = DateTime.Now;
                            if (listtype.Equals(ListType.NextList))
                            {
                                AddChangeData(listtype, dtChangeList, dtNextList, sChangeStatus, dtCurrentDateTime);
                            }
                            if (listtype.Equals(ListType.ScheduleList))
                            {
                                AddChangeData(listtype, dtChangeList, protocol, flow, user, file, schedule, scheduleDateTime,
                                              sChangeStatus, dtCurrentDateTime, interval);
                            }
                            break;
                        // Waiting is the default for a schedule with no change entry, so asking
                        // for it is refused with the screen's message.
                        case StatusType.Wait:
                            ShowMessage(listtype);
                            return true;
                    }
                }
                else
                {
                    // Edits the located rows in place; several of the refusals return from inside
                    // the edit, before EndEdit, and nothing is saved in that case.
                    foreach (DataRowView rowChangeListview in dataview)
                    {
                        rowChangeListview.BeginEdit();
                        switch (statusType)
                        {
                            case StatusType.Cancel:
                                // Refuses to cancel twice.
                                if (rowChangeListview["Status"].Equals("Cancel"))
                                {
                                    ShowMessage(listtype);
                                    return true;
                                }

                                // Refuses when the entry's change time differs from the schedule
                                // time on screen. For example, an entry re-timed to 10:30 cannot
                                // be cancelled from a screen still showing 10:00.
                                if (Common.TryParseDateTime(rowChangeListview["ChangeDateTime"].ToString()) != scheduleDateTime)
                                {
                                    ShowMessage(listtype);
                                    return true;
                                }

                                rowChangeListview["Status"] = "Cancel";

                                break;
                            case StatusType.Execute:
                                // If the schedule is reported as running, the error is shown and
                                // the row keeps its values; the loop then continues to the
                                // re-check and saves.
                                if (IsExecutingCheck(dsNextList, protocol, user, file, flow, schedule, scheduleDateTime))
                                {
                                    Common.ShowMessageError(Resources.Statements.ExecutingSchedule,
                                                            Resources.Statements.TitleChangeStatus);
                                }
                                else
                                {
                                    if (rowChangeListview["Status"].Equals("Cancel"))
                                    {
                                        ShowMessage(listtype);
                                        return true;
                                    }
                                    rowChangeListview["Status"] = "Change";
                                    rowChangeListview["ChangeDateTime"] = DateTime.Now;
                                }

                                break;
                            case StatusType.Wait:
                                // An entry whose change time is DefaultDate was created by the
                                // new-row cancel path. Undoing it deletes the matching rows from
                                // the change list, which restores the default waiting state.
                                if (rowChangeListview["ChangeDateTime"].Equals(DateTime.Parse(Resources.Statements.DefaultDate)))
                                {
                                    DeleteChangeListDataSet(dsChangeList, protocol, user, file, flow, schedule, scheduleDateTime);
                                }
                                else
                                {
                                    // Any other entry goes back to "Change" and keeps its change
                                    // time, unless it already is "Change", which is refused.
                                    if (rowChangeListview["Status"].Equals("Change"))
                                    {
                                        ShowMessage(listtype);
                                        return true;
                                    }
                                    rowChangeListview["Status"] = "Change";
                                }
                                break;
                        }

                        rowChangeListview.EndEdit();
                    }
                }

                // Runs the same checks again just before saving, so a run or settings edit that
                // happened while messages were shown or rows were edited still blocks the write.
                if (CheckChangeStatus(protocol, flow, user, file, schedule, scheduleDateTime, prevscheduleDateTime, prevDateTime, listdisplaytime))    // 30101555,30101556
                {
                    return true;
                }

                // The sort result is overwritten at once. bSaved records whether the change list
                // was written and is combined into the final result below.
                bReturn = blLog.SortScheduleDateTime(dtChangeList);
                bReturn = SetChangeList(dsChangeList);
                bool bSaved = bReturn;
                string sFlowName = blLog.GetFlowName(flow, user, file);
                string sStatus = string.Empty;
                // Writes an information log entry. Wait and Cancel share one message id and pass
                // the localized status text; Execute uses its own id without a status.
                switch (statusType)
                {
                    case StatusType.Wait:
                        sStatus = Resources.Statements.Wait;
                        PutInfo("30101552", sFlowName, schedule, sStatus);
                        break;
                    case StatusType.Cancel:
                        sStatus = Resources.Statements.Cancel;
                        PutInfo("30101552", sFlowName, schedule, sStatus);
                        break;
                    case StatusType.Execute:
                        PutInfo("30101553", sFlowName, schedule);
                        break;
                    default:
                        sStatus = "";
                        break;
                }

                //NextList 取得
                dsNextList = InitialNextList();
                // Rebuilds the next list from scratch from the stored data, so the newly saved
                // change list is taken into account. The method's result is true only if both the
                // change list and the new next list were written.
                bReturn = MakeNextList(dsNextList);
                bReturn = SetNextList(dsNextList) && bSaved;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                // The change-list table is disposed on every path that reaches the try, including
                // the early returns inside it.
                if (dtChangeList != null)
                {
                    dtChangeList.Dispose();
                }
            }

            return bReturn;
        }

        // 変更状態をチェック(Trueならスケジュールを実行不可する)
        // 30101555,30101556,30101557
        public bool CheckChangeStatus(string protocol, string flow, string user, string file,
                                      string schedule, DateTime scheduleDateTime, DateTime prevscheduleDateTime, DateTime prevDateTime, DateTime listdisplaytime)
        {
            // Returns true, after showing an error, when the change must not be made; the checks
            // run in order and the first failure stops. It is called both before and after
            // SetChangeData edits its rows.
            bool bReturn = false;

            DataSet dsNextList =  InitialNextList();
            GetNextList(dsNextList);

            string sFolderName = string.Empty;
            string sFileName = string.Empty;
            // The settings file whose last write time is compared with the moment the list was
            // displayed.
            sFolderName = Common.GetNeoRoot() + "\\" + "Settings" + "\\" + "Schedule";
            sFileName = "Setting.xml";

            DataSet dsSettingList = InitialSetting();
            GetSettingList(dsSettingList, protocol, user, file, flow, schedule);

            // The setting row for the five keys must still exist; its PrevScheduleDateTime column
            // is read right after this.
            if (dsSettingList.Tables[0].Rows.Count < 1)
            {
                Common.ShowMessageError(Resources.Statements.MessageOfNotSettingData + "\r\n" + Resources.Statements.UpdateScheduleList,
                                        Resources.Statements.TitleChangeStatus);
                return true;
            }

            // Checks the whole next list, not just this schedule: any running schedule blocks
            // every status change.
            if (IsExecutingCheck(dsNextList))
            {
                Common.ShowMessageError(Resources.Statements.ExecutingSchedule,
                                        Resources.Statements.TitleChangeStatus);
                return true;
            }

            // 現在のスケジュールダイアログを開いて次回を保持していること
            DateTime dtPrevScheduleDateTimeSetting = Common.TryParseDateTime(dsSettingList.Tables[0].Rows[0]["PrevScheduleDateTime"].ToString());

            // 既にスケジュールを実行済みであること
            if (dtPrevScheduleDateTimeSetting > DateTime.Parse(Resources.Statements.DefaultDate)
                && prevscheduleDateTime > DateTime.Parse(Resources.Statements.DefaultDate)
                && dtPrevScheduleDateTimeSetting > prevscheduleDateTime)
            {
                // Both times must be real, that is later than DefaultDate. For example, if the
                // dialog was opened when the previous run was 09:00 and the setting now records
                // 10:00, a run happened in between and the change is refused.
                Common.ShowMessageError(Resources.Statements.ExecutedSchedule + "\r\n" + Resources.Statements.UpdateScheduleList,
                                        Resources.Statements.TitleChangeStatus);
                return true;
            }

            // スケジュール一覧を開いてから実行済みであること
            DataSet dsChageList = InitialChangeList();
            // Looks for the change entry of this schedule under the current or previous time; its
            // IsExecute flag being true means the run already happened after the list was opened.
            GetChangeList(dsChageList, protocol, user, file, flow, schedule, scheduleDateTime, prevDateTime);
            if (dsChageList.Tables[0].Rows.Count > 0 && Common.TryParseBool(dsChageList.Tables[0].Rows[0]["IsExecute"].ToString()))
            {
                Common.ShowMessageError(Resources.Statements.ExecutedSchedule + "\r\n" + Resources.Statements.UpdateScheduleList,
                                        Resources.Statements.TitleChangeStatus);
                return true;
            }

            // スケジュール一覧を開いた後、スケジュール設定内容が更新されていないこと
            if ( Common.GetFileLastWriteTime(sFolderName + "\\" + sFileName) > listdisplaytime)
            {
                // The settings file was written after listdisplaytime, so the displayed list may
                // no longer match the stored schedules.
                Common.ShowMessageError(Resources.Statements.SettingDataUpdate + "\r\n" + Resources.Statements.UpdateScheduleList,
                                        Resources.Statements.TitleChangeStatus);
                return true;
            }

            return bReturn;
        }

        private bool CheckPeriod(string protocol, string user, string file, string flow, string schedule)
        {
            // Returns true, after a message, when today's date lies before PeriodBegin or after
            // PeriodEnd of the matching setting. If no setting row matches, it returns false and
            // the period is not checked.
            bool bReturn = false;

            DataSet dsSettingList = InitialSetting();
            GetSettingList(dsSettingList, protocol, user, file, flow, schedule);
            DateTime dtPeriodBegin = new DateTime();
            DateTime dtPeriodEnd = new DateTime();
            String sPeriod = string.Empty;

            if (dsSettingList.Tables[0].Rows.Count > 0)
            {
                dtPeriodBegin = Common.TryParseDateTime(dsSettingList.Tables[0].Rows[0]["PeriodBegin"].ToString());
                dtPeriodEnd = Common.TryParseDateTime(dsSettingList.Tables[0].Rows[0]["PeriodEnd"].ToString());
                if (DateTime.Now.Date < dtPeriodBegin || dtPeriodEnd < DateTime.Now.Date)
                {
                    // An end equal to MaxDate means the period has no end, so the message shows
                    // the start followed by the Undecided text instead of a date.
                    if (dtPeriodEnd == DateTime.Parse(Resources.Statements.MaxDate))
                    {
                        sPeriod = dtPeriodBegin.ToString(Common.FormatDateTime(Common.StatementsType.date, dtPeriodBegin)) + " ～ " + Resources.Statements.Undecided;
                    }
                    else
                    {
                        sPeriod = dtPeriodBegin.ToString(Common.FormatDateTime(Common.StatementsType.date, dtPeriodBegin))
                                  + " ～ " + dtPeriodEnd.ToString(Common.FormatDateTime(Common.StatementsType.date, dtPeriodEnd));
                    }

                    Common.ShowMessageError(Resources.Statements.ExecutePeriodCheck1 + "\r\n" + Resources.Statements.DateRange + " = " + sPeriod + "\r\n" + Resources.Statements.ExecutePeriodCheck2,
                    Resources.Statements.TitleChangeStatus);
                    bReturn = true;
                }
            }

            return bReturn;
        }

        // <summary>
        // スケジュールの変更状態を登録
        // </summary>
        private void AddChangeData(ListType listtype, DataTable cdt, DataTable ndt, string status, DateTime changedatetime)
        {
            // Copies the next-list entries in the view into the change table with the given
            // status. A single row object is created before the loop, and nothing is added when
            // the view is empty.
            DataRow row = cdt.NewRow();

            DataView view = new DataView(ndt);
            foreach (DataRowView dv in view)
            {
                row["Protocol"] = dv["Protocol"];
                row["Flow"] = dv["Flow"];
                row["User"] = dv["User"];
                row["File"] = dv["File"];
                row["Schedule"] = dv["Schedule"];
                row["ScheduleDateTime"] = dv["ScheduleDateTime"];
                row["Status"] = status;
                row["ChangeDateTime"] = changedatetime;
                row["IsExecute"] = false;
                row["Interval"] = dv["Interval"];
                cdt.Rows.Add(row);
            }
        }

        // <summary>
        // スケジュールの変更状態を登録
        // </summary>
        private void AddChangeData(ListType listtype, DataTable cdt, string protocol, string flow, string user, string file,
                                   string schedule, DateTime scheduledatetime, string status, DateTime changedatetime, string interval)
        {
            // Builds one change row from the caller's values; IsExecute always starts as false,
            // and CheckChangeStatus reads that flag later.
            DataRow row = cdt.NewRow();
            row["Protocol"] = protocol;
            row["Flow"] = flow;
            row["User"] = user;
            row["File"] = file;
            row["Schedule"] = schedule;
            row["ScheduleDateTime"] = scheduledatetime;
            row["Status"] = status;
            row["ChangeDateTime"] = changedatetime;
            row["IsExecute"] = false;
            row["Interval"] = interval;
            cdt.Rows.Add(row);
        }

        // <summary>
        // ChangeStatusのメッセージ表示
        // </summary>
        // <param name="listtype">対象画面(共通は0)</param>
        public void ShowMessage(ListType listtype)
        {
            // 共通
            if (listtype == ListType.NextList)
            {
                // Both screens get the same base text; the ScheduleList variant also adds the
                // UpdateScheduleList text on a second line.
                Common.ShowMessageError(Resources.Statements.NotChangeStatus, Resources.Statements.TitleChangeStatus);
            }

            // スケジュールの一覧用
            if (listtype == ListType.ScheduleList)
            {
                Common.ShowMessageError(Resources.Statements.NotChangeStatus + "\r\n" + Resources.Statements.UpdateScheduleList,
                                        Resources.Statements.TitleChangeStatus);
            }
        }

        // 30100152
        // 30104151,30104152,30104153
        public ErrorList GetScheduleList(ScheduleType scheduleType, DateTime dtTargetDate, DataSet dsScheduleList)
        {
            // Any exception is logged and swallowed, so the caller receives an empty ErrorList and
            // whatever the DataSet contained by then.
            Logging.DebugBegan();
            ErrorList elReturn = new ErrorList();
            try
            {
                ScheduleList scheduleList = new ScheduleList();
                elReturn = scheduleList.MakeScheduleList((int)scheduleType, dtTargetDate, dsScheduleList);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            return elReturn;
        }

        // 30100151
        public DataSet InitialScheduleList()
        {
            // Returns the empty schedule-list DataSet whose structure GetScheduleList expects to
            // fill.
            Logging.DebugBegan();
            ScheduleList scheduleList = new ScheduleList();
            return scheduleList.InitialScheduleList();
        }

        // 10204201,10204202
        // 10204251,10204252,10204253,10204254
        // <summary>
        // プロトコル別のスケジュール設定ファイルを削除する
        // </summary>
        public bool DeleteSetting(string protocol, string user)
        {
            // Passing empty strings picks the broadest branch in both deletion helpers. Here every
            // change row for this protocol and user is removed, together with every setting row
            // for this user.
            Logging.DebugBegan();
            return DeleteSetting(protocol, user, string.Empty, string.Empty, string.Empty);
        }

        // <summary>
        // プロトコル別のスケジュール設定ファイルを削除する
        // </summary>
        public bool DeleteSetting(string protocol, string user, string file)
        {
            // With only the file given, the deletion helpers remove rows that match the user and
            // this file, and the change list also matches the protocol.
            Logging.DebugBegan();
            return DeleteSetting(protocol, user, file, string.Empty, string.Empty);
        }

        public bool DeleteSetting(string protocol, string user, string file, string flow)
        {
            // A non-empty flow takes precedence over the file in both helpers, so rows are matched
            // by user and flow, plus protocol in the change list.
            Logging.DebugBegan();
            return DeleteSetting(protocol, user, file, flow, string.Empty);
        }

        public bool DeleteSetting(string protocol, string user, string file, string flow, string schedule)
        {
            Logging.DebugBegan();
            // Order matters. Both stores are loaded and edited in memory, the change list is saved
            // before the settings, log lines are written only after both saves succeed, and the
            // next list is rebuilt last from the saved data. Any false result stops the sequence
            // and returns false; the finally block still disposes all three DataSets.
            DataSet dsSetting = InitialSetting();
            DataSet dsChangeList = InitialChangeList();
            DataSet dsNextList = InitialNextList();
            bool bReturn = false;

            try
            {
                if (!GetSettingList(dsSetting))
                {
                    return bReturn;
                }

                if (!GetChangeList(dsChangeList))
                {
                    return bReturn;
                }

                // Change entries go first, so that no override is left pointing at a setting that
                // no longer exists.
                if (!DeleteChangeListDataSet(dsChangeList, protocol, user, file, flow, schedule))
                {
                    return bReturn;
                }

                ArrayList messagelist = new ArrayList();
                // Collects the flow name and schedule of each removed setting row, for the log
                // loop below.
                if (!DeleteSettingDataSet(dsSetting, protocol, user, file, flow, schedule, messagelist))
                {
                    return bReturn;
                }

                // Nothing has been written before this point, so a failure in the in-memory steps
                // leaves both files unchanged.
                if (!SetChangeList(dsChangeList))
                {
                    return bReturn;
                }

                if (!SetSettingList(dsSetting))
                {
                    return bReturn;
                };

                // One information log line per removed setting row.
                for (int i = 0; i < messagelist.Count; i++)
                {
                    DeleteInfo deleteInfo = new DeleteInfo();
                    deleteInfo = (DeleteInfo)messagelist[i];
                    PutInfo("10204002", deleteInfo.flow, deleteInfo.schedule);
                }

                // Rebuilds the next list so that the deleted schedules no longer appear as
                // upcoming runs.
                if (!MakeNextList(dsNextList))
                {
                    return bReturn;
                };

                if (!SetNextList(dsNextList))
                {
                    return bReturn;
                };
                bReturn = true;
            }
            catch (Exception ex)
            {
                // Logs, writes an error entry naming the flow and schedule, and rethrows; callers
                // must handle the exception, because false is returned only for failed steps.
                Logging.DebugException(ex);
                PutError("10204052", flow, schedule, ex.Message);
                throw ex;
            }
            finally
            {
                dsSetting.Dispose();
                dsChangeList.Dispose();
                dsNextList.Dispose();
            }
            return bReturn;
        }

        public string GetName(string user, string file, string flow)
        {
            // Returns the Schedule column of the first setting row for the user that matches by
            // flow, or by file when flow is empty. If settings cannot be loaded or nothing
            // matches, it returns an empty string; the miss throws at view[0] and the catch
            // swallows it.
            Logging.DebugBegan();
            DataSet dsSetting = InitialSetting();
            string sName = string.Empty;

            try
            {
                if (!GetSettingList(dsSetting))
                {
                    return sName;
                }

                DataView view = new DataView(dsSetting.Tables["Setting"]);
                string sFilter = string.Empty;

                if (!string.IsNullOrEmpty(flow))
                {
                    sFilter = string.Format("User = '{0}' AND Flow = '{1}'", user, flow);
                }
                else
                {
                    sFilter = string.Format("User = '{0}' AND File = '{1}'", user, file);
                }

                view.RowFilter = sFilter;
                // Only the first match is used when several schedules share the user and flow or
                // file.
                sName = Common.TryParseString(view[0]["Schedule"]);
                view.Dispose();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                dsSetting.Dispose();
            }

            return sName;
        }

        public bool GetSettingList(DataSet dsSetting)
        {
            // Loads all settings only when setting.CheckExpiration passes; otherwise the DataSet
            // is left unfilled and false is returned.
            Logging.DebugBegan();
            bool bRet = false;
            Setting setting = new Setting();

            if (setting.CheckExpiration())
            {
                bRet = setting.GetSettingList(dsSetting);
            }

            return bRet;
        }

        public bool GetSettingList(DataSet dsSetting, bool bIsValidate)
        {
            // Same expiration gate as the single-argument version; bIsValidate is passed through,
            // together with false as a third argument.
            Logging.DebugBegan();
            bool bRet = false;
            Setting setting = new Setting();

            if (setting.CheckExpiration())
            {
                bRet = setting.GetSettingList(dsSetting, bIsValidate, false);
            }

            return bRet;
        }

        public bool GetSettingList(DataSet dsSetting, string protocol, string user, string file, string flow, string schedule)
        {
            // Unlike the unfiltered versions, this one skips the expiration check and fills the
            // DataSet only with rows matching the given keys.
            Logging.DebugBegan();
           
            Setting setting = new Setting();

            return setting.GetSettingList(dsSetting, protocol, user, file, flow, schedule);
        }

        // 10204202,10204002,10204003
        public bool SetSettingList(DataSet dsSetting)
        {
            // Writes the settings DataSet back to its store.
            Logging.DebugBegan();
            Setting setting = new Setting();
            return setting.SetSettingList(dsSetting);
        }

        public DataSet InitialSetting()
        {
            // Creates an empty settings DataSet with the structure that the other setting methods
            // expect.
            Logging.DebugBegan();
            Setting setting = new Setting();
            return setting.InitialSetting();
        }

        // 10204253,10204151,10204152
        // 10204253,10204201,10204202
        public bool GetChangeList(DataSet dsChangeList)
        {
            Logging.DebugBegan();
            ChangeList changelist = new ChangeList();
            // Fills the DataSet with the whole change list.
            return changelist.GetChangeList(dsChangeList);
        }

        public bool GetChangeList(DataSet dsChangeList, string protocol, string user, string file, string flow, string schedule, DateTime scheduledatetime, DateTime prevDateTime)
        {
            Logging.DebugBegan();
            ChangeList changelist = new ChangeList();
            // Fills the DataSet with change entries for one schedule under its current or previous
            // time; CheckChangeStatus reads only the first row.
            return changelist.GetChangeList(dsChangeList, protocol, user, file, flow, schedule, scheduledatetime, prevDateTime);
        }

        //10204253,10204201,10204251,10204252
        public bool SetChangeList(DataSet dsChangeList)
        {
            Logging.DebugBegan();
            ChangeList changelist = new ChangeList();
            // Writes the whole change list back, including rows added, edited or deleted in
            // memory.
            return changelist.SetChangeList(dsChangeList);
        }

        public DataSet InitialChangeList()
        {
            Logging.DebugBegan();
            ChangeList changelist = new ChangeList();
            // Creates the empty change-list DataSet that the change-list methods fill and save.
            return changelist.InitialChangeList();
        }

        // NextScheduleの作成処理
        // 30101153
        public bool MakeNextList(DataSet dsNextList)
        {
            Logging.DebugBegan();
            NextList nextlist = new NextList();
            // Computes the upcoming runs into the DataSet; it does not write them, so SetNextList
            // must follow.
            return nextlist.MakeNextList(dsNextList);
        }

        // NextScheduleの作成処理(Neoスケジューラーサービスから)
        public bool MakeNextList(DataSet dsNextList, DataSet dataset)
        {
            Logging.DebugBegan();
            NextList nextlist = new NextList();
            // Service-side variant that also receives a second DataSet as input to the
            // computation.
            return nextlist.MakeNextList(dsNextList, dataset);
        }

        // 30004251,30004252
        // 30101051,30101052
        // 30101156,30101157
        public bool GetNextList(DataSet dsNextList)
        {
            Logging.DebugBegan();
            NextList nextlist = new NextList();
            // Loads the stored next list as it is, without recomputing it.
            return nextlist.GetNextList(dsNextList);
        }

        public bool GetNextList(DataSet dsNextList, string protocol, string user, string file, string flow, string schedule, DateTime scheduledatetime)
        {
            Logging.DebugBegan();
            NextList nextlist = new NextList();
            // Loads only the next-list entries for one schedule at one time.
            return nextlist.GetNextList(dsNextList, protocol, user, file, flow, schedule, scheduledatetime);
        }

        public bool SetNextList(DataSet dsNextList)
        {
            Logging.DebugBegan();
            NextList nextlist = new NextList();
            // Writes the next list through the normal save path.
            return nextlist.SetNextList(dsNextList);
        }

        public bool SetNextList(DataSet dsNextList, bool isForce)
        {
            // isForce chooses the forced save path of NextList instead of the normal one.
            Logging.DebugBegan();
            bool bRet = false;
            NextList nextlist = new NextList();

            if (isForce)
            {
                bRet = nextlist.SetNextListForce(dsNextList);
            }
            else
            {
                bRet = nextlist.SetNextList(dsNextList);
            }

            return bRet;
        }

        public DataSet InitialNextList()
        {
            Logging.DebugBegan();
            NextList nextlist = new NextList();
            // Creates the empty next-list DataSet used by the next-list methods.
            return nextlist.InitialNextList();
        }

        // 実行中スケジュールは存在するか
        public bool IsExecutingCheck()
        {
            // Loads the stored next list itself and reports whether any entry in it is marked as
            // running.
            bool bRet = false;
            DataSet dsNextList = InitialNextList();
            GetNextList(dsNextList);

            NextList nextlist = new NextList();
            if (nextlist.IsExecutingCheck(dsNextList))
            {
                bRet = true;
            }
            return bRet;
        }

        public bool IsExecutingCheck(DataSet dsNextList)
        {
            bool bRet = false;

            // Same check on a next list the caller has already loaded, which avoids reading the
            // store again.
            NextList nextlist = new NextList();
            if (nextlist.IsExecutingCheck(dsNextList))
            {
                bRet = true;
            }

            return bRet;
        }

        // 実行中スケジュールはdsNextListから除外してあるこれで絞り込む
        public bool IsExecutingCheck(DataSet dsNextList, string protocol, string user, string file, string flow, string schedule, DateTime scheduleDateTime)
        {
            // Narrows the executing check to one schedule at one time within the given next list.
            bool bRet = false;
            NextList nextlist = new NextList();
            if (nextlist.IsExecutingCheck(dsNextList, protocol, user, file, flow, schedule, scheduleDateTime))
            {
                bRet = true;
            }

            return bRet;
        }

        public static void PutInfo(string id, params string[] variables)
        {
            // Static forwarders to BusinessLogics logging, so callers do not need to create an
            // instance; the id selects the message and the variables fill it.
            BusinessLogics.PutInfo(id, variables);
        }

        public static void PutWarn(string id, params string[] variables)
        {
            BusinessLogics.PutWarn(id, variables);
        }

        public static void PutError(string id, params string[] variables)
        {
            BusinessLogics.PutError(id, variables);
        }

        public static void PutFatal(string id, params string[] variables)
        {
            BusinessLogics.PutFatal(id, variables);
        }

        // 次回のスケジュール実行時刻までの残り時間の取得
        public int GetRemainingTime(DateTime ScheduleDateTime)
        {
            // Returns the wait before the next run in seconds, never 0 for a due run. A time at or
            // before now gives 1. For example, 10 minutes 5 seconds ahead gives 10*60+5 = 605.
            // When span.Hours is 1 or more, the MaxInterval value is kept.
            Logging.DebugBegan();
            TimeSpan span;
            int iRemainingTime = int.Parse(Resources.Statements.MaxInterval);

            try
            {
                if (ScheduleDateTime <= DateTime.Now)
                {
                    iRemainingTime = 1;
                }
                else
                {
                    span = ScheduleDateTime - DateTime.Now;
                    if (span.Hours < 1)
                    {
                        iRemainingTime = (span.Minutes * 60) + span.Seconds;
                        // A remaining time under one second rounds down to 0 and is raised to 1.
                        if (iRemainingTime == 0)
                        {
                            iRemainingTime = 1;
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return iRemainingTime;
        }

        public bool DeleteChangeListDataSetExecute(DataSet dsChangeList, string protocol, string user, string file, string flow, string scheduleName, bool IsExecute)
        {
            // Removes change rows of one schedule whose IsExecute flag equals the given value,
            // leaving entries in the other state. Rows with a File are matched by file; rows
            // without one are matched by flow.
            Logging.DebugBegan();
            bool bRet = false;

            try
            {
                // The change-list DataSet keeps its rows in a table named Setting.
                DataTable dtbSetting = dsChangeList.Tables["Setting"];
                // Walks backwards, so deleting a row cannot shift the index of a row that has not
                // been visited yet.
                for (int i = dtbSetting.Rows.Count - 1; i > -1; i--)
                {
                    DataRow row = dtbSetting.Rows[i];

                    // fileの有無で条件を作る
                    if (string.IsNullOrEmpty(Common.TryParseString(row["File"])))
                    {
                        if (Common.TryParseString(row["Protocol"]).Equals(protocol)
                         && Common.TryParseString(row["User"]).Equals(user)
                         && Common.TryParseString(row["Flow"]).Equals(flow)
                         && Common.TryParseString(row["Schedule"]).Equals(scheduleName)
                         && Common.TryParseBool(row["IsExecute"].ToString()) == IsExecute)
                        {
                            row.Delete();
                        }
                    }
                    else
                    {
                        if (Common.TryParseString(row["Protocol"]).Equals(protocol)
                         && Common.TryParseString(row["User"]).Equals(user)
                         && Common.TryParseString(row["File"]).Equals(file)
                         && Common.TryParseString(row["Schedule"]).Equals(scheduleName)
                         && Common.TryParseBool(row["IsExecute"].ToString()) == IsExecute)
                        {
                            row.Delete();
                        }
                    }
                }
                bRet = true;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return bRet;
        }

        public bool DeleteChangeListDataSet(DataSet dsChangeList, string protocol, string user, string file, string flow, string scheduleName)
        {
            // MinValue skips the exact-time branch of the private version, so matching falls to
            // the most specific non-empty key among schedule, flow, file and user.
            Logging.DebugBegan();
            return DeleteChangeListDataSet(dsChangeList, protocol, user, file, flow, scheduleName, DateTime.MinValue);
        }

        private bool DeleteChangeListDataSet(DataSet dsChangeList, string protocol, string user, string file, string flow, string scheduleName, DateTime scheduleDateTime)
        {
            // Deletes change rows by the most specific key given: the exact schedule time when it
            // is later than MinValue, then the schedule name, then the flow, file or user. If all
            // of them are empty, nothing is deleted and the result is still true.
            Logging.DebugBegan();
            bool bRet = false;

            try
            {
                DataTable dtbSetting = dsChangeList.Tables["Setting"];

                // The exact-time branch requires all five keys to match, including both File and
                // Flow, plus the parsed ScheduleDateTime.
                if (scheduleDateTime > DateTime.MinValue)
                {
                    for (int i = dtbSetting.Rows.Count - 1; i > -1; i--)
                    {
                        DataRow row = dtbSetting.Rows[i];

                        if (Common.TryParseString(row["Protocol"]).Equals(protocol)
                         && Common.TryParseString(row["User"]).Equals(user)
                         && Common.TryParseString(row["File"]).Equals(file)
                         && Common.TryParseString(row["Flow"]).Equals(flow)
                         && Common.TryParseString(row["Schedule"]).Equals(scheduleName)
                         && Common.TryParseDateTime(Common.TryParseString(row["ScheduleDateTime"])) == scheduleDateTime)
                        {
                            row.Delete();
                        }
                    }
                }
                else if (!string.IsNullOrEmpty(scheduleName))
                {
                    // Without a time, a row's own File value decides whether it is matched by flow
                    // or by file, together with protocol, user and schedule name.
                    for (int i = dtbSetting.Rows.Count - 1; i > -1; i--)
                    {
                        DataRow row = dtbSetting.Rows[i];

                        // fileの有無で条件を作る
                        if (string.IsNullOrEmpty(Common.TryParseString(row["File"])))
                        {
                            if (Common.TryParseString(row["Protocol"]).Equals(protocol)
                             && Common.TryParseString(row["User"]).Equals(user)
                             && Common.TryParseString(row["Flow"]).Equals(flow)
                             && Common.TryParseString(row["Schedule"]).Equals(scheduleName))
                            {
                                row.Delete();
                            }
                        }
                        else
                        {
                            if (Common.TryParseString(row["Protocol"]).Equals(protocol)
                             && Common.TryParseString(row["User"]).Equals(user)
                             && Common.TryParseString(row["File"]).Equals(file)
                             && Common.TryParseString(row["Schedule"]).Equals(scheduleName))
                            {
                                row.Delete();
                            }
                        }
                    }
                }
                else if (!string.IsNullOrEmpty(flow))
                {
                    // Removes every change row for the flow under this protocol and user, across
                    // all its schedules.
                    for (int i = dtbSetting.Rows.Count - 1; i > -1; i--)
                    {
                        DataRow row = dtbSetting.Rows[i];

                        if (Common.TryParseString(row["Protocol"]).Equals(protocol)
                         && Common.TryParseString(row["User"]).Equals(user)
                         && Common.TryParseString(row["Flow"]).Equals(flow))
                        {
                            row.Delete();
                        }
                    }
                }
                else if (!string.IsNullOrEmpty(file))
                {
                    // Removes every change row for the file under this protocol and user.
                    for (int i = dtbSetting.Rows.Count - 1; i > -1; i--)
                    {
                        DataRow row = dtbSetting.Rows[i];

                        if (Common.TryParseString(row["Protocol"]).Equals(protocol)
                         && Common.TryParseString(row["User"]).Equals(user)
                         && Common.TryParseString(row["File"]).Equals(file))
                        {
                            row.Delete();
                        }
                    }
                }
                else if (!string.IsNullOrEmpty(user))
                {
                    // Removes every change row for this protocol and user.
                    for (int i = dtbSetting.Rows.Count - 1; i > -1; i--)
                    {
                        DataRow row = dtbSetting.Rows[i];

                        if (Common.TryParseString(row["Protocol"]).Equals(protocol)
                        && Common.TryParseString(row["User"]).Equals(user))
                        {
                            row.Delete();
                        }
                    }
                }

                // True means no exception occurred, not that any row was deleted.
                bRet = true;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return bRet;
        }

        private bool DeleteSettingDataSet(DataSet dsSetting, string protocol, string user, string file, string flow,
                                         string schedule, ArrayList messageList)
        {
            // Deletes setting rows by the most specific key given (schedule, then flow, file,
            // user) and records a DeleteInfo for each one. Unlike the change-list deletion, rows
            // are matched without the protocol.
            Logging.DebugBegan();
            bool bRet = false;
            Setting setting = new Setting();
            string sFlowName = string.Empty;

            try
            {
                DataTable dtbSetting = dsSetting.Tables["Setting"];

                // Reorders the table into descending key order before the backward scan.
                if (!SortSetting(dtbSetting, false))
                {
                    return false;
                }

                // The schedule branch deletes at most one row: the loop breaks after the first
                // match found from the end of the table.
                if (!string.IsNullOrEmpty(schedule))
                {
                    for (int i = dtbSetting.Rows.Count - 1; i > -1; i--)
                    {
                        DataRow row = dtbSetting.Rows[i];
                        if (string.IsNullOrEmpty(Common.TryParseString(row["File"])))
                        {
                            if (Common.TryParseString(row["User"]).Equals(user)
                             && Common.TryParseString(row["Flow"]).Equals(flow)
                             && Common.TryParseString(row["Schedule"]).Equals(schedule))
                            {
                                sFlowName = setting.GetFlowName(row["Flow"].ToString(), row["User"].ToString(),
                                                                row["File"].ToString());
                                DeleteInfo deleteInfo = new DeleteInfo();
                                deleteInfo.flow = sFlowName;
                                deleteInfo.schedule = row["Schedule"].ToString();
                                messageList.Add(deleteInfo);
                                row.Delete();

                                break;
                            }
                        }
                        else
                        {
                            if (Common.TryParseString(row["User"]).Equals(user)
                             && Common.TryParseString(row["File"]).Equals(file)
                             && Common.TryParseString(row["Schedule"]).Equals(schedule))
                            {
                                sFlowName = setting.GetFlowName(row["Flow"].ToString(), row["User"].ToString(),
                                                                row["File"].ToString());
                                DeleteInfo deleteInfo = new DeleteInfo();
                                deleteInfo.flow = sFlowName;
                                deleteInfo.schedule = row["Schedule"].ToString();
                                messageList.Add(deleteInfo);
                                row.Delete();

                                break;
                            }
                        }
                    }
                }
                else if (!string.IsNullOrEmpty(flow))
                {
                    // The flow, file and user branches delete every matching row and log each one.
                    for (int i = dtbSetting.Rows.Count - 1; i > -1; i--)
                    {
                        DataRow row = dtbSetting.Rows[i];

                        if (Common.TryParseString(row["User"]).Equals(user)
                         && Common.TryParseString(row["Flow"]).Equals(flow))
                        {
                            sFlowName = setting.GetFlowName(row["Flow"].ToString(), row["User"].ToString(), row["File"].ToString());
                            DeleteInfo deleteInfo = new DeleteInfo();
                            deleteInfo.flow = sFlowName;
                            deleteInfo.schedule = row["Schedule"].ToString();
                            messageList.Add(deleteInfo);
                            row.Delete();
                        }
                    }
                }
                else if (!string.IsNullOrEmpty(file))
                {
                    for (int i = dtbSetting.Rows.Count - 1; i > -1; i--)
                    {
                        DataRow row = dtbSetting.Rows[i];

                        if (Common.TryParseString(row["User"]).Equals(user)
                         && Common.TryParseString(row["File"]).Equals(file))
                        {
                            sFlowName = setting.GetFlowName(row["Flow"].ToString(), row["User"].ToString(), row["File"].ToString());
                            DeleteInfo deleteInfo = new DeleteInfo();
                            deleteInfo.flow = sFlowName;
                            deleteInfo.schedule = row["Schedule"].ToString();
                            messageList.Add(deleteInfo);
                            row.Delete();
                        }
                    }
                }
                else if (!string.IsNullOrEmpty(user))
                {
                    for (int i = dtbSetting.Rows.Count - 1; i > -1; i--)
                    {
                        DataRow row = dtbSetting.Rows[i];

                        if (Common.TryParseString(row["User"]).Equals(user))
                        {
                            sFlowName = setting.GetFlowName(row["Flow"].ToString(), row["User"].ToString(), row["File"].ToString());
                            DeleteInfo deleteInfo = new DeleteInfo();
                            deleteInfo.flow = sFlowName;
                            deleteInfo.schedule = row["Schedule"].ToString();
                            messageList.Add(deleteInfo);
                            row.Delete();
                        }
                    }
                }

                // Restores ascending key order. Because the sort copies only current rows, rows
                // deleted above are dropped from the table here rather than kept as deleted rows.
                if (!SortSetting(dtbSetting, true))
                {
                    return false;
                }

                bRet = true;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return bRet;
        }

        // 指定されたDataTableを並び変える
        private bool SortSetting(DataTable data, bool bSortAsc)
        {
            // Rewrites the table in place in the requested key order; any exception makes it
            // return false, and the table may then be left cleared.
            bool bRet = false;
            try
            {
                // The clone copies only the structure, so sorted rows can be imported into it
                // without touching the source while the view is enumerated.
                DataTable dtbTemp = data.Clone();
                DataView dvSort = new DataView(data);

                string sSort = string.Empty;
                if (bSortAsc)
                {
                    sSort = "Protocol, User, File, Flow, Schedule";
                }
                else
                {
                    sSort = "Protocol DESC, User DESC, File DESC, Flow DESC, Schedule DESC";
                }
                dvSort.Sort = sSort;

                // The DataView shows current rows only, so rows already marked deleted are not
                // imported.
                foreach (DataRowView dataRow in dvSort)
                {
                    dtbTemp.ImportRow(dataRow.Row);
                }

                // Clears the original and merges the sorted copy back, so callers holding the same
                // DataTable object see the new order.
                data.Clear();
                data.Merge(dtbTemp);

                bRet = true;
            }
            catch (Exception ex)
            {
                string m = ex.Message;
                bRet = false;
            }
            return bRet;
        }

        // 0件のNextScheduleファイルを作成する
        public void MakeZeroNextList()
        {
            // NextSchedule無の作成(システムのセットアップ用)
            using (StreamWriter sw = new StreamWriter(
                        Path.Combine(Common.GetNeoRoot(),
                        "NextSchedule.xml"), false,
                        Encoding.GetEncoding(Resources.Statements.NextScheduleEncoding)))
            {
            }
        }

        // 稼働中のNeoスケジューラーは存在するか
        public bool IsActiveSchedule()
        {
            // Delegates to BusinessLogics to report whether a scheduler instance is running.
            BusinessLogics blLog = new BusinessLogics();
            return blLog.IsActiveSchedule();
        }

        // 二重起動する前にチェックする
        public bool IsExistNeoAutoOperation()
        {
            // Returns true when the named mutex built from the LicenseKey setting is already held
            // by someone else. It returns false when system settings cannot be loaded.
            bool bReturn = false;
            Common cmn = Common.GetInstance();

            if (cmn.GetSetting())
            {
                string sSubjectKey = string.Empty;
                string sIssuerName = string.Empty;
                DataView dv = new DataView(cmn.DataTableSystemSettings);

                // The NeoName value read here is not used further in this method.
                dv.RowFilter = "SettingName = 'NeoName'";
                sIssuerName += (string)dv[0]["SettingValue"];

                dv.RowFilter = "SettingName = 'LicenseKey'";
                sSubjectKey += (string)dv[0]["SettingValue"];

                // Mutex name is the license key followed by NeoAutoOperation, in the Global
                // namespace so that it is seen across sessions.
                sSubjectKey += "NeoAutoOperation";

                dv.Dispose();

                Mutex m = new Mutex(false, string.Format(@"Global\{0}", sSubjectKey));

                // A zero timeout only probes: failing to acquire means another holder owns the
                // mutex.
                if (!m.WaitOne(0, false))
                {
                    bReturn = true;
                }
                else
                {
                    // When the probe did acquire the mutex, it is released at once, so the probe
                    // itself never keeps ownership.
                    m.ReleaseMutex();
                }
                // 解放する
                m.Close();
            }
            return bReturn;
        }

        // Neoスケジューラーサービス内処理の(日にち変わりの時の処理)
        public void CreateScheduleNextList()
        {
            // Run by the service when the date changes. Exceptions are logged and recorded as an
            // error entry instead of being thrown.
            try
            {
                //そもそも二重起動している場合
                if (!IsExistNeoAutoOperation())
                {
                    // When the mutex is free, the next list file is replaced with an empty one.
                    MakeZeroNextList();
                }
                else
                {
                    // When the mutex is held and a scheduler is active, the next list is
                    // recomputed and saved only if computing it succeeded.
                    if (IsActiveSchedule())
                    {
                        // 初期化の時点でここのメソッドを参照する
                        NextList nextList = new NextList();
                        DataSet dataSet = nextList.InitialNextList();
                        if (nextList.MakeNextList(dataSet))
                        {
                            nextList.SetNextList(dataSet);
                        }
                        dataSet.Dispose();
                        nextList = null;
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                PutError("30101701", ex.Message);
            }
        }

        /// <summary>
        /// Holds the flow name and schedule of one removed setting row until DeleteSetting writes
        /// its log line.
        /// </summary>
        private class DeleteInfo
        {
            public string flow;
            public string schedule;
        }
    }
}
