/*
 * Tests clsdbctl's open, execute, reader, data set, transaction and schema calls against a
 * database file made new for each test. xUnit creates one TelteVikTests instance per test, so the
 * constructor gives each test a fresh GUID-named folder and schema, and Dispose removes that
 * folder. Open is the shared first step, and each test closes the database itself. Return codes
 * and null handling are checked through the values the class hands back, not by reading its
 * fields.
 */
using System;
using System.Data;
using System.IO;
using TelteVik;
using Xunit;

namespace CsTests
{
    // clsdbctl over the Jet OLE DB stand-in (stubs/OleDb): each test gets its own .mdb in a temp
    // folder, created from the schema file beside it.
    public class TelteVikTests : IDisposable
    {
        private readonly string dir;
        private readonly string mdb;

        public TelteVikTests()
        {
            // The GUID keeps each test's folder apart, so tests running side by side never share a
            // file.
            dir = Path.Combine(Path.GetTempPath(), "TelteVikTests_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            mdb = Path.Combine(dir, "Test.mdb");
            // Each column's trailing "--" comment becomes its DESCRIPTION in the schema read by
            // GetMDBTableInfo, e.g. the one on TRI_NM.
            File.WriteAllText(Path.Combine(dir, "Test.sql"),
                "CREATE TABLE ITMTRI (\n" +
                "  TRI_CD TEXT(10) PRIMARY KEY, -- 取引先コード\n" +
                "  TRI_NM TEXT(50), -- 取引先名\n" +
                "  TRI_SU INTEGER, -- 数量\n" +
                "  TRI_DT DATETIME -- 登録日\n" +
                ");\n");
        }

        public void Dispose()
        {
            // Errors while deleting are swallowed, so a file still locked leaves the folder behind
            // instead of failing the test.
            try { Directory.Delete(dir, true); } catch { }
        }

        private clsdbctl Open()
        {
            var db = new clsdbctl(mdb);
            // ERR_MSG is passed as the assert message, so a failed open reports why.
            Assert.True(db.DBOpen(), db.ERR_MSG);
            return db;
        }

        [Fact]
        public void Execute_InsertsAndReportsDuplicateKeyAsOne()
        {
            var db = Open();
            Assert.Equal(0, db.Execute("INSERT INTO ITMTRI (TRI_CD, TRI_NM, TRI_SU) VALUES ('001', 'A', 1)"));
            // Execute returns a code, not a row count: 0 on success, 1 for a duplicate key (with
            // ERR_MSG holding the SQL), and 2 for the other failure shown here.
            Assert.Equal(1, db.Execute("INSERT INTO ITMTRI (TRI_CD, TRI_NM, TRI_SU) VALUES ('001', 'B', 2)"));
            Assert.Contains("SQL=", db.ERR_MSG);
            Assert.Equal(2, db.Execute("INSERT INTO NO_SUCH_TABLE VALUES (1)"));
            Assert.True(db.DBClose());
        }

        [Fact]
        public void OpenReader_ReadsBackWithTheNullRules()
        {
            var db = Open();
            db.Execute("INSERT INTO ITMTRI (TRI_CD, TRI_NM, TRI_SU, TRI_DT) VALUES ('001', ' A  ', 3, '2026/12/14 9:05:00')");
            db.Execute("INSERT INTO ITMTRI (TRI_CD) VALUES ('002')");
            OleDbDataReader rdr = null;
            Assert.True(db.OpenReader(ref rdr, "SELECT TRI_CD, TRI_NM, TRI_SU, TRI_DT FROM ITMTRI ORDER BY TRI_CD"));
            Assert.True(rdr.Read());
            // GetString trims trailing spaces but keeps the leading one: " A  " comes back as "
            // A".
            Assert.Equal(" A", db.GetString(rdr, "TRI_NM"));
            Assert.Equal(3, db.GetInt(rdr, "TRI_SU"));
            Assert.Equal(new DateTime(2026, 12, 14, 9, 5, 0), db.GetDate(rdr, "TRI_DT"));
            Assert.True(rdr.Read());
            // On the row with only a key, a null text column reads as "", a null number as 0 and a
            // null date as DateTime.MinValue, whether the column is given by index or by name.
            Assert.Equal("", db.GetString(rdr, 1));
            Assert.Equal(0, db.GetLng(rdr, 2));
            Assert.Equal(DateTime.MinValue, db.GetDate(rdr, 3));
            Assert.False(rdr.Read());
            // The next query closes the reader still held by the caller.
            var held = rdr;
            // A failed OpenReader still closes the reader passed in, sets the reference to null
            // and returns false.
            Assert.False(db.OpenReader(ref rdr, "SELECT * FROM NO_SUCH_TABLE"));
            Assert.True(held.IsClosed);
            Assert.Null(rdr);

            DataSet ds = null;
            Assert.True(db.OpenDataSet(ref ds, "ITMTRI", "SELECT * FROM ITMTRI ORDER BY TRI_CD"));
            Assert.Equal(2, ds.Tables["ITMTRI"].Rows.Count);
            Assert.Equal(new DateTime(2026, 12, 14, 9, 5, 0), ds.Tables["ITMTRI"].Rows[0]["TRI_DT"]);
            db.DBClose();
        }

        [Fact]
        public void RollbackTrans_UndoesTheInsertAndCommitKeepsIt()
        {
            var db = Open();
            Assert.True(db.BeginTrans());
            db.Execute("INSERT INTO ITMTRI (TRI_CD) VALUES ('001')");
            // OpenDataSet's adapter runs under the pending transaction and sees its insert.
            DataSet during = null;
            // The pending insert is visible here, so the rollback below has one row to undo.
            Assert.True(db.OpenDataSet(ref during, "T", "SELECT TRI_CD FROM ITMTRI"), db.ERR_MSG);
            Assert.Single(during.Tables["T"].Rows);
            Assert.True(db.RollbackTrans());
            Assert.True(db.BeginTrans());
            db.Execute("INSERT INTO ITMTRI (TRI_CD) VALUES ('002')");
            Assert.True(db.CommitTrans());
            db.DBClose();

            var again = Open();
            DataSet ds = null;
            again.OpenDataSet(ref ds, "T", "SELECT TRI_CD FROM ITMTRI");
            // After reopening, only the committed row is left and the rolled-back one is gone.
            Assert.Equal(new[] { "002" }, new[] { (string)ds.Tables["T"].Rows[0][0] });
            Assert.Single(ds.Tables["T"].Rows);
            again.DBClose();
        }

        // Forms of Jet SQL that the jobs send (071, 075, 015, 037, 046, 041, 002): IIf(IsNull()),
        // [T.COL], Switch / Fix / Round (halves to even), & and string +, Mid, CStr, Format and
        // CDate, UPDATE / DELETE over joins and the [SELECT ...]. AS x subquery.
        [Fact]
        public void JetSqlOfTheJobsRuns()
        {
            var db = Open();
            db.Execute("INSERT INTO ITMTRI (TRI_CD, TRI_NM, TRI_SU, TRI_DT) VALUES ('20261214', NULL, 5, '12/14/2026 09:05:00')");
            db.Execute("INSERT INTO ITMTRI (TRI_CD, TRI_NM, TRI_SU, TRI_DT) VALUES ('20261201', 'B', NULL, '2026/12/01')");
            OleDbDataReader rdr = null;
            Assert.True(db.OpenReader(ref rdr,
                "SELECT Mid(TRI_CD,1,4) & '/' & Mid(TRI_CD,5,2) AS YM, TRI_CD + TRI_NM AS K, TRI_NM & 'x' AS N, CStr(TRI_SU) + '0' AS S, " +
                "IIf(IsNull([ITMTRI.TRI_SU]), -1, Switch(TRI_SU > 9, 0, TRUE, Round(TRI_SU * 0.5))) AS R, Fix(TRI_SU * -0.5) AS F, " +
                "Format(TRI_DT,'yyyy/mm/dd hh:mm:ss') AS D FROM ITMTRI " +
                "WHERE Format(TRI_DT,'yyyy/MM/dd hh:mm:ss') = Format(CDATE('2026/12/14 9:05:00'),'yyyy/MM/dd hh:mm:ss') OR TRI_DT < #2026/12/02#" +
                " ORDER BY TRI_CD DESC"), db.ERR_MSG);
            Assert.True(rdr.Read());
            // Row one: the null name makes + give null while & treats it as empty ("x");
            // CStr(5)+'0' is "50"; Round(5*0.5) rounds 2.5 to even, giving 2; Fix(-2.5) cuts
            // toward zero, giving -2.
            Assert.Equal(new object[] { "2026/12", DBNull.Value, "x", "50", 2L, -2L, "2026/12/14 09:05:00" }, Values(rdr));
            Assert.True(rdr.Read());
            // Row two has a null TRI_SU, so CStr(...)+'0' and Fix give null and the IIf gives -1;
            // this row passes the WHERE through the date-literal comparison, not the Format one.
            Assert.Equal(new object[] { "2026/12", "20261201B", "Bx", DBNull.Value, -1L, DBNull.Value, "2026/12/01 00:00:00" }, Values(rdr));
            rdr.Close();

            db.Execute("CREATE TABLE ITMBST (BST_CD TEXT, BST_NM TEXT)");
            db.Execute("INSERT INTO ITMBST VALUES ('20261214', 'NEW')");
            // Only the row whose code matches ITMBST and whose TRI_SU is 5 takes the name "NEW".
            Assert.Equal(0, db.Execute("UPDATE (ITMTRI INNER JOIN ITMBST ON (ITMBST.BST_CD = ITMTRI.TRI_CD)) SET ITMTRI.TRI_NM = ITMBST.BST_NM WHERE ITMTRI.TRI_SU = 5"));
            // The LEFT JOIN with Is Null picks rows with no ITMBST match, so only the second row
            // gets TRI_SU 7.
            Assert.Equal(0, db.Execute("UPDATE ITMTRI LEFT JOIN ITMBST ON (ITMTRI.TRI_CD = ITMBST.BST_CD) SET ITMTRI.TRI_SU = 7 WHERE ITMBST.BST_CD Is Null"));
            Assert.True(db.OpenReader(ref rdr, "SELECT T.TRI_CD FROM (ITMTRI AS T LEFT JOIN [SELECT B.BST_CD FROM ITMBST AS B WHERE [B].[BST_NM] = 'NEW']. AS Q ON T.TRI_CD = Q.BST_CD) WHERE Q.BST_CD Is Null AND T.TRI_SU = 7"), db.ERR_MSG);
            Assert.True(rdr.Read());
            Assert.Equal("20261201", rdr.GetString(0));
            rdr.Close();
            // ITMBST's one row is named "NEW", so this join matches nothing and nothing is
            // deleted; Execute still returns 0.
            Assert.Equal(0, db.Execute("DELETE ITMTRI.* FROM ITMTRI INNER JOIN ITMBST ON ITMBST.BST_CD = ITMTRI.TRI_CD WHERE ITMBST.BST_NM <> 'NEW'"));
            // Deletes every ITMTRI row whose code differs from ITMBST's one code, leaving just the
            // first row, as the read below checks.
            Assert.Equal(0, db.Execute("DELETE ITMTRI.* FROM ITMTRI INNER JOIN ITMBST ON ITMBST.BST_CD <> ITMTRI.TRI_CD"));
            Assert.True(db.OpenReader(ref rdr, "SELECT TRI_CD, TRI_NM FROM ITMTRI"));
            Assert.True(rdr.Read());
            Assert.Equal(new object[] { "20261214", "NEW" }, Values(rdr));
            Assert.False(rdr.Read());
            db.DBClose();
        }

        /// <summary>
        /// Copies every column of the current row, nulls as DBNull.Value, so whole rows can be
        /// compared at once.
        /// </summary>
        private static object[] Values(OleDbDataReader rdr)
        {
            var v = new object[rdr.FieldCount];
            rdr.GetValues(v);
            return v;
        }

        [Fact]
        public void DBOpen_FailsWithTheMessageWhenTheFileIsMissing()
        {
            var db = new clsdbctl(Path.Combine(dir, "None.mdb"));
            Assert.False(db.DBOpen());
            Assert.StartsWith("MDB接続に失敗しました。", db.ERR_MSG);
            // After a failed open, the connection state reads false.
            Assert.False(db.getDBConSts());
        }

        [Fact]
        public void DBOpenMSDE_LogsInWithTheGivenSqlLogin()
        {
            // the SQL Server stand-in opens the database file that OLEDB_SQLSERVER_FILE names
            Environment.SetEnvironmentVariable(OleDbConnection.SqlServerSetting, mdb);
            try
            {
                var db = new clsdbctl();
                Assert.True(db.DBOpenMSDE("user1", "pass1", "IT2", "server1"), db.ERR_MSG);
                // With a user and password given, the connection string uses a SQL login rather
                // than Integrated Security.
                Assert.DoesNotContain("Integrated Security", db.p_oleCon.ConnectionString);
                Assert.Contains("User ID=user1;Password=pass1;", db.p_oleCon.ConnectionString);
                db.DBClose();
            }
            finally { Environment.SetEnvironmentVariable(OleDbConnection.SqlServerSetting, null); }
        }

        [Fact]
        public void GetMDBTableInfo_ListsTheColumnsInOrder()
        {
            var db = Open();
            DataRow[] cols = null;
            Assert.True(db.GetMDBTableInfo("ITMTRI", ref cols));
            // Columns come back in the order the schema declares them, not by name.
            Assert.Equal(new[] { "TRI_CD", "TRI_NM", "TRI_SU", "TRI_DT" }, Array.ConvertAll(cols, c => (string)c["COLUMN_NAME"]));
            Assert.Equal("取引先名", cols[1]["DESCRIPTION"]);
            // The TEXT key column reports 130 and the DATETIME column reports 7.
            Assert.Equal(130, Convert.ToInt32(cols[0]["DATA_TYPE"]));
            Assert.Equal(7, Convert.ToInt32(cols[3]["DATA_TYPE"]));
            DataRow[] tables = null;
            Assert.True(db.getMDBTableInfo2(ref tables));
            Assert.Equal("ITMTRI", Assert.Single(tables)["TABLE_NAME"]);
            db.DBClose();
        }
    }
}
