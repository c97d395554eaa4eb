/*
 * Writes and reads installer settings and startup registration through the shared instance
 * returned by GetInstance in the common library. Each public write method logs through
 * NeoInstallMain.debug, delegates to that instance, and either returns a result or rethrows any
 * exception. Main maps those exceptions to an error code and an error log file. Single values go
 * through WriteSystemSettings as one-entry dictionaries, while startup creation and deletion first
 * load settings, then set IsStartUp and call StartUp.
 */
using System;
using System.Collections.Generic;

namespace NeoInstall
{
    class NeoInstallSystem
    {
        /// <summary>
        /// Wraps one name/value pair in a new dictionary and passes it to SetSetting, so each call
        /// stores exactly one setting. The catch only rethrows, which leaves logging to the
        /// callers.
        /// </summary>
        public static void WriteSystemSettings(string target, string value)
        {
            NeoInstallMain.debug("[NeoInstallSystem]::[WriteSystemSettings]--WriteSystemSettings");

            try
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[WriteSystemSettings]System.settingsへ書き込み target=" + target + " value=" + value);

                Dictionary<string, string> settinglist = new Dictionary<string, string>();
                settinglist.Add(target, value);
                Privano.Neo.Common.GetInstance().SetSetting(settinglist);

                NeoInstallMain.debug("[NeoInstallSystem]::[WriteSystemSettings]System.settingsへ書き込み完了");
            }
            catch (Exception e)
            {
                throw (e); //それ以外の場合は、呼び出し元へスローする。
            }

        }// WriteSystemSettings


