/*
 * Loads and saves the change-list XML in the Neo root's Settings\Schedule folder through a
 * DataSet. Read fills the caller's DataSet when the file exists. It then puts the NoFileOfFlow
 * marker text into every empty User value of the first table. Write undoes that replacement on a
 * copy, so the marker is never saved, drops any FileInformation table and saves with an XML
 * declaration. CreateChangeList returns an empty DataSet shaped by the embedded ChangeList.xsd.
 */
namespace Privano.Neo.Schedule.Da
{
	using System;
    using System.IO;
    using System.Data;
    using System.Xml;

    using Privano.Neo.Base.DataAccesses;
    using Privano.Neo.Schedule.Da.Resources;

	/// <summary>
	/// 変更一覧ファイルのデータアクセスクラス
	/// </summary>
	public class ChangeList : DataAccess
	{
        /// <summary>
        /// Set once by the constructor and used as the file path by both Read and Write.
        /// </summary>
        private string _path = "";

        /// <summary>
        /// 変更一覧ファイルの保存先
        /// </summary>
        public string Location
        {
            get
            {
                return this._path;
            }
        }

        #region コンストラクタ
        /// <summary>
		/// ChangeListクラスのデフォルト コンストラクタ
		/// </summary>
        public ChangeList()
        {
            // For a root of C:\Neo this gives C:\Neo\Settings\Schedule\Change.xml.
            this._path = string.Format("{0}\\{1}\\{2}\\{3}",
                Common.GetNeoRoot(),
                "Settings",
                "Schedule",
				"Change.xml");
        }
        #endregion

        /// <summary>
        /// 変更一覧ファイルを読み込み
        /// </summary>
        /// <param name="ds">DataSet</param>
        public void Read(DataSet ds)
        {
			// A missing file leaves ds as given, but the User fill below still runs, so ds must
			// already hold a first table with a User column.
			if(File.Exists(this._path))
				this.Read(ds, this._path);
			//フロー側で欠損している情報を補填する
			DataView view = new DataView(ds.Tables[0]);
			// Only rows whose User is an empty string are matched.
			view.RowFilter = "User = ''";
			foreach(DataRowView row in view)
			{
				// Write looks for exactly this text and turns it back into an empty value.
				row["User"] = Statements.NoFileOfFlow.ToString(); //フロー欠損を表すキー「ユーザー欠損＋フロー欠損（すべて欠損の場合）」
			}
			
		}

        /// <summary>
        /// 変更一覧ファイルに書き込み
        /// </summary>
        /// <param name="ds">write DataSet</param>
        public void Write(DataSet ds)
        {
            // Working on the copy keeps the marker and the FileInformation table in the caller's
            // DataSet.
            DataSet dsCopy = ds.Copy();
            //フロー違いの情報を保存しない（保存するとUser_Not_Fileのレコードがすべて対象となってしまう為）
            DataView view = new DataView(dsCopy.Tables[0]);
            view.RowFilter = string.Format("User = '{0}'", Statements.NoFileOfFlow.ToString());
            foreach(DataRowView row in view)
            {
                row["User"] = String.Empty;
            }
            try
            {
                if (dsCopy.Tables.Contains("FileInformation"))
                {
                    DataTable table = dsCopy.Tables["FileInformation"];
                    dsCopy.Tables.Remove("FileInformation");
                }
                MemoryStream stream = new MemoryStream();
                dsCopy.WriteXml(stream);

                XmlDocument _doc = new XmlDocument();
                // WriteXml leaves the position at the end of the stream; without rewinding, Load
                // would find no content.
                stream.Seek(0, SeekOrigin.Begin);
                _doc.Load(stream);
                XmlDeclaration dec = _doc.CreateXmlDeclaration("1.0", "utf-8", null);
                XmlNode root = _doc.DocumentElement;

                _doc.InsertBefore(dec, root);
                _doc.Save(this._path);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

		/// <summary>
		/// 変更一覧ファイルのスキーマを返す。
		/// </summary>
		/// <returns>DataSet</returns>
        public DataSet CreateChangeList()
        {
            DataSet ds = new DataSet();
            ds.ReadXmlSchema(Utility.GetStreamFromNamespaceResources("ChangeList.xsd"));
            return ds;
        }

    }
}
