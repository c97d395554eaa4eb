/*
 * Builds, reads and writes the list of upcoming schedule runs. MakeNextData goes through each
 * setting whose period has not ended. It repeatedly asks GetScheduleDateTime.SetNextDay for the
 * next occurrence and checks the change list, skipping occurrences already executed or moved,
 * until it reaches one that is waiting or cancelled. It then weighs that result against the
 * earliest pending change for the setting and appends at most one row per setting before sorting.
 * GetNextList reads the stored list and sets display flags, with an overload that keeps only one
 * occurrence's rows. SetNextList writes only when the schedule is active and no stored row is
 * Executing; SetNextListForce skips the Executing check.
 */
using System;
using System.Data;

using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Schedule.Da;
using Privano.Neo.Schedule.Biz.Entities;


namespace Privano.Neo.Schedule.Biz
{
    /// <summary>
    /// NextListに関するクラスです。
    /// </summary>
    public partial class NextList : BusinessLogics
    {
        #region フィールド


        #endregion

        #region メソッド

        #region コンストラクタ


        #endregion

        #region タブ

        #region MakeNextListタブ

        /// <summary>
        /// NextListの作成処理を行います。
        /// </summary>
        /// <param name="dsNextList">NextList</param>
        /// <returns>取得成功=true、取得失敗=false</returns>
        public bool MakeNextList(DataSet dsNextList)
        {
            bool blnResult = false;
            Watch watch = new Watch();

            DataSet dsSetting = watch.InitialSetting();


            // If the settings cannot be loaded, false is returned and dsNextList is left
            // untouched.
            if (watch.GetSettingList(dsSetting))
            {
                blnResult = this.MakeNextData(dsNextList, dsSetting);
            }

            return blnResult;
        }

        /// <summary>
        /// NextListの作成処理を行います。
        /// </summary>
        /// <param name="dsNextList">NextList</param>
        /// <returns>取得成功=true、取得失敗=false</returns>
        public bool MakeNextList(DataSet dsNextList, DataSet SettingList)
        {

            // Uses caller-supplied settings; MakeNextData disposes that DataSet, so the caller
            // should not use it afterwards.
            return this.MakeNextData(dsNextList, SettingList);
        }


