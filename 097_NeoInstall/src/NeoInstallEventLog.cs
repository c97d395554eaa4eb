/*
 * Registers and removes the Windows event log used by the installed program. CreateEventLog takes
 * a base name, uses it as the log name and derives two source names from it with
 * getEventSourceName and getEventExecuteSourceName. It creates each source on the local machine
 * only if that source is absent, then calls chgOverflowAction so the log overwrites old entries
 * when full. DeleteEventLog checks for the base name as a source, resolves that source's log,
 * deletes both derived sources and then the log, and gathers any errors into one exception. Both
 * paths use the same name helpers, so removal needs the same base name that creation was given.
 */
using System;
using System.Diagnostics;


namespace NeoInstall
{
    internal class NeoInstallEventLog
    {
        //***************************************************************
        // 定数
        //***************************************************************
        private const int RETURN_EVENTLOG_CREATE_OK = 30;             // イベントログ登録成功
        private const int RETURN_EVENTLOG_CREATE_ERROR = 31;          // イベントログ登録失敗
        private const int RETURN_EVENTLOG_DELETE_OK = 40;             // イベントログ削除成功
        private const int RETURN_EVENTLOG_DELETE_ERROR = 41;          // イベントログ削除失敗
        private const int RETURN_EVENTLOG_DELETE_NO_EXIST = 42;       // イベントログ削除失敗（登録が無い）
        private const string DEFAULT_NEONAME = "PRIVANO Lite Neo";
        private const string DEFAULT_EVENTLOG_NAME = "PRIVANO Lite Neo ログ";
        private const string DEFAULT_EVENTEXE_NAME = "PRIVANO Lite Neo 実行情報";
        private const string EVENT_LOG_MESSAGE_DLL_PATH = @"C:\WINDOWS\Microsoft.NET\Framework\v2.0.50727\EventLogMessages.dll";

        /************************************************************************/
        /* イベントログ登録                                                     */
        /* @param  : neoname                                                    */
        /* @return : true = 成功                                                */
        /*           false = 失敗                                               */
        /************************************************************************/
        public static bool CreateEventLog(string neoname)
        {
            // The outer handler only logs and rethrows, so any failure, including those rethrown
            // by the inner handlers, reaches the caller as an exception; the method never returns
            // false.
            try
            {
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]--CreateEventLog");
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]neoname=" + neoname);

                EventSourceCreationData escd_log = null;
                EventSourceCreationData escd_exe = null;
                string logName = null;
                string sourceName_exe = null;

                // The base name is used directly as the log name: base "X" gives log "X" with
                // sources "X ログ" and "X 実行情報".
                logName = neoname;
                string sourceName = getEventSourceName(neoname);
                sourceName_exe = getEventExecuteSourceName(neoname);
                // Both sources are bound to the same log, so events from either one land in that
                // single log.
                escd_log = new EventSourceCreationData(sourceName, logName);
                escd_exe = new EventSourceCreationData(sourceName_exe, logName);

