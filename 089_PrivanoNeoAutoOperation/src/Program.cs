/*
 * Starts the tray application. It loads the system settings, builds an instance name from the
 * LicenseKey setting, and lets only one process per name run frmTaskTray. A second process is
 * refused when either the global named mutex or the lock file taken by Utility.LockInstance is
 * already held. Utility.EndReason and EndStatus are reset before the message loop and read after
 * it, by which time frmTaskTray's FormClosing handler has filled them in. Any exception on this
 * path is logged and shown to the user in one message box.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Diagnostics;


namespace Privano.Neo.AutoOperation
{
    #region Programクラス
    /// <summary>
    /// エントリーパブリック Programクラス
    /// </summary>
    static class Program
    {
        /// <summary>
        /// アプリケーションのメインエントリポイント
        /// </summary>
        [STAThread]
        static void Main()
        {
            Common com = Common.GetInstance();
            try
            {
                // システム設定情報を取得
                if (com.GetSetting())
                {
                    // システム設定情報テーブル
                    DataTable dt = com.DataTableSystemSettings;
                    // DataView を作成する
                    DataView dv = new DataView(dt);
                    // DataViewの抽出条件を設定する
                    dv.RowFilter = "SettingName = 'NeoName'";
                    // dv[0] throws when no row matches the filter. The exception lands in the
                    // catch below, which logs and shows it, so a missing NeoName or LicenseKey row
                    // stops startup.
                    string neoName = (string)dv[0]["SettingValue"];
                    // DataViewの抽出条件を設定する
                    dv.RowFilter = "SettingName = 'LicenseKey'";
                    // システムIDを取得
                    String systemID = (string)dv[0]["SettingValue"];
                    // The suffix makes the mutex name depend on the license key; for a key K the
                    // mutex is named Global\KNeoAutoOperation.
                    systemID += "NeoAutoOperation";
                    dv.Dispose();

                    if (string.IsNullOrEmpty(systemID))
                    {
                        Environment.Exit(0);
                        return;
                    }

                    //アプリケーションの多重起動を防ぐ
                    System.Threading.Mutex mutex =
                        new System.Threading.Mutex(false, string.Format("Global\\{0}", systemID));

                    // A zero wait does not block. False means another instance holds the mutex, so
                    // this copy logs 30001206 and ends without showing anything.
                    // Mono の名前付きミューテックスはプロセスを越えないため、設置フォルダのロックファイルでも確かめる
                    if (!mutex.WaitOne(0, false) || !Utility.LockInstance())
                    {
                        // The refused launch is logged with the current user name and session ID,
                        // and Main then returns without starting a message loop.
                        int sessionid = Process.GetCurrentProcess().SessionId;
                        Utility.PutError("30001206", new string[] { Environment.UserName, sessionid.ToString() });
                    }
                    else
                    {
                        // These defaults stay in effect only if FormClosing never runs; otherwise
                        // it overwrites both.
                        Utility.EndReason = Resources.Statements.CloseReasonOfNone;
                        Utility.EndStatus = Utility.EndStatusCode.None;
                        Application.EnableVisualStyles();
                        Application.SetCompatibleTextRenderingDefault(false);

                        // Blocks until Application.Exit is called or the form closes. The form's
                        // constructor may instead end the process through Environment.Exit.
                        Application.Run(new frmTaskTray());

                        // For a Windows shutdown, the end message was already written inside
                        // FormClosing, so it is skipped here and appears only once.
                        if (Utility.EndStatus != Utility.EndStatusCode.WindowsShutDown)
                        {
                            int sessionid = Process.GetCurrentProcess().SessionId;
                            Utility.PutInfo("30001102", new string[] { Utility.EndReason, Environment.UserName, sessionid.ToString() });
                        }
                    }

                    //System.Windows.Forms.Application.Exitで終了させた後に
                    //MutexのReleaseMutexを呼ぶことがある
                    //これによりSynchronizationLockExceptionが発生する
                    //対処法として、GC.KeepAliveを呼ぶ
                    GC.KeepAlive(mutex);
                }
                else
                {
                    Environment.Exit(0);
                }
            }
            catch (Exception ex)
            {
                Utility.PutInfo("30001200", new string[] { ex.ToString() });

                // 表示メッセージ
                string message = string.Empty;
                // マルチメッセージを組み立て
                com.MessageID = "30001200";
                // The dialog text has three lines: the fixed text for 30001200, the variable part
                // built from the exception text, and the guidance text.
                message = com.GetFixedMessage() + Environment.NewLine;
                message += com.GetVariableMessage(ex.ToString()) + Environment.NewLine;
                message += com.GetGuidance();
                // 表示
                Common.ShowMessageStop(message, "NeoAutoOperation");
            }
        }
    }
    #endregion
}
