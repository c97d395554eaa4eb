/*
 * Opens one of a set of module screens, chosen by a string key, and supplies it with two shared
 * settings objects. The constructor that takes an existing AppSettings builds a fresh
 * OutputSettings, copies the application settings into it, and closes the database connection it
 * starts with. setOUTMDB then points the output settings at a given database file and builds a
 * ChainWriter over it, and closeOutMDB closes that connection. optionalFunc checks its three
 * strings and maps the module key to a screen class. It builds that screen with both settings
 * objects by reference and shows the form whose number is parsed from the menu ID.
 */
using AppSettings = ITZP.ClsITZ99Z;
using OutputSettings = ITOP.ClsITO99Z;
using OutputDatabase = ITOP.ClsITO09D;
using ChainWriter = ITOP.ClsITO09G;
using ITOP;
using ITOPAP;
using PageB;
using PageC;
using ITOPDP;
using ITOPEP;
using PageF;
using PageG;
using ITOPHP;
using ITOPIP;
using PageJ;
using PageK;
using ITOPLP;
using ITOPMP;
using PageN;
using ITOPOP;
using ITOPPP;
using PageQ;
using ITOPRP;
using ITOPSP;
using ITOPTP;
using ITOPUP;
using PageV;
using ITOPWP;
using ITOPXP;
using ITOPYP;
using PageZ;

namespace ITPP
{
    /// <summary>
    /// 各モジュールの画面を起動するクラス
    /// </summary>
    public class ReportLauncher
    {
        /// <summary>
        /// Settings passed by reference to every screen optionalFunc creates. Changes a screen
        /// makes to these objects are seen by later launches and by the output database methods
        /// below.
        /// </summary>
        private AppSettings ITZ99Z;
        private OutputSettings ITO99Z;
        /// <summary>
        /// Each screen field holds the most recent instance launched for its key, and is
        /// overwritten on every later launch of that key. Only optionalFunc assigns these fields.
        /// </summary>
        private ClsITOPAP099 ITOPAP;
        private PageBForm ITOPBP;
        private PageCForm ITOPCP;
        private ClsITOPDP099 ITOPDP;
        private ClsITOPEP099 ITOPEP;
        private PageFForm ITOPFP;
        private PageGForm ITOPGP;
        private ClsITOPHP099 ITOPHP;
        private ClsITOPIP099 ITOPIP;
        private PageJForm ITOPJP;
        private PageKForm ITOPKP;
        private ClsITOPLP099 ITOPLP;
        private ClsITOPMP099 ITOPMP;
        private PageNForm ITOPNP;
        private ClsITOPOP099 ITOPOP;
        private ClsITOPPP099 ITOPPP;
        private PageQForm ITOPQP;
        private ClsITOPRP099 ITOPRP;
        private ClsITOPSP099 ITOPSP;
        private ClsITOPTP099 ITOPTP;
        private ClsITOPUP099 ITOPUP;
        private PageVForm ITOPVP;
        private ClsITOPWP099 ITOPWP;
        private ClsITOPXP099 ITOPXP;
        private ClsITOPYP099 ITOPYP;
        private PageZForm ITOPZP;

        ///<summary>
        ///コンストラクタ
        ///</summary>
        public ReportLauncher()
        {
            // Both settings objects are built independently here, so none of the values the other
            // constructor copies across are set in the output settings.
            ITZ99Z = new AppSettings(false);
            ITO99Z = new OutputSettings(false);
        }

