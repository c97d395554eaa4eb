/*
 * Loads and saves the file monitor settings as an XML file under Settings\FileMonitor\Setting.xml
 * beside the executing assembly. Read copies each row of the file's Setting table, by column
 * position, into a DataSet built from the embedded Ds_Setting.xsd schema, then merges that into
 * the caller's DataSet. Write serializes the caller's DataSet, adds a Version element and an XML
 * declaration, and overwrites the file. The two mirror each other for the User column: Read shows
 * an empty user as the NoFileOfFlow text, and Write turns that text back into an empty string
 * before saving.
 */
using System;
using System.IO;
using System.Xml;
using System.Data;
using System.Reflection;

using Privano.Neo.Base.DataAccesses;

namespace Privano.Neo.FileMonitor.Da
{
    /// <summary>
    /// 設定情報に対してのデータアクセスモジュールです。
    /// </summary>
    public class Setting : DataAccess
    {
        /// <summary>
        /// Full path of the settings file, fixed once in the constructor and used by both Read and
        /// Write.
        /// </summary>
        private string _path = "";

        /// <summary> 設定ファイルの保存場所取得用プロパティー。</summary>
        public string Location
        {
            get { return _path; }
        }

        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public Setting()
        {
            // ファイルパス
            Assembly asm = Assembly.GetExecutingAssembly();
            // The assembly's directory is joined with the relative settings folder, so an assembly
            // in <dir> gives <dir>\Settings\FileMonitor before the file name is added.
            _path = System.IO.Path.GetDirectoryName(asm.Location) + "\\" + Utility.SETTING_PATH_FILEMONITOR;
            _path = _path + "\\" + Utility.FILENAME_FILEMONITOR_SETTING;
        }



        #region - Public Method -------------------------------------------