        /// <summary>
        /// NextDataの取得処理を行います。
        /// </summary>
        /// <param name="dsNextList">NextList</param>
        /// <param name="dsSetting">Setting</param>
        /// <returns>取得成功=true、取得失敗=false</returns>
        public bool MakeNextData(DataSet dsNextList, DataSet dsSetting)
        {
            //エラー
            ErrorList errorInfoList = new ErrorList();
            string eCode = String.Empty;
            string eMsg = String.Empty;

            Logging.DebugBegan();

            Biz.GetScheduleDateTime scheduleDateTime = new Biz.GetScheduleDateTime();
            Biz.Watch watch = new Biz.Watch();

            // A change row whose ChangeDateTime equals this value is treated as a cancellation of
            // that occurrence, not a move.
            DateTime minDate = DateTime.Parse("1900/01/01 00:00");
            DateTime dtNowDate = DateTime.Now;

            DateTime chckDateTime = new DateTime();
            DateTime changeChckDateTime = new DateTime();
            DateTime clcDateTime = new DateTime();
            DateTime scheduleClcDateTime = new DateTime();

            string status = String.Empty;
            string changeStatus = String.Empty;
            string cancelStatus = String.Empty;

            //設定定義
            DataSet dsSettingLoadObj = dsSetting;

            //ChangeまたはCancel定義
            DataSet dsChangeLoadObj = watch.InitialChangeList();
            // If the change list fails to load, the method returns false before building any row.
            if (!watch.GetChangeList(dsChangeLoadObj))
            {
                return false;
            }
            DataSet dsChangeObj = dsChangeLoadObj;

            //NextList定義
            DataTable dtNextObj = dsNextList.Tables[0];

            string dsFlow = String.Empty;
            string dsSchedule = String.Empty;

            try
            {
                // One view is reused throughout, with RowFilter reassigned for each occurrence and
                // for each setting.
                using (DataView dvChangeObj = new DataView(dsChangeObj.Tables[0]))
                {
                    foreach (DataRow settingRow in dsSettingLoadObj.Tables[0].Rows)
                    {
                        dsFlow = settingRow["Flow"].ToString();
                        dsSchedule = settingRow["Schedule"].ToString();

                        // These values are reset per setting; the single GetScheduleDateTime
                        // instance carries the rest of the state between rows.
                        bool nextCheck = true;
                        chckDateTime = DateTime.Parse(Resources.Statements.DefaultDate);
                        changeChckDateTime = DateTime.Parse(Resources.Statements.DefaultDate);

                        //ScheduleDateTimeデータ設定
                        scheduleDateTime.SettingDataLoad(settingRow);

                        DateTime periodEndDate = (DateTime)settingRow["PeriodEnd"];

                        // A setting whose PeriodEnd is before today produces no row.
                        if (periodEndDate >= DateTime.Now.Date)
                        {
                            DateTime prevScheduleDate = (DateTime)settingRow["PrevScheduleDateTime"];


                            // Each pass computes the occurrence after prevScheduleDate and looks
                            // it up in the change list. An executed or moved occurrence advances
                            // and the loop continues; a cancelled one or one with no change row
                            // stops. For example, with runs at 9:00 and 18:00 and a change row
                            // marking 9:00 executed, the loop moves on and 18:00 becomes Wait.
                            do
                            {

                                //Scheduleの最小日時
                                scheduleClcDateTime = scheduleDateTime.SetNextDay(prevScheduleDate);

                                //次回がない場合は次へ
                                if (scheduleClcDateTime == DateTime.MinValue)
                                {
                                    eCode = "30101601";
                                    BusinessLogics.PutError(eCode, new string[] { (string)settingRow["Flow"], (string)settingRow["Schedule"], Resources.Statements.NotGetScheduleDateTime });
                                    break;
                                }

                                //DataView設定
                                dvChangeObj.RowFilter = this.GetFilter(settingRow, scheduleClcDateTime);


                                if (dvChangeObj.Count != 0)
                                {
                                    //Change判別
                                    foreach (DataRowView dr in dvChangeObj)
                                    {
                                        //データ編集
                                        dr.BeginEdit();

                                        // Only the first row of the view is examined, because
                                        // every branch breaks.
                                        if (dr["IsExecute"].Equals(true))
                                        {
                                            prevScheduleDate = scheduleClcDateTime;
                                            break;
                                        }
                                        else
                                        {
                                            if (dr["ChangeDateTime"].Equals(minDate))
                                            {
                                                chckDateTime = scheduleClcDateTime;
                                                changeStatus = "Cancel";
                                                nextCheck = false;
                                                break;
                                            }
                                            else
                                            {
                                                prevScheduleDate = scheduleClcDateTime;
                                                break;
                                            }
                                        }
                                    }
                                }
                                else
                                {
                                    //Cancel無し
                                    chckDateTime = scheduleClcDateTime;
                                    changeStatus = "Wait";
                                    nextCheck = false;
                                }

                            } while (nextCheck);

                            if (scheduleClcDateTime != DateTime.MinValue)
                            {
                                //DataView生成
                                dvChangeObj.RowFilter = this.GetFilterChange(settingRow);
                                dvChangeObj.Sort = "ChangeDateTime";

                                if (dvChangeObj.Count != 0)
                                {
                                    //Change値取得
                                    foreach (DataRowView dr in dvChangeObj)
                                    {
                                        dr.BeginEdit();
                                        changeChckDateTime = DateTime.Parse(dr["ChangeDateTime"].ToString());
                                        // A Cancel status is kept; any other status becomes Wait.
                                        if (dr["Status"].Equals("Cancel"))
                                            cancelStatus = (string)dr["Status"];
                                        else
                                            cancelStatus = "Wait";
                                        clcDateTime = DateTime.Parse(dr["ScheduleDateTime"].ToString());
                                        dr.EndEdit();
                                        break;
                                    }


                                    // 日付比較
                                    if (chckDateTime < changeChckDateTime)
                                    {
                                        scheduleClcDateTime = chckDateTime;
                                        clcDateTime = DateTime.Parse(Resources.Statements.DefaultDate);
                                        status = changeStatus;
                                    }
                                    else if (chckDateTime == changeChckDateTime)
                                    {
                                        scheduleClcDateTime = chckDateTime;
                                        clcDateTime = DateTime.Parse(Resources.Statements.DefaultDate);
                                        status = changeStatus;
                                    }
                                    else
                                    {
                                        scheduleClcDateTime = changeChckDateTime;
                                        status = cancelStatus;
                                    }
                                }
                                else
                                {
                                    //スケジュールの時間
                                    scheduleClcDateTime = chckDateTime;
                                    clcDateTime = DateTime.Parse(Resources.Statements.DefaultDate);
                                    status = changeStatus;
                                }

                                // A MaxDate result, reached after PeriodEnd or once no specified
                                // dates remain, adds no row.
                                if (scheduleClcDateTime < DateTime.Parse(Resources.Statements.MaxDate))
                                {
                                    //val
                                    DataRow rowNext = dtNextObj.NewRow();

                                    // Columns 0 to 4 are copied from the setting. Column 5 holds
                                    // the run time, 6 the status, 7 the setting's Interval (column
                                    // 10), 8 clcDateTime, 9 and 10 setting columns 8 and 9, and 11
                                    // the setting's previous run (column 7).
                                    rowNext[0] = settingRow[0];
                                    rowNext[1] = settingRow[1];
                                    rowNext[2] = settingRow[2];
                                    rowNext[3] = settingRow[3];
                                    rowNext[4] = settingRow[4];
                                    rowNext[5] = scheduleClcDateTime;
                                    rowNext[6] = status;
                                    rowNext[7] = settingRow[10];
                                    rowNext[8] = clcDateTime;
                                    rowNext[9] = settingRow[8];
                                    rowNext[10] = settingRow[9];
                                    rowNext[11] = settingRow[7];

                                    dtNextObj.Rows.Add(rowNext);
                                }
                            }
                        }

                    }
                }

            }
            catch (Exception)
            {
                //日時の取得失敗
                eCode = "30101702";
                //次回日時を取得できないため次回一覧が作成できませんでした。
                eMsg = this.getErrorMessages(eCode, new string[] { Resources.Statements.NotGetScheduleDateTime });
                // Rows added before the exception stay in the table; the logged flow and schedule
                // are those of the setting being processed when it failed.
                errorInfoList.Add(new ErrorInfo(String.Empty, eMsg, eCode, String.Empty, String.Empty, new string[] { "" }));
                BusinessLogics.PutError(eCode, new string[] { dsFlow, dsSchedule, Resources.Statements.NotGetScheduleDateTime });
            }

            //Sort
            bool result = SortScheduleDateTime(dtNextObj);

            // The settings DataSet is disposed even when the caller supplied it; the result comes
            // from SortScheduleDateTime.
            dsSettingLoadObj.Dispose();


            return result;
        }
        #endregion

