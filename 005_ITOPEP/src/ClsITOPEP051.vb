' Builds a report comparing each received slip (ITTSJH header with ITTSJM lines) against the
' matching ITTNYH header and ITTNYM lines for the current chain and vendor, then prints or
' previews it. On load it reads the function configuration and fills the inspection-date and
' receive-date combos. The print and preview buttons run LPblnDataCheck, LPstrMakeSQL, GET_DEN_FLG
' and LPblnCreateDS in that order, then hand dsTemp to a ClsITZ014 report object. These steps pass
' data through class fields: LPstrMakeSQL writes strSQL, GET_DEN_FLG fills dtDen and drcDen and
' stamps every row with a 1/2/3 match flag, and LPblnCreateDS and checkSai read those flagged rows
' to build the report table.
Option Strict Off
Option Explicit On
Imports ITYP.ClsITY001
Imports ITYP.ClsITY001.STR_HEADER_DENPYOU_DATA
Imports ITYP.ClsITY001.STR_MEISAI_DENPYOU_DATA

Public Class ClsITOPEP051
    Inherits ITZP.ClsITZ013

    ' Declaration part ==========================================================================
#Region "クラス内変数"

#Region "ITZPインスタンス"
	''' <summary>
	''' Shared service object. It supplies configuration (p_ITZ09E), message boxes and control error
	''' marks (p_ITZ09C), history logging (p_ITZ09F) and a reader (p_ITZ09D). It also holds the
	''' chain and vendor codes that every query in this form filters on.
	''' </summary>
	Private ITZ99Z As ITZP.ClsITZ99Z	' 共通クラス

	''' <summary>
	''' Assigned only by the second constructor. GET_DEN_FLG and both combo loaders go through its
	''' p_ITZ09D and p_ITZ09G, so those calls need a form built with that constructor.
	''' </summary>
	Private ITO99Z As ITOP.ClsITO99Z	' OPメインクラス
#End Region

#Region "パラメータ"
	''' <summary>
	''' Reset to empty before each lookup, so an empty value after the lookup means the report file
	''' could not be resolved.
	''' </summary>
	Private strReportPath As String
	''' <summary>
	''' The same ID is used to look up both the SCHEMA and the REPORT entries, and it is also passed
	''' to PrepareReport.
	''' </summary>
	Private strReportID As String = "RptOPE002"
    ''' <summary>
    ''' Filled by the toolbar handler before LPblnCreateDS runs. LPblnCreateDS reads the XML schema
    ''' from this path, so the order of those two steps matters.
    ''' </summary>
    Public strSchemaPath As String

#End Region

#Region "レポート帳票用データセット"
	''' <summary>
	''' Recreated by LPblnCreateDS on every print or preview and passed whole to the report object.
	''' </summary>
	Public dsTemp As New DataSet
    ''' <summary>
    ''' tempDR is the row being filled in the LPblnCreateDS loop. tempTB and tempRC receive a copy
    ''' of the finished table.
    ''' </summary>
    Public tempDR As DataRow
    Public tempRC As DataRowCollection
    Public tempTB As DataTable
