/*
 * Manages per-flow status XML files in the Data/Afp/Status folder under the Neo root. Write and
 * Modify build the same single-element document, holding the result version, the current
 * RelationID and an exit code, and save it over any existing file. Delete removes that file, Read
 * loads it, and GetExitCode and GetRelationID pull its attributes back out of the loaded document.
 * For writing and deleting, the file name is the flow name, or the user name plus BOX when the
 * form name is box. Failures inside each method's try block are logged and turned into false, an
 * empty document or a default value.
 */
using System;
using System.IO;
using System.Text;
using System.Xml.Linq;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// AFP結果ステータスファイル処理のアクセサクラスです。
    /// </summary>
    public class ResultStatus : IDisposable
    {
        #region private変数
        /// <summary>
        /// The folder shared by every method; Read builds its path from this folder and the name it
        /// is given, with no further mapping.
        /// </summary>
        private readonly string _dirPath;
        private readonly Common _cmn;
        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ResultStatus()
        {
            _dirPath = Path.Combine(Common.GetNeoRoot(), Path.Combine("Data", Path.Combine("Afp", "Status")));
            _cmn = Common.GetInstance();
        }
        #endregion

        #region リソースの破棄
        /// <summary>
        /// デストラクタ
        /// </summary>
        ~ResultStatus()
        {
            Dispose();
        }

        /// <summary>
        /// リソースの破棄
        /// </summary>
        /// <remarks>
        /// ガーベージコレクションの呼び出しを抑止します。
        /// </remarks>
        public void Dispose()
        {
            Logging.DebugBegan();

            // Nothing is released here; Dispose only logs and suppresses finalization, so an
            // explicitly disposed object skips its finalizer.
            GC.SuppressFinalize(this);
        }
        #endregion

        #region 結果ステータスファイル削除
        /// <summary>
        /// 結果ステータスファイルを削除します。
        /// </summary>
        /// <param name="flow">フロー名</param>
        /// <returns>結果ステータスファイル削除結果</returns>
        public bool Delete(string flow)
        {
            Logging.DebugBegan();

            // Empty user and file select the flow name, because an empty form name never matches
            // box.
            return Delete(flow, string.Empty, string.Empty);
        }

        /// <summary>
        /// 結果ステータスファイルを削除します。
        /// </summary>
        /// <param name="user">利用者名</param>
        /// <param name="file">帳票名</param>
        /// <returns>結果ステータスファイル削除結果</returns>
        public bool Delete(string user, string file)
        {
            Logging.DebugBegan();

            // An empty flow means only the box case yields a file name; for a box form, user u1
            // maps to u1BOX.xml.
            return Delete(string.Empty, user, file);
        }

        /// <summary>
        /// 結果ステータスファイルを削除します。
        /// </summary>
        /// <param name="flow">フロー名</param>
        /// <param name="user">利用者名</param>
        /// <param name="file">帳票名</param>
        /// <returns>結果ステータスファイル削除結果</returns>
        public bool Delete(string flow, string user, string file)
        {
            Logging.DebugBegan();

            var result = false;
            // The form name is lower-cased before the comparison, so Box and BOX both select the
            // user-based name. Example: flow F1, user u1 and file BOX give u1BOX, while file
            // report gives F1.
            var name = file.ToLower().Equals("box") ? string.Format("{0}BOX", user) : flow;
            var path = Path.Combine(_dirPath, string.Format("{0}.xml", name));

            try
            {
                // A missing file is not an error, and the method still returns true.
                if (File.Exists(path))
                {
                    File.Delete(path);
                }

                result = true;
            }
            catch (System.Exception e)
            {
                // Delete failures are logged as warnings, and unlike Write this path does not set
                // the log's RelationID first.
                var application = StaticData.ApplicationFlowName.Equals("ApplicationFlows") ? string.Empty : StaticData.ApplicationFlowName;
                StaticData.PutWarn("20201599",
                    new string[] {application, e.Message});
            }

            return result;
        }
        #endregion

        #region 結果ステータスファイル作成
        /// <summary>
        /// 結果ステータスファイルを作成します。
        /// </summary>
        /// <param name="flow">フロー名</param>
        /// <param name="user">利用者名</param>
        /// <param name="file">帳票名</param>
        /// <param name="exitCode">終了コード</param>
        /// <returns>結果ステータスファイル作成結果</returns>
        public bool Write(string flow, string user, string file, int exitCode)
        {
            Logging.DebugBegan();

            var result = false;
            // This uses the same substitution as Delete: a flow name equal to ApplicationFlows is
            // reported as empty.
            var application = StaticData.ApplicationFlowName.Equals("ApplicationFlows") ? string.Empty : StaticData.ApplicationFlowName;

            // ディスク残容量が規定内
            if (_cmn.CheckDiskFull())
            {
                // When CheckDiskFull returns true, nothing is written, a disk-full warning is
                // logged and false is returned.
                StaticData.Log.RelationID = StaticData.RelationID;
                StaticData.PutWarn("20201597",
                    new string[] {application, Resources.Messages.DiskFull});
                return result;
            }

            var name = file.ToLower().Equals("box") ? string.Format("{0}BOX", user) : flow;
            var path = Path.Combine(_dirPath, string.Format("{0}.xml", name));

            try
            {
                // An empty name skips creating the file but still returns true.
                if (!string.IsNullOrEmpty(name))
                {
                    // Produces a standalone utf-8 document whose only element is ApplicationFlow
                    // with Version, RelationID and ExitCode attributes, such as ExitCode="1";
                    // GetExitCode and GetRelationID read these same attribute names.
                    var xDoc = new XDocument(new XDeclaration("1.0",
                            "utf-8", "yes"),
                        new XElement("ApplicationFlow", new XAttribute("Version",Common.GetAfpResultVersion()),
                            new XAttribute("RelationID", StaticData.RelationID),
                            new XAttribute("ExitCode", exitCode)
                        )
                    );

                    // The folder is created on demand so that Save does not fail when it is
                    // missing.
                    if (!Directory.Exists(_dirPath))
                    {
                        Directory.CreateDirectory(_dirPath);
                    }
                    // Save replaces any existing file with the same name, so the last write wins.
                    xDoc.Save(path);
                }

                result = true;
            }
            catch (System.Exception e)
            {
                StaticData.Log.RelationID = StaticData.RelationID;
                StaticData.PutWarn("20201597",
                    new string[] {application, e.Message});
            }

            return result;
        }
        #endregion

        #region 結果ステータスファイル更新
        /// <summary>
        /// 結果ステータスファイルを更新します。
        /// </summary>
        /// <param name="flow">フロー名</param>
        /// <param name="user">利用者名</param>
        /// <param name="file">帳票名</param>
        /// <param name="exitCode">終了コード</param>
        /// <returns>結果ステータスファイル更新結果</returns>
        public bool Modify(string flow, string user, string file, int exitCode)
        {
            Logging.DebugBegan();

            var result = false;
            var application = StaticData.ApplicationFlowName.Equals("ApplicationFlows") ? string.Empty : StaticData.ApplicationFlowName;

            // ディスク残容量が規定内
            if (_cmn.CheckDiskFull())
            {
                StaticData.Log.RelationID = StaticData.RelationID;
                StaticData.PutWarn("20201597",
                    new string[] {application, Resources.Messages.DiskFull});
                return result;
            }

            var name = file.ToLower().Equals("box") ? string.Format("{0}BOX", user) : flow;
            var path = Path.Combine(_dirPath, string.Format("{0}.xml", name));

            try
            {
                if (!string.IsNullOrEmpty(name))
                {
                    // Modify builds and saves exactly the same document as Write, so the stored
                    // exit code and RelationID are replaced as a whole rather than merged.
                    var xDoc = new XDocument(new XDeclaration("1.0",
                            "utf-8", "yes"),
                        new XElement("ApplicationFlow", new XAttribute("Version",Common.GetAfpResultVersion()),
                            new XAttribute("RelationID", StaticData.RelationID),
                            new XAttribute("ExitCode", exitCode)
                        )
                    );

                    if (!Directory.Exists(_dirPath))
                    {
                        Directory.CreateDirectory(_dirPath);
                    }
                    xDoc.Save(path);
                }

                result = true;
            }
            catch (System.Exception e)
            {
                StaticData.Log.RelationID = StaticData.RelationID;
                StaticData.PutWarn("20201597",
                    new string[] {application, e.Message});
            }

            return result;
        }
        #endregion

        #region 結果ステータスファイル読込
        /// <summary>
        /// 結果ステータスファイルを読込ます。
        /// </summary>
        /// <param name="flowName">フロー名</param>
        /// <returns>結果ステータスファイル</returns>
        public XDocument Read(string flowName)
        {
            Logging.DebugBegan();
            var result = new XDocument();

            try
            {
                // The name is used as given, without the box mapping that Delete and Write apply,
                // so callers pass either the flow name or the user name plus BOX.
                var path = Path.Combine(_dirPath, string.Format("{0}.xml", flowName));
                // A missing file yields an empty XDocument whose Root is null, which the getters
                // below treat as having no status.
                if (!File.Exists(path)) return result;

                // FileShare.ReadWrite lets the read go ahead while another handle has the file
                // open for writing.
                using (var fileStream = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                using (var reader = new StreamReader(fileStream, Encoding.UTF8))
                {
                    result = XDocument.Load(reader, LoadOptions.None);
                }
            }
            catch (System.Exception e)
            {
                var application = StaticData.ApplicationFlowName.Equals("ApplicationFlows") ? string.Empty : StaticData.ApplicationFlowName;
                // Read failures are logged as errors, and the empty document is still returned.
                StaticData.PutError("20201598",
                    new string[] {application, e.Message});
            }

            return result;
        }        
        #endregion

        #region 結果ステータスファイル(終了コード)読込
        /// <summary>
        /// 結果ステータスファイル(終了コード)を読込ます。
        /// </summary>
        /// <param name="xDoc">結果ステータスファイル</param>
        /// <returns>結果ステータスファイル(終了コード)</returns>
        public int GetExitCode(XDocument xDoc)
        {
            Logging.DebugBegan();
            // The method returns 0 when there is no root, no ExitCode attribute, or a caught
            // exception.
            int result = 0;
            try
            {
                if (xDoc.Root == null) return result;
                // An element holds at most one attribute with a given name, so the loop runs once
                // or not at all. If the root is not named ApplicationFlow, Element returns null;
                // the resulting exception is only debug-logged, and 0 is returned.
                foreach (var status in xDoc.Element("ApplicationFlow").Attributes("ExitCode"))
                {
                    // The whole value is passed to TryParseInt, so 12 is read as 12 and -1 as -1.
                    result = Common.TryParseInt(status.Value);
                }
            }
            catch (System.Exception e)
            {
                Logging.DebugException(e);
            }

            return result;
        }        
        #endregion

        #region 結果ステータスファイル(関係ID)読込
        /// <summary>
        /// 結果ステータスファイル(関係ID)を読込ます。
        /// </summary>
        /// <param name="xDoc">結果ステータスファイル</param>
        /// <returns>結果ステータスファイル(関係ID)</returns>
        public string GetRelationID(XDocument xDoc)
        {
            Logging.DebugBegan();
            // The method returns an empty string when there is no root, no RelationID attribute, a
            // root with a different name, or a caught exception.
            string result = string.Empty;
            try
            {
                if (xDoc.Root == null) return result;
                foreach (var status in xDoc.Element("ApplicationFlow").Attributes("RelationID"))
                {
                    // The attribute text is returned exactly as stored, with no parsing.
                    result = status.Value;
                }
            }
            catch (System.Exception e)
            {
                Logging.DebugException(e);
            }

            return result;
        }
        #endregion
    }
}
