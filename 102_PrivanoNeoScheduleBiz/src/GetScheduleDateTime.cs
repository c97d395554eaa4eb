/*
 * Works out the next run date and time of one schedule from its setting row and its previous run.
 * SettingDataLoad fills the period, the interval kind, the weekday/day/date lists and the
 * execution times from fixed column positions. SetNextDay then resets the flags and adjusts
 * PrevScheduleDateTime by the log storage period and PeriodBegin. getBeforeDateCheck decides
 * whether the previous date is itself a run day, getTime picks the next time of day or rolls over,
 * and GetWeek, GetMonth, GetEndMonth or GetDate finds a later date. These helpers pass results
 * through the instance fields nextTime, nextDay, timeCheck and nextCheck, so they must run in that
 * order on one instance. A result past PeriodEnd becomes the MaxDate resource value, and any
 * exception becomes DateTime.MinValue.
 */
using System;
using System.Data;

using Privano.Neo.Base.BusinessLogics;

namespace Privano.Neo.Schedule.Biz
{
    /// <summary>
    /// GetScheduleDateTimeクラス
    /// </summary>
    public class GetScheduleDateTime : BusinessLogics
    {


        #region フィールド

        /// <summary>
        /// The values 0 to 6 follow the same order as System.DayOfWeek, which is also the index
        /// order of ExecutionWeek.
        /// </summary>
        private enum DayWeek
        {
            Sunday = 0,
            Monday,
            Tuesday,
            Wednesday,
            Thursday,
            Friday,
            Saturday,
        }

        private ErrorList errorInfoList = new ErrorList();

        public DateTime dateDefault;

        /// <summary>
        /// True means the next run falls on a date after PrevScheduleDateTime's date, so SetNextDay
        /// calls a date helper; false means the same date at nextTime.
        /// </summary>
        public bool nextCheck;

        /// <summary>
        /// Set only by getBeforeDateCheck when the previous date satisfies the interval rule; it
        /// makes SetNextDay search ExecutionTime with getTime. Only SetNextDay resets it.
        /// </summary>
        public bool timeCheck;

        /// <summary>
        /// Captured once when the instance is created; getBeforeDateSet compares against this value
        /// rather than the current clock.
        /// </summary>
        public DateTime NowDate = DateTime.Now;

        /// <summary>
        /// Holds whatever the last date helper assigned; only GetWeek resets it to MinValue before
        /// searching.
        /// </summary>
        private DateTime nextDay;

        /// <summary>
        /// Time of day that SetNextDay adds to the chosen date to form NextDay.
        /// </summary>
        private TimeSpan nextTime;

        #endregion

        #region プロパティ

        /// <summary>
        /// 取得
        /// </summary>
        /// <returns>日付を取得</returns>
        public DateTime NextDay;

        /// <summary>
        /// 取得設定
        /// </summary>
        /// <returns>スケジュール期間開始を取得、または設定</returns>
        public DateTime PeriodBegin { get; set; }

        /// <summary>
        /// 取得設定
        /// </summary>
        /// <returns>スケジュール期間終了を取得、または設定</returns>
        public DateTime PeriodEnd { get; set; }

        /// <summary>
        /// 取得設定
        /// </summary>
        /// <returns>前回のスケジュール日時を取得、または設定</returns>
        public DateTime PrevScheduleDateTime { get; set; }

        /// <summary>
        /// 取得設定
        /// </summary>
        /// <returns>日付間隔タブの選択状態を取得、または設定</returns>
        public string Interval { get; set; }

        /// <summary>
        /// 取得設定
        /// </summary>
        /// <returns>曜日を取得、または設定</returns>
        public int[] ExecutionWeek { get; set; }

        /// <summary>
        /// 取得設定
        /// </summary>
        /// <returns>日にちごとを取得、または設定</returns>
        public int[] ExecutionDay { get; set; }

        /// <summary>
        /// 取得設定
        /// </summary>
        /// <returns>日付指定を取得、または設定</returns>
        public DateTime[] SpecifiedDate { get; set; }