                // "." targets the local computer, for both the existence checks and the creation.
                escd_log.MachineName = ".";
                escd_exe.MachineName = ".";
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]logName=" + logName);
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]escd_log.LogName=" + escd_log.LogName);
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]escd_log.Source=" + escd_log.Source);
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]escd_log.MachineName=" + escd_log.MachineName);
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]escd_log.MessageResourceFile=" + escd_log.MessageResourceFile);
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]escd_exe.LogName=" + escd_exe.LogName);
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]escd_exe.Source=" + escd_exe.Source);
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]escd_exe.MachineName=" + escd_exe.MachineName);
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]escd_exe.MessageResourceFile=" + escd_exe.MessageResourceFile);

                // Each source is created only when it does not exist, so a rerun with the same
                // name skips creation.
                if (!EventLog.SourceExists(escd_log.Source, escd_log.MachineName))
                {
                    try
                    {
                        NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]イベントソース（ログ）作成開始");
                        // The first CreateEventSource for a new log name also creates the log
                        // itself; the second source is then added to that log.
                        EventLog.CreateEventSource(escd_log);
                        NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]イベントソース（ログ）作成完了");
                    }
                    catch (Exception e)
                    {
                        NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]イベントソース（ログ）作成で例外発生=" + e.ToString());
                        throw e;
                    }
                }
                else
                {
                    NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]イベントソース（ログ）が存在するため作成しない");
                }

                if (!EventLog.SourceExists(escd_exe.Source, escd_exe.MachineName))
                {
                    try
                    {
                        NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]イベントソース（実行情報）作成開始");
                        EventLog.CreateEventSource(escd_exe);
                        NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]イベントソース（実行情報）作成完了");
                    }
                    catch (Exception e)
                    {
                        NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]イベントソース（実行情報）作成で例外発生=" + e.ToString());
                        throw e;
                    }
                }
                else
                {
                    NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]イベントソース（実行情報）存在するため作成しない");
                }

                // オーバーフロー設定
                chgOverflowAction(logName);
            }
            catch (Exception e)
            {
                NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]イベントログ作成で例外発生=" + e.ToString());
                throw e;
            }

            // Reached only after both source steps succeed; failures in the overflow step are
            // swallowed inside chgOverflowAction and do not stop this.
            NeoInstallMain.debug("[NeoInstallEventLog]::[CreateEventLog]イベントログ作成正常終了");
            return true;
        }

        /************************************************************************/
        /* イベントログ削除                                                     */
        /* @param  : neoname                                                    */
        /* @return : true = 正常終了                                            */
        /*           false = 削除対象が無い                                     */
        /************************************************************************/
        public static bool DeleteEventLog(string neoname)
        {
            string logName = null;
            // Collects the text of every failed step. It stays null only when all three deletes
            // succeed, and that is the success test below.
            string errMsg = null;

            NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]--DeleteEventLog");
            NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]neoname=" + neoname);

            // Existence is tested with the base name itself as a source name, not with the derived
            // names; if no such source exists, nothing is deleted and false is returned.
            if (EventLog.SourceExists(neoname))
            {
                // The log is resolved from that source before anything is deleted, so the log
                // removed later is whichever log the base-name source belongs to.
                logName = EventLog.LogNameFromSourceName(neoname, ".");

                // イベントソース（ログ）削除
                try
                {
                    NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]イベントソース（ログ）削除処理開始");
                    // Each of the three steps has its own try block, so a failure in one does not
                    // skip the others.
                    EventLog.DeleteEventSource(getEventSourceName(neoname));
                    NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]イベントソース（ログ）削除処理完了");
                }
                catch (Exception e)
                {
                    NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]イベントソース（ログ）削除処理で例外発生=" + e.ToString());
                    errMsg += e.ToString();
                }

                // イベントソース（実行情報）削除
                try
                {
                    NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]イベントソース（実行情報）削除処理開始");
                    EventLog.DeleteEventSource(getEventExecuteSourceName(neoname));
                    NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]イベントソース（実行情報）削除処理完了");
                }
                catch (Exception e)
                {
                    NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]イベントソース（実行情報）削除処理で例外発生=" + e.ToString());
                    errMsg += e.ToString();
                }

                // イベントログ削除
                try
                {
                    NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]イベントログ削除処理開始");
                    // The log is deleted last, after both sources.
                    EventLog.Delete(logName);
                    NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]イベントログ削除処理完了");
                }
                catch (Exception e)
                {
                    NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]イベントログ削除処理で例外発生=" + e.ToString());
                    errMsg += e.ToString();
                }
                
                // Any collected error is raised as one exception whose message joins the text of
                // every failed step.
                if (errMsg == null)
                {
                    return true;
                }
                else
                {
                    throw new Exception(errMsg);
                }
            }
            else
            {
                NeoInstallMain.debug("[NeoInstallEventLog]::[DeleteEventLog]イベントログが存在しないため削除せず正常終了[" + neoname + "]");
                // False means there was nothing to remove, not an error.
                return false;
            }
        }

        /************************************************************************/
        /* イベントソース名作成（○○PRIVANO Lite Neoログ）                         */
        /* @param  : neoname                                                    */
        /* @return : イベントソース名                                           */
        /************************************************************************/
        private static string getEventSourceName(string neoname)
        {
            string sourceName = null;

            // A null base name falls back to DEFAULT_EVENTLOG_NAME; any non-null value gets a
            // space and the suffix appended.
            if (neoname == null)
            {
                sourceName = DEFAULT_EVENTLOG_NAME;
            }
            else
            {
                sourceName = neoname + " ログ";
            }

            return sourceName;
        }

        /************************************************************************/
        /* イベントソース名作成（○○PRIVANO Lite Neo実行情報）                    */
        /* @param  : neoname                                                    */
        /* @return : イベントソース名                                           */
        /************************************************************************/
        private static string getEventExecuteSourceName(string neoname)
        {
            string sourceName_exe = null;

            // Same rule as getEventSourceName, with the execution-info suffix and default;
            // CreateEventLog and DeleteEventLog both depend on these names matching.
            if (neoname == null)
            {
                sourceName_exe = DEFAULT_EVENTEXE_NAME;
            }
            else
            {
                sourceName_exe = neoname + " 実行情報";
            }

            return sourceName_exe;
        }

        /************************************************************************/
        /* オーバーフローポリシー変更（ログ↓が最大サイズを超えた場合）          */
        /*     Eventvwr.mscのイベントログのプロパティ（デフォルト↓の状態）      */
        /*        「ログが最大サイズを超えた場合」="必要に応じて上書きする"     */
        /* @param  : logName                                                    */
        /* @return : void                                                       */
        /************************************************************************/
        private static void chgOverflowAction(string logName)
        {
            // All errors are logged and swallowed, so a failed policy change never fails the
            // caller.
            try
            {
                NeoInstallMain.debug("[NeoInstallEventLog]::[chgOverflowAction]オーバーフロー設定");
                // Opens the named log on the local machine to read and change its overflow policy.
                EventLog eventLog = new EventLog(logName);
                OverflowAction overflowAction = eventLog.OverflowAction;

                // The value just read is replaced by the target policy at once; the read serves
                // only the comparison below.
                overflowAction = OverflowAction.OverwriteAsNeeded;      // 必要に応じてイベントを上書きする
                // Retention days passed along with the policy; zero here.
                int retention = 0;
                NeoInstallMain.debug("[NeoInstallEventLog]::[chgOverflowAction]既存のオーバーフロー設定=" + eventLog.OverflowAction);
                // The policy is written only when it differs from the current one, so a log
                // already set to overwrite as needed is left untouched.
                if (overflowAction != eventLog.OverflowAction)          // 設定の変更が必要か？
                {
                    NeoInstallMain.debug("[NeoInstallEventLog]::[chgOverflowAction]「必要に応じてイベントを上書きする」に設定");
                    eventLog.ModifyOverflowPolicy(overflowAction, retention);
                }
            }
            catch (Exception e)
            { 
                NeoInstallMain.debug("[NeoInstallEventLog]::[chgOverflowAction]オーバーフロー設定変更で例外発生=" + e.ToString());
            }
        }
    }
}
