' Loads one key's delivery, acceptance and return records, shows their totals and line items
' together, and marks in red where the ship value differs from acceptance plus return. On load,
' MakeInitDisplay builds the screen controller from the screen XML and resolves three SQL IDs and
' database engines. It then calls setDisplayShow, which runs getListData, setListShow,
' getDetailData, setDetailShow, setMRDataGridStyle and setDispStyleDiffData in that order. The key
' number carries three underscore-separated index lists, one per source, and the first
' colon-separated part of the diff type, together with which sets returned rows, picks the base
' source. getListData leaves the header row in ds1 and getDetailData leaves sorted detail rows in
' DetailsDataDataRowAry, and the final colouring step reads both. getJoinData merges two detail
' sets on configured key columns and appends rows that found no match.
Imports GrapeCity.Win.MultiRow
Imports PrivoLia

Public Class FrmV7AcceptCheckDetails
    Inherits GarleDex.frmBaseDetailsMR

    ''' <summary>
    ''' Designer template, captured just before scr.setMultiRow binds the grid and passed to that
    ''' call.
    ''' </summary>
    Private MyDefaultTemplate As Template = Nothing

    ''' <summary>
    ''' Receives only a schema copy of DataSet1 in MakeInitDisplay; the list and detail paths work
    ''' through ds1 and ds2.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Header data from getListData: one table renamed to DataTBName1 whose first row holds the
    ''' totals. setDispStyleDiffData reads that row later, so it must stay filled between the two
    ''' calls.
    ''' </summary>
    Dim ds1 As New DataSet
    ''' <summary>
    ''' Detail data set chosen or merged by getDetailData; its DataTBName2 table feeds
    ''' DetailsDataDataRowAry.
    ''' </summary>
    Dim ds2 As New DataSet

    ''' <summary>
    ''' Only the part before the first colon is read, e.g. "9:x" gives "9"; the values 0, 1, 2, 3
    ''' and 9 steer source selection in getListData and getDetailData.
    ''' </summary>
    Dim DiffType As String = String.Empty
    ''' <summary>
    ''' SQL IDs, engine names and engines for the delivery (1), acceptance (2) and return (3)
    ''' queries; setDBEngine fills each triple by reference and getDetailData reads the IDs and
    ''' engines.
    ''' </summary>
    Dim strSQLID1 As String = String.Empty
    Dim strSQLID2 As String = String.Empty
    Dim strSQLID3 As String = String.Empty
    Dim strDBEname1 As String = String.Empty
    Dim strDBEname2 As String = String.Empty
    Dim strDBEname3 As String = String.Empty
    Dim tmpDBEngine1 As ZenmeRa.clsBaseEngine = Nothing
    Dim tmpDBEngine2 As ZenmeRa.clsBaseEngine = Nothing
    Dim tmpDBEngine3 As ZenmeRa.clsBaseEngine = Nothing

    ''' <summary>
    ''' Builds the SELECT text from a SQL definition row in getDetailData.
    ''' </summary>
    Private SQLEdit As New ZenmeRa.clsSQLEdit

    ''' <summary>
    ''' strKeyNo goes to the base constructor and strDiffType is kept in DiffType; no data is read
    ''' until OnLoad.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal strKeyNo As String, ByVal strDiffType As String)
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        MyBase.New(paraInfo, strKeyNo)

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitializeComponent()

        ' Also names the screen definition file: MakeInitDisplay reads
        ' DISP_FrmV7AcceptCheckDetails.xml under Info.DIR_CHAIN_XML.
        DISPLAY_ID = "DISP_FrmV7AcceptCheckDetails"
        DISPLAY_NAME = "AcceptCheckDetails"
        DiffType = strDiffType
    End Sub

    ''' <summary>
    ''' 画面起動時イベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Any failure while building the screen is shown with its message and stack trace, and the
        ' form is then disposed rather than displayed.
        Try
            MakeInitDisplay()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 画面初期表示を行う<br/>
    ''' </summary>
    ''' <remarks>画面初期表示を行う</remarks>
    Public Overrides Sub MakeInitDisplay()
        ' Order matters: scr must exist before any getExtraValue lookup, and the three setDBEngine
        ' calls must finish before setDisplayShow, because getDetailData uses the SQL IDs and
        ' engines they set.
        Try
            'スキーマの構造だけコピーする
            ds = DataSet1.Clone()

            Dim objX As New GarleDex.clsScreenXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            objX.readXML()

            '画面制御クラスの初期化
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            ' Uses the same XML path as objX; scr supplies the title, the control properties and
            ' every getExtraValue lookup the data methods use.
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            '画面のタイトル設定
            Me.Text = scr.getMyTitle()

            'コントロールの表示・非表示処理、使用する項目のみENABLEにする
            Dim objGrpB As GroupBox
            objGrpB = Me.grpWhere
            scr.setGroupBoxAllObjectProperty(objGrpB, False)
            Me.grpWhere = objGrpB
            Dim objGrpL As GroupBox
            objGrpL = Me.grpList
            scr.setGroupBoxAllObjectProperty(objGrpL, False)
            Me.grpList = objGrpL
            Dim objGrpD As GroupBox
            objGrpD = Me.grpDetails
            scr.setGroupBoxAllObjectProperty(objGrpD, True)
            Me.grpDetails = objGrpD
            scr.setSimpleObjectProperty(Me.cboKeyNo)
            scr.setSimpleObjectProperty(Me.lblKeyNo)

            'コンボボックスの内容を設定
            setComboWhereGroup()

            setListObject2Collection()

            'DBEngine1のSQLID,DB名称を取得し、DBECTLクラスにてDBEngineを取得
            setDBEngine(strSQLID1, strDBEname1, tmpDBEngine1, 1)

            '予備①
            setDBEngine(strSQLID2, strDBEname2, tmpDBEngine2, 2)

            '予備②
            setDBEngine(strSQLID3, strDBEname3, tmpDBEngine3, 3)

            'ツールバーボタンの制御
            setToolButton()

            ' The template is taken here, after the engines are resolved, and scr.setMultiRow
            ' binds the grid to DataSet1's first table before setDisplayShow loads any data.
            MyDefaultTemplate = GcMultiRow1.Template
            scr.setMultiRow(GcMultiRow1, MyDefaultTemplate, DataSet1.Tables(0), Me.DataTBName2, String.Empty)

            '画面に初期表示する
            setDisplayShow()

            '次・前ボタンを使用不可にする処理、リストボックスモードによって処理判定
            Me.setBackNextButtonVisible(False)
            Me.setCboWhereVisible(False)

            '画面キーHIDDENシフト
            cboKeyNo.Visible = False

            '画面キー再表示
            txtKeyNo.Text = cboKeyNo.Text
            ' The key is shown in txtKeyNo while cboKeyNo is hidden; the combo itself stays
            ' registered in ListObjCollection.
            txtKeyNo.BackColor = Color.White

            Me.setRecButtonEnabled(False)
            Me.setRecButtonVisible(False)

            '履歴に残す
            Info.setProcHistory(Me.Text, "画面開始", 0)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Collects the list group's controls plus the hidden key combo and the six total boxes;
    ''' setDispStyleDiffData reddens txtTotal1 to 3 for quantity-total differences and txtTotal4 to
    ''' 6 for amount-total differences.
    ''' </summary>
    Public Overrides Sub setListObject2Collection()
        Try
            scr.setCollectionInGroupBox(ListObjCollection, grpList)
            ListObjCollection.Add(Me.cboKeyNo, Me.cboKeyNo.Name)
            ListObjCollection.Add(Me.txtTotal1, Me.txtTotal1.Name)
            ListObjCollection.Add(Me.txtTotal2, Me.txtTotal2.Name)
            ListObjCollection.Add(Me.txtTotal3, Me.txtTotal3.Name)
            ListObjCollection.Add(Me.txtTotal4, Me.txtTotal4.Name)
            ListObjCollection.Add(Me.txtTotal5, Me.txtTotal5.Name)
            ListObjCollection.Add(Me.txtTotal6, Me.txtTotal6.Name)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' getDetailData's rows are bound by setDetailShow before setMRDataGridStyle draws the row
    ''' borders. setDispStyleDiffData runs last because it needs ds1 from getListData,
    ''' DetailsDataDataRowAry from getDetailData and the bound grid rows.
    ''' </summary>
    Public Overrides Sub setDisplayShow()
        Try
            getListData()

            setListShow()

            getDetailData()

            '１行目のデータを表示する
            setDetailShow(0)

            setMRDataGridStyle()

            'Pass差異情報により、情報を表示する
            setDispStyleDiffData()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Draws blue top and bottom lines, with line style value 6, on one grid row per row of
    ''' DataSet1's Table1, so the grid must hold at least that many rows. Then it enables the list
    ''' and detail groups and toolbar button B.
    ''' </summary>
    Private Sub setMRDataGridStyle()
        Try
            Dim i_cnt As Integer = 0

            Dim tmpBorderAll As New GrapeCity.Win.MultiRow.Border
            tmpBorderAll.Top = New GrapeCity.Win.MultiRow.Line(CType(6, GrapeCity.Win.MultiRow.LineStyle), Color.Blue)
            tmpBorderAll.Bottom = New GrapeCity.Win.MultiRow.Line(CType(6, GrapeCity.Win.MultiRow.LineStyle), Color.Blue)
            For Each row1 As DataRow In DataSet1.Tables("Table1").Rows
                GcMultiRow1.Rows(i_cnt).Border = tmpBorderAll
                i_cnt = i_cnt + 1
            Next

            grpList.Enabled = True
            grpDetails.Enabled = True
            toolbtnB.Enabled = True

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' DBよりLISTに表示するデータを取得する処理<br/>
    ''' </summary>
    ''' <remarks>DBよりLISTに表示するデータを取得する処理</remarks>
    Public Overrides Sub getListData()
        ' Builds the single header row. Each underscore part of the key number is a label, a colon
        ' and a comma list of indexes, and only the first index of each list is used here. Each
        ' source is queried, one becomes ds1 according to the diff type and row counts, totals
        ' from the other two are copied in, and the table goes to scr as DataTBName1.
        Try
            Dim ds_Ord As New DataSet
            Dim ds_Acpt As New DataSet
            Dim ds_Rtn As New DataSet

            ' tmpColNms names the four total columns added to ds1 and filled from the other
            ' sources; tmpRetNms names the two totals ds1 already carries from its own source.
            ' Both sets become decimals at the end.
            Dim tmpColNms(3) As String
            Dim tmpRetNms(1) As String
            Dim strTableNo As String = scr.getExtraValue(ex_INDEX)
            Dim strAcceptType As String = scr.getExtraValue(ex_ACCEPT_TYPE)
            Dim strTradeNumber As String = scr.getExtraValue(ex_TRADE_NUMBER)
            Dim strAddTradeNumber As String = scr.getExtraValue(ex_ADD_TRADE_NUMBER)
            Dim strAQuantTotal As String = scr.getExtraValue(ex_A_QUANT_TOTAL)
            Dim strRQuantTotal As String = scr.getExtraValue(ex_R_QUANT_TOTAL)
            Dim strAAmountOriginalPriceTotal As String = scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE_TOTAL)
            Dim strRAmountOriginalPriceTotal As String = scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE_TOTAL)

            Dim paraHash As New WeldeVio.IT2EXHashTable

            Dim strInt As String = DiffType.Split(":")(0)

            Dim strIndexes() As String = Nothing

            '########納品情報WHERE句設定
            strIndexes = KeyNo.Split("_")(0).Split(":")(1).Split(",")
            ' For KeyNo "O:101,102_A:201_R:" the delivery part yields "101" and 102 is ignored,
            ' while the return part yields "", which is sent as the text NULL. Unlike the two
            ' queries below, the delivery where hash carries no chain or user code.
            scr.setDBWhereHash(scr.getExtraValue("TBLNM_INT_4") & strTableNo, 0, IIf(strIndexes(0).Equals(String.Empty), "NULL", strIndexes(0)), paraHash, "")
            '########納品情報SQL作成&実行 
            scr.setSingleDBData("ORD", paraHash)
            scr.getSingleDBDataSet(ds_Ord, "ORD")

            '########仕入情報WHERE句設定
            strIndexes = Nothing
            strIndexes = KeyNo.Split("_")(1).Split(":")(1).Split(",")
            paraHash.Clear()
            ' Acceptance and return lookups are limited to the current chain and user codes, keyed
            ' by table prefix plus column name.
            paraHash.Add(scr.getExtraValue("TBLNM_INT_5") & scr.getExtraValue(ex_CHAIN_CD), Info.CHAIN_CODE)
            paraHash.Add(scr.getExtraValue("TBLNM_INT_5") & scr.getExtraValue(ex_USER_CD), Info.USER_CODE)
            ' Info.CHAIN_TRADENO_NEW_OR_BASE picks the query: 0 runs ACCPT and 1 runs
            ' ACCPT_KEY_TRADE_NO. The same flag later decides whether total columns carry the
            ' suffix 1 or 2.
            scr.setDBWhereHash(scr.getExtraValue("TBLNM_INT_5") & strTableNo, 0, IIf(strIndexes(0).Equals(String.Empty), "NULL", strIndexes(0)), paraHash, "")
            '########仕入情報SQL作成&実行 
            If Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                'ACCEPTの処理
                scr.setSingleDBData("ACCPT", paraHash)
                scr.getSingleDBDataSet(ds_Acpt, "ACCPT")
            ElseIf Info.CHAIN_TRADENO_NEW_OR_BASE = 1 Then
                'ACCEPT_KEY_TRADE_NO(共通KeyのTradeNumberを取得するため、専用のSQL)の処理
                scr.setSingleDBData("ACCPT_KEY_TRADE_NO", paraHash)
                scr.getSingleDBDataSet(ds_Acpt, "ACCPT_KEY_TRADE_NO")
            End If

            '########返品情報WHERE句設定
            strIndexes = Nothing
            strIndexes = KeyNo.Split("_")(2).Split(":")(1).Split(",")
            paraHash.Clear()
            paraHash.Add(scr.getExtraValue("TBLNM_INT_6") & scr.getExtraValue(ex_CHAIN_CD), Info.CHAIN_CODE)
            paraHash.Add(scr.getExtraValue("TBLNM_INT_6") & scr.getExtraValue(ex_USER_CD), Info.USER_CODE)
            scr.setDBWhereHash(scr.getExtraValue("TBLNM_INT_6") & strTableNo, 0, IIf(strIndexes(0).Equals(String.Empty), "NULL", strIndexes(0)), paraHash, "")
            '########返品情報SQL作成&実行 
            If Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                'RETURNの処理
                scr.setSingleDBData("RTN", paraHash)
                scr.getSingleDBDataSet(ds_Rtn, "RTN")
            ElseIf Info.CHAIN_TRADENO_NEW_OR_BASE = 1 Then
                'RTN_KEY_TRADE_NO(共通KeyのTradeNumberを取得するため、専用のSQL)の処理
                scr.setSingleDBData("RTN_KEY_TRADE_NO", paraHash)
                scr.getSingleDBDataSet(ds_Rtn, "RTN_KEY_TRADE_NO")
            End If

            ' Acceptance becomes the base when the type is 0 or 9 and acceptance rows exist, when
            ' the type is 2, or when only acceptance rows came back. Its own totals are the
            ' acceptance totals, and ship and return totals are added.
            If (strInt = "0" And ds_Acpt.Tables(0).Rows.Count > 0) Or (strInt = "9" And ds_Acpt.Tables(0).Rows.Count > 0) _
                Or strInt = "2" Or _
                   (ds_Ord.Tables(0).Rows.Count = 0 And ds_Acpt.Tables(0).Rows.Count > 0 And ds_Rtn.Tables(0).Rows.Count = 0) Then
                ds1 = ds_Acpt.Copy
                tmpColNms(0) = scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
                tmpColNms(1) = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)
                tmpColNms(2) = scr.getExtraValue(ex_R_QUANT_TOTAL)
                tmpColNms(3) = scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE_TOTAL)

                tmpRetNms(0) = scr.getExtraValue(ex_A_QUANT_TOTAL)
                tmpRetNms(1) = scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE_TOTAL)

                ' In mode 0, when the first acceptance row's accept-type column equals 1, the
                ' trade number column is dropped and the add trade number column takes its name,
                ' leaving one trade number column.
                If Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                    If ds1.Tables(0).Rows(0).Item(strAcceptType) = 1 Then
                        ds1.Tables(0).Columns.Remove(strTradeNumber)
                        ds1.Tables(0).Columns(strAddTradeNumber).ColumnName = strTradeNumber
                    End If

                    ' The queries return totals with a mode suffix, e.g. the acceptance quantity
                    ' total name plus "1" in mode 0 or "2" in mode 1. Renaming them to the plain
                    ' names lets tmpColNms and tmpRetNms, which hold plain names, find them.
                    ds1.Tables(0).Columns(strAQuantTotal & "1").ColumnName = strAQuantTotal
                    ds1.Tables(0).Columns(strAAmountOriginalPriceTotal & "1").ColumnName = strAAmountOriginalPriceTotal

                    ' Return totals are renamed as well, because the copy further down reads
                    ' ds_Rtn by the plain names in tmpColNms(2) and tmpColNms(3).
                    If ds_Rtn.Tables(0).Rows.Count > 0 Then
                        ds_Rtn.Tables(0).Columns(strRQuantTotal & "1").ColumnName = strRQuantTotal
                        ds_Rtn.Tables(0).Columns(strRAmountOriginalPriceTotal & "1").ColumnName = strRAmountOriginalPriceTotal
                    End If
                Else
                    ds1.Tables(0).Columns(strAQuantTotal & "2").ColumnName = strAQuantTotal
                    ds1.Tables(0).Columns(strAAmountOriginalPriceTotal & "2").ColumnName = strAAmountOriginalPriceTotal

                    If ds_Rtn.Tables(0).Rows.Count > 0 Then
                        ds_Rtn.Tables(0).Columns(strRQuantTotal & "2").ColumnName = strRQuantTotal
                        ds_Rtn.Tables(0).Columns(strRAmountOriginalPriceTotal & "2").ColumnName = strRAmountOriginalPriceTotal
                    End If
                End If

            ElseIf strInt = "1" Or _
                   (strInt = "0" And (ds_Acpt.Tables(0).Rows.Count = 0 And ds_Ord.Tables(0).Rows.Count > 0)) Or _
                   (strInt = "9" And (ds_Acpt.Tables(0).Rows.Count = 0 And ds_Ord.Tables(0).Rows.Count > 0)) Or _
                   (ds_Ord.Tables(0).Rows.Count > 0 And ds_Acpt.Tables(0).Rows.Count = 0 And ds_Rtn.Tables(0).Rows.Count = 0) Then
                ' Delivery is the base for type 1, for type 0 or 9 with delivery rows but no
                ' acceptance rows, or when only delivery rows exist. Acceptance and return totals
                ' are added, and the ship totals are its own.
                ds1 = ds_Ord.Copy
                tmpColNms(0) = scr.getExtraValue(ex_A_QUANT_TOTAL)
                tmpColNms(1) = scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE_TOTAL)
                tmpColNms(2) = scr.getExtraValue(ex_R_QUANT_TOTAL)
                tmpColNms(3) = scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE_TOTAL)

                tmpRetNms(0) = scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
                tmpRetNms(1) = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)

                ' The delivery columns are not renamed; only the return set's suffixed totals are
                ' renamed, for the copy below.
                If ds_Rtn.Tables(0).Rows.Count > 0 Then
                    If Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                        ds_Rtn.Tables(0).Columns(strRQuantTotal & "1").ColumnName = strRQuantTotal
                        ds_Rtn.Tables(0).Columns(strRAmountOriginalPriceTotal & "1").ColumnName = strRAmountOriginalPriceTotal
                    Else
                        ds_Rtn.Tables(0).Columns(strRQuantTotal & "2").ColumnName = strRQuantTotal
                        ds_Rtn.Tables(0).Columns(strRAmountOriginalPriceTotal & "2").ColumnName = strRAmountOriginalPriceTotal
                    End If
                End If

            ElseIf strInt = "3" Or _
                   (ds_Ord.Tables(0).Rows.Count = 0 And ds_Acpt.Tables(0).Rows.Count = 0 And ds_Rtn.Tables(0).Rows.Count > 0) Then
                ' Return is the base for type 3 or when only return rows exist; ship and
                ' acceptance totals are added.
                ds1 = ds_Rtn.Copy
                tmpColNms(0) = scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
                tmpColNms(1) = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)
                tmpColNms(2) = scr.getExtraValue(ex_A_QUANT_TOTAL)
                tmpColNms(3) = scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE_TOTAL)

                tmpRetNms(0) = scr.getExtraValue(ex_R_QUANT_TOTAL)
                tmpRetNms(1) = scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE_TOTAL)

                ' In mode 0 the return set swaps its add trade number column in for the trade
                ' number column without any accept-type test.
                If Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                    ds1.Tables(0).Columns.Remove(strTradeNumber)
                    ds1.Tables(0).Columns(strAddTradeNumber).ColumnName = strTradeNumber
                    ds1.Tables(0).Columns(strRQuantTotal & "1").ColumnName = strRQuantTotal
                    ds1.Tables(0).Columns(strRAmountOriginalPriceTotal & "1").ColumnName = strRAmountOriginalPriceTotal
                Else
                    ds1.Tables(0).Columns(strRQuantTotal & "2").ColumnName = strRQuantTotal
                    ds1.Tables(0).Columns(strRAmountOriginalPriceTotal & "2").ColumnName = strRAmountOriginalPriceTotal
                End If

            End If

            '###画面にデータを設定
            If ds1.Tables(0).Rows.Count > 0 Then

                ' The base table is renamed to DataTBName1, and the four added total columns are
                ' created as Decimal and stay empty until filled.
                ds1.Tables(0).TableName = Me.DataTBName1
                For Each tmpColNm As String In tmpColNms
                    ds1.Tables(Me.DataTBName1).Columns.Add(New DataColumn(tmpColNm, GetType(Decimal)))
                Next

                ' Totals are copied from other sources only for types 0 and 9, or type 2 with
                ' return rows. Otherwise the added columns stay DBNull and become 0 below.
                If strInt = "0" Or strInt = "9" Or (strInt = "2" And ds_Rtn.Tables(0).Rows.Count > 0) Then

                    If ds_Acpt.Tables(0).Rows.Count > 0 Then

                        ' With acceptance as base, indexes 0 and 1 (ship totals) come from the
                        ' first delivery row and indexes 2 and 3 (return totals) from the first
                        ' return row, each only when that set has rows. Example: a delivery ship
                        ' quantity of 10 and a return quantity of 3 sit next to an acceptance
                        ' quantity of 7.
                        For i As Integer = 0 To 3
                            If i < 2 And ds_Ord.Tables(0).Rows.Count > 0 Then
                                ds1.Tables(Me.DataTBName1).Rows(0).Item(tmpColNms(i)) = ds_Ord.Tables(0).Rows(0).Item(tmpColNms(i))
                            ElseIf i > 1 And ds_Rtn.Tables(0).Rows.Count > 0 Then
                                ds1.Tables(Me.DataTBName1).Rows(0).Item(tmpColNms(i)) = ds_Rtn.Tables(0).Rows(0).Item(tmpColNms(i))
                            End If
                        Next

                    ElseIf ds_Acpt.Tables(0).Rows.Count = 0 And ds_Ord.Tables(0).Rows.Count > 0 And ds_Rtn.Tables(0).Rows.Count > 0 Then
                        ' With no acceptance rows, delivery is the base and only the return totals
                        ' at indexes 2 and 3 are copied; the acceptance totals at 0 and 1 stay
                        ' empty.
                        For i As Integer = 2 To 3
                            ds1.Tables(Me.DataTBName1).Rows(0).Item(tmpColNms(i)) = ds_Rtn.Tables(0).Rows(0).Item(tmpColNms(i))
                        Next
                    End If
                End If
            Else
                ' A header with no rows is an error; the outer Catch wraps this message again.
                Throw New Exception("予期せぬエラーが発生しました。該当する明細情報が存在しません")
            End If

            ' DBNull or non-numeric totals become 0, so the header sums compared in
            ' setDispStyleDiffData are numbers; e.g. an added return total left empty becomes 0.
            For Each tmpColNm As String In tmpColNms
                ds1.Tables(Me.DataTBName1).Rows(0).Item(tmpColNm) = GetDecimalItem(ds1.Tables(Me.DataTBName1).Rows(0).Item(tmpColNm))
            Next

            For Each tmpRetNm As String In tmpRetNms
                ds1.Tables(Me.DataTBName1).Rows(0).Item(tmpRetNm) = GetDecimalItem(ds1.Tables(Me.DataTBName1).Rows(0).Item(tmpRetNm))
            Next

            ' The full key number is kept in the header row as INDEXES before the table is handed
            ' to scr.
            ds1.Tables(Me.DataTBName1).Columns.Add("INDEXES", GetType(String))
            ds1.Tables(Me.DataTBName1).Rows(0).Item("INDEXES") = KeyNo
            scr.setGroupDBDataSet(ds1, Me.DataTBName1)

        Catch ex As Exception
            ' Any failure, including a key number with fewer than three underscore parts, surfaces
            ' as one wrapped message.
            Throw New Exception("画面制御システムエラー[DBデータ取得][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' DBより　明細表示データを取得する処理<br/>
    ''' </summary>
    ''' <remarks>DBより　明細表示データを取得する処理</remarks>
    Public Overrides Sub getDetailData()
        ' Runs the delivery, acceptance and return queries, each with every index from its key
        ' part. It then picks or merges the results by diff type, adds the columns the grid
        ' expects, turns the common columns into decimals and stores the rows sorted by the
        ' configured order columns.
        Try

            Dim ds_Ord As New DataSet
            Dim ds_Acpt As New DataSet
            Dim ds_Rtn As New DataSet

            Dim tmpDs As New DataSet

            Dim tmpColNms(6) As String
            Dim strGroupColStr() As String
            ' Comma-separated common column names from the screen XML, normalised for every detail
            ' row at the end.
            strGroupColStr = scr.getExtraValue(ex_COMMON_COLS).Split(",")

            Dim strInt As String = DiffType.Split(":")(0)

            '### 取得する納品、仕入、返品情報のSELECT文を作成
            For i As Integer = 1 To 3

                Dim paraHash As New WeldeVio.IT2EXHashTable
                Dim paraWhereHash As New WeldeVio.IT2EXHashTable

                Dim sqlstr As String = String.Empty
                Dim strSQLID As String = String.Empty
                Dim strIndexes As String = String.Empty

                Dim tmpDBEngine As ZenmeRa.clsBaseEngine = Nothing

                If i = 1 Then

                    strSQLID = strSQLID1
                    tmpDBEngine = tmpDBEngine1

                    'WHERE項目のテーブル指定　見積、納品、仕入、返品
                    paraWhereHash.Add(scr.getExtraValue(ex_TBLNM_INT & i.ToString) & scr.getExtraValue(ex_CHAIN_CD), Info.CHAIN_CODE)
                    ' Only the delivery query gets chain and user code as where-hash items; the
                    ' other two get them by placeholder replacement below.
                    paraWhereHash.Add(scr.getExtraValue(ex_TBLNM_INT & i.ToString) & scr.getExtraValue(ex_USER_CD), Info.USER_CODE)

                ElseIf i = 2 Then

                    strSQLID = strSQLID2
                    tmpDBEngine = tmpDBEngine2

                ElseIf i = 3 Then

                    strSQLID = strSQLID3
                    tmpDBEngine = tmpDBEngine3

                End If

                ' Each index is single-quoted and embedded quotes are doubled, so the part
                ' "O:101,102" becomes '101','102'.
                strIndexes = "'" & _
                             KeyNo.Split("_")(i - 1).Split(":")(1).Replace("'", "''").Replace(",", "','") & _
                             "'"

                Dim tmpDr As DataRow = Nothing
                ' The engine looks up the SQL definition row for the ID; IDs 2 and 3 already carry
                ' the "2" suffix added by setDBEngine.
                If tmpDBEngine.makeDataRowSelect(tmpDr, strSQLID) = False Then
                    Throw New Exception("画面制御システムエラー[DBデータ取得][" & tmpDBEngine.ERR_MSG & "]")
                End If

                If i = 1 Then
                    ' The delivery query filters with an IN list on the table prefix plus the
                    ' index column.
                    sqlstr = SQLEdit.makeSQLSelect(tmpDr, paraHash, paraWhereHash, _
                                                    "WHERE " & scr.getExtraValue(ex_TBLNM_INT & i.ToString) & scr.getExtraValue(ex_INDEX) & " IN(" & strIndexes & ")")
                ElseIf i > 1 Then
                    ' Acceptance and return SQL is built with no parameters; then @pIndexes,
                    ' @pChainCode and @pUserCode in the text are replaced with the quoted index
                    ' list and the current codes.
                    sqlstr = SQLEdit.makeSQLSelect(tmpDr, paraHash, paraHash, "")
                    sqlstr = sqlstr.Replace("@pIndexes", strIndexes)
                    sqlstr = sqlstr.Replace("@pChainCode", Info.CHAIN_CODE)
                    sqlstr = sqlstr.Replace("@pUserCode", Info.USER_CODE)
                End If

                If String.IsNullOrEmpty(sqlstr) Then
                    Throw New Exception("画面制御システムエラー[SQL作成失敗][" & tmpDBEngine.ERR_MSG & "]")
                End If

                ' The result goes to ds_Ord, ds_Acpt or ds_Rtn for i = 1, 2 or 3, each under
                ' DataTBName2.
                If tmpDBEngine.getDataDataSet(IIf(i = 1, ds_Ord, IIf(i = 2, ds_Acpt, ds_Rtn)), Me.DataTBName2, sqlstr) = False Then
                    Throw New Exception("画面制御システムエラー[SQL実行失敗][" & tmpDBEngine.ERR_MSG & "]")
                End If

            Next

            ' And binds tighter than Or, so this reads 0, or 2, or (9 with acceptance rows): types
            ' 0 and 2 enter even when acceptance is empty. The six names are the ship and return
            ' columns that acceptance rows lack, and index 6 stays Nothing.
            If strInt = "0" Or strInt = "2" Or strInt = "9" And _
               ds_Acpt.Tables(Me.DataTBName2).Rows.Count > 0 Then

                ds2 = ds_Acpt

                tmpColNms(0) = scr.getExtraValue(ex_SHIP_WEIGHT)
                tmpColNms(1) = scr.getExtraValue(ex_RETURN_WEIGHT)
                tmpColNms(2) = scr.getExtraValue(ex_SHIP_QUANT)
                tmpColNms(3) = scr.getExtraValue(ex_RET_QUANT)
                tmpColNms(4) = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE)
                tmpColNms(5) = scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE)

            ElseIf strInt = "1" Or _
                   (strInt = "9" And _
                    ds_Acpt.Tables(Me.DataTBName2).Rows.Count = 0 And ds_Ord.Tables(Me.DataTBName2).Rows.Count > 0) Then

                ' Delivery rows lack the acceptance, return and reason-code columns, so these
                ' seven are named for adding.
                ds2 = ds_Ord

                tmpColNms(0) = scr.getExtraValue(ex_ACCEPT_WEIGHT)
                tmpColNms(1) = scr.getExtraValue(ex_RETURN_WEIGHT)
                tmpColNms(2) = scr.getExtraValue(ex_ACCEPT_QUANT)
                tmpColNms(3) = scr.getExtraValue(ex_RET_QUANT)
                tmpColNms(4) = scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE)
                tmpColNms(5) = scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE)
                tmpColNms(6) = scr.getExtraValue(ex_CORRECT_REASON_CD)

            ElseIf strInt = "3" Then

                ' Return rows lack the ship and acceptance columns plus the reason code.
                ds2 = ds_Rtn

                tmpColNms(0) = scr.getExtraValue(ex_SHIP_WEIGHT)
                tmpColNms(1) = scr.getExtraValue(ex_ACCEPT_WEIGHT)
                tmpColNms(2) = scr.getExtraValue(ex_SHIP_QUANT)
                tmpColNms(3) = scr.getExtraValue(ex_ACCEPT_QUANT)
                tmpColNms(4) = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE)
                tmpColNms(5) = scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE)
                tmpColNms(6) = scr.getExtraValue(ex_CORRECT_REASON_CD)
            End If

            ' For types 0 and 9, and type 2 with return rows, the sources are merged: returns into
            ' delivery first, then that result into acceptance.
            If strInt = "0" Or strInt = "9" Or _
               (strInt = "2" And ds_Rtn.Tables(Me.DataTBName2).Rows.Count > 0) Then

                Dim tmpColNms2(2) As String
                tmpColNms2(0) = scr.getExtraValue(ex_RETURN_WEIGHT)
                tmpColNms2(1) = scr.getExtraValue(ex_RET_QUANT)
                tmpColNms2(2) = scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE)

                ds2 = New DataSet
                ' getJoinData changes ds_Ord in place by adding the three return columns, filling
                ' matched rows and appending unmatched return rows, so tmpDs is that same set.
                tmpDs = getJoinData(ds_Ord, ds_Rtn, tmpColNms2)


                If ds_Acpt.Tables(Me.DataTBName2).Rows.Count > 0 Then
                    ' Acceptance rows take their ship and return values from the
                    ' delivery-plus-return merge, and merged rows that found no match are
                    ' appended.
                    ds2 = getJoinData(ds_Acpt, tmpDs, tmpColNms)
                Else
                    ds2 = tmpDs

                    ' With no acceptance rows the merged delivery set is shown, so the acceptance
                    ' and reason-code columns are added empty for the grid.
                    ds2.Tables(Me.DataTBName2).Columns.Add(scr.getExtraValue(ex_ACCEPT_WEIGHT), GetType(Decimal))
                    ds2.Tables(Me.DataTBName2).Columns.Add(scr.getExtraValue(ex_ACCEPT_QUANT), GetType(Decimal))
                    ds2.Tables(Me.DataTBName2).Columns.Add(scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE), GetType(Decimal))
                    ds2.Tables(Me.DataTBName2).Columns.Add(scr.getExtraValue(ex_CORRECT_REASON_CD), GetType(String))
                End If

            Else
                ' In the other cases the chosen set is shown unmerged, with the named columns
                ' added empty; index 6, when named, is a String column and the rest are Decimal.
                For i As Integer = 0 To tmpColNms.Length - 1
                    If IsNothing(tmpColNms(i)) = False Then
                        ds2.Tables(Me.DataTBName2).Columns.Add(New DataColumn(tmpColNms(i), IIf(i = 6, GetType(String), GetType(Decimal))))
                    End If
                Next
            End If

            ' Each detail row's common columns are rewritten through GetDecimalItem, turning
            ' DBNull or unparsable values into 0.
            For i As Integer = 0 To ds2.Tables(Me.DataTBName2).Rows.Count - 1
                For ii As Integer = 0 To strGroupColStr.Length - 1
                    ds2.Tables(Me.DataTBName2).Rows(i).Item(strGroupColStr(ii)) = GetDecimalItem(ds2.Tables(Me.DataTBName2).Rows(i).Item(strGroupColStr(ii)))
                Next
            Next

            ' The empty filter selects all rows, sorted by the order columns from the screen XML.
            Me.DetailsDataDataRowAry = ds2.Tables(Me.DataTBName2).Select(String.Empty, scr.getExtraValue(ex_ORDER_COLS))

        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ取得失敗)[" & ex.Message & "]")

        End Try
    End Sub

    ''' <summary>
    ''' Merges tmpDs2 into tmpDs1's DataTBName2 table and returns tmpDs1 itself. Rows match when
    ''' every key column from the screen XML has equal text, a row with one match takes that match's
    ''' tmpColNms values, and tmpDs2 rows with no match are appended.
    ''' </summary>
    Private Function getJoinData(ByVal tmpDs1 As DataSet, ByVal tmpDs2 As DataSet, ByVal tmpColNms() As String) As DataSet
        Try
            Dim tmpColiStr() As String
            tmpColiStr = scr.getExtraValue(ex_KEY_COLS).Split(",")

            ' dTbl is tmpDs1's own table, so the columns and rows added here change the caller's
            ' set.
            Dim dTbl As DataTable = tmpDs1.Tables(DataTBName2)
            For i As Integer = 0 To tmpColNms.Length - 1
                If IsNothing(tmpColNms(i)) = False Then
                    dTbl.Columns.Add(New DataColumn(tmpColNms(i), IIf(i = 6, GetType(String), GetType(Decimal))))
                End If
            Next

            ' When both sets are empty nothing is merged, but the columns have already been added.
            If dTbl.Rows.Count > 0 Or tmpDs2.Tables(DataTBName2).Rows.Count > 0 Then

                Dim dRow As DataRow() = Nothing
                Dim tmpWhereStr As String = String.Empty
                Dim iChgRow As Integer = 0
                Dim iChgFlgRow As Integer = 0

                ' Flg is added to tmpDs2's first table and marks matched rows so the unmatched
                ' ones can be found after the loop; the column stays on tmpDs2.
                Dim objColTmp As New DataColumn("Flg", GetType(Integer))
                tmpDs2.Tables(0).Columns.Add(objColTmp)

                ' Rows are walked from last to first, and the bound is fixed at the starting
                ' count, so rows appended during the loop are not visited.
                For i As Integer = dTbl.Rows.Count - 1 To 0 Step -1

                    ' Builds a filter such as KEY1 = 'A' and KEY2 = '7' from this row's key
                    ' values; tmpWhereStr is cleared after each row.
                    For i2 As Integer = 0 To tmpColiStr.Length - 1
                        tmpWhereStr += tmpColiStr(i2) + " = '" + dTbl.Rows(i).Item(tmpColiStr(i2))

                        If i2 <> tmpColiStr.Length - 1 Then
                            tmpWhereStr += "' and "
                        Else
                            tmpWhereStr += "'"
                        End If
                    Next

                    dRow = tmpDs2.Tables(Me.DataTBName2).Select(tmpWhereStr)
                    iChgRow = i
                    For i2 As Integer = 0 To dRow.Length - 1

                        If i2 <> dRow.Length - 1 Then
                            dTbl.ImportRow(dTbl.Rows(i))
                            Array.Copy(dTbl.Rows(i).ItemArray, dTbl.Rows(dTbl.Rows.Count - 1).ItemArray, dTbl.Rows(i).ItemArray.Length)

                            iChgRow = dTbl.Rows.Count - 1
                        End If

                        dTbl.Rows(iChgRow).Item(tmpColNms(0)) = dRow(i2).Item(tmpColNms(0))
                        dTbl.Rows(iChgRow).Item(tmpColNms(1)) = dRow(i2).Item(tmpColNms(1))
                        dTbl.Rows(iChgRow).Item(tmpColNms(2)) = dRow(i2).Item(tmpColNms(2))

                        ' Only the seven-name lists fill indexes 3 to 5; the three-name return
                        ' list stops after index 2. Index 6 is copied only when named, and the
                        ' acceptance branch leaves it Nothing.
                        If tmpColNms.Length > 3 Then
                            dTbl.Rows(iChgRow).Item(tmpColNms(3)) = dRow(i2).Item(tmpColNms(3))
                            dTbl.Rows(iChgRow).Item(tmpColNms(4)) = dRow(i2).Item(tmpColNms(4))
                            dTbl.Rows(iChgRow).Item(tmpColNms(5)) = dRow(i2).Item(tmpColNms(5))
                            If String.IsNullOrEmpty(tmpColNms(6)) = False Then
                                dTbl.Rows(iChgRow).Item(tmpColNms(6)) = dRow(i2).Item(tmpColNms(6))

                            End If
                        End If

                        ' Each matched tmpDs2 row is flagged 1 so it is not appended again later.
                        iChgFlgRow = tmpDs2.Tables(0).Rows.IndexOf(dRow(i2))
                        tmpDs2.Tables(0).Rows(iChgFlgRow).Item("Flg") = 1
                    Next

                    dRow = Nothing
                    tmpWhereStr = String.Empty
                Next

                ' Rows never matched keep a null Flg and are imported into dTbl; e.g. a return row
                ' whose keys match no delivery row shows up as its own row.
                dRow = tmpDs2.Tables(Me.DataTBName2).Select("Flg is null")

                For Each drNoCheck As DataRow In dRow
                    dTbl.ImportRow(drNoCheck)
                Next

            End If

            dTbl = Nothing
            ' tmpDs1 is returned; setting dTbl to Nothing only drops the local reference.
            getJoinData = tmpDs1

        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ取得失敗)[" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Colours differences after the grid is bound. Each check compares a ship value with the
    ''' acceptance value plus the return value through GetDecimalItem, first for the detail rows and
    ''' then for the header totals in ds1.
    ''' </summary>
    Private Sub setDispStyleDiffData()
        Try
            Dim tmpShipQuant As String = scr.getExtraValue(ex_SHIP_QUANT)
            Dim tmpAcceptQuant As String = scr.getExtraValue(ex_ACCEPT_QUANT)
            Dim tmpRetQuant As String = scr.getExtraValue(ex_RET_QUANT)
            Dim tmpShipAmount As String = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE)
            Dim tmpAcceptAmount As String = scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE)
            Dim tmpRetAmount As String = scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE)
            Dim tmpShipWeigth As String = scr.getExtraValue(ex_SHIP_WEIGHT)
            Dim tmpAcceptWeigth As String = scr.getExtraValue(ex_ACCEPT_WEIGHT)
            Dim tmpRetWeigth As String = scr.getExtraValue(ex_RETURN_WEIGHT)

            Dim strShipTotalQuant As String = scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
            Dim strAcceptTotalQuant As String = scr.getExtraValue(ex_A_QUANT_TOTAL)
            Dim strRetTotalQuant As String = scr.getExtraValue(ex_R_QUANT_TOTAL)
            Dim strShipTotalAmount As String = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)
            Dim strAcceptTotalAmount As String = scr.getExtraValue(ex_A_AMOUNT_ORIGNL_PRICE_TOTAL)
            Dim strRetTotalAmount As String = scr.getExtraValue(ex_R_AMOUNT_ORIGNL_PRICE_TOTAL)

            ' Grid cell names are this prefix plus a number, e.g. Txt_Cell14.
            Dim strCell As String = "Txt_Cell"

            For ctr As Integer = 0 To Me.DetailsDataDataRowAry.Length - 1
                With Me.DetailsDataDataRowAry(ctr)

                    ' Marks in red where shipped is not equal to received plus returned.
                    ' Quantities use cells 14, 16 and 18, amounts use 9, 11 and 13, and weights
                    ' use 15, 17 and 19. Grid row ctr shows the bound detail row ctr.
                    If .Item(tmpShipQuant) <> GetDecimalItem(.Item(tmpAcceptQuant) + .Item(tmpRetQuant)) Then

                        GcMultiRow1.Rows(ctr).Cells(strCell & "14").Style.ForeColor = Color.Red
                        GcMultiRow1.Rows(ctr).Cells(strCell & "16").Style.ForeColor = Color.Red
                        GcMultiRow1.Rows(ctr).Cells(strCell & "18").Style.ForeColor = Color.Red

                    End If

                    If .Item(tmpShipAmount) <> GetDecimalItem(.Item(tmpAcceptAmount) + .Item(tmpRetAmount)) Then

                        GcMultiRow1.Rows(ctr).Cells(strCell & "9").Style.ForeColor = Color.Red
                        GcMultiRow1.Rows(ctr).Cells(strCell & "11").Style.ForeColor = Color.Red
                        GcMultiRow1.Rows(ctr).Cells(strCell & "13").Style.ForeColor = Color.Red

                    End If

                    If .Item(tmpShipWeigth) <> GetDecimalItem(.Item(tmpAcceptWeigth) + .Item(tmpRetWeigth)) Then

                        GcMultiRow1.Rows(ctr).Cells(strCell & "15").Style.ForeColor = Color.Red
                        GcMultiRow1.Rows(ctr).Cells(strCell & "17").Style.ForeColor = Color.Red
                        GcMultiRow1.Rows(ctr).Cells(strCell & "19").Style.ForeColor = Color.Red

                    End If

                End With
            Next

            ' Uses the first ds1 row from getListData. A ship quantity total of 10 with acceptance
            ' 7 and return 3 leaves the boxes unchanged, while acceptance 6 turns txtTotal1 to 3
            ' red; the amount totals drive txtTotal4 to 6 the same way.
            With ds1.Tables(Me.DataTBName1).Rows(0)
                If .Item(strShipTotalQuant) <> GetDecimalItem(.Item(strAcceptTotalQuant) + .Item(strRetTotalQuant)) Then

                    Me.txtTotal1.ForeColor = Color.Red
                    Me.txtTotal2.ForeColor = Color.Red
                    Me.txtTotal3.ForeColor = Color.Red

                End If

                If .Item(strShipTotalAmount) <> GetDecimalItem(.Item(strAcceptTotalAmount) + .Item(strRetTotalAmount)) Then

                    Me.txtTotal4.ForeColor = Color.Red
                    Me.txtTotal5.ForeColor = Color.Red
                    Me.txtTotal6.ForeColor = Color.Red

                End If
            End With


        Catch ex As Exception
            Throw New Exception("画面制御システムエラー[差異データ設定][" & ex.Message & "]")

        End Try
    End Sub

    ''' <summary>
    ''' DBEngineを設定する<br/>
    ''' </summary>
    ''' <remarks>DBEngineを設定する</remarks>
    Private Sub setDBEngine(ByRef parSQLID As String, ByRef parDBEname As String, ByRef parDBEngine As ZenmeRa.clsBaseEngine, ByVal strFlg As String)

        ' Reads the SQL ID and engine name stored in the screen XML under the prefix plus strFlg,
        ' and a missing value stops the screen build.
        Try
            'DBEngine　のSQLID,DB名称を取得し、DBECTLクラスにてDBEngineを取得
            'SQLIDは１行目から取得情報をセットする
            parSQLID = scr.getExtraValue(ex_SQLID & strFlg)

            parDBEname = scr.getExtraValue(ex_DBEname & strFlg)

            '設定されていない場合はエラー表示にする
            If parSQLID = String.Empty Or parDBEname = String.Empty Then
                Throw New Exception("画面制御システムエラー[DBデータ取得][SQLID定義エラー]")
            End If

            ' Every flag except "1" gets "2" appended, so an ID "ABC" read for flag 2 or 3 becomes
            ' "ABC2", the ID getDetailData later looks up.
            parSQLID = parSQLID & IIf(strFlg <> "1", "2", String.Empty)

            ' The engine for the named database comes from Info.DBECTL and is written back to the
            ' caller's field through ByRef.
            parDBEngine = Info.DBECTL.getEngine(parDBEname)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Binds all detail rows into DataSet1's Table1 through scr whatever dataRowNo is; dataRowNo is
    ''' only stored in DetailRowNo.
    ''' </summary>
    Public Overrides Sub setDetailShow(ByVal dataRowNo As Integer)
        Try
            '明細データをグリッドにバインドする
            scr.setGirdDataBind(Me.DataTBName2, Me.DataSet1.Tables("Table1"), Me.DetailsDataDataRowAry, String.Empty)

            DetailRowNo = dataRowNo

            ' An empty detail set only raises a warning, after the bind above has already run.
            If Me.DetailsDataDataRowAry.Length <= 0 Then
                MsgBox("予期せぬエラーが発生しました。該当する明細情報が存在しません", MsgBoxStyle.Exclamation, Me.Text)
            End If

        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ表示失敗)[" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Turns any cell value into a Decimal: DBNull, unparsable text such as "abc" or any error
    ''' gives 0, and "12.5" gives 12.5.
    ''' </summary>
    Private Function GetDecimalItem(ByVal obj As Object) As Decimal

        Try
            Dim tmpDcm As Decimal = Nothing

            If IsDBNull(obj) = True Then
                GetDecimalItem = 0
            ElseIf Decimal.TryParse(obj, tmpDcm) = True Then
                GetDecimalItem = tmpDcm
            Else
                GetDecimalItem = 0
            End If

        Catch ex As Exception
            GetDecimalItem = 0
        End Try
    End Function

End Class