        /// <summary>
        /// 取得設定
        /// </summary>
        /// <returns>時刻指定を取得、または設定</returns>
        public string[] ExecutionTime { get; set; }

        #endregion

        #region メソッド
        /// <summary>
        /// 前回のスケジュール日時を上書きするメソッド
        /// </summary>
        public void getBeforeDateTime()
        {

            DateTime dtNow = DateTime.Now.Date;
            // LogStoragePeriod is read as a number of days; previous runs older than that are
            // pulled forward.
            int delPeriod = Common.TryParseInt(Common.GetSystemSettings("LogStoragePeriod"));
            DateTime logRemoveDate = dtNow.AddDays(-delPeriod);

            // A PrevScheduleDateTime equal to the DefaultDate resource skips the clamp.
            if (this.PrevScheduleDateTime != DateTime.Parse(Resources.Statements.DefaultDate))
            {
                TimeSpan diff = DateTime.Now.Date - this.PrevScheduleDateTime;
                double days = diff.TotalDays;

                // Days are measured from today's midnight and truncated to an int. For example,
                // with a period of 30 and a previous run 45 days ago, 45 - 30 > 0, so the previous
                // run becomes midnight 30 days ago.
                if (((int)diff.TotalDays - delPeriod) > 0)
                {
                    this.PrevScheduleDateTime = logRemoveDate;
                }
            }
        }

        /// <summary>
        /// 前回のスケジュール日時を上書きするメソッド
        /// </summary>
        public void getBeforeDateSet()
        {
            // Applies only when the previous run lies before the schedule period.
            if (this.PrevScheduleDateTime < this.PeriodBegin)
            {
                if (this.PeriodBegin < this.NowDate.Date)
                {
                    // The period has already started before today, so the search restarts from
                    // this instance's creation time.
                    this.PrevScheduleDateTime = this.NowDate;
                }
                else
                {
                    // Going one minute before PeriodBegin lets getTime's strict comparison still
                    // pick an execution time equal to PeriodBegin's time.
                    this.PrevScheduleDateTime = this.PeriodBegin.AddMinutes(-1);
                }
            }
        }

