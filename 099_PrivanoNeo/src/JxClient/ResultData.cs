/*
 * Collects per-transfer result records in static lists for later reporting. Initialize must run
 * first to create the lists and clear the grouping state. Each transfer starts with a Begin call
 * that adds a new ResultCom and makes it current. The following calls fill fields of that current
 * record and store it back into the last slot of Coms. For receives, SetResultComEndChild numbers
 * consecutive records for the same file, and SetResultComEndParent fills the record only while
 * Coms holds at most one entry. SetResultProtocol appends a separate protocol record.
 */
using System;
using System.Collections.Generic;

namespace Privano.Neo.JxClient
{
    /// <summary>
    /// リザルトデータを扱う
    /// </summary>
    public static class ResultData
    {
        /// <summary>
        /// The record added by the most recent Begin call. All Set methods other than
        /// SetResultProtocol write to it.
        /// </summary>
        private static ResultCom _com;
        private static ResultComProtocol _protocol;
        /// <summary>
        /// _setFile and _group carry the previous child's file name and group number from one
        /// SetResultComEndChild call to the next.
        /// </summary>
        private static string _setFile;
        private static int _group;

        //結果格納用クラス
        private static List<ResultCom> _Coms;
        private static List<ResultComProtocol> _Protocols;

        /// <summary>
        /// ResultComオブジェクト
        /// </summary>
        /// <value>ResultComオブジェクト。</value>
        public static List<ResultCom> Coms
        {
            get { return _Coms; }
            set { _Coms = value; }
        }
        /// <summary>
        /// ResultComProtocolオブジェクト
        /// </summary>
        /// <value>ResultComProtocolオブジェクト。</value>
        public static List<ResultComProtocol> Protocols
        {
            get { return _Protocols; }
            set { _Protocols = value; }
        }

        /// <summary>
        /// 初期化
        /// </summary>
        public static void Initialize()
        {
            Logging.DebugBegan();

            // Replaces any previous lists, so earlier results are dropped. Every other method
            // needs these lists to exist.
            _Coms = new List<ResultCom>();
            _Protocols = new List<ResultComProtocol>();
            _setFile = string.Empty;
            _group = 0;
        }

        /// <summary>
        /// ファイル送信の場合のResulterCom情報初期化
        /// </summary>
        /// <param name="startDateTime">処理開始日時</param>
        /// <param name="user">ユーザID</param>
        /// <param name="sendOrReceive">送受信区分</param>
        /// <param name="file">処理対象ファイル</param>
        /// <param name="dataFileName">データファイル名</param>
        public static void SetResultComSendBegin(
            DateTime startDateTime, string user, string sendOrReceive, string file, string dataFileName)
        {
            Logging.DebugBegan();

            //Console..ResultExecution.Run()対応
            _com = new ResultCom();

            // Dates are stored as text already formatted by Common.FormatDateTime.
            _com.StartDateTime = Common.FormatDateTime(Common.StatementsType.DateTime, startDateTime);
            _com.User = user;
            _com.SendOrReceive = sendOrReceive;
            _com.File = file;
            _com.DataFileName = dataFileName;
            _Coms.Add(_com);
        }

        /// <summary>
        /// ファイル送信の場合のResulterCom情報終了
        /// </summary>
        /// <param name="exitCode">終了コード</param>
        /// <param name="endDateTime">終了日時</param>
        public static void SetResultComSendEnd(int exitCode, DateTime endDateTime)
        {
            Logging.DebugBegan();

            _com.ExitCode = exitCode;
            _com.EndDateTime = Common.FormatDateTime(Common.StatementsType.DateTime, endDateTime);
            // Assumes the matching Begin added the last entry. With an empty list the index is -1
            // and this throws.
            _Coms[_Coms.Count - 1] = _com;
        }

        /// <summary>
        /// ファイル受信の場合のResulterCom情報初期化
        /// </summary>
        /// <param name="startDateTime">処理開始日時</param>
        public static void SetResultComReceiveBegin(DateTime startDateTime)
        {
            Logging.DebugBegan();

            //Console..ResultExecution.Run()対応
            _com = new ResultCom();

            _com.StartDateTime = Common.FormatDateTime(Common.StatementsType.DateTime, startDateTime);
            _Coms.Add(_com);
        }