        ///<summary>
        ///コンストラクタ
        ///</summary>
        public ReportLauncher(ref AppSettings paraITZ99Z)
        {
            // Only the reference is stored, so the launcher and the caller share one AppSettings
            // object. The ref modifier is not used to reassign the caller's variable.
            ITZ99Z = paraITZ99Z;
            
            //ITO99Z初期化

            ITO99Z = new OutputSettings(false);

            // These values are copied one at a time. The output settings take a snapshot of these
            // values at construction and do not follow later changes to the application settings.
            ITO99Z.p_ITZ09A = ITZ99Z.p_ITZ09A;
            ITO99Z.p_ITZ09B = ITZ99Z.p_ITZ09B;
            ITO99Z.p_ITZ09C = ITZ99Z.p_ITZ09C;
            ITO99Z.p_ITZ09E = ITZ99Z.p_ITZ09E;
            ITO99Z.blnDebug = ITZ99Z.blnDebug;
            ITO99Z.blnITTMR = ITZ99Z.blnITTMR;
            ITO99Z.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED;
            ITO99Z.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED;
            ITO99Z.p_HTTPLIB = ITZ99Z.p_HTTPLIB;
            ITO99Z.p_intChainMod = ITZ99Z.p_intChainMod;
            ITO99Z.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted;
            ITO99Z.p_strChainCD = ITZ99Z.p_strChainCD;
            ITO99Z.p_strChainNM = ITZ99Z.p_strChainNM;
            ITO99Z.p_strReportPath = ITZ99Z.p_strReportPath;
            ITO99Z.p_strSchemaPath = ITZ99Z.p_strSchemaPath;
            ITO99Z.p_strSysEnv = ITZ99Z.p_strSysEnv;
            ITO99Z.p_strVenderCD = ITZ99Z.p_strVenderCD;
            ITO99Z.p_strVenderNM = ITZ99Z.p_strVenderNM;
            ITO99Z.p_strVerNo = ITZ99Z.p_strVerNo;
            ITO99Z.p_strVersion = ITZ99Z.p_strVersion;
            ITO99Z.REPORTFLD = ITZ99Z.REPORTFLD;
            ITO99Z.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY;

            //データベース接続をクローズ
            ITO99Z.p_ITZ09D.p_oleCon.Close();
        }

        /// <summary>
        /// 出力用mdbをセット
        /// </summary>
        /// <param name="outMDBPath">出力用mdbのフルパス</param>
        /// <returns>常にnull</returns>
        public  string setOUTMDB(string outMDBPath)
        {
            // The new database object must be in place before the ChainWriter is built on the
            // following lines, because that writer reads p_ITZ09D, the chain code and the vendor
            // code from the output settings. With the parameterless constructor, the chain and
            // vendor codes are whatever OutputSettings(false) leaves them as.
            ITO99Z.p_ITZ09D = null;
            ITO99Z.p_ITZ09D = new OutputDatabase(outMDBPath, false);
            ITO99Z.p_strDBPath = outMDBPath;
            ITO99Z.p_ITZ09G = new ChainWriter((OutputDatabase)ITO99Z.p_ITZ09D, ITO99Z.p_strChainCD, ITO99Z.p_strVenderCD);
            // The return value carries no information, so callers can ignore it.
            return  null;
        }
        ///<summary>
        ///出力用mdb終了
        ///</summary>

