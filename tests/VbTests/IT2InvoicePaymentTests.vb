' Each test instance sets up its own temp folder in the constructor: sample chain 9999's
' configuration, every app/mdb SQL script, a clsShareInfo with chain, user and SBDH identifiers,
' and an engine controller started from the copied sysconf. Seed inserts INVOICE_SOURCE rows
' through the INVOICEPAYMENT engine. The test then sends through the menu-77 form and checks the
' Invoice.csv written into DIR_WK and which rows are still unsent. Dispose stops all engines and
' deletes the folder, ignoring a failed delete.
Imports System.IO
Imports Xunit

' 063_IT2InvoicePayment（請求確定送信 FrmV7InvoiceFixSend）を、サンプルチェーン 9999 の SQL_INVOICEPAYMENT.xml と
' IT2data1.mdb（stubs/OleDb の SQLite）の INVOICE_SOURCE で動かす。
Public Class IT2InvoicePaymentTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "IT2InvoicePaymentTests_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly info As New IT2ShareInfo.clsShareInfo

    Public Sub New()
        ' Walks up from the test output folder to the first folder holding app/mdb/IT2data1.sql.
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "app", "mdb", "IT2data1.sql"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim conf As String = Path.Combine(dir, "conf"), mdb As String = Path.Combine(dir, "mdb")
        Directory.CreateDirectory(conf)
        Directory.CreateDirectory(mdb)
        For Each f As String In Directory.GetFiles(Path.Combine(root, "app", "conf", "9999"))
            File.Copy(f, Path.Combine(conf, Path.GetFileName(f)))
        Next
        For Each f As String In Directory.GetFiles(Path.Combine(root, "app", "mdb"), "*.sql")
            File.Copy(f, Path.Combine(mdb, Path.GetFileName(f)))
        Next
        ' Because of the trailing separator, the send file lands at dir\Invoice.csv.
        info.DIR_WK = dir & Path.DirectorySeparatorChar
        info.DIR_CHAIN_XML = conf
        info.CHAIN_CODE = "9999"
        info.USER_CODE = "U01"
        ' The user's SBDH id appears again as field 1 of the H line.
        info.USER_SBDH_ID = "4900000000001"
        info.USER_SBDH_ID_PUBLISHER = "GS1"
        info.CHAIN_SBDH_ID = "4999999999999"
        info.CHAIN_SBDH_ID_PUBLISHER = "GS1"
        info.CHAIN_SBDH_TYPE_VERSION = "1.3"
        info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(conf, "sysconf.xml"))
        info.DBECTL.setMDBPath(mdb)
        info.DBECTL.setSQLPath(conf)
        Assert.True(info.DBECTL.setEngine())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        info.DBECTL.AllEngineStop()
        Try
            Directory.Delete(dir, True)
        Catch
        End Try
    End Sub

    Private Function Db() As TelteVik.clsdbctl
        ' The INVOICEPAYMENT engine is started if it is not running, before the IT2data1
        ' connection is taken.
        Dim e As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("INVOICEPAYMENT")
        If Not e.engineStatus Then e.engineStart(True)
        Return info.DBECTL.getDBctl("IT2data1")
    End Function

    ' 請求者（支払法人 payer・請求先 buyer）、請求元（claim CD / GLN）、伝票、取引先所有権取得日、送信日時
    Private Sub Seed(ByVal payer As String, ByVal claimGln As String, ByVal trade As String, ByVal ownership As Integer, Optional ByVal sent As Boolean = False)
        ' The trade number doubles as IS_SRC_INDEX. Buyer B1, claim CD U01, tax 80, price 1000.0,
        ' pay contents 1001, tax rate 10 and status 0 are the same on every row. IS_SEND_DATE is
        ' NULL unless sent is True.
        Assert.Equal(0, Db().Execute("INSERT INTO INVOICE_SOURCE (IS_SRC_INDEX, IS_CHAIN_CD, IS_USER_CD, IS_PAYER_CD, IS_BUYER_CD, IS_CLAIM_CD, IS_CLAIM_GLN, IS_CLAIM_NAME, " &
            "IS_TRADE_NUMBER, IS_SEQUENTIAL, IS_SHIPLOC_CD, IS_MAJOR_CATEG, IS_TRANS_OWNERSHIP_DATE, IS_TOTAL_TAX, IS_CLAIM_SIGN, IS_CLAIM_PRICE, IS_PAY_CONTENTS, IS_TAX_RATE, IS_STATUS, IS_SEND_DATE) " &
            "VALUES ('" & trade & "','9999','U01','" & payer & "','B1','U01','" & claimGln & "','請求元','" & trade & "',1,'S1','12'," & ownership & ",80,'+',1000.0,'1001',10,0," &
            If(sent, "'2026/12/01 10:00:00'", "NULL") & ")"))
    End Sub

    ' 請求確定送信：請求日までの未送信の伝票を H / A / B / C の送信ファイル（Shift_JIS）に書き、送信済みにする。
    ' A 行は請求者が変わったときだけ（B 行も伴う）、B 行は請求元が変わったときだけ。
    <Fact>
    Public Sub SendWritesInvoiceFileAndMarksRowsSent()
        ' The payer changes before T1 and T4, so A lines come there; the claim GLN changes before
        ' T1 and T3, and T4 gets a B line as well because its A line brings one. The result is H,
        ' A, B, C(T1), C(T2), B, C(T3), A, B, C(T4).
        Seed("P1", "G1", "T1", 20261201)
        Seed("P1", "G1", "T2", 20261205)
        Seed("P1", "G2", "T3", 20261205)
        Seed("P2", "G2", "T4", 20261210)
        Seed("P2", "G2", "T5", 20261220)               ' 請求日の後
        Seed("P2", "G2", "T6", 20261201, sent:=True)   ' 送信済み

        ' メニュー 77（V7）の画面として開く
        info.CHAIN_BMS_SYSTEM = 7
        ' Menu 77 resolves to this form because CHAIN_BMS_SYSTEM was just set to 7.
        Using frm As IT2InvoicePayment.FrmV7InvoiceFixSend = CType(New IT2DLLctl.clsDLLcontrol(info).getMenuForm(77), IT2InvoicePayment.FrmV7InvoiceFixSend)
            ' Four slips are sent: T5 lies after the invoice date and T6 already has a send date.
            Assert.Equal(4, frm.SendInvoice(#12/15/2026#))
        End Using

        Dim lines() As String = File.ReadAllLines(Path.Combine(dir, "Invoice.csv"), System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Equal({"H", "A", "B", "C", "C", "B", "C", "A", "B", "C"}, lines.Select(Function(l) l.Split(","c)(0)).ToArray())
        Dim h() As String = lines(0).Split(","c)
        Assert.Equal("4900000000001", h(1))
        Assert.Equal("Invoice", h(7))
        ' Field 15 of the header holds 4, the number of slips sent.
        Assert.Equal("4", h(15))
        Assert.Equal("A,P1,0,,,B1,0,,", lines(1))
        Assert.Equal("B,U01,G1,請求元,,,2026-12-15,", lines(2))
        Assert.Equal(String.Join(",", {"C", "T1", "", "1", "S1", "0", "", "", "", "", "", "", "12", "0", "2026-12-01", "80", "+", "1000", "", "", "1001", "00", "10"}), lines(3))

        Dim ds As New DataSet
        ' Only T5 still lacks a send date; the four sent rows got one and T6 kept its own.
        Assert.True(info.DBECTL.getEngine("INVOICEPAYMENT").getDataDataSet(ds, "T", "SELECT IS_TRADE_NUMBER, IS_STATUS, IS_SEND_DATE FROM INVOICE_SOURCE WHERE IS_SEND_DATE IS NULL"))
        Assert.Equal("T5", CStr(ds.Tables("T").Rows.Cast(Of DataRow).Single()("IS_TRADE_NUMBER")))

        ' 送り済みは二度送らない
        Using frm As New IT2InvoicePayment.FrmV7InvoiceFixSend(info)
            ' Built directly rather than through the menu; with nothing left to send it returns 0.
            Assert.Equal(0, frm.SendInvoice(#12/15/2026#))
        End Using
    End Sub

End Class
