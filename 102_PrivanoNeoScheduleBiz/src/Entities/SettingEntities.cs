/*
 * Wraps a DataSet whose first table's first row holds one schedule's settings, and exposes that
 * row's columns as properties tagged for binding to named form controls; NextListEntities does the
 * same for the schedule list grid. Scalar properties read and write fixed column indexes directly,
 * and every setter that writes a column does so only when isDifference reports a change. The
 * weekday checkboxes share one comma-separated flag string in column 11, while three list
 * properties lazily turn the comma-separated text in columns 12 to 14 into DataTables that
 * AddListData and RemoveListData edit in place. Prepare trims text values and writes any built
 * lists back as sorted comma strings; Commit calls it and then stamps column 7 with the current
 * time.
 */
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.DataAccesses;
using System;
using System.Data;

namespace Privano.Neo.Schedule.Biz.Entities
{

    /// <summary>
    /// Exposes the wrapped DataSet and a fixed list member name to the dgvScheduleList grid, adding
    /// no logic beyond the base Entity storage.
    /// </summary>
    public class NextListEntities : Entity
    {
        [IsBindingAttribute(true), BindingTargetAttribute("dgvScheduleList", BindingTypes.IsListData)]
        public string NextListDataMember
        {
            // Returns the constant "Display" as the list member for dgvScheduleList, alongside the
            // DataSet that NextListData supplies to the same control.
            get { return "Display"; }
        }

        [IsBindingAttribute(true), BindingTargetAttribute("dgvScheduleList", BindingTypes.DataSource)]
        public DataSet NextListData
        {
            // The cast throws InvalidCastException if baseData holds something other than a
            // DataSet, and yields null when baseData is null.
            get { return (DataSet)base.baseData; }
            protected set { base.baseData = value; }
        }

        public NextListEntities()
        {

        }

        public NextListEntities(DataSet source)
            : base(source)
        {

        }

    }

    /// <summary>
    /// Every column property below indexes Tables[0].Rows[0] of the wrapped DataSet, so the set
    /// needs at least one table with one row before any of them is read or written, with the
    /// columns at the indexes used here.
    /// </summary>
    public class SettingEntities : Entity
    {

        #region 内部定数
        private const string END_DATETIME = "9000/12/31 00:00:00";

        /// <summary>
        /// Despite its constant-style name this is an instance field: both constructors parse it,
        /// and Initialize writes it into column 7.
        /// </summary>
        private DateTime INIT_DATETIME;
        
        /// <summary>
        /// Radio values for the grpErrorSettings group, whose current selection ErrorSettings keeps
        /// in column 16.
        /// </summary>
        private const string ERROR_SETTING_START = "start";
        private const string ERROR_SETTING_FORCE = "force";

        /// <summary>
        /// Interval values matched against column 10; ExecutionWeek compares INTERVAL_WEEKLY with
        /// an exact, case-sensitive Equals, and each value reaches its radio button through an
        /// Interval* property.
        /// </summary>
        private const string INTERVAL_DAILY = "Daily";   //毎日
        private const string INTERVAL_WEEKLY = "Weekly";  //毎週
        private const string INTERVAL_MONTHLY = "Monthly";  //毎月
        private const string INTERVAL_ENDMONTH = "EndMonth";  //月末
        private const string INTERVAL_DATE = "Date";   //日付

        /// <summary>
        /// Radio values for grpReceiveServerType, whose current choice ReceiveServer keeps in
        /// column 15.
        /// </summary>
        private const string RECEIVE_TYPE_ALL = "All";
        private const string RECEIVE_TYPE_SPECIFIED = "Specified";
        
        #endregion
        
        #region フィールド
        
        /// <summary>
        /// Update mode; both constructors set it to "New", and within this class only the Mode
        /// property reads it.
        /// </summary>
        private string _Mode;

        /// <summary>
        /// Cache of the column 12 list, null until ExecutionDay is first read; Prepare writes it
        /// back only when non-null, so a list never read leaves column 12 untouched.
        /// </summary>
        private DataTable _ExecutionDay;

        /// <summary>
        /// Same lazy cache for column 13, built through SpecifiedDate.
        /// </summary>
        private DataTable _SpecifiedDate;

