Option Strict Off
Option Explicit On

Imports ITYP
Imports ITYP.ClsITY011
Imports ITYP.ClsITY012

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

    '****************************************************************************
    '*  機能         : 納品確認情報修正ペイント
    '*
    '*  機能説明     :
    '*
    '*  備考         :
    '*
    '*  作成         :
    '*
    '*  更新         :
    '****************************************************************************

    '===========================================================================
    '= 単独クラスの宣言
    '===========================================================================

    '===========================================================================
    '= クラス内変数の宣言
    '===========================================================================

    '===========================================================================
    '= コントロールの宣言
    '===========================================================================

    '***************************************************************************
    '*  機能   : フォームコントロールの必須及び入力文字数チェックを行う
    '*
    '*  戻り値 : True:正常, False:エラー
    '*
    '*  機能説明 :
    '*      数値入力コントロールは、値が０の場合にエラーと見なす。
    '*
    '*  備考   :
    '*
    '*  作成   :
    '*
    '*  更新   :
    '***************************************************************************
    Private Function LPblnCheckInput(ByRef ctl As System.Windows.Forms.Control, _
                                      ByVal blnNumber As Boolean, _
                                      ByVal blnDefault As Boolean) As Boolean

        '-------------------------------------------------------------------------------
        '   ローカル変数の定義
        '-------------------------------------------------------------------------------

        '-------------------------------------------------------------------------------
        '   初期処理
        '-------------------------------------------------------------------------------

        '-------------------------------------------------------------------------------
        '   主処理
        '-------------------------------------------------------------------------------
        With ctl
            ' 必須チェック
            If .Tag = String.Empty Then
                ' Tag値がブランクのコントロールは、デフォルト指定時のみチェックする
                If Not blnDefault Then
                    ' A control whose Tag is blank counts as optional unless the caller passes
                    ' blnDefault True. Returning here skips the value check entirely, so an empty
                    ' optional field is never flagged.
                    Return True
                End If
            ElseIf CBool(.Tag) = False Then
                ' A Tag that converts to False also marks the control optional. The Tag must be
                ' blank or a string CBool can convert, such as "True" or "False"; any other text
                ' makes CBool throw.
                Return True
            Else
                ' 処理なし
            End If

            ' 必須かどうかにかかわらず、入力された値は必ずチェックする
            If blnNumber Then
                ' This path casts ctl to ClsITY012, so blnNumber may only be True for that control
                ' type. A required numeric field therefore cannot hold 0: ValueText 0 fails, while
                ' 5 or -1 passes.
                If CType(ctl, ClsITY012).ValueText = 0 Then
                    ' 0 をデータエラーにする
                    ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                    ' The control is first passed to SetCtlError so it is marked, and False tells
                    ' the caller to stop its checks.
                    Return False
                End If
            Else
                ' 文字列の場合はNULL以外
                ' 修正 2007/06/08 Ver0.4
                If .Text.TrimEnd = String.Empty Then
                    ' TrimEnd makes text of only spaces count as empty. Text such as " A" passes
                    ' because leading spaces are kept.
                    ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                    Return False
                End If
            End If

        End With

        ' Reached for a required or defaulted control whose value passed the check: a nonzero
        ' number or non-blank text.
        Return True

    End Function

    '***************************************************************************
    '*  機能   : 入力モードを設定する
    '*
    '*  戻り値 : なし
    '*
    '*  機能説明 :
    '*  パラメータ説明 :
    '*    [I] intNextGamenMode 次の画面モード
    '*    [I] intKinoutMode 次の機能モード
    '*
    '*  備考   :
    '*      画面モード 0:初期状態, 1:伝票選択状態
    '*      機能モード 0:新規登録, 1:変更, 2:削除
    '*  作成   :
    '*
    '*  更新   :
    '***************************************************************************
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer, _
                    Optional ByVal intKinoutMode As Integer = 0)

        '--------------------------------------------------------------------------------
        '   ローカル変数の定義
        '--------------------------------------------------------------------------------

        '--------------------------------------------------------------------------------
        '   初期処理
        '--------------------------------------------------------------------------------

        '== コントロールのエラー状態をクリアする ==
        LPsubReleaseAllError()

        '--------------------------------------------------------------------------------
        '   主処理
        '--------------------------------------------------------------------------------
        Select Case intNextGamenMode
            ' Screen mode 0 is slip selection: only the slip group is usable and the form is
            ' reset. Any mode other than 0 or 1 matches neither case, yet is still stored in
            ' intGamenMode below.
            Case 0          '== 伝票抽出前状態 ==

                '== コントロールの状態 ==

                grpDen.Enabled = True                           ' 伝票グループ
                ' Header and detail stay locked until a slip has been chosen and loaded.
                grpHeader.Enabled = False
                grpDetail.Enabled = False

                '== ツールバーボタンの状態 ==

                tbbHome.Enabled = False
                ' The new, update and delete buttons pick the function mode that the next slip
                ' load will use.
                tbbNew.Enabled = True
                tbbUpdate.Enabled = True
                tbbDelete.Enabled = True
                ' Commit is off because no slip is loaded yet.
                tbbCommit.Enabled = False
                tbbDenhakkou.Enabled = False                    ' 伝票発行

                ' When p_intChainMod is 3 the issue button is hidden instead of disabled; other
                ' chain modes keep it visible but disabled.
                If ITZ99Z.p_intChainMod <> 3 Then
                    tbbDenhakkou.Enabled = False                ' 伝票発行
                Else
                    tbbDenhakkou.Visible = False
                End If

                '== イベントの設定をしない ==

                LPsubSetEvent(False)

                '== フォームのコントロールを初期化する ==

                LPsubInitForm()

                '== イベントの設定をする ==

                LPsubSetEvent(True)

                '== 伝票コンボボックスに表示データをセットする ==

                LPblnSetcboDen()

                '== フォーカスをセットする ==

                cboDen.Focus()

                ' The flag is cleared after the reset and combo fill, so the cleared fields do not
                ' count as user edits.
                blnChange = False

            ' Screen mode 1 follows a successful slip load. The groups enabled depend on
            ' intKinoutMode.
            Case 1          '== 伝票抽出後状態 ==
                '== コントロールの状態 ==
                Select Case intKinoutMode
                    ' New entry and change both allow editing header and detail, while the slip
                    ' selector is locked so the loaded slip cannot be switched.
                    Case 0, 1                                   ' 新規or変更モード
                        grpDen.Enabled = False
                        grpHeader.Enabled = True
                        grpDetail.Enabled = True
                    ' Delete mode locks every group, so the user can only confirm with commit or
                    ' leave with home.
                    Case 2                                      ' 削除モード
                        grpDen.Enabled = False
                        grpHeader.Enabled = False
                        grpDetail.Enabled = False
                End Select

                '== ツールバーボタンの状態 ==

                tbbHome.Enabled = True
                ' Function buttons stay off while a slip is open; home is the way back to mode 0.
                tbbNew.Enabled = False
                tbbUpdate.Enabled = False
                tbbDelete.Enabled = False
                ' Commit is on in every function mode here, including delete.
                tbbCommit.Enabled = True

                ' Chain mode 3 hides the issue button whichever branch runs. Other chain modes
                ' enable it only when intKinouMode is 1.
                Select Case ITZ99Z.p_intChainMod
                    Case 3
                        If intKinouMode = 1 Then                 ' 変更モード
                            tbbDenhakkou.Visible = False
                        Else
                            tbbDenhakkou.Visible = False
                        End If
                    Case Else
                        If intKinouMode = 1 Then                    ' 変更モード
                            tbbDenhakkou.Enabled = True             ' 伝票発行
                        Else
                            tbbDenhakkou.Enabled = False            ' 伝票発行
                        End If

                End Select

                '== ﾁｪｯｸ7(分類) 条件判定後の状態 ==

                LPsubBunCDEnabled()

                '== フォーカスのセット ==

                cboMise.Focus()

                ' Cleared after the display, so loading values into controls does not register as
                ' a change.
                blnChange = False
        End Select

        '== 現在の画面モードを記録する ==

        intGamenMode = intNextGamenMode

    End Sub

    '****************************************************************************
    '*
    '*  機能   : 分類CD(維持率)コンボボックスのEnabledを制御する
    '*
    '*  戻り値 : なし
    '****************************************************************************
    Private Function LPsubBunCDEnabled()

        '--------------------------------------------------------------------------------
        '   ローカル変数の定義
        '--------------------------------------------------------------------------------
        Dim strValue As String

        '--------------------------------------------------------------------------------
        '   初期処理
        '--------------------------------------------------------------------------------

        '--------------------------------------------------------------------------------
        '   主処理
        '--------------------------------------------------------------------------------

        '=== ﾁｪｯｸ7(分類) 入力なし条件判定後の状態 ==

        ' 入力なし条件を満たしているときチェック
        If intBunruiCheck = 2 Then
            ' Only runs when intBunruiCheck is 2; any other value leaves cboBunCD.Enabled as it
            ' was. Once any detail row holds a code, the classification combo is locked.
            If LPintAvailableRowCount() > 0 Then            ' 有効な明細部がある場合
                cboBunCD.Enabled = False
            Else
                ' フィールド情報を取得する
                strValue = LPstrGetFuncInfo(cboBunCD.Name, "ENABLED")
                ' With no detail codes entered, the ENABLED setting from LPstrGetFuncInfo decides.
                ' An empty setting enables the combo; otherwise the text must convert with CBool,
                ' such as "False" to lock it.
                If strValue = String.Empty Then
                    ' 設定がない場合は入力可
                    cboBunCD.Enabled = True
                Else
                    ' 設定値で入力可否を判定する
                    cboBunCD.Enabled = CBool(strValue)
                End If
            End If
        End If

    End Function


    '****************************************************************************
    '*
    '*  機能   : 有効な明細の件数を取得する
    '*
    '*  戻り値 : 有効な明細の件数
    '*
    '*  機能説明 :
    '*      JANコード、商品コード、発注商品コードのいずれかが入力されている明細を数える
    '*
    '*  備考   :
    '*  作成   :
    '*
    '*  更新   :
    '****************************************************************************
    Private Function LPintAvailableRowCount() As Integer

        '--------------------------------------------------------------------------------
        '   ローカル変数の定義
        '--------------------------------------------------------------------------------
        Dim drwMeisai As DataRow
        ' The loop walks drcDNMTemp, the working detail rows, so the count reflects current edits
        ' rather than the rows as loaded.
        Dim intRowIndex As Integer

        '--------------------------------------------------------------------------------
        '   初期処理
        '--------------------------------------------------------------------------------

        '--------------------------------------------------------------------------------
        '   主処理
        '--------------------------------------------------------------------------------

        '== 入力ありの行数をカウントする ==

        For intRowIndex = 0 To drcDNMTemp.Count - 1
            ' Rows come by index from the cached row collection, which LPblnReadDB reassigns on
            ' each load.
            drwMeisai = drcDNMTemp(intRowIndex)

            ' A code column counts as empty when LPstrEditSQL renders it as the quoted empty
            ' literal ''. A row counts once if any of the JAN, product or order-product code is
            ' filled.
            If LPstrEditSQL(drwMeisai("DNM_JAN_CD"), True, True, "") <> "''" _
                Or LPstrEditSQL(drwMeisai("DNM_SHO_CD"), True, True, "") <> "''" _
                Or LPstrEditSQL(drwMeisai("DNM_HSH_CD"), True, True, "") <> "''" Then
                ' The function name serves as the result variable. It starts at 0, so an empty
                ' collection returns 0; for example, three rows with only row 2 filled returns 1.
                LPintAvailableRowCount += 1
            End If
        Next intRowIndex

    End Function

    '****************************************************************************
    '*
    '*  機能   : 画面のコントロールの初期化を行う
    '*
    '****************************************************************************
    Private Sub LPsubInitForm()

        ' 領域キャスト用
        Dim ctlWork As System.Windows.Forms.Control

        '伝票モード
        cboDen.Text = ""

        '編集中モード
        ctlPictureBox.Visible = False
        ' The edit-mode indicator is cleared and hidden so no mode is shown before a slip is
        ' chosen.
        lblMode.Text = String.Empty
        lblMode.Visible = False

        ' 型比較用
        Dim ctlType As System.Windows.Forms.Control = New ClsITY011()

        '--------------------------------------------------------------------------------
        '   ヘッダー init
        '---------------------------------------------------------------------------------
        'テキストボックス全般
        For Each ctlWork In grpHeader.Controls
            ' The match uses the exact runtime type, so a subclass of ClsITY011 is not cleared
            ' here. Only direct children of the group are visited, not controls inside nested
            ' containers.
            If ctlWork.GetType Is ctlType.GetType Then
                ' Text boxes of type ClsITY011 are cleared to an empty string.
                CType(ctlWork, ClsITY011).Text = String.Empty
            End If
        Next ctlWork

        '明細部---------------------------------------------------------------------------
        'テキストボックス全般
        For Each ctlWork In grpDetail.Controls
            If ctlWork.GetType Is ctlType.GetType Then
                CType(ctlWork, ClsITY011).Text = String.Empty
            End If
        Next ctlWork

        ' The comparison object is swapped so the same exact-type test now picks numeric fields.
        ctlType = New ClsITY012()

        'ヘッダー部　2004/05/18
        For Each ctlWork In grpHeader.Controls
            If ctlWork.GetType Is ctlType.GetType Then
                ' Numeric fields reset through ValueText to 0, the value LPblnCheckInput rejects
                ' for required numbers, so they must be filled again.
                CType(ctlWork, ClsITY012).ValueText = 0
            End If
        Next ctlWork

        '明細部---------------------------------------------------------------------------
        '　数値テキストボックスの初期化 2004/05/18
        For Each ctlWork In grpDetail.Controls
            If ctlWork.GetType Is ctlType.GetType Then
                CType(ctlWork, ClsITY012).ValueText = 0
            End If
        Next ctlWork

        ' A plain ComboBox instance gives the type for the combo loops.
        ctlType = New System.Windows.Forms.ComboBox

        ' コンボボックス
        'ヘッダー部
        For Each ctlWork In grpHeader.Controls
            If ctlWork.GetType Is ctlType.GetType Then
                ' Header combos get only their selection index reset.
                CType(ctlWork, System.Windows.Forms.ComboBox).SelectedIndex = -1
            End If
        Next ctlWork

        '明細部---------------------------------------------------------------------------
        For Each ctlWork In grpDetail.Controls
            If ctlWork.GetType Is ctlType.GetType Then
                ' Detail combos reset both the index and the text, so typed text that matches no
                ' list item is cleared as well.
                CType(ctlWork, System.Windows.Forms.ComboBox).SelectedIndex = -1    ' Indexをリセット
                CType(ctlWork, System.Windows.Forms.ComboBox).Text = String.Empty   ' テキストもリセット
            End If
        Next ctlWork

        ' 日付項目
        dtpHattyubi.Text = strNowYMD
        ' Both date pickers take strNowYMD, matching the dates LPblnReadDB writes into a new
        ' header row.
        dtpNouhinbi.Text = strNowYMD

        ' スクロールバー
        ctlVScrollBar.Maximum = c_INTMAXDETAIL
        ' Maximum and LargeChange are both c_INTMAXDETAIL, and Value starts at 1.
        ctlVScrollBar.LargeChange = c_INTMAXDETAIL
        ctlVScrollBar.Value = 1

    End Sub

    '****************************************************************************
    '*
    '*  機能   : 入力された伝番の変換, 存在チェックを行う
    '*
    '*  戻り値 : True:正常, False:エラー
    '*
    '*  機能説明 :
    '*
    '*  備考   :
    '*  作成   :
    '*
    '*  更新   :
    '****************************************************************************
    Private Function LPblnCheckDenNo(ByVal intKinouMode As Integer) As Boolean

        ' This ends up empty, meaning no number was typed, or holds the number formatted with the
        ' numbering master's pattern.
        Dim strDenNo As String
        Dim strDenFormat As String

        ' 入力チェック
        If cboDen.Text.Trim = String.Empty Then
            ' 空値
            strDenNo = String.Empty
        Else
            ' 数値チェック
            If IsNumeric(cboDen.Text.Trim()) = False Then
                ' Non-numeric input is rejected with message 93 before any lookup, and the combo
                ' text is left as typed.
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "数値を入力して下さい", Me.Text)
                Return False
            End If

            '採番マスタから桁数を取得する
            strDenFormat = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, _
                                            "ITMSAI", "SAI_DEN_FMT", _
                                            "SAI_SYA_CD='" & Replace(ITZ99Z.p_strChainCD, "'", "''") & _
                                            "'", "SAI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'")
            ' The pattern comes from SAI_DEN_FMT for the current company and vendor codes, with
            ' single quotes doubled. Without it the number cannot be padded, so the check stops.
            ' With a pattern like 000000, an input of 42 becomes 000042 and is written back into
            ' the combo.
            If strDenFormat = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "採番マスタが登録されていないため伝票番号のチェックができません", Me.Text)
                Return False
            End If

            ' 文字列に変換
            strDenNo = Format(Val(cboDen.Text.Trim), strDenFormat)

            ' コンボボックスの値を変換して再セット
            cboDen.Text() = strDenNo

        End If
        '***ここから変えないで*** 1999.9.3
        '-------------------------------------------------------------------------------
        '   主処理
        '-------------------------------------------------------------------------------
        Select Case intKinouMode
            ' New entry: an empty number triggers auto-numbering, and a typed number must not
            ' already exist.
            Case 0                  '== 新規登録 ==

                ' 入力なし
                If strDenNo = String.Empty Then

                    ' 新規採番
                    strDenNo = LPstrGetAutoNumber()

                    ' An empty result from LPstrGetAutoNumber means numbering failed. Nothing is
                    ' loaded, and blnAutoNumber keeps its previous value.
                    If strDenNo = String.Empty Then
                        ' 伝番マスタを更新できなければ登録中止
                        Return False
                    Else
                        ' コンボボックスにセットする
                        cboDen.Text = strDenNo

                        ' 自動採番フラグ
                        blnAutoNumber = True
                    End If
                Else
                    ' A typed number that already exists is refused so a second slip cannot take
                    ' the same number.
                    If LPblnIsExistDenNo(strDenNo) = True Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "入力した伝票番号は既に存在します", Me.Text)
                        Return False
                    End If
                    ' 自動採番フラグ
                    blnAutoNumber = False
                End If
                ' New entry always reads with an empty number and mode 0, which builds blank
                ' template rows instead of querying.
                If LPblnReadDB(String.Empty, 0) = False Then
                    Return False
                Else
                    ' イベントの設定をしない
                    LPsubSetEvent(False)
                    ' 画面表示を行う
                    LPsubDisplay(intKinouMode, True)
                    ' イベントの設定をする
                    LPsubSetEvent(True)
                    ' Events are off during LPsubDisplay so filling the controls does not fire
                    ' their change handlers.
                    Return True
                End If

            ' Change and delete load the existing slip by its formatted number; LPblnReadDB shows
            ' its own message on failure. A mode outside 0 to 2 matches no case and returns the
            ' default False.
            Case 1, 2               '== 変更or削除 ==

                ' 検索する
                If LPblnReadDB(strDenNo, intKinouMode) = False Then
                    ' Event handlers and display are untouched when the load fails.
                    Return False
                Else
                    ' イベントの設定をしない
                    LPsubSetEvent(False)
                    ' 画面表示を行う
                    LPsubDisplay(intKinouMode, True)
                    ' イベントの設定をする
                    LPsubSetEvent(True)
                    ' The caller presumably then switches to screen mode 1.
                    Return True
                End If
        End Select
        '***ここまで変えないで***
    End Function

    '===============================================================================
    '   
    '   機能 : 該当データをDBから取得する
    '
    '   Parameter : strDenNo - 伝票番号
    '       intKinoutMode - 機能モード(新規、修正、削除)
    '
    '   Return:  True-OK, False-NG
    '
    '   機能説明 :
    '
    '   備考 :
    '
    '   Date : 
    '
    '===============================================================================
    Private Function LPblnReadDB(ByVal strDenNo As String, _
                                    ByVal intKinoutMode As Integer) As Boolean

        '-------------------------------------------------------------------------------
        '   ローカル変数の定義
        '-------------------------------------------------------------------------------
        Dim strSQL As String
        ' This variable is reused for header, detail and vendor rows in turn.
        Dim drwWork As DataRow
        ' Used both as a 1-based row number and as a 0-based index in the removal loops.
        Dim intIndex As Integer

        '-------------------------------------------------------------------------------
        '   初期処理
        '-------------------------------------------------------------------------------

        '== データセットのクリア ==

        dsDenpyo.Clear()
        ' The previous slip's dataset is cleared and replaced, so its tables cannot mix with the
        ' new load.
        dsDenpyo.Dispose()
        dsDenpyo = New DataSet

        '-------------------------------------------------------------------------------
        '   主処理
        '-------------------------------------------------------------------------------

        If intKinoutMode = 0 Then
            '== 新規登録の場合 ==


            '== 伝票ヘッダーデータセットの設定 ==

            ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNH", dsDenpyo)
            ' Clone copies only the schema, so both header tables start empty. The drc* fields
            ' cache the row collections and must be reassigned whenever a table is replaced.
            dtDNH = dsDenpyo.Tables("ITTDNH").Clone         ' テーブル定義コピー 20020527
            dtDNHTemp = dsDenpyo.Tables("ITTDNH").Clone     ' テーブル定義コピー 20020527
            drcDNH = dtDNH.Rows                              ' 行コレクション取得
            drcDNHTemp = dtDNHTemp.Rows                      ' 行コレクション取得

            ' 伝票明細データセットの設定
            ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNM", dsDenpyo)
            ' The detail tables follow the same pattern: empty schema copies plus cached row
            ' collections.
            dtDNM = dsDenpyo.Tables("ITTDNM").Clone     ' テーブル定義コピー 20020527
            dtDNMTemp = dsDenpyo.Tables("ITTDNM").Clone ' テーブル定義コピー 20020527
            drcDNM = dtDNM.Rows                         ' 行コレクション取得
            drcDNMTemp = dtDNMTemp.Rows           ' 行コレクション取得

            ' 取引先マスタの設定
            Select Case ITZ99Z.p_intChainMod
                ' Only chain mode 2 also prepares vendor master tables.
                Case 2

                    ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITMTRI", dsDenpyo)
                    dtTRI = dsDenpyo.Tables("ITMTRI").Clone
                    dtTRITemp = dsDenpyo.Tables("ITMTRI").Clone
                    drcTRI = dtTRI.Rows
                    drcTRITemp = dtTRITemp.Rows
            End Select
            '== 伝票ヘッダーの設定 ==

            drwWork = dtDNHTemp.NewRow

            ' The store code starts as 10 spaces rather than DBNull; the existing comment links
            ' this to error handling.
            drwWork("DNH_MSE_CD") = Space(10)  ' 店CD(エラー処理があるため)

            ' Slip type follows the chain mode: 1 gives "01", 7 gives "10", 9 gives "00", and any
            ' other mode two spaces.
            Select Case ITZ99Z.p_intChainMod ' 2004/05/18
                Case 1          ' 支払(定型)の場合
                    drwWork("DNH_DEN_KBN") = "01"
                Case 7    ' 精算済み支払いの場合
                    drwWork("DNH_DEN_KBN") = "10"
                Case 9   ' 支払(定型支援)の場合
                    drwWork("DNH_DEN_KBN") = "00"
                Case Else
                    drwWork("DNH_DEN_KBN") = Space(2)
            End Select

            ' The BIN and BUN_CD columns also start space-padded: one space and four spaces.
            drwWork("DNH_BIN") = Space(1)
            drwWork("DNH_BUN_CD") = Space(4)

            ' Today's strNowYMD is stored as an eight-digit yyyyMMdd string in the order, delivery
            ' and TNH dates. CDate throws if strNowYMD cannot be parsed.
            drwWork("DNH_HAT_DT") = Format(CDate(strNowYMD), "yyyyMMdd")
            drwWork("DNH_NOU_DT") = Format(CDate(strNowYMD), "yyyyMMdd")
            drwWork("DNH_TNH_DT") = Format(CDate(strNowYMD), "yyyyMMdd")
            ' GRP_CD and BST_CD start as 10 spaces; for a loaded slip these header values feed the
            ' detail query.
            drwWork("DNH_GRP_CD") = Space(10)
            drwWork("DNH_BST_CD") = Space(10)

            ' Extra defaults depend on the chain mode. Every branch that sets a vendor code uses
            ' p_strVenderCD, the same value the load query filters on.
            Select Case ITZ99Z.p_intChainMod
                ' Chain mode 1 sets a data type of "01", FIL_NUM1 of 9 and a blank URI_KBN.
                Case 1  ' 2004/05/18
                    drwWork("DNH_DAT_KBN") = "01"           ' 初期値あり
                    drwWork("DNH_FIL_NUM1") = 9        ' 初期値あり
                    drwWork("DNH_URI_KBN") = Space(1)
                    drwWork("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
                ' Chain mode 7 leaves DAT_KBN empty and sets FIL_CHR1 to "01".
                Case 7    ' 精算済み支払いの場合
                    drwWork("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
                    drwWork("DNH_DAT_KBN") = String.Empty
                    drwWork("DNH_FIL_CHR1") = "01"
                ' Chain mode 9 sets DAT_KBN "01" and fills FIL_CHR1 to FIL_CHR3 with fixed
                ' defaults.
                Case 9  ' 支払い(定型支援)の場合 ' 2004/05/18
                    drwWork("DNH_DAT_KBN") = "01"           ' 初期値あり
                    drwWork("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
                    drwWork("DNH_FIL_CHR2") = String.Empty
                    drwWork("DNH_FIL_CHR1") = Space(1)
                    drwWork("DNH_FIL_CHR3") = "ｼﾞ ﾋﾂﾁﾔｸ"
            End Select

            ' Chain mode 3 gets its own padded FIL_CHR1 and FIL_CHR4 plus the vendor code.
            If ITZ99Z.p_intChainMod = 3 Then
                drwWork("DNH_FIL_CHR1") = Space(2)  ' 支援締時検収数
                drwWork("DNH_FIL_CHR4") = Space(1)
                drwWork("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
            End If

            ' The template header goes only into the Temp table, so dtDNH stays empty for a new
            ' slip.
            drcDNHTemp.Add(drwWork)

            ' 一時納品場所情報のクリア
            If ITZ99Z.p_intChainMod = 2 Then
                ' This still changes the header row just added, because drwWork is reassigned only
                ' on the next line.
                drwWork("DNH_FIL_CHR1") = String.Empty
                ' 取引先データの作成
                drwWork = dtTRITemp.NewRow
                ' A single blank vendor row is created so the kana name and phone fields display
                ' empty.
                drwWork("TRI_TRI_KANA") = String.Empty
                drwWork("TRI_TEL") = String.Empty   ' 納品先電話
                ' This row is added only to the Temp vendor table.
                drcTRITemp.Add(drwWork)
            End If

            ' 伝票明細
            For intIndex = 1 To intMaxRows

                ' Exactly intMaxRows blank detail rows are built, numbered "1" to intMaxRows as
                ' strings in DNM_GYO_NO.
                drwWork = dtDNMTemp.NewRow
                drwWork("DNM_JAN_CD") = String.Empty
                drwWork("DNM_SHO_CD") = String.Empty
                drwWork("DNM_HSH_CD") = String.Empty
                drwWork("DNM_SHO_NM") = String.Empty
                ' All quantity, price and amount columns start at 0 rather than DBNull.
                drwWork("DNM_IRISU") = 0
                drwWork("DNM_TANI") = String.Empty
                drwWork("DNM_GYO_NO") = intIndex.ToString
                drwWork("DNM_HTN_SU") = 0
                drwWork("DNM_SU") = 0
                drwWork("DNM_GEN_TAN") = 0
                drwWork("DNM_BAI_TAN") = 0
                drwWork("DNM_GEN_GAK") = 0
                drwWork("DNM_BAI_GAK") = 0

                ' Chain modes 2 and 9 also zero FIL_NUM1, matching the padding for a loaded slip.
                If ITZ99Z.p_intChainMod = 2 Then
                    drwWork("DNM_FIL_NUM1") = 0
                End If

                '精算済み返品額チェック　発注数追加
                If ITZ99Z.p_intChainMod = 9 Then
                    ' Chain mode 9 also starts FIL_CHR1 empty.
                    drwWork("DNM_FIL_NUM1") = 0
                    drwWork("DNM_FIL_CHR1") = String.Empty
                End If
                ' Like the header, detail templates go only into dtDNMTemp.
                drcDNMTemp.Add(drwWork)

            Next intIndex

        Else
            '== 新規登録でない場合 ==========================================================

            ' データセットの再設定をする必要はない

            '== SQL文の作成 伝票ヘッダー 有効券種 D・C ==
            strSQL = "SELECT * " & vbCrLf
            ' The header query filters on company, vendor and slip number, plus a non-null
            ' DNH_TEL_DT. Sorting by delivery date makes the row kept later the earliest one.
            strSQL = strSQL & "FROM ITTDNH" & vbCrLf
            strSQL = strSQL & "WHERE DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNH_DEN_NO = '" & Replace(strDenNo, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNH_TEL_DT IS NOT NULL" & vbCrLf
            strSQL = strSQL & "ORDER BY DNH_NOU_DT" & vbCrLf

            ' データセットの再設定
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNH", strSQL)

            ' Copy duplicates schema and data, so dtDNH and dtDNHTemp start with identical rows in
            ' the same order. The removals below rely on that to keep the two aligned by index.
            dtDNH = dsDenpyo.Tables("ITTDNH").Copy                  ' テーブルコピー 20020527
            dtDNHTemp = dsDenpyo.Tables("ITTDNH").Copy                  ' テーブルコピー 20020527
            drcDNH = dtDNH.Rows                                     ' 行コレクション取得 20020527
            drcDNHTemp = dtDNHTemp.Rows                                     ' 行コレクション取得 20020527

            ' レコードが存在しない
            If drcDNH.Count = 0 Then
                ' No matching header means the load stops with message 92 and returns False.
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は存在しません", Me.Text)
                Return False
            End If

            ' 削除されているレコードを削除
            For intIndex = drcDNH.Count - 1 To 0 Step -1
                drwWork = drcDNH(intIndex)
                ' DNH_DEL_F is compared with the string "1", which works whether the column holds
                ' text or a number under Option Strict Off.
                If drwWork("DNH_DEL_F") = "1" Then
                    drcDNH.RemoveAt(intIndex)
                    drcDNHTemp.RemoveAt(intIndex)
                End If
            Next intIndex

            ' 削除されているレコードが存在
            If drcDNH.Count = 0 Then
                ' Every matching header was flagged deleted, so nothing is left to edit.
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は削除されています", Me.Text)
                Return False
            End If

            ' 出荷送信済のレコードを削除
            For intIndex = drcDNH.Count - 1 To 0 Step -1
                drwWork = drcDNH(intIndex)
                ' A non-null DNH_SHS_DT drops the row, so slips with that date set cannot be
                ' edited here.
                If Not IsDBNull(drwWork("DNH_SHS_DT")) Then
                    drcDNH.RemoveAt(intIndex)
                    drcDNHTemp.RemoveAt(intIndex)
                End If
            Next intIndex

            ' 出荷送信済のレコードが存在
            If drcDNH.Count = 0 Then
                ' The load fails when only such rows were left.
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は出荷送信済です", Me.Text)
                Return False
            End If

            ' データが複数の場合、先頭行以外を削除
            For intIndex = drcDNH.Count - 1 To 1 Step -1
                drcDNH.RemoveAt(intIndex)
                drcDNHTemp.RemoveAt(intIndex)
            Next intIndex

            ' データの取引区分を判定する
            drwWork = drcDNH(0)

            '== SQL文の作成 伝票明細 有効券種 D・C ==

            '「項目指定(SELECT句) FROM <table名> WHERE <条件(主キー、partitionキー)> ORDER BY <ソート項目>」として作成すること
            strSQL = "SELECT * " & vbCrLf
            strSQL = strSQL & "FROM ITTDNM" & vbCrLf
            ' The detail key comes from the surviving header row's own values. DEN_EDA goes in
            ' unquoted as a number, while the other keys are quoted.
            strSQL = strSQL & "WHERE DNM_SYA_CD = '" & drwWork("DNH_SYA_CD") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_BST_CD = '" & drwWork("DNH_BST_CD") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_GRP_CD = '" & drwWork("DNH_GRP_CD") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_MSE_CD = '" & drwWork("DNH_MSE_CD") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_TRI_CD = '" & drwWork("DNH_TRI_CD") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_NOU_DT = '" & drwWork("DNH_NOU_DT") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_DEN_NO = '" & Replace(strDenNo, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_DEN_EDA = " & drwWork("DNH_DEN_EDA") & vbCrLf
            ' Ordering by line number keeps details in line order for display and for the padding
            ' below.
            strSQL = strSQL & "ORDER BY DNM_GYO_NO" & vbCrLf

            ' データセットの再設定
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNM", strSQL)

            ' Details get the same original and working copies, and the row collections are cached
            ' again.
            dtDNM = dsDenpyo.Tables("ITTDNM").Copy              ' テーブルコピー 20020527
            dtDNMTemp = dsDenpyo.Tables("ITTDNM").Copy              ' テーブルコピー 20020527
            drcDNM = dtDNM.Rows                                 ' 行コレクション取得 20020527
            drcDNMTemp = dtDNMTemp.Rows                                 ' 行コレクション取得 20020527

            'レコードが存在しない場合
            If drcDNM.Count = 0 Then
                ' A header with no detail rows is reported with message 91 as a broken
                ' header/detail relationship.
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダと伝票明細の関係が不正です", Me.Text)
                Return False
            End If

            ' 取引先データの読み込み
            If ITZ99Z.p_intChainMod = 2 Then

                ' 抽出キーはヘッダーデータより取得
                drwWork = drcDNH(0)
                '== SQL文の作成 取引先マスタ ==
                '「項目指定(SELECT句) FROM <table名> WHERE <条件(主キー、partitionキー)> ORDER BY <ソート項目>」として作成すること
                strSQL = "SELECT * " & vbCrLf
                ' For chain mode 2 the vendor master is read by the header's company and vendor
                ' codes, limited to rows with TRI_DEL_F = 0.
                strSQL = strSQL & "FROM ITMTRI" & vbCrLf
                strSQL = strSQL & "WHERE TRI_SYA_CD = '" & drwWork("DNH_SYA_CD") & "'" & vbCrLf
                strSQL = strSQL & "AND TRI_TRI_CD = '" & drwWork("DNH_TRI_CD") & "'" & vbCrLf
                strSQL = strSQL & "AND TRI_DEL_F = 0" & vbCrLf

                ' データセットの再設定
                ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITMTRI", strSQL)

                ' Both vendor tables hold the same copied rows, and their collections replace any
                ' cached earlier.
                dtTRI = dsDenpyo.Tables("ITMTRI").Copy          ' テーブルコピー 20020527
                dtTRITemp = dsDenpyo.Tables("ITMTRI").Copy          ' テーブルコピー 20020527

                drcTRI = dtTRI.Rows                             ' 行コレクション取得 20020527
                drcTRITemp = dtTRITemp.Rows               ' 行コレクション取得 20020527

            End If

            ''' 伝票明細 データが全印刷部分に満たない場合追加
            ' 読み込んだレコード数(1スタート)の次のレコードより、最大行数分ループする
            For intIndex = drcDNMTemp.Count + 1 To intMaxRows
                ' Detail rows are padded up to intMaxRows, and only in the Temp table. With
                ' intMaxRows 10 and 4 rows loaded, rows numbered 5 to 10 are added. With 10 or
                ' more loaded, nothing is added.
                drwWork = dtDNMTemp.NewRow

                drwWork("DNM_JAN_CD") = String.Empty
                drwWork("DNM_SHO_CD") = String.Empty
                drwWork("DNM_HSH_CD") = String.Empty
                drwWork("DNM_SHO_NM") = String.Empty
                drwWork("DNM_IRISU") = 0
                drwWork("DNM_TANI") = String.Empty
                drwWork("DNM_GYO_NO") = intIndex.ToString
                drwWork("DNM_HTN_SU") = 0
                drwWork("DNM_SU") = 0
                drwWork("DNM_GEN_TAN") = 0
                drwWork("DNM_BAI_TAN") = 0
                drwWork("DNM_GEN_GAK") = 0
                drwWork("DNM_BAI_GAK") = 0

                ' Same extra zero and empty defaults as for a new slip in chain modes 2 and 9.
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        drwWork("DNM_FIL_NUM1") = 0
                    Case 9
                        drwWork("DNM_FIL_NUM1") = 0
                        drwWork("DNM_FIL_CHR1") = String.Empty
                End Select

                ' dtDNM keeps only the rows read from the database, while dtDNMTemp also holds the
                ' padding.
                drcDNMTemp.Add(drwWork)
            Next intIndex

        End If

        '-------------------------------------------------------------------------------
        '   終了処理
        '-------------------------------------------------------------------------------

        Return True

    End Function

End Class
