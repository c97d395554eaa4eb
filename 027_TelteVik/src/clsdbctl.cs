/*
 * Manages one OLE DB connection, either to an Access database file through the Jet 4.0 provider or
 * to SQL Server through SQLOLEDB. It runs SQL through that connection and returns failures as
 * return values, with the reason in ERR_MSG. Callers set the path or pass server details, open
 * with DBOpen or DBOpenMSDE, optionally call BeginTrans, then use Execute, OpenReader or
 * OpenDataSet, end with CommitTrans or RollbackTrans, and finish with DBClose. Execute and
 * OpenReader share one command object, so a transaction bound to it covers both. The Get helpers
 * read reader columns and turn DBNull into empty, zero or minimum values.
 */
using System;
using System.Data;
using System.Data.OleDb;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace TelteVik
{
    public class clsdbctl
    {
        /// <summary>
        /// Prefixed to the message box text that DBOpen shows when no path is set.
        /// </summary>
        private string MyClassName = "IT2CBCtl:";
        /// <summary>
        /// Names the general logger `log`. C_DB_LOG names the second logger, which receives only
        /// SQL text and transaction markers.
        /// </summary>
        private const string CLASS_ID = "IT2CBCtl";
        private const string C_DB_LOG = "DB_LOG";

        /// <summary>
        /// Values for conDBType. Only DBOpenMSDE assigns conDBType, and it sets it to
        /// CONDB_SQL_SERVER.
        /// </summary>
        private const int CONDB_SQL_SERVER = 1;
        private const int CONDB_MDB = 0;
        private int conDBType;

        public string strDBpath; // MDBのパス
        /// <summary>
        /// Set true only after an open succeeds, and set false on a failed open or a successful
        /// close. OpenReader and DBClose test it, while the other methods go straight to p_oleCon
        /// or p_oleCmd.
        /// </summary>
        public bool blnDBConStatus; // DB接続状態
        public OleDbConnection p_oleCon; // OLE Connection
        /// <summary>
        /// The open methods create this single command. Execute and OpenReader reuse it, and
        /// BeginTrans sets its Transaction.
        /// </summary>
        public OleDbCommand p_oleCmd; // OLE COmmand
        public OleDbTransaction p_oleTrn; // OLE Transaction
        public OleDbDataReader p_oleRdr; // OLE Datareader
        public OleDbDataAdapter p_oleAdp; // OLE Dataadapter
        /// <summary>
        /// Holds the text of the latest failure. No method clears it, so a successful call leaves
        /// an earlier message in place.
        /// </summary>
        private string strErrMsg; // エラー文字列

        private IT2logger.clsLogger log;
        private IT2logger.clsLogger logDB;

        /// <summary>
        /// Execute searches OleDb error text for these Japanese and English fragments to tell a
        /// duplicate-key violation (return 1) from other errors (return 2).
        /// </summary>
        private const string c_uniq = "デックス、主キー、またはリレーションシップで値が重複しているので、テーブルを変更できませんでした";
        private const string c_uniq_Eng = "duplicate values in the index, primary key, or relationship.";

        public string ERR_MSG
        {
            get
            {
                return strErrMsg;
            }
            set
            {
                strErrMsg = value;
            }
        }

        /// <summary>
        /// strDBpath stays null here, so it must be assigned before DBOpen, which otherwise shows a
        /// message box and returns false.
        /// </summary>
        public clsdbctl()
        {
            blnDBConStatus = false;
            log = new IT2logger.clsLogger(CLASS_ID);
            logDB = new IT2logger.clsLogger(C_DB_LOG);
        }

        public clsdbctl(string strPath)
        {
            blnDBConStatus = false;
            strDBpath = strPath;
            log = new IT2logger.clsLogger(CLASS_ID);
            logDB = new IT2logger.clsLogger(C_DB_LOG);
        }

        /// <summary>
        /// Opens the file named by strDBpath and prepares p_oleCmd. On failure it returns false
        /// without throwing and puts the reason in ERR_MSG.
        /// </summary>
        public bool DBOpen()
        {
            string strDBCon;

            // MDBのPathが入力されていない場合、「接続文字列を設定できません。」
            if (string.IsNullOrEmpty(strDBpath))
            {
                // This path shows a message box only; it neither sets ERR_MSG nor writes a log
                // entry.
                Interaction.MsgBox(MyClassName + "MDB接続文字列が不正です", MsgBoxStyle.OkOnly);
                return false;
            }

            //文字列を設定
            strDBCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + strDBpath;

            try
            {
                // 以下ログ記載
                log.DEBUG("[clsDBctl] DB connection start [connectMDB=" + strDBCon + "]");
                // 接続文字列を設定
                p_oleCon = new OleDbConnection(strDBCon);
                //DBを開く
                p_oleCon.Open();
                //SQLの準備
                p_oleCmd = p_oleCon.CreateCommand();

                // 以下ログ記載
                log.DEBUG("[clsDBctl] DB connection OK");
            }
            // 接続が失敗した場合
            catch (Exception objErr)
            {
                ERR_MSG = "MDB接続に失敗しました。MDBPath=" + strDBpath + "\r\n\r\n" + objErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] DB connection ERR = " + ERR_MSG);

                // objConを解放
                p_oleCon = null;
                // Together with the line above, this drops the failed connection and its command,
                // so later calls do not reuse a half-opened connection.
                p_oleCmd = null;
                //DB接続ステータスをfalseにしている
                blnDBConStatus = false;
                return false;
            }

            //DB接続ステータスをtrueにする
            blnDBConStatus = true;
            return true;
        }

        /// <summary>
        /// Joins the four arguments into a SQLOLEDB connection string, then follows the same open,
        /// command and error path as DBOpen. For example, user "u1", catalog "Main" and source
        /// "SRV" give "...User ID=u1;Password=...;Initial Catalog=Main;Data Source=SRV".
        /// </summary>
        public bool DBOpenMSDE(
                string strUser,
                string strPassWd,
                string strCatalog,
                string strDataSource)
        {
            string strDBCon;

            conDBType = CONDB_SQL_SERVER;

            //文字列を設定
            strDBCon = "Provider=SQLOLEDB.1;" +
                                "Persist Security Info=False;" +
                                "User ID=" + strUser +
                                ";Password=" + strPassWd +
                                ";Initial Catalog=" + strCatalog +
                                ";Data Source=" + strDataSource;

            try
            {
                // 以下ログ記載
                log.DEBUG("[clsDBctl] DB connection start [connectSQLServer=" + strDataSource + "]");
                // 接続文字列を設定
                p_oleCon = new OleDbConnection(strDBCon);
                //DBを開く
                p_oleCon.Open();
                //SQLの準備
                p_oleCmd = p_oleCon.CreateCommand();

                // 以下ログ記載
                log.DEBUG("[clsDBctl] DB connection OK");
            }
            // 接続が失敗した場合
            catch (Exception objErr)
            {
                ERR_MSG = "MDB接続に失敗しました。SQLServer=" + strDataSource + "\r\n\r\n" + objErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] DB connection ERR = " + ERR_MSG);

                // objConを解放
                p_oleCon = null;
                p_oleCmd = null;
                //DB接続ステータスをfalseにしている
                blnDBConStatus = false;
                return false;
            }

            //DB接続ステータスをtrueにする
            blnDBConStatus = true;
            return true;
        }

        /// <summary>
        /// Returns true without doing anything when no connection is marked open, so repeated calls
        /// are harmless.
        /// </summary>
        public bool DBClose()
        {
            //接続を解除
            try
            {
                // 以下ログ記載
                log.DEBUG("[clsDBctl] DB disconnect start ");
                // DBを閉じる
                if (!getDBConSts())
                {
                    // 以下ログ記載
                    log.DEBUG("[clsDBctl] DB not connect ");
                    return true;
                }
                // blnDBConStatus is reset only after this succeeds, so if the close throws, the
                // method returns false and the connection still reports as open.
                p_oleCon.Close();
                // 以下ログ記載
                log.DEBUG("[clsDBctl] DB disconnect OK ");

                // objConを解放
                p_oleCon = null;
            }
            // 接続終了が失敗した場合
            catch (Exception objErr)
            {
                ERR_MSG = "MDB接続終了に失敗しました。MDBPath=" + strDBpath + "\r\n\r\n" + objErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] DB disconnect ERR = " + ERR_MSG);

                return false;
            }

            // DB接続ステータスをfalseにする
            blnDBConStatus = false;
            return true;
        }

        public bool getDBConSts()
        {
            // DB接続ステータスを返す
            return blnDBConStatus;
        }

        /// <summary>
        /// Starts a transaction on p_oleCon and binds it to the shared command, so Execute and
        /// OpenReader run inside it until CommitTrans or RollbackTrans. It returns false when no
        /// connection exists or the provider refuses the transaction.
        /// </summary>
        public bool BeginTrans()
        {
            try
            {
                // 以下ログ記載
                log.DEBUG("[clsDBctl] transaction start ");
                logDB.DEBUG("** TRANS START **");
                // トランザクション処理を開始
                p_oleTrn = p_oleCon.BeginTransaction();
                // OleDb rejects commands on a connection with a pending local transaction unless
                // the command's Transaction is set, which is why this binding is needed.
                p_oleCmd.Transaction = p_oleTrn;
            }
            catch (Exception objErr)
            {
                ERR_MSG = "トランザクション開始に失敗しました。\r\n\r\n" + objErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] transaction start ERR = " + ERR_MSG);

                p_oleTrn = null;
                return false;
            }
            return true;
        }

        /// <summary>
        /// Without a prior BeginTrans, p_oleTrn is null, and the call returns false through the
        /// catch block.
        /// </summary>
        public bool CommitTrans()
        {
            try
            {
                // 以下ログ記載
                log.DEBUG("[clsDBctl] transaction Commit start");
                //SQL実行を確定
                p_oleTrn.Commit();
                // Written only after Commit returns, so the SQL log shows the marker only for
                // commits that succeeded.
                logDB.DEBUG("** COMMIT **");
            }
            catch (Exception objErr)
            {
                ERR_MSG = "トランザクションのコミットに失敗しました。\r\n\r\n" + objErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] transaction Commit ERR = " + ERR_MSG);

                p_oleTrn = null;
                return false;
            }
            return true;
        }

        /// <summary>
        /// Undoes the statements issued since BeginTrans. Like CommitTrans, it returns false and
        /// nulls p_oleTrn when the rollback throws or no transaction was started.
        /// </summary>
        public bool RollbackTrans()
        {
            try
            {
                // 以下ログ記載
                log.DEBUG("[clsDBctl] transaction Rollback start");
                //SQL実行を取り消す
                p_oleTrn.Rollback();
                logDB.DEBUG("** ROLL BACK **");
            }
            catch (Exception objErr)
            {
                ERR_MSG = "トランザクションのロールバックに失敗しました。\r\n\r\n" + objErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] transaction Rollback ERR = " + ERR_MSG);

                p_oleTrn = null;
                return false;
            }
            return true;
        }

        /// <summary>
        /// Runs a non-query on the shared command and discards the affected row count. It returns 0
        /// on success, 1 when the OleDb message contains a duplicate-key fragment, and 2 for any
        /// other failure.
        /// </summary>
        public int Execute(string strSQL)
        {
            try
            {
                // 以下ログ記載
                log.DEBUG("[clsDBctl] execute SQL=" + strSQL);
                //SQL文を設定
                p_oleCmd.CommandText = strSQL;
                // logDB receives the bare statement, so the second log holds only SQL and
                // transaction markers.
                logDB.DEBUG(strSQL);
                //SQLを実行
                p_oleCmd.ExecuteNonQuery();
            }
            catch (OleDbException objSQLErr)
            {
                ERR_MSG = "SQLの実行に失敗しました。\r\nSQL=" + strSQL + "\r\n\r\n" + objSQLErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] execute SQL ERR = " + ERR_MSG);

                // Example: if a repeated primary key produces a message with c_uniq_Eng after
                // other text, IndexOf returns a positive index and the method returns 1.
                if (objSQLErr.Message.IndexOf(c_uniq) > 0 || objSQLErr.Message.IndexOf(c_uniq_Eng) > 0)
                {
                    return 1;
                }
                else
                {
                    return 2;
                }
            }
            catch (Exception objErr)
            {
                // Non-OleDb failures, such as a null p_oleCmd before any open, return 2.
                ERR_MSG = "SQLの実行に失敗しました。\r\nSQL=" + strSQL + "\r\n\r\n" + objErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] execute SQL ERR = " + ERR_MSG);

                return 2;
            }
            return 0;
        }

        /// <summary>
        /// Closes any reader passed in, then runs strSQL on the shared command and returns the new
        /// reader through the ref argument. The caller owns that reader and closes it, either
        /// directly or by passing it to the next OpenReader call.
        /// </summary>
        public bool OpenReader(ref OleDbDataReader oleReader, string strSQL)
        {
            if (oleReader != null)
            {
                if (!oleReader.IsClosed)
                {
                    oleReader.Close();
                }
            }
            // Set to null even after a close, so a false return never leaves the caller holding
            // the old reader.
            oleReader = null;

            // DB接続がされていなかった場合、Falseを返す
            if (blnDBConStatus == false)
            {
                return false;
            }

            try
            {
                // 以下ログ記載
                log.DEBUG("[clsDBctl] OpenReader SQL=" + strSQL);
                //SQL文を設定
                p_oleCmd.CommandText = strSQL;
                logDB.DEBUG(strSQL);
                //SQLを実行
                oleReader = p_oleCmd.ExecuteReader();
            }
            catch (OleDbException objSQLErr)
            {
                ERR_MSG = "SQLの実行に失敗しました。\r\nSQL=" + strSQL + "\r\n\r\n" + objSQLErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] OpenReader SQL ERR = " + ERR_MSG);

                return false;
            }
            catch (Exception objErr)
            {
                ERR_MSG = "SQLの実行に失敗しました。\r\nSQL=" + strSQL + "\r\n\r\n" + objErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] OpenReader SQL ERR = " + ERR_MSG);

                return false;
            }
            return true;
        }

        /// <summary>
        /// Fills the table named strTable in objDataSet and creates the DataSet when it is null.
        /// Fill appends rows to an existing table of that name. Unlike OpenReader, this method does
        /// not check blnDBConStatus, and the adapter remains in p_oleAdp.
        /// </summary>
        public bool OpenDataSet(ref DataSet objDataSet, string strTable, string strSQL)
        {
            //DataSetがなかったら作成
            if (objDataSet == null) objDataSet = new DataSet();

            try
            {
                // 以下ログ記載
                log.DEBUG("[clsDBctl] OpenDataSet SQL=" + strSQL);

                logDB.DEBUG(strSQL);
                // The adapter uses the connection and any transaction opened by BeginTrans, so
                // this query runs under it.
                p_oleAdp = new OleDbDataAdapter(strSQL, p_oleCon);
                p_oleAdp.SelectCommand.Transaction = p_oleTrn;
                p_oleAdp.Fill(objDataSet, strTable);
            }
            catch (Exception objErr)
            {
                ERR_MSG = "SQLの実行に失敗しました。\r\nSQL=" + strSQL + "\r\n\r\n" + objErr.Message;
                // 以下ログ記載
                log.ERR("[clsDBctl] OpenDataSet SQL ERR = " + ERR_MSG);

                return false;
            }
            return true;
        }

        /// <summary>
        /// DBNull becomes an empty string. Other values are converted with VB rules and trailing
        /// spaces are removed, so "AB  " comes back as "AB".
        /// </summary>
        public string GetString(OleDbDataReader oleReader, int intCol)
        {
            if (oleReader.IsDBNull(intCol))
            {
                return string.Empty;
            }
            else
            {
                return Strings.RTrim(Conversions.ToString(oleReader.GetValue(intCol)));
            }
        }

        /// <summary>
        /// GetOrdinal throws for an unknown column name, and the exception is not caught here or in
        /// the other name-based overloads.
        /// </summary>
        public string GetString(OleDbDataReader oleReader, string strCol)
        {
            int col = oleReader.GetOrdinal(strCol);

            return GetString(oleReader, col);
        }

        /// <summary>
        /// Conversion.Val reads the leading numeric part of the value's text, so "12.5kg" gives
        /// 12.5, and non-numeric text gives 0, the same as DBNull.
        /// </summary>
        public double GetDouble(OleDbDataReader oleReader, int intCol)
        {
            if (oleReader.IsDBNull(intCol))
            {
                return 0;
            }
            else
            {
                return Conversion.Val(oleReader.GetValue(intCol));
            }
        }

        public double GetDouble(OleDbDataReader oleReader, string strCol)
        {
            int col = oleReader.GetOrdinal(strCol);

            return GetDouble(oleReader, col);
        }

        /// <summary>
        /// Math.Round rounds halves to even, so 2.5 gives 2 and 3.5 gives 4. The checked cast
        /// throws OverflowException outside the Int32 range.
        /// </summary>
        public int GetInt(OleDbDataReader oleReader, int intCol)
        {
            if (oleReader.IsDBNull(intCol))
            {
                return 0;
            }
            else
            {
                return checked((int)Math.Round(Conversion.Val(oleReader.GetValue(intCol))));
            }
        }

        public int GetInt(OleDbDataReader oleReader, string strCol)
        {
            int col = oleReader.GetOrdinal(strCol);

            // GetInt already returns an int, so this round and cast leave the value unchanged.
            return checked((int)Math.Round((double)GetInt(oleReader, col)));
        }

        /// <summary>
        /// Uses the same Val, round-to-even and checked-cast steps as GetInt, with the wider Int64
        /// range.
        /// </summary>
        public long GetLng(OleDbDataReader oleReader, int intCol)
        {
            if (oleReader.IsDBNull(intCol))
            {
                return 0;
            }
            else
            {
                return checked((long)Math.Round(Conversion.Val(oleReader.GetValue(intCol))));
            }
        }

        public long GetLng(OleDbDataReader oleReader, string strCol)
        {
            int col = oleReader.GetOrdinal(strCol);

            return GetLng(oleReader, col);
        }

        /// <summary>
        /// DateTime.MinValue stands for both DBNull and a value that Information.IsDate rejects, so
        /// callers cannot tell those two cases apart.
        /// </summary>
        public DateTime GetDate(OleDbDataReader oleReader, int intCol)
        {
            if (oleReader.IsDBNull(intCol))
            {
                return DateTime.MinValue;
            }
            else
            {
                if (Information.IsDate(oleReader.GetValue(intCol)))
                {
                    return Conversions.ToDate(oleReader.GetValue(intCol));
                }
                else
                {
                    return DateTime.MinValue;
                }
            }
        }

        public DateTime GetDate(OleDbDataReader oleReader, string strCol)
        {
            int col = oleReader.GetOrdinal(strCol);

            return GetDate(oleReader, col);
        }

        /// <summary>
        /// Restricts the OLE DB Columns schema rowset by table name only, since the catalog and
        /// schema slots are null. Rows are sorted by ORDINAL_POSITION, which puts them in column
        /// order. It always returns true, and errors such as no open connection propagate to the
        /// caller.
        /// </summary>
        public bool GetMDBTableInfo(string TableName, ref DataRow[] columnInfo)
        {
            DataTable Sc;
            object[] Res = { null, null, TableName };

            Sc = p_oleCon.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, Res);

            columnInfo = Sc.Select("", "ORDINAL_POSITION asc");

            return true;
        }

        /// <summary>
        /// Its rows describe tables rather than columns: the fourth restriction, table type
        /// "TABLE", keeps user tables and leaves out views and system tables. Errors propagate to
        /// the caller instead of producing false.
        /// </summary>
        public bool getMDBTableInfo2(ref DataRow[] columnInfo)
        {
            DataTable Sc;

            Sc = p_oleCon.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, new object[] { null, null, null, "TABLE" });

            columnInfo = Sc.Select("");

            return true;
        }
    }
}
