' Shows one comparison record as a header row of totals and a grid of detail rows, with figures
' marked in red where a SHIP value differs from the sum of the matching A and R values. The part
' of DiffType before the first ':' is a case key ("0", "1", "2", "3" or "9"). KeyNo holds three
' '_'-separated segments of the form "prefix:key,key". getListData picks one of three header
' queries as the Table1 row and fills in its missing totals from the other two. getDetailData runs
' three detail queries, merges them on KEY_COLS through getJoinData and sorts the result into
' DetailsDataDataRowAry. MakeInitDisplay must create scr and the three engines before
' setDisplayShow runs, because every later step reads scr extra values and uses those engines.
Imports System.Windows.Forms
Imports System.IO
Imports System.Data

Imports GrapeCity.Win.MultiRow

Imports ZenmeRa
Imports IT2ShareInfo
Imports TelteVik
Imports GarleDex
Imports WeldeVio
Public Class FrmV7AcceptCheckDetails
    Inherits frmBaseDetailsMR

#Region "メンバー変数"
    ''' <summary>
    ''' Grid template taken from GcMultiRow1 before binding and handed to scr.setMultiRow as the
    ''' layout to use.
    ''' </summary>
    Private MyDefaultTemplate As Template = Nothing
    Private ds As New DataSet()
    ''' <summary>
    ''' Single-row header table (renamed Table1) chosen in getListData; setDispStyleDiffData reads
    ''' its totals. Inside getListData and getDetailData a local named ds1 hides this field, so only
    ''' Me.ds1 refers to it.
    ''' </summary>
    Private ds1 As New DataSet()
    ''' <summary>
    ''' Holds the joined detail rows under Table2. They are sorted by ORDER_COLS into
    ''' DetailsDataDataRowAry, whose row i is compared with grid row i when marking differences.
    ''' </summary>
    Private ds2 As New DataSet()
    ''' <summary>
    ''' Table name given to the header data; scr.setGroupDBDataSet binds the header under it.
    ''' </summary>
    Private Const DataTBName1 As String = "Table1"
    ''' <summary>
    ''' Every detail query writes into this table name, and getJoinData and the grid binding look
    ''' the data up by it.
    ''' </summary>
    Private Const DataTBName2 As String = "Table2"
    ''' <summary>
    ''' Only the part before the first ':' is read, as the case key for both the header and the
    ''' detail branches.
    ''' </summary>
    Private DiffType As String = String.Empty
    ''' <summary>
    ''' The three SQLID/DBEname/engine triples are filled by setDBEngine with flags 1, 2 and 3, and
    ''' getDetailData uses them for its passes i = 1, 2 and 3.
    ''' </summary>
    Private strSQLID1 As String = String.Empty
    Private strSQLID2 As String = String.Empty
    Private strSQLID3 As String = String.Empty
    Private strDBEname1 As String = String.Empty
    Private strDBEname2 As String = String.Empty
    Private strDBEname3 As String = String.Empty
    Private tmpDBEngine1 As clsBaseEngine = Nothing
    Private tmpDBEngine2 As clsBaseEngine = Nothing
    Private tmpDBEngine3 As clsBaseEngine = Nothing
    ''' <summary>
    ''' Keys for scr.getExtraValue. SQLID and DBEname get the suffix 1 to 3, and TBLNM_INT_ gets a
    ''' number that yields the table prefix placed in front of column names.
    ''' </summary>
    Public Const ex_SQLID As String = "SQLID"
    Public Const ex_DBEname As String = "DBEname"
    Public Const ex_INDEX As String = "INDEX"
    Public Const ex_ACCEPT_TYPE As String = "ACCEPT_TYPE"
    Public Const ex_TBLNM_INT As String = "TBLNM_INT_"

    ''' <summary>
    ''' These extra values give the chain and user column names; each is appended to a table prefix
    ''' to build a WHERE key.
    ''' </summary>
    Public Const ex_CHAIN_CD As String = "CHAIN_CD"
    Public Const ex_USER_CD As String = "USER_CD"
    ''' <summary>
    ''' Builds SELECT text from the definition row that the engine returns for a SQLID.
    ''' </summary>
    Private SQLEdit As New clsSQLEdit

#Region "一覧"
    ''' <summary>
    ''' Extra values under these keys are the real column names of the header's trade numbers and
    ''' totals. The stored total columns carry a suffix "1" or "2", which getListData strips.
    ''' </summary>
    Public Const ex_TRADE_NUMBER As String = "TRADE_NUMBER"
    Public Const ex_ADD_TRADE_NUMBER As String = "ADD_TRADE_NUMBER"

    Public Const ex_A_QUANT_TOTAL As String = "A_QUANT_TOTAL"
    Public Const ex_R_QUANT_TOTAL As String = "R_QUANT_TOTAL"
    Public Const ex_SHIP_QUANT_TOTAL As String = "SHIP_QUANT_TOTAL"
    Public Const ex_A_AMOUNT_ORIGNL_PRICE_TOTAL As String = "A_AMOUNT_ORIGNL_PRICE_TOTAL"
    Public Const ex_R_AMOUNT_ORIGNL_PRICE_TOTAL As String = "R_AMOUNT_ORIGNL_PRICE_TOTAL"
    Public Const ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL As String = "SHIP_AMOUNT_ORIGNL_PRICE_TOTAL"
#End Region

#Region "明細"
    ''' <summary>
    ''' COMMON_COLS is a comma list of detail columns forced to Decimal, KEY_COLS is the comma list
    ''' used as join keys, and ORDER_COLS is the sort expression for DetailsDataDataRowAry.
    ''' </summary>
    Public Const ex_COMMON_COLS As String = "COMMON_COLS"
    Public Const ex_KEY_COLS As String = "KEY_COLS"
    Public Const ex_ORDER_COLS As String = "ORDER_COLS"
    Public Const ex_ACCEPT_WEIGHT As String = "A_WEIGHT"
    Public Const ex_RETURN_WEIGHT As String = "R_WEIGHT"
    Public Const ex_SHIP_WEIGHT As String = "SHIP_WEIGHT"
    Public Const ex_ACCEPT_QUANT As String = "A_QUANT"
    Public Const ex_RET_QUANT As String = "R_QUANT"
    Public Const ex_SHIP_QUANT As String = "SHIP_QUANT"
    Public Const ex_A_AMOUNT_ORIGNL_PRICE As String = "A_AMOUNT_ORIGNL_PRICE"
    Public Const ex_R_AMOUNT_ORIGNL_PRICE As String = "R_AMOUNT_ORIGNL_PRICE"
    Public Const ex_SHIP_AMOUNT_ORIGNL_PRICE As String = "SHIP_AMOUNT_ORIGNL_PRICE"
    ''' <summary>
    ''' The reason code is the only String column among the detail value columns, and it always sits
    ''' in slot 6 of the seven-slot column arrays.
    ''' </summary>
    Public Const ex_CORRECT_REASON_CD As String = "M_CORRECT_REASON_CD"
#End Region

#End Region

#Region "初期処理"
    ''' <summary>
    ''' strKeyNo goes to the base constructor and is later read back as KeyNo. strDiffType is kept
    ''' for the case key.
    ''' </summary>
    Public Sub New(ByRef paraInfo As clsShareInfo, ByVal strKeyNo As String, ByVal strDiffType As String)
        '受領データをメンバー変数に退避
        MyBase.New(paraInfo, strKeyNo)
        Call Me.InitializeComponent()
        '画面パラメータの初期値をメンバー変数に設定
        Me.DISPLAY_ID = "DISP_FrmV7AcceptCheckDetails"
        Me.DISPLAY_NAME = "AcceptCheckDetails"
        Me.DiffType = strDiffType
    End Sub

    ''' <summary>
    ''' Any failure while building the screen shows the message with its stack trace and disposes
    ''' the form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Try
            '画面表示処理
            Call MakeInitDisplay()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Order matters here: initScreen loads the extra values that setDBEngine and all data methods
    ''' read, and the engines must exist before setDisplayShow runs the detail queries.
    ''' </summary>
    Public Overrides Sub MakeInitDisplay()
        Try
            ' Clone copies only the schema of DataSet1, not its rows.
            Me.ds = Me.DataSet1.Clone()

            Dim clsXml As New clsScreenXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, Me.DISPLAY_ID & ".xml"))
            Call clsXml.readXML()

            '画面制御クラスに画面定義情報を設定
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            ' From here on every getExtraValue call reads values from this screen definition file.
            Call Me.scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, Me.DISPLAY_ID & ".xml"))

            'フォームのタイトルをコントロールテーブルのデータに置き換える
            Me.Text = Me.scr.getMyTitle()

            'Details処理（設定なし時)
            Me.scr.setGroupBoxAllObjectProperty(Me.grpWhere, False)
            ' Only the details group gets its objects enabled; the search and list groups get
            ' False.
            Me.scr.setGroupBoxAllObjectProperty(Me.grpList, False)
            Me.scr.setGroupBoxAllObjectProperty(Me.grpDetails, True)

            Me.scr.setSimpleObjectProperty(Me.cboKeyNo)
            Me.scr.setSimpleObjectProperty(Me.lblKeyNo)

            '検索条件Group制御メソッド
            Call Me.setComboWhereGroup() 'MyBase

            ' Must run before data is shown, so that the base class can fill the total text boxes
            ' from the header row by name.
            Call Me.setListObject2Collection()

            '一覧表示分DBEngine取得
            Call setDBEngine(strSQLID1, strDBEname1, tmpDBEngine1, 1)
            '明細表示分DBEngine取得
            Call setDBEngine(strSQLID2, strDBEname2, tmpDBEngine2, 2)
            Call setDBEngine(strSQLID3, strDBEname3, tmpDBEngine3, 3)

            Call Me.setToolButton()

            Me.MyDefaultTemplate = GcMultiRow1.Template
            ' Binds the grid layout to Table2 of DataSet1's first table definition; rows are
            ' supplied later by setDetailShow.
            Call Me.scr.setMultiRow(GcMultiRow1, Me.MyDefaultTemplate, Me.DataSet1.Tables(0), DataTBName2, String.Empty)
            'グリッドにただしい項目を設定
            Call Me.setDisplayShow()

            Call Me.setBackNextButtonVisible(False)
            Call Me.setCboWhereVisible(False)
            ' The key combo stays hidden, and its text is mirrored into txtKeyNo for display.
            Me.cboKeyNo.Visible = False
            Me.txtKeyNo.Text = Me.cboKeyNo.Text
            Me.txtKeyNo.BackColor = Color.White

            Call Me.setRecButtonEnabled(False)
            Call Me.setRecButtonVisible(False)
            clsXml = Nothing

            ' Records the screen start in the process history under the form title.
            Call Info.setProcHistory(Me.Text, "画面開始", 0)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Collects the list group's controls plus the combo and the six total boxes, keyed by control
    ''' name, so that header values can be shown in them.
    ''' </summary>
    Public Overrides Sub setListObject2Collection()
        Try
            'GroupBox内の全てのオブジェクトをコレクションに追加する場合
            Call Me.scr.setCollectionInGroupBox(Me.ListObjCollection, Me.grpList)
            'コレクションに入らないオブジェクトを追加する場合
            Me.ListObjCollection.Add(Me.cboKeyNo, Me.cboKeyNo.Name)
            Me.ListObjCollection.Add(Me.txtTotal1, Me.txtTotal1.Name)
            Me.ListObjCollection.Add(Me.txtTotal2, Me.txtTotal2.Name)
            Me.ListObjCollection.Add(Me.txtTotal3, Me.txtTotal3.Name)
            Me.ListObjCollection.Add(Me.txtTotal4, Me.txtTotal4.Name)
            Me.ListObjCollection.Add(Me.txtTotal5, Me.txtTotal5.Name)
            Me.ListObjCollection.Add(Me.txtTotal6, Me.txtTotal6.Name)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Header first, then details, then binding, borders and finally difference colouring. The
    ''' colouring must come last because it needs Me.ds1, the sorted detail rows and grid rows that
    ''' already exist.
    ''' </summary>
    Public Overrides Sub setDisplayShow()
        Try
            '① DB検索処理見出し:複合PKでIndex情報取得可能にする処理追加
            Call getListData()  'MyBase
            Call Me.setListShow()
            '② DB検索処理見出しに対応する明細情報取得
            Call getDetailData()

            ' Binds the detail rows starting from data row 0.
            Call setDetailShow(0)

            Call setMRDataGridStyle()

            Call setDispStyleDiffData()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Puts a dashed blue top and bottom border on one grid row for each row of DataSet1's Table1,
    ''' by index from grid row 0, then enables the list, the details and toolbtnB.
    ''' </summary>
    Private Sub setMRDataGridStyle()
        Try
            Dim intRow As Integer = 0

            ' One Border instance is shared by every row it is assigned to.
            Dim old As New Border()
            old.Top = New Line(LineStyle.Dashed, Color.Blue)
            old.Bottom = New Line(LineStyle.Dashed, Color.Blue)
            For Each dr As DataRow In Me.DataSet1.Tables("Table1").Rows
                Me.GcMultiRow1.Rows(intRow).Border = old
                intRow = intRow + 1
            Next

            'List,明細を使用可にする
            Me.grpList.Enabled = True
            Me.grpDetails.Enabled = True

            toolbtnB.Enabled = True
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs three single-row queries (ORD, ACCPT and RTN, or their _KEY_TRADE_NO forms), picks one
    ''' result as the header by case key and row counts, and renames its suffixed total columns. It
    ''' then adds the four opposing total columns, copies what it can from the other results and
    ''' zeroes anything still missing.
    ''' </summary>
    Public Overrides Sub getListData()
        Try
            ' Locals shadow the fields: ds1 holds ORD, ds2 holds ACCPT and ds3 holds RTN. Only
            ' Me.ds1 is the header.
            Dim ds1 As New DataSet
            Dim ds2 As New DataSet
            Dim ds3 As New DataSet
            ' VB upper bounds give four total columns to add and two total columns expected to
            ' exist already.
            Dim columns(3) As String
            Dim columns_Jsku(1) As String

            Dim keyindex As String = Me.scr.getExtraValue(ex_INDEX)
            Dim AccptType As String = Me.scr.getExtraValue(ex_ACCEPT_TYPE)
            Dim Ttradenum As String = Me.scr.getExtraValue(ex_TRADE_NUMBER)
            Dim ATtradenum As String = Me.scr.getExtraValue(ex_ADD_TRADE_NUMBER)
            Dim Aqt_tot As String = Me.scr.getExtraValue(ex_A_QUANT_TOTAL)
            Dim Rqt_tot As String = Me.scr.getExtraValue(ex_R_QUANT_TOTAL)
            Dim Ap_tot As String = Me.scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE_TOTAL)
            Dim Rp_tot As String = Me.scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE_TOTAL)
            'WHERE区設定用Hashtable
            Dim DBHash As New WeldeVio.IT2EXHashTable

            Dim keystr As String = Me.DiffType.Split(":")(0)
            Dim pkinfo() As String = Nothing
            ' Only the first key of each segment is used here. For example, KeyNo
            ' "A:10,11_B:20_C:" gives "10" for ORD, "20" for ACCPT, and "" for RTN, which is sent
            ' as "NULL". KeyNo needs three segments, each with a ':', or indexing throws.
            pkinfo = Me.KeyNo.Split("_")(0).Split(":")(1).Split(",")
            ' The ORD condition uses only the index column of table prefix 4, with no chain or
            ' user condition.
            Call Me.scr.setDBWhereHash(Me.scr.getExtraValue("TBLNM_INT_4") & keyindex, 0, IIf(pkinfo(0).Equals(String.Empty), "NULL", pkinfo(0)), DBHash, "")
            Call Me.scr.setSingleDBData("ORD", DBHash)
            Call Me.scr.getSingleDBDataSet(ds1, "ORD")

            pkinfo = Nothing
            pkinfo = Me.KeyNo.Split("_")(1).Split(":")(1).Split(",")
            DBHash.Clear()
            ' The ACCPT query is also limited to the current chain code and user code.
            DBHash.Add(Me.scr.getExtraValue("TBLNM_INT_5") & Me.scr.getExtraValue(ex_CHAIN_CD), Me.Info.CHAIN_CODE)
            DBHash.Add(Me.scr.getExtraValue("TBLNM_INT_5") & Me.scr.getExtraValue(ex_USER_CD), Me.Info.USER_CODE)

            Call Me.scr.setDBWhereHash(Me.scr.getExtraValue("TBLNM_INT_5") & keyindex, 0, IIf(pkinfo(0).Equals(String.Empty), "NULL", pkinfo(0)), DBHash, "")

            'チェーン伝票縛りの設定で出庫検品か判断する
            If Me.Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                Call Me.scr.setSingleDBData("ACCPT", DBHash)
                Call Me.scr.getSingleDBDataSet(ds2, "ACCPT")
            ElseIf Me.Info.CHAIN_TRADENO_NEW_OR_BASE = 1 Then
                Call Me.scr.setSingleDBData("ACCPT_KEY_TRADE_NO", DBHash)
                Call Me.scr.getSingleDBDataSet(ds2, "ACCPT_KEY_TRADE_NO")
            End If

            pkinfo = Nothing
            pkinfo = Me.KeyNo.Split("_")(2).Split(":")(1).Split(",")
            DBHash.Clear()
            DBHash.Add(Me.scr.getExtraValue("TBLNM_INT_6") & Me.scr.getExtraValue(ex_CHAIN_CD), Me.Info.CHAIN_CODE)
            DBHash.Add(Me.scr.getExtraValue("TBLNM_INT_6") & Me.scr.getExtraValue(ex_USER_CD), Me.Info.USER_CODE)

            Call Me.scr.setDBWhereHash(Me.scr.getExtraValue("TBLNM_INT_6") & keyindex, 0, IIf(pkinfo(0).Equals(String.Empty), "NULL", pkinfo(0)), DBHash, "")

            'チェーン伝票縛りの設定で出庫検品か判断する
            If Me.Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                Call Me.scr.setSingleDBData("RTN", DBHash)
                Call Me.scr.getSingleDBDataSet(ds3, "RTN")
            ElseIf Me.Info.CHAIN_TRADENO_NEW_OR_BASE = 1 Then
                Call Me.scr.setSingleDBData("RTN_KEY_TRADE_NO", DBHash)
                Call Me.scr.getSingleDBDataSet(ds3, "RTN_KEY_TRADE_NO")
            End If

            ' ACCPT becomes the header for key "0" or "9" when it has rows, for key "2" always, or
            ' when it is the only result with rows. This branch is tested first, so with key "1",
            ' if only ACCPT has rows, it still wins here.
            If (keystr = "0" And ds2.Tables(0).Rows.Count > 0) Or (keystr = "9" And ds2.Tables(0).Rows.Count > 0) Or keystr = "2" Or (ds1.Tables(0).Rows.Count = 0 And ds2.Tables(0).Rows.Count > 0 And ds3.Tables(0).Rows.Count = 0) Then
                Me.ds1 = ds2.Copy
                columns(0) = Me.scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
                columns(1) = Me.scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)
                columns(2) = Me.scr.getExtraValue(ex_R_QUANT_TOTAL)
                columns(3) = Me.scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE_TOTAL)

                columns_Jsku(0) = Me.scr.getExtraValue(ex_A_QUANT_TOTAL)
                columns_Jsku(1) = Me.scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE_TOTAL)

                'チェーン伝票縛りの設定で出庫検品か判断する
                If Me.Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                    ' In a single-line If, both colon-separated statements are conditional: when
                    ' ACCEPT_TYPE is 1, the ADD_TRADE_NUMBER column takes over the TRADE_NUMBER
                    ' name. Rows(0) needs a row, so key "2" with an empty ACCPT result throws
                    ' here.
                    If Me.ds1.Tables(0).Rows(0).Item(AccptType) = 1 Then Me.ds1.Tables(0).Columns.Remove(Ttradenum) : Me.ds1.Tables(0).Columns(ATtradenum).ColumnName = Ttradenum
                    ' Removing the "1" suffix lets all later code use one total name in both trade
                    ' number modes.
                    Me.ds1.Tables(0).Columns(Aqt_tot & "1").ColumnName = Aqt_tot
                    Me.ds1.Tables(0).Columns(Ap_tot & "1").ColumnName = Ap_tot
                    ' RTN totals are renamed only when RTN has a row, so that they can be copied
                    ' by name below.
                    If ds3.Tables(0).Rows.Count > 0 Then ds3.Tables(0).Columns(Rqt_tot & "1").ColumnName = Rqt_tot : ds3.Tables(0).Columns(Rp_tot & "1").ColumnName = Rp_tot
                Else
                    Me.ds1.Tables(0).Columns(Aqt_tot & "2").ColumnName = Aqt_tot
                    Me.ds1.Tables(0).Columns(Ap_tot & "2").ColumnName = Ap_tot
                    If ds3.Tables(0).Rows.Count > 0 Then ds3.Tables(0).Columns(Rqt_tot & "2").ColumnName = Rqt_tot : ds3.Tables(0).Columns(Rp_tot & "2").ColumnName = Rp_tot
                End If


            ElseIf keystr = "1" Or (keystr = "0" And (ds2.Tables(0).Rows.Count = 0 And ds1.Tables(0).Rows.Count > 0)) Or (keystr = "9" And (ds2.Tables(0).Rows.Count = 0 And ds1.Tables(0).Rows.Count > 0)) Or (ds1.Tables(0).Rows.Count > 0 And ds2.Tables(0).Rows.Count = 0 And ds3.Tables(0).Rows.Count = 0) Then
                Me.ds1 = ds1.Copy
                columns(0) = Me.scr.getExtraValue(ex_A_QUANT_TOTAL)
                columns(1) = Me.scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE_TOTAL)
                columns(2) = Me.scr.getExtraValue(ex_R_QUANT_TOTAL)
                columns(3) = Me.scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE_TOTAL)

                columns_Jsku(0) = Me.scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
                columns_Jsku(1) = Me.scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)

                'チェーン伝票縛りの設定で出庫検品か判断する
                If Me.Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                    If ds3.Tables(0).Rows.Count > 0 Then ds3.Tables(0).Columns(Rqt_tot & "1").ColumnName = Rqt_tot : ds3.Tables(0).Columns(Rp_tot & "1").ColumnName = Rp_tot
                Else
                    If ds3.Tables(0).Rows.Count > 0 Then ds3.Tables(0).Columns(Rqt_tot & "2").ColumnName = Rqt_tot : ds3.Tables(0).Columns(Rp_tot & "2").ColumnName = Rp_tot
                End If


            ElseIf keystr = "3" Or (ds1.Tables(0).Rows.Count = 0 And ds2.Tables(0).Rows.Count = 0 And ds3.Tables(0).Rows.Count > 0) Then
                Me.ds1 = ds3.Copy
                columns(0) = Me.scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
                columns(1) = Me.scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)
                columns(2) = Me.scr.getExtraValue(ex_A_QUANT_TOTAL)
                columns(3) = Me.scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE_TOTAL)

                columns_Jsku(0) = Me.scr.getExtraValue(ex_R_QUANT_TOTAL)
                columns_Jsku(1) = Me.scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE_TOTAL)

                'チェーン伝票縛りの設定で出庫検品か判断する
                If Me.Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                    Me.ds1.Tables(0).Columns.Remove(Ttradenum) : Me.ds1.Tables(0).Columns(ATtradenum).ColumnName = Ttradenum
                    Me.ds1.Tables(0).Columns(Rqt_tot & "1").ColumnName = Rqt_tot
                    Me.ds1.Tables(0).Columns(Rp_tot & "1").ColumnName = Rp_tot
                Else
                    Me.ds1.Tables(0).Columns(Rqt_tot & "2").ColumnName = Rqt_tot
                    Me.ds1.Tables(0).Columns(Rp_tot & "2").ColumnName = Rp_tot
                End If

            End If

            ' An empty header, including the case where no branch above matched, ends in the
            ' explicit "no details" error, which the catch below wraps.
            If Me.ds1.Tables(0).Rows.Count > 0 Then

                ' The header's table is renamed to Table1, the name under which it is set on scr.
                Me.ds1.Tables(0).TableName = DataTBName1

                ' The four opposing totals start as empty Decimal columns and keep DBNull unless
                ' they are copied below.
                For Each dc As String In columns
                    Me.ds1.Tables(Me.DataTBName1).Columns.Add(New DataColumn(dc, GetType(System.Decimal)))
                Next

                ' Copying happens only for keys "0" and "9", and for "2" when RTN has rows. Slots
                ' 0–1 come from ORD and slots 2–3 from RTN. Example: key "9" with ORD and ACCPT
                ' rows and no RTN row copies the SHIP totals, leaves the R totals DBNull, and the
                ' loops below turn those into 0.
                If keystr = "0" Or keystr = "9" Or (keystr = "2" And ds3.Tables(0).Rows.Count > 0) Then
                    If ds2.Tables(0).Rows.Count > 0 Then
                        For i As Integer = 0 To 3
                            If i < 2 And ds1.Tables(0).Rows.Count > 0 Then
                                Me.ds1.Tables(Me.DataTBName1).Rows(0).Item(columns(i)) = ds1.Tables(0).Rows(0).Item(columns(i))
                            ElseIf i > 1 And ds3.Tables(0).Rows.Count > 0 Then
                                Me.ds1.Tables(Me.DataTBName1).Rows(0).Item(columns(i)) = ds3.Tables(0).Rows(0).Item(columns(i))
                            End If
                        Next
                    ElseIf ds2.Tables(0).Rows.Count = 0 And ds1.Tables(0).Rows.Count > 0 And ds3.Tables(0).Rows.Count > 0 Then
                        For i As Integer = 2 To 3
                            Me.ds1.Tables(Me.DataTBName1).Rows(0).Item(columns(i)) = ds3.Tables(0).Rows(0).Item(columns(i))
                        Next
                    End If
                End If

            Else
                Throw New Exception("予期せぬエラーが発生しました。該当する明細情報が存在しません")
            End If


            ' DBNull or unparsable totals become 0 here, so the sums in setDispStyleDiffData
            ' compare numbers. Every columns_Jsku name must already exist in the header, or Item
            ' throws.
            For Each dc As String In columns
                Me.ds1.Tables(Me.DataTBName1).Rows(0).Item(dc) = Me.GetDecimalItem(Me.ds1.Tables(Me.DataTBName1).Rows(0).Item(dc))
            Next

            For Each dc As String In columns_Jsku
                Me.ds1.Tables(Me.DataTBName1).Rows(0).Item(dc) = Me.GetDecimalItem(Me.ds1.Tables(Me.DataTBName1).Rows(0).Item(dc))
            Next

            ' The full KeyNo is kept in an INDEXES column of the header row.
            Me.ds1.Tables(Me.DataTBName1).Columns.Add("INDEXES", GetType(String))
            Me.ds1.Tables(Me.DataTBName1).Rows(0).Item("INDEXES") = Me.KeyNo
            '画面制御クラス内にDBDataSetを設定する
            Call Me.scr.setGroupDBDataSet(Me.ds1, Me.DataTBName1)

        Catch ex As Exception
            ' Every failure, including the "no details" error, is rethrown with its message
            ' wrapped in the system error text.
            Throw New Exception("画面制御システムエラー[DBデータ取得][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Runs three detail queries into Table2 (query 1 into ds1, query 2 into ds2_1, query 3 into
    ''' ds2_2). It picks a base result and value columns by case key, merges the results on KEY_COLS
    ''' for keys "0", "9" and "2", and normalises COMMON_COLS. It then stores the rows sorted by
    ''' ORDER_COLS.
    ''' </summary>
    Public Overrides Sub getDetailData()
        Try
            Dim ds1 As New DataSet
            Dim ds2_1 As New DataSet
            Dim ds2_2 As New DataSet
            Dim ds2_3 As New DataSet
            ' Seven slots. Slot 6, the reason code, stays Nothing in the first case, and both
            ' getJoinData and the column-adding loop skip a Nothing slot.
            Dim columns(6) As String
            Dim columns_common() As String = Me.scr.getExtraValue(ex_COMMON_COLS).Split(",")
            Dim keystr As String = Me.DiffType.Split(":")(0)

            ' Pass i uses engine and SQLID i, and reads its keys from KeyNo segment i−1.
            For i As Integer = 1 To 3
                Dim DBHash1_1 As New WeldeVio.IT2EXHashTable
                Dim DBHash1_2 As New WeldeVio.IT2EXHashTable
                Dim SQL As String = String.Empty
                Dim tmpSQLID As String = String.Empty
                Dim tmpIndexList As String = String.Empty
                Dim tmpDBEngine As clsBaseEngine = Nothing
                If i = 1 Then
                    tmpSQLID = strSQLID1
                    tmpDBEngine = tmpDBEngine1
                    ' Only pass 1 filters by chain code and user code through the hash table;
                    ' passes 2 and 3 get them by placeholder replacement.
                    DBHash1_2.Add(Me.scr.getExtraValue(ex_TBLNM_INT & i.ToString) & Me.scr.getExtraValue(ex_CHAIN_CD), Me.Info.CHAIN_CODE)
                    DBHash1_2.Add(Me.scr.getExtraValue(ex_TBLNM_INT & i.ToString) & Me.scr.getExtraValue(ex_USER_CD), Me.Info.USER_CODE)
                ElseIf i = 2 Then
                    tmpSQLID = strSQLID2
                    tmpDBEngine = tmpDBEngine2
                ElseIf i = 3 Then
                    tmpSQLID = strSQLID3
                    tmpDBEngine = tmpDBEngine3
                End If
                ' Doubles any single quotes, then quotes each key. Example: segment "X:10,O'K"
                ' gives "'10','O''K'", and an empty list gives "''".
                tmpIndexList = "'" & Me.KeyNo.Split("_")(i - 1).Split(":")(1).Replace("'", "''").Replace(",", "','") & "'"

                Dim adr As System.Data.DataRow = Nothing
                '確定伝票落ち
                If Not tmpDBEngine.makeDataRowSelect(adr, tmpSQLID) Then
                    Throw New Exception("画面制御システムエラー[DBデータ取得][" & tmpDBEngine.ERR_MSG & "]")
                End If
                If i = 1 Then
                    ' Pass 1 adds "WHERE <prefix 1><INDEX> IN (...)" to the generated SELECT.
                    SQL = Me.SQLEdit.makeSQLSelect(adr, DBHash1_1, DBHash1_2, "WHERE " & Me.scr.getExtraValue(ex_TBLNM_INT & i.ToString) & Me.scr.getExtraValue(ex_INDEX) & " IN(" & tmpIndexList & ")")
                ElseIf i > 1 Then
                    ' Passes 2 and 3 pass the empty hash table twice and rely on the definition
                    ' SQL containing @pIndexes, @pChainCode and @pUserCode, which are replaced as
                    ' plain text.
                    SQL = Me.SQLEdit.makeSQLSelect(adr, DBHash1_1, DBHash1_1, "")
                    SQL = SQL.Replace("@pIndexes", tmpIndexList)
                    SQL = SQL.Replace("@pChainCode", Me.Info.CHAIN_CODE)
                    SQL = SQL.Replace("@pUserCode", Me.Info.USER_CODE)
                End If


                If String.IsNullOrEmpty(SQL) Then
                    Throw New Exception("画面制御システムエラー[SQL作成失敗][" & tmpDBEngine.ERR_MSG & "]")
                End If

                ' The nested IIf picks ds1, ds2_1 or ds2_2 for passes 1, 2 and 3; ds2_3 is filled
                ' only by the join below.
                If Not tmpDBEngine.getDataDataSet(IIf(i = 1, ds1, IIf(i = 2, ds2_1, ds2_2)), Me.DataTBName2, SQL) Then
                    Throw New Exception("画面制御システムエラー[SQL実行失敗][" & tmpDBEngine.ERR_MSG & "]")
                End If
            Next

            '*****①期限・出庫・返品**************************************************
            If keystr = "0" Or keystr = "2" Or (keystr = "9" And ds2_1.Tables(Me.DataTBName2).Rows.Count > 0) Then
                Me.ds2 = ds2_1
                columns(0) = Me.scr.getExtraValue(ex_SHIP_WEIGHT)
                columns(1) = Me.scr.getExtraValue(ex_RETURN_WEIGHT)
                columns(2) = Me.scr.getExtraValue(ex_SHIP_QUANT)
                columns(3) = Me.scr.getExtraValue(ex_RET_QUANT)
                columns(4) = Me.scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE)
                columns(5) = Me.scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE)
                '*****②期限***************************************************************
            ElseIf keystr = "1" Or (keystr = "9" And (ds2_1.Tables(Me.DataTBName2).Rows.Count = 0 And ds1.Tables(Me.DataTBName2).Rows.Count > 0)) Then
                Me.ds2 = ds1
                columns(0) = Me.scr.getExtraValue(ex_ACCEPT_WEIGHT)
                columns(1) = Me.scr.getExtraValue(ex_RETURN_WEIGHT)
                columns(2) = Me.scr.getExtraValue(ex_ACCEPT_QUANT)
                columns(3) = Me.scr.getExtraValue(ex_RET_QUANT)
                columns(4) = Me.scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE)
                columns(5) = Me.scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE)
                columns(6) = Me.scr.getExtraValue(ex_CORRECT_REASON_CD)
                '*****③出庫***************************************************************
            ElseIf keystr = "3" Then
                Me.ds2 = ds2_2
                columns(0) = Me.scr.getExtraValue(ex_SHIP_WEIGHT)
                columns(1) = Me.scr.getExtraValue(ex_ACCEPT_WEIGHT)
                columns(2) = Me.scr.getExtraValue(ex_SHIP_QUANT)
                columns(3) = Me.scr.getExtraValue(ex_ACCEPT_QUANT)
                columns(4) = Me.scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE)
                columns(5) = Me.scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE)
                columns(6) = Me.scr.getExtraValue(ex_CORRECT_REASON_CD)
            End If

            '①と③の場合,差異データにより出庫と返品のJoin
            If keystr = "0" Or keystr = "9" Or (keystr = "2" And ds2_2.Tables(Me.DataTBName2).Rows.Count > 0) Then
                '出庫と返品のJoinのカラム名
                Dim joincolumns(2) As String
                joincolumns(0) = Me.scr.getExtraValue(ex_RETURN_WEIGHT)
                joincolumns(1) = Me.scr.getExtraValue(ex_RET_QUANT)
                joincolumns(2) = Me.scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE)

                Me.ds2 = New DataSet
                ' Query 1 rows receive the matching R values from query 3, and unmatched query 3
                ' rows are appended. The returned DataSet is ds1 itself, changed in place.
                ds2_3 = getJoinData(ds1, ds2_2, joincolumns)

                ' If query 2 has rows, they receive the SHIP and R values from the merged table,
                ' and its unmatched rows are appended.
                If ds2_1.Tables(Me.DataTBName2).Rows.Count > 0 Then
                    Me.ds2 = getJoinData(ds2_1, ds2_3, columns)
                Else
                    ' Without query 2 rows, the merged table gets empty A columns and a reason
                    ' column, so that every column the grid expects exists.
                    Me.ds2 = ds2_3
                    Me.ds2.Tables(Me.DataTBName2).Columns.Add(Me.scr.getExtraValue(ex_ACCEPT_WEIGHT), GetType(System.Decimal))
                    Me.ds2.Tables(Me.DataTBName2).Columns.Add(Me.scr.getExtraValue(ex_ACCEPT_QUANT), GetType(System.Decimal))
                    Me.ds2.Tables(Me.DataTBName2).Columns.Add(Me.scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE), GetType(System.Decimal))
                    Me.ds2.Tables(Me.DataTBName2).Columns.Add(Me.scr.getExtraValue(ex_CORRECT_REASON_CD), GetType(System.String))
                End If
            Else
                ' In the other cases, the listed value columns are added empty to the base table:
                ' slot 6 as String, the others as Decimal.
                For i As Integer = 0 To columns.Length - 1
                    If Not IsNothing(columns(i)) Then Me.ds2.Tables(Me.DataTBName2).Columns.Add(New DataColumn(columns(i), IIf(i = 6, GetType(System.String), GetType(System.Decimal))))
                Next
            End If

            ' Every COMMON_COLS value on every row becomes a Decimal, with DBNull or text that
            ' cannot be parsed becoming 0.
            For i As Integer = 0 To Me.ds2.Tables(Me.DataTBName2).Rows.Count - 1
                For Each dc As String In columns_common
                    Me.ds2.Tables(Me.DataTBName2).Rows(i).Item(dc) = Me.GetDecimalItem(Me.ds2.Tables(Me.DataTBName2).Rows(i).Item(dc))
                Next
            Next

            ' An empty filter selects all rows. The sorted order fixes which grid row shows each
            ' data row, and setDispStyleDiffData relies on the same index order.
            Me.DetailsDataDataRowAry = Me.ds2.Tables(Me.DataTBName2).Select(String.Empty, Me.scr.getExtraValue(ex_ORDER_COLS))
        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ取得失敗)[" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Adds tmpColNms as columns to tmpDs1's Table2 and fills them from tmpDs2 rows whose KEY_COLS
    ''' values match. It appends tmpDs2 rows that matched nothing and returns tmpDs1, changed in
    ''' place.
    ''' </summary>
    Private Function getJoinData(ByVal tmpDs1 As DataSet, ByVal tmpDs2 As DataSet, ByVal tmpColNms As String()) As DataSet

        Try
            Dim joincolumns() As String = Me.scr.getExtraValue(ex_KEY_COLS).Split(",")
            Dim dt As DataTable = tmpDs1.Tables(Me.DataTBName2)

            For i As Integer = 0 To tmpColNms.Length - 1
                ' Slot 6 becomes a String column and the others Decimal; Nothing slots are
                ' skipped, so a key passed twice would raise a duplicate-column error.
                If Not IsNothing(tmpColNms(i)) Then dt.Columns.Add(New DataColumn(tmpColNms(i), IIf(i = 6, GetType(System.String), GetType(System.Decimal))))
            Next


            ' When both tables are empty, nothing is joined and no Flg column is added.
            If dt.Rows.Count > 0 Or tmpDs2.Tables(Me.DataTBName2).Rows.Count > 0 Then
                Dim drs As DataRow() = Nothing

                Dim row_c As String = String.Empty
                Dim c_index As Integer = 0
                Dim c_index2 As Integer = 0

                ' Flg marks tmpDs2 rows that found a partner, so that only the unmarked ones are
                ' appended at the end.
                Dim add As New DataColumn("Flg", GetType(Integer))
                tmpDs2.Tables(0).Columns.Add(add)

                ' Counting down from the row count taken at the start means copies appended at the
                ' end are never matched again.
                For c As Integer = dt.Rows.Count - 1 To 0 Step -1
                    For i As Integer = 0 To joincolumns.Length - 1
                        ' Builds a filter such as "K1 = '5' and K2 = 'A'" from every KEY_COLS
                        ' value of row c.
                        row_c += joincolumns(i) + " = '" + dt.Rows(c).Item(joincolumns(i))
                        If i <> joincolumns.Length - 1 Then row_c += "' and " Else row_c += "'"
                    Next

                    drs = tmpDs2.Tables(Me.DataTBName2).Select(row_c)
                    For i As Integer = 0 To drs.Length - 1

                        ' Each match except the last is written into a fresh copy of row c
                        ' appended to dt, and the last match is written into row c itself.
                        ' Example: two matches for K=5 give the original row the second match's
                        ' values and a new row the first match's values.
                        If i <> drs.Length - 1 Then
                            dt.ImportRow(dt.Rows(c))
                            Array.Copy(dt.Rows(c).ItemArray, dt.Rows(dt.Rows.Count - 1).ItemArray, dt.Rows(c).ItemArray.Length)
                            c_index = dt.Rows.Count - 1
                        Else
                            c_index = c
                        End If

                        ' The first three names are always copied, so tmpColNms needs at least
                        ' three entries.
                        dt.Rows(c_index).Item(tmpColNms(0)) = drs(i).Item(tmpColNms(0))
                        dt.Rows(c_index).Item(tmpColNms(1)) = drs(i).Item(tmpColNms(1))
                        dt.Rows(c_index).Item(tmpColNms(2)) = drs(i).Item(tmpColNms(2))

                        ' 戻り金額、戻り先、理由がない場合、制限追加
                        If tmpColNms.Length > 3 Then
                            dt.Rows(c_index).Item(tmpColNms(3)) = drs(i).Item(tmpColNms(3))
                            dt.Rows(c_index).Item(tmpColNms(4)) = drs(i).Item(tmpColNms(4))
                            dt.Rows(c_index).Item(tmpColNms(5)) = drs(i).Item(tmpColNms(5))
                            If Not String.IsNullOrEmpty(tmpColNms(6)) Then
                                dt.Rows(c_index).Item(tmpColNms(6)) = drs(i).Item(tmpColNms(6))
                            End If
                        End If

                        ' Marks the matched source row so that the Flg-null selection below leaves
                        ' it out.
                        c_index2 = tmpDs2.Tables(0).Rows.IndexOf(drs(i))
                        tmpDs2.Tables(0).Rows(c_index2).Item("Flg") = 1
                    Next
                    drs = Nothing
                    row_c = String.Empty
                Next

                ' Rows of tmpDs2 that matched no row of dt are added as rows of their own.
                drs = tmpDs2.Tables(Me.DataTBName2).Select("Flg is null")

                For Each dr As DataRow In drs
                    dt.ImportRow(dr)
                Next
            End If
            dt = Nothing

            Return tmpDs1

        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ取得失敗)[" & ex.Message & "]")
        End Try

    End Function

    ''' <summary>
    ''' For each sorted detail row, compares each SHIP figure with A + R and turns the three
    ''' matching grid cells red on a mismatch. It then does the same for the header totals and the
    ''' six total boxes. Example: SHIP quantity 10, A quantity 7 and R quantity 2 give 10 ≠ 9, so
    ''' cells 14, 16 and 18 turn red.
    ''' </summary>
    Private Sub setDispStyleDiffData()
        Try
            Dim s_qt As String = Me.scr.getExtraValue(ex_SHIP_QUANT)
            Dim a_qt As String = Me.scr.getExtraValue(ex_ACCEPT_QUANT)
            Dim r_qt As String = Me.scr.getExtraValue(ex_RET_QUANT)
            Dim s_p As String = Me.scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE)
            Dim a_p As String = Me.scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE)
            Dim r_p As String = Me.scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE)
            Dim s_wt As String = Me.scr.getExtraValue(ex_SHIP_WEIGHT)
            Dim a_wt As String = Me.scr.getExtraValue(ex_ACCEPT_WEIGHT)
            Dim r_wt As String = Me.scr.getExtraValue(ex_RETURN_WEIGHT)
            Dim s_qt_tot As String = Me.scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
            Dim a_qt_tot As String = Me.scr.getExtraValue(ex_A_QUANT_TOTAL)
            Dim r_qt_tot As String = Me.scr.getExtraValue(ex_R_QUANT_TOTAL)
            Dim s_p_tot As String = Me.scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)
            Dim a_p_tot As String = Me.scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE_TOTAL)
            Dim r_p_tot As String = Me.scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE_TOTAL)
            Dim cellname As String = "Txt_Cell"

            ' Bound detail row c2 is checked and coloured at grid row c2.
            For c2 As Integer = 0 To (Me.DetailsDataDataRowAry.Length - 1)
                With Me.DetailsDataDataRowAry(c2)
                    ' Quantity differences colour cells 14, 16 and 18, price differences cells 9,
                    ' 11 and 13, and weight differences cells 15, 17 and 19.
                    If (.Item(s_qt) <> Me.GetDecimalItem(.Item(a_qt) + .Item(r_qt))) Then
                        Me.GcMultiRow1.Rows(c2).Cells(cellname & "14").Style.ForeColor = Color.Red : Me.GcMultiRow1.Rows(c2).Cells(cellname & "16").Style.ForeColor = Color.Red : Me.GcMultiRow1.Rows(c2).Cells(cellname & "18").Style.ForeColor = Color.Red
                    End If

                    If (.Item(s_p) <> Me.GetDecimalItem(.Item(a_p) + .Item(r_p))) Then
                        Me.GcMultiRow1.Rows(c2).Cells(cellname & "9").Style.ForeColor = Color.Red : Me.GcMultiRow1.Rows(c2).Cells(cellname & "11").Style.ForeColor = Color.Red : Me.GcMultiRow1.Rows(c2).Cells(cellname & "13").Style.ForeColor = Color.Red
                    End If

                    If (.Item(s_wt) <> Me.GetDecimalItem(.Item(a_wt) + .Item(r_wt))) Then
                        Me.GcMultiRow1.Rows(c2).Cells(cellname & "15").Style.ForeColor = Color.Red : Me.GcMultiRow1.Rows(c2).Cells(cellname & "17").Style.ForeColor = Color.Red : Me.GcMultiRow1.Rows(c2).Cells(cellname & "19").Style.ForeColor = Color.Red
                    End If
                End With
            Next

            ' Header totals were already normalised in getListData, so missing totals count as 0.
            ' Quantity differences mark txtTotal1–3 and price differences mark txtTotal4–6.
            With Me.ds1.Tables(Me.DataTBName1).Rows(0)
                If (.Item(s_qt_tot) <> Me.GetDecimalItem(.Item(a_qt_tot) + .Item(r_qt_tot))) Then
                    Me.txtTotal1.ForeColor = Color.Red : Me.txtTotal2.ForeColor = Color.Red : Me.txtTotal3.ForeColor = Color.Red
                End If
                If (.Item(s_p_tot) <> Me.GetDecimalItem(.Item(a_p_tot) + .Item(r_p_tot))) Then
                    Me.txtTotal4.ForeColor = Color.Red : Me.txtTotal5.ForeColor = Color.Red : Me.txtTotal6.ForeColor = Color.Red
                End If
            End With


        Catch ex As Exception
            Throw New Exception("画面制御システムエラー[差異データ設定][" & ex.Message & "]")
        End Try

    End Sub

    ''' <summary>
    ''' Reads SQLID&lt;n&gt; and DBEname&lt;n&gt;, fails if either is empty, appends "2" to the
    ''' SQLID for any flag other than "1", and looks up the engine by name. Example: SQLID2 "Q"
    ''' becomes "Q2".
    ''' </summary>
    Private Sub setDBEngine(ByRef parSQLID As String, ByRef parDBEname As String, ByRef parDBEngine As clsBaseEngine, ByVal strFlg As String)
        Try
            parSQLID = Me.scr.getExtraValue(ex_SQLID & strFlg)
            parDBEname = Me.scr.getExtraValue(ex_DBEname & strFlg)
            If parSQLID = String.Empty Or parDBEname = String.Empty Then
                Throw New Exception("画面制御システムエラー[DBデータ取得][SQLID定義エラー]")
            End If
            parSQLID = parSQLID & IIf(strFlg <> "1", "2", String.Empty)
            parDBEngine = Me.Info.DBECTL.getEngine(parDBEname)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Binds the sorted detail rows to the grid through scr. An empty result only shows a warning,
    ''' and the colouring loop then has no rows to visit.
    ''' </summary>
    Public Overrides Sub setDetailShow(ByVal dataRowNo As Integer)
        Try
            Call Me.scr.setGirdDataBind(Me.DataTBName2, Me.DataSet1.Tables("Table1"), Me.DetailsDataDataRowAry, String.Empty)
            Me.DetailRowNo = dataRowNo

            If Me.DetailsDataDataRowAry.Length <= 0 Then
                MsgBox("予期せぬエラーが発生しました。該当する明細情報が存在しません", MsgBoxStyle.Exclamation, Me.Text)
            End If
        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ表示失敗)[" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Returns DBNull as 0 and parses everything else as a string with the current culture. Text
    ''' that cannot be parsed, Nothing, or any conversion error also gives 0, so "12.5" yields 12.5
    ''' and "abc" yields 0.
    ''' </summary>
    Private Function GetDecimalItem(ByVal obj As Object) As Decimal
        GetDecimalItem = 0.0
        Dim res As Decimal = 0.0
        Try
            If IsDBNull(obj) Then
                GetDecimalItem = 0.0
                Exit Function
            Else
                If Decimal.TryParse(obj, res) = True Then
                    GetDecimalItem = res
                    Exit Function
                Else
                    GetDecimalItem = 0.0
                    Exit Function
                End If
            End If
        Catch ex As Exception
            GetDecimalItem = 0.0
        End Try
    End Function

#End Region

End Class
