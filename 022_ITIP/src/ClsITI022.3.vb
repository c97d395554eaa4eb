' Loads one header row from ITTSSH together with its detail lines from ITTSSM and ITTDSM, then
' shows them on a form whose properties come from a configuration table. OnLoad is the entry
' point. It reads the configuration, applies it to the form, groups and labels, writes a start
' history entry and then calls LPblnInitSec, which runs LPblnReadDB and passes the result to
' LPsubDisplay. The lookup keys are read from drcSiire, so that row must be assigned before the
' form loads. The fetched rows are held twice, in dtDen and dtDenTemp. OnClosed releases
' configuration data and writes the matching end history entry.
Option Strict Off
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports ITZP

Partial Public Class ClsITI022
    Inherits System.Windows.Forms.Form

    '*--------------------------------------------------------------------------------------------------*
    '*　変数定義
    '*--------------------------------------------------------------------------------------------------*
    'セキュリティ情報

    'VScrollbar用

    '*--------------------------------------------------------------------------------------------------*
    '*  内部定数
    '*--------------------------------------------------------------------------------------------------*
    'テーブル名

    '*-----------------------------------------------------------------*
    '*-----------------------------------------------------------------*

    '*--------------------------------------------------------------------------------------------------*
    '*  名称：Form_Load（処理）
    '*
    '*  機能：イニシャルセクションを実行する
    '*
    '*--------------------------------------------------------------------------------------------------*
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The base call comes first, so Load event subscribers run before any of the setup below.
        MyBase.OnLoad(e)

        Dim objControl As Control

        ' clcDetail is keyed by control name, so later code can fetch a detail control by its
        ' name. A second control with the same name in grpDetail would make Add throw and stop the
        ' load.
        For Each objControl In grpDetail.Controls
            'コレクション作成
            clcDetail.Add(objControl, objControl.Name)
        Next objControl
        ' The flag is held at 99 for the whole load and set to 0 at the end, so any code that
        ' checks it can tell the load phase from normal operation.
        c_STRSCROLLFLG = 99 'Form_load前の初期化が入ってしまう為の対応

        ' If the configuration file cannot be read, the sub leaves at once. No properties are
        ' applied, no start history is written, the scroll position is not set, no data is read
        ' and the flag stays at 99.
        With ITZ99Z.p_ITZ09E
            'イニシャルセクション実行
            If .GetConfFile("ITIP", c_STRMODCONF, c_STRMODCONF) = False Then
                Exit Sub
            End If

            ' Form-level properties are applied first, then the two groups, then each label one
            ' call at a time. All of them use the same form name and the same configuration table.
            Call .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF)) 'ﾌｫｰﾑﾌﾟﾛﾊﾟﾃｨ取得
            Call .SetCtlProp(Me.Name, grpHeader, .p_dsModConf.Tables(c_STRMODCONF)) 'ｺﾝﾄﾛｰﾙﾌﾟﾛﾊﾟﾃｨ取得
            Call .SetCtlProp(Me.Name, grpDetail, .p_dsModConf.Tables(c_STRMODCONF)) 'ｺﾝﾄﾛｰﾙﾌﾟﾛﾊﾟﾃｨ取得
            Call .SetCtlProp(Me.Name, lblKaiinNM, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblHatCD, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblHatJigyoCD, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblHattyubi, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblSNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblSGoukei, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblDenpyoNO, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblKDenpyoNO, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblJokyo, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblNounyuNM, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblNounyuCD, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblKaiinJigyoCD, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblSiteiNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblKNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblKGoukei, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblRenNO, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblTeisei, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblShounin, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblSimebi, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblTokubai, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblKikaku, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblDenpyoKBN, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblMsg, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblNMsg, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblJANCD, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblNShoCD, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblIrisu, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblSTanisu, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblSSuryo, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblSGenka, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblZeiKBN, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblNGentanka, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblNouhinkekkaCD, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblShoNM, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblTani, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblKTanisu, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblKSuryo, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblKGenka, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblZeirit, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblSiharai, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblNouhinKekka, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Me.Name, lblFree, .p_dsModConf.Tables(c_STRMODCONF))
        End With

        '初回表示レコード位置指定
        ctlVScrollBar.Value = 1
        ctlVScrollBar.Visible = True

        'フォームの再描画
        Me.Refresh()

        '操作履歴(フォーム開始情報)の格納
        With ITZ99Z.p_ITZ09F
            ' Start and end entries use the same first argument and session codes. Only the text
            ' differs: the form name with the start suffix here, and with the end suffix in
            ' OnClosed.
            Call .WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End With

        'イニシャルセクション実行
        If LPblnInitSec() = False Then
            ' Close is called when the read fails or finds no rows, and in that case the user has
            ' already seen the message. Execution continues after Close, so the flag on the next
            ' line is still reset.
            Me.Close()
        End If
        ' The flag is reset whether the initial read succeeded or not.
        c_STRSCROLLFLG = 0 'Form_load終了、初期化終了
    End Sub
    '*--------------------------------------------------------------------------------------------------*
    '*  名称：LPsubSetDebugInfo（処理）
    '*
    '*  機能：デバック用情報設定
    '*--------------------------------------------------------------------------------------------------*
    Private Sub LPsubSetDebugInfo()
        ' Overwrites the global chain and vendor codes with fixed values. The chain value is the
        ' same one LPblnReadDB compares against, so after this call the extra ITTSSH and ITTSSM
        ' columns are added to the query.
        ITZ99Z.p_strChainCD = "4902220000005"
        ITZ99Z.p_strVenderCD = "999999"
    End Sub


    '*--------------------------------------------------------------------------------------------------*
    '*  名称：LPblnInitSec（処理）
    '*
    '*  機能：イニシャルセクション　レコードの取得
    '*--------------------------------------------------------------------------------------------------*
    Private Function LPblnInitSec() As Boolean

        '初期表示データ取得
        If LPblnReadDB() Then

            '取得したデータを表示
            Call LPsubDisplay(0)

            '取得成功
            Return True
        Else
            '取得失敗（データ無し）
            Return False
        End If

    End Function

    '*--------------------------------------------------------------------------------------------------*
    '*  名称：LPsubSetEvent（処理）
    '*
    '*  機能：イベントの制御
    '*
    '*  　　: blnOn : TRUE  - イベントの有効
    '*  　　  　    : FALSE - イベントの無効
    '*
    '*--------------------------------------------------------------------------------------------------*
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)

        ' AddHandler does not check whether the handler is already attached. Calling with True
        ' twice attaches it twice, so each ValueChanged runs it twice, and one False call then
        ' removes only one of them. While the handler is off, changing ctlVScrollBar.Value does
        ' not run it.
        If blnOn Then

            ' 垂直スクロールバーイベント追加

            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        Else

            ' 垂直スクロールバーイベント削除
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If

    End Sub

    '*--------------------------------------------------------------------------------------------------*
    '*  名称：Form_UnLoad（処理）
    '*
    '*  機能：アンロード時に呼ばれる。「終了」ボタンクリック時はここを通る。
    '*　　：メインメニューに戻る
    '*--------------------------------------------------------------------------------------------------*
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Only forwards to the base, so Closing event subscribers still run and can set e.Cancel;
        ' nothing else happens here.
        MyBase.OnClosing(e)

    End Sub
    '*--------------------------------------------------------------------------------------------------*
    '*  名称：Form_UnLoad（処理）
    '*
    '*  機能：アンロード時に呼ばれる。「終了」ボタンクリック時はここを通る。
    '*　　：メインメニューに戻る
    '*--------------------------------------------------------------------------------------------------*
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Runs after the form has closed. The configuration data registered under "ITIP" and
        ' c_STRFUNCCONF is dropped before the end history entry is written.
        MyBase.OnClosed(e)

        'セキュリティの開放

        Call ITZ99Z.p_ITZ09E.DropConfData("ITIP", c_STRFUNCCONF)

        '操作履歴(フォーム終了情報)の格納
        With ITZ99Z.p_ITZ09F
            ' This is the end entry that pairs with the start entry written in OnLoad.
            Call .WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
        End With

    End Sub
    '*--------------------------------------------------------------------------------------------------*
    '*  名称：LPblnReadDB（処理）
    '*
    '*  機能：Make SQL文およびデータの読込
    '*
    '*  　　:  戻り値(Boolean) TRUE  - 取得成功
    '*  　　:  　    　    　  FALSE - 取得失敗（データ無し）
    '*
    '*--------------------------------------------------------------------------------------------------*
    Private Function LPblnReadDB() As Boolean
        '再表示であればSQLを再実行する。
        'クリアを行う
        Try
            ' Clearing is wrapped so that an exception from any clear, such as a collection not
            ' yet assigned on the first read, is ignored. When that happens, the clears after the
            ' failing one in the block are skipped.
            drcDen.Clear()
            drcDenTemp.Clear()
            dtDen.Clear()
            dtDenTemp.Clear()
            dsDen.Clear()
        Catch ex As Exception
        End Try

        ' The query is built in three parts: header columns from ITTSSH, detail columns from
        ' ITTSSM, and one column from ITTDSM. Extra filler columns are added to the first two
        ' parts only when the session chain code matches the fixed value.
        Dim strSQL As String = ""
        'ヘッド部
        strSQL = "   SELECT             " & vbCrLf
        ' Every returned row repeats these header columns, so any row can supply the header
        ' fields.
        strSQL = strSQL & "  ITTSSH.SSH_SSI_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SEI_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_MSE_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SNS_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SSE_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_NOS_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SNS_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_NOS_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_HSI_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SSI_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SSI_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_STO_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SKI_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SND_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_NDN_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SMSG    " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SNS_MSG " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SHT_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_HAT_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_NOU_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_TCY_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SJU_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_NGK_GOU " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SNG_GOU " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_DEN_NO  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_REN_NO  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_FIL_CHR1" & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SKD_NO  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_STE_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SHO_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SJN_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_JYO_KBN  " & vbCrLf
        strSQL = strSQL & " ,ITTSSH.SSH_SHU_DT  " & vbCrLf

        '特定チェーンの時
        If ITZ99Z.p_strChainCD = "4902220000005" Then
            ' Because these columns exist only for that chain code, code that reads SSH_FIL_CHR4
            ' or SSH_FIL_CHR5 from the result must apply the same chain check.
            strSQL = strSQL & " ,ITTSSH.SSH_FIL_CHR4  " & vbCrLf
            strSQL = strSQL & " ,ITTSSH.SSH_FIL_CHR5  " & vbCrLf
        End If

        'ボディ部
        strSQL = strSQL & " ,ITTSSM.SSM_SJA_CD  " & vbCrLf
        ' The detail columns come from a LEFT JOIN. A header with no detail lines still yields one
        ' row, with these columns null. For example, a header with three lines yields three rows,
        ' and one with none yields a single row.
        strSQL = strSQL & " ,ITTSSM.SSM_JAN_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SSH_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SHO_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SSH_KANA" & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SHO_KANA" & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SHT_IRI " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_IRISU   " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_STN_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_HTN_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_HTN_SU  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_STN_SU  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SU      " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SIR_SU  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_GEN_GAK " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SNS_GAK " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SZI_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SZI_RIT " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_GEN_TAN " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SNS_GEN " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SSI_SIT " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SSI_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SNO_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_SNO_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSSM.SSM_HTK_KBN " & vbCrLf
        ' DSM_SHI_KBN comes from a second LEFT JOIN, so it is null wherever no ITTDSM row matches
        ' the detail line.
        strSQL = strSQL & " ,ITTDSM.DSM_SHI_KBN " & vbCrLf

        '特定チェーンの時
        If ITZ99Z.p_strChainCD = "4902220000005" Then
            ' This is the detail-side filler column, added under the same chain condition as the
            ' header ones.
            strSQL = strSQL & " ,ITTSSM.SSM_FIL_CHR5  " & vbCrLf
        End If

        ' The parentheses close the first join before ITTDSM is joined to its result.
        strSQL = strSQL & "FROM (ITTSSH        " & vbCrLf
        ' Detail lines must match the header on all eight key columns, from company through slip
        ' and sequence number.
        strSQL = strSQL & "LEFT JOIN ITTSSM     " & vbCrLf
        strSQL = strSQL & "    ON  ITTSSM.SSM_SYA_CD  = ITTSSH.SSH_SYA_CD    " & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_BST_CD  = ITTSSH.SSH_BST_CD    " & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_MSE_CD  = ITTSSH.SSH_MSE_CD    " & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_SEI_CD  = ITTSSH.SSH_SEI_CD    " & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_TRI_CD  = ITTSSH.SSH_TRI_CD    " & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_NOU_DT  = ITTSSH.SSH_NOU_DT    " & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_DEN_NO  = ITTSSH.SSH_DEN_NO    " & vbCrLf
        strSQL = strSQL & "    AND ITTSSM.SSM_REN_NO  = ITTSSH.SSH_REN_NO)   " & vbCrLf
        ' ITTDSM is matched on the detail line's full key plus its line number, so each ITTDSM row
        ' attaches to one specific detail line.
        strSQL = strSQL & "LEFT JOIN ITTDSM     " & vbCrLf
        strSQL = strSQL & "    ON  ITTDSM.DSM_SYA_CD  = ITTSSM.SSM_SYA_CD    " & vbCrLf
        strSQL = strSQL & "    AND ITTDSM.DSM_BST_CD  = ITTSSM.SSM_BST_CD    " & vbCrLf
        strSQL = strSQL & "    AND ITTDSM.DSM_MSE_CD  = ITTSSM.SSM_MSE_CD    " & vbCrLf
        strSQL = strSQL & "    AND ITTDSM.DSM_SEI_CD  = ITTSSM.SSM_SEI_CD    " & vbCrLf
        strSQL = strSQL & "    AND ITTDSM.DSM_TRI_CD  = ITTSSM.SSM_TRI_CD    " & vbCrLf
        strSQL = strSQL & "    AND ITTDSM.DSM_NOU_DT  = ITTSSM.SSM_NOU_DT    " & vbCrLf
        strSQL = strSQL & "    AND ITTDSM.DSM_DEN_NO  = ITTSSM.SSM_DEN_NO    " & vbCrLf
        strSQL = strSQL & "    AND ITTDSM.DSM_REN_NO  = ITTSSM.SSM_REN_NO    " & vbCrLf
        strSQL = strSQL & "    AND ITTDSM.DSM_GYO_NO  = ITTSSM.SSM_GYO_NO    " & vbCrLf
        ' All eight keys come from drcSiire. Each is converted with CStr, which throws if the
        ' column holds DBNull, and is passed through ReSNGL before being placed inside quotes.
        strSQL = strSQL & "WHERE  ITTSSH.SSH_SYA_CD ='" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drcSiire.Item("SSH_SYA_CD"))) & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSSH.SSH_BST_CD ='" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drcSiire.Item("SSH_BST_CD"))) & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSSH.SSH_MSE_CD ='" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drcSiire.Item("SSH_MSE_CD"))) & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSSH.SSH_SEI_CD ='" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drcSiire.Item("SSH_SEI_CD"))) & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSSH.SSH_TRI_CD ='" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drcSiire.Item("SSH_TRI_CD"))) & "'" & vbCrLf
        ' The date key is inserted without quotes, so it is compared as a numeric literal rather
        ' than as a string.
        strSQL = strSQL & "AND    ITTSSH.SSH_NOU_DT = " & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drcSiire.Item("SSH_NOU_DT"))) & "" & vbCrLf
        strSQL = strSQL & "AND    ITTSSH.SSH_DEN_NO ='" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drcSiire.Item("SSH_DEN_NO"))) & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSSH.SSH_REN_NO ='" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drcSiire.Item("SSH_REN_NO"))) & "'" & vbCrLf
        ' Headers flagged in SSH_DEL_F are excluded. A flagged header therefore returns no rows
        ' and takes the no-data path below.
        strSQL = strSQL & "AND    ITTSSH.SSH_DEL_F  = 0   " & vbCrLf
        ' Rows are returned in detail line-number order. A header with no lines gives a single row
        ' whose line number is null.
        strSQL = strSQL & "ORDER BY ITTSSM.SSM_GYO_NO ASC " & vbCrLf

        'SQL実行
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDen, c_STRSSH, strSQL)
        ' DataTable.Copy duplicates both structure and rows. Edits made through dtDen therefore do
        ' not change dtDenTemp, which keeps the rows as they were read.
        dtDen = dsDen.Tables(c_STRSSH).Copy
        dtDenTemp = dsDen.Tables(c_STRSSH).Copy
        ' drcDen and drcDenTemp are the row collections of the two copies. They are the ones
        ' cleared at the top of the next call.
        drcDen = dtDen.Rows
        drcDenTemp = dtDenTemp.Rows
        ' Zero rows means no header matched the keys, or the header is flagged as deleted. The
        ' message box is shown with the form title and False is returned, and OnLoad then closes
        ' the form.
        If drcDen.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            Return False
        Else
            Return True
        End If
    End Function

End Class
