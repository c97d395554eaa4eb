' Lets the user pick a store, a close date and a period for the current chain and vendor, then
' exports the matching live ITTSKH rows to a chosen file in Shift_JIS, either as fixed-length
' lines or as CSV lines. On load, the three combo boxes are filled from distinct ITTSKH values.
' The submit handler checks the inputs and opens the writer, then calls LP_DataCheckProc,
' LP_CreateDataSet, LP_GetConfigInfo and one of the two file builders, in that order.
' LP_DataCheckProc leaves its filter in strSQLWhere for LP_CreateDataSet to reuse.
' LP_GetConfigInfo fills aryCol, the line settings and the seven layout objects that the builders
' read. Both builders take their file trailer values from ITTSKT through MakeTLRec.
Imports System.Windows.Forms
''' <summary>
''' The fields below carry state from the submit handler to the helpers it calls during one export
''' run, so each run overwrites or resets them near its start.
''' </summary>
Public Class ClsITOPF051
    Inherits ITZP.ClsITZ013

    '------------------------------------------------------------------------------
    '
    '  仕入伝票抽出処理(ClsITOPF051)
    ' 
    '------------------------------------------------------------------------------


    '-----------------------------------------------------------------------------
    ' メンバー変数定義
    '-----------------------------------------------------------------------------

    Private ITZ99Z As ITZP.ClsITZ99Z               ' コントロールクラス
    ''' <summary>
    ''' ITZ99Z and ITO99Z are set only by the two-argument constructor, and OnLoad dereferences
    ''' ITZ99Z straight away, so the form has to be built through that constructor.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z                ' コントロールクラス
    ''' <summary>
    ''' Holds the ITTSKH rows loaded by LP_CreateDataSet; both builders read Tables(0), and the
    ''' fixed builder rewrites SKH_SEQ_NO and SKH_DEL_F in these rows.
    ''' </summary>
    Dim dsTemp As DataSet                               '』データセット作成用
    Dim datSyori As String                              '』データセット作成用
    Dim datEnd As Date                                  '』データセット作成用

    ''' <summary>
    ''' Passed to GetConfFile on load and to DropConfData on close; the sub ID also names the
    ''' p_dsModConf table used for the form properties.
    ''' </summary>
    Private MyClsID As String = "ITOPF"           ' 機能ID
    Private MyClsSubID As String = "ITOPF05"        ' サブID

    '抽出対象外は"全店"なのでそれ以外は除外
    Private Const Zenten As String = "全店"

    ''' <summary>
    ''' LPblnSetcbo's period query puts this same character between the start and end dates, and
    ''' LP_DataCheckProc splits on it, so the two places must stay identical.
    ''' </summary>
    Private Const Kara As String = "～"
    Private Const MyFileID As String = "SK"

    ''' <summary>
    ''' Holds the extra AND conditions built by LP_DataCheckProc, which LP_CreateDataSet appends
    ''' unchanged, so the count check and the load use the same filter; LP_DataCheckProc must run
    ''' first.
    ''' </summary>
    Private strSQLWhere As String

    ''' <summary>
    ''' One layout converter per record kind (file header, slip header, header option, detail,
    ''' detail option, slip trailer, file trailer); LP_GetConfigInfo creates them with CSV or fixed
    ''' layout names and sets them all to Nothing when it fails.
    ''' </summary>
    Private objConfFH As ITZP.ClsITZ09H                 '設定クラス
    Private objConfDH As ITZP.ClsITZ09H                 '設定クラス
    Private objConfHO As ITZP.ClsITZ09H                 '設定クラス
    Private objConfDM As ITZP.ClsITZ09H                 '設定クラス
    Private objConfMO As ITZP.ClsITZ09H                 '設定クラス
    Private objConfDT As ITZP.ClsITZ09H                 '設定クラス
    Private objConfFT As ITZP.ClsITZ09H                 '設定クラス

    ''' <summary>
    ''' File-level settings read by LP_GetConfigInfo from rows whose KEY1 is FILE; intBaseLen is the
    ''' byte width given to each fixed line, strIdtLine picks the line terminator, and intIdtPos and
    ''' intIdtLen are only checked for being non-zero.
    ''' </summary>
    Private strFileName As String                       ' ファイル名
    Private intBaseLen As Integer                       ' 基本レコード長
    Private intIdtLen As Integer                        ' 識別子項目長
    ''' <summary>
    ''' Button_Click sets these before calling LP_GetConfigInfo; strFormat decides whether record
    ''' and base lengths are required, and strFileID names the config that is dropped after output.
    ''' </summary>
    Private strFileID As String                         ' ファイルID
    Private strFormat As String                         ' 固定長/可変長
    Private intIdtPos As Integer                        ' 識別子位置
    Private strIdtLine As String                        ' レコード区切記号
    ''' <summary>
    ''' cboMse items have the form code, separator, name; LP_DataCheckProc takes the text before the
    ''' separator as the store code, and the all-stores entry is Zenten followed by the separator.
    ''' </summary>
    Private Const c_strSep As String = ":"              ' コンボボックスの表示文字列用セパレータ
    ''' <summary>
    ''' Opened in Button_Click before the data check; LP_WriteRecords and both builders write
    ''' through it, and it is closed both in the builders and in Button_Click.
    ''' </summary>
    Private objSwriter As System.IO.StreamWriter        ' 出力ファイルライター変数

    ''' <summary>
    ''' Record settings keyed by record ID (the KEY2 values FH, DH, HO, DM, MO, DT, FT that the
    ''' builders look up); looking up an absent ID returns Nothing, which CType turns into an empty
    ''' structRec whose strUsage is not YES, so that record kind is skipped.
    ''' </summary>
    Private aryCol As SortedList                        ' 設定情報
    ''' <summary>
    ''' strUsage, strMultiRec and strMixedRec keep the literal text from the config and are compared
    ''' against YES or NO; intRecLen is only checked, and only for fixed output.
    ''' </summary>
    Private Structure structRec                         ' 設定情報
        Dim strRecID As String                          ' レコードID
        Dim strIdent As String                          ' レコード識別子
        Dim strUsage As String                          ' レコード使用有無
        Dim strMultiRec As String                       ' レコード複数可
        Dim strMixedRec As String                       ' レコード混在可
        Dim intRecLen As Integer                        ' レコード長
    End Structure


#Region " Windows フォーム デザイナで生成されたコード "
    '-----------------------------------------------------------------------------
    ' コンストラクタ
    '-----------------------------------------------------------------------------
    Public Sub New()
        ' Leaves ITZ99Z and ITO99Z as Nothing, so OnLoad cannot run with a form built this way;
        ' the two-argument constructor below is the one that makes the form usable.
        MyBase.New()

        '
        ' Windows フォーム デザイナで必要です。
        '
        InitializeComponent()

    End Sub

    '-----------------------------------------------------------------------------
    ' コンストラクタ
    '-----------------------------------------------------------------------------
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        '
        ' Windows フォーム デザイナで必要です。
        '
        InitializeComponent()

        ' Stores the shared control objects through which this form makes its database, config,
        ' message and log calls.
        ITZ99Z = paraITZ99Z            ' 共通クラス
        ITO99Z = paraITO99Z            ' 共通クラス

    End Sub

#End Region

    '-----------------------------------------------------------------------------
    ' 実処理
    '-----------------------------------------------------------------------------

    Protected Overloads Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' 権限によるコントロール使用可否設定
        If ITZ99Z.p_ITZ09E.GetConfFile(MyClsID, MyClsSubID, MyClsSubID) = True Then

            ' 画面プロパティ設定
            Call ITZ99Z.p_ITZ09E.SetFrmProp(MyBase.Name, Me, _
                ITZ99Z.p_ITZ09E.p_dsModConf.Tables(MyClsSubID))

            'オブジェクトの表示・非表示を設定
            Call LP_SetDisplayStatus()

            '個店コンボボックス設定
            Call LPblnSetcbobox()

            ' フォームの再表示を指示
            MyBase.Refresh()

            ' Runs only when the module config loaded; if it did not, the combos stay empty. This
            ' override does not call MyBase.OnLoad, so the Load event is not raised. Writes a
            ' start entry of kind 2 for the current chain and vendor; OnClosed writes the matching
            ' end entry.
            Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")
        End If
    End Sub

    '-----------------------------------------------------------------------------
    ' 戻る
    '
    '   引数    e:イベント引数
    '   返値    なし
    '-----------------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        ' The button's position decides the action; only index 0 of ctlToolBar_Exit is handled,
        ' and it closes the form, which leads to OnClosed.
        Dim idx As Integer

        ' クリックされたボタンのｲﾝﾃﾞｯｸｽを設定
        idx = Me.ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        Select Case idx
            Case 0
                ' 常にＥｎｄは0とする
                ' フォームクローズ
                ' MDI 親フォームのメソッド

                Me.Close()

        End Select

    End Sub


    '-----------------------------------------------------------------------------
    ' Close
    '-----------------------------------------------------------------------------
    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '-----------------------------------------------------------------------------
    ' Closed
    '-----------------------------------------------------------------------------
    Protected Overloads Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '設定データのドロップ
        ITZ99Z.p_ITZ09E.DropConfData(MyClsID, MyClsSubID, MyClsSubID)

        ' The screen config is dropped before the end entry is logged. Neither this override nor
        ' the empty OnClosing above calls its base method, so the Closing and Closed events are
        ' not raised.
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")

    End Sub


    '-----------------------------------------------------------------------------
    '初期表示
    '-----------------------------------------------------------------------------
    Private Sub LP_SetDisplayStatus()

        'Toolbar
        Me.ctlToolBar.Visible = False


    End Sub


    '-----------------------------------------------------------------------------
    ' コンボボックスの設定
    '-----------------------------------------------------------------------------
    Private Sub LPblnSetcbobox()

        ' Only the store routine is called here, but it also fills the close-date and period
        ' combos.
        Call LPblnSetcbo()            '個店コンボボックス設定

    End Sub

    '-----------------------------------------------------------------------------
    '　請求店舗コンボボックスの設定（全店は＊とみなす)
    '-----------------------------------------------------------------------------
    Private Sub LPblnSetcbo()

        ' GetCboString fills sqlDcbo, and the same variable is reused for all three queries; each
        ' combo is filled from the array left by the call just before it.
        Dim sqlSt As String
        Dim sqlDcbo As Object()

        'SQL文の作成
        sqlSt = ""
        ' Distinct store codes and names for the current chain and vendor, counting only rows
        ' whose SKH_DEL_F is 0, in descending code order; single quotes in the codes are doubled
        ' before they are put into the literals.
        sqlSt = sqlSt & " SELECT DISTINCT ITTSKH.SKH_MSE_CD ,ITTSKH.SKH_MSE_NM" & vbCrLf
        sqlSt = sqlSt & " FROM ITTSKH " & vbCrLf
        sqlSt = sqlSt & " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        sqlSt = sqlSt & "  AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        sqlSt = sqlSt & "  AND ITTSKH.SKH_DEL_F = 0" & vbCrLf
        sqlSt = sqlSt & "ORDER BY ITTSKH.SKH_MSE_CD DESC"

        Call ITO99Z.p_ITZ09G.GetCboString(sqlDcbo, 1, sqlSt, True)

        ' The close-date and period combos are loaded only when the store query returned
        ' something; an empty result leaves all three combos untouched.
        If sqlDcbo.GetLength(0) <> 0 Then

            'コンボボックス初期化
            Me.cboMse.Items.Clear()

            ' Element 0 is replaced, not added in front of the list, by Zenten plus the separator,
            ' so the default selection at index 0 means all stores and LP_DataCheckProc adds no
            ' store condition for it.
            sqlDcbo(0) = Zenten & c_strSep

            '配列を追加
            Me.cboMse.Items.AddRange(sqlDcbo.Clone())

            '初期表示
            Me.cboMse.SelectedIndex = 0


            'SQL文の作成
            sqlSt = ""
            ' Close dates come back as digits grouped with slashes by the '####/##/##' format;
            ' LP_DataCheckProc removes the slashes again and compares the result with SKH_SIME_DT
            ' as a number.
            sqlSt = sqlSt & " SELECT DISTINCT format(ITTSKH.SKH_SIME_DT,'####/##/##') " & vbCrLf
            sqlSt = sqlSt & " FROM ITTSKH " & vbCrLf
            sqlSt = sqlSt & " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            sqlSt = sqlSt & "  AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            sqlSt = sqlSt & "  AND ITTSKH.SKH_DEL_F = 0" & vbCrLf

            ' No element is overwritten in this list or in the period list, so neither has an all
            ' entry; an empty CboSime text is what LP_DataCheckProc treats as no close-date
            ' filter.
            Call ITO99Z.p_ITZ09G.GetCboString(sqlDcbo, 0, sqlSt, True)

            If sqlDcbo.GetLength(0) <> 0 Then


                'コンボボックス初期化
                Me.CboSime.Items.Clear()

                '配列を追加
                Me.CboSime.Items.AddRange(sqlDcbo.Clone())


                'SQL文の作成
                sqlSt = ""
                ' Each item is the start and end of a period joined by the same character as Kara,
                ' which is what lets LP_DataCheckProc rebuild the two bounds.
                sqlSt = sqlSt & " SELECT DISTINCT (format(ITTSKH.SKH_KIKAN_ST,'####/##/##') & '～' & format(ITTSKH.SKH_KIKAN_ED,'####/##/##')) " & vbCrLf
                sqlSt = sqlSt & " FROM ITTSKH " & vbCrLf
                sqlSt = sqlSt & " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                sqlSt = sqlSt & "  AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                sqlSt = sqlSt & "  AND ITTSKH.SKH_DEL_F = 0" & vbCrLf

                Call ITO99Z.p_ITZ09G.GetCboString(sqlDcbo, 0, sqlSt, True)

                If sqlDcbo.GetLength(0) <> 0 Then


                    'コンボボックス初期化
                    Me.CboKikan.Items.Clear()

                    '配列を追加
                    Me.CboKikan.Items.AddRange(sqlDcbo.Clone())

                End If

            End If

        End If


    End Sub


    '-----------------------------------------------------------------------------
    ' ボタン処理
    '-----------------------------------------------------------------------------
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        ' daErr collects the failing control; each check jumps to Err right after adding one, so
        ' at most one control is flagged per click.
        Dim daErr As New Collection

        ' Clears the marks a previous click may have left on the three controls this handler can
        ' flag.
        LPsubReleaseAllError()

        If Trim(Me.cboMse.Text) = "" Then
            ' The message goes into the control's Tag before the control is passed to SetCtlError.
            Me.cboMse.Tag = lblMse.Text & "を選択して下さい"
            daErr.Add(Me.cboMse)
            GoTo Err
        End If


        ' The period is required, but the close date is not; a blank CboSime passes here and later
        ' means no close-date filter.
        If Trim(Me.CboKikan.Text) = "" Then
            Me.CboKikan.Tag = lblKikan.Text & "を選択して下さい"
            daErr.Add(Me.CboKikan)
            GoTo Err
        End If


        ' The format check reports through a message box instead of daErr and returns before any
        ' file is opened.
        If Me.rdoFixed.Checked = False And Me.rdoCSV.Checked = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "形式を指定してください" _
                , Me.Text)
            Exit Sub
        End If

        If ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) = False Then
            txtpath.Tag = "保存先を入力して下さい"
            daErr.Add(txtpath)
            GoTo Err
        End If

        strFileName = txtpath.Text

        Try
            ' Opening with append False creates or empties the target now, in Shift_JIS, before
            ' the data check runs, so a run that finds no data still leaves an empty file. Any
            ' exception from the constructor is reported as a missing destination.
            objSwriter = New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch

            txtpath.Tag = "指定した保存先は存在しません"
            daErr.Add(txtpath)
            GoTo Err
        End Try


' Reached by GoTo from a failed check or by falling through when every check passed; daErr is
' empty only in the second case.
Err:

        'メッセージコレクションのカウントが１以上ならフォーカスを移す
        If daErr.Count > 0 Then

            ' エラーがある場合の処理
            Call ITZ99Z.p_ITZ09C.SetCtlError(daErr)
            Exit Sub

        End If

        '要求データのチェック
        If LP_DataCheckProc() = False Then
            ' The writer opened above is closed when the count check fails or finds no rows; the
            ' file is left in place, empty.
            objSwriter.Close()

            Exit Sub
        End If


        Me.Cursor = Cursors.WaitCursor

        ' Must come after LP_DataCheckProc, because it appends the strSQLWhere that the check has
        ' just built.
        LP_CreateDataSet()
        dsTemp = dsTemp

        If Me.rdoFixed.Checked = True Then

            ' Fixed output uses the FSKFMT config and the FSKRL* layouts; CSV output uses CSKFMT
            ' and CSKRL*. strFormat must be set before LP_GetConfigInfo, because its checks read
            ' the field instead of the argument.
            strFileID = "FSKFMT"
            strFormat = "FIXED"

            '設定情報の取得とチェック
            If Not LP_GetConfigInfo(strFileID, strFormat) Then
            Else
                ' When LP_GetConfigInfo returns False it has already shown its own message, which
                ' is why that branch is empty and goes straight on to closing the writer.
                If Not CreateSndFile() Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。" _
                                                   , Me.Text)
                Else
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。" _
                                                   , Me.Text)
                End If
            End If

        Else


            strFileID = "CSKFMT"
            strFormat = "CSV"

            '設定情報の取得とチェック
            If Not LP_GetConfigInfo(strFileID, strFormat) Then
            Else


                If Not CreateSndFileCSV() Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。" _
                                                   , Me.Text)
                Else
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。" _
                                                   , Me.Text)
                End If
            End If
        End If

        ' Reached on every path that passed the data check, including a config failure, which
        ' leaves the file empty; on success the builder has already closed the writer too.
        objSwriter.Close()

        '識別子ファイルのクリア
        Call ITZ99Z.p_ITZ09E.DropConfData("", "", strFileID)



        Me.Cursor = Cursors.Default


    End Sub


    '-----------------------------------------------------------------------------
    ' ＤＢから対象データをロードし　「ファイル作成」関数へ渡す
    '-----------------------------------------------------------------------------
    Private Function LP_DataCheckProc() As Boolean

        ' Builds strSQLWhere from the three combos and counts the matching live rows. Returns True
        ' only for a non-zero count; it shows message 10 when the count is zero and message 5 when
        ' the reader cannot be opened or returns no row.
        Dim strSQL As String
        Dim strMSE As String
        Dim strSIME As String
        Dim strKikan_st As String
        Dim strKikan_ed As String
        Dim strWk As String()

        ' Reset on each call, so conditions from an earlier click never carry over.
        strSQLWhere = ""

        '
        '条件を作成　請求店舗が＊なら全てとする
        '

        If Trim(Me.cboMse.Text) = String.Empty Then

            strMSE = String.Empty

        Else
            ' Store items look like code:name, so element 0 is the code; for the all entry element
            ' 0 equals Zenten and no condition is added. For example, an item 0012:name adds AND
            ' SKH_MSE_CD='0012'.
            strWk = Me.cboMse.Text.Split(c_strSep)
            If strWk(0) = Zenten Then
                strMSE = String.Empty
            Else

                strMSE = strWk(0)

                strSQLWhere = strSQLWhere & " AND ITTSKH.SKH_MSE_CD='" & Replace(strMSE, "'", "''") & "' " & vbCrLf

            End If
        End If
        '
        '条件を作成　締年月日が＊なら全てとする
        '
        If Trim(Me.CboSime.Text) = String.Empty Then

            strSIME = String.Empty

        Else
            ' Removing the slashes turns the shown close date back into its stored digits, which
            ' are placed in the SQL unquoted as a number; for example, 1234/56/78 becomes
            ' =12345678.
            strSIME = Me.CboSime.Text.Replace("/", "")
            strSQLWhere = strSQLWhere & " AND ITTSKH.SKH_SIME_DT=" & strSIME & "" & vbCrLf

        End If

        '
        '条件を作成　対象期間が空なら全てとする
        '
        If Trim(Me.CboKikan.Text) = String.Empty Then

            strKikan_st = String.Empty
            strKikan_ed = String.Empty

        Else
            ' Splitting on Kara gives the start and the end; a side with no digits becomes 0, so
            ' the SQL stays well formed. The filter keeps rows whose period lies inside the chosen
            ' one: SKH_KIKAN_ST at or after the start and SKH_KIKAN_ED at or before the end.
            strWk = Me.CboKikan.Text.Split(Kara)

            strKikan_st = Trim(strWk(0)).Replace("/", "")
            strKikan_ed = Trim(strWk(1)).Replace("/", "")

            If strKikan_st = String.Empty Then
                strKikan_st = "0"
            End If
            If strKikan_ed = String.Empty Then
                strKikan_ed = "0"
            End If

            strSQLWhere = strSQLWhere & " AND ITTSKH.SKH_KIKAN_ST >=" & strKikan_st & "" & vbCrLf
            strSQLWhere = strSQLWhere & " AND ITTSKH.SKH_KIKAN_ED <=" & strKikan_ed & "" & vbCrLf

        End If

        ' Uses the same base conditions and strSQLWhere as LP_CreateDataSet, so a non-zero count
        ' means the load that follows runs a filter that matched rows; the builders rely on this
        ' when they read daTempRows(0).
        strSQL = " SELECT "
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        strSQL = strSQL & " FROM  ITTSKH" & vbCrLf
        strSQL = strSQL & " WHERE ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf

        strSQL = strSQL & strSQLWhere

        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then

                '********************************************************************
                If .p_oleRdr.Read() Then
                    ' Column 0 is the COUNT(*) value as returned by GetString, and it is compared
                    ' with 0.
                    If .GetString(.p_oleRdr, 0) = 0 Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(10 _
                                                          , Nothing _
                                                          , Me.Text)
                        .p_oleRdr.Close()
                        LP_DataCheckProc = False
                        Exit Function
                    Else
                        ' Jumps to RET so the success path shares the single reader close below.
                        GoTo RET
                    End If
                Else
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(5 _
                                                      , Nothing _
                                                      , Me.Text)
                    .p_oleRdr.Close()
                    LP_DataCheckProc = False
                    Exit Function
                End If
            Else
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(5 _
                                                  , Nothing _
                                                  , Me.Text)
                LP_DataCheckProc = False
                Exit Function
            End If
RET:
            .p_oleRdr.Close()
        End With
        LP_DataCheckProc = True


    End Function


    '-----------------------------------------------------------------------------
    '伝票データをロードしデータセットを作成する
    '-----------------------------------------------------------------------------
    Private Function LP_CreateDataSet() As Boolean

        ' Loads every ITTSKH column for the chain, vendor and strSQLWhere, counting only rows
        ' whose SKH_DEL_F is 0, into a data set with table name ITTSKH.
        dsTemp = Nothing
        dsTemp = New DataSet()

        Dim strSQL As String

        strSQL = "  SELECT ITTSKH.* FROM ITTSKH " & vbCrLf
        strSQL = strSQL & " WHERE ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTSKH.SKH_DEL_F = 0" & vbCrLf

        strSQL = strSQL & strSQLWhere

        ' dsTemp is cleared again just before the call; the builders then read whatever
        ' OpenDataSet leaves in dsTemp.Tables(0).
        dsTemp = Nothing

        ITO99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTSKH", strSQL)

    End Function

    '-----------------------------------------------------------------------------
    ' ファイル作成
    '-----------------------------------------------------------------------------
    Private Function CreateSndFile()
        ' Writes fixed output in this order: the file header, then for each run of one store a
        ' slip header and header option, each row's detail and detail option, a slip trailer when
        ' the store changes and after the last row, and finally the file trailer. LP_WriteRecords
        ' packs the records into lines. Any exception is logged and gives False.
        Dim i As Integer
        Dim strRec As String
        Dim strMixed As String
        Dim daTempRows As DataRow()
        Dim strSetData As String
        Dim csSt As structRec

        Try
            ' Rows keep the order of the loaded table; a store break is any row whose SKH_MSE_CD
            ' differs from the row before it, so each unbroken run of one store becomes one slip.
            daTempRows = dsTemp.Tables(0).Select()

            datEnd = Now

            ' 連番の設定（納品書印字用連番）
            Dim strWorkMSE As String = String.Empty
            ' Numbers the rows for printing and skips one value at each store break. Example with
            ' stores A, A, B: intWork starts at 1, the first A gets 3, the second A gets 4 and B
            ' gets 6; the skipped values 2 and 5 are what the slip headers receive below.
            Dim intWork As Long = 1
            Dim l As Long
            For l = daTempRows.GetLowerBound(0) To daTempRows.GetUpperBound(0)
                If strWorkMSE = daTempRows(l).Item("SKH_MSE_CD") Then
                    intWork = intWork + 1
                    daTempRows(l).Item("SKH_SEQ_NO") = intWork
                Else
                    intWork = intWork + 2   'データＴＬ・ファイルＴＬ用に 0 を設ける
                    daTempRows(l).Item("SKH_SEQ_NO") = intWork
                End If
                strWorkMSE = daTempRows(l).Item("SKH_MSE_CD")
            Next
            ' After the loop intWork holds the last number (6 in the example), so SKH_DEL_F of row
            ' 0 becomes 7 in memory; row 0 is the row handed to the file header conversion.
            daTempRows(0).Item("SKH_DEL_F") = intWork + 1

            datEnd = Now

            '改行指定
            Select Case strIdtLine
                ' strIdtLine, taken from the FILE IDTLINE setting, selects what WriteLine appends;
                ' any other value, including empty, makes WriteLine append nothing, so the lines
                ' run together.
                Case "CRLF"
                    objSwriter.NewLine = vbCrLf

                Case "CR"
                    objSwriter.NewLine = vbCr

                Case "LF"
                    objSwriter.NewLine = vbLf

                Case "TAB"
                    objSwriter.NewLine = vbTab

                Case Else
                    objSwriter.NewLine = ""

            End Select

            ' strRec is the unwritten line buffer passed into and returned by each LP_WriteRecords
            ' call; strMixed holds the MIXEDREC setting of the last record emitted and starts as
            ' YES.
            strRec = String.Empty
            strSetData = String.Empty
            strMixed = "YES"

            'レコード出力 'ファイルヘッダ
            csSt = CType(aryCol("FH"), structRec)
            ' Each record kind is converted only when its USAGE is YES; a kind missing from aryCol
            ' yields a default structRec and is skipped.
            If csSt.strUsage = "YES" Then
                objConfFH.ConvData(daTempRows(0), strSetData)
                strRec = LP_WriteRecords(strRec, strSetData, csSt, strMixed)
                strMixed = csSt.strMixedRec
            End If
            ' bosMSE keeps the previous row so its slip trailer can be written when the store
            ' changes; it is Nothing only before the first row, so no trailer comes before the
            ' first header.
            Dim bosMSE As DataRow
            Dim stroldMSE, strOldSIME, strOldMENSYU As String
            bosMSE = Nothing
            strOldSIME = String.Empty
            stroldMSE = String.Empty
            strOldMENSYU = String.Empty

            For i = daTempRows.GetLowerBound(0) To daTempRows.GetUpperBound(0)
                If stroldMSE <> daTempRows(i).Item("SKH_MSE_CD") Then
                    ' '１つ前のデータを出力してから伝票ヘッダを出力する
                    If Not IsNothing(bosMSE) Then
                        csSt = CType(aryCol("DT"), structRec)
                        If csSt.strUsage = "YES" Then
                            objConfDT.ConvData(bosMSE, strSetData)
                            strRec = LP_WriteRecords(strRec, strSetData, csSt, strMixed)
                            strMixed = csSt.strMixedRec
                        End If
                    End If

                    ' 伝票ヘッダ
                    csSt = CType(aryCol("DH"), structRec)
                    ' SKH_SEQ_NO is lowered by one only for the header conversion and then
                    ' restored; in the example, the header for A is converted with 2 while its
                    ' first detail keeps 3.
                    If csSt.strUsage = "YES" Then
                        '伝票ヘッダで、一意となる連番を振る
                        daTempRows(i).Item("SKH_SEQ_NO") = CDbl(daTempRows(i).Item("SKH_SEQ_NO")) - 1
                        objConfDH.ConvData(daTempRows(i), strSetData)
                        daTempRows(i).Item("SKH_SEQ_NO") = CDbl(daTempRows(i).Item("SKH_SEQ_NO")) + 1
                        strRec = LP_WriteRecords(strRec, strSetData, csSt, strMixed)
                        strMixed = csSt.strMixedRec
                    End If

                    'レコード出力 '伝票ヘッダオプション
                    csSt = CType(aryCol("HO"), structRec)
                    If csSt.strUsage = "YES" Then
                        objConfHO.ConvData(daTempRows(i), strSetData)
                        strRec = LP_WriteRecords(strRec, strSetData, csSt, strMixed)
                        strMixed = csSt.strMixedRec
                    End If
                End If

                ' 伝票明細
                csSt = CType(aryCol("DM"), structRec)
                If csSt.strUsage = "YES" Then
                    objConfDM.ConvData(daTempRows(i), strSetData)

                    strRec = LP_WriteRecords(strRec, strSetData, csSt, strMixed)
                    strMixed = csSt.strMixedRec
                End If
                'レコード出力 '伝票明細オプション
                csSt = CType(aryCol("MO"), structRec)
                If csSt.strUsage = "YES" Then
                    objConfMO.ConvData(daTempRows(i), strSetData)
                    strRec = LP_WriteRecords(strRec, strSetData, csSt, strMixed)
                    strMixed = csSt.strMixedRec
                End If

                ' Set after the detail records, so the next row is compared against this row's
                ' store.
                stroldMSE = daTempRows(i).Item("SKH_MSE_CD")

                bosMSE = daTempRows(i)
            Next

            'レコード出力'伝票トレーラ
            csSt = CType(aryCol("DT"), structRec)
            ' The closing slip trailer uses the last row and covers the final store run, which the
            ' trailer inside the loop never reaches.
            If csSt.strUsage = "YES" Then
                objConfDT.ConvData(daTempRows(daTempRows.GetUpperBound(0)), strSetData)
                strRec = LP_WriteRecords(strRec, strSetData, csSt, strMixed)
                strMixed = csSt.strMixedRec
            End If

            csSt = CType(aryCol("FT"), structRec)
            If csSt.strUsage = "YES" Then
                ' The file trailer is converted from the ITTSKT row that MakeTLRec finds for the
                ' first row's period; that row carries the last row's SKH_SEQ_NO plus one (7 in
                ' the example).
                objConfFT.ConvData(MakeTLRec(daTempRows(0), daTempRows(daTempRows.GetUpperBound(0))), strSetData)
                strRec = LP_WriteRecords(strRec, strSetData, csSt, strMixed)
                strMixed = csSt.strMixedRec
            End If

            ' 残っているデータを書き込む
            If Trim(strRec) <> String.Empty Then
                ' Whatever is still buffered is written as a last line through RPadB with
                ' intBaseLen; a buffer that holds only spaces fails the Trim test and is not
                ' written.
                strRec = ITZ99Z.p_ITZ09A.RPadB(strRec, intBaseLen)
                objSwriter.WriteLine(strRec)
            End If

            'streamWriter 閉じる
            objSwriter.Close()

            ' Returns True only after every record and the trailer have been written and the
            ' writer closed.
            Return True

        Catch ex As Exception
            'エラーログ書き込み
            Call ITZ99Z.WriteLog(Me.Text, "CreateSndFile", ex.Message)
            Return False
        End Try

    End Function

    '-----------------------------------------------------------------------------
    'レコードをファイルに書き出す
    '   返り値  書き出されなかった部分
    '-----------------------------------------------------------------------------
    Private Function LP_WriteRecords(ByVal strOld As String _
                                    , ByVal strNew As String _
                                    , ByVal paraStruct As structRec _
                                    , ByVal strOldMixed As String _
                                    ) As String

        ' Packs converted records into output lines of intBaseLen bytes, measured with LenB.
        ' strOld is the unwritten buffer, strNew the record just converted, paraStruct its
        ' settings and strOldMixed the MIXEDREC value of the record before it. The return value is
        ' the new buffer, which the caller must pass back in on the next call; each line is
        ' written through RPadB with intBaseLen.
        Dim intSum As Integer


        '混在すべき時
        If paraStruct.strMixedRec = "YES" Then

            '一つ前のレコードが混在すべきでないとき
            If strOldMixed = "NO" Then

                ' The record may share a line, but the previous one may not: any buffer is written
                ' on its own line, and this record starts a new buffer.
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If

                strOld = strOld & strNew
                LP_WriteRecords = strOld
                Exit Function

            Else
                ' The previous record and this one may both share a line, so the combined length
                ' decides. With intBaseLen 128: 64 + 40 = 104 stays buffered; 64 + 64 = 128 is
                ' written as one full line and the buffer empties; 100 + 40 = 140 writes the 100
                ' bytes alone and keeps the 40 as the new buffer.
                intSum = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If intSum > intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew
                        LP_WriteRecords = strOld
                        Exit Function
                    End If
                ElseIf intSum = intBaseLen Then
                    If strOld <> String.Empty Then
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        LP_WriteRecords = strOld
                        Exit Function
                    End If
                Else
                    strOld = strOld & strNew
                    LP_WriteRecords = strOld
                    Exit Function
                End If
            End If

            'レコード複数可ならば
            If paraStruct.strMultiRec = "YES" Then

                If strOldMixed = "NO" Then

                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        LP_WriteRecords = strOld
                        Exit Function
                    End If

                    strOld = strOld & strNew
                Else

                    intSum = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                    If intSum > intBaseLen Then
                        If strOld <> String.Empty Then
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                            LP_WriteRecords = strOld
                            Exit Function
                        End If
                    ElseIf intSum = intBaseLen Then
                        If strOld <> String.Empty Then
                            strOld = strOld & strNew
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                            LP_WriteRecords = strOld
                            Exit Function
                        End If
                    Else
                        strOld = strOld & strNew
                        LP_WriteRecords = strOld
                        Exit Function
                    End If

                End If

            End If
            ' Control gets here only with an empty buffer and a record at least intBaseLen long;
            ' that record is written on its own line, and an empty buffer is returned.
            If strOld = String.Empty Then objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))

        ElseIf paraStruct.strMultiRec = "YES" Then

            ' The record may repeat but may not mix. The size test is the same, but when the limit
            ' is exceeded the buffer is written and this record becomes the new buffer whatever
            ' its length; an exact fit writes the joined text at once.
            intSum = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
            If intSum > intBaseLen Then
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                LP_WriteRecords = strOld
                Exit Function
            ElseIf intSum = intBaseLen Then
                strOld = strOld & strNew
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                LP_WriteRecords = strOld
                Exit Function
            Else
                strOld = strOld & strNew
                LP_WriteRecords = strOld
                Exit Function
            End If

        Else

            'レコード複数不可ならばワークを吐く
            If strOld <> String.Empty Then
                ' The record neither mixes nor repeats: any buffered text is written first, then
                ' this record is written as its own line, and an empty buffer is returned.
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If
            strOld = strOld & strNew
            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
            objSwriter.WriteLine(strOld)
            strOld = String.Empty
        End If

        LP_WriteRecords = strOld

    End Function
    '-----------------------------------------------------------------------------
    'データセット内に正しいIDが存在するのかチェックを行う
    '-----------------------------------------------------------------------------
    Private Function LP_GetConfigInfo(ByVal strID As String _
                                    , ByVal strFMT As String) As Object

        ' Loads the format config named by strID, turns it into aryCol and the file-level fields
        ' while checking each record group, then creates and prepares the seven layout objects.
        ' Each failure except a missing KEY3 shows message 91; all of them set blnRet to False and
        ' jump to LP_END. The Boolean is returned as Object.
        Dim i As Integer
        Dim strWork As String
        Dim csSt As structRec
        Dim blnRet As Boolean


        ' Rebuilt on each call, so record settings from another format never remain.
        aryCol = Nothing
        aryCol = New SortedList

        '----- 形態定義情報の読込 ------
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strID) = False Then

            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗" _
                                           , Me.Text)
            blnRet = False
            GoTo LP_END

        End If

        '----- 読み込んだ情報からレイアウト情報を取得 ------
        With ITZ99Z.p_ITZ09E
            ' ソートを指定するために テーブルオブジェクトから select する
            Dim drF As DataRow()
            ' Sorting by KEY1 and then KEY2 puts all rows of one record ID next to each other,
            ' which the grouping loop below depends on.
            drF = .p_dsModConf.Tables(strID).Select("", "KEY1 ASC,KEY2 ASC")

            ' An upper bound of 0 or less means zero rows or one row, and both cases are rejected.
            If drF.GetUpperBound(0) <= 0 Then

                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし" _
                                               , Me.Text)
                blnRet = False
                GoTo LP_END

            End If

            strWork = String.Empty
            ' The file-level values start at zero or empty, so a missing setting is caught by the
            ' checks after the loop.
            intBaseLen = 0
            intIdtPos = 0
            intIdtLen = 0
            strIdtLine = String.Empty

            Dim intCntRec As Integer = 0

            '共通部分の情報を取得
            csSt = New structRec
            With csSt
                .strIdent = String.Empty
                .strUsage = String.Empty
                .strMultiRec = "NO"
                .strMixedRec = "NO"
                .intRecLen = 0
                .strRecID = String.Empty
            End With


            ' Rows whose KEY1 is FILE set the file fields from KEY2 and VALUE. Other rows are
            ' grouped by KEY2 as the record ID, with KEY3 naming the attribute held in VALUE. When
            ' KEY2 changes, the finished group is checked and added to aryCol, and a fresh
            ' structRec begins.
            For i = drF.GetLowerBound(0) To drF.GetUpperBound(0)

                '登録情報が正しいかチェック
                If IsDBNull(drF(i).Item("KUBUN")) Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定" _
                                                   , Me.Text)
                    blnRet = False
                    GoTo LP_END

                End If
                If IsDBNull(drF(i).Item("KEY1")) Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定" _
                                                   , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If
                If IsDBNull(drF(i).Item("KEY2")) Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定" _
                                                   , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If

                'KEY1が 'FILE' ならファイル設定情報を取得
                If drF(i).Item("KEY1") = "FILE" Then

                    Select Case drF(i).Item("KEY2")
                        'VALUEの内容がヌルならあきらめ！
                        Case "BASELEN"
                            intBaseLen = drF(i).Item("VALUE")
                        Case "IDTPOS"
                            intIdtPos = drF(i).Item("VALUE")
                        Case "IDTLEN"
                            intIdtLen = drF(i).Item("VALUE")
                        Case "IDTLINE"
                            strIdtLine = drF(i).Item("VALUE")
                    End Select

                Else
                    'KEY1が 'FILE' でないならば

                    'ブレイク項目
                    If IsDBNull(drF(i).Item("KEY3")) Then
                        blnRet = False
                        GoTo LP_END
                    Else
                        'レコードIDが空ならキーを合わせる
                        If strWork = String.Empty Then
                            ' strWork tracks the record ID of the group in progress; the first row
                            ' that is not a FILE row simply supplies it.
                            strWork = drF(i).Item("KEY2")
                        End If

                        If drF(i).Item("KEY2") <> strWork Then

                            ' Checking a finished group: USAGE must be set; a used record also
                            ' needs an identifier and, for FIXED output, a non-zero length. An
                            ' unused record is stored without these checks.
                            If csSt.strUsage = String.Empty Then
                                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定" _
                                                               , Me.Text)
                                blnRet = False
                                GoTo LP_END
                            End If
                            If csSt.strUsage = "YES" Then
                                If csSt.strIdent = String.Empty Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定" _
                                                                   , Me.Text)
                                    blnRet = False
                                    GoTo LP_END
                                End If
                                If strFormat = "FIXED" And csSt.intRecLen = 0 Then
                                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定" _
                                                                   , Me.Text)
                                    blnRet = False
                                    GoTo LP_END
                                End If
                            End If

                            aryCol.Add(csSt.strRecID, csSt)
                            intCntRec = intCntRec + 1

                            'ワーク項目の初期化(次のレコードのため)
                            csSt = Nothing
                            csSt = New structRec
                            With csSt
                                .strIdent = String.Empty
                                .strUsage = String.Empty
                                .strMultiRec = "NO"
                                .strMixedRec = "NO"
                                .intRecLen = 0
                                .strRecID = String.Empty
                            End With

                            strWork = drF(i).Item("KEY2")
                        End If

                        csSt.strRecID = drF(i).Item("KEY2")

                        Select Case drF(i).Item("KEY3")
                            'VALUEの内容がヌルならキーのみを捜査し、VALUEは無視とする
                            Case "IDENT"
                                If IsDBNull(drF(i).Item("VALUE")) Then
                                    csSt.strIdent = String.Empty
                                Else
                                    csSt.strIdent = drF(i).Item("VALUE")
                                End If
                            Case "USAGE"
                                If IsDBNull(drF(i).Item("VALUE")) Then
                                    csSt.strUsage = String.Empty
                                Else
                                    csSt.strUsage = drF(i).Item("VALUE")
                                End If
                            Case "MULTIREC"
                                ' An empty VALUE leaves MULTIREC and MIXEDREC at their NO
                                ' defaults, whereas IDENT and USAGE become empty and then fail the
                                ' checks where they are required.
                                If IsDBNull(drF(i).Item("VALUE")) Then
                                Else
                                    csSt.strMultiRec = drF(i).Item("VALUE")
                                End If
                            Case "MIXEDREC"
                                If IsDBNull(drF(i).Item("VALUE")) Then
                                Else
                                    csSt.strMixedRec = drF(i).Item("VALUE")
                                End If
                            Case "RECLEN"
                                'VALUEが数値でない場合はレコード長をヌルにする
                                If IsNumeric(drF(i).Item("VALUE")) = False Then
                                    csSt.intRecLen = 0
                                Else
                                    csSt.intRecLen = drF(i).Item("VALUE")
                                End If
                        End Select
                    End If
                End If
            Next

            '最終レコードのチェック
            If csSt.strUsage = String.Empty Then
                ' The last group never meets a KEY2 change inside the loop, so it is checked and
                ' added here under the same rules.
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定" _
                                               , Me.Text)
                blnRet = False
                GoTo LP_END
            End If
            If csSt.strUsage = "YES" Then
                If csSt.strIdent = String.Empty Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定" _
                                               , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If
                If strFormat = "FIXED" And csSt.intRecLen = 0 Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定" _
                                           , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If
            End If

            aryCol.Add(csSt.strRecID, csSt)
            intCntRec = intCntRec + 1

            'ファイル設定とレコード設定の内容をチェック
            'ファイル設定
            If strFormat = "FIXED" And intBaseLen = 0 Then
                ' The base line length and the identifier length are required only for FIXED
                ' output; the identifier position is required for both formats.
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定" _
                                               , Me.Text)
                blnRet = False
                GoTo LP_END
            End If
            If intIdtPos = 0 Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定" _
                                               , Me.Text)
                blnRet = False
                GoTo LP_END
            End If
            If strFormat = "FIXED" And intIdtLen = 0 Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定" _
                                               , Me.Text)
                blnRet = False
                GoTo LP_END
            End If

            csSt = Nothing
            ' END of レコード設定の内容をチェック

            '配列の数が 0 ならばレコード定義なし
            If aryCol.Count = 0 Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録" _
                                       , Me.Text)
                blnRet = False
                GoTo LP_END
            End If


            'レコード件数とレコード定義内容が整合するか確認
            If rdoCSV.Checked = True Then

                ' The layout family follows rdoCSV rather than strFMT; Button_Click pairs CSKFMT
                ' with the CSV option and FSKFMT with the fixed option, which keeps the two in
                ' step.
                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLFH")    ' レコードレイアウトヘッダ設定クラス生成
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLDH")    ' レコードレイアウトヘッダ設定クラス生成
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLHO")    ' レコードレイアウトヘッダオプション設定クラス生成
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLDM")    ' レコードレイアウト明細設定クラス生成
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLMO")    ' レコードレイアウト明細オプション設定クラス生成
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLDT")    ' レコードレイアウト明細設定クラス生成
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "CSKRLFT")    ' レコードレイアウトトレーラ設定クラス生成

            Else

                objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLFH")    ' レコードレイアウトヘッダ設定クラス生成
                objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLDH")    ' レコードレイアウトヘッダ設定クラス生成
                objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLHO")    ' レコードレイアウトヘッダオプション設定クラス生成
                objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLDM")    ' レコードレイアウト明細設定クラス生成
                objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLMO")    ' レコードレイアウト明細オプション設定クラス生成
                objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLDT")    ' レコードレイアウト明細設定クラス生成
                objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "FSKRLFT")    ' レコードレイアウトトレーラ設定クラス生成

            End If

            'ファイルヘッダの情報を取得
            csSt = CType(aryCol("FH"), structRec)
            ' Each layout object is prepared with GetRecordInf only when its record kind has USAGE
            ' YES, which matches the kinds the builders convert.
            If csSt.strUsage = "YES" Then
                If objConfFH.GetRecordInf() = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません" _
                                                    , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If
            End If

            ' '伝票ヘッダの情報を取得
            csSt = CType(aryCol("DH"), structRec)
            If csSt.strUsage = "YES" Then
                If objConfDH.GetRecordInf() = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません" _
                                                    , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If
            End If

            '伝票ヘッダオプションの情報を取得
            csSt = CType(aryCol("HO"), structRec)
            If csSt.strUsage = "YES" Then
                If objConfHO.GetRecordInf() = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません" _
                                                    , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If
            End If

            ' '伝票明細の情報を取得
            csSt = CType(aryCol("DM"), structRec)
            If csSt.strUsage = "YES" Then
                If objConfDM.GetRecordInf() = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません" _
                                                    , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If
            End If

            '伝票明細オプションの情報を取得
            csSt = CType(aryCol("MO"), structRec)
            If csSt.strUsage = "YES" Then
                If objConfMO.GetRecordInf() = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません" _
                                                    , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If
            End If

            ' '伝票トレーラの情報を取得
            csSt = CType(aryCol("DT"), structRec)
            If csSt.strUsage = "YES" Then
                If objConfDT.GetRecordInf() = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません" _
                                                    , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If
            End If

            'ファイルトレーラの情報を取得
            csSt = CType(aryCol("FT"), structRec)
            If csSt.strUsage = "YES" Then
                If objConfFT.GetRecordInf() = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません" _
                                                    , Me.Text)
                    blnRet = False
                    GoTo LP_END
                End If
            End If

        End With

        blnRet = True

' Success and failure both end here; on failure all seven layout objects are set to Nothing, so
' none from this attempt remain.
LP_END:
        '失敗時は設定クラスを破棄
        If blnRet = False Then
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If

        Return blnRet

    End Function

    '-----------------------------------------------------------------------------
    ' 参照リンククリック
    '-----------------------------------------------------------------------------

    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkpath.Click



    End Sub

    '-----------------------------------------------------------------------------
    ' 保存先の参照
    '-----------------------------------------------------------------------------
    Private Sub lnkpath_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkpath.LinkClicked

        ' The dialog opens at the WKPATH system setting, or at c:\ when GetConfInfo finds none;
        ' only the VALUE of the first matching row is used.
        Dim conf As ITZP.ClsITZ09E = ITZ99Z.p_ITZ09E
        Dim WKPATH As String            'ワークパス
        Dim dtCONF As DataRow()

        If conf.GetConfInfo("WKPATH", conf.p_dsSysConf.Tables(0) _
                , dtCONF) = True Then

            WKPATH = dtCONF(0).Item("VALUE")
        Else
            WKPATH = "c:\"
        End If
        conf = Nothing

        ctlDlg.InitialDirectory = ITZ99Z.Combine(WKPATH, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex counts from 1, so 2 preselects the all-files filter.
        ctlDlg.FilterIndex = 2
        ' RestoreDirectory restores the process's current directory after the dialog closes.
        ctlDlg.RestoreDirectory = True

        If ctlDlg.ShowDialog() = DialogResult.OK Then         'ダイアログボックスでOKボタンがクリックされた場合
            ' Only the text box is set here; the file itself is created when the submit button is
            ' pressed.
            txtpath.Text = ctlDlg.FileName
        End If

    End Sub


    '-----------------------------------------------------------------------------
    ' ファイル作成
    '-----------------------------------------------------------------------------
    Private Function CreateSndFileCSV()
        ' CSV counterpart of CreateSndFile, with the same record order and the same store-break
        ' logic. Each record is converted with ConvDataCSV and written as its own line without
        ' packing. SKH_SEQ_NO is not renumbered here, so MakeTLRec works with the sequence numbers
        ' as loaded.
        Dim i As Integer
        Dim strRec As String
        Dim daTempRows As DataRow()

        Try
            daTempRows = dsTemp.Tables(0).Select()

            datEnd = Now

            '改行指定
            Select Case strIdtLine
                Case "CRLF"
                    objSwriter.NewLine = vbCrLf

                Case "CR"
                    objSwriter.NewLine = vbCr

                Case "LF"
                    objSwriter.NewLine = vbLf

                Case "TAB"
                    objSwriter.NewLine = vbTab

                Case Else
                    objSwriter.NewLine = ""

            End Select

            'レコード出力    'ファイルヘッダ

            strRec = String.Empty

            ' strRec receives the output of each ConvDataCSV call and is written straight away, so
            ' no text carries over from one record to the next.
            If CType(aryCol("FH"), structRec).strUsage = "YES" Then
                objConfFH.ConvDataCSV(daTempRows(0), strRec)
                objSwriter.WriteLine(strRec)
            End If

            Dim bosMSE As DataRow
            Dim stroldMSE, strOldSIME, strOldMENSYU As String

            bosMSE = Nothing

            stroldMSE = String.Empty
            strOldSIME = String.Empty
            strOldMENSYU = String.Empty
            For i = daTempRows.GetLowerBound(0) To daTempRows.GetUpperBound(0)

                ' In this loop strOldSIME holds the previous row's store code; it starts empty, so
                ' the first row opens a slip unless its own store code is empty.
                If Not strOldSIME = daTempRows(i).Item("SKH_MSE_CD") Then
                    ' '１つ前のデータを出力してから伝票ヘッダを出力する
                    If Not IsNothing(bosMSE) Then
                        If CType(aryCol("DT"), structRec).strUsage = "YES" Then
                            objConfDT.ConvDataCSV(bosMSE, strRec)
                            objSwriter.WriteLine(strRec)
                        End If
                    End If


                    ' 伝票ヘッダ

                    If CType(aryCol("DH"), structRec).strUsage = "YES" Then
                        objConfDH.ConvDataCSV(daTempRows(i), strRec)
                        objSwriter.WriteLine(strRec)
                    End If



                    'レコード出力 '伝票ヘッダオプション

                    If CType(aryCol("HO"), structRec).strUsage = "YES" Then
                        objConfHO.ConvDataCSV(daTempRows(i), strRec)
                        objSwriter.WriteLine(strRec)
                    End If


                End If
                'レコード出力 '伝票明細


                If CType(aryCol("DM"), structRec).strUsage = "YES" Then

                    objConfDM.ConvDataCSV(daTempRows(i), strRec)

                    objSwriter.WriteLine(strRec)
                End If
                'レコード出力 '伝票明細オプション

                If CType(aryCol("MO"), structRec).strUsage = "YES" Then
                    objConfMO.ConvDataCSV(daTempRows(i), strRec)
                    objSwriter.WriteLine(strRec)
                End If


                strOldSIME = daTempRows(i).Item("SKH_MSE_CD")

                bosMSE = daTempRows(i)
            Next

            'レコード出力'伝票トレーラ
            If CType(aryCol("DT"), structRec).strUsage = "YES" Then
                objConfDT.ConvDataCSV(daTempRows(daTempRows.GetUpperBound(0)), strRec)
                objSwriter.WriteLine(strRec)
            End If
            If CType(aryCol("FT"), structRec).strUsage = "YES" Then
                ' As in the fixed path, the trailer values come from MakeTLRec, using the first
                ' row's period and the last row's sequence number.
                objConfFT.ConvDataCSV(MakeTLRec(daTempRows(0), daTempRows(daTempRows.GetUpperBound(0))), strRec)
                objSwriter.WriteLine(strRec)
            End If

            objSwriter.Close()
            Return True

        Catch ex As Exception
            'エラーログ書き込み
            Call ITZ99Z.WriteLog(Me.Text, "CreateSndFile", ex.Message)
            Return False
        End Try

    End Function


    '-----------------------------------------------------------------------------
    ' エラー項目のフォーカス位置を移す処理
    '
    '   引数 　なし 
    '   返値   なし
    '-----------------------------------------------------------------------------
    Private Sub LPsubReleaseAllError()

        ' Clears any error state that SetCtlError set on the three controls Button_Click can flag.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboMse)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.CboKikan)
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtpath)

    End Sub


    ''' <summary>
    ''' Returns the ITTSKT row for the current chain and vendor whose period equals the period of
    ''' data, after setting its SKT_CMH_NO to dataLast's SKH_SEQ_NO plus one. The period values are
    ''' placed in the SQL unquoted, as numbers. With no match, daTempRows is redimensioned to two
    ''' empty elements and Nothing is returned; with several matches, only the first is used.
    ''' </summary>
    Public Function MakeTLRec(ByVal data As DataRow, ByVal dataLast As DataRow) As DataRow

        'データセット
        Dim tmpSet As DataSet
        'SQL文
        Dim strSQL As String

        Dim dayEnd As String
        Dim dayST As String
        Dim daTempRows As DataRow()

        dayST = data.Item("SKH_KIKAN_ST")
        dayEnd = data.Item("SKH_KIKAN_ED")

        '取引先情報TLを参照
        strSQL = " SELECT * FROM ITTSKT "
        strSQL = strSQL & " WHERE SKT_SYA_CD ='" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' "
        strSQL = strSQL & " AND SKT_TRI_CD ='" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' "
        strSQL = strSQL & " AND SKT_KIKAN_ST =" & dayST
        strSQL = strSQL & " AND SKT_KIKAN_ED =" & dayEnd
        tmpSet = Nothing
        Call ITO99Z.p_ITZ09D.OpenDataSet(tmpSet, "ITTSKT", strSQL)

        daTempRows = tmpSet.Tables(0).Select("")
        If daTempRows.Length <= 0 Then
            ReDim daTempRows(1)

        Else
            ' The value is set on the row of the freshly loaded tmpSet; the example numbering in
            ' CreateSndFile gives 7 here.
            daTempRows(0).Item("SKT_CMH_NO") = CDbl(dataLast.Item("SKH_SEQ_NO")) + 1

        End If
        Return daTempRows(0)

    End Function


End Class