        /// <summary>
        /// Same lazy cache for column 14; the constructors never assign it, so it starts at the
        /// default null.
        /// </summary>
        private DataTable _ExecutionTime;
        

        #endregion

        #region 公開プロパティ
        //更新モード
        public string Mode
        {
            get { return _Mode; }
            set { this._Mode = value; }
        }

        //スケジュール名
        [IsBindingAttribute(true), BindingTargetAttribute("txtSchedule", BindingTypes.Text)]
        public string Schedule
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                // A DBNull in column 4 comes back as an empty string, since DBNull.ToString
                // returns empty.
                return dr[4].ToString();
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string val = dr[4].ToString();
                // isDifference is the base Entity check; the column is assigned only when it
                // reports a change, and otherwise the row is left as it was.
                if (this.isDifference(val, value))
                {
                    dr[4] = value;
                }
            }
        }

        //開始日時
        [IsBindingAttribute(true), BindingTargetAttribute("dtpPeriodBegin", BindingTypes.Value_DateTime)]
        public DateTime PeriodBegin
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];

                // Column 5 is unboxed directly, so a DBNull or non-DateTime value there throws
                // InvalidCastException; the row needs a real date before this is bound.
                return (DateTime)dr[5];

            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                object val = dr[5];

                if (this.isDifference(val, value))
                {
                    dr[5] = value;
                }
            }
        }

        //制限日時
        [IsBindingAttribute(true), BindingTargetAttribute("dtpPeriodEnd", BindingTypes.Value_DateTime)]
        public DateTime PeriodEnd
        {
            get
            {
                
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                
                // Column 6 is unboxed the same way as PeriodBegin, with the same need for a
                // non-null DateTime.
                return (DateTime)dr[6];
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                object val = dr[6];

                if (this.isDifference(val, value))
                {
                    dr[6] = value;
                }
            }
        }

        //実行間隔
        [IsBindingAttribute(true), BindingTargetAttribute("grpExecutionInterval", BindingTypes.RadioGrpString)]
        public string ExecutionInterval
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                // Column 10 holds the selected interval string; Prepare trims it by reading and
                // writing back through this same property.
                return dr[10].ToString();
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string val = dr[10].ToString();
                if (this.isDifference(val, value))
                {
                    dr[10] = value;
                }
            }
        }

        //実行間隔
        [IsBindingAttribute(true), BindingTargetAttribute("rdoIntervalDaily", BindingTypes.RadioString)]
        public string IntervalDaily
        {
            // Exposes INTERVAL_DAILY as the value of rdoIntervalDaily; the four properties after
            // it do the same for the other interval buttons.
            get { return INTERVAL_DAILY; }
        }
        //実行間隔
        [IsBindingAttribute(true), BindingTargetAttribute("rdoIntervalWeekly", BindingTypes.RadioString)]
        public string IntervalWeekly
        {
            get { return INTERVAL_WEEKLY; }
        }
        //実行間隔
        [IsBindingAttribute(true), BindingTargetAttribute("rdoIntervalMonthly", BindingTypes.RadioString)]
        public string IntervalMonthly
        {
            get { return INTERVAL_MONTHLY; }
        }
        //実行間隔
        [IsBindingAttribute(true), BindingTargetAttribute("rdoIntervalEndMonth", BindingTypes.RadioString)]
        public string IntervalEndMonth
        {
            get { return INTERVAL_ENDMONTH; }
        }
        //実行間隔
        [IsBindingAttribute(true), BindingTargetAttribute("rdoIntervalDate", BindingTypes.RadioString)]
        public string IntervalDate
        {
            get { return INTERVAL_DATE; }
        }

        /// <summary>
        /// Member order fixes each day's position in the column 11 flag string: Sunday is index 0
        /// and Saturday index 6.
        /// </summary>
        private enum WeekType { Sunday, Monday, Tuesday, Wednesday, Thursday, Friday, Saturday };

        /// <summary>
        /// Reads one day's flag from a comma-separated list of integers, using the enum value as
        /// the index. For "0,1,0,0,0,1,0", Monday (1) and Friday (5) give true and every other day
        /// false; a null or empty string gives false for all days.
        /// </summary>
        private bool IsExecutionWeek(WeekType wType, string weekArray)
        {
            bool ret = false;

            if (string.IsNullOrEmpty(weekArray))
            {
                return false;
            }

            string[] ss = weekArray.Split(',');

            int[] iss = new int[ss.Length];

            for (int i = 0; i < ss.Length; i++)
            {
                // int.Parse throws FormatException on any non-numeric entry, so a malformed column
                // 11 makes every weekday property throw.
                iss[i] = int.Parse(ss[i]);
            }

            // Only a value of exactly 1 counts as set, so 2 or -1 read as false. The string needs
            // at least index+1 entries or this throws IndexOutOfRangeException; a six-entry string
            // fails for Saturday.
            if (iss[(int)wType] == 1)
            {
                ret = true;
            }
            return ret;
        }

        /// <summary>
        /// Returns a new flag string with one day changed and every other entry kept, including any
        /// past the seventh. Starting from an empty column, setting Wednesday to true gives
        /// "0,0,0,1,0,0,0".
        /// </summary>
        private string SetExecutionWeek(WeekType wType, bool value, string weekArray)
        {
            if (string.IsNullOrEmpty(weekArray))
            {
                // An empty column starts as seven zeros so every day index is in range.
                weekArray = "0,0,0,0,0,0,0";
            }

            string[] ss = weekArray.Split(',');

            int[] iss = new int[ss.Length];

            for (int i = 0; i < ss.Length; i++)
            {
                iss[i] = int.Parse(ss[i]);
            }

            // Writes 1 or 0 whatever the previous value at that position was, so an old 2 becomes
            // 1 or 0.
            iss[(int)wType] = value ? 1 : 0;

            // The rebuild prints the parsed integers, so entries come back normalized: a stored
            // "01" or " 1" is written as "1".
            string ret = string.Empty;
            for (int i = 0; i < iss.Length; i++)
            {
                ret += iss[i].ToString();
                if (i != iss.Length - 1)
                {
                    ret += ",";
                }
            }

            return ret;
        }

        [IsBindingAttribute(true), BindingTargetAttribute("pnlWeekly", BindingTypes.IsVisible)]
        public bool ExecutionWeek
        {
            // Drives pnlWeekly visibility: true only when column 10 equals "Weekly" exactly, so a
            // padded value hides the panel until Prepare trims it, and a differently cased one
            // hides it even after that.
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                
                string week = dr[10].ToString();

                if (INTERVAL_WEEKLY.Equals(week))
                {
                    return true;
                }
                
                return false;
            }
        }

        //毎週 月
        [IsBindingAttribute(true), BindingTargetAttribute("chkMon", BindingTypes.Checked)]
        public bool IsMonday
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string week = dr[11].ToString();
                // Each weekday property reads and writes the same column 11, differing only in the
                // WeekType index it passes.
                return IsExecutionWeek(WeekType.Monday, week);
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string weeks = dr[11].ToString();
                bool val = IsExecutionWeek(WeekType.Monday, weeks);

                // The setter reads the current flag first, so the flag string is rebuilt and
                // stored only when the checkbox state differs from it.
                if (this.isDifference(val, value))
                {
                    dr[11] = SetExecutionWeek(WeekType.Monday, value, weeks);
                }
            }
        }
        //毎週 火
        [IsBindingAttribute(true), BindingTargetAttribute("chkTue", BindingTypes.Checked)]
        public bool IsTuesday
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string week = dr[11].ToString();
                return IsExecutionWeek(WeekType.Tuesday, week);
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string weeks = dr[11].ToString();
                bool val = IsExecutionWeek(WeekType.Tuesday, weeks);

                if (this.isDifference(val, value))
                {
                    dr[11] = SetExecutionWeek(WeekType.Tuesday, value, weeks);
                }
            }
        }
        //毎週 水
        [IsBindingAttribute(true), BindingTargetAttribute("chkWed", BindingTypes.Checked)]
        public bool IsWednesday
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string week = dr[11].ToString();
                return IsExecutionWeek(WeekType.Wednesday, week);
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string weeks = dr[11].ToString();
                bool val = IsExecutionWeek(WeekType.Wednesday, weeks);

                if (this.isDifference(val, value))
                {
                    dr[11] = SetExecutionWeek(WeekType.Wednesday, value, weeks);
                }
            }
        }
        //毎週 木
        [IsBindingAttribute(true), BindingTargetAttribute("chkThu", BindingTypes.Checked)]
        public bool IsThursday
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string week = dr[11].ToString();
                return IsExecutionWeek(WeekType.Thursday, week);
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string weeks = dr[11].ToString();
                bool val = IsExecutionWeek(WeekType.Thursday, weeks);

                if (this.isDifference(val, value))
                {
                    dr[11] = SetExecutionWeek(WeekType.Thursday, value, weeks);
                }
            }
        }
        //毎週 金
        [IsBindingAttribute(true), BindingTargetAttribute("chkFri", BindingTypes.Checked)]
        public bool IsFriday
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string week = dr[11].ToString();
                return IsExecutionWeek(WeekType.Friday, week);
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string weeks = dr[11].ToString();
                bool val = IsExecutionWeek(WeekType.Friday, weeks);

                if (this.isDifference(val, value))
                {
                    dr[11] = SetExecutionWeek(WeekType.Friday, value, weeks);
                }
            }
        }
        //毎週 土
        [IsBindingAttribute(true), BindingTargetAttribute("chkSat", BindingTypes.Checked)]
        public bool IsSaturday
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string week = dr[11].ToString();
                return IsExecutionWeek(WeekType.Saturday, week);
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string weeks = dr[11].ToString();
                bool val = IsExecutionWeek(WeekType.Saturday, weeks);

                if (this.isDifference(val, value))
                {
                    dr[11] = SetExecutionWeek(WeekType.Saturday, value, weeks);
                }
            }
        }
        //毎週 日
        [IsBindingAttribute(true), BindingTargetAttribute("chkSun", BindingTypes.Checked)]
        public bool IsSunday
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string week = dr[11].ToString();
                // Sunday is index 0, the first entry of the flag string, even though its property
                // is declared last.
                return IsExecutionWeek(WeekType.Sunday, week);
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string weeks = dr[11].ToString();
                bool val = IsExecutionWeek(WeekType.Sunday, weeks);

                if (this.isDifference(val, value))
                {
                    dr[11] = SetExecutionWeek(WeekType.Sunday, value, weeks);
                }
            }
        }
        
        //実行日
        [IsBindingAttribute(true), BindingTargetAttribute("lstExecutionDay", BindingTypes.DataSource)]
        public DataTable ExecutionDay
        {
            get
            {
                // Built once from column 12 on first read; later changes to column 12 are not
                // seen, while AddListData and RemoveListData edits to this table persist until
                // Prepare writes them back.
                if (_ExecutionDay == null)
                {
                    DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                    string val = dr[12].ToString();
                    // RemoveEmptyEntries drops blanks, so an empty column gives an empty list and
                    // "1,,15" gives two entries rather than three.
                    _ExecutionDay = DataBinding.getListBindingData(val.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries));
                }
                return _ExecutionDay;
            }
            set
            {

            }
        }
        [IsBindingAttribute(true), BindingTargetAttribute("lstExecutionDay", BindingTypes.DisplayMember)]
        public string ExecutionDayDisplayMember
        {
            // Column names for the list control come from the same DataBinding.ListColumns members
            // that RemoveListData matches against.
            get { return DataBinding.ListColumns.DisplayMember.ToString(); }
        }
        [IsBindingAttribute(true), BindingTargetAttribute("lstExecutionDay", BindingTypes.ValueMember)]
        public string ExecutionDayValueMember
        {
            get { return DataBinding.ListColumns.ValueMember.ToString(); }
        }
        //指定日
        [IsBindingAttribute(true), BindingTargetAttribute("lstSpecifiedDate", BindingTypes.DataSource)]
        public DataTable SpecifiedDate
        {
            get
            {
                // Lazy like ExecutionDay, but built from column 13.
                if (_SpecifiedDate == null)
                {
                    DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                    string val = dr[13].ToString();
                    _SpecifiedDate = DataBinding.getListBindingData(val.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries));
                }
                return _SpecifiedDate;
            }
            set
            {

            }
        }
        [IsBindingAttribute(true), BindingTargetAttribute("lstSpecifiedDate", BindingTypes.DisplayMember)]
        public string SpecifiedDateDisplayMember
        {
            get { return DataBinding.ListColumns.DisplayMember.ToString(); }
        }
        [IsBindingAttribute(true), BindingTargetAttribute("lstSpecifiedDate", BindingTypes.ValueMember)]
        public string SpecifiedDateValueMember
        {
            get { return DataBinding.ListColumns.ValueMember.ToString(); }
        }
        //実行時間
        [IsBindingAttribute(true), BindingTargetAttribute("lstExecutionTime", BindingTypes.DataSource)]
        public DataTable ExecutionTime
        {
            get
            {
                // Also lazy, from column 14; since _ExecutionTime starts null, Prepare leaves
                // column 14 alone unless this getter has run.
                if (_ExecutionTime == null)
                {
                    DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                    string val = dr[14].ToString();
                    _ExecutionTime = DataBinding.getListBindingData(val.Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries));
                }
                return _ExecutionTime;
            }
            set
            {

            }
        }
        [IsBindingAttribute(true), BindingTargetAttribute("lstExecutionTime", BindingTypes.DisplayMember)]
        public string ExecutionTimeDisplayMember
        {
            get { return DataBinding.ListColumns.DisplayMember.ToString(); }
        }
        [IsBindingAttribute(true), BindingTargetAttribute("lstExecutionTime", BindingTypes.ValueMember)]
        public string ExecutionTimeValueMember
        {
            get { return DataBinding.ListColumns.ValueMember.ToString(); }
        }

        //エラー時の動作
        [IsBindingAttribute(true), BindingTargetAttribute("grpErrorSettings", BindingTypes.RadioGrpString)]
        public string ErrorSettings
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                // Column 16 holds the selected error-handling radio value; Prepare trims it
                // through this property.
                return dr[16].ToString();
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string val = dr[16].ToString();
                if (this.isDifference(val, value))
                {
                    dr[16] = value;
                }
            }
        }
        //エラー時の動作 開始チェック
        [IsBindingAttribute(true), BindingTargetAttribute("rdoErrorSettingsStart", BindingTypes.RadioString)]
        public string ErrorSettingsStart
        {
            get { return ERROR_SETTING_START; }
        }
        //エラー時の動作 強制
        [IsBindingAttribute(true), BindingTargetAttribute("rdoErrorSettingsForce", BindingTypes.RadioString)]
        public string ErrorSettingsForce
        {
            get { return ERROR_SETTING_FORCE; }
        }
        //受信サーバ
        [IsBindingAttribute(true), BindingTargetAttribute("grpReceiveServerType", BindingTypes.RadioGrpString)]
        public string ReceiveServer
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                // Column 15 sits before ErrorSettings' column 16 although its property is declared
                // after; Prepare trims it too.
                return dr[15].ToString();
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string val = dr[15].ToString();
                if (this.isDifference(val, value))
                {
                    dr[15] = value;
                }
            }
        }

        //受信サーバ
        [IsBindingAttribute(true), BindingTargetAttribute("rdoReceiveTypeAll", BindingTypes.RadioString)]
        public string ReceiveTypeAll
        {
            get { return RECEIVE_TYPE_ALL; }
        }
        [IsBindingAttribute(true), BindingTargetAttribute("rdoReceiveTypeSpecified", BindingTypes.RadioString)]
        public string ReceiveTypeSpecified
        {
            get { return RECEIVE_TYPE_SPECIFIED; }
        }
        
        //コメント
        [IsBindingAttribute(true), BindingTargetAttribute("nxtComment", BindingTypes.Text)]
        public string Comment
        {
            get
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                // A DBNull in column 17 reads as an empty string, which is the case Prepare's
                // null-or-empty check sees.
                return dr[17].ToString();
            }
            set
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                string val = dr[17].ToString();
                if (this.isDifference(val, value))
                {
                    dr[17] = value;
                }
            }
        }
        #endregion

        #region 内部処理

        /// <summary>
        /// Turns a list table back into the comma form the list getters parse: rows are sorted by
        /// the ValueMember column and their values joined with commas. Rows "20" and "10" give
        /// "10,20"; a null table or a table with no rows gives an empty string.
        /// </summary>
        private string ConvertString(DataTable dtWork)
        {
            string stWork = string.Empty;
            if (dtWork == null) return stWork;
            DataView dv = new DataView(dtWork);
            // The sort needs a column literally named "ValueMember" in the table, or DataView
            // throws when the sort is applied.
            dv.Sort = "ValueMember";
            foreach (System.Data.DataRowView dr in dv)
            {
                stWork += dr.Row["ValueMember"];
                stWork += ",";
            }
            // Strips the trailing comma the loop leaves, and is skipped when no row was written.
            if (stWork.Length > 0) stWork = stWork.Substring(0, stWork.Length - 1);
            return stWork;
        }

        #endregion

        /// <summary>
        /// Normalizes the row before it is saved. Each assignment goes through its property setter,
        /// so the isDifference check applies and a value that needs no trimming is not rewritten.
        /// </summary>
        public override void Prepare()
        {
            base.Prepare();

            //不要な空白を除去
            ExecutionInterval = ExecutionInterval.Trim(XsdAccess.WhiteSpaceCollapse);

            // Like the ExecutionInterval line above, Trim removes the characters in
            // XsdAccess.WhiteSpaceCollapse from both ends only; whitespace inside the value stays.
            ReceiveServer = ReceiveServer.Trim(XsdAccess.WhiteSpaceCollapse);

            ErrorSettings = ErrorSettings.Trim(XsdAccess.WhiteSpaceCollapse);

            if (string.IsNullOrEmpty(Comment))
            {
                Comment = string.Empty;
            }

            DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];

            // Columns 12 and 13 are rewritten only when their cache exists, so a list whose getter
            // never ran keeps its original column text.
            if(_ExecutionDay != null)
                dr[12] = ConvertString(_ExecutionDay);

            if (_SpecifiedDate != null)
                dr[13] = ConvertString(_SpecifiedDate);
            // Column 14 is likewise written only when ExecutionTime was read, so its stored
            // text is kept otherwise.
            if (_ExecutionTime != null)
                dr[14] = ConvertString(_ExecutionTime);

            if (_ExecutionTime != null)
                dr[14] = ConvertString(_ExecutionTime);
        }

        /// <summary>
        /// The row is fetched before Prepare runs, so unlike Initialize this throws
        /// IndexOutOfRangeException on a table with no rows. Prepare's normalizing writes come
        /// first, then column 7 gets the local current time.
        /// </summary>
        public void Commit()
        {
            DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
            Prepare();
            dr[7] = DateTime.Now;
        }

        public void Initialize()
        {
            // Guarded so an empty table is skipped; with a row present, column 7 is reset to
            // INIT_DATETIME.
            if (((DataSet)base.baseData).Tables[0].Rows.Count > 0)
            {
                DataRow dr = ((DataSet)base.baseData).Tables[0].Rows[0];
                dr[7] = INIT_DATETIME;
            }
        }

        /// <summary>リスト（実行日・指定日・実行時刻）に値を加えます（104 が呼ぶ）。</summary>
        public void AddListData(DataTable list, string value)
        {
            // Puts the same text in the first two columns and does not check for duplicates, so
            // adding a value twice gives two rows.
            list.Rows.Add(value, value);
        }

        /// <summary>リストからその値の行を除きます。</summary>
        public void RemoveListData(DataTable list, string value)
        {
            // Select() returns an array of the rows, so removing rows inside the loop does not
            // disturb the iteration. Every row whose ValueMember equals the value by ordinal,
            // case-sensitive comparison is removed, duplicates included; a value not present
            // changes nothing.
            foreach (DataRow dr in list.Select())
            {
                if (dr[DataBinding.ListColumns.ValueMember.ToString()].ToString().Equals(value)) list.Rows.Remove(dr);
            }
        }

        /// <summary>
        /// Sets the mode to "New" and leaves the list caches null, so each list is first built from
        /// the row when its getter runs.
        /// </summary>
        public SettingEntities()
        {
            _Mode = "New";
            _ExecutionDay = null;
            _SpecifiedDate = null;
            INIT_DATETIME = DateTime.Parse("1900/01/01T00:00:00");
        }

        /// <summary>
        /// Same setup as the parameterless constructor, after the DataSet is handed to the Entity
        /// base constructor.
        /// </summary>
        public SettingEntities(DataSet source) : base(source)
        {
            _Mode = "New";
            _ExecutionDay = null;
            _SpecifiedDate = null;
            INIT_DATETIME = DateTime.Parse("1900/01/01T00:00:00");
        }
    }
}
