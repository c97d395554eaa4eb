/*
 * Fills a caller-supplied next-list table with the runs planned for one target date (schType 1) or
 * from a start date through month end (schType 2). MakeScheduleList loads the settings and change
 * list through a Watch, and SetDate fixes the range in the fields OutStYMD and OutEndYMD. ReadData
 * then steps each setting forward with SetNextDay and adds each occurrence in range through
 * ChangeListCheck1. ChangeListCheck2 adds unexecuted change entries dated in range. Because these
 * fields are shared state, SetDate must run before the checks. Most failures are logged and
 * collected into an ErrorList, and processing continues.
 */
using System;
using System.Data;
using Privano.Neo.Schedule.Da;

namespace Privano.Neo.Schedule.Biz
{
    /// <summary>
    /// Class representation for ScheduleList.
    /// </summary>
    internal class ScheduleList : BusinessLogics
    {
        /// <summary>
        /// 次回実行日
        /// </summary>
        public DateTime NextDay;

        /// <summary>
        /// 検索範囲開始年月日
        /// </summary>
        public DateTime OutStYMD;

        /// <summary>
        /// 月末日
        /// </summary>
        public DateTime OutEnd;

        /// <summary>
        /// 検索範囲終了年月日
        /// </summary>
        public DateTime OutEndYMD;

        /// <summary>
        /// ScheduleType
        /// </summary>
        public enum ScheduleType
        {
            /// <summary>
            /// None
            /// </summary>
            None,
            /// <summary>
            /// Daily
            /// </summary>
            Daily,
            /// <summary>
            /// Monthly
            /// </summary>
            Monthly,
        };

        /// <summary>
        /// データチェック
        /// </summary>
        private ErrorList ReadData(int schType, DataSet _sds, DataSet _cds, DataTable dt)
        {
            // Every ChangeListCheck1 result is added to errorList.
            ErrorList errorList = new ErrorList();

            string errCode = string.Empty;
            string message = string.Empty;

            // For each settings row RangeCheck keeps, this walks occurrences from
            // PrevScheduleDateTime through SetNextDay. It passes the ones that fall in range to
            // ChangeListCheck1.
            GetScheduleDateTime getScheduleDateTime = new GetScheduleDateTime();
            DateTime PrevScheduleDateTime;

            DataView dv = new DataView(_cds.Tables[0]);

            foreach (DataRow sdr in _sds.Tables[0].Rows)
            {
                //検索条件チェック
                if (RangeCheck(schType, sdr))
                    continue;

                bool inFlg = true;

                //スケジュール情報見直し後最終実行日取得
                getScheduleDateTime.SettingDataLoad(sdr);
                // The cast needs a DateTime column.
                PrevScheduleDateTime = (DateTime)sdr["PrevScheduleDateTime"];

                try
                {
                    // Each step sets PrevScheduleDateTime to NextDay, so the walk ends once an
                    // occurrence passes the end date. It relies on SetNextDay always moving
                    // forward.
                    while ((PrevScheduleDateTime.Date <= this.OutEndYMD.Date))
                    {
                        inFlg = true;

                        NextDay = getScheduleDateTime.SetNextDay(PrevScheduleDateTime);
                        //XMLの設定値に不備があった時
                        if (NextDay == DateTime.MinValue)
                        {
                            // A MinValue from SetNextDay ends this setting's walk with a logged
                            // error; the remaining settings are still processed.
                            errCode = "30101601";
                            PutError(errCode, Common.TryParseString(sdr[0]), Common.TryParseString(sdr[4]), Resources.Statements.NotGetScheduleDateTime);
                            break;
                        }

                        //再度チェック
                        //日スケジュールの場合 NextDay=当日のみ取得
                        if (schType == 1 && NextDay.Date != this.OutStYMD.Date)
                        {
                            // Daily keeps only occurrences on the target date but still steps
                            // through the rest. For a target of the 10th and a previous run on the
                            // 8th, the 9th is skipped, the 10th is added, and the 11th ends the
                            // walk.
                            inFlg = false;
                        }

                        if (schType == 2)
                        {

                            //Monthの場合は検索条件を示す月より小さい時は次へ
                            if (NextDay < OutStYMD)
                            {
                                // Monthly skips occurrences before the start date and stops at
                                // OutEndYMD, which is midnight on the day after month end.
                                PrevScheduleDateTime = NextDay;
                                continue;
                            }
                            //限界値を超えたら次へ
                            if (NextDay >= OutEndYMD)
                                break;
                        }

                        if (inFlg)
                        {
                            //変更リストチェック
                            errorList.AddRange(ChangeListCheck1(sdr, _cds, dt, NextDay, PrevScheduleDateTime));
                        }

                        //次へ
                        PrevScheduleDateTime = NextDay;

                    }
                }
                catch (Exception)
                {
                    // Only the current setting's walk is abandoned; occurrences already added stay
                    // in the table.
                    errCode = "30101652";

                    message = getErrorMessages(errCode, Common.TryParseString(sdr[0]), Common.TryParseString(sdr[4]));

                    errorList.Add(new ErrorInfo(string.Empty, message, errCode, string.Empty, string.Empty, new string[] { "" }));

                    PutError(errCode, Common.TryParseString(sdr[0]), Common.TryParseString(sdr[4]));
                }
            }

            return (errorList);
        }