        #region Editタブ

        /// <summary>
        /// 処理メンテタブフォーム編集時に呼び出されます。
        /// </summary>
        /// <returns>データアクセスオブジェクトの作成</returns>
        public override Privano.Neo.Base.BusinessLogics.Entities.Entity Edit()
        {
            // データの読込
            DataSet ds = this.InitialNextList();

            // 処理メンテタブに表示するデータを作成
            if (this.GetNextList(ds))
            {
                // The loaded list is wrapped for the tab form, after GetNextList has applied the
                // display flags.
                return new NextListEntities(ds);
            }
            else
            {
                return new NextListEntities();
            }
        }

        /// <summary>
        /// NextListの取得処理を行います。
        /// </summary>
        /// <param name="dsNextList">NextList</param>
        /// <returns>取得成功=true、取得失敗=false</returns>
        public bool GetNextList(DataSet dsNextList)
        {
            Logging.DebugBegan();

            Privano.Neo.Schedule.Da.NextList nextListDataAccess = new Privano.Neo.Schedule.Da.NextList();

            try
            {
                //NextList.csvからデータを読み込み処理を行います。
                nextListDataAccess.Read(dsNextList);
            }
            catch (Exception ex)
            {

                // A read failure is only logged, so dsNextList may be empty or partly filled when
                // the display flags are set and true is returned.
                Logging.DebugException(ex);

            }

            //表示フラグ設定
            SetDisplayInformation(dsNextList);
            return true;

        }