        /// <summary> 
        /// 設定情報取得処理。<br/>
        /// </summary>
        /// <param name="dsSetting">設定データセット</param>
        /// <remarks>
        /// 設定ファイルより読み込んだ設定情報を設定データセットに設定して返却します。<br/>
        /// </remarks>
        public void Read(DataSet dsSetting)
        {
            try
            {
                DataSet pDsFile = new DataSet();
                // A fresh DataSet and the settings path go to the two-argument Read overload; its
                // result is then searched for a table named Setting.
                Read(pDsFile, _path);

                DataRow pDr = null;
                DataTable pDtSetting = pDsFile.Tables["Setting"];

                // The target rows come from the schema-built DataSet, so their column layout
                // matches the SettingColumns indexes rather than the file's column names.
                DataSet pDsEnv = CreateSetting();

                // When the file yields no Setting table, the caller still gets the schema's empty
                // tables through the merge below.
                if (pDtSetting != null)
                {
                    // Source columns are read by position 0 to 11 in SettingColumns order, so each
                    // file row needs at least twelve columns or the indexer throws.
                    foreach (DataRow pDRow in pDtSetting.Rows)
                    {
                        pDr = pDsEnv.Tables[0].NewRow();
                        pDr[(int)SettingColumns.Protocol] = pDRow[0];
                        pDr[(int)SettingColumns.Flow] = pDRow[1].ToString();
                        // ToString on DBNull gives an empty string, so a missing user and an empty
                        // user both become the NoFileOfFlow text.
                        if (string.IsNullOrEmpty(pDRow[2].ToString()))
                        {
                            pDr[(int)SettingColumns.User] = Resources.Statements.NoFileOfFlow.ToString();
                        }
                        else
                        {
                            pDr[(int)SettingColumns.User] = pDRow[2].ToString();

                        }
                        pDr[(int)SettingColumns.File] = pDRow[3].ToString();
                        pDr[(int)SettingColumns.FileMonitor] = pDRow[4].ToString();
                        pDr[(int)SettingColumns.IsActive] = pDRow[5];
                        pDr[(int)SettingColumns.Target] = pDRow[6];
                        pDr[(int)SettingColumns.FilePath] = pDRow[7];
                        pDr[(int)SettingColumns.IsInputFile] = pDRow[8];
                        pDr[(int)SettingColumns.ReceiveType] = pDRow[9];
                        pDr[(int)SettingColumns.ErrorSettings] = pDRow[10];
                        pDr[(int)SettingColumns.Comment] = pDRow[11];
                        pDsEnv.Tables[0].Rows.Add(pDr);
                    }
                }

                // The DataSet name becomes the root element name when Write serializes this same
                // DataSet.
                dsSetting.DataSetName = "Config";
                // Merge adds the schema's tables and the copied rows into the caller's DataSet
                // instead of replacing it.
                dsSetting.Merge(pDsEnv);

            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary> 
        /// 設定情報更新処理。<br/>
        /// </summary>
        /// <param name="dsSetting">設定データセット</param>
        /// <remarks>
        /// 設定データセットの情報を元に設定ファイルを更新します。<br/>
        /// </remarks>
        public void Write(DataSet dsSetting)
        {
            try
            {
                // Userの値が「割当無し」のものは、ファイルに保存しないようにする
                DataView pDv = new DataView(dsSetting.Tables[0]);
                // This selects only rows whose User holds the NoFileOfFlow text that Read put in
                // for empty users.
                pDv.RowFilter = string.Format("User = '{0}'", Resources.Statements.NoFileOfFlow.ToString());

                foreach (DataRowView drv in pDv)
                {
                    // This changes the caller's DataSet in place, so after Write those rows show
                    // an empty user.
                    drv[(int)SettingColumns.User] = string.Empty;
                }

                FileInfo pFileContainer = new FileInfo(_path);

                // XmlDocument.Save cannot create missing folders, so the settings directory is
                // created first.
                if (pFileContainer.Directory.Exists == false)
                {
                    try
                    {
                        pFileContainer.Directory.Create();
                    }
                    catch (System.Exception ex)
                    {
                        throw ex;
                    }
                }

                MemoryStream pMs = new MemoryStream();
                // The DataSet is written to memory and loaded back as an XmlDocument so a Version
                // element and a declaration can be inserted before saving.
                dsSetting.WriteXml(pMs);

                XmlDocument xdoc = new XmlDocument();
                // WriteXml leaves the stream position at its end; without rewinding, Load would
                // find no content.
                pMs.Seek(0, System.IO.SeekOrigin.Begin);
                xdoc.Load(pMs);

                // 宣言節を作成
                XmlDeclaration xdec = xdoc.CreateXmlDeclaration("1.0", "utf-8", null);

                // 親ノードを取得してそれに子ノードを追加
                XmlNode xnod = xdoc.DocumentElement;
              
                // バージョンをつける
                XmlElement xelem = xdoc.CreateElement("Version");
                xelem.InnerText = Common.GetFileMoniterSettingsVersion();
                // The Version element goes in as the first child of the root, ahead of all table
                // rows.
                xnod.InsertBefore(xelem, xnod.FirstChild);

                // 親の前に宣言節を追加
                xdoc.InsertBefore(xdec, xnod);

                // An existing file at this path is overwritten.
                xdoc.Save(_path);
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
        }

        /// <summary> 
        /// 設定情報取得処理。<br/>
        /// </summary>
        /// <remarks>
        /// 設定データセットをスキーマにて作成します。<br/>
        /// </remarks>
        public DataSet CreateSetting()
        {
            DataSet pDs = new DataSet();
            // The name resolves against this class's namespace, giving
            // "Privano.Neo.FileMonitor.Da.Resources.Ds_Setting.xsd".
            pDs.ReadXmlSchema(Utility.GetStreamFromNamespaceResources("Ds_Setting.xsd"));

            return pDs;
        }

        #endregion

        #region - Public Column ENUM ------------------------------------------------
        /// <summary>
        /// 設定データセットの項目です。<br/>
        /// </summary>
        public enum SettingColumns : int
        {
            /// <summary> プロトコル。</summary>
            Protocol = 0,
            /// <summary> フロー。</summary>
            Flow,
            /// <summary> ユーザ。</summary>
            User,
            /// <summary> ファイル名称。</summary>
            File,
            /// <summary> 機能名称。</summary>
            FileMonitor,
            /// <summary> アクティブフラグ。</summary>
            IsActive,
            /// <summary> 転送先。</summary>
            Target,
            /// <summary> ファイルパス。</summary>
            FilePath,
            /// <summary> 着信フラグ。</summary>
            IsInputFile,
            /// <summary> 転送方式。</summary>
            ReceiveType,
            /// <summary> エラー時設定。</summary>
            ErrorSettings,
            /// <summary> コメント。</summary>
            Comment
        }
        #endregion
    }
}