        /// <summary>
        /// ファイル受信の場合のResulterCom情報取得後設定
        /// </summary>
        /// <param name="user">ユーザID</param>
        /// <param name="sendOrReceive">送受信区分</param>
        public static void SetResultComReceived(string user, string sendOrReceive)
        {
            Logging.DebugBegan();

            // The protocol is always JXC for receives, and a BoxReceive direction is recorded as
            // Receive.
            _com.Protocol = Common.Protocol.JXC.ToString();
            _com.User = user;

            //ファイルデータボックスリスト（要求） 
            _com.SendOrReceive = sendOrReceive.Equals(Common.SendOrReceive.BoxReceive.ToString()) ?
                Common.SendOrReceive.Receive.ToString() : sendOrReceive;
            _Coms[_Coms.Count - 1] = _com;
        }

        /// <summary>
        /// ファイル受信子の場合のResulterCom情報終了
        /// </summary>
        /// <param name="file">処理対象ファイル</param>
        /// <param name="dataFileName">データファイル名</param>
        /// <param name="exitCode">終了コード</param>
        /// <param name="endDateTime">終了日時</param>
        public static void SetResultComEndChild(
            string file, string dataFileName, int exitCode, DateTime endDateTime)
        {
            Logging.DebugBegan();

            _com.File = file;
            _com.DataFileName = dataFileName;
            _com.ExitCode = exitCode;
            _com.EndDateTime = Common.FormatDateTime(Common.StatementsType.DateTime, endDateTime);

            // Each call with the same file as the previous call increments the group number;
            // otherwise it restarts at 0. For example, files A, A, B, A get 0, 1, 0, 0.
            if (string.IsNullOrEmpty(_setFile))
            {
                _group = 0;
            }
            else if (_setFile.Equals(_com.File))
            {
                _group++;
            }
            else
            {
                _group = 0;
            }

            _com.GroupID = _group;
            _Coms[_Coms.Count - 1] = _com;
            _setFile = _com.File;
        }

        /// <summary>
        /// ファイル受信親の場合のResulterCom情報終了
        /// </summary>
        /// <param name="user">ユーザID</param>
        /// <param name="sendOrReceive">送受信区分</param>
        /// <param name="file">要求ファイルの種別</param>
        /// <param name="exitCode">終了コード</param>
        /// <param name="endDateTime">終了日時</param>
        /// <remarks>親処理は子処理が発生時は結果に表示しない</remarks>
        public static void SetResultComEndParent(
            string user, string sendOrReceive, string file, int exitCode, DateTime endDateTime)
        {
            // When more than one record exists, child records were produced and the parent record
            // is left as it is. Otherwise, the single record from the receive Begin is completed,
            // which needs that Begin to have run.
            Logging.DebugBegan();

            //子ファイルが"0"では無い場合ここを抜ける
            if (_Coms.Count > 1) return;

            _com.Protocol = Common.Protocol.JXC.ToString();
            _com.User = user;

            //ファイルデータボックスリスト（要求） 
            _com.SendOrReceive = sendOrReceive.Equals(Common.SendOrReceive.BoxReceive.ToString()) ?
                Common.SendOrReceive.Receive.ToString() : sendOrReceive;

            _com.File = file;

            //ファイルデータボックスリスト（要求）データファイル名は結果に記載しない
            _com.DataFileName = string.Empty;
            _com.ExitCode = exitCode;
            _com.EndDateTime = Common.FormatDateTime(Common.StatementsType.DateTime, endDateTime);
            _Coms[_Coms.Count - 1] = _com;
        }

        /// <summary>
        /// プロトコルを取得する
        /// </summary>
        /// <param name="comProtocol">通信結果情報</param>
        public static void SetResultProtocol(ResultComProtocol comProtocol)
        {
            Logging.DebugBegan();

            _protocol = new ResultComProtocol();

            // Each JxcItems enum value is used as an index into Items, so both Items collections
            // must reach the largest value. The argument object itself is not stored; a new record
            // with the same entries is.
            foreach (int i in Enum.GetValues(typeof(Result.JxcItems)))
            {
                _protocol.Items[i] = comProtocol.Items[i];
            }
            _Protocols.Add(_protocol);
        }
    }
}