        /// <summary>
        /// 入力情報を渡すNextListの取得処理を行います。
        /// </summary>
        /// <param name="dsNextList">NextList</param>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">ユーザー</param>
        /// <param name="file">ファイル</param>
        /// <param name="flow">フロー</param>
        /// <param name="schedule">スケジュール</param>
        /// <param name="scheduleDateTime">スケジュール日時</param>
        /// <returns>取得成功(C)=true、取得失敗(C)=false</returns>
        public bool GetNextList(DataSet dsNextList, string protocol, string user, string file, string flow, string schedule, DateTime scheduleDateTime)
        {
            bool executeDataLoad = false;
            DataSet dsNextListOrg = this.InitialNextList();

            executeDataLoad = this.GetNextList(dsNextListOrg);
            if (executeDataLoad)
            {

                DataTable dtNext = dsNextListOrg.Tables[0];

                //入力情報に該当する行を取得
                string sqlNext = Utility.QualifyWhereCondition("Protocol = '{0}' AND Flow = '{1}' AND User = '{2}' AND File = '{3}' AND Schedule = '{4}' AND ScheduleDateTime = '{5}'", new string[] { protocol, flow, user, file, schedule, scheduleDateTime.ToString() });
                DataRow[] rowNext = dtNext.Select(sqlNext);
                // The caller's DataSet is cleared first, so it ends up holding only the matching
                // rows, or nothing.
                dsNextList.Clear();
                // Unlike the ChangeList overload, this returns true only when at least one row
                // matched.
                executeDataLoad = false;

                if (rowNext.Length != 0)
                {
                    dsNextList.Merge(rowNext);
                    executeDataLoad = true;
                }
            }
            dsNextListOrg.Dispose();
            return executeDataLoad;
        }


        #endregion

        #region 共通

        /// <summary>
        /// NextListの書込を行います(強制書き込み)
        /// </summary>
        /// <param name="dsNextList">NextList</param>
        /// <returns>取得成功=true、取得失敗=false</returns>
        public bool SetNextListForce(DataSet dsNextList)
        {
            Logging.DebugBegan();

            bool blnResult = false;

            // For an inactive schedule nothing is written, and the call still counts as success.
            if (this.IsActiveSchedule())
            {
                try
                {
                    Privano.Neo.Schedule.Da.NextList dao = new Privano.Neo.Schedule.Da.NextList();
                    //NextList.csvに書き込む
                    dao.Write(dsNextList);

                    blnResult = true;
                }
                catch (Exception ex)
                {
                    // A write failure is logged with its message and false is returned.
                    BusinessLogics.PutError("30101701", new string[] { ex.Message });
                }
            }
            else
            {
                blnResult = true;
            }

            return blnResult;
        }

