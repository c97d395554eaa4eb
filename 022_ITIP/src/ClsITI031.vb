' Builds a linkage data file from the order slips in ITTKSH and its joined tables for the chain
' and vendor codes held on ITZ99Z, written as fixed-length records or as CSV lines. On load the
' combo boxes are filled from ITTKSH. Button_Click checks the date and path choices, opens
' objSwriter on the chosen path, then calls LP_DataCheckProc, LP_CreateDataSet and
' LP_GetConfigInfo in that order before CreateSndFile or CreateSndFileCSV. LP_DataCheckProc and
' LP_CreateDataSet build the same WHERE clause from the combo texts, and both writers depend on
' the ORDER BY keeping each slip's rows together in dsTemp. LP_GetConfigInfo fills aryCol,
' intBaseLen and strIdtLine and creates the seven ClsITZ09H record converters the writers call,
' and the fixed-length writer hands each converted record to LP_WriteRecords, which decides when
' records share a line.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class ClsITI031
    Inherits ITZP.ClsITZ013

    'クラス変数宣言
    Private ITZ99Z As ITZP.ClsITZ99Z                                                  'ローカル共通クラス
    ''' <summary>
    ''' Menu form handed to the two-argument constructor and stored for the life of this form.
    ''' </summary>
    Private ITI099 As ClsITI099                                                       '親画面
    ''' <summary>
    ''' Filled by LP_CreateDataSet; both writers read its first table row by row, so it must be
    ''' filled before either writer runs.
    ''' </summary>
    Private dsTemp As DataSet
    Private datSyori As String
    ''' <summary>
    ''' Set to the current time at the start of CreateSndFile and of CreateSndFileCSV.
    ''' </summary>
    Private datEnd As Date
    ''' <summary>
    ''' The seven converters below are created together in LP_GetConfigInfo with CSV or fixed layout
    ''' names. They are set back to Nothing there when the configuration check fails.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H                                               '設定ファイルヘッダーレコード操作用クラス
    Private objConfDH As ITZP.ClsITZ09H                                               '設定ファイル伝票ヘッダーレコード操作用クラス
    Private objConfHO As ITZP.ClsITZ09H                                               '設定ファイル伝票ヘッダーオプションレコード操作用クラス
    Private objConfDM As ITZP.ClsITZ09H                                               '設定ファイル伝票明細レコード操作用クラス
    Private objConfMO As ITZP.ClsITZ09H                                               '設定ファイル伝票明細オプションレコード操作用クラス
    Private objConfDT As ITZP.ClsITZ09H                                               '設定ファイル伝票トレーラーレコード操作用クラス
    ''' <summary>
    ''' The file trailer converter is fed the last data row, as is the slip trailer for the final
    ''' slip.
    ''' </summary>
    Private objConfFT As ITZP.ClsITZ09H                                               '設定ファイルヘッダートレーラーレコード操作用クラス
    ''' <summary>
    ''' Taken from txtpath. The StreamWriter is opened with append False, so an existing file at
    ''' this path is overwritten.
    ''' </summary>
    Private strFileName As String                                                     '連携データ出力ファイル名
    ''' <summary>
    ''' Read from the FILE/BASELEN configuration row. The fixed-length writer pads each output line
    ''' to this length and compares combined record lengths against it when deciding whether records
    ''' can share a line.
    ''' </summary>
    Private intBaseLen As Integer                                                     '基本レコード長
    Private intIdtLen As Integer                                                      '識別子項目長
    ''' <summary>
    ''' Set in Button_Click to FIYFMT or CIYFMT; it is also the configuration table name passed to
    ''' GetConfFile and dropped again at the end of Button_Click.
    ''' </summary>
    Private strFileID As String                                                       '処理対象ファイル種別ＩＤ
    ''' <summary>
    ''' Passed to LP_GetConfigInfo as strFMT; the value FIXED makes record length, base length and
    ''' identifier length mandatory there.
    ''' </summary>
    Private strFormat As String                                                       '処理対象ファイル形式種別
    Private intIdtPos As Integer                                                      '識別子位置
    ''' <summary>
    ''' Read from FILE/IDTLINE. CRLF, CR, LF and TAB become the writer's NewLine; any other value
    ''' gives an empty NewLine.
    ''' </summary>
    Private strIdtLine As String                                                      '行区切記号
    ''' <summary>
    ''' Items in cboKaiinSeikyo are split on this character, and part 0 and part 1 become the
    ''' KSH_HSI_CD and KSH_SEI_NM filters.
    ''' </summary>
    Private Const c_strSep = ":"                                                      '名称区切記号
    ''' <summary>
    ''' This word and the two below are offered at the top of the received-date and delivery-date TO
    ''' lists. When one is chosen, the FROM value becomes a single-day, up-to or from-on filter
    ''' instead of the start of a range.
    ''' </summary>
    Private Const c_strNOMI As String = "のみ"                                        '期間-のみ
    Private Const c_strIZEN As String = "以前"                                        '期間-以前
    Private Const c_strIKOU As String = "以降"                                        '期間-以降
    ''' <summary>
    ''' Opened in Button_Click before any data query runs. It is closed by the writer methods on
    ''' success and again at LP_EndProc in Button_Click.
    ''' </summary>
    Private objSwriter As StreamWriter                                                'ファイル書込用オブジェクト
    ''' <summary>
    ''' Keyed by the record ID taken from KEY2 of the configuration (FH, DH, HO, DM, MO, DT, FT are
    ''' the keys the writers look up); each value is a structRec.
    ''' </summary>
    Private aryCol As SortedList                                                      '連携ファイル設定項目保持用

    ''' <summary>
    ''' Runs only the designer initialization. ITZ99Z and ITI099 are set only by the two-argument
    ''' constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
    ''************************************************************
    ''　機能：　　　画面クラスｺﾝｽﾄﾗｸﾀ(Ｓ設-2)
    ''
    ''　戻り値：　　なし
    ''
    ''　引数：　　　paraITZ99Z As ITZP.ClsITZ99Z  ：　共通クラス
    ''　　　　　　　paraITI099 As ClsITI099       ：　メニュー画面
    ''
    ''　機能説明：　各共通クラスのｲﾝｽﾀﾝｽ作成等の初期処理を行う
    ''************************************************************
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z,
                   ByRef paraITI099 As ClsITI099)

        ' Both arguments are passed ByRef but are only copied into fields; neither is reassigned
        ' here.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        '親フォームの設定
        ITZ99Z = paraITZ99Z                                                             'ローカル共通クラス設定
        '自クラスの設定
        ITI099 = paraITI099                                                             'メニュー画面クラス　　

    End Sub

#Region "事象"

    '********************************************************************************
    '*  [機能]  FORM LOAD時処理
    '*  [戻値]
    '*  [引数]  e：イベント発生元
    '*  [備考]
    '********************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Loads the form's configuration under the name ClsITI031. If it cannot be read, the rest
        ' of OnLoad is skipped, so the combos stay empty and no start entry is written to the
        ' operation history.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITIP", "ClsITI031", "ClsITI031") = False Then Exit Sub

        ' Applies the properties in the loaded ClsITI031 table to this form and its controls.
        ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ClsITI031"))

        '//ステータスラベルにメッセージを表示
        LP_SetDisplayStatus()
        '//ｺﾝﾎﾞﾎﾞｯｸｽへ値をセットする
        LPblnSetcbobox()

        ' Repaints once the four combo groups have been filled.
        Me.Refresh()

        '行操作ログ設定
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    '******************************************************************************
    '*  [機能]  INTO KEY/MOUSEクリック時処理
    '*  [戻値]
    '*  [引数]
    '*  [備考]
    '******************************************************************************
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        ' Position of the clicked button in the toolbar's Buttons collection.
        Dim intIdx As Integer
        '-----------------------------------------------------------------------------
        'MOUSEクリックでtoolbar buttonがクリックされた場合
        'EXITKEYが押されたことと同等の動作を行う
        '-----------------------------------------------------------------------------
        intIdx = Me.ctlToolBar_Exit.Buttons.IndexOf(e.Button)
        ' Only index 0 has an action; a click on any other button in this toolbar does nothing.
        Select Case intIdx
            Case 0
                Me.Close()                                                                  '終了
        End Select

    End Sub

    '********************************************************************************
    '*  [機能]  フォームクローズ前
    '*  [戻値]
    '*  [引数]  e:イベント発生元
    '*  [備考]
    '********************************************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '********************************************************************************
    '*  [機能]  フォームクローズ後
    '*  [戻値]
    '*  [引数]  e：イベント発生元
    '*  [備考]
    '********************************************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '設定ファイルヘッダーレコードの破棄
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ClsITI031", "ClsITI031")
        '行操作ログ設定
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

        ' The configuration data is dropped and the end entry logged before the base OnClosed
        ' runs, so Closed handlers run after both.
        MyBase.OnClosed(e)
    End Sub
#End Region