#End Region
#Region "共通変数"
    '''' <summary>
    '''' 共通変数
    '''' </summary>
    Private strNow As String                                                        ' 現在日付
    ''' <summary>
    ''' Written by LPstrMakeSQL and read by the toolbar handler, which passes it to GET_DEN_FLG.
    ''' Methods that declare their own local strSQL do not touch this field.
    ''' </summary>
    Private strSQL As String                                                        ' SQL編集
    ''' <summary>SETSUBI</summary>
    ''' <remarks>SETSUBI</remarks>
    Private Const c_STRSSH As String = "ITTSJHM"

    Private Array_Sai() As String
    Private Array_Itti() As String


#End Region

#Region "伝票情報用変数/テーブル"
    ''' <summary>
    ''' Rebuilt by GET_DEN_FLG on every search, then read by LPblnCreateDS and checkSai. They hold
    ''' the flagged rows of the most recent search.
    ''' </summary>
    Private dsDen As DataSet
    Private dtDen As DataTable
    Private drcDen As DataRowCollection
#End Region

#End Region


    ' Method part ===============================================================================
#Region "コンストラクタ"
	' コンストラクタ
	Public Sub New()

		MyBase.New()        				' この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()				' InitializeComponent() 呼び出しの後で初期化を追加します。

		' With this constructor ITO99Z stays Nothing.
		ITZ99Z = New ITZP.ClsITZ99Z(False)		'ITZPの共通クラスをインスタンス

	End Sub

	' コンストラクタ
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)

		MyBase.New()        				' この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()				' InitializeComponent() 呼び出しの後で初期化を追加します。

		' Reusing the caller's instances keeps the chain and vendor codes and the configuration
		' data the same as on the calling screen.
		ITZ99Z = paraITZ99Z					' ITZPインスタンスを受け取り
		ITO99Z = paraITO99Z					' ITOPインスタンスを受け取り

	End Sub
#End Region


	' フォームイベント --------------------------------------------------------------------------
#Region " フォームロード "
	' --- フォーム起動時 ---
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		Dim cntObject As Object
		Dim blnFindFlag As Boolean

		MyBase.OnLoad(e)

		' ヘッダの戻るボタンを使用不可にする
		tbbHome.Enabled = False

		tbbHome.ToolTipText = ""

		' ヘッダの保存ボタンを非表示
		tbbSave.Visible = False

		' 機能構成マスタから使用帳票情報を取得
		If ITZ99Z.p_ITZ09E.GetConfFile("ITOPEP", "ITOPEP05") = False Then
			Exit Sub
		End If

		' 画面コントロール初期表示
		ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))			' フォームのプロパティをセット
		ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, grpCriteria, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))
		ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, grpSyubetsu, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))
		ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, rdoAll, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))
		ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, rdoSai, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0))

		'ヘッダーボタンのHome非表示
		tbbHome.Visible = False

		' Fills the date combos. This path goes through ITO99Z.
		Call LP_InitForm()

		'　初期表示
		Me.Refresh()

		' 画面遷移履歴ファイルにデータ追加
		ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

	End Sub
#End Region

#Region " フォームクローズ "
	''' <summary>
	''' Loads the inspection-date combos first, then the receive-date combo. Each loader leaves its
	''' combos as they were if its query returns no rows.
	''' </summary>
	Private Sub LP_InitForm()
		' === Initialize Form ===
		'
		' ------------------------------------------------------------------------------------------
		Dim strSQL As String
		Dim strMessage As String
		' =====================================================================

		Call LPblnSetcboDate()
		Call LPblnSetcboJushin()

		' =====================================================================
	End Sub
	' --- フォーム終了時 ---
	Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

		MyBase.OnClosing(e)

	End Sub
	' --- フォームクローズ ---
	Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
		' DropConfData below releases the configuration that OnLoad loaded with the same
		' ITOPEP/ITOPEP05 keys, then the end entry is written to the history.
		Dim strValue As String

		'機能構成マスタのパラメータを開放
		ITZ99Z.p_ITZ09E.DropConfData("ITOPEP", "ITOPEP05")

		' 画面遷移履歴ファイルにデータ追加
		ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

	End Sub
#End Region

#Region "ヘッダクリック時の処理"
	' --- ヘッダーボタンクリック時 ---
	Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
		' GetConfInfo fills this with the matching configuration rows. Only VALUE of the first row
		' is used.
		Dim aryDr As DataRow()
		' Declared as Object, so with Option Strict Off the calls PrepareReport, PrintReport,
		' ShowDialog and Dispose are bound at run time.
		Dim cntObject As Object

		Dim strPara As String = ""
		Dim strValue As String = ""

		' The handler serves two toolbars. It first tells them apart by control name, then picks
		' the main toolbar's action by button index.
		Select Case CType(sender, System.Windows.Forms.Control).Name
			Case Me.ctlToolBar_Exit.Name
				' 終了
				Me.Close()

			Case Me.ctlToolBar.Name
				' Index 2 prints and index 3 previews. Any other index falls through to the final
				' re-enable.
				Select Case MyBase.ctlToolBar.Buttons.IndexOf(e.Button)

					Case 2					'印刷
						' On failure LPblnDataCheck has already marked the offending combos, so
						' the handler just stops.
						If LPblnDataCheck() = False Then
							Exit Sub
						End If

						' The return value is ignored. The call matters because it rewrites the
						' field strSQL, which the next step passes to GET_DEN_FLG. Without it, the
						' previous search's SQL or an empty string would be run.
						Call LPstrMakeSQL()

                        '======SSH伝票から数件取得
                        If GET_DEN_FLG(strSQL) = False Then
                            '更新データが無い場合
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                            ' The form has not been disabled yet, so leaving with Exit Sub here
                            ' does not leave it unusable.
                            Exit Sub
                        End If

						' スキーマのパスを取得
						strSchemaPath = String.Empty
						' If GetConfInfo fails, the empty Then branch leaves strSchemaPath empty.
						' A null VALUE does the same. Both cases end in message 4 below.
						If Not (ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryDr)) Then
						ElseIf Not (IsDBNull(aryDr(0)("VALUE"))) Then
							strValue = aryDr(0)("VALUE")
							' Joins the configured schema folder with the file name from the
							' configuration row.
							strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)	' フルパスの編集
						End If
						If strSchemaPath = String.Empty Then
							ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
							Exit Sub
						End If

                        ' レポート出力用データセット作成メソッド呼び出し
                        If LPblnCreateDS() = False Then
                            ' LPblnCreateDS has already shown its own message (message 10 or an
                            ' error box) before returning False.
                            Exit Sub
                        End If

                        '画面を使用不可にする
                        Me.Enabled = False

                        ' レポートパスを取得
                        strReportPath = String.Empty
                        ' Same lookup as the schema, but for the report file. Failure ends in
                        ' message 5.
                        If Not (ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryDr)) Then
                        ElseIf Not (IsDBNull(aryDr(0)("VALUE"))) Then
                            strValue = aryDr(0)("VALUE")
                            strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)	' フルパスの編集
                        End If

                        ' レポートが無ければメッセージを表示し処理中断
                        If strReportPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                            ' Exit Select, not Exit Sub, so execution still reaches Me.Enabled =
                            ' True at the end and the form is not left disabled.
                            Exit Select
                        End If
                        'クリスタル
                        cntObject = New ITZP.ClsITZ014(ITZ99Z)

                        ' レポート出力メソッドCALL
                        cntObject.PrepareReport(strReportPath, strReportID, Me.dsTemp)

                        ' 印刷
                        cntObject.PrintReport()
                        cntObject = Nothing


                    ' Repeats every print step. The only differences are that the report is shown
                    ' modally with ShowDialog and then disposed.
                    Case 3					' 印刷プレビュー
                        If LPblnDataCheck() = False Then
                            Exit Sub
                        End If

                        Call LPstrMakeSQL()

                        '======SSH伝票から数件取得
                        If GET_DEN_FLG(strSQL) = False Then
                            '更新データが無い場合
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                            Exit Sub
                        End If
                        ' スキーマのパスを取得
                        strSchemaPath = String.Empty
                        If Not (ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryDr)) Then
                        ElseIf Not (IsDBNull(aryDr(0)("VALUE"))) Then
                            strValue = aryDr(0)("VALUE")
                            strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)	' フルパスの編集
                        End If
                        If strSchemaPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                            Exit Sub
                        End If

                        ' レポート出力用データセット作成メソッド呼び出し
                        If LPblnCreateDS() = False Then
                            Exit Sub
                        End If

                        '画面を使用不可にする
                        Me.Enabled = False

                        ' レポートパスを取得
                        strReportPath = String.Empty
                        If Not (ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryDr)) Then
                        ElseIf Not (IsDBNull(aryDr(0)("VALUE"))) Then
                            strValue = aryDr(0)("VALUE")
                            strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)	' フルパスの編集
                        End If
                        ' レポートが無ければメッセージを表示し処理中断
                        If strReportPath = String.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                            Exit Select
                        End If
                        ' レポート出力メソッドCALL
                        cntObject = New ITZP.ClsITZ014(ITZ99Z)
                        cntObject.PrepareReport(strReportPath, strReportID, Me.dsTemp)

                        ' 印刷プレビュー
                        cntObject.ShowDialog()
                        ' Runs after the modal preview window closes.
                        cntObject.Dispose()
                        cntObject = Nothing

                End Select

        End Select

        '画面を使用可能に戻す
        Me.Enabled = True

    End Sub
#End Region

    ''' <summary>
    ''' SSH伝票に対してNYH伝票がなし項目・・種別「3」  あり下記項目を比較 一致・・種別「1」 一致なし・・種別「2」　
    ''' 比較対象項目 原価計・数量・原価単価・原価額</summary>
    ''' <param name="STRSQL">データセットに取り込むSELECT文を格納した文字列</param>
    ''' <br />
    ''' <returns>
    ''' <br />　True：データを取得出来た場合
    ''' <br />　False：取得件数0件の場合
    ''' </returns>
    Public Function GET_DEN_FLG(ByVal STRSQL As String) As Boolean

        Dim var_i As Integer

        Dim nyh_kei As Integer
        Dim nyh_su As Integer
        Dim jan_cd As Integer
        Dim gak_kei As Integer

        '変数定義
        dsDen = New DataSet
        ' New objects on each call, so rows and flags from an earlier search are discarded.
        dtDen = New DataTable
        drcDen = Nothing

        'データセットに格納
        ITO99Z.p_ITZ09D.OpenDataSet(dsDen, c_STRSSH, STRSQL)
        ' Copy detaches the table from dsDen. The SJH_FIL_NUM4 values written below change only
        ' this in-memory copy, and nothing in this method writes them back.
        dtDen = dsDen.Tables(c_STRSSH).Copy
        drcDen = dtDen.Rows

        ' When no rows are found, the caller shows message 10 and exits.
        If drcDen.Count = 0 Then
            Return False
        End If

        ' Flags each joined line: 3 when SJH_DEN_NO or NYH_DEN_NO is null; 2 when any of the four
        ' ITTNY values is null or differs; 1 when all four equal their ITTSJ counterparts. For
        ' example, NYM_SU 10 against SJM_SU 12 with the other three equal gives 2. NYH_GEN_KEI is
        ' a header total repeated on each line, so a total mismatch flags every line of that slip
        ' 2.
        For var_i = 0 To drcDen.Count - 1
            '受信伝票番号がある場合
            If Not drcDen(var_i).Item("SJH_DEN_NO") Is DBNull.Value Then
                '伝票がない場合
                If drcDen(var_i).Item("NYH_DEN_NO") Is DBNull.Value Then
                    '×
                    drcDen(var_i).Item("SJH_FIL_NUM4") = 3
                Else
                    '項目を比較
                    If Not (IsDBNull(drcDen(var_i).Item("NYH_GEN_KEI")) Or _
                       IsDBNull(drcDen(var_i).Item("NYM_SU")) Or _
                       IsDBNull(drcDen(var_i).Item("NYM_GEN_TAN")) Or _
                       IsDBNull(drcDen(var_i).Item("NYM_GEN_GAK"))) Then

                        '原価計・数量・原価単価・原価額を比較
                        If drcDen(var_i).Item("NYH_GEN_KEI") = drcDen(var_i).Item("SJH_GEN_KEI") And _
                           drcDen(var_i).Item("NYM_SU") = drcDen(var_i).Item("SJM_SU") And _
                           drcDen(var_i).Item("NYM_GEN_TAN") = drcDen(var_i).Item("SJM_GEN_TAN") And _
                           drcDen(var_i).Item("NYM_GEN_GAK") = drcDen(var_i).Item("SJM_GEN_GAK") Then
                            '一致
                            drcDen(var_i).Item("SJH_FIL_NUM4") = 1
                        Else
                            '不一致
                            drcDen(var_i).Item("SJH_FIL_NUM4") = 2
                        End If
                    Else
                        '不一致
                        drcDen(var_i).Item("SJH_FIL_NUM4") = 2
                    End If
                End If
            Else
                '伝票番号なし
                drcDen(var_i).Item("SJH_FIL_NUM4") = 3
            End If
        Next

        ' Returns True even when every row is flagged 3. Only an empty result returns False.
        Return True
    End Function