        /// <summary>
        /// NextListの書込処理を行います。
        /// </summary>
        /// <param name="dsNextList">NextList</param>
        /// <returns>取得成功=true、取得失敗=false</returns>
        public bool SetNextList(DataSet dsNextList)
        {
            Logging.DebugBegan();

            bool blnResult = false;

            if (this.IsActiveSchedule())
            {
                DataSet dsNextListOrg = this.InitialNextList();

                //ファイル名、フォルダパス（重複チェック）
                this.GetNextList(dsNextListOrg);

                //重複チェック
                if (!this.IsExecutingCheck(dsNextListOrg))
                {
                    try
                    {
                        Privano.Neo.Schedule.Da.NextList dao = new Privano.Neo.Schedule.Da.NextList();
                        //NextList.csvに書き込む
                        dao.Write(dsNextList);

                        blnResult = true;
                    }
                    catch (Exception ex)
                    {
                        BusinessLogics.PutError("30101701", new string[] { ex.Message });
                    }
                }
                else
                {
                    // While a run is Executing the write is skipped, but true is still returned,
                    // so callers cannot tell the skip from a write.
                    blnResult = true;
                }
            }
            else
            {
                blnResult = true;
            }

            return blnResult;
        }

        /// <summary>
        /// NextListの初期化を行います。
        /// </summary>
        /// <returns>新規作成データ</returns>
        public DataSet InitialNextList()
        {
            Privano.Neo.Schedule.Da.NextList dao = new Privano.Neo.Schedule.Da.NextList();

            // Returns an empty DataSet with the next-list schema from the data-access object.
            return dao.CreateNextList();
        }

        /// <summary>
        /// 重複ジャッジを行います。
        /// </summary>
        /// <param name="dsNextList">NextList</param>
        /// <returns>重複あり=true、重複なし=false</returns>
        public bool IsExecutingCheck(DataSet dsNextList)
        {
            bool blnResult = false;
            DataView dvNext = new DataView(dsNextList.Tables[0]);

            // Any row with Status Executing counts, whichever schedule it belongs to.
            dvNext.RowFilter = string.Format("Status='{0}'", "Executing");

            if (dvNext.Count != 0)
            {
                blnResult = true;
            }

            return blnResult;

        }

        /// <summary>
        /// 重複ジャッジを行います。（ScheduleDateTime、PrevDateTimeを条件に含む）
        /// </summary>
        /// <param name="dsNextList">NextList</param>
        /// <returns>重複あり=true、重複なし=false</returns>
        public bool IsExecutingCheck(DataSet dsNextList, string protocol, string user, string file, string flow, string schedule, DateTime scheduleDateTime)
        {
            bool blnResult = false;

            DataView dvCurrent = new DataView(dsNextList.Tables[0]);
            // A row counts when it matches the occurrence by its ScheduleDateTime.
            dvCurrent.RowFilter = Utility.QualifyWhereCondition("Protocol='{0}' AND User ='{1}' AND File ='{2}' AND Flow ='{3}' AND Schedule ='{4}' AND ScheduleDateTime='{5}' AND Status='{6}'", new string[] { protocol, user, file, flow, schedule, scheduleDateTime.ToString(), "Executing" });


            if (dvCurrent.Count != 0)
            {
                blnResult = true;
            }

            DataView dvClone = new DataView(dsNextList.Tables[0]);
            // A row also counts when its PrevDateTime equals the given time, which covers a run
            // recorded against the previous occurrence; either match returns true.
            dvClone.RowFilter = Utility.QualifyWhereCondition("Protocol='{0}' AND User ='{1}' AND File ='{2}' AND Flow ='{3}' AND Schedule ='{4}' AND PrevDateTime='{5}' AND Status='{6}'", new string[] { protocol, user, file, flow, schedule, scheduleDateTime.ToString(), "Executing" });

            if (dvClone.Count != 0)
            {
                blnResult = true;
            }

            return blnResult;

        }





        #endregion




        #endregion

        #endregion
    }
}
