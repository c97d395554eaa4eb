' Tests startup selection through clsIT2SystemStart: chain list, chain, company, menu buttons and
' history rows. NewStart copies the shipped settings and SQL files to a temporary folder. It seeds
' chains 9999 and 1234, two companies of 9999 and one of chain 5555, and sets only DIR_XML and
' DIR_MDB. Each test loads the chain list, opens the history database, then selects the chain and
' the company, closing history in Finally.
Imports System.IO
Imports Xunit

' メニューの起動：連携先一覧（ITMBST）、チェーン設定（sysconf）、利用会社（SELLER_MASTER）、メニューボタン
' 出荷と同じ app/conf/9999 の設定と app/mdb の表を一時フォルダに置き、行はテストが入れる。
Public Class IT2StartTests

    Private Shared Function RepoApp() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(d.FullName, "app", "conf"))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, "app")
    End Function

    ''' <summary>
    ''' Friend so other test classes can reuse it. The two chain rows differ in BST_FIL_NUM2 (2 and
    ''' 1), and the list shows 1234 under the second heading with a non-BMS tag.
    ''' </summary>
    Friend Shared Function NewStart() As IT2DLLctl.clsIT2SystemStart
        Dim root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Dim conf As String = Path.Combine(root, "conf")
        Dim mdb As String = Path.Combine(root, "mdb")
        Directory.CreateDirectory(Path.Combine(conf, "9999"))
        Directory.CreateDirectory(mdb)
        For Each f In Directory.GetFiles(Path.Combine(RepoApp(), "conf", "9999"))
            File.Copy(f, Path.Combine(conf, "9999", Path.GetFileName(f)))
        Next
        File.Copy(Path.Combine(RepoApp(), "conf", "IT2System.xml"), Path.Combine(conf, "IT2System.xml"))
        For Each f In Directory.GetFiles(Path.Combine(RepoApp(), "mdb"), "*.sql")
            File.Copy(f, Path.Combine(mdb, Path.GetFileName(f)))
        Next
        Dim db As New TelteVik.clsdbctl(Path.Combine(mdb, "quateRen.mdb"))
        db.DBOpen()
        db.Execute("INSERT INTO ITMBST (BST_SYA_CD,BST_BST_NM,BST_KANA_NM,BST_DATA_KBN,BST_FIL_NUM2) VALUES ('9999','サンプル','ｻﾝﾌﾟﾙ','0',2)")
        db.Execute("INSERT INTO ITMBST (BST_SYA_CD,BST_BST_NM,BST_KANA_NM,BST_DATA_KBN,BST_FIL_NUM2) VALUES ('1234','旧','ｷｭｳ','0',1)")
        db.Execute("INSERT INTO SELLER_MASTER (SM_CHAIN_CD,SM_USER_CD,SM_CLAIM_NAME,SM_CLAIM_NAME_KANA,SM_CLAIM_CD,SM_CLAIM_GLN) VALUES ('9999','001','テスト商事','ﾃｽﾄ','C01','4900000000001')")
        db.Execute("INSERT INTO SELLER_MASTER (SM_CHAIN_CD,SM_USER_CD,SM_CLAIM_NAME,SM_CLAIM_NAME_KANA,SM_CLAIM_CD,SM_CLAIM_GLN) VALUES ('9999','002','見本物産','ﾐﾎﾝ','C02','4900000000002')")
        ' Company 009 belongs to chain 5555, so choosing it while 9999 is selected must be
        ' refused.
        db.Execute("INSERT INTO SELLER_MASTER (SM_CHAIN_CD,SM_USER_CD,SM_CLAIM_NAME) VALUES ('5555','009','他チェーン')")
        db.DBClose()

        Dim st As New IT2DLLctl.clsIT2SystemStart
        st.info.DIR_XML = conf & Path.DirectorySeparatorChar
        st.info.DIR_MDB = mdb & Path.DirectorySeparatorChar
        Return st
    End Function

    <Fact>
    Public Sub ChainListThenChainUsersAndMenu()
        Dim st = NewStart()
        Dim chains As Object() = st.getChainList()
        ' Four entries: a heading, 9999, a second heading, then 1234.
        Assert.Equal(4, chains.Length)
        Assert.Contains("◇◇◇", CStr(chains(0)))
        Assert.Equal("9999:サンプル", chains(1))
        Assert.Contains("◆◆◆", CStr(chains(2)))
        Assert.Equal("1234:旧  [非BMSシステム]", chains(3))

        st.info.setHistoryDBOpen()
        Try
            Assert.Equal(0, st.setChainCode("9999"))
            Assert.Equal("サンプル", st.info.CHAIN_NAME)
            Assert.Equal(7, st.info.CHAIN_BMS_SYSTEM)
            ' Only chain 9999's two companies are listed, in code order.
            Assert.Equal(New Object() {"001:テスト商事", "002:見本物産"}, st.getUserList())

            Assert.Equal(0, st.setUserName("002"))
            Assert.Equal("見本物産", st.info.USER_NAME)
            Assert.Equal("C02", st.info.USER_CLAIM_CD)

            Using b1 As New Button, b6 As New Button
                b1.Name = "Button1"
                b6.Name = "Button6"
                ' Buttons are configured by their Name: Button1 gets its caption and stays
                ' enabled, and Button6 is disabled.
                st.getMenuButtonObj(b1)
                st.getMenuButtonObj(b6)
                Assert.Equal("データ取込", b1.Text)
                Assert.True(b1.Enabled)
                Assert.False(b6.Enabled)
            End Using

            '履歴はチェーンと利用会社付きで残る
            st.info.setProcHistory("テスト", "メニュー", 0)
            Dim ds As DataSet = Nothing
            Dim hist As TelteVik.clsdbctl = st.info.HISTORY_DBCTL_OBJECT
            hist.OpenDataSet(ds, "PROC_HISTORY", "SELECT PH_CHAIN_CD, PH_CLAIM_CD FROM PROC_HISTORY WHERE PH_PROC_CONTENTS = 'メニュー'")
            Assert.Equal("9999", ds.Tables(0).Rows(0)(0))
            Assert.Equal("002", ds.Tables(0).Rows(0)(1))
        Finally
            st.info.setHistoryDBClose()
        End Try
    End Sub

    <Fact>
    Public Sub UnknownUserIsRefusedAndCleared()
        Dim st = NewStart()
        st.getChainList()
        st.info.setHistoryDBOpen()
        Try
            Assert.Equal(0, st.setChainCode("9999"))
            Assert.Equal(0, st.setUserName("001"))
            '他チェーンの利用会社は選べない
            Assert.Equal(255, st.setUserName("009"))
            Assert.Equal("", st.info.USER_CODE)
            Assert.Equal("", st.info.USER_NAME)
        Finally
            st.info.setHistoryDBClose()
        End Try
    End Sub

End Class