        /// <summary>
        /// 検索範囲チェック
        /// </summary>
        public bool RangeCheck(int schType, DataRow sdr)
        {
            // Returns true when the row should be skipped. Daily skips rows whose period starts
            // after the target date or ends before it. Monthly skips rows whose period does not
            // overlap the start-to-end range. Both skip rows whose previous run date is after the
            // range end.
            bool retFlg = false;

            try
            {
                //Daily用
                if (schType == 1)
                {
                    if ((DateTime)sdr["PeriodBegin"] > OutStYMD)
                    {
                        retFlg = true;
                    }
                    if ((DateTime)sdr["PeriodEnd"] < OutEndYMD)
                    {
                        retFlg = true;
                    }
                }

                //Month用
                if (schType == 2)
                {
                    if ((DateTime)sdr["PeriodEnd"] < OutStYMD)
                    {
                        retFlg = true;
                    }
                    if ((DateTime)sdr["PeriodBegin"] > OutEndYMD)
                    {
                        retFlg = true;
                    }
                }
                if (((DateTime)sdr["PrevScheduleDateTime"]).Date > OutEndYMD.Date)
                {
                    retFlg = true;
                }
            }
            catch (Exception e)
            {

                // The exception is thrown again to the caller, which does not catch it.
                throw (e);
            }
            return retFlg;
        }

        /// <summary>
        /// 変更リストデータチェック
        /// </summary>
        public ErrorList ChangeListCheck1(DataRow sdr, DataSet _cds, DataTable dt, DateTime NextDay, DateTime PrevScheduleDateTime)
        {
            // With no matching change entry, the occurrence is added as Wait. Otherwise only the
            // first match is looked at. It adds a Cancel row only if IsExecute is not a boolean
            // true and ChangeDateTime equals datedefalt; otherwise nothing is added.
            ErrorList errorList = new ErrorList();

            string errCode = string.Empty;
            string message = string.Empty;

            string flow = string.Empty;
            string schedule = string.Empty;
            string Status = string.Empty;

            using (DataView dv = new DataView(_cds.Tables[0]))
            {
                try
                {
                    // The filter comes from the settings row and this occurrence's date.
                    dv.RowFilter = GetFilter(sdr, NextDay);

                    if (dv.Count == 0)
                    {
                        Status = "Wait";
                        errorList = this.AddSetting(dt, sdr, NextDay, PrevScheduleDateTime, Status);
                    }
                    else
                    {
                        foreach (DataRowView drv in dv)
                        {
                            flow = (string)drv["Flow"];
                            schedule = (string)drv["Schedule"];

                            // Equals(true) matches only a boxed boolean true; a string value never
                            // matches.
                            if (drv["IsExecute"].Equals(true))
                            {
                                break;
                            }
                            if (!drv["ChangeDateTime"].Equals(datedefalt))
                            {
                                break;
                            }
                            Status = "Cancel";
                            errorList = this.AddSetting(dt, sdr, NextDay, PrevScheduleDateTime, Status);
                            break;
                        }
                    }
                }
                catch (Exception)
                {
                    errCode = "30101652";

                    message = getErrorMessages(errCode, flow, schedule);

                    errorList.Add(new ErrorInfo(string.Empty, message, errCode, string.Empty, string.Empty, new string[] { "" }));

                    PutError(errCode, flow, schedule);
                }
            }

            return (errorList);
        }

