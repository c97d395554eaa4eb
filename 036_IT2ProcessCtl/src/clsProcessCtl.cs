/*
 * Coordinates the start and stop of a fixed set of executables, numbered 1, 2, 3 and 9. It keeps
 * their state in an XML process manage file and counts running processes that carry the same
 * names. The constructor sets a root folder one level above the calling assembly's folder and may
 * read executable paths from conf\IT2ProcessCtl.xml. quateRenStartProc runs the start gate: it
 * checks competing processes, reads and clears any checkpoint error, checks the stored status, and
 * then writes Status 1 for the process; quateRenEndProc writes Status 0. Every read of the manage
 * file replaces the shared dsProcessManage DataSet, and the writers save that DataSet back to the
 * file whole.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Reflection;
using System.IO;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;

namespace IT2ProcessCtl
{
    /// <summary>
    /// Each instance fixes its paths once in the constructor and keeps its own copy of the manage
    /// file data in dsProcessManage.
    /// </summary>
    public class clsProcessCtl
    {
        //==========================================================================
        // 定数
        //==========================================================================
        private const int SW_NORMAL = 1;
        /// <summary>
        /// Relative to strMyRootPath; the file is optional and only overrides the default
        /// executable paths set in the constructor.
        /// </summary>
        private const string c_ProcessCtlXML = @"conf\IT2ProcessCtl.xml";
        /// <summary>
        /// Every status read and write goes through this file, and it is created on first use when
        /// missing.
        /// </summary>
        private const string c_ProcessManage = @"conf\ProcessManage.xml";


        //==========================================================================
        // 変数
        //==========================================================================
        private string ProcessXml;
        /// <summary>
        /// Full path of the manage file, fixed in the constructor and reused by every read and
        /// write.
        /// </summary>
        private string ProcessManageFile;
        /// <summary>
        /// Executable path for process number 1, relative to strMyRootPath; StartProcess launches
        /// it and getProcessNo2Name reduces it to a bare process name.
        /// </summary>
        private string ProcessName1;
        private string ProcessName2;
        /// <summary>
        /// Process number 3 has no named constant and is matched by the literal 3 in StartProcess
        /// and getProcessNo2Name.
        /// </summary>
        private string ProcessName3;
        private string ProcessName9;
        /// <summary>
        /// Parent of the folder holding the calling assembly, plus a trailing separator; every
        /// relative path in this class is combined onto it.
        /// </summary>
        private string strMyRootPath;
        //---------------------------------------------
        // プロセス管理プロセスファイルの
        // フィールド名を定義します。
        //---------------------------------------------
        private const string c_XML_PROCESS_NO = "ProcessNo";   // プロセスNO
        private const string c_XML_PROCESS_NAME = "ProcessName";  // プロセス名
        /// <summary>
        /// Stored as the text "1" or "0"; getProcessStatus2ManageFile turns it into a number with
        /// Convert.ToInt32.
        /// </summary>
        private const string c_XML_STATUS = "Status";        // 状態（1：起動中、。0：停止中）
        private const string c_XML_START_DATE = "StartDate";     // 起動開始日時（プロセス起動時にセットされる）
        private const string c_XML_END_DATE = "EndDate";       // 終了日時（プロセス終了時にセットされる）
        /// <summary>
        /// Replaced by a new DataSet on each ReadProcessManageFile call; setProcessStart2ManageFile
        /// with readNes false works on whatever this held last.
        /// </summary>
        private DataSet dsProcessManage;


        /// <summary>
        /// Process numbers are stored in the manage file as text, so rows are found with quoted
        /// filters such as ProcessNo='2'.
        /// </summary>
        public const int c_PROCESS_NO_IT2iTERAN = 2;    // IT2 quateRen
        public const int c_PROCESS_NO_IT1iTERAN = 1;    // IT1 quateRen
        public const int c_PROCESS_NO_IT2OEM = 9;    // IT2専用OEM
        /// <summary>
        /// These two names go to processCheck as they are, without passing through
        /// getProcessNo2Name.
        /// </summary>
        private const string c_ProcessNameScheB1 = @"IT1ScheB";    // IT1Scheプロセス名
        private const string c_ProcessNameScheB2 = @"IT2ScheB";    // IT2Scheプロセス名

        //---------------------------------------------
        // 定数
        //---------------------------------------------
        private const string c_XML_CHECK_POINT = "CheckPoint";
        /// <summary>
        /// When the manage file has a CheckPoint table, this column holds an error code;
        /// getProcessStatus2ManageFileV2 returns it and drops the table.
        /// </summary>
        private const string c_XML_ERR_CODE = "ErrMsgCode";

        //---------------------------------------------
        // プロセスIT2ProcessCtls.xmlファイルの
        // フィールド名を定義します。
        //---------------------------------------------
        private const string c_XML_DEFINE = "define";
        /// <summary>
        /// Name of the table, and of each repeated XML element, that holds one row per process
        /// number.
        /// </summary>
        private const string c_XML_PROCESS_MANAGE = "processManage";



        //---------------------------------------------
        // プロセス管理シンプルファイルのレイアウトを定義します。
        //---------------------------------------------
        private const string c_XML_DUMMY = "dummy";

        /// <summary>
        /// Set by WaitScreenStart and cleared by WaitScreenEnd; null at any other time.
        /// </summary>
        private FrmSystemWakeUpWait WaitScreen;
        //==========================================================================
        // コンストラクタ
        //==========================================================================
        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <remarks></remarks>
        public clsProcessCtl()
        {

            //-------------------------------
            // IT2ProcessCtl.xmlから起動プロセス名を取得
            //-------------------------------
            ProcessName1 = @"bin\IT1iteran.exe";
            ProcessName2 = @"bin2\IT2iteran.exe";
            ProcessName3 = @"bin2\IT2schedule.exe";
            ProcessName9 = @"bin2\Zallalix.exe";

            // The defaults above stay in force when the XML file is missing or lacks a row for a
            // number.
            try
            {
                // Appending ".." makes every later path resolve from the parent folder of
                // getMyPath(), so conf, bin and bin2 are expected side by side there.
                strMyRootPath = System.IO.Path.Combine(getMyPath(), @"..\");

                // Both file paths are fixed here, and later reads and writes of the manage file do
                // not work them out again.
                ProcessXml = System.IO.Path.Combine(strMyRootPath, c_ProcessCtlXML);
                ProcessManageFile = System.IO.Path.Combine(strMyRootPath, c_ProcessManage);
                //-------------------------------
                // プロセス管理プロセスXMLの存在チェック
                //-------------------------------
                if (System.IO.File.Exists(ProcessXml) == true)
                {
                    // Read into a temporary DataSet; only the ProcessName values are kept from it.
                    var dsTmpProcessCtl = new System.Data.DataSet();
                    dsTmpProcessCtl.ReadXml(ProcessXml);
                    DataRow[] drw;

                    // ProcessNo is compared as text, so the row must hold exactly "1". If the file
                    // has no processManage table, Tables returns null and Select throws, and the
                    // catch below wraps that error.
                    drw = dsTmpProcessCtl.Tables[c_XML_PROCESS_MANAGE].Select("ProcessNo='1'");
                    if (drw.Length > 0)
                    {
                        // When a number appears in more than one row, only the first matching row
                        // counts.
                        ProcessName1 = System.Convert.ToString(drw[0][c_XML_PROCESS_NAME]);
                    }
                    drw = dsTmpProcessCtl.Tables[c_XML_PROCESS_MANAGE].Select("ProcessNo='2'");
                    if (drw.Length > 0)
                    {
                        ProcessName2 = System.Convert.ToString(drw[0][c_XML_PROCESS_NAME]);
                    }
                    drw = dsTmpProcessCtl.Tables[c_XML_PROCESS_MANAGE].Select("ProcessNo='3'");
                    if (drw.Length > 0)
                    {
                        ProcessName3 = System.Convert.ToString(drw[0][c_XML_PROCESS_NAME]);
                    }
                    drw = dsTmpProcessCtl.Tables[c_XML_PROCESS_MANAGE].Select("ProcessNo='9'");
                    if (drw.Length > 0)
                    {
                        ProcessName9 = System.Convert.ToString(drw[0][c_XML_PROCESS_NAME]);
                    }
                    drw = null;
                }
            }
            catch (Exception ex)
            {
                // Every constructor failure surfaces as this single exception type, with the inner
                // message and stack trace folded into its text.
                throw new Exception("システム切替に失敗しました" + Constants.vbCrLf + ex.Message + Constants.vbCrLf + ex.StackTrace);
            }
        }

        /// <summary>
        /// プロセスの起動開始処理を行う
        /// </summary>
        /// <param name="processNo">プロセス番号</param>
        /// <param name="blnSystemChangeFlg">
        /// システム切替時起動時フラグ
        /// </param>
        /// <returns>
        /// エラー番号
        /// 0:正常、5:iTERAN起動中警告、10:システム切ー替中、20:対象プロセス起動中、90:2019年入札実行中、999:プロセス取得失敗
        /// </returns>
        /// <remarks></remarks>
        public int quateRenStartProc(int processNo, bool blnSystemChangeFlg, bool ReStartFlg = false)
        {
            // The gates run in a fixed order, and the first one that trips decides the code.
            // Example: a request for number 2 while an IT2ScheB process runs gives 90 before any
            // other check, and nothing is written to the manage file.
            int functionReturnValue = default;
            try
            {
                // Any running IT1ScheB or IT2ScheB process blocks every start, whatever the
                // process number.
                if (iTERANprocessCheckScheB() > 0)
                {
                    functionReturnValue = 90;
                    return functionReturnValue;
                }
                switch (processNo)
                {
                    // For number 9 only its own executable is counted, and blnSystemChangeFlg is
                    // not read on this path.
                    case c_PROCESS_NO_IT2OEM:
                        // iTERANプロセス存在チェック
                        if (OEMprocessCheck() > 0)
                        {
                            // -------------------------------
                            // プロセス管理ファイルに起動開始
                            // をセットする
                            // -------------------------------
                            setProcessStart2ManageFile(processNo, true);
                            // Status 1 is written before 5 is returned, so the manage file records
                            // a start even though the result is not 0.
                            functionReturnValue = 5;
                            return functionReturnValue;
                        }
                        break;

                    default:

                        // Without a system change, the start is refused only when
                        // iTERANprocessCheck counts two or more processes across numbers 1 and 2.
                        if (blnSystemChangeFlg == false)
                        {
                            // iTERANプロセス存在チェック
                            if (iTERANprocessCheck() > 0)
                            {
                                // -------------------------------
                                // プロセス管理ファイルに起動開始
                                // をセットする
                                // -------------------------------
                                setProcessStart2ManageFile(processNo, true);
                                functionReturnValue = 5;
                                return functionReturnValue;
                            }
                        }
                        else
                        {
                            // -------------------------------
                            // プロセス管理ファイルに起動開始
                            // をセットする
                            // -------------------------------
                            setProcessStart2ManageFile(processNo, true);
                            // During a system change, Status 1 is written and 10 is returned
                            // without counting any processes.
                            functionReturnValue = 10;
                            return functionReturnValue;
                        }
                        break;
                }
                // -------------------------------
                // プロセス管理ファイルを読み込んで
                //   システム管理チェック（チェックポイントレコードを
                //   調査し、データベース接続エラーがあればステータス
                //   エラーを返す）
                // -------------------------------
                int errChk = 0;
                // This read also removes any CheckPoint table from the file, so a stored error
                // code is returned once and the next call gets past this gate.
                errChk = getProcessStatus2ManageFileV2();
                if (errChk > 0)
                {
                    functionReturnValue = errChk;
                    return functionReturnValue;
                }

                // -------------------------------
                // プロセス管理ファイルを読み込んで
                //   対象の起動状態を確認する
                // -------------------------------
                if ((getProcessStatus2ManageFile(processNo) > 0 & ReStartFlg == false))
                {
                    // With ReStartFlg true, a stored Status of 1 does not block the start. Both
                    // sides of & are evaluated, so the status read runs in every case and leaves
                    // dsProcessManage freshly loaded for the write that follows.
                    functionReturnValue = 20;
                    return functionReturnValue;
                }

                // -------------------------------
                // プロセス管理ファイルを読み込んで
                //  対象プロセスが起動中でなければ終了をセットする
                // -------------------------------
                setProcessStart2ManageFile(processNo, false);

                // The write above passes readNes false and reuses the DataSet loaded by
                // getProcessStatus2ManageFile, so it must stay after that call.
                functionReturnValue = 0;
            }
            catch (InvalidOperationException)
            {
                Information.Err().Clear();
                // Any InvalidOperationException raised by the steps above is reported as 999
                // instead of being thrown.
                functionReturnValue = 999;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// プロセスの終了処理を行う
        /// </summary>
        /// <param name="processNo">プロセス番号</param>
        /// <remarks></remarks>
        public void quateRenEndProc(int processNo)
        {
            // Writes Status 0 and the end time for processNo and adds a row if the number has
            // none; in that case a number other than 1, 2, 3 or 9 makes getProcessNo2Name throw.
            try
            {
                // -------------------------------
                // プロセス管理ファイルに起動終了
                // をセットする
                // -------------------------------
                setProcessEnd2ManageFile(processNo);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// プロセスの起動状態を（iTERANプロセス）をチェックする
        /// </summary>
        /// <returns>
        /// 戻り値　0:iTERANが起動していない
        ///         2:iTERANが起動している
        /// </returns>
        /// <remarks></remarks>
        public int iTERANprocessCheck()
        {
            try
            {
                // -------------------------------
                // iTERANプロセス名のがカウント取得
                // iTERANは1と2がある
                // -------------------------------
                int intProcessNo;
                // Each quateRen process that is found adds 1 to the sum, so a single running
                // instance of either one gives 1 and reports 0. Only a total of two or more, for
                // example the caller itself plus one more, reports 2.
                intProcessNo = (processCheck(getProcessNo2Name(clsProcessCtl.c_PROCESS_NO_IT1iTERAN)) + processCheck(getProcessNo2Name(clsProcessCtl.c_PROCESS_NO_IT2iTERAN)));
                if (intProcessNo > 1)
                {
                    return 2;
                }
                else
                {
                    return 0;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// プロセスの起動状態を（quateRen OEMプロセス）をチェックする
        /// </summary>
        /// <returns>
        /// 戻り値　0:quateRen OEMが起動していない
        ///         2:quateRen OEMが起動している
        /// </returns>
        /// <remarks></remarks>
        public int OEMprocessCheck()
        {
            try
            {
                // -------------------------------
                // OEMプロセス名のがカウント取得
                // -------------------------------
                int intProcessNo;
                // One running copy of the number 9 executable gives a count of 1 and reports 0;
                // two copies report 2.
                intProcessNo = (processCheck(getProcessNo2Name(clsProcessCtl.c_PROCESS_NO_IT2OEM)));
                if (intProcessNo > 1)
                {
                    return 2;
                }
                else
                {
                    return 0;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// プロセスの起動状態を（IT1ScheB,IT2ScheBプロセス）をチェックする
        /// </summary>
        /// <returns>
        /// 戻り値　0:IT1ScheB,IT2ScheBが起動していない
        ///         2:IT1ScheB,IT2ScheBいずれのプロセスでも起動している
        /// </returns>
        /// <remarks></remarks>
        private int iTERANprocessCheckScheB()
        {
            try
            {
                // -------------------------------
                // ScheBプロセス名のがカウント取得
                // ScheBは1と2がある
                // -------------------------------
                int intProcessNo;
                intProcessNo = (processCheck(clsProcessCtl.c_ProcessNameScheB1) + processCheck(clsProcessCtl.c_ProcessNameScheB2));
                // This check uses >= 1, unlike the quateRen checks, so any single IT1ScheB or
                // IT2ScheB process is enough to block a start.
                if (intProcessNo >= 1)
                {
                    return 2;
                }
                else
                {
                    return 0;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// プロセスの起動状態を（quateRen）をチェックする
        /// システム切替時に使用
        /// </summary>
        /// <returns>
        /// 戻り値　0:iTERANが起動していない
        ///         2:iTERANが起動している
        /// </returns>
        /// <remarks></remarks>
        public int iTERANprocessCheckForSystemChange()
        {
            // Each name is judged on its own here, while iTERANprocessCheck adds the two counts.
            // One IT1 and one IT2 process give 0 here but 2 there, and two processes with the same
            // name give 2 in both.
            try
            {
                // -------------------------------
                // iTERANプロセス名のがカウント取得
                // iTERANは1と2がある
                // -------------------------------
                if (processCheck(getProcessNo2Name(clsProcessCtl.c_PROCESS_NO_IT1iTERAN)) <= 1
                    & processCheck(getProcessNo2Name(clsProcessCtl.c_PROCESS_NO_IT2iTERAN)) <= 1)
                {
                    return 0;
                }
                else
                {
                    return 2;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        //------------------------------------------------------
        /// <summary>
        /// アプリケーションを実行する
        /// </summary>
        /// <param name="processNo">プロセス番号</param>
        /// <param name="strProgramArgs">実行時に渡す引数</param>
        /// <returns>エラー番号（0:正常、201:プロセスが無い）</returns>
        /// <remarks></remarks>
        public int StartProcess(int processNo, string strProgramArgs = "")
        {
            // Returns 201 when the executable is not found and 0 once it has been launched; it
            // does not wait for the new process.
            int functionReturnValue = default;
            try
            {
                string ExePath = null;
                // Only numbers 1, 2, 3 and 9 set ExePath. Any other number leaves it null,
                // File.Exists(null) returns false, and the result is 201.
                switch (processNo)
                {
                    case c_PROCESS_NO_IT1iTERAN:
                        ExePath = Path.Combine(strMyRootPath, ProcessName1);

                        break;
                    case c_PROCESS_NO_IT2iTERAN:
                        ExePath = Path.Combine(strMyRootPath, ProcessName2);

                        break;
                    case c_PROCESS_NO_IT2OEM:
                        ExePath = Path.Combine(strMyRootPath, ProcessName9);

                        break;
                    case 3:
                        ExePath = Path.Combine(strMyRootPath, ProcessName3);
                        break;
                }
                // getProcessNo2Name と同じく "\" を区切りに読み、".." を解いた完全なパスにする
                // (Mono は最後の "/" の前を起動したプログラムのフォルダとするので、bin2/..\bin\IT1iteran.exe は bin2 の扱い)
                if (ExePath != null)
                {
                    ExePath = Path.GetFullPath(ExePath.Replace('\\', Path.DirectorySeparatorChar));
                }
                //------------------
                // プロセスファイルの存在チェック
                //------------------
                if (File.Exists(ExePath) == false)
                {
                    functionReturnValue = 201;
                    return functionReturnValue;
                }

                //---------------------------------
                //プロセスを起動する
                //---------------------------------
                FileSystem.ChDir(getMyPath());

                // The working directory is set to the assembly's own folder just before this call,
                // so the new process starts there. Shell is called with Wait false and returns as
                // soon as the process is created.
                Interaction.Shell(ExePath + " " + strProgramArgs, AppWinStyle.NormalFocus, false);
                //---------------------------------
                //正常終了
                //---------------------------------
                functionReturnValue = 0;


            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }


        /// <summary>
        /// ファイルより対象プロセスの起動状態を取得する
        /// </summary>
        /// <remarks></remarks>
        public int getProcessStatus2ManageFile(int intProcessNo)
        {
            try
            {
                int functionReturnValue = default;
                // The file is read again on every call, so the answer reflects its contents now,
                // including writes by other instances.
                ReadProcessManageFile();

                // A number with no row gives 0, the same result as a stopped process.
                DataRow[] drw = dsProcessManage.Tables[c_XML_PROCESS_MANAGE].Select("ProcessNo = '" + intProcessNo + "'");

                if (drw.Length == 0)
                {
                    functionReturnValue = 0;
                    return functionReturnValue;
                }

                // Status is stored as text: "1" gives 1, and a value that is not an integer makes
                // Convert.ToInt32 throw.
                functionReturnValue = System.Convert.ToInt32(drw[0][c_XML_STATUS]);

                return functionReturnValue;


            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        /// <summary>
        /// チェックポイントレコードのエラーコードを取得し、チェックポイントレコードを削除する
        /// </summary>
        /// <remarks></remarks>
        private int getProcessStatus2ManageFileV2()
        {
            try
            {
                int functionReturnValue = default;
                ReadProcessManageFile();

                // プロセス起動時に、チェックポイントレコード（NG=ステータス=1）が残っていた場合、NGやっから起動を中止する。
                if (dsProcessManage.Tables.Contains(c_XML_CHECK_POINT))
                {
                    // Only the first CheckPoint row is read, and its error code becomes the
                    // result.
                    functionReturnValue = Convert.ToInt32(dsProcessManage.Tables[c_XML_CHECK_POINT].Rows[0][c_XML_ERR_CODE]);
                    // The table is removed and the file written straight away, so the code is
                    // reported once; a later call finds no CheckPoint table and returns 0.
                    dsProcessManage.Tables.Remove(c_XML_CHECK_POINT);
                    dsProcessManage.AcceptChanges();
                    dsProcessManage.WriteXml(ProcessManageFile);
                }
                else
                {
                    functionReturnValue = 0;
                }

                return functionReturnValue;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// プロセスの起動開始の設定をする
        /// </summary>
        /// <param name="intProcessNo">プロセス番号</param>
        /// <param name="readNes">プロセス管理ファイルを読み込む</param>
        /// <remarks></remarks>
        public void setProcessStart2ManageFile(int intProcessNo, bool readNes = true)
        {
            // At the end the whole DataSet is written back to the file, including the dummy row
            // and the rows for other numbers, so the file holds the last loaded copy plus this
            // change.
            try
            {
                // In quateRenStartProc, readNes false follows getProcessStatus2ManageFile, which
                // has just loaded dsProcessManage.
                if (readNes == true)
                {
                    ReadProcessManageFile();
                }

                // プロセスを、ファイルから検索
                DataRow[] drw;
                // The number is matched as text, so 2 becomes the filter ProcessNo='2'.
                drw = dsProcessManage.Tables[c_XML_PROCESS_MANAGE].Select("ProcessNo='" + intProcessNo + "'");
                //------------------
                // 未登録の場合、プロセス登録を行う
                //------------------
                DataRow drwNew = null;
                

                if (drw.Length == 0)
                {
                    // A missing number gets a new row whose name comes from getProcessNo2Name, so
                    // numbers other than 1, 2, 3 and 9 throw here.
                    drwNew = dsProcessManage.Tables[c_XML_PROCESS_MANAGE].NewRow();
                    drwNew[c_XML_PROCESS_NO] = intProcessNo.ToString();
                    // The ToString and Convert.ToInt32 round trip gives back intProcessNo
                    // unchanged.
                    drwNew[c_XML_PROCESS_NAME] = getProcessNo2Name(System.Convert.ToInt32(intProcessNo.ToString()));
                    drwNew[c_XML_STATUS] = "1";
                    drwNew[c_XML_START_DATE] = Microsoft.VisualBasic.DateAndTime.Now;
                    drwNew[c_XML_END_DATE] = "";
                    dsProcessManage.Tables[c_XML_PROCESS_MANAGE].Rows.Add(drwNew);
                }
                else
                {
                    //------------------
                    // レコードを完成させる
                    //------------------
                    drwNew = drw[0];
                    // An existing row keeps its ProcessNo and ProcessName; only the status and the
                    // times change.
                    drwNew[c_XML_STATUS] = "1";
                    // StartDate takes the current local time and EndDate is cleared, so a row
                    // marked running shows no end time.
                    drwNew[c_XML_START_DATE] = Microsoft.VisualBasic.DateAndTime.Now;
                    drwNew[c_XML_END_DATE] = "";
                    //------------------
                    // レコードコミット
                    //------------------
                    drwNew.AcceptChanges();
                }
                //------------------
                // ProcessManage.xml出力
                //------------------
                dsProcessManage.WriteXml(ProcessManageFile);

            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// プロセスの起動終了の設定をする
        /// </summary>
        /// <remarks></remarks>
        public void setProcessEnd2ManageFile(int intProcessNo)
        {
            try
            {
                // There is no readNes option here, so the file is always read again before the
                // change.
                ReadProcessManageFile();

                // プロセスを、ファイルから検索
                DataRow[] drw;
                drw = dsProcessManage.Tables[c_XML_PROCESS_MANAGE].Select("ProcessNo='" + intProcessNo + "'");
                //------------------
                // 未登録の場合、プロセス登録を行う
                //------------------
                DataRow drwNew = null;
                if (drw.Length == 0)
                {
                    drwNew = dsProcessManage.Tables[c_XML_PROCESS_MANAGE].NewRow();
                    drwNew[c_XML_PROCESS_NO] = intProcessNo.ToString();
                    drwNew[c_XML_PROCESS_NAME] = getProcessNo2Name(System.Convert.ToInt32(intProcessNo.ToString()));
                    drwNew[c_XML_STATUS] = "0";
                    // A row created here has an empty StartDate, since no start was ever recorded
                    // for it.
                    drwNew[c_XML_START_DATE] = "";
                    drwNew[c_XML_END_DATE] = Microsoft.VisualBasic.DateAndTime.Now;
                    dsProcessManage.Tables[c_XML_PROCESS_MANAGE].Rows.Add(drwNew);
                }
                else
                {
                    //------------------
                    // レコードを完成させる
                    //------------------
                    drwNew = drw[0];
                    drwNew[c_XML_STATUS] = "0";
                    // An existing row keeps its StartDate, so after a stop it shows both the last
                    // start and the end time.
                    drwNew[c_XML_END_DATE] = Microsoft.VisualBasic.DateAndTime.Now;
                    //------------------
                    // レコードコミット
                    //------------------
                    drwNew.AcceptChanges();
                }
                //------------------
                // ProcessManage.xml出力
                //------------------
                dsProcessManage.WriteXml(ProcessManageFile);

            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        /// <summary>
        /// プロセス管理ファイルを読み込む
        /// CheckPointが残っていても、正常として処理する仕様となっているので注意すべし
        /// </summary>
        /// <remarks></remarks>
        private void ReadProcessManageFile()
        {
            // On return, dsProcessManage holds the file's data and has a processManage table;
            // otherwise an exception is thrown.
            try
            {

                // プロセス管理ファイル未存在の場合は、
                // 初期化されたXMLを生成する。
                MakeProcessManageFile();


                // プロセス管理プロセスXMLの読み込みを行う
                try
                {
                    // A new DataSet is built each time, so rows from an earlier read never mix
                    // with this one.
                    dsProcessManage = new DataSet();
                    dsProcessManage.ReadXml(ProcessManageFile);
                }
                catch (Exception)
                {
                    try
                    {
                        // A file that ReadXml cannot parse is deleted and rebuilt, and everything
                        // it held, including status and CheckPoint data, is lost.
                        File.Delete(ProcessManageFile);
                    }
                    catch (Exception f)
                    {
                        // If the delete fails, the message gives the full file path so the file
                        // can be removed by hand.
                        throw new Exception("プロセス管理ファイル削除処理例外エラー" + Constants.vbCrLf + "プロセス管理ファイルが破損していたため削除を試みましたが削除できませんでした。" + Constants.vbCrLf + "プロセス管理ファイルを手動で削除してから再度起動してください。" + Constants.vbCrLf + "プロセス管理ファイル：" + Path.GetFullPath(ProcessManageFile) + Constants.vbCrLf + Constants.vbCrLf
                            + "例外エラー内容：" + Constants.vbCrLf + f.Message);
                    }
                    try
                    {
                        // The file is gone at this point, so MakeProcessManageFile writes a new
                        // one that holds only the dummy row.
                        MakeProcessManageFile();
                        dsProcessManage = new DataSet();
                        dsProcessManage.ReadXml(ProcessManageFile);
                    }
                    catch (Exception ex)
                    {
                        throw new Exception("プロセス管理ファイル再作成処理例外エラー" + Constants.vbCrLf + "プロセス管理ファイルが破損していたため再作成を行いましたが作成に失敗しました。" + Constants.vbCrLf + Constants.vbCrLf
                            + "例外エラー内容：" + Constants.vbCrLf + ex.Message);
                    }

                }

                // プロセス管理プロセスTBLを取得する
                // プロセス管理プロセスTBLがない場合は、テーブルを追加
                if (dsProcessManage.Tables.Contains(c_XML_PROCESS_MANAGE) == false)
                {
                    // Reached when the file parses but has no processManage element. The table is
                    // added with its five columns and a dummy row and saved at once.
                    DataTable dtb = new DataTable();


                    dtb = dsProcessManage.Tables.Add();
                    dtb.TableName = c_XML_PROCESS_MANAGE;

                    dtb.Columns.Add(c_XML_PROCESS_NO);
                    dtb.Columns.Add(c_XML_PROCESS_NAME);
                    dtb.Columns.Add(c_XML_STATUS);
                    dtb.Columns.Add(c_XML_START_DATE);
                    dtb.Columns.Add(c_XML_END_DATE);

                    var drw = dtb.NewRow();
                    // The dummy ProcessNo never equals a process number, so the ProcessNo filters
                    // used elsewhere never select this row.
                    drw["processNo"] = c_XML_DUMMY;
                    drw[c_XML_PROCESS_NAME] = c_XML_DUMMY;
                    drw[c_XML_STATUS] = c_XML_DUMMY;
                    drw[c_XML_START_DATE] = c_XML_DUMMY;
                    drw[c_XML_END_DATE] = c_XML_DUMMY;

                    dtb.Rows.Add(drw);
                    dtb.AcceptChanges();
                    dsProcessManage.WriteXml(ProcessManageFile);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        /// <summary>
        /// プロセス管理プロセスファイルの存在チェックを行う
        /// 無い場合には生成を行う
        /// </summary>
        /// <remarks></remarks>
        private void MakeProcessManageFile()
        {
            try
            {
                // An existing file is left as it is, whatever it holds; only a missing file is
                // created.
                if (File.Exists(ProcessManageFile) == false)
                {
                    DataSet dsTemp = new DataSet();
                    DataTable dtb = new DataTable();

                    // Sets the name of the root element in the written XML.
                    dsTemp.DataSetName = c_XML_DEFINE;

                    dtb = dsTemp.Tables.Add();
                    dtb.TableName = c_XML_PROCESS_MANAGE;

                    dtb.Columns.Add(c_XML_PROCESS_NO);
                    dtb.Columns.Add(c_XML_PROCESS_NAME);
                    dtb.Columns.Add(c_XML_STATUS);
                    dtb.Columns.Add(c_XML_START_DATE);
                    dtb.Columns.Add(c_XML_END_DATE);

                    var drw = dtb.NewRow();
                    // The dummy row makes the written XML contain a processManage element. A later
                    // ReadXml with no schema can then infer the table and its five columns from
                    // it.
                    drw["processNo"] = c_XML_DUMMY;
                    drw[c_XML_PROCESS_NAME] = c_XML_DUMMY;
                    drw[c_XML_STATUS] = c_XML_DUMMY;
                    drw[c_XML_START_DATE] = c_XML_DUMMY;
                    drw[c_XML_END_DATE] = c_XML_DUMMY;

                    dtb.Rows.Add(drw);
                    dtb.AcceptChanges();

                    dsTemp.WriteXml(ProcessManageFile);

                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        /// <summary>
        /// プロセスのカウントを返す
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public int processCheck(string strProcessName)
        {
            // Counts processes whose name equals strProcessName, given without folder or .exe, in
            // the form getProcessNo2Name produces.
            try
            {
                // -------------------------------
                // プロセス名のがカウント取得
                // -------------------------------
                int count = System.Diagnostics.Process.GetProcessesByName(strProcessName).Length;
                // Mono では管理プログラムのプロセス名が mono-sgen になるため、コマンドラインの exe 名でも数える
                if (Environment.OSVersion.Platform == PlatformID.Unix)
                {
                    // The name-based count is kept aside here and compared with the command-line
                    // count at the end.
                    int byName = count;
                    count = 0;
                    foreach (string dir in Directory.GetDirectories("/proc"))
                    {
                        // A process that exits or cannot be read during the scan throws
                        // IOException or UnauthorizedAccessException and is skipped without being
                        // counted.
                        try
                        {
                            // Only numeric entries under /proc are processes; entries such as self
                            // are skipped.
                            if (!int.TryParse(Path.GetFileName(dir), out int pid)) continue;
                            // cmdline holds the arguments separated by NUL bytes; an empty one, as
                            // for kernel threads, splits into a single empty entry and fails the
                            // length check.
                            string[] args = File.ReadAllText(Path.Combine(dir, "cmdline")).Split('\0');
                            // Matches when the program is a mono binary and any argument is a .exe
                            // whose bare name equals strProcessName, ignoring case. Backslashes
                            // become slashes first, so bin2\IT2iteran.exe matches IT2iteran.
                            if (args.Length > 1 && Path.GetFileName(args[0]).StartsWith("mono") && Array.Exists(args, a => a.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) && string.Equals(Path.GetFileNameWithoutExtension(a.Replace('\\', '/')), strProcessName, StringComparison.OrdinalIgnoreCase)))
                            {
                                count++;
                            }
                        }
                        catch (IOException) { }
                        catch (UnauthorizedAccessException) { }
                    }
                    // The larger of the two counts is used rather than their sum, so a process
                    // found both ways is counted once. Example: a name count of 0 and a
                    // command-line count of 2 give 2.
                    count = Math.Max(count, byName);
                }
                return count;
            }
            catch (InvalidOperationException e)
            {
                throw e;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        /// <summary>
        /// プロセス番号から、プロセス名を調べ
        /// 拡張子".exe"をはずしたプロセス名を返す。
        /// </summary>
        /// <param name="intProcessNo">プロセス番号</param>
        /// <returns>"拡張子を除いたプロセス名"</returns>
        /// <remarks></remarks>
        public string getProcessNo2Name(int intProcessNo)
        {
            try
            {
                // After the switch, backslashes become the platform separator before GetFileName,
                // so bin2\IT2iteran.exe yields IT2iteran on Windows and Linux alike. Replace
                // removes every lowercase ".exe" in the name.
                string processName = "";
                // -------------------------------
                // プロセスNo→プロセス名に変換
                // -------------------------------
                switch (intProcessNo)
                {
                    // Only 1, 2, 3 and 9 are mapped; any other number throws, and callers that add
                    // a row for an unknown number see that exception.
                    case c_PROCESS_NO_IT1iTERAN:
                        processName = ProcessName1;
                        break;
                    case c_PROCESS_NO_IT2iTERAN:
                        processName = ProcessName2;
                        break;
                    case c_PROCESS_NO_IT2OEM:
                        processName = ProcessName9;
                        break;
                    case 3:
                        processName = ProcessName3;
                        break;

                    default:
                        throw new Exception("指定されたプロセス番号はiTERAN/AEでは使用できません" + Constants.vbCrLf + "プロセス番号=" + intProcessNo.ToString());
                }


                //---------------------------------
                //ファイル名から拡張子を除いて返す
                //---------------------------------
                return (System.IO.Path.GetFileName(processName.Replace('\\', System.IO.Path.DirectorySeparatorChar)).Replace(".exe", ""));

            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        //------------------------------------------------------
        /// <summary>
        /// プロセスをアクティブにする。
        /// </summary>
        /// <param name="strProcessName">プロセス名</param>
        /// <remarks></remarks>
        public void setProcessActive(string strProcessName)
        {
            // When several processes share the name, only the first one returned by
            // GetProcessesByName is brought forward.
            Process[] process = null;      // プロセスのコレクション
            try
            {
                //---------------------------------
                //プロセス取得
                //---------------------------------
                process = Process.GetProcessesByName(strProcessName);
                //---------------------------------
                //プロセスが無い場合正常終了
                //---------------------------------
                if (process.Length == 0)
                {
                    // Finding no matching process is not an error; the call just returns.
                    return;
                }
                // USER32 は Windows のみ（Mono の Linux では前面化しない）
                if (Environment.OSVersion.Platform != PlatformID.Win32NT)
                {
                    // Off Windows the call returns without touching any window.
                    return;
                }

                // 指定したプロセスのウィンドウを通常の表示に復元（最小化されている場合）
                ShowWindow(process[0].MainWindowHandle, SW_NORMAL);
                // プロセスを前面に持ってくる
                SetForegroundWindow(process[0].MainWindowHandle);
            }
            catch (InvalidOperationException e)
            {
                throw e;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Win32 imports used only by setProcessActive on Windows; SW_NORMAL asks ShowWindow to
        /// restore and show the window.
        /// </summary>
        [DllImport("USER32.DLL", EntryPoint = "ShowWindow", CharSet = CharSet.Auto)]
        private static extern int ShowWindow(IntPtr hWnd, int nCmdShow);
        [DllImport("USER32.DLL", EntryPoint = "SetForegroundWindow", CharSet = CharSet.Auto)]
        private static extern bool SetForegroundWindow(IntPtr hWnd);

        //------------------------------------------------------
        /// <summary>
        /// Application.StartupPath相当の関数
        /// 実行されたパスを返却する
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        private string getMyPath()
        {
            //---------------------------------
            //パスを返す
            //---------------------------------
            return (Directory.GetParent(Assembly.GetCallingAssembly().Location)).FullName;
        }

        /// <summary>
        /// システム切替時の待機画面の起動を行う
        /// </summary>
        /// <remarks></remarks>
        public void WaitScreenStart()
        {
            try
            {
                // Must run before WaitScreenEnd, which uses the form stored here.
                WaitScreen = new FrmSystemWakeUpWait();
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                WaitScreen.Show();
                // DoEvents lets the form and the cursor change paint before control returns to the
                // caller.
                System.Windows.Forms.Application.DoEvents();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        /// <summary>
        /// システム切替時の待機画面を終了する
        /// </summary>
        /// <remarks></remarks>
        public void WaitScreenEnd()
        {
            try 
            {
             // WaitScreen is null unless WaitScreenStart has run since the last WaitScreenEnd; if
             // it is null, Hide throws and the exception is rethrown.
             System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
             System.Windows.Forms.Application.DoEvents();
             WaitScreen.Hide();
             WaitScreen.Dispose();
             // Cleared so that the next WaitScreenStart builds a new form.
             WaitScreen = null;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

    }
}