#Region "プライベートメソッド"
    '******************************************************************************
    '*  [機能]  画面表示時処理
    '*  [戻値]  True：成功  Flase：失敗
    '*  [引数]
    '*  [備考]
    '******************************************************************************
    Private Sub LP_SetDisplayStatus()

        'ヘッダーコンテキストメニューのQUITリンクを非使用にする
        Me.ctlToolBar.Visible = False

    End Sub

    '******************************************************************************
    '*  [機能]  コンボボッククリア処理
    '*  [戻値]  True：成功  Flase：失敗
    '*  [引数]  
    '*  [備考]  
    '******************************************************************************
    Private Sub LPblnSetcbobox()

        'ｺﾝﾎﾞﾎﾞｯｸｽへ値をセットする(受信日)
        Call LPblnSetcboJushinDT()
        'ｺﾝﾎﾞﾎﾞｯｸｽへ値をセットする(締め日)
        Call LpblnSetcboSimeDT()
        'ｺﾝﾎﾞﾎﾞｯｸｽへ値をセットする(納品日)
        Call LpblnSetcboNouhinDT()
        'ｺﾝﾎﾞﾎﾞｯｸｽへ値をセットする(会員請求)
        Call LpblnSetcboSeikyo()
    End Sub

    '******************************************************************************
    '*  [機能]  コンボボッククリア処理(受信日)
    '*  [戻値]  True：成功  Flase：失敗
    '*  [引数]  
    '*  [備考]  
    '******************************************************************************
    Private Sub LPblnSetcboJushinDT()

        ' Receives the rows of GetCboString; it is passed to GetCboString, which fills it with the
        ' combo items.
        Dim strSQL As String
        Dim strWork() As Object

        ' Concatenating onto vbNullString behaves as concatenating onto an empty string, so the
        ' SQL text starts empty.
        strSQL = vbNullString


        'SQL文の作成
        strSQL = strSQL & " SELECT DISTINCT FORMAT(ITTKSH.KSH_ADD_DT,'YYYYMMDD') " & vbCrLf
        ' The query lists each distinct creation date of undeleted slips for the current chain and
        ' vendor, formatted as YYYYMMDD text so the items compare as 8-character strings.
        strSQL = strSQL & " FROM  ITTKSH " & vbCrLf
        ' LP_SqlStr doubles any single quote in the code, so the value stays inside its quoted
        ' literal.
        strSQL = strSQL & " WHERE ITTKSH.KSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTKSH.KSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        ' Rows with a non-zero delete flag are left out of every combo list and of both data
        ' queries.
        strSQL = strSQL & " AND   ITTKSH.KSH_DEL_F = 0 " & vbCrLf

        '----------------------
        '発注伝票ヘッダから取得
        '----------------------
        If ITZ99Z.p_ITZ09G.GetCboString(strWork, 0, strSQL, True) Then


            ' FROM receives the plain list of dates.
            cboJushinFROM.Items.Clear()
            cboJushinFROM.Items.AddRange(strWork.Clone)

            ' TO also receives the plain list here, but the steps below clear it and build it
            ' again.
            cboJushinTO.Items.Clear()
            cboJushinTO.Items.AddRange(strWork.Clone)

            'コンボボックスへ判断スベキ項目をセットする
            ReDim strWork(0)

            ' The array ends with four slots: a blank entry and the three period words.
            ReDim strWork(1)

            ReDim strWork(2)

            ReDim strWork(3)

            strWork(0) = New Object
            strWork(1) = New Object
            strWork(2) = New Object
            strWork(3) = New Object

            ' The first TO item is blank text, so the user can leave TO unset while FROM is set.
            strWork(0) = "         "
            strWork(1) = c_strNOMI
            strWork(2) = c_strIZEN
            strWork(3) = c_strIKOU

            ' TO is rebuilt with the blank and the three words first, and the dates are appended
            ' after them.
            cboJushinTO.Items.Clear()
            cboJushinTO.Items.AddRange(strWork.Clone)


            ' The same query is run again with the last argument False, and the returned rows are
            ' appended to TO after the period words.
            If ITZ99Z.p_ITZ09G.GetCboString(strWork, 0, strSQL, False) Then

                ' Parsed as Not ((strWork(0) = Nothing) = True). Under VB comparison an empty
                ' string equals Nothing, so a first item that is Nothing or empty skips the
                ' append.
                If Not strWork(0) = Nothing = True Then
                    cboJushinTO.Items.AddRange(strWork.Clone)
                End If
            End If

        End If

    End Sub

    '******************************************************************************
    '*  [機能]  コンボボッククリア処理(締め日)
    '*  [戻値]  True：成功  Flase：失敗
    '*  [引数]  
    '*  [備考]  
    '******************************************************************************
    Private Sub LpblnSetcboSimeDT()

        ' Receives the distinct closing dates from GetCboString.
        Dim strSQL As String
        Dim strWork() As Object

        strSQL = vbNullString

        'SQL文の作成-------------------------------------------------------------------
        strSQL = strSQL & " SELECT DISTINCT ITTKSH.KSH_SIM_DT " & vbCrLf
        strSQL = strSQL & " FROM  ITTKSH " & vbCrLf
        strSQL = strSQL & " WHERE ITTKSH.KSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTKSH.KSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        ' Only undeleted slips for the current chain and vendor contribute closing dates.
        strSQL = strSQL & " AND   ITTKSH.KSH_DEL_F = 0" & vbCrLf

        '------------------------
        '発注伝票ヘッダから取得
        '------------------------

        If ITZ99Z.p_ITZ09G.GetCboString(strWork, 0, strSQL, True) Then


            ' The closing date has a single combo with no period words, so it always filters on
            ' one exact value.
            cboSimeDT.Items.Clear()
            cboSimeDT.Items.AddRange(strWork.Clone)

        End If

    End Sub

    '******************************************************************************
    '*  [機能]  コンボボッククリア処理(納品日)
    '*  [戻値]  True：成功  Flase：失敗
    '*  [引数]  
    '*  [備考]  
    '******************************************************************************
    Private Sub LpblnSetcboNouhinDT()

        ' Receives the distinct delivery dates from GetCboString.
        Dim strSQL As String
        Dim strWork() As Object

        strSQL = vbNullString


        'SQL文の作成
        strSQL = strSQL & " SELECT DISTINCT Format(ITTKSH.KSH_NOU_DT, '00000000') " & vbCrLf
        strSQL = strSQL & " FROM  ITTKSH " & vbCrLf
        strSQL = strSQL & " WHERE ITTKSH.KSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTKSH.KSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTKSH.KSH_DEL_F = 0 " & vbCrLf

        '----------------------
        '発注伝票ヘッダから取得
        '----------------------
        If ITZ99Z.p_ITZ09G.GetCboString(strWork, 0, strSQL, True) = True Then

            ' FROM gets the plain list of delivery dates.
            cboNouhinFROM.Items.Clear()
            cboNouhinFROM.Items.AddRange(strWork.Clone)

            ' TO gets the plain list for now; it is rebuilt below.
            cboNouhinTO.Items.Clear()
            cboNouhinTO.Items.AddRange(strWork.Clone)

            'コンボボックスへ判断スベキ項目をセットする      
            ReDim strWork(0)

            ReDim strWork(1)

            ReDim strWork(2)

            ReDim strWork(3)

            ' The four slots are filled in order: a blank entry, then the three period words.
            strWork(0) = New Object
            strWork(1) = New Object
            strWork(2) = New Object
            strWork(3) = New Object

            strWork(0) = "         "
            strWork(1) = c_strNOMI
            strWork(2) = c_strIZEN
            strWork(3) = c_strIKOU

            ' As with received dates, TO starts with the blank entry and the period words.
            cboNouhinTO.Items.Clear()
            cboNouhinTO.Items.AddRange(strWork.Clone)

            ' The dates are queried again and appended after the period words.
            If ITZ99Z.p_ITZ09G.GetCboString(strWork, 0, strSQL, False) = True Then

                ' A first element that is Nothing or an empty string leaves TO with only the blank
                ' entry and the three words.
                If Not strWork(0) = Nothing = True Then

                    cboNouhinTO.Items.AddRange(strWork.Clone)

                End If

            End If


        End If

    End Sub

    '******************************************************************************
    '*  [機能]  コンボボッククリア処理(会員請求)
    '*  [戻値]  True：成功  Flase：失敗
    '*  [引数]  
    '*  [備考]  
    '******************************************************************************
    Private Sub LpblnSetcboSeikyo()

        ' Receives the billing entries built from the two selected columns.
        Dim strSQL As String
        Dim strWork() As Object

        strSQL = vbNullString

        'SQL文の作成-------------------------------------------------------------------
        strSQL = strSQL & " SELECT DISTINCT ITTKSH.KSH_HSI_CD " & vbCrLf
        strSQL = strSQL & " ,ITTKSH.KSH_SEI_NM " & vbCrLf
        strSQL = strSQL & " FROM  ITTKSH " & vbCrLf
        strSQL = strSQL & " WHERE ITTKSH.KSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTKSH.KSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        ' Only undeleted slips for the current chain and vendor contribute billing entries.
        strSQL = strSQL & " AND   ITTKSH.KSH_DEL_F = 0" & vbCrLf

        '------------------------
        '発注伝票ヘッダから取得
        '------------------------


        If ITZ99Z.p_ITZ09G.GetCboString(strWork, 1, strSQL, True) = True Then


            ' The list is replaced, not appended, so reloading does not duplicate entries.
            cboKaiinSeikyo.Items.Clear()
            cboKaiinSeikyo.Items.AddRange(strWork.Clone)

        End If

    End Sub
    '********************************************************************************
    '*  [機能]  Button_Click:連携データ作成クリック時処理
    '*  [戻値]  
    '*  [引数]  
    '*  [備考]  
    '********************************************************************************
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        'エラーメッセージコレクション宣言
        Dim cllErr As New Collection

        'エラーの解除
        LPsubReleaseAllError()

        ' FROM and TO are compared as trimmed strings with ordinal ordering. For example, FROM
        ' 00001200 and TO 00000900 fails the check. When TO holds a period word, its kana sort
        ' after any digit, so the range check passes and the word is handled in the query.
        If (Trim(cboJushinFROM.Text) <> "") And (Trim(cboJushinTO.Text) <> "") Then
            If Trim(cboJushinFROM.Text) > Trim(cboJushinTO.Text) Then
                ' The message goes into FROM's Tag, and both boxes are queued in cllErr for
                ' SetCtlError at LP_EndClick.
                cboJushinFROM.Tag = "日付の整合性にエラーがあります"
                cllErr.Add(cboJushinFROM)
                cllErr.Add(cboJushinTO)
                ' Jumping to LP_EndClick skips the remaining checks, including the format and path
                ' checks, so the output file is not opened on this path.
                GoTo LP_EndClick
            End If
        End If
        ' A period word needs a FROM date to act on, so a blank FROM with a word in TO is
        ' rejected. A blank FROM with a plain date in TO is accepted and becomes a single-day
        ' filter in the queries.
        If (Trim(cboJushinFROM.Text) = "") And (Trim(cboJushinTO.Text) <> "") Then

            ' Trimmed once so the three comparisons below see the same text.
            Dim confeirmJushin As String = Trim(cboJushinTO.Text)

            If confeirmJushin = c_strNOMI OrElse _
               confeirmJushin = c_strIZEN OrElse _
               confeirmJushin = c_strIKOU Then
                ' Reported on FROM, since FROM is the value the chosen word needs.
                cboJushinFROM.Tag = "日付の整合性にエラーがあります"
                cllErr.Add(cboJushinFROM)
                cllErr.Add(cboJushinTO)
                GoTo LP_EndClick
            End If
        End If

        ' The delivery-date range check works the same way, comparing the zero-padded 8-character
        ' texts as strings.
        If (Trim(cboNouhinFROM.Text) <> "") And (Trim(cboNouhinTO.Text) <> "") Then
            If Trim(cboNouhinFROM.Text) > Trim(cboNouhinTO.Text) Then
                cboNouhinFROM.Tag = "日付の整合性にエラーがあります"
                cllErr.Add(cboNouhinFROM)
                cllErr.Add(cboNouhinTO)
                GoTo LP_EndClick
            End If
        End If
        ' A period word in the delivery TO box with a blank FROM is rejected for the same reason
        ' as for received dates.
        If (Trim(cboNouhinFROM.Text) = "") And (Trim(cboNouhinTO.Text) <> "") Then

            Dim confeirmNouhin As String = Trim(cboNouhinTO.Text)

            If confeirmNouhin = c_strNOMI OrElse _
               confeirmNouhin = c_strIZEN OrElse _
               confeirmNouhin = c_strIKOU Then
                ' Both delivery boxes are queued so both are marked.
                cboNouhinFROM.Tag = "日付の整合性にエラーがあります"
                cllErr.Add(cboNouhinFROM)
                cllErr.Add(cboNouhinTO)

                ' Ends validation here; the format and path checks are skipped.
                GoTo LP_EndClick
            End If
        End If
        '必須チェック
        If Not rdoFixed.Checked And Not rdoCSV.Checked Then
            ' A missing format is reported with a message box and the handler returns at once. No
            ' control is marked, and the file is not opened.
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "書式を指定してください", Me.Text)
            ' No error has been queued at this point, because every earlier failure jumps past
            ' this check.
            Exit Sub
        End If

        ' The path box must hold text before any attempt is made to open the file.
        If ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) = False Then
            ' An empty path only queues an error; the handler still reaches LP_EndClick, where the
            ' queued error ends it.
            txtpath.Tag = "保存パスを入力して下さい"
            cllErr.Add(txtpath)
        Else

            ' The chosen path is kept in strFileName for the StreamWriter constructor below.
            strFileName = txtpath.Text
            ' Opening the writer both tests the path and creates or truncates the file in
            ' Shift_JIS. The file therefore exists as soon as the inputs pass, even if no data is
            ' found afterwards.
            Try
                ' file exist check
                objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Catch ex As Exception
                ' Any exception from the constructor, for example a missing folder or a name that
                ' cannot be used, gives this same message.
                txtpath.Tag = "指定したパスは存在しません"
                cllErr.Add(txtpath)
            End Try

        End If

' Every validation jump lands here.
LP_EndClick:

        ' When any control failed, the errors are shown and the handler ends. On every such path
        ' the writer was not opened in this click.
        If cllErr.Count > 0 Then
            ' The queued controls are handed to SetCtlError, which receives the messages set in
            ' their Tag properties.
            Call ITZ99Z.p_ITZ09C.SetCtlError(cllErr)
            Exit Sub
        End If

        'データ存在チェックを追加
        If Me.LP_DataCheckProc = False Then
            ' Closing here leaves an empty file at the chosen path.
            objSwriter.Close()
            Exit Sub
        End If

        ' The wait cursor stays on through the query, the configuration load and the writing, and
        ' is reset at LP_EndProc.
        Me.Cursor = Cursors.WaitCursor
        ' Fills dsTemp with the joined rows. Because the filters match the count just checked, the
        ' first table holds at least one row, which the writers rely on when they read row 0.
        LP_CreateDataSet()
        dsTemp = dsTemp

        ' The fixed option selects configuration table FIYFMT and format FIXED; otherwise CIYFMT
        ' and CSV are used.
        If rdoFixed.Checked Then

            strFileID = "FIYFMT"
            strFormat = "FIXED"

            ' A configuration failure skips writing but still goes through LP_EndProc, so the
            ' writer is closed and the configuration table is dropped.
            If Not LP_GetConfigInfo(strFileID, strFormat) Then
                GoTo LP_EndProc
            End If
            ' The writer returns False only after logging an exception, and the failure message is
            ' shown for that case.
            If Not CreateSndFile() Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました", Me.Text)
            Else
                ' Shown after CreateSndFile has closed the writer itself.
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました", Me.Text)
            End If

        Else

            ' CSV output reads its record layouts from CIYFMT.
            strFileID = "CIYFMT"
            strFormat = "CSV"

            ' The failure message was already shown inside LP_GetConfigInfo.
            If Not LP_GetConfigInfo(strFileID, strFormat) Then
                GoTo LP_EndProc
            End If
            ' The CSV writer writes each record on its own line and does not use intBaseLen.
            If Not CreateSndFileCSV() Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました", Me.Text)
            Else
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました", Me.Text)
            End If

        End If