        /// <summary>
        /// 変更リストチェック。取消を考慮
        /// </summary>
        public ErrorList ChangeListCheck2(int schType, DataSet _cds, DataTable dt)
        {
            // Adds unexecuted change entries whose ChangeDateTime falls on the target date (daily)
            // or in the start-to-end range (monthly). The comparison works on the first ten
            // characters of the dates as text.
            ErrorList errorList = new ErrorList();

            string errCode = string.Empty;
            string message = string.Empty;
            DataTable dtchange = new DataTable();

            DataView dv = new DataView(_cds.Tables[0]);
            // Both sides are rendered as text, so they must show the date as the same 10-character
            // prefix. The range test orders correctly only for a year-first, zero-padded format.
            string OutStYMDString = OutStYMD.ToString().Substring(0, 10);
            string OutEndString = OutEndYMD.ToString().Substring(0, 10);
            // Sorting by ChangeDateTime adds the change rows in time order.
            dv.Sort = "ChangeDateTime";

            try
            {
                if (schType == 1)
                {
                    // false formats as "False", so this filter reads IsExecute='False'.
                    dv.RowFilter
                        = string.Format("IsExecute='{0}' AND SUBSTRING(CONVERT(ChangeDateTime,'System.String'),1,10) ='{1}'"
                                                          , false
                                                          , OutStYMDString);
                    if (dv.Count != 0)
                    {
                        dtchange = dv.ToTable();
                        errorList = this.AddSetting(dt, dtchange);
                    }
                }

                if (schType == 2)
                {
                    // The upper bound is exclusive and OutEndYMD is the day after month end, so
                    // the whole last day of the month is included.
                    dv.RowFilter
                        = string.Format("IsExecute='{0}' AND SUBSTRING(CONVERT(ChangeDateTime,'System.String'),1,10) >= '{1}' AND SUBSTRING(CONVERT(ChangeDateTime,'System.String'),1,10) < '{2}'"
                                                          , false
                                                          , OutStYMDString
                                                          , OutEndString);

                    if (dv.Count != 0)
                    {
                        dtchange = dv.ToTable();
                        errorList = this.AddSetting(dt, dtchange);
                    }
                }
            }
            catch (Exception)
            {
                errCode = "30101652";

                message = getErrorMessages(errCode, _cds.Tables[0].Rows[0]["Flow"].ToString(), _cds.Tables[0].Rows[0]["Schedule"].ToString());

                errorList.Add(new ErrorInfo(string.Empty, message, errCode, string.Empty, string.Empty, new string[] { "" }));

                PutError(errCode, _cds.Tables[0].Rows[0]["Flow"].ToString(), _cds.Tables[0].Rows[0]["Schedule"].ToString());
            }

            return (errorList);
        }