        public bool closeOutMDB()
        {
            // Closes whatever database setOUTMDB last installed, or the constructor's one if
            // setOUTMDB was never called. It throws if p_ITZ09D is null, and otherwise always
            // returns true.
            ITO99Z.p_ITZ09D.p_oleCon.Close();
            return (true);
        }
        /// <summary>
        /// 実行ファイルを実行
        /// </summary>
        /// <param name="strActDll">実行用ファイル名</param>
        /// <param name="strType">実行用ファイル種類 0:ＩＴＯＰ 1:ＩＴＰ</param>
        /// <param name="strActFrm">メニューＩＤ</param>
        /// <returns>実行状態</returns>
        public  bool optionalFunc(string strActDll, string strType, string strActFrm)
        {
            // A null or empty argument returns false before any screen object is created. strType
            // must be non-empty to get past these checks.
            if (string.IsNullOrEmpty(strActDll))
            {
                return (false);
            }
            else if (string.IsNullOrEmpty(strType))
            {
                return (false);
            }
            else if (string.IsNullOrEmpty(strActFrm))
            {
                return (false);
            }
            // Keys are matched exactly and are case-sensitive. A key not listed below skips the
            // switch, and the method still returns true with nothing shown.
            switch (strActDll)
            {
                // For example, optionalFunc("ITOPAP", "0", "3") builds ClsITOPAP099 with both
                // settings objects and calls MyClsFormShow(3). int.Parse runs after the
                // constructor. A non-numeric or out-of-range menu ID therefore leaves the new
                // object stored in its field and then throws FormatException or OverflowException
                // from this method.
                case "ITOPAP":
                    ITOPAP = new ClsITOPAP099(ref ITZ99Z, ref ITO99Z);
                    ITOPAP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPBP":
                    ITOPBP = new PageBForm(ref ITZ99Z, ref ITO99Z);
                    ITOPBP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPCP":
                    ITOPCP = new PageCForm(ref ITZ99Z, ref ITO99Z);
                    ITOPCP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPDP":
                    ITOPDP = new ClsITOPDP099(ref ITZ99Z, ref ITO99Z);
                    ITOPDP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPEP":
                    ITOPEP = new ClsITOPEP099(ref ITZ99Z, ref ITO99Z);
                    ITOPEP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPFP":
                    ITOPFP = new PageFForm(ref ITZ99Z, ref ITO99Z);
                    ITOPFP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPGP":
                    ITOPGP = new PageGForm(ref ITZ99Z, ref ITO99Z);
                    ITOPGP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPHP":
                    ITOPHP = new ClsITOPHP099(ref ITZ99Z, ref ITO99Z);
                    ITOPHP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPIP":
                    ITOPIP = new ClsITOPIP099(ref ITZ99Z, ref ITO99Z);
                    ITOPIP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPJP":
                    ITOPJP = new PageJForm(ref ITZ99Z, ref ITO99Z);
                    ITOPJP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPKP":
                    ITOPKP = new PageKForm(ref ITZ99Z, ref ITO99Z);
                    ITOPKP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPLP":
                    ITOPLP = new ClsITOPLP099(ref ITZ99Z, ref ITO99Z);
                    ITOPLP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPMP":
                    ITOPMP = new ClsITOPMP099(ref ITZ99Z, ref ITO99Z);
                    ITOPMP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPNP":
                    ITOPNP = new PageNForm(ref ITZ99Z, ref ITO99Z);
                    ITOPNP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPOP":
                    ITOPOP = new ClsITOPOP099(ref ITZ99Z, ref ITO99Z);
                    ITOPOP.MyClsFormShow(int.Parse(strActFrm));

                    break;
                case "ITOPPP":
                    ITOPPP = new ClsITOPPP099(ref ITZ99Z, ref ITO99Z);
                    ITOPPP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPQP":
                    ITOPQP = new PageQForm(ref ITZ99Z, ref ITO99Z);
                    ITOPQP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPRP":
                    ITOPRP = new ClsITOPRP099(ref ITZ99Z, ref ITO99Z);
                    ITOPRP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPSP":
                    ITOPSP = new ClsITOPSP099(ref ITZ99Z, ref ITO99Z);
                    ITOPSP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPTP":
                    ITOPTP = new ClsITOPTP099(ref ITZ99Z, ref ITO99Z);
                    ITOPTP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPUP":
                    ITOPUP = new ClsITOPUP099(ref ITZ99Z, ref ITO99Z);
                    ITOPUP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                // Screen classes come from two naming families, ClsITOP…099 and Page…Form. Every
                // case follows the same pattern: construct with ref ITZ99Z and ref ITO99Z, then
                // show the parsed form number.
                case "ITOPVP":
                    ITOPVP = new PageVForm(ref ITZ99Z, ref ITO99Z);
                    ITOPVP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPWP":
                    ITOPWP = new ClsITOPWP099(ref ITZ99Z, ref ITO99Z);
                    ITOPWP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPXP":
                    ITOPXP = new ClsITOPXP099(ref ITZ99Z, ref ITO99Z);
                    ITOPXP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPYP":
                    ITOPYP = new ClsITOPYP099(ref ITZ99Z, ref ITO99Z);
                    ITOPYP.MyClsFormShow(int.Parse(strActFrm));
                    break;
                case "ITOPZP":
                    ITOPZP = new PageZForm(ref ITZ99Z, ref ITO99Z);
                    ITOPZP.MyClsFormShow(int.Parse(strActFrm));
                    break;
            }
            // Returning true means only that the arguments were non-empty and no exception was
            // thrown. It does not mean a screen opened or what the screen did.
            return (true);
        }
    }
}