        //★バージョン
        public static bool WriteVersion(string version)
        {
            // Stores the value under the setting name Version. The method never returns false:
            // success returns true, and any failure leaves as an exception.
            NeoInstallMain.debug("[NeoInstallSystem]::[WriteVersion]--WriteVersion");

            try
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[WriteVersion]Version書き込み Version=" + version);

                WriteSystemSettings("Version", version);

                NeoInstallMain.debug("[NeoInstallSystem]::[WriteVersion]Version書き込み正常終了 Version=" + version);

                return true;

            }
            catch (Exception e)
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[WriteVersion]Version書き込み例外発生。例外情報=" + e.ToString());
                throw (e); //それ以外の場合は、呼び出し元へスローする。
            }

        }// WriteVersion

        /// <summary>
        /// NeoName書き込み
        /// </summary>
        /// <param name="neoname"></param>
        /// <returns></returns>
        public static bool WriteNeoName(string neoname)
        {
            NeoInstallMain.debug("[NeoInstallSystem]::[WriteNeoName]--WriteNeoName");

            try
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[WriteNeoName]NeoName書き込み NeoName=" + neoname);

                // Stored under NeoName. As with WriteVersion, the result is either true or an
                // exception.
                WriteSystemSettings("NeoName", neoname);

                NeoInstallMain.debug("[NeoInstallSystem]::[WriteNeoName]NeoName書き込み正常終了");
                return true;

            }
            catch (Exception e)
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[WriteNeoName]NeoName書き込み例外発生。例外情報=" + e.ToString());
                throw (e); //それ以外の場合は、呼び出し元へスローする。
            }

        }// WriteNeoName

        /// <summary>
        /// SystemSettingの取得
        /// </summary>
        /// <param name="target"></param>
        /// <returns></returns>
        public static string GetSystemSettings(string target)
        {
            // Stays null if no row's SettingName equals target.
            string strValue = null;
            try
            {
                Privano.Neo.Common cm = Privano.Neo.Common.GetInstance();
                if (cm.GetSetting())
                {
                    // Scans every row without stopping at a match, so if several rows share the
                    // name, the value of the last one is returned.
                    foreach (System.Data.DataRow dr in cm.DataTableSystemSettings.Rows)
                    {
                        if (Convert.ToString(dr["SettingName"]).Equals(target))
                        {
                            strValue = Convert.ToString(dr["SettingValue"]);
                        }
                    }
                }
                else
                {
                    return null;
                }
            }
            catch (Exception e)
            {
                // On an exception, the exception is logged and null is returned. A null return means
                // that GetSetting failed, that no row matched, or that an exception occurred.
                NeoInstallMain.debug("[NeoInstallSystem]::[GetSystemSettings]SystemSetting取得例外発生。例外情報=" + e.ToString());
                return null;
            }
            return strValue;
        }

        public static bool WriteStartType(string Schedule, string FileMonitor)
        {
            NeoInstallMain.debug("[NeoInstallSystem]::[WriteStartType]--WriteStartType");

            try
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[WriteStartType]StartType書き込み IsStartUpScheduler=" + Schedule);

                // The scheduler flag is written before the file-monitor flag, in two separate
                // SetSetting calls. If the second call throws, the first value has already been
                // stored.
                WriteSystemSettings("IsStartUpScheduler", Schedule);

                NeoInstallMain.debug("[NeoInstallSystem]::[WriteStartType]StartType書き込み正常終了 IsStartUpScheduler=" + Schedule);

                NeoInstallMain.debug("[NeoInstallSystem]::[WriteStartType]StartType書き込み IsStartUpFileMonitor=" + FileMonitor);

                WriteSystemSettings("IsStartUpFileMonitor", FileMonitor);

                NeoInstallMain.debug("[NeoInstallSystem]::[WriteStartType]StartType書き込み正常終了 IsStartUpFileMonitor=" + FileMonitor);
                return true;

            }
            catch (Exception e)
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[WriteStartType]StartType書き込み例外発生。例外情報=" + e.ToString());
                throw (e); //それ以外の場合は、呼び出し元へスローする。
            }

        }// WriteStartType

        //★StartUpスタートアップ書き込み
        public static bool CreateStartUp()
        {
            NeoInstallMain.debug("[NeoInstallSystem]::[CreateStartUp]--CreateStartUp");

            try
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[CreateStartUp]スタートアップ追加");
                //IsStartUpをfalseで「リソースの登録追加」
                Privano.Neo.Common acmsdb = Privano.Neo.Common.GetInstance();
                // GetSetting loads the current settings before the flag is set, and its return
                // value is not checked here. The result of StartUp is returned unchanged, and Main
                // treats false as 111.
                acmsdb.GetSetting();
                acmsdb.IsStartUp = false;
                bool returncode = acmsdb.StartUp();

                NeoInstallMain.debug("[NeoInstallSystem]::[CreateStartUp]スタートアップ追加終了");
                return returncode;

            }
            catch (Exception e)
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[CreateStartUp]スタートアップ追加例外発生。例外情報=" + e.ToString());
                throw (e); //それ以外の場合は、呼び出し元へスローする。
            }

        }// CreateStartUp
        //★StartUpスタートアップ削除
        public static bool DeleteStartUp()
        {
            NeoInstallMain.debug("[NeoInstallSystem]::[DeleteStartUp]--DeleteStartUp");

            try
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[DeleteStartUp]スタートアップ削除");

                //IsStartUpをtrueで「リソースの削除」
                Privano.Neo.Common acmsdb = Privano.Neo.Common.GetInstance();
                // Same sequence as CreateStartUp but with the flag set to true. Main maps a false
                // result here to 121.
                acmsdb.GetSetting();
                acmsdb.IsStartUp = true;
                bool returncode = acmsdb.StartUp();

                NeoInstallMain.debug("[NeoInstallSystem]::[DeleteStartUp]スタートアップ削除終了");
                return returncode;

            }
            catch (Exception e)
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[DeleteStartUp]スタートアップ削除例外発生。例外情報=" + e.ToString());
                throw (e); //それ以外の場合は、呼び出し元へスローする。
            }

        }// DeleteStartUp


        /// <summary>
        /// バージョンアップ processStartInfo.CreateNoWindow = true;で起動すると処理が止まるのでConsole出力を利用したモジュールを別に制作。
        /// </summary>
        public static bool ElementInsert()
        {
            NeoInstallMain.debug("[NeoInstallSystem]::[ElementInsert]--ElementInsert");

            try
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[ElementInsert]System.settings追加(Upgrade))");

                //Element Insertの作成
                Privano.Neo.Common.GetInstance().ElementInsert();

                NeoInstallMain.debug("[NeoInstallSystem]::[ElementInsert]System.settings追加(Upgrade))終了");

                // Returns true once ElementInsert on the shared instance completes. Any failure is
                // rethrown, and Main records it as 131.
                return true;
            }
            catch (Exception e)
            {
                NeoInstallMain.debug("[NeoInstallSystem]::[ElementInsert]System.settings追加(Upgrade)例外発生。例外情報=" + e.ToString());
                throw (e); //それ以外の場合は、呼び出し元へスローする。
            }
        }//ElementInsert

    }//NeoInstallSystem

}
