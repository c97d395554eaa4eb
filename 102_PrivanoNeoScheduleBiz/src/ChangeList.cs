/*
 * Loads the change and cancel list from the file behind a data-access object into a DataSet, and
 * picks out the rows that match one schedule occurrence. The single-argument GetChangeList reads
 * every row. It treats a missing file as success with no rows, and records a read failure in
 * errorList and the log. The filtering overload loads into a scratch DataSet from
 * InitialChangeList and merges into the caller's DataSet the rows keyed on the given schedule time
 * and on the previous time. SetChangeList writes a DataSet back through the same data-access type.
 */
using System;
using System.Data;

using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;

namespace Privano.Neo.Schedule.Biz
{
    /// <summary>
    /// ChangeListに関するクラスです。
    /// </summary>
    public class ChangeList : BusinessLogics
    {
        #region フィールド


        #endregion

        #region メソッド

        #region コンストラクタ


        #endregion

        #region タブ

        #region Editタブ

        /// <summary>
        /// ChangeListの取得処理を行います。
        /// </summary>
        /// <param name="dsChangeList">ChangeList</param>
        /// <returns>取得成功=true、取得失敗=false</returns>
        public bool GetChangeList(DataSet dsChangeList)
        {
            Logging.DebugBegan();
            // A new data-access object is created on every call, and its Location is checked
            // before any read is attempted.
            Privano.Neo.Schedule.Da.ChangeList changeListDataAccess = new Privano.Neo.Schedule.Da.ChangeList();

            //ファイルが存在しない場合は何もしない
            if (!System.IO.File.Exists(changeListDataAccess.Location))
            {
                // A missing file counts as success and leaves dsChangeList as it was, so callers
                // get an empty list rather than an error.
                return true;
            }
            try
            {
                //ChangeList.csvからデータを読み込み処理を行います。
                changeListDataAccess.Read(dsChangeList);
            }
            catch (Exception ex)
            {
                // On a read failure the exception message is formatted for this code, added to
                // errorList with "Read" as the statement and also written through PutError, and
                // the caller receives false.
                string code = "10204043";
                //Read
                string statements = "Read";
                string message = this.getErrorMessages(code, new string[] { ex.Message });
                this.errorList.Add(new ErrorInfo(String.Empty, message, code, String.Empty, String.Empty, new string[] { statements }));
                BusinessLogics.PutError(code, new string[] { ex.Message });
                return false;
            }

            return true;
        }


        /// <summary>
        /// 入力情報を渡すChangeListの取得処理を行います。
        /// </summary>
        /// <param name="dsChange">ChangeList</param>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">ユーザー</param>
        /// <param name="file">ファイル</param>
        /// <param name="flow">フロー</param>
        /// <param name="schedule">スケジュール</param>
        /// <param name="scheduleDateTime">スケジュール日時</param>
        /// <param name="prevDateTime">前回日時</param>
        /// <returns>取得成功(C)=true、取得失敗(C)=false</returns>
        public bool GetChangeList(DataSet dsChange, string protocol, string user, string file, string flow, string schedule, DateTime scheduleDateTime, DateTime prevDateTime)
        {
            bool executeDataLoad = false;
            // Rows are loaded into a separate DataSet so that only matching rows reach dsChange;
            // the scratch set is disposed before returning.
            DataSet dsChangeOrg = this.InitialChangeList();

            executeDataLoad = this.GetChangeList(dsChangeOrg);
            if (executeDataLoad)
            {
                DataTable dtChange = dsChangeOrg.Tables[0];

                //入力情報に該当する行を取得
                string sqlWhere = "Protocol = '{0}' AND Flow = '{1}' AND User = '{2}' AND File = '{3}' AND Schedule = '{4}' AND ScheduleDateTime = '{5}'";
                // scheduleDateTime is turned into text with ToString() in the current culture and
                // compared as a string literal inside the Select expression.
                string sqlChange = Utility.QualifyWhereCondition(sqlWhere, new string[] { protocol, flow, user, file, schedule, scheduleDateTime.ToString() });
                DataRow[] rowChange = dtChange.Select(sqlChange);

                if (rowChange.Length != 0)
                {
                    dsChange.Merge(rowChange);
                }

                //入力情報に該当する行を取得
                string sqlChangeCancel = Utility.QualifyWhereCondition(sqlWhere, new string[] { protocol, flow, user, file, schedule, prevDateTime.ToString() });
                DataRow[] rowChangeCancel = dtChange.Select(sqlChangeCancel);

                if (rowChangeCancel.Length != 0)
                {
                    dsChange.Merge(rowChangeCancel);
                }

                // When the merges give more than one row, the row moved from prevDateTime to
                // scheduleDateTime is preferred. For example, with prev 10:00 and schedule 11:00,
                // a row with ScheduleDateTime 10:00 and ChangeDateTime 11:00 replaces the merged
                // set.
                if (dsChange.Tables[0].Rows.Count > 1)
                {
                    string sqlCloneChange = Utility.QualifyWhereCondition("Protocol = '{0}' AND Flow = '{1}' AND User = '{2}' AND File = '{3}' AND Schedule = '{4}' AND ScheduleDateTime = '{5}' AND ChangeDateTime ='{6}'", new string[] { protocol, flow, user, file, schedule, prevDateTime.ToString(), scheduleDateTime.ToString() });
                    DataRow[] rowCloneChange = dtChange.Select(sqlCloneChange);

                    if (rowCloneChange.Length != 0)
                    {
                        // Clearing first leaves only the narrowed rows; if no such row exists,
                        // every merged row stays.
                        dsChange.Clear();
                        dsChange.Merge(rowCloneChange);
                    }

                }
            }
            dsChangeOrg.Dispose();
            // This reports the load result, not whether anything matched, so true can come with an
            // empty dsChange.
            return executeDataLoad;
        }

        #endregion

        #region Setting共通

        /// <summary>
        /// ChangeListの書込処理を行います。
        /// </summary>
        /// <param name="dsChangeList">ChangeList</param>
        /// <returns>取得成功=true、取得失敗=false</returns>
        public bool SetChangeList(DataSet dsChangeList)
        {
            Logging.DebugBegan();


            Privano.Neo.Schedule.Da.ChangeList changeListDataAccessObject = new Privano.Neo.Schedule.Da.ChangeList();

            //ChangeList.csに書き込む
            changeListDataAccessObject.Write(dsChangeList);

            // Exceptions from Write propagate to the caller; once Write returns, the result is
            // always true.
            return true;
        }

        /// <summary>
        /// ChangeListの初期化処理を行います。
        /// </summary>
        /// <returns>ChangeList</returns>
        public DataSet InitialChangeList()
        {
            Privano.Neo.Schedule.Da.ChangeList changeListDataAccess = new Privano.Neo.Schedule.Da.ChangeList();
            // The empty DataSet comes with the schema from CreateChangeList and serves as the load
            // target for GetChangeList.
            return changeListDataAccess.CreateChangeList();
        }

        #endregion

        #endregion



        #endregion
    }
}
