/*
 * Holds process-wide state and helpers for the tray application. The end reason and end status are
 * written by the form while it closes and read by Main afterwards. A lock-file check refuses a
 * second running copy, and the logging calls build a fresh Logging object each time, so they still
 * work after the form has dropped its own logger.
 */
using System;
using System.Windows.Forms;


namespace Privano.Neo.AutoOperation
{
    #region クラス　Utility
    /// <summary>
    /// Utilityクラス
    /// </summary>
    public class Utility
    {
        #region 終了要因の種類
        /// <summary>
        /// 終了状態コード定義
        /// </summary>
        public enum EndStatusCode
        {
            // ApplicationExitCall
            ApplicationExitCall = 0,
            // WindowsShutDown
            WindowsShutDown,
            // TaskManagerClosing
            TaskManagerClosing,
            // UserClosing
            UserClosing,
            // FormOwnerClosing
            FormOwnerClosing,
            // MdiFormClosing
            MdiFormClosing,
            // None
            None
        }

        /// <summary>
        /// 常駐終了要因
        /// </summary>
        public static string EndReason = string.Empty;

        /// <summary>
        /// 常駐終了状態
        /// </summary>
        public static EndStatusCode EndStatus = EndStatusCode.None;
        #endregion

        #region 多重起動の確認
        /// <summary>
        /// 占有中のロックファイル（プロセスの終了で解放）
        /// </summary>
        private static System.IO.FileStream instanceLock;

        /// <summary>
        /// 設置フォルダの NeoAutoOperation.lock を占有する（他のプロセスが占有中なら false）
        /// </summary>
        public static bool LockInstance()
        {
            // The file is opened with sharing allowed, so a second process can open it too.
            // Exclusivity comes from Lock on byte 0, which fails with IOException while another
            // process holds that byte. OpenOrCreate makes the file on first use. On success the
            // stream stays in the static field and keeps the lock for as long as it is open.
            try
            {
                instanceLock = new System.IO.FileStream(System.IO.Path.Combine(Common.GetNeoRoot(), "NeoAutoOperation.lock"),
                    System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite);
                instanceLock.Lock(0, 1);
                return true;
            }
            catch (System.IO.IOException)
            {
                // Only IOException is caught; other failures, such as a denied path, propagate to
                // Main's catch.
                if (instanceLock != null) instanceLock.Dispose();
                instanceLock = null;
                return false;
            }
        }
        #endregion

        #region Utilityの呼出し
        /// <summary>
        /// ERRORログ出力
        /// </summary>
        /// <param name="id">メッセージID</param>
        public static void PutError(string id, params string[] variables)
        {
            Logging.DebugBegan();

            // Each call sets the status, time and ID on its own Logging instance before
            // OperationAppend writes the message with the given variables. A failure there is
            // traced to the debug log and rethrown.
            Logging l = new Logging();

            l.OperationStatus = Logging.OperationStatusType.ERROR;
            l.OperationDatetime = DateTime.Now;
            l.OperationID = id;
            try
            {
                l.OperationAppend(variables);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                throw ex;
            }
        }

        /// <summary>
        /// INFOログ出力
        /// </summary>
        /// <param name="id">メッセージID</param>
        public static void PutInfo(string id, params string[] variables)
        {
            Logging.DebugBegan();

            Logging l = new Logging();

            l.OperationStatus = Logging.OperationStatusType.INFO;
            l.OperationDatetime = DateTime.Now;
            l.OperationID = id;
            try
            {
                l.OperationAppend(variables);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                throw ex;
            }
        }
        #endregion
    }
    #endregion
}