        /// <summary>
        /// 前回のスケジュール日時を検査するメソッド
        /// </summary>
        public void getBeforeDateCheck()
        {

            string eCode = String.Empty;
            string eMsg = String.Empty;

            try
            {
                // Decides whether the previous run's date is itself a run day for this Interval;
                // an unrecognised Interval leaves timeCheck false.
                switch (this.Interval)
                {
                    //日付間隔部門
                    //フレーム部門
                    case "Daily":
                        this.timeCheck = true;
                        break;
                    //日付間隔部門
                    //曜日部門
                    case "Weekly":
                        DateTime day = this.PrevScheduleDateTime;
                        // Format "d" gives the numeric weekday, 0 for Sunday to 6 for Saturday,
                        // used as the ExecutionWeek index; a flag of 1 means that weekday runs.
                        int intNow = int.Parse(day.DayOfWeek.ToString("d"));
                        if (this.ExecutionWeek[intNow] == 1)
                        {
                            this.timeCheck = true;
                        }
                        break;

                    //日付間隔部門
                    //月日部門
                    case "Monthly":
                        // The previous date is a run day when its day of month appears in
                        // ExecutionDay.
                        foreach (int day1 in this.ExecutionDay)
                        {
                            DateTime day2 = this.PrevScheduleDateTime;
                            if (day2.Day == day1)
                            {
                                this.timeCheck = true;
                                break;
                            }
                        }
                        break;

                    //日付間隔部門
                    //月末部門
                    case "EndMonth":

                        DateTime day3 = this.PrevScheduleDateTime;
                        // The previous date is a run day only on the last day of its month; for
                        // example, the 28th qualifies in a 28-day February.
                        int intEndDay = System.DateTime.DaysInMonth(day3.Year, day3.Month);

                        day3 = this.PrevScheduleDateTime;
                        if (day3.Day == intEndDay)
                        {
                            this.timeCheck = true;
                        }

                        break;

                    //日付間隔部門
                    //日付指定部門
                    #region 日付指定
                    case "Date":
                        // The comparison uses day5.Date against the whole specified value, so a
                        // specified date that carries a time of day never matches.
                        foreach (DateTime day4 in this.SpecifiedDate)
                        {
                            DateTime day5 = this.PrevScheduleDateTime;
                            if (day5.Date == day4)
                            {
                                this.timeCheck = true;
                                break;
                            }
                        }
                        break;
                    #endregion

                    default:
                        break;
                }

                if (!timeCheck)
                {
                    // The previous date is not a run day, so the next run is the first listed
                    // execution time on a later date.
                    this.nextTime = TimeSpan.Parse(this.ExecutionTime[0]);
                }
                // This is set true in every case; getTime may set it back to false when a later
                // time exists on the same date.
                this.nextCheck = true;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 次回のスケジュール時刻を取得するメソッド
        /// </summary>
        public void getTime()
        {

            string eCode = String.Empty;
            string eMsg = String.Empty;

            // Only the time of day of the previous run is compared with the ExecutionTime entries,
            // which are expected in ascending order.
            TimeSpan minTime = this.PrevScheduleDateTime.TimeOfDay;


            try
            {
                // Take the first entry strictly later than minTime, or wrap to the first entry on
                // the next date once minTime has reached the last entry. With "09:00,13:00": at
                // 10:00 this picks 13:00 on the same date, and at 13:00 it picks 09:00 with
                // nextCheck true.
                for (int i = 0; i < this.ExecutionTime.Length; i++)
                {
                    if (minTime < TimeSpan.Parse(this.ExecutionTime[i]))
                    {
                        this.nextTime = TimeSpan.Parse(this.ExecutionTime[i]);
                        this.nextCheck = false;
                        break;
                    }
                    else if (minTime >= TimeSpan.Parse(this.ExecutionTime[this.ExecutionTime.Length - 1]))
                    {
                        this.nextTime = TimeSpan.Parse(this.ExecutionTime[0]);
                        this.nextCheck = true;
                        break;
                    }
                }

            }
            catch (Exception ex)
            {

                throw ex;
            }
        }

        /// <summary>
        /// 曜日指定後日時を取得するメソッド
        /// </summary>
        /// <param name="day">現在日時</param>
        /// <param name="CheckExecutionWeek">曜日指定</param>
        /// <returns>次回スケジュール日付</returns>
        public DateTime GetWeek(DateTime day, int[] CheckExecutionWeek)
        {

            string eCode = String.Empty;
            string eMsg = String.Empty;


            // Each weekday index is paired with its flag, so CheckExecutionWeek needs at least
            // seven entries or this throws.
            int[,] ckw =  { {0, CheckExecutionWeek[0]}, 
                            {1, CheckExecutionWeek[1]},
                            {2, CheckExecutionWeek[2]},
                            {3, CheckExecutionWeek[3]},
                            {4, CheckExecutionWeek[4]},
                            {5, CheckExecutionWeek[5]},
                            {6, CheckExecutionWeek[6]}
                        };


            DayOfWeek dw = day.DayOfWeek;
            int intNow = int.Parse(dw.ToString("d"));
            // The search starts at tomorrow's weekday so that the given day is never chosen, and
            // wraps from Saturday (6) to Sunday (0).
            int intRule = intNow + 1;
            int intTrueDay = 0;


            try
            {
                this.nextDay = DateTime.MinValue;

                for (int i = 0; i < 7; i++)
                {
                    if (intRule == 7)
                    {
                        intRule = 0;
                    }

                    if (ckw[intRule, 1] == 1)
                    {
                        // The day offset is computed from the current and target weekdays. From
                        // Wednesday (3) to Friday (5), (6-3+5)%7+1 = 2. With only Wednesday
                        // enabled, (6-3+3)%7+1 = 7, which is the same weekday a week later.
                        intTrueDay = (6 - intNow + ckw[intRule, 0]) % 7 + 1;
                        this.nextDay = day.AddDays((double)intTrueDay);
                        break;
                    }
                    else if (ckw[intRule, 1] < 0 || ckw[intRule, 1] > 1)
                    {
                        break;
                    }
                    intRule++;
                }
                if (this.nextDay == DateTime.MinValue)
                {
                    // This is also reached when all seven flags are 0; SetNextDay turns the
                    // exception into DateTime.MinValue.
                    throw new Exception("Week's Value is invalid");
                }
            }

            catch (Exception ex)
            {
                throw ex;
            }

            return this.nextDay;
        }

        /// <summary>
        /// 日にちごと後日時を取得するメソッド
        /// </summary>
        /// <param name="day">現在日時</param>
        /// <param name="ExecutionDay">日にちごと</param>
        /// <returns>次回スケジュール日付</returns>
        public DateTime GetMonth(DateTime day, int[] ExecutionDay)
        {
            // ExecutionDay is expected in ascending order. The first listed day later than today
            // is used within this month; otherwise the first listed day of next month is used.
            int intYear = day.Year;
            int intMonth = day.Month;
            int intInitialDay = day.Day;
            bool checkLeapYear = DateTime.IsLeapYear(intYear);
            int intDuration = 0;
            DateTime nextMonth = day.AddMonths(1);

            try
            {
                for (int i = 0; i < ExecutionDay.Length; i++)
                {
                    // Example: on the 10th of a 31-day month with {5,20}, index 0 is skipped and
                    // index 1 gives an offset of 10, which lands on the 20th.
                    if (intInitialDay < ExecutionDay[i])
                    {
                        // Days above 30 are handed to LastMonthly, which reads the ExecutionDay
                        // property rather than this parameter and sets nextDay itself. A false
                        // result keeps that nextDay and ends the loop.
                        if (ExecutionDay[i] > 30 && !this.LastMonthly(day, i))
                        {
                            break;
                        }

                        // February needs its own handling because days past 28 or 29 may not exist
                        // in it.
                        if (intMonth == 2)
                        {
                            if (ExecutionDay[i] > 29)
                            {
                                // A day past 29 cannot occur in February, so the first listed day
                                // of next month is used; dates here are built as year/month/day
                                // text and parsed with the current culture.
                                this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                                            + "/" + nextMonth.Month.ToString()
                                                            + "/" + ExecutionDay[0].ToString());

                                break;
                            }
                            else if (checkLeapYear)
                            {
                                // In a leap year day 29 exists, so the target in this February is
                                // reached by adding the difference.
                                intDuration = ExecutionDay[i] - intInitialDay;
                                this.nextDay = day.AddDays((double)intDuration);
                                break;
                            }
                            else if (ExecutionDay[i] > 28)
                            {
                                // Day 29 in a non-leap February does not exist, so the first
                                // listed day of next month is used.
                                this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                                            + "/" + nextMonth.Month.ToString()
                                                            + "/" + ExecutionDay[0].ToString());

                                break;
                            }
                            else
                            {
                                intDuration = ExecutionDay[i] - intInitialDay;
                                this.nextDay = day.AddDays((double)intDuration);
                                break;
                            }

                        }
                        else
                        {
                            intDuration = ExecutionDay[i] - intInitialDay;
                            this.nextDay = day.AddDays((double)intDuration);
                            break;
                        }

                    }

                    // No listed day is later this month, so the first listed day of next month is
                    // used.
                    if (i == ExecutionDay.Length - 1)
                    {

                        if (ExecutionDay[i] > 30 && !this.LastMonthly(day, i))
                        {
                            break;
                        }

                        // When next month is February and the first listed day does not exist
                        // there, the month from day.AddMonths(2) is used with nextMonth's year.
                        if (nextMonth.Month == 2)
                        {
                            if (ExecutionDay[0] > 29)
                            {
                                DateTime dtSte = day.AddMonths(2);
                                this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                                            + "/" + dtSte.Month.ToString()
                                                            + "/" + ExecutionDay[0].ToString());
                                break;
                            }
                            else if (checkLeapYear)
                            {
                                this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                                            + "/" + nextMonth.Month.ToString()
                                                            + "/" + ExecutionDay[0].ToString());
                                break;
                            }
                            else if (ExecutionDay[0] > 28)
                            {
                                DateTime dtSte2 = day.AddMonths(2);
                                this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                                            + "/" + dtSte2.Month.ToString()
                                                            + "/" + ExecutionDay[0].ToString());
                                break;
                            }
                            else
                            {
                                this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                                            + "/" + nextMonth.Month.ToString()
                                                            + "/" + ExecutionDay[0].ToString());
                                break;
                            }
                        }
                        else
                        {
                            // Outside February the first listed day is assumed to exist in next
                            // month.
                            this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                                        + "/" + nextMonth.Month.ToString()
                                                        + "/" + ExecutionDay[0].ToString());
                            break;
                        }
                    }
                    else
                    {
                        continue;
                    }
                }
            }

            catch (Exception ex)
            {
                throw ex;
            }

            return this.nextDay;
        }

        /// <summary>
        /// Monthly30
        /// </summary>
        /// <param name="day">現在日時</param>
        /// <param name="i">下限フラグ</param>
        /// <returns>次回スケジュール日付(Last日付)</returns>
        public bool LastMonthly(DateTime day, int i)
        {

            //現在の31日がないかを確認
            bool ck = false;
            // Handles listed days above 30. It returns true only when this month or next month is
            // February, leaving GetMonth's February logic to decide; otherwise it stores its own
            // result in nextDay and returns false.
            int intInitialDay = day.Day;
            int intTrueDay = 0;

            DateTime nextMonth = day.AddMonths(1);
            int intNextMonth = nextMonth.Month;
            int intDaysInX = System.DateTime.DaysInMonth(nextMonth.Year, nextMonth.Month);

            //日付を取得
            int checkDaysIn = System.DateTime.DaysInMonth(day.Year, day.Month);
            int intYear = day.Year;
            int intMonth = day.Month;

            if (intMonth == 2 || intNextMonth == 2)
            {
                ck = true;
            }
            else if (checkDaysIn == 31)
            {
                // From GetMonth's first loop, today is always before the listed day, so here the
                // offset lands on that day this month. For example, from the 15th with {31},
                // adding 16 days gives the 31st.
                if (intInitialDay < 31)
                {
                    intTrueDay = ExecutionDay[i] - intInitialDay;
                    this.nextDay = day.AddDays((double)intTrueDay);
                }
                else if (intDaysInX == 31)
                {
                    this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                                + "/" + nextMonth.Month.ToString()
                                                + "/" + ExecutionDay[0].ToString());
                }
                else
                {
                    // When index 0 is the day above 30 and next month is shorter, that month is
                    // skipped and the month two ahead is used.
                    if (i == 0)
                    {
                        DateTime dtSte = day.AddMonths(2);
                        int intNext = System.DateTime.DaysInMonth(dtSte.Year, dtSte.Month);
                        this.nextDay = DateTime.Parse(dtSte.Year.ToString()
                                                    + "/" + dtSte.Month.ToString()
                                                    + "/" + ExecutionDay[0].ToString());

                    }
                    else
                    {
                        this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                                    + "/" + nextMonth.Month.ToString()
                                                    + "/" + ExecutionDay[0].ToString());
                    }
                }
            }
            else
            {
                // From a 30-day month, the first listed day of next month is used.
                this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                            + "/" + nextMonth.Month.ToString()
                                            + "/" + ExecutionDay[0].ToString());
            }

            return ck;
        }

        /// <summary>
        /// 月末設定後日時を取得するメソッド
        /// </summary>
        /// <param name="day">現在日時</param>
        /// <returns>次回スケジュール日付</returns>
        public DateTime GetEndMonth(DateTime day)
        {

            string eCode = String.Empty;
            string eMsg = String.Empty;

            // The last date of day's month is built from DaysInMonth.
            int checkDaysIn = System.DateTime.DaysInMonth(day.Year, day.Month);
            DateTime DaysInMonthDate = DateTime.Parse(day.Year.ToString()
                                                    + "/" + day.Month.ToString()
                                                    + "/" + checkDaysIn.ToString());

            try
            {

                //設定月内か
                if (day.Date.Equals(DaysInMonthDate.Date))
                {
                    DateTime nextMonth = day.AddMonths(1);
                    int nextDaysIn = System.DateTime.DaysInMonth(nextMonth.Year, nextMonth.Month);

                    this.nextDay = DateTime.Parse(nextMonth.Year.ToString()
                                                + "/" + nextMonth.Month.ToString()
                                                + "/" + nextDaysIn.ToString());
                }
                else
                {
                    this.nextDay = DaysInMonthDate;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return this.nextDay;
        }

        /// <summary>
        /// 日付指定後日時を取得するメソッド
        /// </summary>
        /// <param name="day">現在日時</param>
        /// <param name="SpecifiedDate">日付指定(カレンダー)</param>
        /// <returns>次回スケジュール日付</returns>
        public DateTime GetDate(DateTime day, DateTime[] SpecifiedDate)
        {

            string eCode = String.Empty;
            string eMsg = String.Empty;

            try
            {
                // SpecifiedDate is expected in ascending order, and the first date strictly after
                // day's date is taken. Running to index Length covers both an empty array and no
                // later date, and both give the MaxDate resource value.
                for (int i = 0; i <= SpecifiedDate.Length; i++)
                {
                    if (i == SpecifiedDate.Length)
                    {
                        this.nextDay = DateTime.Parse(Resources.Statements.MaxDate);
                        break;
                    }
                    else
                    {
                        if (day.Date < SpecifiedDate[i].Date)
                        {
                            this.nextDay = SpecifiedDate[i];
                            break;
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                throw ex;
            }

            return this.nextDay;
        }
        #endregion

        #region 公開メソッド
        /// <summary>
        /// Reads the settings from fixed columns: 5 and 6 for the period, 7 for the previous run,
        /// 10 for Interval, 11 to 13 for the interval lists and 14 for the times. A value that
        /// cannot be parsed throws to the caller.
        /// </summary>
        public void SettingDataLoad(DataRow sdr)
        {

            string eCode = String.Empty;
            string eMsg = String.Empty;
            string celc = String.Empty;
            string cnext = String.Empty;
            string[] elc = null;
            string[] eln = null;
            string[] nlc;

            string ctime = String.Empty;

            try
            {
                //期間開始と終了
                this.PeriodBegin = (DateTime)Common.TryParseDateTime(sdr[5].ToString());
                this.PeriodEnd = (DateTime)Common.TryParseDateTime(sdr[6].ToString());

                this.Interval = Common.TryParseString(sdr[10]);

                // Only the array for the current Interval is replaced; the other arrays keep the
                // values from any earlier row loaded into this instance.
                switch (this.Interval)
                {
                    case "Weekly":
                        celc = Common.TryParseString(sdr[11]);
                        elc = celc.Split(new char[] { ',' });

                        //エラー
                        if (elc.Length != 7)
                        {
                            // A weekly setting must list exactly seven comma-separated flags, one
                            // per weekday starting with Sunday.
                            throw new Exception("Week's Value is invalid");
                        }
                        else
                        {
                            //スケジュールの曜日指定設定後
                            this.ExecutionWeek = new int[elc.Length];
                            for (int i = 0; i < elc.Length; i++)
                            {
                                ExecutionWeek[i] = int.Parse(elc[i]);
                            }
                        }
                        break;

                    case "Monthly":
                        cnext = Common.TryParseString(sdr[12]);
                        eln = cnext.Split(new char[] { ',' });

                        //スケジュールの日日指定設定後
                        this.ExecutionDay = new int[eln.Length];
                        for (int i = 0; i < eln.Length; i++)
                        {
                            this.ExecutionDay[i] = int.Parse(eln[i]);
                        }


                        break;

                    case "Date":
                        nlc = Common.TryParseString(sdr[13]).Split(new char[] { ',' });
                        //スケジュールの指定設定
                        this.SpecifiedDate = new DateTime[nlc.Length];
                        for (int i = 0; i < nlc.Length; i++)
                        {
                            this.SpecifiedDate[i] = DateTime.Parse(nlc[i]);
                        }

                        break;

                    default:
                        break;
                }



                ctime = Common.TryParseString(sdr[14]);
                // The times are kept as text and parsed with TimeSpan.Parse each time getTime or
                // getBeforeDateCheck reads them.
                this.ExecutionTime = ctime.Split(new char[] { ',' });

                //前回の時刻
                this.PrevScheduleDateTime = (DateTime)Common.TryParseDateTime(sdr[7].ToString());


            }
            catch (Exception ex)
            {

                throw ex;
            }
        }

        /// <summary>
        /// 次回スケジュール更新
        /// </summary>
        /// <param name="prevscheduledatetime">前回スケジュール日時</param>
        /// <returns>次回日時</returns>       
        public DateTime SetNextDay(DateTime prevscheduledatetime)
        {

            string eCode = String.Empty;
            string eMsg = String.Empty;

            DateTime dt = new DateTime();

            // Both flags are cleared on each call because the helpers only ever set them, and this
            // instance is reused across settings.
            this.nextCheck = false;
            this.timeCheck = false;

            try
            {
                this.PrevScheduleDateTime = prevscheduledatetime;

                //設定日付の検証後の過去日時を更新
                this.getBeforeDateTime();

                //過去日時検証後の最低日時検証
                this.getBeforeDateSet();

                //過去日時検証
                this.getBeforeDateCheck();

                //時刻検索
                if (this.timeCheck == true)
                {
                    // The previous date is a run day, so a later execution time on that same date
                    // may still apply.
                    this.getTime();
                }

                if (this.nextCheck == true)
                {
                    switch (Interval)
                    {
                        case "Daily":
                            // A daily schedule simply moves to the next date; the time comes from
                            // nextTime.
                            dt = this.PrevScheduleDateTime.Date.AddDays(1);
                            break;

                        case "Weekly":
                            dt = GetWeek(PrevScheduleDateTime.Date, this.ExecutionWeek);
                            break;

                        case "Monthly":
                            dt = GetMonth(PrevScheduleDateTime.Date, this.ExecutionDay);
                            break;

                        case "EndMonth":
                            dt = GetEndMonth(PrevScheduleDateTime.Date);
                            break;

                        case "Date":
                            dt = GetDate(PrevScheduleDateTime.Date, this.SpecifiedDate);
                            break;
                    }

                    // The date helpers work on dates only, and the time of day is added here.
                    // Example: Daily with "09:00,18:00" and a previous run at 18:00 gives the next
                    // date at 09:00.
                    this.NextDay = dt.Date + this.nextTime;

                }
                else
                {
                    // A later time was found on the same date, for example 18:00 after a run at
                    // 09:00.
                    this.NextDay = this.PrevScheduleDateTime.Date + this.nextTime;
                }

                //次回日時は期間終了日を超えないか
                if (this.NextDay.Date > PeriodEnd.Date)
                {
                    NextDay = DateTime.Parse(Privano.Neo.Schedule.Biz.Resources.Statements.MaxDate);
                }


            }
            catch (Exception)
            {
                // Any failure, including a bad setting value or the weekday exception, yields
                // MinValue, which MakeNextData treats as having no next run.
                NextDay = DateTime.MinValue;
            }


            return NextDay;
        }
        #endregion


    }



}