#Region "レポート出力用データセット作成"
    ''' <summary>
    ''' レポート出力用データセットを作成する
    ''' </summary>
    Public Function LPblnCreateDS() As Boolean
        Dim flgSaiCheck As Boolean
        ' Counts the rows actually added after filtering. Zero means nothing to print.
        Dim intConst As Integer = 0
        Dim errMessage As String = ""
        Dim intSaiCheck As Integer

        ' Any exception, such as an unreadable schema file or a RA032_ column the schema lacks, is
        ' shown with its stack trace and returns False.
        Try

            '取引先名を取得
            Dim triNM As String = GET_TRI_NM()

            ' The table layout comes entirely from the XML schema, so every RA032_ column assigned
            ' below must be defined there.
            dsTemp = Nothing
            dsTemp = New DataSet()

            dsTemp.ReadXmlSchema(strSchemaPath)

            '伝票テーブルへの取込
            For i As Integer = 0 To drcDen.Count - 1
                ' NewRow only creates the row. It joins the table later, and only if it passes the
                ' rdoSai filter.
                tempDR = dsTemp.Tables(0).NewRow

                tempDR("RA032_RCV_DT") = drcDen(i)("SJH_ADD_DT") '受信日
                tempDR("RA032_TRI_CD") = drcDen(i)("SJH_TRI_CD") 'ベンダーコード
                tempDR("RA032_SYA_CD") = drcDen(i)("SJH_SYA_CD") '社コード
                tempDR("RA032_MSE_CD") = drcDen(i)("SJH_MSE_CD") '店コード
                tempDR("RA032_DEN_NO") = drcDen(i)("SJH_DEN_NO") '伝票番号
                If drcDen(i)("SJH_KEN_DT") Is DBNull.Value Then
                    tempDR("RA032_KEN_DT") = "" '検収日
                Else
                    ' Takes characters 1–4, 5–6 and 7–8 of the stored yyyyMMdd value and joins
                    ' them with slashes. A null value becomes an empty string.
                    tempDR("RA032_KEN_DT") = Mid(drcDen(i)("SJH_KEN_DT").ToString(), 1, 4) & "/" & Mid(drcDen(i)("SJH_KEN_DT").ToString(), 5, 2) & "/" & Mid(drcDen(i)("SJH_KEN_DT").ToString(), 7, 2)  '検収日
                End If
                tempDR("RA032_BUMON_CD") = drcDen(i)("SJH_BUMON_CD") '部門
                tempDR("RA032_URI_KBN") = drcDen(i)("SJH_URI_KBN")
                tempDR("RA032_MSE_NM") = drcDen(i)("SJH_MSE_NM") '店名
                tempDR("RA032_KOU_CD") = drcDen(i)("SJH_KOU_CD") '工区
                tempDR("RA032_FIL_CHR1") = drcDen(i)("SJH_FIL_CHR1") '伝票区分
                tempDR("RA032_SJH_GEN_KEI") = drcDen(i)("SJH_GEN_KEI") '原価計 ヘッダ
                tempDR("RA032_TEI_FLG") = drcDen(i)("SJH_TEI_FLG") '定貫区分
                tempDR("RA032_GYO_NO") = drcDen(i)("SJM_GYO_NO") '明細行番号
                tempDR("RA032_JAN_CD") = drcDen(i)("SJM_JAN_CD") 'JANコード
                tempDR("RA032_SHO_KBN") = drcDen(i)("SJM_SHO_KBN") '商品区分
                ' Uses the ITTNYM product name when there is one, and falls back to the ITTSJM
                ' name otherwise.
                tempDR("RA032_SHO_NM") = IIf(IsDBNull(drcDen(i)("NYM_SHO_NM")), drcDen(i)("SJM_SHO_NM"), drcDen(i)("NYM_SHO_NM")) '商品名
                tempDR("RA032_SJM_SU") = drcDen(i)("SJM_SU")  '数量　ヘッダ
                tempDR("RA032_SJM_GEN_TAN") = drcDen(i)("SJM_GEN_TAN") '単価ヘッダ
                tempDR("RA032_SJM_GEN_GAK") = drcDen(i)("SJM_GEN_GAK") '原価額　ヘッダ
                tempDR("RA032_NYH_GEN_KEI") = drcDen(i)("NYH_GEN_KEI") '原価計
                tempDR("RA032_NYM_SU") = drcDen(i)("NYM_SU") '数量
                tempDR("RA032_NYM_GEN_TAN") = drcDen(i)("NYM_GEN_TAN") '単価
                tempDR("RA032_NYM_GEN_GAK") = drcDen(i)("NYM_GEN_GAK") '原価額
                tempDR("RA032_SHO_KKK") = drcDen(i)("NYM_SHO_KKK") '正価額
                tempDR("RA032_NYM_GYO_NO") = drcDen(i)("NYM_GYO_NO") '請求行№
                ' A null partner slip number becomes an empty string so the report does not
                ' receive a null.
                If drcDen(i)("NYH_DEN_NO") Is DBNull.Value Then
                    tempDR("RA032_NYH_DEN_NO") = String.Empty
                Else
                    tempDR("RA032_NYH_DEN_NO") = drcDen(i)("NYH_DEN_NO") '伝票番号
                End If
                ' Computes one result for the whole slip, using all rows in dtDen with the same
                ' five header keys. Every line of that slip therefore gets the same value. The
                ' sentinel 9 aborts the whole dataset.
                intSaiCheck = checkSai(drcDen(i)("SJH_SYA_CD").ToString, drcDen(i)("SJH_TRI_CD").ToString, drcDen(i)("SJH_MSE_CD").ToString, drcDen(i)("SJH_DEN_NO").ToString, drcDen(i)("SJH_FIL_CHR1").ToString())
                If intSaiCheck <> 9 Then
                    tempDR("RA032_FIL_NUM3") = intSaiCheck
                Else
                    MsgBox("差異判定でエラーが発生しました", MsgBoxStyle.Exclamation)
                    Return False
                End If
                tempDR("RA032_TRI_NM") = triNM

                ' With rdoSai checked, only lines whose slip result is 2 are kept; otherwise every
                ' line is added. For example, a slip whose lines are flagged 1 and 2 keeps both
                ' lines, while a slip flagged 1 and 1 is skipped entirely.
                If Not (rdoSai.Checked = True And tempDR("RA032_FIL_NUM3") <> 2) Then
                    intConst = intConst + 1
                    dsTemp.Tables(0).Rows.Add(tempDR)
                End If
            Next

            ' Keeps a detached copy of the finished table and its rows.
            tempTB = dsTemp.Tables(0).Copy
            tempRC = tempTB.Rows

            ' Reached when every row was filtered out by rdoSai.
            If intConst = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                Return False
            End If



            Return True
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Return False
        End Try
    End Function

    '//関数
    Private Function checkSai(ByVal syaCD As String, ByVal triCD As String, ByVal mseCD As String, ByVal denNo As String, ByVal filNo As String) As Integer
        Dim sjhRowsTemp As DataRow()
        Try

            Dim saiFlag As Boolean = True '全数一致フラグ
            ' Single quotes in each key are doubled so a value containing an apostrophe does not
            ' break the DataTable.Select filter. The current row is itself among the matches.
            sjhRowsTemp = dtDen.Select("SJH_SYA_CD = '" & Replace(syaCD, "'", "''") & "' AND SJH_TRI_CD = '" & Replace(triCD, "'", "''") & "' AND SJH_MSE_CD = '" & Replace(mseCD, "'", "''") & "' AND SJH_DEN_NO = '" & Replace(denNo, "'", "''") & "' AND SJH_FIL_CHR1 = '" & Replace(filNo, "'", "''") & "'")
            ' Returns 2 as soon as any line is flagged 2. Any other value besides 1 clears
            ' saiFlag. For example, flags 1,3,1 give 3; 1,1 give 1; 3,2 give 2.
            For i As Integer = 0 To sjhRowsTemp.Length - 1
                If sjhRowsTemp(i).Item("SJH_FIL_NUM4") = 2 Then
                    Return 2
                End If
                If sjhRowsTemp(i).Item("SJH_FIL_NUM4") <> 1 Then
                    saiFlag = False
                End If
            Next
            ' If no rows match, saiFlag stays True and the result is 1.
            If saiFlag = True Then
                Return 1
            Else
                Return 3
            End If

        Catch ex As Exception
            ' 9 is outside the 1–3 results, and LPblnCreateDS treats it as failure.
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Return 9
        End Try
    End Function

    ''' <summary>
    ''' Looks up TRI_TRI_NM in ITMTRI for the current chain and vendor codes. If several rows match,
    ''' the last one read wins. If none match, the result is never assigned and stays Nothing.
    ''' </summary>
    Private Function GET_TRI_NM() As String

        Dim strCrLf As String
        Dim strSQL As String

        strCrLf = vbCrLf

        strSQL = ""

        strSQL = "SELECT"
        strSQL = strSQL & strCrLf & "TRI_TRI_NM "
        strSQL = strSQL & strCrLf & "FROM ITMTRI"
        strSQL = strSQL & strCrLf & " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbNewLine
        strSQL = strSQL & strCrLf & " AND   TRI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then

                ' 該当データが有った場合
                While .p_oleRdr.Read
                    GET_TRI_NM = .GetString(.p_oleRdr, "TRI_TRI_NM")
                End While

                ' Closing and clearing the shared p_oleRdr leaves it free for the next OpenReader
                ' call.
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Else
                'データがない場合もここを通る
                Try
                    ' The reader may be Nothing on this path. The Try shows any close failure in a
                    ' message box instead of letting it escape.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End If
        End With
    End Function
#End Region

#Region "印刷処理"
    ''' <summary>
    ''' Stand-alone print path for an existing dsTemp. When dsTemp is Nothing, Exit Function returns
    ''' the Boolean default, False.
    ''' </summary>
    Private Function PrintReport() As Boolean

		Dim aryDr() As DataRow

		Dim cntObject As Object

		Dim varRetData As Object

		Dim strValue As String = ""

		' データセットに中身があるかチェック
        If IsNothing(Me.dsTemp) Then
			' 空の場合は処理を中断する
			Exit Function
		End If

		' レポートパスを取得
		strReportPath = String.Empty
		' Same REPORT lookup as the toolbar handler. A failed lookup or a null VALUE leaves the
		' path empty and leads to message 5.
		If Not (ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryDr)) Then
			' 取得出来なかった場合は処理を中断
		ElseIf Not (IsDBNull(aryDr(0)("VALUE"))) Then
			strValue = aryDr(0)("VALUE")
			strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strValue)	' フルパスの編集
		End If

		' レポートが無ければメッセージを表示し処理中断
		If strReportPath = String.Empty Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
            Return False
		End If

        ' レポート出力メソッドCALL
        'クリスタル
        cntObject = New ITZP.ClsITZ014(ITZ99Z)

		' レポート表示メソッドCALL
		cntObject.PrepareReport(strReportPath, strReportID, Me.dsTemp)

		' Passes the report object's own print result through to the caller.
		If (cntObject.PrintReport() = False) Then		' 印刷メソッド実行
			Return False
		End If
		Return True
    End Function
#End Region

#Region "チェック処理"
    ''' <summary>
    ''' Validates the date combos for the selected search mode. Controls that fail are collected,
    ''' their error marks are set in one call, and the method returns True only when none failed.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean
        'データチェック

        Dim colERR As New Collection    ' エラーコントロール退避用

        ' エラー情報を解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboKenshu)
        ' Clears marks from the previous check so fields that have since been corrected are no
        ' longer highlighted.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboKenshu_TO)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboJushin)

        '受信日と検収日の片方は必須入力
        If rdoJusin.Checked = True Then
            ' Receive-date mode needs a receive date.
            If cboJushin.Text.Trim = String.Empty Then
                cboJushin.Tag = "受信日を選択してください"
                colERR.Add(cboJushin)
            End If
        ElseIf rdoKenshu.Checked = True Then
            ' Inspection-date mode needs at least one bound. The message text is kept in the first
            ' combo's Tag, while both combos are marked.
            If Me.cboKenshu.Text.Trim = String.Empty And Me.cboKenshu_TO.Text.Trim = String.Empty Then
                cboKenshu.Tag = "検収日を選択してください"
                colERR.Add(Me.cboKenshu)
                colERR.Add(Me.cboKenshu_TO)
            Else
                '検収日　開始日 <=終了日
                If Me.cboKenshu.Text.Trim <> String.Empty And Me.cboKenshu_TO.Text.Trim <> String.Empty Then
                    ' The order check runs only when both bounds are filled. A one-sided range
                    ' passes without further checks.
                    Dim dFrom As Date = Date.Parse(Me.cboKenshu.Text)
                    Dim dTo As Date = Date.Parse(Me.cboKenshu_TO.Text)

                    ' A result above zero means the start date is later than the end date.
                    If Date.Compare(dFrom, dTo) > 0 Then
                        cboKenshu.Tag = "検収日は、開始日 <= 終了日で指定してください"
                        colERR.Add(Me.cboKenshu)
                        colERR.Add(Me.cboKenshu_TO)
                    End If
                End If
            End If
        Else
            ' With neither radio button checked, the Boolean default False is returned without
            ' marking any control, so the print or preview action does nothing.
            Exit Function
        End If

        ' コントロールにエラーカラーを設定
        ITZ99Z.p_ITZ09C.SetCtlError(colERR)

        If colERR.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