        /// <summary>
        /// 次回実行予定一覧への追加１
        /// </summary>
        public ErrorList AddSetting(DataTable dt, DataRow sdr, DateTime NextDay, DateTime PrevScheduleDateTime, string Status)
        {
            // Copies a settings row into the next-list layout by column position. Columns 0 to 4
            // are copied as they are, 5 is the occurrence time, 6 the status, 7 is settings column
            // 10, and 8 is DefaultDate. Columns 9 and 10 are settings columns 8 and 9, and 11 is
            // the previous time. Both schemas must keep this column order.
            ErrorList errorList = new ErrorList();

            string errCode = string.Empty;
            string message = string.Empty;

            try
            {
                DataRow ndr = dt.NewRow();

                ndr[0] = sdr[0];
                ndr[1] = sdr[1];
                ndr[2] = sdr[2];
                ndr[3] = sdr[3];
                ndr[4] = sdr[4];
                ndr[5] = NextDay;
                ndr[6] = Status;
                ndr[7] = sdr[10];
                ndr[8] = DateTime.Parse(Resources.Statements.DefaultDate);
                ndr[9] = sdr[8];
                ndr[10] = sdr[9];
                ndr[11] = PrevScheduleDateTime;

                // A failure before Add leaves the table unchanged and is returned as one error.
                dt.Rows.Add(ndr);
            }
            catch (Exception)
            {
                errCode = "30101652";

                message = getErrorMessages(errCode, Common.TryParseString(sdr[0]), Common.TryParseString(sdr[4]));

                errorList.Add(new ErrorInfo(string.Empty, message, errCode, string.Empty, string.Empty, new string[] { "" }));

                PutError(errCode, Common.TryParseString(sdr[0]), Common.TryParseString(sdr[4]));
            }

            return errorList;
        }

        /// <summary>
        /// 次回実行予定一覧への追加２
        /// </summary>
        public ErrorList AddSetting(DataTable dt, DataTable dtchange)
        {
            // Maps each change row into the next-list layout: column 5 from change column 7, 7
            // from 9 and 8 from 5. A Change status becomes Wait, and columns 9 to 11 get defaults.
            ErrorList errorList = new ErrorList();

            string errCode = string.Empty;
            string message = string.Empty;

            string Flow = string.Empty;
            string Schedule = string.Empty;
            string Status = string.Empty;

            int iCount = dtchange.Rows.Count;

            try
            {
                for (int i = 0; i < iCount; i++)
                {
                    // These are kept so the error log can name the row that failed.
                    Flow = dtchange.Rows[i][1].ToString();
                    Schedule = dtchange.Rows[i][4].ToString();

                    DataRow ndr = dt.NewRow();

                    ndr[0] = dtchange.Rows[i][0].ToString();
                    ndr[1] = dtchange.Rows[i][1].ToString();
                    ndr[2] = dtchange.Rows[i][2].ToString();
                    ndr[3] = dtchange.Rows[i][3].ToString();
                    ndr[4] = dtchange.Rows[i][4].ToString();
                    // Values are passed as strings, so the table converts them to its column
                    // types; a value it cannot convert throws.
                    ndr[5] = dtchange.Rows[i][7].ToString();

                    if (dtchange.Rows[i][6].ToString().Equals("Change"))
                    {
                        ndr[6] = "Wait";
                    }
                    else
                    {
                        ndr[6] = dtchange.Rows[i][6].ToString();
                    }
                    ndr[7] = dtchange.Rows[i][9].ToString();
                    ndr[8] = dtchange.Rows[i][5].ToString();
                    ndr[9] = DateTime.Parse(Resources.Statements.DefaultDate);
                    ndr[10] = "";
                    ndr[11] = DateTime.Parse(Resources.Statements.DefaultDate);

                    // If row i fails, the earlier rows stay added and the later rows are skipped.
                    dt.Rows.Add(ndr);
                }

            }
            catch (Exception)
            {
                errCode = "30101652";

                message = getErrorMessages(errCode, Flow, Schedule);

                errorList.Add(new ErrorInfo(string.Empty, message, errCode, string.Empty, string.Empty, new string[] { "" }));

                PutError(errCode, Flow, Schedule);
            }

            return errorList;
        }

        /// <summary>
        /// ChangeListCheck1 compares ChangeDateTime to this value; it is parsed with the current
        /// culture.
        /// </summary>
        public DateTime datedefalt = DateTime.Parse("1900/01/01 00:00");