' Reached on every path after the data check has passed, whether or not a writer method already
' closed objSwriter.
LP_EndProc:
        ' On the exception path of a writer, the writer is still open when control reaches here,
        ' so this close writes out the lines produced before the error.
        objSwriter.Close()                                                              '連携データファイルをクローズする
        '----------------------------------------------------------------
        'ファイル構成情報メモリテーブルをドロップする
        '----------------------------------------------------------------
        ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)
        ' Restores the cursor that was set before LP_CreateDataSet.
        Me.Cursor = Cursors.Default

    End Sub

    '********************************************************************************
    '*  [機能]  LP_DataCheckProc:データ存在チェック
    '*  [戻値]  データが存在する場合、True
    '*  [引数]  
    '*  [備考]  
    '********************************************************************************
    Private Function LP_DataCheckProc() As Boolean

        'SQL文の作成
        Dim strSQL As String = "SELECT "

        ' Counts rows of the same join and the same WHERE clauses that LP_CreateDataSet reads,
        ' less its ITTSSM join. The two methods must be changed together, or the count and the
        ' written rows can disagree.
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        ' The detail join multiplies rows, so the count is the number of joined detail rows, and a
        ' header with no detail still counts as one row.
        strSQL = strSQL & " FROM  ( ITTKSH" & vbCrLf
        strSQL = strSQL & " LEFT JOIN ITTKSM " & vbCrLf
        strSQL = strSQL & "     ON  (ITTKSM.KSM_SYA_CD = ITTKSH.KSH_SYA_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_BST_CD = ITTKSH.KSH_BST_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_MSE_CD = ITTKSH.KSH_MSE_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_SEI_CD = ITTKSH.KSH_SEI_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_TRI_CD = ITTKSH.KSH_TRI_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_NOU_DT = ITTKSH.KSH_NOU_DT)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_DEN_NO = ITTKSH.KSH_DEN_NO)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_REN_NO = ITTKSH.KSH_REN_NO)" & vbCrLf
        ' The delete flag is part of the join, so a detail row is joined only when its flag equals
        ' the header's.
        strSQL = strSQL & "     AND (ITTKSM.KSM_DEL_F  = ITTKSH.KSH_DEL_F))" & vbCrLf

        ' Slip headers from ITTSSH are matched on the same eight keys plus the delete flag; an
        ' unmatched header still counts.
        strSQL = strSQL & " LEFT JOIN ITTSSH " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSH.SSH_SYA_CD = ITTKSH.KSH_SYA_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_BST_CD = ITTKSH.KSH_BST_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_MSE_CD = ITTKSH.KSH_MSE_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_SEI_CD = ITTKSH.KSH_SEI_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_TRI_CD = ITTKSH.KSH_TRI_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_NOU_DT = ITTKSH.KSH_NOU_DT)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_DEN_NO = ITTKSH.KSH_DEN_NO)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_REN_NO = ITTKSH.KSH_REN_NO)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_DEL_F  = ITTKSH.KSH_DEL_F )" & vbCrLf

        ' Restricts the count to the current chain and vendor, as the combo lists were.
        strSQL = strSQL & " WHERE ITTKSH.KSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTKSH.KSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        '受信日
        If Trim(cboJushinFROM.Text) <> String.Empty Then
            If Trim(cboJushinTO.Text) <> String.Empty Then

                Dim confeirmJushin As String = Trim(cboJushinTO.Text)

                ' The first period word, c_strNOMI, falls to the final Else and becomes an exact
                ' match.
                If confeirmJushin <> c_strNOMI AndAlso _
                   confeirmJushin <> c_strIZEN AndAlso _
                   confeirmJushin <> c_strIKOU Then

                    ' The creation timestamp is formatted to 8-digit text, so the comparison is
                    ' between strings of the same shape as the combo items.
                    strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd') BETWEEN "
                    strSQL = strSQL & "'" & LP_SqlStr(Trim(cboJushinFROM.Text)) & "' AND "
                    strSQL = strSQL & "'" & LP_SqlStr(Trim(cboJushinTO.Text)) & "'" & vbCrLf

                ElseIf confeirmJushin = c_strIZEN Then
                    strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd') <= '" & LP_SqlStr(Trim(cboJushinFROM.Text)) & "'" & vbCrLf
                ElseIf confeirmJushin = c_strIKOU Then
                    strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd') >= '" & LP_SqlStr(Trim(cboJushinFROM.Text)) & "'" & vbCrLf
                Else
                    strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd')  = '" & LP_SqlStr(Trim(cboJushinFROM.Text)) & "'" & vbCrLf
                End If

            Else
                ' FROM alone selects that single creation date.
                strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd')  = '" & LP_SqlStr(Trim(cboJushinFROM.Text)) & "'" & vbCrLf
            End If
        Else

            If Trim(cboJushinTO.Text) <> String.Empty Then
                ' TO alone with a date selects that single date.
                strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd')  = '" & LP_SqlStr(Trim(cboJushinTO.Text)) & "'" & vbCrLf
            End If
        End If


        '締め日
        If Trim(cboSimeDT.Text) <> "" Then
            ' The closing date is compared as a quoted string with the chosen text.
            strSQL = strSQL & " AND  ITTKSH.KSH_SIM_DT = '" & LP_SqlStr(Trim(cboSimeDT.Text)) & "'" & vbCrLf
        End If

        '納品日
        If Trim(cboNouhinFROM.Text) <> String.Empty Then
            If Trim(cboNouhinTO.Text) <> String.Empty Then

                Dim confeirmNouhin As String = Trim(cboNouhinTO.Text)

                If confeirmNouhin <> c_strNOMI AndAlso _
                   confeirmNouhin <> c_strIZEN AndAlso _
                   confeirmNouhin <> c_strIKOU Then
                    strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT BETWEEN "
                    ' LP_SqlNum keeps only the numeric part, so text that is not a number becomes
                    ' 0 instead of being placed in the SQL as written.
                    strSQL = strSQL & LP_SqlNum(Trim(cboNouhinFROM.Text)) & " AND "
                    strSQL = strSQL & LP_SqlNum(Trim(cboNouhinTO.Text)) & vbCrLf

                ElseIf confeirmNouhin = c_strIZEN Then
                    ' The second period word makes FROM an upper bound.
                    strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT <= " & LP_SqlNum(Trim(cboNouhinFROM.Text)) & vbCrLf
                ElseIf confeirmNouhin = c_strIKOU Then
                    ' The third period word makes FROM a lower bound.
                    strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT >= " & LP_SqlNum(Trim(cboNouhinFROM.Text)) & vbCrLf
                Else
                    ' Reached for c_strNOMI: an exact match on FROM.
                    strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT  = " & LP_SqlNum(Trim(cboNouhinFROM.Text)) & vbCrLf
                End If
            Else

                ' FROM alone selects that single delivery date.
                strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT = " & LP_SqlNum(Trim(cboNouhinFROM.Text)) & vbCrLf
            End If
        Else

            If Trim(cboNouhinTO.Text) <> String.Empty Then
                ' TO alone holds a date here, because a word with a blank FROM is rejected before
                ' this query runs.
                strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT = " & LP_SqlNum(Trim(cboNouhinTO.Text)) & vbCrLf
            End If
        End If


        '会員請求
        If Trim(cboKaiinSeikyo.Text) <> "" Then
            ' Part 0 of the text split on c_strSep is the code and part 1 is the name. Text
            ' without the separator has no part 1, and that lookup raises an exception.
            strSQL = strSQL & " AND ITTKSH.KSH_HSI_CD = '" & Trim(ITZ99Z.p_ITZ09A.ReSNGL(cboKaiinSeikyo.Text.Split(c_strSep)(0))) & "'" & vbCrLf
            strSQL = strSQL & " AND ITTKSH.KSH_SEI_NM = '" & Trim(ITZ99Z.p_ITZ09A.ReSNGL(cboKaiinSeikyo.Text.Split(c_strSep)(1))) & "'" & vbCrLf
        End If

        ' Undeleted headers only, matching the combo lists.
        strSQL = strSQL & " AND ITTKSH.KSH_DEL_F = 0" & vbCrLf

        ' p_oleRdr is a reader shared through p_ITZ09D; it is opened, read once and closed before
        ' this method returns True.
        With ITZ99Z.p_ITZ09D
            ' OpenReader failing shows the no-data message and returns False.
            If .OpenReader(.p_oleRdr, strSQL) Then
                ' COUNT(*) returns one row; if Read finds none, this is also treated as no data.
                If .p_oleRdr.Read() Then
                    ' A count of zero shows a different message number from the two no-row cases.
                    If .GetString(.p_oleRdr, 0) = 0 Then                                        ' カウント数が0 の場合
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)                        'NO DATA
                        .p_oleRdr.Close()
                        Return (False)
                    End If
                Else
                    '対象データなし
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)                         'NO DATA
                    .p_oleRdr.Close()
                    Return (False)
                End If
            Else
                '処理を終了する
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)                             'NO DATA
                Return (False)
            End If

            ' Closed only after a non-zero count.
            .p_oleRdr.Close()
        End With

        ' True lets Button_Click continue to LP_CreateDataSet.
        Return (True)

    End Function

    '**********************************************************************
    '*  [機能]  LP_CreateDataSet：データセット作成処理
    '*  [戻値]  True / False
    '*  [引数]
    '*  [備考]
    '**********************************************************************
    Private Function LP_CreateDataSet() As Boolean
        ' The previous run's data set is released before the new query.
        dsTemp = Nothing                                                    '明細用データセットクリア
        dsTemp = New DataSet
        Dim strSQL As String = ""

        ' Each column is aliased, and the writers and the ClsITZ09H converters look up DataRow
        ' values by these alias names. Renaming an alias means changing those lookups too.
        strSQL = "  SELECT "

        '発注伝票ヘッダレコード
        strSQL = strSQL & " ITTKSH.KSH_SYA_CD   AS KSH_SYA_CD   " & vbCrLf  '企業コード
        strSQL = strSQL & ",ITTKSH.KSH_BST_CD   AS KSH_BST_CD   " & vbCrLf  '店舗コード
        strSQL = strSQL & ",ITTKSH.KSH_MSE_CD   AS KSH_MSE_CD   " & vbCrLf  '店舗運用コード
        strSQL = strSQL & ",ITTKSH.KSH_SEI_CD   AS KSH_SEI_CD   " & vbCrLf  '請求先コード
        strSQL = strSQL & ",ITTKSH.KSH_TRI_CD   AS KSH_TRI_CD   " & vbCrLf  '取引先コード
        strSQL = strSQL & ",ITTKSH.KSH_NOU_DT   AS KSH_NOU_DT   " & vbCrLf  '納品日
        strSQL = strSQL & ",ITTKSH.KSH_DEN_NO   AS KSH_DEN_NO   " & vbCrLf  '伝票番号
        strSQL = strSQL & ",ITTKSH.KSH_REN_NO   AS KSH_REN_NO   " & vbCrLf  '連番
        strSQL = strSQL & ",ITTKSH.KSH_CMH_NO   AS KSH_CMH_NO   " & vbCrLf  'コメント枝番
        strSQL = strSQL & ",ITTKSH.KSH_DAT_KBN  AS KSH_DAT_KBN  " & vbCrLf  'データ区分
        strSQL = strSQL & ",ITTKSH.KSH_SOU_CD   AS KSH_SOU_CD   " & vbCrLf  '送信区分
        strSQL = strSQL & ",ITTKSH.KSH_GYO_MSG  AS KSH_GYO_MSG  " & vbCrLf  '行数及びメッセージ量
        strSQL = strSQL & ",ITTKSH.KSH_DAT_DT   AS KSH_DAT_DT   " & vbCrLf  'データ作成日
        strSQL = strSQL & ",ITTKSH.KSH_HAT_DT   AS KSH_HAT_DT   " & vbCrLf  '発注日
        strSQL = strSQL & ",ITTKSH.KSH_JUR_DT   AS KSH_JUR_DT   " & vbCrLf  '受理日
        strSQL = strSQL & ",ITTKSH.KSH_TOK_KBN  AS KSH_TOK_KBN  " & vbCrLf  '特売区分
        strSQL = strSQL & ",ITTKSH.KSH_KIK_CD   AS KSH_KIK_CD   " & vbCrLf  '季節コード
        strSQL = strSQL & ",ITTKSH.KSH_MSG      AS KSH_MSG      " & vbCrLf  'メッセージ
        strSQL = strSQL & ",ITTKSH.KSH_KDN_NO   AS KSH_KDN_NO   " & vbCrLf  '構成伝票番号
        strSQL = strSQL & ",ITTKSH.KSH_TEI_KBN  AS KSH_TEI_KBN  " & vbCrLf  '提携カード区分
        strSQL = strSQL & ",ITTKSH.KSH_NDN_KBN  AS KSH_NDN_KBN  " & vbCrLf  '値引区分
        strSQL = strSQL & ",ITTKSH.KSH_ROT_KBN  AS KSH_ROT_KBN  " & vbCrLf  'ロット区分
        strSQL = strSQL & ",ITTKSH.KSH_NSK_MSG  AS KSH_NSK_MSG  " & vbCrLf  '値引対象金額参照メッセージ
        strSQL = strSQL & ",ITTKSH.KSH_SIM_DT   AS KSH_SIM_DT   " & vbCrLf  '締め日
        strSQL = strSQL & ",ITTKSH.KSH_JCK_CD   AS KSH_JCK_CD   " & vbCrLf  '受注締めコード
        strSQL = strSQL & ",ITTKSH.KSH_JKN_KANA AS KSH_JKN_KANA " & vbCrLf  '受注者カナ名
        strSQL = strSQL & ",ITTKSH.KSH_JKN_NM   AS KSH_JKN_NM   " & vbCrLf  '受注者名
        strSQL = strSQL & ",ITTKSH.KSH_NTS_CD   AS KSH_NTS_CD   " & vbCrLf  '納品者コード
        strSQL = strSQL & ",ITTKSH.KSH_NGK_GOU  AS KSH_NGK_GOU  " & vbCrLf  '値引後金額（合計）
        strSQL = strSQL & ",ITTKSH.KSH_SYA_NM   AS KSH_SYA_NM   " & vbCrLf  '部課名
        strSQL = strSQL & ",ITTKSH.KSH_SEI_KANA AS KSH_SEI_KANA " & vbCrLf  '請求先カナ名
        strSQL = strSQL & ",ITTKSH.KSH_SEI_NM   AS KSH_SEI_NM   " & vbCrLf  '請求先名
        strSQL = strSQL & ",ITTKSH.KSH_MSE_KANA AS KSH_MSE_KANA " & vbCrLf  '店舗運用カナ名
        strSQL = strSQL & ",ITTKSH.KSH_MSE_NM   AS KSH_MSE_NM   " & vbCrLf  '店舗運用名
        strSQL = strSQL & ",ITTKSH.KSH_HSI_CD   AS KSH_HSI_CD   " & vbCrLf  '発信コード
        ' KSH_FIL_CHR2 is selected twice, here as KSH_NNS_CD and below as itself, and KSH_FIL_CHR3
        ' likewise appears as KSH_NOS_NM, so a row carries each value under both names.
        strSQL = strSQL & ",ITTKSH.KSH_FIL_CHR2 AS KSH_NNS_CD   " & vbCrLf  '年賀コード
        strSQL = strSQL & ",ITTKSH.KSH_NOS_KANA AS KSH_NOS_KANA " & vbCrLf  '納品者カナ名
        strSQL = strSQL & ",ITTKSH.KSH_FIL_CHR3 AS KSH_NOS_NM   " & vbCrLf  '納品者名
        strSQL = strSQL & ",ITTKSH.KSH_FIL_CHR1 AS KSH_FIL_CHR1 " & vbCrLf  'フィラーチャー１
        strSQL = strSQL & ",ITTKSH.KSH_FIL_CHR2 AS KSH_FIL_CHR2 " & vbCrLf  'フィラーチャー２
        strSQL = strSQL & ",ITTKSH.KSH_FIL_CHR3 AS KSH_FIL_CHR3 " & vbCrLf  'フィラーチャー３
        strSQL = strSQL & ",ITTKSH.KSH_FIL_CHR4 AS KSH_FIL_CHR4 " & vbCrLf  'フィラーチャー４
        strSQL = strSQL & ",ITTKSH.KSH_FIL_CHR5 AS KSH_FIL_CHR5 " & vbCrLf  'フィラーチャー５
        strSQL = strSQL & ",ITTKSH.KSH_FIL_NUM1 AS KSH_FIL_NUM1 " & vbCrLf  'フィラーナンバー１
        strSQL = strSQL & ",ITTKSH.KSH_FIL_NUM2 AS KSH_FIL_NUM2 " & vbCrLf  'フィラーナンバー２
        strSQL = strSQL & ",ITTKSH.KSH_FIL_NUM3 AS KSH_FIL_NUM3 " & vbCrLf  'フィラーナンバー３
        strSQL = strSQL & ",ITTKSH.KSH_FIL_NUM4 AS KSH_FIL_NUM4 " & vbCrLf  'フィラーナンバー４
        strSQL = strSQL & ",ITTKSH.KSH_FIL_NUM5 AS KSH_FIL_NUM5 " & vbCrLf  'フィラーナンバー５
        strSQL = strSQL & ",ITTKSH.KSH_ADD_DT   AS KSH_ADD_DT   " & vbCrLf  '登録日時
        strSQL = strSQL & ",ITTKSH.KSH_UPD_DT   AS KSH_UPD_DT   " & vbCrLf  '更新日時

        '発注伝票明細レコード
        strSQL = strSQL & ",ITTKSM.KSM_GYO_NO   AS KSM_GYO_NO   " & vbCrLf  '行番号
        strSQL = strSQL & ",ITTKSM.KSM_CMH_NO   AS KSM_CMH_NO   " & vbCrLf  'コメント枝番号
        strSQL = strSQL & ",ITTKSM.KSM_DAT_KBN  AS KSM_DAT_KBN  " & vbCrLf  'データ区分
        strSQL = strSQL & ",ITTKSM.KSM_JAN_CD   AS KSM_JAN_CD   " & vbCrLf  'ＪＡＮコード
        strSQL = strSQL & ",ITTKSM.KSM_SHO_CD   AS KSM_SHO_CD   " & vbCrLf  'スーパー商品コード
        strSQL = strSQL & ",ITTKSM.KSM_KJN_CD   AS KSM_KJN_CD   " & vbCrLf  'スーパー企画コード
        strSQL = strSQL & ",ITTKSM.KSM_IRISU    AS KSM_IRISU    " & vbCrLf  'メーカー入数
        strSQL = strSQL & ",ITTKSM.KSM_SHO_KANA AS KSM_SHO_KANA " & vbCrLf  '商品名カナ
        strSQL = strSQL & ",ITTKSM.KSM_SHO_NM   AS KSM_SHO_NM   " & vbCrLf  '商品名漢字
        strSQL = strSQL & ",ITTKSM.KSM_SU       AS KSM_SU       " & vbCrLf  '数量
        strSQL = strSQL & ",ITTKSM.KSM_JTN_SU   AS KSM_JTN_SU   " & vbCrLf  '受注総数
        strSQL = strSQL & ",ITTKSM.KSM_HTN_KBN  AS KSM_HTN_KBN  " & vbCrLf  '発注単位
        strSQL = strSQL & ",ITTKSM.KSM_NSK_GEN  AS KSM_NSK_GEN  " & vbCrLf  '値引後原単価
        strSQL = strSQL & ",ITTKSM.KSM_NSK_GAK  AS KSM_NSK_GAK  " & vbCrLf  '値引後原価金額
        strSQL = strSQL & ",ITTKSM.KSM_ZEI_KBN  AS KSM_ZEI_KBN  " & vbCrLf  '課税区分
        strSQL = strSQL & ",ITTKSM.KSM_ZEI_RIT  AS KSM_ZEI_RIT  " & vbCrLf  '税率
        strSQL = strSQL & ",ITTKSM.KSM_NOK_CD   AS KSM_NOK_CD   " & vbCrLf  '納価コード
        strSQL = strSQL & ",ITTKSM.KSM_NOK_NM   AS KSM_NOK_NM   " & vbCrLf  '納価コードメッセージ
        strSQL = strSQL & ",ITTKSM.KSM_SIH_SIT  AS KSM_SIH_SIT  " & vbCrLf  '仕入時税率
        strSQL = strSQL & ",ITTKSM.KSM_SIH_DT   AS KSM_SIH_DT   " & vbCrLf  '仕入時適用開始日
        strSQL = strSQL & ",ITTKSM.KSM_FIL_CHR1 AS KSM_FIL_CHR1 " & vbCrLf  'フィラーチャー１
        strSQL = strSQL & ",ITTKSM.KSM_FIL_CHR2 AS KSM_FIL_CHR2 " & vbCrLf  'フィラーチャー２
        strSQL = strSQL & ",ITTKSM.KSM_FIL_CHR3 AS KSM_FIL_CHR3 " & vbCrLf  'フィラーチャー３
        strSQL = strSQL & ",ITTKSM.KSM_FIL_CHR4 AS KSM_FIL_CHR4 " & vbCrLf  'フィラーチャー４
        strSQL = strSQL & ",ITTKSM.KSM_FIL_CHR5 AS KSM_FIL_CHR5 " & vbCrLf  'フィラーチャー５
        strSQL = strSQL & ",ITTKSM.KSM_FIL_NUM1 AS KSM_FIL_NUM1 " & vbCrLf  'フィラーナンバー１
        strSQL = strSQL & ",ITTKSM.KSM_FIL_NUM2 AS KSM_FIL_NUM2 " & vbCrLf  'フィラーナンバー２
        strSQL = strSQL & ",ITTKSM.KSM_FIL_NUM3 AS KSM_FIL_NUM3 " & vbCrLf  'フィラーナンバー３
        strSQL = strSQL & ",ITTKSM.KSM_FIL_NUM4 AS KSM_FIL_NUM4 " & vbCrLf  'フィラーナンバー４
        strSQL = strSQL & ",ITTKSM.KSM_FIL_NUM5 AS KSM_FIL_NUM5 " & vbCrLf  'フィラーナンバー５
        strSQL = strSQL & ",ITTKSM.KSM_ADD_DT   AS KSM_ADD_DT   " & vbCrLf  '登録日時
        strSQL = strSQL & ",ITTKSM.KSM_UPD_DT   AS KSM_UPD_DT   " & vbCrLf  '更新日時
        ' The detail delete flag is selected; the join already requires it to equal the header's.
        strSQL = strSQL & ",ITTKSM.KSM_DEL_F    AS KSM_DEL_F    " & vbCrLf  '削除フラグ

        '仕入伝票ヘッダレコード
        strSQL = strSQL & ",ITTSSH.SSH_SHO_KBN  AS SSH_SHO_KBN  " & vbCrLf  '証憑区分
        strSQL = strSQL & ",ITTSSH.SSH_JYO_KBN  AS SSH_JYO_KBN  " & vbCrLf  '仕入状況区分

        'インターフェース (JOIN) 条件
        strSQL = strSQL & " FROM (( ITTKSH " & vbCrLf

        '発注伝票明細
        strSQL = strSQL & " LEFT JOIN ITTKSM " & vbCrLf
        strSQL = strSQL & "     ON  (ITTKSM.KSM_SYA_CD = ITTKSH.KSH_SYA_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_BST_CD = ITTKSH.KSH_BST_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_MSE_CD = ITTKSH.KSH_MSE_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_SEI_CD = ITTKSH.KSH_SEI_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_TRI_CD = ITTKSH.KSH_TRI_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_NOU_DT = ITTKSH.KSH_NOU_DT)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_DEN_NO = ITTKSH.KSH_DEN_NO)" & vbCrLf
        strSQL = strSQL & "     AND (ITTKSM.KSM_REN_NO = ITTKSH.KSH_REN_NO)" & vbCrLf
        ' The delete flag is part of the join, as in the count query.
        strSQL = strSQL & "     AND (ITTKSM.KSM_DEL_F  = ITTKSH.KSH_DEL_F ))" & vbCrLf

        '仕入伝票ヘッダ
        strSQL = strSQL & " LEFT JOIN ITTSSH " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSH.SSH_SYA_CD = ITTKSH.KSH_SYA_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_BST_CD = ITTKSH.KSH_BST_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_MSE_CD = ITTKSH.KSH_MSE_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_SEI_CD = ITTKSH.KSH_SEI_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_TRI_CD = ITTKSH.KSH_TRI_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_NOU_DT = ITTKSH.KSH_NOU_DT)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_DEN_NO = ITTKSH.KSH_DEN_NO)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSH.SSH_REN_NO = ITTKSH.KSH_REN_NO)" & vbCrLf
        ' Slip headers are matched on the same keys as the detail join.
        strSQL = strSQL & "     AND (ITTSSH.SSH_DEL_F  = ITTKSH.KSH_DEL_F ))" & vbCrLf

        '仕入伝票明細
        strSQL = strSQL & " LEFT JOIN ITTSSM " & vbCrLf
        strSQL = strSQL & "     ON  (ITTSSM.SSM_SYA_CD = ITTKSM.KSM_SYA_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_BST_CD = ITTKSM.KSM_BST_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_MSE_CD = ITTKSM.KSM_MSE_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_SEI_CD = ITTKSM.KSM_SEI_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_TRI_CD = ITTKSM.KSM_TRI_CD)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_NOU_DT = ITTKSM.KSM_NOU_DT)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEN_NO = ITTKSM.KSM_DEN_NO)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_REN_NO = ITTKSM.KSM_REN_NO)" & vbCrLf
        strSQL = strSQL & "     AND (ITTSSM.SSM_GYO_NO = ITTKSM.KSM_GYO_NO)" & vbCrLf
        ' The delete flag is compared to the detail's flag, not the header's.
        strSQL = strSQL & "     AND (ITTSSM.SSM_DEL_F  = ITTKSM.KSM_DEL_F )" & vbCrLf

        '発注伝票ヘッダ条件
        strSQL = strSQL & " WHERE ITTKSH.KSH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTKSH.KSH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        '受信日
        If Trim(cboJushinFROM.Text) <> String.Empty Then
            If Trim(cboJushinTO.Text) <> String.Empty Then

                Dim confeirmJushin As String = Trim(cboJushinTO.Text)

                If confeirmJushin <> c_strNOMI AndAlso _
                   confeirmJushin <> c_strIZEN AndAlso _
                   confeirmJushin <> c_strIKOU Then

                    strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd') BETWEEN "
                    strSQL = strSQL & "'" & LP_SqlStr(Trim(cboJushinFROM.Text)) & "' AND "
                    strSQL = strSQL & "'" & LP_SqlStr(Trim(cboJushinTO.Text)) & "'" & vbCrLf

                ElseIf confeirmJushin = c_strIZEN Then
                    strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd') <= '" & LP_SqlStr(Trim(cboJushinFROM.Text)) & "'" & vbCrLf
                ElseIf confeirmJushin = c_strIKOU Then
                    strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd') >= '" & LP_SqlStr(Trim(cboJushinFROM.Text)) & "'" & vbCrLf
                Else
                    strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd')  = '" & LP_SqlStr(Trim(cboJushinFROM.Text)) & "'" & vbCrLf
                End If

            Else
                strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd')  = '" & LP_SqlStr(Trim(cboJushinFROM.Text)) & "'" & vbCrLf
            End If
        Else

            If Trim(cboJushinTO.Text) <> String.Empty Then
                strSQL = strSQL & " AND Format(ITTKSH.KSH_ADD_DT,'yyyyMMdd')  = '" & LP_SqlStr(Trim(cboJushinTO.Text)) & "'" & vbCrLf
            End If
        End If


        '締め日
        If Trim(cboSimeDT.Text) <> "" Then
            ' Exact match on the chosen closing date.
            strSQL = strSQL & " AND  ITTKSH.KSH_SIM_DT = '" & LP_SqlStr(Trim(cboSimeDT.Text)) & "'" & vbCrLf
        End If

        '納品日
        If Trim(cboNouhinFROM.Text) <> String.Empty Then
            If Trim(cboNouhinTO.Text) <> String.Empty Then

                Dim confeirmNouhin As String = Trim(cboNouhinTO.Text)
                If confeirmNouhin <> c_strNOMI AndAlso _
                   confeirmNouhin <> c_strIZEN AndAlso _
                   confeirmNouhin <> c_strIKOU Then
                    strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT BETWEEN "
                    strSQL = strSQL & LP_SqlNum(Trim(cboNouhinFROM.Text)) & " AND "
                    strSQL = strSQL & LP_SqlNum(Trim(cboNouhinTO.Text)) & vbCrLf

                ElseIf confeirmNouhin = c_strIZEN Then
                    strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT <= " & LP_SqlNum(Trim(cboNouhinFROM.Text)) & vbCrLf
                ElseIf confeirmNouhin = c_strIKOU Then
                    strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT >= " & LP_SqlNum(Trim(cboNouhinFROM.Text)) & vbCrLf
                Else
                    strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT  = " & LP_SqlNum(Trim(cboNouhinFROM.Text)) & vbCrLf
                End If
            Else

                strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT = " & LP_SqlNum(Trim(cboNouhinFROM.Text)) & vbCrLf
            End If
        Else

            If Trim(cboNouhinTO.Text) <> String.Empty Then
                strSQL = strSQL & " AND ITTKSH.KSH_NOU_DT = " & LP_SqlNum(Trim(cboNouhinTO.Text)) & vbCrLf
            End If
        End If

        '会員請求
        If Trim(cboKaiinSeikyo.Text) <> "" Then

            ' Same split of the billing text into code and name as in the count query; text
            ' without c_strSep raises an exception on part 1.
            strSQL = strSQL & " AND  ITTKSH.KSH_HSI_CD = '" & Trim(ITZ99Z.p_ITZ09A.ReSNGL(cboKaiinSeikyo.Text.Split(c_strSep)(0))) & "'" & vbCrLf
            strSQL = strSQL & " AND  ITTKSH.KSH_SEI_NM = '" & Trim(ITZ99Z.p_ITZ09A.ReSNGL(cboKaiinSeikyo.Text.Split(c_strSep)(1))) & "'" & vbCrLf
        End If

        ' Undeleted headers only.
        strSQL = strSQL & " AND ITTKSH.KSH_DEL_F = 0" & vbCrLf

        ' The sort order matches the slip key the writers compare (branch, store, billing, vendor,
        ' delivery date, slip number, sequence). Rows of one slip are therefore contiguous, and a
        ' change of key means a new slip. KSM_GYO_NO orders the lines within a slip.
        strSQL = strSQL & " ORDER BY KSH_SYA_CD" & vbCrLf
        strSQL = strSQL & "         ,KSH_BST_CD" & vbCrLf
        strSQL = strSQL & "         ,KSH_MSE_CD" & vbCrLf
        strSQL = strSQL & "         ,KSH_SEI_CD" & vbCrLf
        strSQL = strSQL & "         ,KSH_TRI_CD" & vbCrLf
        strSQL = strSQL & "         ,KSH_NOU_DT" & vbCrLf
        strSQL = strSQL & "         ,KSH_DEN_NO" & vbCrLf
        strSQL = strSQL & "         ,KSH_REN_NO" & vbCrLf
        strSQL = strSQL & "         ,KSM_GYO_NO" & vbCrLf

        ' OpenDataSet fills dsTemp with a table named ITTKSHM; the writers read it through
        ' Tables(0).
        dsTemp = Nothing
        ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTKSHM", strSQL)

    End Function

    '**********************************************************************
    '*  [機能]  CreateSndFile：送信ファイル作成処理
    '*  [戻値]  True：成功  Flase：失敗    
    '*  [引数]
    '*  [備考]
    '**********************************************************************
    Private Function CreateSndFile()

        ' Walks the ordered rows once: the file header from the first row; for each change of slip
        ' key, the previous slip's trailer, then header and header option; detail and detail
        ' option for every row; and finally the last slip trailer and the file trailer. Each
        ' record is passed through LP_WriteRecords.
        Try

            ' Text from earlier records waiting to share a fixed-length line; LP_WriteRecords
            ' returns its new value after every record.
            Dim strRec As String                                                'レコードデータ出力用
            Dim strData As String                                               'レコードデータ編集用
            Dim strMixedrec As String
            Dim i As Integer
            ' Assigning Nothing gives a structRec with every field at its default.
            Dim udtRecInfo As structRec = Nothing                               'レコード構成情報
            Dim drRow() As DataRow
            ' Select with no filter returns every row in table order, which is the ORDER BY order
            ' of the query.
            drRow = dsTemp.Tables(0).Select()



            ' Recorded before any output is written.
            datEnd = Now                                                        '最終処理日付退避

            '------------------------------------------------------------------------------------------------
            '桁数設定    ( 行区切で設定する改行コードに応じて、性能設計書の記録様式を変更する )
            '------------------------------------------------------------------------------------------------
            Select Case strIdtLine                                              '行区切で条件分岐
                ' Each recognised line-break keyword sets the terminator that every WriteLine
                ' below appends.
                Case "CRLF"
                    objSwriter.NewLine = ControlChars.CrLf
                Case "CR"
                    objSwriter.NewLine = Chr(13)
                Case "LF"
                    objSwriter.NewLine = Chr(10)
                Case "TAB"
                    objSwriter.NewLine = ControlChars.Tab
                Case Else
                    ' With an empty NewLine, WriteLine appends nothing, so the padded records
                    ' follow one another in the file.
                    objSwriter.NewLine = ""
                    ' strIdtLine is cleared as well, so after this run it holds only one of the
                    ' four recognised keywords or an empty string.
                    strIdtLine = ""
            End Select

            'レコードデータ初期化
            strRec = String.Empty
            ' strMixedrec carries the previous record's MIXEDREC setting into each LP_WriteRecords
            ' call. Starting at YES means the first record is not treated as following a non-mixed
            ' record, so nothing is flushed ahead of it.
            strData = String.Empty
            '混合レコード構成有無
            strMixedrec = "YES"

            '--------------------------------------------------------------------------------
            '共通ヘッダー及び伝票ヘッダー関連レコードの編集、出力
            '--------------------------------------------------------------------------------
            'ファイルヘッダーレコード編集処理
            udtRecInfo = aryCol("FH")                                           'ファイル構成情報
            ' A record type is written only when its USAGE is exactly YES. The file header takes
            ' its values from row 0, which exists because LP_DataCheckProc returned a non-zero
            ' count.
            If udtRecInfo.strUsage = "YES" Then                                 'ファイルヘッダーレコード使用時への処理
                'レコードデータ初期化
                strData = String.Empty
                'ファイルヘッダーレコード
                objConfFH.ConvData(drRow(0), strData)
                '連携データファイルへ出力
                strRec = LP_WriteRecords(strRec, strData, udtRecInfo, strMixedrec)
                ' After each record, strMixedrec takes that record's own setting for the next
                ' call.
                strMixedrec = udtRecInfo.strMixedRec
            End If
            ' Holds the previous row, so the trailer of a finished slip is built from that slip's
            ' last row, not from the first row of the next slip.
            Dim drTemp As DataRow = Nothing                                     '明細取出し時の一時退避用
            'キー初期化
            Dim strKSH_BST_CD As String = String.Empty
            Dim strKSH_MSE_CD As String = String.Empty
            Dim strKSH_SEI_CD As String = String.Empty
            Dim strKSH_TRI_CD As String = String.Empty
            Dim intKSH_NOU_DT As Integer = 0
            Dim strKSH_DEN_NO As String = String.Empty
            Dim strKSH_REN_NO As String = String.Empty

            ' The seven key comparisons are joined with And, so all of them are evaluated for
            ' every row. KSH_NOU_DT is compared after CInt.
            For i = drRow.GetLowerBound(0) To drRow.GetUpperBound(0)
                '伝票キーの判定
                If Not (strKSH_BST_CD = drRow(i)("KSH_BST_CD") And
                        strKSH_MSE_CD = drRow(i)("KSH_MSE_CD") And
                        strKSH_SEI_CD = drRow(i)("KSH_SEI_CD") And
                        strKSH_TRI_CD = drRow(i)("KSH_TRI_CD") And
                        intKSH_NOU_DT = CInt(drRow(i)("KSH_NOU_DT")) And
                        strKSH_DEN_NO = drRow(i)("KSH_DEN_NO") And
                        strKSH_REN_NO = drRow(i)("KSH_REN_NO")) Then
                    ' No trailer is written before the first slip, since drTemp is still Nothing
                    ' then.
                    If Not (IsNothing(drTemp)) Then                             '明細取出し時の一時退避データが存在する
                        '伝票トレーラーレコードの編集、出力
                        udtRecInfo = aryCol("DT")                               'ファイル構成情報
                        If udtRecInfo.strUsage = "YES" Then                     '伝票トレーラーレコード使用時への処理
                            'レコードデータ初期化
                            strData = String.Empty
                            ' The trailer uses drTemp, the last row of the slip that has just
                            ' ended.
                            objConfDT.ConvData(drTemp, strData)                 '伝票トレーラーレコード
                            '連携データファイルへ出力
                            strRec = LP_WriteRecords(strRec, strData, udtRecInfo, strMixedrec)
                            strMixedrec = udtRecInfo.strMixedRec
                        End If
                    End If
                    '伝票ヘッダーレコードの編集、出力
                    udtRecInfo = aryCol("DH")                                   'ファイル構成情報
                    ' Slip header and header option are written once per slip, from the slip's
                    ' first row.
                    If udtRecInfo.strUsage = "YES" Then                         '伝票ヘッダーレコード使用時への処理
                        'レコードデータ初期化
                        strData = String.Empty
                        ' Converted from the current row, the first one carrying the new key.
                        objConfDH.ConvData(drRow(i), strData)
                        '連携データファイルへ出力
                        strRec = LP_WriteRecords(strRec, strData, udtRecInfo, strMixedrec)
                        strMixedrec = udtRecInfo.strMixedRec
                    End If
                    '伝票ヘッダーオプションレコードの編集、出力
                    udtRecInfo = aryCol("HO")                                   'ファイル構成情報
                    If udtRecInfo.strUsage = "YES" Then                         '伝票ヘッダーオプションレコード使用時への処理
                        'レコードデータ初期化
                        strData = String.Empty
                        ' The header option is written right after the slip header.
                        objConfHO.ConvData(drRow(i), strData)
                        '連携データファイルへ出力
                        strRec = LP_WriteRecords(strRec, strData, udtRecInfo, strMixedrec)
                        strMixedrec = udtRecInfo.strMixedRec
                    End If
                End If
                '伝票明細レコードの編集、出力
                udtRecInfo = aryCol("DM")                                       'ファイル構成情報
                ' The detail and detail option are written for every row, including the first row
                ' of each slip. A header with no detail lines gives one row with null detail
                ' columns.
                If udtRecInfo.strUsage = "YES" Then                             '伝票明細レコード使用時への処理
                    'レコードデータ初期化
                    strData = String.Empty
                    ' Each row produces one detail record.
                    objConfDM.ConvData(drRow(i), strData)
                    '連携データファイルへ出力
                    strRec = LP_WriteRecords(strRec, strData, udtRecInfo, strMixedrec)
                    strMixedrec = udtRecInfo.strMixedRec
                End If
                '伝票明細オプションレコードの編集、出力
                udtRecInfo = aryCol("MO")                                       'ファイル構成情報
                If udtRecInfo.strUsage = "YES" Then                             '伝票明細オプションレコード使用時への処理
                    'レコードデータ初期化
                    strData = String.Empty
                    ' Each row also produces one detail option record when that record is in use.
                    objConfMO.ConvData(drRow(i), strData)
                    '連携データファイルへ出力
                    strRec = LP_WriteRecords(strRec, strData, udtRecInfo, strMixedrec)
                    strMixedrec = udtRecInfo.strMixedRec
                End If
                'キーコンテキスト設定
                strKSH_BST_CD = drRow(i)("KSH_BST_CD")
                strKSH_MSE_CD = drRow(i)("KSH_MSE_CD")
                strKSH_SEI_CD = drRow(i)("KSH_SEI_CD")
                strKSH_TRI_CD = drRow(i)("KSH_TRI_CD")
                intKSH_NOU_DT = drRow(i)("KSH_NOU_DT")
                strKSH_DEN_NO = drRow(i)("KSH_DEN_NO")
                strKSH_REN_NO = drRow(i)("KSH_REN_NO")

                ' Kept for the trailer that is written when the next key change is found.
                drTemp = drRow(i)                                               '明細出力終了時の次のヘッダー伝票情報退避
            Next

            '伝票トレーラーレコードの編集、出力
            udtRecInfo = aryCol("DT")                                           'ファイル構成情報
            ' The last slip's trailer is written after the loop from the final row, because no
            ' later key change triggers it.
            If udtRecInfo.strUsage = "YES" Then                                 '伝票トレーラーレコード使用時への処理
                'レコードデータ初期化
                strData = String.Empty
                ' The final row belongs to the last slip because of the ORDER BY.
                objConfDT.ConvData(drRow(drRow.GetUpperBound(0)), strData)      '伝票トレーラーレコード
                '連携データファイルへ出力
                strRec = LP_WriteRecords(strRec, strData, udtRecInfo, strMixedrec)
                strMixedrec = udtRecInfo.strMixedRec
            End If

            'ファイルトレーラーレコードの編集、出力
            udtRecInfo = aryCol("FT")                                           'ファイル構成情報
            ' The file trailer is converted from the final row as well.
            If udtRecInfo.strUsage = "YES" Then                                 'ファイルトレーラーレコード使用時への処理
                'レコードデータ初期化
                strData = String.Empty
                'ファイルトレーラーレコード
                objConfFT.ConvData(drRow(drRow.GetUpperBound(0)), strData)
                '連携データファイルへ出力
                strRec = LP_WriteRecords(strRec, strData, udtRecInfo, strMixedrec)
                ' The MIXEDREC setting is updated as for every other record, although no further
                ' records follow in this run.
                strMixedrec = udtRecInfo.strMixedRec
            End If

            '終端コード
            If Trim(strRec) <> String.Empty Then
                ' Text still pending in strRec is padded to intBaseLen and written as the last
                ' line. Whitespace-only pending text is dropped.
                strRec = ITZ99Z.p_ITZ09A.RPadB(strRec, intBaseLen)
                objSwriter.WriteLine(strRec)
            End If

            ' Button_Click closes the writer again at its LP_EndProc.
            objSwriter.Close()                                                  '連携データファイルをクローズする

            Return True

        Catch ex As Exception
            ' The exception message is logged and False is returned, and Button_Click shows the
            ' failure message. The writer stays open and is closed by Button_Click.
            ITZ99Z.WriteLog(Me.Text, "CreateSndFile", ex.Message)               'ログに出力する
            Return False
        End Try

    End Function

    '********************************************************************************
    '*  [機能]  LP_WriteRecords：レコード出力処理
    '*  [戻値]  退避レコードデータ
    '*  [引数]	strOld      As String    : 退避レコードデータ
    '*          strNew      As String    : 編集レコードデータ
    '*          paraStruct  As structRec : レコード構成情報
    '*          strOldMixed As String    : 直前レコードの混合レコード構成
    '*  [備考]
    '********************************************************************************
    Private Function LP_WriteRecords(ByVal strOld As String,
                                    ByVal strNew As String,
                                    ByVal paraStruct As structRec,
                                    ByVal strOldMixed As String) As String

        ' Returns the text left pending after this record. Callers must pass that value back in as
        ' strOld on the next call and write any remainder at the end, as CreateSndFile does.
        Dim intDataLen As Integer

        ' A record configured with MIXEDREC YES can share a line with the pending text.
        If paraStruct.strMixedRec = "YES" Then
            ' After a record whose MIXEDREC is NO, any pending text is written alone and this
            ' record starts a new pending line.
            If strOldMixed = "NO" Then
                If Not strOld = String.Empty Then                               '退避レコードデータ前処理
                    ' Padded to intBaseLen before it is written.
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty                                       '退避レコードデータクリア
                End If
                ' The new record becomes the start of the next line.
                strOld = strOld & strNew
                Return (strOld)
            End If
            ' Otherwise the new record is added to the pending text if the combined length,
            ' measured with LenB, fits within intBaseLen.
            intDataLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
            ' On overflow the pending text is written padded and the new record is returned. When
            ' nothing is pending and the new record alone is at least intBaseLen long, control
            ' falls through to the MultiRec test below.
            If intDataLen > intBaseLen Then                                      'データ長チェック
                If strOld = String.Empty Then
                Else
                    ' Example with intBaseLen 100: 90 pending plus 20 new gives 110, so the 90 are
                    ' written padded to 100 and the 20 become the pending text.
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = strNew
                    Return strOld
                End If
            ElseIf intDataLen = intBaseLen Then
                If strOld = String.Empty Then
                Else
                    strOld = strOld & strNew
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty                                       '退避レコードデータクリア
                    Return (strOld)
                End If
            Else
                ' Under the limit the record is appended to the pending text. For example, 60
                ' pending plus 30 new leaves 90 pending.
                strOld = strOld & strNew
                Return (strOld)
            End If
            ' Reached only when nothing is pending and the new record alone is at least intBaseLen
            ' long. The record is written padded on its own line.
            objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
            ' In this branch strOld is still empty, so the sum below equals LenB(strNew), which is
            ' at least intBaseLen. Every path of the block therefore returns an empty string.
            If paraStruct.strMultiRec = "YES" Then
                If strOldMixed = "NO" Then
                    If Not strOld = String.Empty Then                               '退避レコードデータ前処理
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty                                       '退避レコードデータクリア
                        Return (strOld)
                    End If
                    strOld = strOld & strNew
                    Return (strOld)
                End If
                ' Recomputed with the same empty strOld as above.
                intDataLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If intDataLen > intBaseLen Then                                     'データ長チェック
                    If strOld = String.Empty Then
                        Return (strOld)
                    Else
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty                                       '退避レコードデータクリア
                        Return (strOld)
                    End If
                ElseIf intDataLen = intBaseLen Then
                    If strOld = String.Empty Then
                        Return (strOld)
                    Else
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty                                       '退避レコードデータクリア
                        Return (strOld)
                    End If
                Else
                    strOld = strOld & strNew
                    Return (strOld)
                End If
            End If
            ' Returns the still-empty pending text when MULTIREC is not YES.
            Return (strOld)
        End If
        ' A record that is not mixed but has MULTIREC YES packs into the pending text under the
        ' same length rules as a mixed record.
        If paraStruct.strMultiRec = "YES" Then
            ' Lengths are measured with LenB, the same measure used for mixed records.
            intDataLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
            If intDataLen > intBaseLen Then                                      'データ長チェック
                ' A record that alone reaches or passes intBaseLen, with nothing pending, is
                ' written padded on its own line.
                If strOld = String.Empty Then
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Return (strOld)
                End If
                ' Overflow writes the pending text and keeps the new record pending. For example,
                ' 80 pending plus 30 new with intBaseLen 100 writes the 80 and leaves the 30.
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = strNew
                Return (strOld)
            ElseIf intDataLen = intBaseLen Then
                ' An exact fit with nothing pending writes the record alone.
                If strOld = String.Empty Then
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Return (strOld)
                End If
                ' An exact fit with pending text writes both on one line and clears the pending
                ' text.
                strOld = strOld & strNew
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty                                           '退避レコードデータクリア
                Return (strOld)
            Else
                ' Under the limit, the record waits for the next one. For example, 40 pending plus
                ' 30 new leaves 70 pending.
                strOld = strOld & strNew
                Return (strOld)
            End If
        Else
            ' A record that is neither mixed nor multi first flushes any pending text on its own
            ' line.
            If Not strOld = String.Empty Then
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If
            ' The record is then written alone, padded to intBaseLen, and nothing is left pending.
            strOld = strOld & strNew
            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
            objSwriter.WriteLine(strOld)
            strOld = String.Empty
        End If
        ' Empty for the single-record path; the multi and mixed paths returned earlier.
        Return (strOld)
    End Function

    '********************************************************************************
    '*  [機能]  LP_GetConfigInfo：ファイル構成情報取得処理
    '*  [戻値]  True / False
    '*  [引数]	strID    As String : ファイル種別ＩＤ
    '*          strFMT   As String : ファイル形式種別
    '*  [備考]
    '********************************************************************************
    Private Function LP_GetConfigInfo(ByVal strID As String, ByVal strFMT As String)

        ' A new list for each call, so records from an earlier run do not carry over.
        aryCol = Nothing
        aryCol = New SortedList

        ' Stays False unless every check below passes; the LP_EndProc label reads it.
        Dim blnRet As Boolean = False

        'ファイル構成情報の取得
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strID) = False Then
            ' The configuration table named strID could not be loaded.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", Me.Text)
            GoTo LP_EndProc
        End If

        Dim rows() As DataRow
        ' Sorted by KEY1 and then KEY2, so all settings of one record ID sit next to each other.
        ' The grouping loop below depends on this and stores a record when KEY2 changes.
        rows = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strID).Select("", "KEY1 ASC,KEY2 ASC")
        ' Fewer than two rows fails. One row gives an upper bound of 0 and an empty table gives
        ' -1.
        If rows.GetUpperBound(0) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", Me.Text)
            GoTo LP_EndProc
        End If

        Dim strRecID As String
        Dim udtRecInfo As structRec
        Dim intCount As Integer
        '定義ファイル項目数を取得する
        strRecID = String.Empty
        '基本レコード長
        intBaseLen = Nothing
        '識別子位置
        intIdtPos = Nothing
        '識別子項目長
        intIdtLen = Nothing
        '行区切文字
        strIdtLine = Nothing
        'レコード構成情報
        intCount = 0
        ' The starting record: MULTIREC and MIXEDREC default to NO when the configuration gives no
        ' value, while IDENT and USAGE start empty so that missing values can be detected.
        udtRecInfo = Nothing
        udtRecInfo.strIdent = String.Empty
        udtRecInfo.strUsage = String.Empty
        udtRecInfo.strMultiRec = "NO"
        udtRecInfo.strMixedRec = "NO"
        udtRecInfo.intRecLen = Nothing
        ' strRecID is filled from KEY2 on each record row.
        udtRecInfo.strRecID = String.Empty

        Dim i As Integer

        ' Runs over the sorted rows, FILE rows and record rows alike.
        For i = rows.GetLowerBound(0) To rows.GetUpperBound(0)          'データ無くなるまでループ

            ' A missing KUBUN, KEY1 or KEY2 stops the load with a message for that field.
            If IsDBNull(rows(i)("KUBUN")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", Me.Text)
                GoTo LP_EndProc
            End If
            If IsDBNull(rows(i)("KEY1")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", Me.Text)
                GoTo LP_EndProc
            End If
            If IsDBNull(rows(i)("KEY2")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", Me.Text)
                GoTo LP_EndProc
            End If

            'システム基本情報レコードの読み込み
            If rows(i)("KEY1") = "FILE" Then                                    'キー情報＝ＦＩＬＥ（FormatConfig.txt識別項目）＝システムコンフィグレーション否
                Select Case rows(i)("KEY2")
                    Case "BASELEN"                                              '基本レコード長
                        ' Stored in the field that LP_WriteRecords and CreateSndFile use for
                        ' padding and packing.
                        intBaseLen = rows(i)("VALUE")
                    Case "IDTPOS"                                               '識別子位置
                        intIdtPos = rows(i)("VALUE")
                    Case "IDTLEN"                                               '識別子項目長
                        intIdtLen = rows(i)("VALUE")
                    Case "IDTLINE"                                              '行区切文字
                        ' The keyword that the writers map to the line terminator.
                        strIdtLine = rows(i)("VALUE")
                End Select
            Else
                ' A record row without KEY3 ends the load as a failure without a message.
                If IsDBNull(rows(i)("KEY3")) Then
                    GoTo LP_EndProc
                End If
                'レコード名称が初期値の場合、レコード名称に設定する
                If strRecID = String.Empty Then
                    ' The first record row fixes the ID being gathered.
                    strRecID = rows(i)("KEY2")
                End If
                ' A new KEY2 means the previous record is complete, so it is checked and stored
                ' before the new one starts. The last record is stored after the loop.
                If rows(i)("KEY2") <> strRecID Then
                    'レコード名称が変わった場合、直前のレコード構成情報を格納する
                    If udtRecInfo.strUsage = String.Empty Then
                        ' USAGE is required for every record, used or not.
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
                        GoTo LP_EndProc
                    Else
                        ' A used record also needs IDENT, and for FIXED it needs a non-zero
                        ' RECLEN.
                        If udtRecInfo.strUsage = "YES" Then
                            If udtRecInfo.strIdent = String.Empty Then          'レコード識別子未設定
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                                GoTo LP_EndProc
                            End If
                            ' intRecLen = Nothing is a test for 0, so a RECLEN of 0 counts as
                            ' missing.
                            If strFMT = "FIXED" And udtRecInfo.intRecLen = Nothing Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                                GoTo LP_EndProc
                            End If
                        End If
                        ' If the same KEY2 appears under two different KEY1 values, the second
                        ' group reaches Add with a key already present, and SortedList.Add raises
                        ' an exception.
                        aryCol.Add(udtRecInfo.strRecID, udtRecInfo)                         'シート情報
                        intCount = intCount + 1
                        ' Reset to the same defaults as before the loop.
                        udtRecInfo = Nothing
                        udtRecInfo.strIdent = String.Empty
                        udtRecInfo.strUsage = String.Empty
                        udtRecInfo.strMultiRec = "NO"
                        udtRecInfo.strMixedRec = "NO"
                        udtRecInfo.intRecLen = Nothing
                        udtRecInfo.strRecID = String.Empty
                        ' The new ID becomes the one being gathered.
                        strRecID = rows(i)("KEY2")
                    End If
                End If
                ' Set on every row, so the stored record carries the ID of the rows it was built
                ' from.
                udtRecInfo.strRecID = rows(i)("KEY2")
                ' Only these five KEY3 values are read; any other is ignored.
                Select Case rows(i)("KEY3")
                    Case "IDENT"                                                'レコード識別子
                        ' A null IDENT becomes empty, and that is reported later if the record is
                        ' used.
                        If IsDBNull(rows(i)("VALUE")) Then
                            udtRecInfo.strIdent = String.Empty
                        Else
                            udtRecInfo.strIdent = rows(i)("VALUE")
                        End If
                    Case "USAGE"                                                'レコード使用有無
                        If IsDBNull(rows(i)("VALUE")) Then
                            udtRecInfo.strUsage = String.Empty
                        Else
                            udtRecInfo.strUsage = rows(i)("VALUE")
                        End If
                    Case "MULTIREC"                                             '複数レコード
                        ' A null value leaves the NO default in place.
                        If Not IsDBNull(rows(i)("VALUE")) Then
                            udtRecInfo.strMultiRec = rows(i)("VALUE")
                        End If
                    Case "MIXEDREC"                                             '混合レコード
                        If Not IsDBNull(rows(i)("VALUE")) Then
                            udtRecInfo.strMixedRec = rows(i)("VALUE")
                        End If
                    Case "RECLEN"                                               'レコード長
                        ' A non-numeric length becomes 0, and for FIXED the completeness check
                        ' then reports it as missing.
                        If Not (IsNumeric(rows(i)("VALUE"))) Then
                            udtRecInfo.intRecLen = Nothing
                        Else
                            udtRecInfo.intRecLen = rows(i)("VALUE")
                        End If
                End Select
            End If
        Next
        'レコード使用有無チェック
        If udtRecInfo.strUsage = String.Empty Then
            ' The final record gets the same checks as the records stored inside the loop.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
            GoTo LP_EndProc
        End If
        'レコードが使用されている場合、項目チェックを行う
        If udtRecInfo.strUsage = "YES" Then
            If udtRecInfo.strIdent = String.Empty Then                          'レコード識別子未設定
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                GoTo LP_EndProc
            End If
            ' For FIXED, a RECLEN of 0 counts as missing, as in the loop.
            If strFMT = "FIXED" And udtRecInfo.intRecLen = Nothing Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                GoTo LP_EndProc
            End If
        End If

        ' Stores the last record, which the loop never reaches a change of KEY2 for.
        aryCol.Add(udtRecInfo.strRecID, udtRecInfo)                         'シート情報
        intCount = intCount + 1

        '基本レコード長初期値チェック
        If strFMT = "FIXED" And intBaseLen = Nothing Then
            ' A BASELEN of 0 or an absent one fails for FIXED; CSV output does not use it.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", Me.Text)
            GoTo LP_EndProc
        End If
        '識別子位置初期値チェック
        If intIdtPos = 0 Then
            ' IDTPOS is required for both formats.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", Me.Text)
            GoTo LP_EndProc
        End If
        '識別子項目長初期値チェック
        If strFMT = "FIXED" And intIdtLen = Nothing Then
            ' IDTLEN is required only for FIXED.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", Me.Text)
            GoTo LP_EndProc
        End If
        '前処理
        'レコード定義を取得する
        udtRecInfo = Nothing
        'キーワードの取得
        If aryCol.Count = 0 Then
            ' Failing when no record definitions were stored.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", Me.Text)
            GoTo LP_EndProc
        End If

        '設定ファイルヘッダーレコードアクセスクラス生成
        If rdoCSV.Checked Then
            ' The CSV layout names are chosen from the radio button, not from strFMT. Button_Click
            ' sets both from the same radio, so they agree.
            objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLFH")                    '設定ファイルヘッダーレコードアクセスクラス生成
            objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLDH")                    '設定ファイル伝票ヘッダーレコードアクセスクラス生成
            objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLHO")                    '設定ファイル伝票ヘッダーオプションレコードアクセスクラス生成
            objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLDM")                    '設定ファイル伝票明細レコードアクセスクラス生成
            objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLMO")                    '設定ファイル伝票明細オプションレコードアクセスクラス生成
            objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLDT")                    '設定ファイル伝票トレーラーレコードアクセスクラス生成
            objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CIYRLFT")                    '設定ファイルヘッダートレーラーレコードアクセスクラス生成
        Else
            ' Fixed-length layout names for the same seven record types.
            objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLFH")                    '設定ファイルヘッダーレコードアクセスクラス生成
            objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLDH")                    '設定ファイル伝票ヘッダーレコードアクセスクラス生成
            objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLHO")                    '設定ファイル伝票ヘッダーオプションレコードアクセスクラス生成
            objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLDM")                    '設定ファイル伝票明細レコードアクセスクラス生成
            objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLMO")                    '設定ファイル伝票明細オプションレコードアクセスクラス生成
            objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLDT")                    '設定ファイル伝票トレーラーレコードアクセスクラス生成
            objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FIYRLFT")                    '設定ファイルヘッダートレーラーレコードアクセスクラス生成
        End If

        '各種レコード情報の読込を行う
        udtRecInfo = aryCol("FH")                                               'ファイル構成情報
        ' A converter loads its layout only when its record is used. The writers call a converter
        ' only under the same USAGE YES test, so they never use an unloaded one.
        If udtRecInfo.strUsage = "YES" Then                                     '使用時
            ' A failed layout load stops the remaining loads.
            If objConfFH.GetRecordInf() = False Then                            '設定ファイルヘッダーレコード操作用クラス初期処理    
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", Me.Text)
                GoTo LP_EndProc
            End If
        End If
        udtRecInfo = aryCol("DH")                                               'ファイル構成情報
        If udtRecInfo.strUsage = "YES" Then                                     '使用時
            If objConfDH.GetRecordInf() = False Then                            '設定ファイル伝票ヘッダーレコード操作用クラス初期処理
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", Me.Text)
                GoTo LP_EndProc
            End If
        End If
        udtRecInfo = aryCol("HO")                                               'ファイル構成情報
        If udtRecInfo.strUsage = "YES" Then                                     '使用時
            If objConfHO.GetRecordInf() = False Then                            '設定ファイル伝票ヘッダーオプションレコード操作用クラス初期処理
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", Me.Text)
                GoTo LP_EndProc
            End If
        End If
        udtRecInfo = aryCol("DM")                                               'ファイル構成情報
        If udtRecInfo.strUsage = "YES" Then                                     '使用時
            If objConfDM.GetRecordInf() = False Then                            '設定ファイル伝票明細レコード操作用クラス初期処理
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", Me.Text)
                GoTo LP_EndProc
            End If
        End If
        udtRecInfo = aryCol("MO")                                               'ファイル構成情報
        If udtRecInfo.strUsage = "YES" Then                                     '使用時
            If objConfMO.GetRecordInf() = False Then                            '設定ファイル伝票明細オプションレコード操作用クラス初期処理
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", Me.Text)
                GoTo LP_EndProc
            End If
        End If
        udtRecInfo = aryCol("DT")                                               'ファイル構成情報
        If udtRecInfo.strUsage = "YES" Then                                     '使用時
            If objConfDT.GetRecordInf() = False Then                            '設定ファイル伝票トレーラーレコード操作用クラス初期処理
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", Me.Text)
                GoTo LP_EndProc
            End If
        End If
        udtRecInfo = aryCol("FT")                                               'ファイル構成情報
        If udtRecInfo.strUsage = "YES" Then                                     '使用時
            If objConfFT.GetRecordInf() = False Then                            '設定ファイルヘッダートレーラーレコード操作用クラス初期処理
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", Me.Text)
                GoTo LP_EndProc
            End If
        End If
        ' Reached only after every check and every used layout load has succeeded.
        blnRet = True

' Every failure path jumps here. On failure the converters are cleared, while aryCol keeps
' whatever was stored before the failure.
LP_EndProc:
        '失敗時はレコード操作用クラスを破棄する
        If Not blnRet Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If
        ' Button_Click goes straight to its LP_EndProc when this is False.
        Return (blnRet)
    End Function

    '********************************************************************************
    '*  [機能]  LinkLabel_Click:参照ボタンクリック時処理  
    '*  [戻値]  
    '*  [引数]  
    '*  [備考]  
    '********************************************************************************
    Private Sub LinkLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkpath.Click
        ' Folder where the save dialog opens.
        Dim strWKPATH As String
        Dim rows As DataRow()
        ' Uses the first WKPATH entry in the system configuration. When there is none, it falls
        ' back to the root of drive C.
        If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rows) Then
            strWKPATH = rows(0)("VALUE")
        Else
            strWKPATH = "c:\"
        End If

        ' Combining with an empty string leaves the folder path as the base value.
        ctlDlg.InitialDirectory = ITZ99Z.Combine(strWKPATH, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex counts from 1, so 2 preselects the all-files filter, not the text-file
        ' filter.
        ctlDlg.FilterIndex = 2
        ' The process's current directory is restored after the dialog closes.
        ctlDlg.RestoreDirectory = True
        ' Only OK changes the path; Cancel leaves txtpath as it was.
        If ctlDlg.ShowDialog() = DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If
    End Sub

    '********************************************************************************
    '*  [機能]  lnkpath_LinkClicked:参照ボタンクリック時処理  
    '*  [戻値]  
    '*  [引数]  
    '*  [備考]  
    '********************************************************************************
    Private Sub lnkpath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Same steps as LinkLabel_Click, taking the dialog's folder from WKPATH or drive C.
        Dim strWKPATH As String
        Dim rows As DataRow()
        If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rows) Then
            strWKPATH = rows(0)("VALUE")
        Else
            strWKPATH = "c:\"
        End If

        ' Same initial folder, filter and restore settings as LinkLabel_Click.
        ctlDlg.InitialDirectory = ITZ99Z.Combine(strWKPATH, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ctlDlg.FilterIndex = 2
        ctlDlg.RestoreDirectory = True
        ' Only OK updates txtpath.
        If ctlDlg.ShowDialog() = DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If
    End Sub

    '********************************************************************************
    '*  [機能]  CreateSndFileCSV：送信ファイル作成処理(CSV)
    '*  [戻値]  True：成功  Flase：失敗    
    '*  [引数]
    '*  [備考]
    '********************************************************************************
    Private Function CreateSndFileCSV()
        ' Same walk over the rows as CreateSndFile, but each converted record is written directly
        ' as one line, with no padding, no line packing and no use of intBaseLen.
        Try

            Dim strRec As String                                                'レコードデータ出力用
            Dim i As Integer
            Dim drRows() As DataRow                                             'レコード行用
            ' Rows come in the ORDER BY order of LP_CreateDataSet, which the slip key test depends
            ' on.
            drRows = dsTemp.Tables(0).Select()

            ' Recorded before any output is written, as in the fixed-length writer.
            datEnd = Now                                                        '最終処理日付退避

            '------------------------------------------------------------------------------------------------
            '桁数設定    ( 行区切で設定する改行コードに応じて、性能設計書の記録様式を変更する )
            '------------------------------------------------------------------------------------------------
            Select Case strIdtLine                                              '行区切で条件分岐
                ' Any other value (区切無) makes NewLine empty, so the CSV records follow each
                ' other with no line end, as in the fixed-length writer.
                Case "CRLF"
                    ' The chosen terminator ends every CSV record written below.
                    objSwriter.NewLine = ControlChars.CrLf
                Case "CR"
                    objSwriter.NewLine = Chr(13)
                Case "LF"
                    objSwriter.NewLine = Chr(10)
                Case "TAB"
                    objSwriter.NewLine = ControlChars.Tab
                Case Else
                    objSwriter.NewLine = ""
            End Select

            'レコードデータ初期化
            strRec = String.Empty

            'ファイルヘッダーレコード編集処理
            Dim udtRecInfo As structRec = aryCol("FH")                               'ファイル構成情報
            ' The file header is built from row 0, which exists because the count check passed.
            If udtRecInfo.strUsage = "YES" Then                                      'ファイルヘッダーレコード使用時への処理
                ' The converted CSV text is placed in strRec and written as one line.
                objConfFH.ConvDataCSV(drRows(0), strRec)
                objSwriter.WriteLine(strRec)
            End If

            ' Holds the previous row, so a slip trailer uses the last row of its own slip.
            Dim drTemp As DataRow = Nothing                                     '明細取出し時の一時退避用



            'キー初期化
            Dim strKSH_BST_CD As String = String.Empty
            ' The key starts as empty values, as in CreateSndFile, so the first row normally opens
            ' the first slip.
            Dim strKSH_MSE_CD As String = String.Empty
            Dim strKSH_SEI_CD As String = String.Empty
            Dim strKSH_TRI_CD As String = String.Empty
            Dim intKSH_NOU_DT As Integer = 0
            Dim strKSH_DEN_NO As String = String.Empty
            Dim strKSH_REN_NO As String = String.Empty


            ' The slip key comparison matches CreateSndFile: all seven fields are evaluated with
            ' And, and the delivery date goes through CInt.
            For i = drRows.GetLowerBound(0) To drRows.GetUpperBound(0)
                '伝票キーの判定
                If Not (strKSH_BST_CD = drRows(i)("KSH_BST_CD") And
                        strKSH_MSE_CD = drRows(i)("KSH_MSE_CD") And
                        strKSH_SEI_CD = drRows(i)("KSH_SEI_CD") And
                        strKSH_TRI_CD = drRows(i)("KSH_TRI_CD") And
                        intKSH_NOU_DT = CInt(drRows(i)("KSH_NOU_DT")) And
                        strKSH_DEN_NO = drRows(i)("KSH_DEN_NO") And
                        strKSH_REN_NO = drRows(i)("KSH_REN_NO")) Then

                    ' No trailer is written before the first slip.
                    If Not (IsNothing(drTemp)) Then                             '明細取出し時の一時退避データが存在する
                        '伝票トレーラーレコードの編集、出力
                        udtRecInfo = aryCol("DT")                              'ファイル構成情報
                        If udtRecInfo.strUsage = "YES" Then                    '伝票トレーラーレコード使用時への処理
                            ' Built from the last row of the slip that just ended.
                            objConfDT.ConvDataCSV(drTemp, strRec)              '伝票トレーラーレコード
                            objSwriter.WriteLine(strRec)
                        End If

                    End If

                    '伝票ヘッダーレコードの編集、出力
                    udtRecInfo = aryCol("DH")                                  'ファイル構成情報
                    If udtRecInfo.strUsage = "YES" Then                        '伝票ヘッダーレコード使用時への処理
                        ' The slip header comes from the first row carrying the new key.
                        objConfDH.ConvDataCSV(drRows(i), strRec)
                        objSwriter.WriteLine(strRec)
                    End If

                    '伝票ヘッダーオプションレコードの編集、出力
                    udtRecInfo = aryCol("HO")                                  'ファイル構成情報
                    If udtRecInfo.strUsage = "YES" Then                        '伝票ヘッダーオプションレコード使用時への処理
                        ' The header option follows the slip header.
                        objConfHO.ConvDataCSV(drRows(i), strRec)
                        objSwriter.WriteLine(strRec)
                    End If

                End If

                '伝票明細レコードの編集、出力
                udtRecInfo = aryCol("DM")                                      'ファイル構成情報
                If udtRecInfo.strUsage = "YES" Then                            '伝票明細レコード使用時への処理
                    ' The detail record is written for every row.
                    objConfDM.ConvDataCSV(drRows(i), strRec)
                    objSwriter.WriteLine(strRec)
                End If


                '伝票明細オプションレコードの編集、出力
                udtRecInfo = aryCol("MO")                                      'ファイル構成情報
                If udtRecInfo.strUsage = "YES" Then                            '伝票明細オプションレコード使用時への処理
                    ' The detail option follows each detail.
                    objConfMO.ConvDataCSV(drRows(i), strRec)
                    objSwriter.WriteLine(strRec)
                End If

                'キーコンテキスト設定
                strKSH_BST_CD = drRows(i)("KSH_BST_CD")
                strKSH_MSE_CD = drRows(i)("KSH_MSE_CD")
                strKSH_SEI_CD = drRows(i)("KSH_SEI_CD")
                strKSH_TRI_CD = drRows(i)("KSH_TRI_CD")
                intKSH_NOU_DT = drRows(i)("KSH_NOU_DT")
                strKSH_DEN_NO = drRows(i)("KSH_DEN_NO")
                strKSH_REN_NO = drRows(i)("KSH_REN_NO")

                ' Kept for the trailer that closes this slip.
                drTemp = drRows(i)                                               '明細出力終了時の次のヘッダー伝票情報退避
            Next

            '伝票トレーラーレコードの編集、出力
            udtRecInfo = aryCol("DT")                                          'ファイル構成情報
            ' The last slip's trailer is written after the loop from the final row.
            If udtRecInfo.strUsage = "YES" Then                                '伝票トレーラーレコード使用時への処理
                '伝票トレーラーレコード
                objConfDT.ConvDataCSV(drRows(drRows.GetUpperBound(0)), strRec)
                objSwriter.WriteLine(strRec)
            End If


            'ファイルトレーラーレコードの編集、出力
            udtRecInfo = aryCol("FT")                                         'ファイル構成情報
            ' The file trailer also comes from the final row.
            If udtRecInfo.strUsage = "YES" Then                               'ファイルトレーラーレコード使用時への処理

                'ファイルトレーラーレコード
                objConfFT.ConvDataCSV(drRows(drRows.GetUpperBound(0)), strRec)
                objSwriter.WriteLine(strRec)
            End If

            ' Button_Click closes the writer again at its LP_EndProc.
            objSwriter.Close()                                                  '連携データファイルをクローズする

            Return True

        Catch ex As Exception
            ' Logged under the name CreateSndFile, the same as the fixed-length writer, so the log
            ' entry does not show which format failed.
            ITZ99Z.WriteLog(Me.Text, "CreateSndFile", ex.Message)               'ログに出力する
            Return False
        End Try

    End Function

    '******************************************************************************
    '* [機能]  全ての項目のエラーを解除する
    '* [戻値]  
    '* [備考]
    '******************************************************************************
    Private Sub LPsubReleaseAllError()
        '入力項目のエラーを解除する
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJushinFROM)
        ' Every control that Button_Click can mark is cleared at the start of each click, so
        ' markings from a previous click do not remain.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboJushinTO)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboKaiinSeikyo)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhinFROM)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhinTO)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSimeDT)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)
    End Sub

    '******************************************************************************
    '* [機能]  SQL文字列リテラル用の値変換
    '* [戻値]  単一引用符を二重化した文字列
    '* [引数]  strValue：変換対象
    '* [備考]
    '******************************************************************************
    Private Function LP_SqlStr(ByVal strValue As String) As String
        ' Doubles single quotes for a quoted SQL literal; for example ab'c becomes ab''c.
        Return Replace(strValue, "'", "''")
    End Function

    '******************************************************************************
    '* [機能]  SQL数値リテラル用の値変換
    '* [戻値]  数値として解釈した文字列
    '* [引数]  strValue：変換対象
    '* [備考]
    '******************************************************************************
    Private Function LP_SqlNum(ByVal strValue As String) As String
        ' Val reads the leading number and ignores the rest. For example 00001200 gives 1200, 12ab
        ' gives 12, and text with no leading digits or an empty string gives 0.
        Return CStr(Val(strValue))
    End Function

#End Region 'プライベートメソッド

#Region "構造体"
    '********************************************************************************
    '* フォーマット設定構造体
    '********************************************************************************
    Private Structure structRec
        ''' <summary>
        ''' The KEY2 record ID, used as the key in aryCol.
        ''' </summary>
        Dim strRecID As String                                                              'シート名
        ''' <summary>
        ''' Required when the record is used; an empty value fails the configuration check.
        ''' </summary>
        Dim strIdent As String                                                              '識別子
        ''' <summary>
        ''' Only the exact value YES makes the writers output this record type.
        ''' </summary>
        Dim strUsage As String                                                              'レコード使用有無
        ''' <summary>
        ''' Read by LP_WriteRecords: YES lets a non-mixed record pack with the records beside it.
        ''' </summary>
        Dim strMultiRec As String                                                           '複数レコード仕様
        ''' <summary>
        ''' Read by LP_WriteRecords, and also passed on as the previous-record setting for the next
        ''' call.
        ''' </summary>
        Dim strMixedRec As String                                                           '混合レコード構成
        ''' <summary>
        ''' For FIXED it must be non-zero when the record is used.
        ''' </summary>
        Dim intRecLen As Integer                                                            'レコード長
    End Structure

#End Region '構造体

End Class