#End Region

    ''' <summary>
    ''' Builds the search SELECT, stores it in the field strSQL and also returns it. The toolbar
    ''' handler relies on the field, not on the return value.
    ''' </summary>
    Private Function LPstrMakeSQL() As String
        'SQL格納変数の初期化

        '    In:     なし
        '    Out:    SQL文

        strSQL = ""
        '

        strSQL = "   SELECT             " & vbCrLf
        ' ITTSJM lines and the ITTNYH header join to ITTSJH on five keys: SYA_CD, MSE_CD, TRI_CD,
        ' DEN_NO and FIL_CHR1. ITTNYM joins to each ITTSJM line on those keys plus GYO_NO, so the
        ' comparison is line to line. Left joins keep slips that have no counterpart; their ITTNY
        ' columns come back null and GET_DEN_FLG flags them 3.
        strSQL &= "  ITTSJH.SJH_SYA_CD  " & vbCrLf & " ,ITTSJH.SJH_MSE_CD  " & vbCrLf & " ,ITTSJH.SJH_TRI_CD  " & vbCrLf & " ,ITTSJH.SJH_KEN_DT  " & vbCrLf & " ,ITTSJH.SJH_DEN_NO  " & vbCrLf & " ,ITTSJH.SJH_GEN_KEI " & vbCrLf & " ,ITTSJH.SJH_MSE_NM  " & vbCrLf & " ,ITTSJH.SJH_TEI_FLG  " & vbCrLf & " ,ITTSJH.SJH_FIL_CHR1  " & vbCrLf & " ,ITTSJH.SJH_BUMON_CD  " & vbCrLf & " ,ITTSJH.SJH_KOU_CD  " & vbCrLf & " ,ITTSJH.SJH_URI_KBN  " & vbCrLf & " ,ITTSJH.SJH_ADD_DT  " & vbCrLf & " ,ITTSJM.SJM_SU      " & vbCrLf & " ,ITTSJM.SJM_GEN_TAN " & vbCrLf & " ,ITTSJM.SJM_GEN_GAK " & vbCrLf & " ,ITTSJM.SJM_GYO_NO  " & vbCrLf & " ,ITTSJM.SJM_JAN_CD " & vbCrLf & " ,ITTSJM.SJM_SHO_KBN " & vbCrLf & " ,ITTSJM.SJM_SHO_NM " & vbCrLf & " ,ITTNYH.NYH_SYA_CD  " & vbCrLf & " ,ITTNYH.NYH_MSE_CD  " & vbCrLf & " ,ITTNYH.NYH_TRI_CD  " & vbCrLf & " ,ITTNYH.NYH_DEN_NO  " & vbCrLf & " ,ITTNYH.NYH_GEN_KEI " & vbCrLf & " ,ITTNYH.NYH_MSE_NM  " & vbCrLf & " ,ITTNYH.NYH_FIL_CHR1  " & vbCrLf & " ,ITTNYM.NYM_SU      " & vbCrLf & " ,ITTNYM.NYM_GEN_TAN " & vbCrLf & " ,ITTNYM.NYM_GEN_GAK " & vbCrLf & " ,ITTNYM.NYM_SHO_KKK " & vbCrLf & " ,ITTNYM.NYM_SHO_NM " & vbCrLf & " ,ITTNYM.NYM_GYO_NO  " & vbCrLf & " ,ITTSJH.SJH_FIL_NUM4 " & vbCrLf & "FROM ((ITTSJH LEFT JOIN ITTSJM" & vbCrLf & "ON  ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf & "AND ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf & "AND ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf & "AND ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf & "AND ITTSJM.SJM_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf & "LEFT JOIN ITTNYH" & vbCrLf & "ON  ITTNYH.NYH_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf & "AND ITTNYH.NYH_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf & "AND ITTNYH.NYH_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf & "AND ITTNYH.NYH_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf & "AND ITTNYH.NYH_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf & "LEFT JOIN ITTNYM" & vbCrLf & "ON  ITTNYM.NYM_SYA_CD = ITTSJM.SJM_SYA_CD" & vbCrLf & "AND ITTNYM.NYM_MSE_CD = ITTSJM.SJM_MSE_CD" & vbCrLf & "AND ITTNYM.NYM_TRI_CD = ITTSJM.SJM_TRI_CD" & vbCrLf & "AND ITTNYM.NYM_DEN_NO = ITTSJM.SJM_DEN_NO" & vbCrLf & "AND ITTNYM.NYM_GYO_NO = ITTSJM.SJM_GYO_NO" & vbCrLf & "AND ITTNYM.NYM_FIL_CHR1 = ITTSJM.SJM_FIL_CHR1" & vbCrLf
		strSQL = strSQL & "WHERE  ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
		strSQL = strSQL & "AND    ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSJH.SJH_DEL_F = 0 " & vbCrLf
        ' The IS NULL branch keeps slips that have no ITTNYH partner. Without it, slips that
        ' should be flagged 3 would drop out of the result.
        strSQL = strSQL & "AND    (ITTNYH.NYH_DEL_F = 0 OR ITTNYH.NYH_DEL_F IS NULL ) " & vbCrLf

		'　検収日or受信日
        If rdoJusin.Checked = True Then
            If Not cboJushin.Text.Trim = String.Empty Then
                ' Compares the whole timestamp formatted to seconds, so the combo value from
                ' LPblnSetcboJushin has to match the stored SJH_ADD_DT exactly.
                strSQL &= " AND Format(SJH_ADD_DT,'yyyy/MM/dd hh:mm:ss') = "
                strSQL &= "Format(CDATE('" & CStr(CDate(cboJushin.Text.Trim)) & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
            End If
        ElseIf rdoKenshu.Checked = True Then
            '開始
            If cboKenshu.Text.Trim <> String.Empty And cboKenshu_TO.Text.Trim <> String.Empty Then
                ' The combo text in yyyy/MM/dd form is turned back into yyyyMMdd and compared
                ' unquoted with SJH_KEN_DT. Both bounds are inclusive.
                strSQL &= " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(cboKenshu.Text.Trim), "yyyyMMdd") & vbCrLf
                strSQL &= " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(cboKenshu_TO.Text.Trim), "yyyyMMdd") & vbCrLf
            ElseIf cboKenshu.Text.Trim <> String.Empty And cboKenshu_TO.Text.Trim = String.Empty Then
                ' Only a start date is given, so the range is open-ended upward.
                strSQL &= " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(cboKenshu.Text.Trim), "yyyyMMdd") & vbCrLf
            ElseIf cboKenshu.Text.Trim = String.Empty And cboKenshu_TO.Text.Trim <> String.Empty Then
                ' Only an end date is given, so the range is open-ended downward.
                strSQL &= " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(cboKenshu_TO.Text.Trim), "yyyyMMdd") & vbCrLf
            End If
        End If


        ' Keeps each slip's lines together and in line-number order for the report.
        strSQL &= " ORDER BY ITTSJH.SJH_TRI_CD ASC " & vbCrLf
        strSQL &= "         ,ITTSJH.SJH_SYA_CD ASC " & vbCrLf
        strSQL &= "         ,ITTSJH.SJH_MSE_CD ASC " & vbCrLf
        strSQL &= "         ,ITTSJH.SJH_DEN_NO ASC " & vbCrLf
        strSQL &= "         ,ITTSJM.SJM_GYO_NO ASC " & vbCrLf

        Return strSQL

    End Function

