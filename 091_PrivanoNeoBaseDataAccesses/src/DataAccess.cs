/*
 * Provides XML persistence for settings data in two styles, DataSet-based and XmlSerializer-based.
 * A schema given as text or as resource names becomes xmlReaderSettings, which Check uses to
 * validate a file. Errors flow through checkEverySchemaError into isCorrectSchema and the optional
 * callback, so the callback has to be set before Check runs to receive them. Read loads one file
 * or a folder of files into a DataSet and keeps a FileInformation table of paths and timestamps;
 * Write saves the DataSet without that table, and IsDifferentTimestamp compares a stored time with
 * the file on disk. The static helpers read, write, clone and stringify objects with
 * XmlSerializer.
 */
namespace Privano.Neo.Base.DataAccesses
{
    using System;
    using System.Text;
    using System.IO;
    using System.Data;
    using System.Xml;
    using System.Xml.Serialization;
    using System.Xml.Schema;
    using System.Reflection;
    using System.Diagnostics;
    using System.CodeDom.Compiler;

    /// <summary>
	/// アクセス方法を規定するクラス
	/// </summary>
	public class DataAccess
	{

        /// <summary>
        /// ファイル情報の列挙型情報
        /// </summary>
        protected enum FileInfoColumns
        {
            /// <summary>
            /// フルパス
            /// </summary>
            FullName,

            /// <summary>
            /// ファイル名
            /// </summary>
            FileName,

            /// <summary>
            /// 作成日時
            /// </summary>
            Creation,

            /// <summary>
            /// 最終更新日時
            /// </summary>
            LastWrite
        };
        #region 定数・列挙型定義
        /// <summary>
		/// Schema定義用<code>ファイル情報</code>の<code>DataTable</code>名
		/// </summary>
		protected const string TN_FILEINFO = "FileInformation";

        /// <summary>
        /// Schema定義用<code>ファイル情報</code>の<code>DateTime</code>のフォーマット
        /// </summary>
        protected const string FM_DATE = "yyyy/MM/dd HH:mm:ss.fffff";
        #endregion

        #region フィールド
        /// <summary>
		/// <code>ReadXml</code>メソッド時に用いられる<code>XML Schema</code>定義文字列
		/// </summary>
		protected string schemaText;

		/// <summary>
		/// XMLスキーマに対するチェック用XmlReaderSettings
		/// </summary>
		protected XmlReaderSettings xmlReaderSettings;

        /// <summary>
        /// XMLスーキマ定義チェックエラー情報の通知を受けるコールバック・デリゲート
        /// </summary>
        public delegate void GetSchemaErrorCallback(int line, int position, string path, string message);

        /// <summary>
        /// XMLスキーマ定義チェックエラー情報の通知を受けるコールバック・オブジェクト
        /// </summary>
        protected GetSchemaErrorCallback getSchemaErrorCallback;

        /// <summary>
        /// XMLスキーマ定義と適合しているか
        /// </summary>
        protected bool isCorrectSchema;
		#endregion