        /// <summary>
        /// InitialScheduleList.
        /// </summary>
        public DataSet InitialScheduleList()
        {
            // Returns an empty dataset in the next-list layout, for callers to pass to
            // MakeScheduleList.
            Privano.Neo.Schedule.Da.NextList nextList = new Privano.Neo.Schedule.Da.NextList();
            DataSet _dsx = nextList.CreateNextList();
            return _dsx;
        }

        /// <summary>
        /// Get the Schedule List
        /// </summary>
        /// <param name="schType">type.</param>
        /// <param name="dtTargetDate">dtTargetDate.</param>
        /// <param name="dsScheduleList">dsScheduleList.</param>
        public ErrorList MakeScheduleList(int schType, DateTime dtTargetDate, DataSet dsScheduleList)
        {
            // If the settings or change list cannot be loaded, no rows are added, but
            // SetDisplayInformation still runs on the dataset.
            ErrorList errorList = new ErrorList();

            string errCode = string.Empty;
            string message = string.Empty;


            DataSet _sds;
            Watch watch = new Watch();
            _sds = watch.InitialSetting();

            if (watch.GetSettingList(_sds))
            {

                DataSet _cds;
                _cds = watch.InitialChangeList();

                if (watch.GetChangeList(_cds))
                {
                    var dt = dsScheduleList.Tables[0];

                    //検索範囲年月日を規定
                    errorList = SetDate(schType, dtTargetDate);

                    //スケジュールデータチェック
                    foreach (ErrorInfo info in ReadData(schType, _sds, _cds, dt))
                    {
                        errorList.Add(info);
                    }

                    //変更リストチェック
                    foreach (ErrorInfo info in ChangeListCheck2(schType, _cds, dt))
                    {
                        errorList.Add(info);
                    }

                    //スケジュール検索結果を並び替える
                    SortScheduleList(dt);

                    // _sds is disposed only on the path where both loads succeed.
                    _sds.Dispose();
                }
            }

            SetDisplayInformation(dsScheduleList);

            return errorList;
        }

        /// <summary>
        /// 検索範囲年月日規定
        /// </summary>
        private ErrorList SetDate(int schType, DateTime dtTargetDate)
        {
            // Daily uses the target date as both start and end. Monthly clamps a start earlier
            // than now to today and ends at midnight on the day after month end. Any other schType
            // leaves the fields as they were.
            ErrorList errorList = new ErrorList();

            string errCode = string.Empty;
            string message = string.Empty;

            DateTime tpDate = dtTargetDate;
            DateTime sysDate = DateTime.Now;

            try
            {
                //日スケジュールの時
                if (schType == 1)
                {
                    OutStYMD = tpDate.Date;
                    OutEndYMD = tpDate.Date;
                }

                //月スケジュールの時
                if (schType == 2)
                {
                    //当月で過去の時は当日返す
                    if (tpDate < sysDate)
                    {
                        // A target of today at midnight is earlier than now too, but its date
                        // stays the same.
                        tpDate = sysDate;
                    }

                    OutStYMD = tpDate.Date;

                    int dayCnt = System.DateTime.DaysInMonth(this.OutStYMD.Year, this.OutStYMD.Month);
                    // Builds the month's last day from the year, the month and the day count,
                    // e.g. 2024/02 and 29 give 2024/02/29.
                    OutEnd = new DateTime(this.OutStYMD.Year, this.OutStYMD.Month, dayCnt);
                    // For a start on the 15th of a 30-day month, OutEnd is the 30th and OutEndYMD
                    // is the 1st of the next month.
                    OutEndYMD = OutEnd.AddDays(1);
                }
            }
            catch (Exception e)
            {
                errCode = "30101651";

                message = e.Message;

                errorList.Add(new ErrorInfo(string.Empty, message, errCode, string.Empty, string.Empty, new string[0]));

                PutError(errCode, message);
            }

            return errorList;
        }
    }
}