#Region "フォームコンボセット"
    ''' <summary>
    ''' Lists the distinct inspection dates, already formatted in SQL as yyyy/MM/dd, newest first,
    ''' for the current chain and vendor's undeleted slips. The same list goes into both the start
    ''' and the end combo.
    ''' </summary>
    Private Sub LPblnSetcboDate()
		' === 検収日コンボボックスセット ===
		'
		'	[IN]	Nothing
        ' ------------------------------------------------------------------------------------------
        Dim strSQL As String
        Dim strMessage As String
        Dim aryList() As Object
        ' =====================================================================

        strSQL = " SELECT DISTINCT Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
		strSQL &= " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
		strSQL &= " Mid(ITTSJH.SJH_KEN_DT,7,2) AS KEN_DT " & vbCrLf
		strSQL &= " FROM ITTSJH " & vbCrLf
		strSQL &= " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL &= " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL &= " AND ITTSJH.SJH_DEL_F = 0 " & vbCrLf
		' Both combo queries require a receive date and an inspection date, so only slips that
		' have both contribute entries.
		strSQL &= " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbCrLf
		strSQL &= " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbCrLf
		strSQL &= " ORDER BY Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
		strSQL &= " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
		strSQL &= " Mid(ITTSJH.SJH_KEN_DT,7,2) DESC"

		' コンボボックスリストアップ
		ITO99Z.p_ITZ09G.GetCboString(aryList, 0, strSQL, True)
		' An empty result returns before Clear, leaving any existing items in place.
		If aryList.GetLength(0) = 0 Then Exit Sub

		Me.cboKenshu.Items.Clear()
		Me.cboKenshu.Items.AddRange(aryList.Clone())

		Me.cboKenshu_TO.Items.Clear()
		Me.cboKenshu_TO.Items.AddRange(aryList.Clone())
    End Sub

	''' <summary>
	''' Lists the distinct receive timestamps, newest first, using the same slip filter as the
	''' inspection-date list.
	''' </summary>
	Private Sub LPblnSetcboJushin()
		' === 受信日コンボボックスセット ===
		'
		'	[IN]	Nothing
		' ------------------------------------------------------------------------------------------
		Dim strSQL As String
		Dim strMessage As String
        Dim aryList() As Object
		' =====================================================================

		strSQL = " SELECT DISTINCT SJH_ADD_DT" & vbCrLf
		strSQL &= " FROM ITTSJH " & vbCrLf
		strSQL &= " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL &= " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL &= " AND ITTSJH.SJH_DEL_F = 0 " & vbCrLf
		strSQL &= " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbCrLf
		strSQL &= " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbCrLf
		strSQL &= " ORDER BY SJH_ADD_DT DESC" & vbCrLf

		' コンボボックスリストアップ
		ITO99Z.p_ITZ09G.GetCboString(aryList, 0, strSQL, True)
		If aryList.GetLength(0) = 0 Then Exit Sub

		Me.cboJushin.Items.Clear()
		Me.cboJushin.Items.AddRange(aryList.Clone())
    End Sub

#End Region

#Region "データセット値設定関数"
    ' ********************************************************************
    ' ********************************************************************

    Private Function GetDouble(ByVal objTarget As Object) As Double

        ' DBNull becomes 0. Val reads only the leading numeric part, so "12abc" gives 12.
        If IsDBNull(objTarget) = True Then
            GetDouble = 0
        Else
            GetDouble = Val(objTarget)
        End If

    End Function

    Private Function GetString(ByVal objTarget As Object) As String

        ' DBNull becomes an empty string. RTrim removes trailing padding, so "ABC  " becomes
        ' "ABC".
        If IsDBNull(objTarget) = True Then
            GetString = ""
        Else
            GetString = RTrim(objTarget)
        End If

    End Function

#End Region

End Class