        #region XMLスキーマ定義情報による通信設定XML用オプションの初期化作成
        /// <summary>
        /// XMLスキーマ定義情報による通信設定XML用オプションを作成
        /// </summary>
        /// <param name="schema">通信設定XMLのスキーマ定義</param>
        protected void createXmlReaderSettings(string schema)
        {
            Logging.DebugBegan();

            // Kept so that Create(ds) can later load the same schema text into a DataSet.
            this.schemaText = schema;

            try
            {
                XmlSchemaSet xs = new XmlSchemaSet();

                // The schema string is encoded as UTF-8 bytes and parsed through an XmlReader; a
                // malformed schema makes Add throw, and that exception reaches the caller.
                using (MemoryStream ms = new MemoryStream(Encoding.UTF8.GetBytes(schema)))
                {
                    using (XmlReader xr = XmlReader.Create(ms))
                    {
                        // A null target namespace tells XmlSchemaSet to take the namespace from
                        // the schema's own targetNamespace attribute.
                        xs.Add((string)null, xr);
                    }
                }

                this.xmlReaderSettings = new XmlReaderSettings();
                this.xmlReaderSettings.ValidationType = ValidationType.Schema;
                this.xmlReaderSettings.Schemas = xs;
                // With a handler attached, validation errors are reported through
                // checkEverySchemaError instead of being thrown by the reader, so Check can read
                // the whole file and collect every error.
                this.xmlReaderSettings.ValidationEventHandler += new ValidationEventHandler(checkEverySchemaError);
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// XMLスキーマ定義情報による通信設定XML用オプションを作成
        /// </summary>
        /// <param name="schemaNames">通信設定XMLのスキーマ定義のリソース名</param>

        protected void createXmlReaderSettings(string[] schemaNames)
        {
            Logging.DebugBegan();

            try
            {
                XmlSchemaSet x = new XmlSchemaSet();

                // All named schemas go into one schema set, so a document can be validated against
                // definitions spread over several resources; XsdAccess.SetSchema does the loading
                // for each name.
                foreach (string schemaName in schemaNames)
                {
                    XsdAccess.SetSchema(x, schemaName, null);
                }
                this.xmlReaderSettings = new XmlReaderSettings();
                this.xmlReaderSettings.ValidationType = ValidationType.Schema;
                this.xmlReaderSettings.Schemas = x;
                this.xmlReaderSettings.ValidationEventHandler += new ValidationEventHandler(checkEverySchemaError);
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// 通信設定XML用オプションのスキーマ定義チェックの際に発生したエラーを通知する
        /// </summary>
        /// <param name="sender">送出側</param>
        /// <param name="e">XmlSchemaでのオブジェクト検証によって生成されたエラーまたは警告に関する情報</param>
        protected void checkEverySchemaError(object sender, ValidationEventArgs e)
        {
            Logging.DebugBegan();

            // Warnings are ignored here; only errors clear isCorrectSchema and reach the callback.
            if (e.Severity != XmlSeverityType.Warning) {
                this.isCorrectSchema = false;

                int line = 0;
                int position = 0;
                string path = string.Empty;

                // The event's Exception can be null; then line and position stay 0 and the path
                // stays empty.
                XmlSchemaException se = e.Exception;
                if (se != null)
                {
                    line = se.LineNumber;
                    position = se.LinePosition;

                    // An empty SourceUri, as when the schema or document came from a stream,
                    // leaves path empty; otherwise the URI is turned into a local file path for
                    // the callback.
                    if (se != null && !se.SourceUri.Equals(string.Empty))
                    {
                        Uri u = new Uri(se.SourceUri);
                        path = u.LocalPath;
                    }
                }

                // Without a callback the error is only recorded in isCorrectSchema.
                if (this.getSchemaErrorCallback != null)
                {
                    this.getSchemaErrorCallback(line, position, path, e.Message);
                }
            }
        }
		#endregion

        #region ファイル情報
        /// <summary>
        /// ファイル情報XMLのスキーマ定義をもとに、<code>DataTable</code>のオブジェクトを作成
        /// </summary>
        /// <returns>ファイル情報DataTable</returns>
        protected DataTable createFileInformation()
        {
            Logging.DebugBegan();
 
            try
            {
                DataTable dt = new DataTable();
                Assembly m = Assembly.GetExecutingAssembly();
                // Frame 0 is this method, so the resource name is built from DataAccess's own
                // namespace, not from a derived class. Example:
                // "Privano.Neo.Base.DataAccesses.Schema.FileInformation.xsd".
                string nameSpace = new StackTrace().GetFrame(0).GetMethod().DeclaringType.Namespace;
                // Loading fails when no resource with this name is embedded; any exception makes
                // this method return null instead of a table.
                string resourcePath = string.Format("{0}.{1}", nameSpace, "Schema.FileInformation.xsd");
                using (Stream xsdFileStream = m.GetManifestResourceStream(resourcePath))
                {
                    dt.ReadXmlSchema(xsdFileStream);
                }
                return dt;
            }
            catch (Exception) { return null; }
        }

        /// <summary>
        /// 該当する場合は情報を削除したファイル情報<code>DataTable</code>に設定情報を加える。
        /// </summary>
        /// <param name="dt">ファイル情報DataTable</param>
        /// <param name="path">ファイル情報パス</param>

        protected void setFileInformation(DataTable dt, string path)
        {
            Logging.DebugBegan();

            // Any exception is swallowed, so a missing file or an unexpected column layout leaves
            // the file information as it was rather than failing the surrounding read or write.
            try
            {
                // The new row is filled before any old row is removed, so a failure while reading
                // the file times leaves the table unchanged; the column names are the
                // FileInfoColumns names and must match the columns the schema defines.
                DataRow d = dt.NewRow();

                d[DataAccess.FileInfoColumns.FullName.ToString()] = path;
                d[DataAccess.FileInfoColumns.FileName.ToString()] = Path.GetFileName(path);
                // Times are stored as text in FM_DATE form: fixed width, ordered from year down to
                // fractions of a second, with a 24-hour clock. Plain string comparison in
                // IsDifferentTimestamp therefore orders them by time.
                d[DataAccess.FileInfoColumns.Creation.ToString()] = File.GetCreationTime(path).ToString(DataAccess.FM_DATE);
                d[DataAccess.FileInfoColumns.LastWrite.ToString()] = File.GetLastWriteTime(path).ToString(DataAccess.FM_DATE);

                DataView v = new DataView(dt);
                // Rows already recorded for the same full path are removed first, so each path
                // keeps at most one row holding its latest times.
                foreach (DataRow dr in dt.Select(Utility.QualifyWhereCondition("{0} = '{1}'", new string[] { DataAccess.FileInfoColumns.FullName.ToString(), path })))
                {
                    dt.Rows.Remove(dr);
                }
                dt.Rows.Add(d);
            }
            catch (Exception) { }
        }
        #endregion

        #region DataSet取得
        /// <summary>
        /// ライセンス機能を含む派生クラスに、通信設定ファイルを指定して
        /// <code>DataSet</code>オブジェクトを作成します。
        /// <br></br>
        /// <code>Schema</code>はクラス内にハードコーディングされたスキーマを使用します。
        /// </summary>
        /// <param name="ds"><code>Schema</code>を反映した<code>DataSet</code>オブジェクト</param>
        public virtual void Create(DataSet ds)
        {
            Logging.DebugBegan();

            try
            {
                // schemaText must hold schema text; the schemaNames constructor and the
                // parameterless one leave it empty, so for those instances Create(ds, schema)
                // supplies it.
                using (MemoryStream xsdDataStream = new MemoryStream(Encoding.UTF8.GetBytes(this.schemaText)))
                {
                    ds.ReadXmlSchema(xsdDataStream);
                }
                // The FileInformation table is added after the schema tables, so index 0 still
                // refers to the first table the settings schema defines.
                ds.Tables.Add(createFileInformation());
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// ライセンス機能を含む派生クラスに、通信設定ファイルを指定して
        /// <code>DataSet</code>オブジェクトを作成します。
        /// <br></br>
        /// <code>Schema</code>も引数指定したものを利用します。
        /// </summary>
        /// <param name="ds"><code>Schema</code>を反映した<code>DataSet</code>オブジェクト</param>
        /// <param name="schema">通信設定XMLスキーマ情報</param>

        public virtual void Create(DataSet ds, string schema)
        {
            Logging.DebugBegan();

            // Replaces schemaText for this call and every later Create(ds) call; xmlReaderSettings
            // is not rebuilt, so Check keeps validating against the earlier schema.
            this.schemaText = schema;
            try
            {
                Create(ds);
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// アクセス方法の派生クラスに、通信設定ファイルのpathを指定して
        /// DataSet オブジェクトを作成します。
        /// <br></br>
        /// Schemaはクラス内に定義されたものを使用します。
        /// </summary>
        /// <param name="ds">データセットのインスタンス</param>
        /// <param name="path">通信設定ファイルのパス</param>
        public virtual void Read(DataSet ds, string path)
        {
            Logging.DebugBegan();

            try
            {
                // FileShare.ReadWrite lets the file be opened even while another process holds it
                // open for writing.
                using (FileStream fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                {
                    ds.ReadXml(fs);
                }

                // ファイル情報が含まれていなければ作る
                if (!ds.Tables.Contains(TN_FILEINFO))
                {
                    ds.Tables.Add(createFileInformation());
                }
                // Records this path with its current creation and last-write times, replacing any
                // row already held for the same path.
                setFileInformation(ds.Tables[TN_FILEINFO], path);

            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// アクセス方法の派生クラスに、通信設定ファイルのフォルダpathを指定して
        /// <code>DataSet</code>オブジェクトを作成します。
        /// <br></br>
        /// <code>Schema</code>はクラス内に定義されたものを使用します。
        /// </summary>
        /// <param name="ds">データセットのインスタンス</param>
        /// <param name="path">通信設定ファイルのパス</param>
        /// <param name="filter">フィルタ（ワイルドカードでの指定）</param>
        public virtual void Read(DataSet ds, string path, string filter)
        {
            Logging.DebugBegan();

            try
            {
                // The first readable file is loaded straight into ds and defines its tables; later
                // files go through a temporary DataSet and are merged.
                bool first = true;

                // フォルダが存在しなければ作成する。
                String Message=string.Empty;
                Common.GetInstance().CheckFolder(path, string.Empty, ref Message);

                DirectoryInfo di = new DirectoryInfo(path);
                // filter is a wildcard such as SETTINGS_FILTER's *.xml; GetFiles promises no
                // particular order, so which file counts as first can vary.
                foreach (FileInfo fi in di.GetFiles(filter))
                {
                    try
                    {
                        if (first)
                        {
                            // If this read throws, first stays true and the next file is tried as
                            // the first one.
                            this.Read(ds, fi.FullName);
                            first = false;
                        }
                        else
                        {
                            DataSet tmp = new DataSet();

                            this.Read(tmp, fi.FullName);
                            // Only table 0 of each later file is merged; its other tables,
                            // including the FileInformation that Read added to tmp, are dropped
                            // with tmp, which is why the file information is set again on ds
                            // below.
                            ds.Tables[0].Merge(tmp.Tables[0]);

                            tmp.Dispose();

                            setFileInformation(ds.Tables[TN_FILEINFO], fi.FullName);
                        }
                    }
                    catch (Exception) { /* 個別のエラーは無視 */ }
                }

            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// 指定された<code>DataSet</code>を、
        /// 通信設定XMLファイルとしてファイル出力を行います。
        /// </summary>
        /// <param name="ds">通信設定情報等を保持する<code>DataSet</code>です。</param>
        /// <param name="path">出力するパスです。</param>

        public virtual void Write(DataSet ds, string path)
        {
            Logging.DebugBegan();

            try
            {
                // ファイル情報は出力しない
                DataTable dt = null;
                // FileInformation is detached so WriteXml writes only the settings tables, then it
                // is reattached after its row for path is refreshed with the new write time.
                if (ds.Tables.Contains(TN_FILEINFO))
                {
                    dt = ds.Tables[TN_FILEINFO];
                    ds.Tables.Remove(TN_FILEINFO);
                }
                ds.WriteXml(path);
                if (dt != null)
                {
                    // Refreshing here means IsDifferentTimestamp treats the file just written as
                    // unchanged.
                    setFileInformation(dt, path);
                    ds.Tables.Add(dt);
                }
            }
            catch (Exception ex) { throw ex; }
        }
        #endregion

        #region XMLイメージで取得
        /// <summary>
        /// 指定したデータテーブルのXMLイメージを文字列として取得します。
        /// </summary>
        /// <param name="dt">変換対象のデータ・テーブル</param>
        /// <returns>データ・テーブルのXMLのイメージ</returns>
        public static string GetXml(DataTable dt)
        {
            Logging.DebugBegan();
            string ret = string.Empty;

            try
            {
                using (MemoryStream ms = new MemoryStream())
                {
                    dt.WriteXml(ms);
                    // Rewinding is needed because WriteXml leaves the position at the end, where
                    // ReadToEnd would return an empty string.
                    ms.Seek(0, SeekOrigin.Begin);

                    using(StreamReader sr = new StreamReader(ms))
                    {
                        ret = sr.ReadToEnd();
                    }
                }
            }
            catch (Exception ex) { throw ex; }

            return ret;
        }
        #endregion
		
        #region 思考錯誤ポイント(データアクセス)
        /// <summary>
        /// 指定したクラス型のデータをファイルから取得して返却します。
        /// </summary>
        /// <param name="type">シリアライズするオブジェクトの型</param>
        /// <param name="path">ターゲットファイルパス</param>
        /// <returns>指定したクラス型のオブジェクト</returns>
        public static object Read(Type type, string path)
        {
            Logging.DebugBegan();
            object ret = null;

            try
            {
                // Deserializes the whole file as one object of type, which the caller casts;
                // FileShare.Read allows other readers but not writers while the file is open.
                XmlSerializer xs = new XmlSerializer(type);
                using (FileStream fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read))
                {
                    ret = xs.Deserialize(fs);
                }
            }
            catch (Exception ex) { throw ex; }

            return ret;
        }
        #endregion

        #region シリアル化とシリアル化解除
        /// <summary>
		/// 指定されたオブジェクトを複製します。
		/// </summary>
		/// <param name="instance">複製対象のオブジェクトです。</param>
        /// <param name="type">シリアライズするオブジェクトの型</param>
        /// <param name="newAttr">属性のセット</param>
		/// <returns>複製されたオブジェクトです。</returns>
        public static object Clone(object instance, Type type, XmlAttributeOverrides newAttr)
		{
			Logging.DebugBegan();
			object clone = null;
			// The serializer is built outside the try block, so an invalid type or override set
			// throws directly rather than through the rethrow.
			XmlSerializer xs = new XmlSerializer(type, newAttr);

			try
			{
				using (MemoryStream ms = new MemoryStream())
				{
						// Round-tripping through XML yields a new object graph containing only
						// what XmlSerializer writes, that is public read-write fields and
						// properties, with newAttr able to rename or ignore members.
						xs.Serialize(ms, instance);
						ms.Seek(0, SeekOrigin.Begin);
						clone = xs.Deserialize(ms);
				}
			} catch (Exception ex) { throw ex; }
			
			return clone;
		}

        /// <summary>
        /// 指定されたオブジェクトを複製します。
        /// </summary>
        /// <param name="instance">複製対象のオブジェクトです。</param>
        /// <param name="type">シリアライズするオブジェクトの型</param>
        /// <returns>複製されたオブジェクトです。</returns>
        public static object Clone(object instance, Type type)
        {
            Logging.DebugBegan();
            object clone = null;
            XmlSerializer xs = new XmlSerializer(type);

            try
            {
                using (MemoryStream ms = new MemoryStream())
                {
                    // Same round trip as above, using the type's default mapping without
                    // overrides.
                    xs.Serialize(ms, instance);
                    ms.Seek(0, SeekOrigin.Begin);
                    clone = xs.Deserialize(ms);
                }
            }
            catch (Exception ex) { throw ex; }

            return clone;
        }

        /// <summary>
        /// XMLファイルを作成します。
        /// <br>
        /// XML内で名前空間を指定できます。</br>
        /// </summary>
        /// <param name="type">シリアライズするオブジェクトの型</param>
        /// <param name="data">シリアライズを行うクラスのインスタンス</param>
        /// <param name="path">通信設定ファイルのパス</param>
        /// <param name="newAttr">属性のセット</param>
        /// <param name="xnames">名前空間を含むクエリ名称空間</param>
        public static void Write(Type type, object data, string path, XmlAttributeOverrides newAttr, XmlSerializerNamespaces xnames)
        {
            Logging.DebugBegan();

            try
            {
                XmlSerializer serializer = new XmlSerializer(type, newAttr);
                // false overwrites any existing file, and Encoding.UTF8 writes a byte-order mark
                // at the start.
                using (StreamWriter sw = new StreamWriter(path, false, Encoding.UTF8))
                {
                    // xnames supplies the prefix-to-namespace mapping written on the root element.
                    serializer.Serialize(sw, data, xnames);
                }
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// XMLファイルを作成します。
        /// <br>
        /// XML内で名前空間を指定できます。</br>
        /// </summary>
        /// <param name="type">シリアライズするオブジェクトの型</param>
        /// <param name="data">シリアライズを行うクラスのインスタンス</param>
        /// <param name="path">通信設定ファイルのパス</param>
        /// <param name="xnames">名前空間を含むクエリ名称空間</param>

        public static void Write(Type type, object data, string path, XmlSerializerNamespaces xnames)
        {
            Logging.DebugBegan();

            try
            {
                XmlSerializer serializer = new XmlSerializer(type);
                using (StreamWriter sw = new StreamWriter(path, false, Encoding.UTF8))
                {
                    serializer.Serialize(sw, data, xnames);
                }
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// 指定されたオブジェクトをXML文字列として取得します。
        /// </summary>
        /// <param name="instance">変換対象のオブジェクトです。</param>
        /// <param name="type">シリアライズするオブジェクトの型</param>
        /// <returns>オブジェクトのXMLのイメージ</returns>

        public static string GetXml(object instance, Type type)
        {
            Logging.DebugBegan();
            string xml = string.Empty;
            XmlSerializer xs = new XmlSerializer(type);

            try
            {
                using (MemoryStream ms = new MemoryStream())
                {
                    xs.Serialize(ms, instance);
                    ms.Seek(0, SeekOrigin.Begin);

                    // The stream holds the serializer's encoded output; StreamReader decodes it
                    // back into a string, XML declaration included.
                    using (StreamReader sr = new StreamReader(ms))
                    {
                        xml = sr.ReadToEnd();
                    }
                }
            }
            catch (Exception ex) { throw ex; }

            return xml;
        }
        #endregion

        #region IsCorrectSchema
        /// <summary>
        /// XMLスキーマ定義に適合しているかのチェックです。
        /// </summary>
        /// <param name="path">チェック対象XMLパス</param>
        public virtual void Check(string path)
        {
            Logging.DebugBegan();

            // Set to true before reading; checkEverySchemaError or the catch blocks below set it
            // to false on an error, and it stays false for this run.
            this.isCorrectSchema = true;
            XmlReaderSettings xr = this.xmlReaderSettings;

            // Without settings from a schema constructor, validation falls back to schemas
            // embedded in the document itself; warnings are requested but the handler discards
            // them.
            if (xr == null)
            {
                xr = new XmlReaderSettings();
                xr.ValidationType
                    = ValidationType.Schema;
                xr.ValidationFlags
                    |= XmlSchemaValidationFlags.ProcessInlineSchema;
                xr.ValidationFlags
                    |= XmlSchemaValidationFlags.ReportValidationWarnings;
                xr.ValidationEventHandler
                    += new ValidationEventHandler(checkEverySchemaError);
            }

            try
            {
                using (XmlReader xmlReader = XmlReader.Create(path, xr))
                {
                    // Reading every node to the end is what drives validation; each schema error
                    // arrives through the handler while reading continues.
                    while (xmlReader.Read()) { }
                }
            }
            catch (XmlException xe)
            {
                // Parse errors go to the callback and also clear isCorrectSchema.
                this.isCorrectSchema = false;
                if (this.getSchemaErrorCallback != null)
                {
                    this.getSchemaErrorCallback(xe.LineNumber, xe.LinePosition, path, xe.Message);
                }
            }
            catch (Exception ex)
            {
                // Other failures, such as a missing file, are reported at position 0, 0 with the
                // checked path.
                this.isCorrectSchema = false;
                if (this.getSchemaErrorCallback != null)
                {
                    this.getSchemaErrorCallback(0, 0, path, ex.Message);
                }
            }
        }

        /// <summary>
        /// <code>Check</code>メソッドの実行に際し、
        /// XMLスキーマ定義チェックエラー情報の通知を受けるコールバック・デリゲート
        /// を指定することができるオーバーロードされた<code>Check</code>メソッドです。
        /// </summary>
        /// <param name="path">チェック対象XMLパス</param>
        /// <param name="callback">通知を受けるコールバック・オブジェクト</param>
        public virtual void Check(string path, GetSchemaErrorCallback callback)
        {
            Logging.DebugBegan();

            // The callback stays set on the instance, so later Check(path) calls also report to
            // it.
            SetGetSchemaErrorCallback(callback);
            Check(path);
        }

        /// <summary>
        /// XMLスキーマ定義チェックエラー情報の通知を受けるコールバック・デリゲートを設定する
        /// </summary>
        /// <param name="callback">通知を受けるコールバック・デリゲート</param>
        public void SetGetSchemaErrorCallback(GetSchemaErrorCallback callback)
        {
            this.getSchemaErrorCallback = callback;
        }

        /// <summary>
        /// IsCorrectSchema関数
        /// 型定義情報ファイルと同型式で書かれているか返します。
        /// </summary>
        public bool IsCorrectSchema()
        {
            return this.isCorrectSchema;
        }
        #endregion

        #region IsDifferentTimestamp
        /// <summary>
        /// ファイル時刻と<code>DataSet</code>に含まれている
        /// ファイル情報を比較し、時間表現が異なる場合は<code>True</code>を返す
        /// </summary>
        /// <param name="ds">チェック対象のDataSet</param>
        /// <param name="path">チェック対象のDataSetのファイル情報格納パス</param>
        /// <returns>比較結果</returns>
        public bool IsDifferentTimestamp(DataSet ds, string path)
        {
            Logging.DebugBegan();
            bool ret = false;

            // Any exception while reading the file time or the stored rows counts as a difference
            // and yields true.
            try 
            {
                // Formatted with the same FM_DATE pattern as the stored value so the two strings
                // can be compared directly.
                string fileLastWriteTime
                    = File.GetLastWriteTime(path).ToString(DataAccess.FM_DATE);

                // ファイル情報
                DataView dv
                    = new DataView(ds.Tables[TN_FILEINFO]);
                dv.RowFilter =
                    Utility.QualifyWhereCondition("{0} = '{1}'"
                    , new string[] { DataAccess.FileInfoColumns.FullName.ToString(), path });

                // Only the first row for path is examined. If its stored LastWrite is equal to or
                // later than the file's, the result is false. If the file is newer, e.g. stored
                // 10:00:00.00000 against file 10:00:05.00000, the stored string sorts lower and
                // the result is true. No row for path leaves the result false.
                foreach (DataRowView drv in dv)
                {
                    if (drv[DataAccess.FileInfoColumns.LastWrite.ToString()]
                                .ToString().CompareTo(fileLastWriteTime) >= 0)
                    {
                        // ダウンロード中など
                        break;
                    }
                    ret = true;
                    break;
                }
            }
            catch (Exception) { ret = true; }

            return ret;
        }
        #endregion

        #region インストラクタ(コンストラクタ)の定義
        /// <summary>
        /// クラスのデフォルトコンストラクタ
        /// </summary>
        public DataAccess()
        {
            // isCorrectSchema keeps its default false until Check runs.
            this.schemaText = string.Empty;
            this.xmlReaderSettings = null;
            this.getSchemaErrorCallback = null;
        }

        /// <summary>
        /// XMLスキーマ情報付きのコンストラクタ
        /// </summary>
        /// <param name="schema">XMLスキーマ情報</param>
        public DataAccess(string schema)
            : this()
        {
            this.schemaText = schema;
            // The same string serves both Create(ds) and validation in Check.
            createXmlReaderSettings(schema);
        }

        /// <summary>
        /// XMLスキーマ情報付きのコンストラクタ
        /// </summary>
        /// <param name="schemaNames">XMLスキーマ定義のリソース名一覧</param>
        public DataAccess(string[] schemaNames)
            : this()
        {
            // Only validation settings are built here; schemaText stays empty.
            createXmlReaderSettings(schemaNames);
        }
        #endregion
	}
}
