' Sends the shipment report for the current chain and vendor. A button press first counts the
' matching ITTDNH rows. LP_CreateDataSet then loads the joined header and detail rows into dsTemp,
' which goes to ClsPRISATRO022 with file ID TSYFMT and format FIXED. After a successful send,
' LPblnUpdCMH counts the records in the sender's file and stores that count in ITCCMH, and the
' sender's end time is kept in datEnd. When the proof box is ticked, one of two builders copies
' dsTemp into the schema-shaped dsTempProof for ClsPRISATRO031 to print. The resend checkbox
' switches the three ITTDNH queries between unsent rows picked by delivery date and sent rows
' picked by exact send time, and the combo is filled with the same formatted values those queries
' compare against.
Option Strict Off
Option Explicit On 

Imports System.ComponentModel
Imports System.Data.OleDb
Imports ITZP
Imports ITYP
Imports ITBP

''' <summary>
''' Screen for sending shipment reports. It checks that matching rows exist, builds dsTemp, hands it
''' to ClsPRISATRO022 to write and send the file, writes the record count to ITCCMH and can print a proof
''' list through ClsPRISATRO031.
''' </summary>
Public Class ClsPRISATRO021

#Region "  宣言  "
    '************************************
    '　ローカル変数
    '************************************
    Dim ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' Form parameters that this class never reads itself; it only passes them on to ClsPRISATRO022
    ''' and ClsPRISATRO031.
    ''' </summary>
    Dim PRISATRO099 As ClsPRISATRO099 'フォームパラメータ

    ''' <summary>
    ''' Rebuilt by every LP_CreateDataSet call and passed to ClsPRISATRO022. The proof builders read its
    ''' first table.
    ''' </summary>
    Public dsTemp As DataSet                            '抽出DataSet
    ''' <summary>
    ''' Rebuilt from the report schema by LP_CreateDataSetProof or LP_CreateDataSetProof_V2 on each
    ''' proof run, then handed to ClsPRISATRO031 for printing. It is meaningful only after dsTemp
    ''' and datEnd have been set for the same send.
    ''' </summary>
    Public dsTempProof As DataSet                       'プルーフ用DataSet
    'NO3087--STR
    Private datSyori As String                          '処理対象日時
    ''' <summary>
    ''' Holds the end time ClsPRISATRO022 reported for the last send. The proof lists print it as the
    ''' send time.
    ''' </summary>
    Private datEnd As String                            '処理終了時間
    '***<宣言 END>***
#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Designer constructor. It creates its own ClsITZ99Z and ClsPRISATRO099 instead of sharing the
    ''' caller's.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ClsITZ99Z(False)
        PRISATRO099 = New ClsPRISATRO099
    End Sub

    '**********************************************************************
    '* Module     ：ClsPRISATRO021(実績確認入力 NEW)
    '*
    '* Description：実績確認入力の初期化を行う
    '*
    '* Argument   ：なし
    '*              
    '*
    '**********************************************************************
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099)
        ' Used when another screen opens this one: the caller's ClsITZ99Z supplies the chain code,
        ' vendor code, configuration sets and database helpers that every query and history entry
        ' here reads.
        MyBase.New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Both arguments are only stored and never reassigned, so passing them ByRef changes
        ' nothing for the caller.
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099

    End Sub

#End Region

#Region " 基本 "

    '**********************************************************************
    '* Module     ：OnLoad(実績確認入力 Load処理)
    '*
    '* Description：実績確認入力のロード処理を行う
    '*
    '* Argument   ：e：イベントデータの表現
    '*
    '**********************************************************************
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        'NO2099-STR
        If ITZ99Z.p_ITZ09E.GetConfFile("ITCP", "PRISATRO02") = True Then
            'テーブル, フォーム項目
            With ITZ99Z.p_ITZ09E
                ' The PRISATRO02 configuration table is applied to the form only when GetConfFile
                ' found it; otherwise loading continues without it.
                .SetFrmProp("ClsPRISATRO021", Me, .p_dsFuncConf.Tables("PRISATRO02"))
            End With
        End If

        '送信日コンボボックスセット
        LPblnSetcboDate()
        '表示制御
        LP_SetDisplayStatus()
        '初期処理
        LP_InitForm()

        ' Repaints after the combo list and the date label are set, so the screen is current
        ' before the opening history entry is written.
        Me.Refresh()

        'オペレーション履歴書込み(オープン)
        'NO3020-STR
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
        ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
        ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        'NO3020-END

    End Sub

    '**********************************************************************
    '* Module     ：OnClosing(実績確認入力 Closing処理)
    '*
    '* Description：実績確認入力のクローズイング処理を行う
    '*
    '* Argument   ：e：イベントデータの表現
    '*
    '**********************************************************************
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        '処理なし
    End Sub

    '**********************************************************************
    '* Module     ：OnClosed(実績確認入力 Close処理)
    '*
    '* Description：実績確認入力のクローズ処理を行う
    '*
    '* Argument   ：e：イベントデータの表現
    '*
    '**********************************************************************
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        'NO2099-STR
        ' テーブル, フォーム項目
        ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO02")

        'NO3020-STR
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
    ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
    ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
        'NO3020-END

    End Sub

    '*********************************************************************************
    '* Module     ：ctlToolBar_ButtonClick(実績確認入力 ToolBar Click押下時）
    '*
    '* Description：実績確認入力の画面遷移(閉じる処理)を行う
    '*
    '* Argument   ：sender：イベントが発生したオブジェクト
    '*              e:イベントデータを持つオブジェクト
    '*
    '*********************************************************************************
    Protected Sub ctlToolBar_ButtonClick _
            (ByVal sender As Object, _
             ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
             Handles ctlToolBar_Exit.ButtonClick

        ' IndexOf gives the clicked button's position in ctlToolBar_Exit; only position 0 closes
        ' the form, and clicks on any other button do nothing.
        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)
            '閉じる
            Case 0
                Me.Close()
        End Select
    End Sub

    '**********************************************************************
    '* Module     ：LP_SetDisplayStatus(実績確認入力 フォーム制御)
    '*
    '* Description：実績確認入力のフォーム制御を行う
    '*
    '* Argument   ：なし
    '*             
    '*              
    '**********************************************************************
    Private Sub LP_SetDisplayStatus()
        '使用しないボタンを非表示にする
        ctlToolBar.Visible = False
    End Sub

    '**********************************************************************
    '* Module     ：LP_InitForm(出荷報告送信画面 初期化処理)
    '*
    '* Description：出荷報告送信画面の初期化処理を行う
    '*
    '* Argument   ：なし
    '*             
    '*              
    '**********************************************************************
    Private Sub LP_InitForm()
        'エラークリア
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        ' The label follows the resend checkbox: a resend is chosen by send date-time and a normal
        ' send by delivery date, matching what LPblnSetcboDate loads into the combo for that mode.
        If (chkSaiSoushin.Checked = True) Then
            lblSyoriDate.Text = "送信日時"
        Else
            lblSyoriDate.Text = "納品日"
        End If
    End Sub

    '**********************************************************************
    '* Module     ：btnSoushin_Click(応答データコントロール 送信ボタンCick押下時)
    '*
    '* Description：応答データコントロールの送信処理を行う
    '*
    '* Argument   ：sender：イベントが発生したオブジェクト
    '*              e:イベントデータを持つオブジェクト
    '*
    '**********************************************************************
    Private Sub btnSoushin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoushin.Click
        ' Controls placed in this collection are marked by SetCtlError, which takes each control's
        ' message from its Tag.
        Dim colErr As New Collection

        ' Clears any mark left by an earlier attempt before validating again.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        '再送信の場合のみ送信日チェック
        If chkSaiSoushin.Checked = True Then
            ' Only a resend needs a value. A blank combo in normal mode is accepted and means
            ' every shipped, unsent row regardless of delivery date.
            If Trim(cboSyoriDate.Text) = String.Empty Then
                cboSyoriDate.Tag = "送信日時を入力してください"
                colErr.Add(cboSyoriDate)
                ITZ99Z.p_ITZ09C.SetCtlError(colErr)
                ' Stops before any query runs, so nothing is counted, built or sent.
                Exit Sub
            End If
        End If

        'データ抽出
        If LP_DataCheckProc() = True Then
            ' LP_DataCheckProc shows its own message and returns False when nothing matches, so
            ' this whole block, including the send, is skipped in that case.
            Dim objPRISATRO022 As ClsPRISATRO022
            Dim blnYes As Boolean
            'NO3109 -ADD
            Dim objPRISATRO031 As Form

            '処理中カーソル表示
            Me.Cursor = Cursors.WaitCursor

            'データセット作成
            Call LP_CreateDataSet()

            'NO. 3087
            '送信パラメータセット
            objPRISATRO022 = New ClsPRISATRO022(ITZ99Z, PRISATRO099)
            ' dsTemp on this form is not rebuilt between here and the proof builders, so the proof
            ' lists the rows built for this send.
            objPRISATRO022.dsTemp = dsTemp
            ' These are passed as the file ID and format. How the resulting file is split into
            ' records is read back later from the sender's strIdtLine and intBaseLen in
            ' LPblnUpdCMH.
            objPRISATRO022.strFileID = "TSYFMT"
            objPRISATRO022.strFormat = "FIXED"

            If chkSaiSoushin.Checked = True Then
                ' "R" marks a resend for ClsPRISATRO022, and an empty string marks a normal send.
                objPRISATRO022.strReRunMode = "R"
            Else
                objPRISATRO022.strReRunMode = String.Empty
            End If

            ' Success of ControlProc is the only gate for the count update, the completion message
            ' and the proof printing below.
            blnYes = objPRISATRO022.ControlProc()

            ' A failed send exits here, before the count update, with the cursor restored. A failed
            ' count update does not stop the success message or the proof list.
            If blnYes = False Then
                objPRISATRO022 = Nothing
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'NO3087--STR
            Call LPblnUpdCMH(objPRISATRO022)
            'NO3109 -ADD
            '送信完了メッセージ
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "送信完了しました。", Me.Text)

            ' datEnd must be set here, before the proof builders run, because both of them write
            ' it into RC032_SHS_DT for every proof row.
            datEnd = CType(objPRISATRO022.datEnd, String)

            'NO3087--END

            'NO3109 -ADD STR
            'プルーフリストの同時印刷が選択されている場合
            If chkProofList.Checked = True Then

                ' The form is disabled while the proof is built and printed, so no second send can
                ' start from this screen; it is enabled again at the end of this block.
                Me.Enabled = False

                'プルーフリスト印刷
                '===================================================================================================
                objPRISATRO031 = New ClsPRISATRO031(ITZ99Z, PRISATRO099, 0)

                '各センター用のプルーフリスト作成
                'データセット作成
                Select Case ITZ99Z.p_intChainMod

                    ' Chain mode 1 uses the V2 layout, which adds RC032_HAT_KBN, URI_KBN, DAT_KBN,
                    ' BIN and SHO_KIKAKU; every other mode uses the base builder, which has its
                    ' own overrides for modes 3, 6 and 11.
                    Case 1

                        '------------------------------------------------------
                        'プルーフ用データセット作成 (V2)
                        '------------------------------------------------------
                        LP_CreateDataSetProof_V2()

                    Case Else

                        '------------------------------------------------------
                        'プルーフ用データセット作成
                        '------------------------------------------------------
                        Call LP_CreateDataSetProof()

                End Select
                '------------------------------------------------------
                'プルーフ用データの設定
                '------------------------------------------------------
                CType(objPRISATRO031, ClsPRISATRO031).dsTemp = dsTempProof

                'プルーフ印刷
                CType(objPRISATRO031, ClsPRISATRO031).PrintReport()
                ' The proof form is disposed once PrintReport returns, and the reference is
                ' dropped.
                objPRISATRO031.Dispose()
                objPRISATRO031 = Nothing

                Me.Enabled = True
            End If
            objPRISATRO022 = Nothing
            ' The cursor is restored only here, after the count update and any proof printing have
            ' finished.
            Me.Cursor = Cursors.Default

            '再送信の場合は送信日リストを再セットしない
            If chkSaiSoushin.Checked = False Then
                ' Reloading runs the normal-mode list query again, which shows only delivery dates
                ' of rows whose DNH_SHS_DT is still null. In resend mode the list of send times is
                ' left as it is.
                LPblnSetcboDate()
            End If
        End If
    End Sub

#End Region

#Region " 固有 "

    '**********************************************************************
    '* Module     ：SQL文字列値のエスケープ
    '*
    '* Description：SQLに埋め込む文字列値の単一引用符を二重化する
    '*
    '* Argument   ：strValue：埋め込む値
    '**********************************************************************
    Private Function LP_SqlStr(ByVal strValue As String) As String
        ' Single quotes are doubled so a value stays inside its SQL literal; for example AB'C
        ' becomes AB''C. Every variable value placed between quotes in this class's SQL goes
        ' through it.
        Return Replace(strValue, "'", "''")
    End Function

    '**********************************************************************
    '* Module     ：抽出データセット作成
    '*
    '* Description：抽出データを取得しデータセット作成を行う
    '*
    '* Argument   ：なし
    '*             
    '*              
    '* Retunr     ：値1：データ件数
    '**********************************************************************
    Public Function LP_CreateDataSet() As Boolean

        ' Builds one SELECT over ITTDNH joined to ITTDNM and loads the result into dsTemp; each
        ' row carries one header's columns plus one of its detail lines. It returns True whatever
        ' the query yields, so an empty result is caught only by LP_DataCheckProc, which runs
        ' first.
        Dim strSQL As String

        '送信日時
        Dim Shoridt As String

        ' ワークセット領域の初期化
        dsTemp = Nothing
        ' dsTemp is replaced with a new DataSet rather than cleared, so a DataSet an earlier
        ' sender object still references is left as it was.
        dsTemp = New DataSet()

        '抽出データSELECT作成
        strSQL = "SELECT "
        'NO3087--STR
        strSQL = strSQL & " ITTDNH.DNH_SYA_CD AS DNH_SYA_CD, "
        strSQL = strSQL & " ITTDNH.DNH_BST_CD AS DNH_BST_CD, "
        strSQL = strSQL & " ITTDNH.DNH_GRP_CD AS DNH_GRP_CD, "
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD AS DNH_MSE_CD, "
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD AS DNH_TRI_CD, "
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT AS DNH_NOU_DT, "
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DNH_DEN_NO, "
        strSQL = strSQL & " ITTDNH.DNH_DEN_EDA AS DNH_DEN_EDA, "
        strSQL = strSQL & " ITTDNH.DNH_CMH_NO AS DNH_CMH_NO, "
        strSQL = strSQL & " ITTDNH.DNH_DAT_KBN AS DNH_DAT_KBN, "
        strSQL = strSQL & " ITTDNH.DNH_SYA_NM AS DNH_SYA_NM, "
        strSQL = strSQL & " ITTDNH.DNH_GRP_NM AS DNH_GRP_NM, "
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM AS DNH_MSE_NM, "
        strSQL = strSQL & " ITTDNH.DNH_BUN_CD AS DNH_BUN_CD, "
        strSQL = strSQL & " ITTDNH.DNH_DEN_KBN AS DNH_DEN_KBN, "

        ' Chain modes 1 and 6 keep the three vendor name parts as separate columns. The proof
        ' builders read DNH_TRI_NM3 on its own for RC032_TRI_NM2 in those modes.
        Select Case ITZ99Z.p_intChainMod
            Case 1, 6

                strSQL = strSQL & " ITTDNH.DNH_TRI_NM1 AS DNH_TRI_NM1, "
                strSQL = strSQL & " ITTDNH.DNH_TRI_NM2 AS DNH_TRI_NM2, "
                strSQL = strSQL & " ITTDNH.DNH_TRI_NM3 AS DNH_TRI_NM3, "

            Case Else
                '------------------------------------------------------
                '取引先名を各行に連結して表示する
                strSQL = strSQL & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
                ' Every other mode gets the three parts joined end to end with the Access &
                ' operator, repeated under all three aliases, so each name column holds the full
                ' name.
                strSQL = strSQL & " AS DNH_TRI_NM1, "
                strSQL = strSQL & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
                strSQL = strSQL & " AS DNH_TRI_NM2, "
                strSQL = strSQL & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
                strSQL = strSQL & " AS DNH_TRI_NM3, "

        End Select

        ' From here the header columns are selected the same way in every chain mode.
        strSQL = strSQL & " ITTDNH.DNH_HAT_DT AS DNH_HAT_DT, "
        strSQL = strSQL & " ITTDNH.DNH_BIN AS DNH_BIN, "
        strSQL = strSQL & " ITTDNH.DNH_URI_KBN AS DNH_URI_KBN, "
        strSQL = strSQL & " ITTDNH.DNH_BIKO AS DNH_BIKO, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR1 AS DNH_FIL_CHR1, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR2 AS DNH_FIL_CHR2, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR3 AS DNH_FIL_CHR3, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR4 AS DNH_FIL_CHR4, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR5 AS DNH_FIL_CHR5, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM1 AS DNH_FIL_NUM1, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM2 AS DNH_FIL_NUM2, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM3 AS DNH_FIL_NUM3, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM4 AS DNH_FIL_NUM4, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM5 AS DNH_FIL_NUM5, "
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS DNH_TNH_DT, "
        strSQL = strSQL & " ITTDNH.DNH_RCV_DT AS DNH_RCV_DT, "
        strSQL = strSQL & " ITTDNH.DNH_TEL_DT AS DNH_TEL_DT, "
        strSQL = strSQL & " ITTDNH.DNH_JTS_DT AS DNH_JTS_DT, "
        strSQL = strSQL & " ITTDNH.DNH_PCK_DT AS DNH_PCK_DT, "
        strSQL = strSQL & " ITTDNH.DNH_DHK_DT AS DNH_DHK_DT, "
        strSQL = strSQL & " ITTDNH.DNH_SHK_DT AS DNH_SHK_DT, "
        strSQL = strSQL & " ITTDNH.DNH_SHH_DT AS DNH_SHH_DT, "
        strSQL = strSQL & " ITTDNH.DNH_SHS_DT AS DNH_SHS_DT, "
        strSQL = strSQL & " ITTDNH.DNH_SES_DT AS DNH_SES_DT, "
        strSQL = strSQL & " ITTDNH.DNH_SEL_DT AS DNH_SEL_DT, "
        strSQL = strSQL & " ITTDNH.DNH_SED_DT AS DNH_SED_DT, "
        strSQL = strSQL & " ITTDNH.DNH_SEI_ID AS DNH_SEI_ID, "
        strSQL = strSQL & " ITTDNH.DNH_ADD_KBN AS DNH_ADD_KBN, "
        strSQL = strSQL & " ITTDNH.DNH_ADD_DT AS DNH_ADD_DT, "
        strSQL = strSQL & " ITTDNH.DNH_UPD_KBN AS DNH_UPD_KBN, "
        strSQL = strSQL & " ITTDNH.DNH_UPD_DT AS DNH_UPD_DT, "
        strSQL = strSQL & " ITTDNH.DNH_DEL_F AS DNH_DEL_F, "
        ' DNH_RCD_CNT and DNH_SEQ_CNT are aliases, not stored columns. Both carry the DNH_FIL_NUM5
        ' value so the result has columns with those names.
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM5 AS DNH_RCD_CNT, "
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM5 AS DNH_SEQ_CNT, "
        strSQL = strSQL & " ITTDNM.DNM_SYA_CD AS DNM_SYA_CD, "
        strSQL = strSQL & " ITTDNM.DNM_BST_CD AS DNM_BST_CD, "
        strSQL = strSQL & " ITTDNM.DNM_GRP_CD AS DNM_GRP_CD, "
        strSQL = strSQL & " ITTDNM.DNM_MSE_CD AS DNM_MSE_CD, "
        strSQL = strSQL & " ITTDNM.DNM_TRI_CD AS DNM_TRI_CD, "
        strSQL = strSQL & " ITTDNM.DNM_NOU_DT AS DNM_NOU_DT, "
        strSQL = strSQL & " ITTDNM.DNM_DEN_NO AS DNM_DEN_NO, "
        strSQL = strSQL & " ITTDNM.DNM_DEN_EDA AS DNM_DEN_EDA, "
        strSQL = strSQL & " ITTDNM.DNM_GYO_NO AS DNM_GYO_NO, "
        strSQL = strSQL & " ITTDNM.DNM_CMH_NO AS DNM_CMH_NO, "
        strSQL = strSQL & " ITTDNM.DNM_DAT_KBN AS DNM_DAT_KBN, "
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD AS DNM_JAN_CD, "
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS DNM_SHO_CD, "
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD AS DNM_HSH_CD, "
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS DNM_SHO_NM, "
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS DNM_SHO_KKK, "
        strSQL = strSQL & " ITTDNM.DNM_SHO_IRO AS DNM_SHO_IRO, "
        strSQL = strSQL & " ITTDNM.DNM_SHO_SIZ AS DNM_SHO_SIZ, "
        strSQL = strSQL & " ITTDNM.DNM_IRISU AS DNM_IRISU, "
        strSQL = strSQL & " ITTDNM.DNM_HTN_SU AS DNM_HTN_SU, "
        strSQL = strSQL & " ITTDNM.DNM_TANI AS DNM_TANI, "
        strSQL = strSQL & " ITTDNM.DNM_SU AS DNM_SU, "
        strSQL = strSQL & " ITTDNM.DNM_GEN_TAN AS DNM_GEN_TAN, "
        strSQL = strSQL & " ITTDNM.DNM_BAI_TAN AS DNM_BAI_TAN, "
        strSQL = strSQL & " ITTDNM.DNM_GEN_GAK AS DNM_GEN_GAK, "
        strSQL = strSQL & " ITTDNM.DNM_BAI_GAK AS DNM_BAI_GAK,"
        'NO3101-STR
        strSQL = strSQL & " ITTDNM.DNM_OPT_TAN AS DNM_OPT_TAN,"
        'NO3101-END
        strSQL = strSQL & " ITTDNM.DNM_TEI_OPT AS DNM_TEI_OPT,"
        strSQL = strSQL & " ITTDNM.DNM_TEI_SU AS DNM_TEI_SU, "
        strSQL = strSQL & " ITTDNM.DNM_TEI_HTN AS DNM_TEI_HTN, "
        strSQL = strSQL & " ITTDNM.DNM_TEI_GEN AS DNM_TEI_GEN, "
        strSQL = strSQL & " ITTDNM.DNM_TEI_BAI AS DNM_TEI_BAI, "
        strSQL = strSQL & " ITTDNM.DNM_TEI_GNK AS DNM_TEI_GNK, "
        strSQL = strSQL & " ITTDNM.DNM_TEI_BIK AS DNM_TEI_BIK, "
        strSQL = strSQL & " ITTDNM.DNM_KPN_RYU AS DNM_KPN_RYU, "
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR1 AS DNM_FIL_CHR1, "
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR2 AS DNM_FIL_CHR2, "
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR3 AS DNM_FIL_CHR3, "
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR4 AS DNM_FIL_CHR4, "
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR5 AS DNM_FIL_CHR5, "
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM1 AS DNM_FIL_NUM1, "
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM2 AS DNM_FIL_NUM2, "
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM3 AS DNM_FIL_NUM3, "
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM4 AS DNM_FIL_NUM4, "
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM5 AS DNM_FIL_NUM5, "
        'NO2900-STR
        strSQL = strSQL & " ITTDNM.DNM_JTS_DT AS DNM_JTS_DT, "
        'NO2900-END

        strSQL = strSQL & " ITTDNM.DNM_ADD_KBN AS DNM_ADD_KBN, "
        strSQL = strSQL & " ITTDNM.DNM_ADD_DT AS DNM_ADD_DT, "
        strSQL = strSQL & " ITTDNM.DNM_UPD_KBN AS DNM_UPD_KBN, "
        strSQL = strSQL & " ITTDNM.DNM_UPD_DT AS DNM_UPD_DT, "
        ' DNM_SEQ_CNT is likewise an alias carrying DNM_FIL_NUM5.
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM5 AS DNM_SEQ_CNT, "
        strSQL = strSQL & " ITTDNM.DNM_DEL_F AS DNM_DEL_F "
        'NO3087--END
        strSQL = strSQL & " FROM "
        ' The LEFT JOIN keeps a header with no detail lines as one row whose DNM columns are null.
        ' The seven join keys tie a line to its header by company, group, vendor, center, slip
        ' number, slip branch and delivery date.
        strSQL = strSQL & " ITTDNH LEFT JOIN ITTDNM ON "
        strSQL = strSQL & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And " & _
                          "(ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)"
        strSQL = strSQL & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And " & _
                          "(ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) "
        strSQL = strSQL & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND " & _
                          "(ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) "
        strSQL = strSQL & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) "

        'VENDER CD
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        ' Rows are limited to the chain and vendor held in ITZ99Z and to headers whose delete flag
        ' is 0.
        strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        If (chkSaiSoushin.Checked = True) Then
            ' In resend mode the combo text must equal the send time rendered with the same FORMAT
            ' pattern LPblnSetcboDate used for the list, so only rows sent at that exact second
            ' are taken.
            Shoridt = cboSyoriDate.Text
            '------------------------------------------------------
            '再送信の場合は送信済み訂正分は除く
            strSQL = strSQL & " And ITTDNH.DNH_SHK_DT IS NOT NULL "

            strSQL = strSQL & " And FORMAT(ITTDNH.DNH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & LP_SqlStr(Shoridt) & "'"
        Else
            ' In normal mode a picked delivery date narrows the rows, and a blank combo skips that
            ' filter. Either way, only shipped rows that have no send time yet are taken.
            If Trim(cboSyoriDate.Text) <> String.Empty Then
                Shoridt = cboSyoriDate.Text
                strSQL = strSQL & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & LP_SqlStr(Shoridt) & "'"
            End If
            strSQL = strSQL & " And ITTDNH.DNH_SHK_DT IS NOT NULL "
            strSQL = strSQL & " And ITTDNH.DNH_SHS_DT IS NULL "
        End If

        '商品コード順
        strSQL = strSQL & " order by ITTDNH.DNH_BST_CD,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD, "
        ' Rows come ordered by branch, group, center, delivery date, slip number, slip branch and
        ' line number. dsTemp keeps that order for ClsPRISATRO022 and for the proof rows.
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT,ITTDNH.DNH_DEN_NO,ITTDNH.DNH_DEN_EDA,ITTDNM.DNM_GYO_NO " & vbCrLf

        strSQL = strSQL & ""

        '受注ワークから取引先コードで該当データを取得
        dsTemp = Nothing
        ' OpenDataSet runs strSQL and loads the rows into a table named ITTDNHM; the proof
        ' builders read the rows from the first table of dsTemp.
        Call ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTDNHM", strSQL)
        ' The result is not checked by btnSoushin_Click.
        Return True

    End Function

    '(**********************************************************************)
    '(*  Function   :  抽出データ件数チェック処理 (LP_DataCheckProc)  　　*)
    '(*                                                             　　 *)
    '(* !!!!!                                                             *)
    '(* 備    考 :                                                        *)
    '(*                                                                   *)
    '(**********************************************************************)
    Private Function LP_DataCheckProc() As Boolean

        'ローカル変数定義
        Dim strSQL As String

        'データ件数チェック処理
        'SQL文生成
        strSQL = "SELECT "
        ' Counts over the same join with the same chain, vendor and delete filters as
        ' LP_CreateDataSet, so a zero count stops the send before ClsPRISATRO022 is created.
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        strSQL = strSQL & " FROM "
        strSQL = strSQL & " ITTDNH LEFT JOIN ITTDNM ON "
        strSQL = strSQL & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & _
                          "And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)"
        strSQL = strSQL & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & _
                          "And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) "
        strSQL = strSQL & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & _
                          "AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) "
        strSQL = strSQL & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) "

        'VENDER CD
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        If (chkSaiSoushin.Checked = True) Then
            ' In resend mode the count uses rows whose send time, formatted as in the combo list,
            ' equals the chosen value. That value is also kept in datSyori.
            datSyori = cboSyoriDate.Text
            'NO3002-STR
            'NO3002-END
            strSQL = strSQL & " And FORMAT(ITTDNH.DNH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & LP_SqlStr(datSyori) & "'"
        Else
            ' In normal mode with a delivery date, only shipped, unsent rows on that date are
            ' counted; the blank branch below drops the date test but keeps the other two.
            If Trim(cboSyoriDate.Text) <> String.Empty Then
                datSyori = cboSyoriDate.Text
                strSQL = strSQL & " And ITTDNH.DNH_SHK_DT IS NOT NULL "
                strSQL = strSQL & " And ITTDNH.DNH_SHS_DT IS NULL "
                strSQL = strSQL & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & LP_SqlStr(datSyori) & "'"
            Else
                'すべて処理の場合、送信日に未来の日付を設定するかもしれないため、
                'wkInsDtでは取消されていない、送信日時に値のないものをすべて抽出するよう
                'せっていする。
                strSQL = strSQL & " And ITTDNH.DNH_SHK_DT IS NOT NULL "
                strSQL = strSQL & " And ITTDNH.DNH_SHS_DT IS NULL "
            End If
        End If

        '受注ワーク及び対象取引先の
        '抽出データ存在チェック
        With ITZ99Z.p_ITZ09D
            ' When OpenReader returns False, message 5 is shown and False is returned without
            ' calling Close.
            If .OpenReader(.p_oleRdr, strSQL) Then
                '正常時
                If .p_oleRdr.Read = True Then
                    'データが取得
                    If .GetString(.p_oleRdr, 0) = 0 Then

                        'メッセージ番号：MSGNO010　表示処理
                        'NO3055--ST ADD
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
                        ' A count of zero shows message 10 and closes the reader before returning
                        ' False. A reader that gives no row at all shows message 5 instead.
                        .p_oleRdr.Close()
                        Return False
                    End If
                Else
                    'メッセージ番号：MSGNO005　表示処理
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                    .p_oleRdr.Close()
                    Return False
                End If
            Else
                'メッセージ番号：MSGNO005　表示処理
                'NO3055 --ST ADD
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                'NO3055 --END ADD
                Return False
            End If
            ' The reader is closed on every path that opened it before the method returns.
            .p_oleRdr.Close()
        End With
        ' True lets btnSoushin_Click go on to build dsTemp and send.
        Return True
    End Function
    'プルーフ用データSELECT作成
    '----------------------------------------------------------------------------
    '    売変コードはわかるが、マルチセンターコードから所在地コードを抽出できない。
    '    なので、下記のメソッドでは抽出データ生成時に所在地コードの抽出ができない
    '    こちらの方式が取れない。
    '----------------------------------------------------------------------------
    '**********************************************************************)
    '(*  Function   :  プルーフデータセット作成(LP_CreateDataSetProof) *)
    '*　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　
    '* !!!!!
    '* 備    考 :
    '*                                                                   *
    '**********************************************************************)
    Private Function LP_CreateDataSetProof() As Boolean
        ' Builds the proof DataSet for every chain mode except 1. It loads the RPTITC032 report
        ' schema, then maps each dsTemp row to one RC032 row, reformatting the date columns and
        ' letting modes 3 and 6 override price and name columns.
        Dim strSchemaFile As String
        Dim strKeyName As String = "RPTITC032"
        Dim strSchemaPath As String
        Dim dr() As DataRow


        Dim drProof As DataRow

        Dim lngucnt As Integer = 0
        'スキーマファイル名を取得する
        strSchemaFile = ""
        ' GetConfInfo looks up REPORT, RPTITC032 and SCHEMA in the system configuration and
        ' returns the matches in dr; the first row's VALUE is joined to p_strSchemaPath. If the
        ' entry is missing or its value is null, strSchemaFile stays empty.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strKeyName, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) = True Then
            'スキーマパス名を取得する
            If IsDBNull(dr(0)("VALUE")) = False Then
                strSchemaPath = dr(0)("VALUE")
                strSchemaFile = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchemaPath)
            End If
        End If


        dsTempProof = Nothing
        ' A fresh DataSet on each run keeps rows from an earlier proof out of this one; its table
        ' and columns come only from the schema file.
        dsTempProof = New DataSet
        'xmlスキーマファイル読込
        dsTempProof.ReadXmlSchema(strSchemaFile)

        'データ抽出
        dr = dsTemp.Tables(0).Select()

        'データ補正

        For lngucnt = dr.GetLowerBound(0) To dr.GetUpperBound(0)

            ' Each pass adds one RC032 row per dsTemp row, in dsTemp's order. dr now holds
            ' dsTemp's rows, not the configuration rows it held before, and with no rows the loop
            ' body never runs.
            drProof = dsTempProof.Tables(0).NewRow

            '----------------------------------------------------------------------------
            '  RC032
            '----------------------------------------------------------------------------
            drProof.Item("RC032_DATA_KBN") = 0                              'データ区分 NUMERIC4,0
            ' RC032_DATA_KBN is set to 0 for every row, and the ship time is copied unchanged from
            ' the header.
            drProof.Item("RC032_SHK_DT") = dr(lngucnt).Item("DNH_SHK_DT")   '出荷日時 TIMESTAMP

            '送信完了時間セット
            If Len(Format(datEnd, "yyyy")) < 4 Then
                ' When the year part of datEnd formats to fewer than four characters, the send
                ' time is rebuilt from its yyMMdd digits through GetSeireki with the
                ' p_dsiTeranConf table, slashed by EditDateSrash and followed by HH:mm:ss.
                ' Otherwise datEnd is written as it is.
                drProof.Item("RC032_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                ITZ99Z.p_ITZ09B.GetSeireki(Format(datEnd, "yyMMdd"), _
                                                    ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))) & _
                                                    " " & Format(datEnd, "HH:mm:ss")
            Else
                drProof.Item("RC032_SHS_DT") = datEnd.ToString()                  '送信日時 TIMESTAMP
            End If

            ' A delivery date of 0 is written as an empty string rather than being passed to
            ' EditDateSrash.
            If dr(lngucnt).Item("DNH_NOU_DT") = 0 Then
                drProof.Item("RC032_NOU_DT") = ""
            Else
                Select Case ITZ99Z.p_intChainMod
                    ' Chain modes 6 and 11 print DNH_TNH_DT in the delivery-date column instead of
                    ' DNH_NOU_DT.
                    Case 6, 11
                        drProof.Item("RC032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash _
                                                    (dr(lngucnt).Item("DNH_TNH_DT"))
                    Case Else
                        drProof.Item("RC032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash _
                                                    (dr(lngucnt).Item("DNH_NOU_DT"))
                End Select
            End If

            ' The order date follows the same rule: 0 gives an empty string.
            If dr(lngucnt).Item("DNH_HAT_DT") = 0 Then
                drProof.Item("RC032_HAT_DT") = ""
            Else
                drProof.Item("RC032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash _
                                                    (dr(lngucnt).Item("DNH_HAT_DT"))
            End If

            ' Codes and names are copied one to one from the header columns. RC032_TRI_NM receives
            ' DNH_TRI_NM1, which in every mode this builder serves except 6 already holds the full
            ' joined name.
            drProof.Item("RC032_SYA_CD") = dr(lngucnt).Item("DNH_SYA_CD")           '社コード NUMERIC14,0
            drProof.Item("RC032_GRP_CD") = dr(lngucnt).Item("DNH_GRP_CD")           'グループコード NUMERIC14,0
            drProof.Item("RC032_MSE_CD") = dr(lngucnt).Item("DNH_MSE_CD")           'マルチセンターコード NUMERIC14,0
            drProof.Item("RC032_TRI_CD") = dr(lngucnt).Item("DNH_TRI_CD")           '取引先コード NUMERIC14,0
            drProof.Item("RC032_SYA_NM") = dr(lngucnt).Item("DNH_SYA_NM")           '社名 CHAR40
            drProof.Item("RC032_GRP_NM") = dr(lngucnt).Item("DNH_GRP_NM")           '部課名 CHAR40
            drProof.Item("RC032_MSE_NM") = dr(lngucnt).Item("DNH_MSE_NM")           'マルチセンター名 CHAR40
            drProof.Item("RC032_DEN_KBN") = dr(lngucnt).Item("DNH_DEN_KBN")         '伝票区分 CHAR3

            drProof.Item("RC032_GRP_NM") = dr(lngucnt).Item("DNH_GRP_NM")           'グルーピング項目 CHAR40
            drProof.Item("RC032_TRI_NM") = dr(lngucnt).Item("DNH_TRI_NM1")          '取引先名 CHAR60
            drProof.Item("RC032_TRI_NM") = dr(lngucnt).Item("DNH_TRI_NM1")          '取引先名 CHAR60

            drProof.Item("RC032_DEN_NO") = dr(lngucnt).Item("DNH_DEN_NO")           '伝票番号 CHAR12

            ' Detail columns come from the ITTDNM side of the join, so a header without lines
            ' gives null values here.
            drProof.Item("RC032_GYO_NO") = dr(lngucnt).Item("DNM_GYO_NO")           '行番号 NUMERIC2,0


            drProof.Item("RC032_JAN_CD") = dr(lngucnt).Item("DNM_JAN_CD")           'ＪＡＮ商品コード CHAR13
            drProof.Item("RC032_SHO_CD") = dr(lngucnt).Item("DNM_SHO_CD")           '商品コード CHAR13
            drProof.Item("RC032_HSH_CD") = dr(lngucnt).Item("DNM_HSH_CD")           '品種コード CHAR7
            drProof.Item("RC032_SHO_NM") = dr(lngucnt).Item("DNM_SHO_NM")           '商品名 CHAR40

            drProof.Item("RC032_SHO_KKK") = dr(lngucnt).Item("DNM_SHO_KKK")         '商品規格 CHAR9
            drProof.Item("RC032_SHO_IRO") = dr(lngucnt).Item("DNM_SHO_IRO")         '商品色 CHAR4
            drProof.Item("RC032_SHO_SIZ") = dr(lngucnt).Item("DNM_SHO_SIZ")         '商品サイズ CHAR4

            drProof.Item("RC032_IRISU") = dr(lngucnt).Item("DNM_IRISU")             '入数 NUMERIC7,2
            drProof.Item("RC032_HTN_SU") = dr(lngucnt).Item("DNM_HTN_SU")           '発注数量 NUMERIC7,2
            drProof.Item("RC032_TANI") = dr(lngucnt).Item("DNM_TANI")               '単位 CHAR5
            drProof.Item("RC032_SU") = dr(lngucnt).Item("DNM_SU")                   '数量 NUMERIC7,2
            drProof.Item("RC032_GEN_TAN") = dr(lngucnt).Item("DNM_GEN_TAN")         '原単価 NUMERIC8
            drProof.Item("RC032_GEN_GAK") = dr(lngucnt).Item("DNM_GEN_GAK")         '原金額 NUMERIC10,0
            drProof.Item("RC032_BAI_TAN") = dr(lngucnt).Item("DNM_BAI_TAN")         '売単価 NUMERIC8
            drProof.Item("RC032_BAI_GAK") = dr(lngucnt).Item("DNM_BAI_GAK")         '売金額 NUMERIC10,0

            ' Mode 3 takes the option price from DNM_FIL_NUM2. Mode 6 puts the third vendor name
            ' part in RC032_TRI_NM2 and replaces the selling price and amount set above with
            ' DNM_OPT_TAN and DNM_FIL_NUM1.
            Select Case ITZ99Z.p_intChainMod
                Case 3
                    drProof.Item("RC032_OPT_TAN") = dr(lngucnt).Item("DNM_FIL_NUM2")   'オプション単価
                Case 6
                    '取引先名
                    drProof.Item("RC032_TRI_NM2") = dr(lngucnt).Item("DNH_TRI_NM3")
                    'オプション単価
                    drProof.Item("RC032_BAI_TAN") = dr(lngucnt).Item("DNM_OPT_TAN")
                    'オプション総額
                    drProof.Item("RC032_BAI_GAK") = dr(lngucnt).Item("DNM_FIL_NUM1")
            End Select

            'データセット作成
            dsTempProof.Tables(0).Rows.Add(drProof)

        Next

        '更新モード解除
        dsTempProof.Tables(0).AcceptChanges()

        ' AcceptChanges has marked the added rows as unchanged before this point. The result is
        ' not checked by the caller.
        Return True
    End Function
    'プルーフ用データSELECT作成
    '----------------------------------------------------------------------------
    '    売変コードはわかるが、マルチセンターコードから所在地コードを抽出できない。
    '    なので、下記のメソッドでは抽出データ生成時に所在地コードの抽出ができない
    '    こちらの方式が取れない。
    '----------------------------------------------------------------------------
    '**********************************************************************)
    '(*  Function   :  プルーフデータセット作成(LP_CreateDataSetProof_V2) *)
    '*　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　
    '* !!!!!
    '* 備    考 :
    '*                                                                   *
    '**********************************************************************)
    Private Function LP_CreateDataSetProof_V2() As Boolean
        ' Builds the proof DataSet for chain mode 1 from the same schema key and the same dsTemp
        ' rows. Unlike LP_CreateDataSetProof, it takes the company name from ITZ99Z, always prints
        ' DNH_NOU_DT, always fills RC032_TRI_NM2, adds the kind columns and spec text, and has no
        ' per-mode overrides.
        Dim strSchemaFile As String
        Dim strKeyName As String = "RPTITC032"
        Dim strSchemaPath As String
        Dim dr() As DataRow


        Dim drProof As DataRow

        Dim lngucnt As Integer = 0
        'スキーマファイル名を取得する
        strSchemaFile = ""
        ' The schema lookup matches LP_CreateDataSetProof: an absent entry or a null value leaves
        ' strSchemaFile empty.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strKeyName, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) = True Then
            'スキーマパス名を取得する
            If IsDBNull(dr(0)("VALUE")) = False Then
                strSchemaPath = dr(0)("VALUE")
                strSchemaFile = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchemaPath)
            End If
        End If

        dsTempProof = Nothing
        dsTempProof = New DataSet
        'xmlスキーマファイル読込
        dsTempProof.ReadXmlSchema(strSchemaFile)

        'データ抽出
        dr = dsTemp.Tables(0).Select()

        'データ補正

        For lngucnt = dr.GetLowerBound(0) To dr.GetUpperBound(0)

            ' One RC032 row per dsTemp row, in dsTemp's order.
            drProof = dsTempProof.Tables(0).NewRow

            '----------------------------------------------------------------------------
            '  RC032
            '----------------------------------------------------------------------------
            drProof.Item("RC032_DATA_KBN") = 0                              'データ区分 NUMERIC4,0
            drProof.Item("RC032_SHK_DT") = dr(lngucnt).Item("DNH_SHK_DT")   '出荷日時 TIMESTAMP

            '送信完了時間セット
            If Len(Format(datEnd, "yyyy")) < 4 Then
                ' Uses the same send-time rule as LP_CreateDataSetProof, so both layouts print
                ' datEnd the same way.
                drProof.Item("RC032_SHS_DT") = ITZ99Z.p_ITZ09B.EditDateSrash( _
                                                ITZ99Z.p_ITZ09B.GetSeireki(Format(datEnd, "yyMMdd"), _
                                                    ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))) & _
                                                    " " & Format(datEnd, "HH:mm:ss")
            Else
                drProof.Item("RC032_SHS_DT") = datEnd.ToString()                  '送信日時 TIMESTAMP
            End If

            ' There is no mode branch here: the delivery date is always DNH_NOU_DT, and it is
            ' blank when 0.
            If dr(lngucnt).Item("DNH_NOU_DT") = 0 Then
                drProof.Item("RC032_NOU_DT") = ""
            Else
                drProof.Item("RC032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash _
                                                    (dr(lngucnt).Item("DNH_NOU_DT"))
            End If

            If dr(lngucnt).Item("DNH_HAT_DT") = 0 Then
                drProof.Item("RC032_HAT_DT") = ""
            Else
                drProof.Item("RC032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash _
                                                    (dr(lngucnt).Item("DNH_HAT_DT"))
            End If

            drProof.Item("RC032_SYA_CD") = dr(lngucnt).Item("DNH_SYA_CD")           '社コード NUMERIC14,0
            drProof.Item("RC032_GRP_CD") = dr(lngucnt).Item("DNH_GRP_CD")           'グループコード NUMERIC14,0
            drProof.Item("RC032_MSE_CD") = dr(lngucnt).Item("DNH_MSE_CD")           'マルチセンターコード NUMERIC14,0
            drProof.Item("RC032_TRI_CD") = dr(lngucnt).Item("DNH_TRI_CD")           '取引先コード NUMERIC14,0
            ' The company name is the chain name held in ITZ99Z, not DNH_SYA_NM from the row.
            drProof.Item("RC032_SYA_NM") = ITZ99Z.p_strChainNM                      '社名 CHAR40
            drProof.Item("RC032_GRP_NM") = dr(lngucnt).Item("DNH_GRP_NM")           '部課名 CHAR40
            drProof.Item("RC032_MSE_NM") = dr(lngucnt).Item("DNH_MSE_NM")           'マルチセンター名 CHAR40
            drProof.Item("RC032_DEN_KBN") = dr(lngucnt).Item("DNH_DEN_KBN")         '伝票区分 CHAR3

            drProof.Item("RC032_GRP_NM") = dr(lngucnt).Item("DNH_GRP_NM")           'グルーピング項目 CHAR40
            drProof.Item("RC032_TRI_NM") = dr(lngucnt).Item("DNH_TRI_NM1")          '取引先名 CHAR60
            ' In mode 1, LP_CreateDataSet returns the vendor name parts separately, so
            ' RC032_TRI_NM gets the first part and RC032_TRI_NM2 the third; the second part is not
            ' printed.
            drProof.Item("RC032_TRI_NM2") = dr(lngucnt).Item("DNH_TRI_NM3")          '取引先名 CHAR60

            drProof.Item("RC032_DEN_NO") = dr(lngucnt).Item("DNH_DEN_NO")           '伝票番号 CHAR12

            ' RC032_HAT_KBN comes from the header's DNH_FIL_NUM1, and the next three columns copy
            ' DNH_URI_KBN, DNH_DAT_KBN and DNH_BIN unchanged.
            drProof.Item("RC032_HAT_KBN") = dr(lngucnt).Item("DNH_FIL_NUM1")        '発注区(送り区分) CHAR1
            drProof.Item("RC032_URI_KBN") = dr(lngucnt).Item("DNH_URI_KBN")         '売上区分 CHAR1
            drProof.Item("RC032_DAT_KBN") = dr(lngucnt).Item("DNH_DAT_KBN")         'データ区分 CHAR2
            drProof.Item("RC032_BIN") = dr(lngucnt).Item("DNH_BIN")                 '便 CHAR3

            drProof.Item("RC032_GYO_NO") = dr(lngucnt).Item("DNM_GYO_NO")           '行番号 NUMERIC2,0


            drProof.Item("RC032_JAN_CD") = dr(lngucnt).Item("DNM_JAN_CD")           'ＪＡＮ商品コード CHAR13
            drProof.Item("RC032_SHO_CD") = dr(lngucnt).Item("DNM_SHO_CD")           '商品コード CHAR13
            drProof.Item("RC032_HSH_CD") = dr(lngucnt).Item("DNM_HSH_CD")           '品種コード CHAR7
            drProof.Item("RC032_SHO_NM") = dr(lngucnt).Item("DNM_SHO_NM")           '商品名 CHAR40

            drProof.Item("RC032_SHO_KKK") = dr(lngucnt).Item("DNM_SHO_KKK")         '商品規格 CHAR9
            drProof.Item("RC032_SHO_IRO") = dr(lngucnt).Item("DNM_SHO_IRO")         '商品色 CHAR4
            drProof.Item("RC032_SHO_SIZ") = dr(lngucnt).Item("DNM_SHO_SIZ")         '商品サイズ CHAR4

            drProof.Item("RC032_IRISU") = dr(lngucnt).Item("DNM_IRISU")             '入数 NUMERIC7,2
            drProof.Item("RC032_HTN_SU") = dr(lngucnt).Item("DNM_HTN_SU")           '発注数量 NUMERIC7,2
            drProof.Item("RC032_TANI") = dr(lngucnt).Item("DNM_TANI")               '単位 CHAR5
            drProof.Item("RC032_SU") = dr(lngucnt).Item("DNM_SU")                   '数量 NUMERIC7,2
            drProof.Item("RC032_GEN_TAN") = dr(lngucnt).Item("DNM_GEN_TAN")         '原単価 NUMERIC8
            drProof.Item("RC032_GEN_GAK") = dr(lngucnt).Item("DNM_GEN_GAK")         '原金額 NUMERIC10,0
            drProof.Item("RC032_BAI_TAN") = dr(lngucnt).Item("DNM_BAI_TAN")         '売単価 NUMERIC8
            drProof.Item("RC032_BAI_GAK") = dr(lngucnt).Item("DNM_BAI_GAK")         '売金額 NUMERIC10,0

            ' The spec text comes from the detail's DNM_FIL_CHR1 and exists only in this layout.
            drProof.Item("RC032_SHO_KIKAKU") = dr(lngucnt).Item("DNM_FIL_CHR1")     '規格情報

            'データセット作成
            dsTempProof.Tables(0).Rows.Add(drProof)

        Next

        '更新モード解除
        dsTempProof.Tables(0).AcceptChanges()

        ' The result is not checked by the caller.
        Return True
    End Function
    '
    '**********************************************************************
    '* Module     ：送信日選択コンボボックスセット
    '*
    '* Description：送信日選択コンボボックスを、送信済の送信日時でロードする
    '*
    '* Argument   ：なし
    '*             
    '*              
    '**********************************************************************
    Private Sub LPblnSetcboDate()

        'ローカル変数定義
        Dim strSQL As String
        ' GetCboString fills this array from the query, and its items go into the combo unchanged.
        Dim bytKeys() As Object

        '出荷報告送信済みのものから送信日を抽出する
        '再日報/すべてのチェックチェック状況によって送信日の取得条件を
        '変更する

        '送信日リストをワークテーブルにセットする
        If chkSaiSoushin.Checked = True Then
            '再送信は送信された中から

            strSQL = strSQL & " SELECT DISTINCT format(ITTDNH.DNH_SHS_DT,'yyyy/mm/dd hh:mm:ss')" + vbCrLf
            ' Resend mode lists each distinct send time of the chain and vendor's undeleted rows,
            ' newest first. The times are formatted exactly as LP_DataCheckProc and
            ' LP_CreateDataSet compare them, so a picked item matches.
            strSQL = strSQL & " FROM ITTDNH " + vbCrLf
            strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" + vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" + vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_SHS_DT IS NOT NULL " + vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_DEL_F = 0" + vbCrLf
            strSQL = strSQL & " ORDER BY format(ITTDNH.DNH_SHS_DT,'yyyy/mm/dd hh:mm:ss') DESC"

        Else
            'すべての再送でない場合は出荷報告送信されている中から納品日を抽出
            strSQL = strSQL & " SELECT DISTINCT format(ITTDNH.DNH_TNH_DT,'0000/00/00') " + vbCrLf
            ' Normal mode lists distinct delivery dates, newest first, of shipped, unsent,
            ' undeleted rows whose DNH_TNH_DT is neither 0 nor null. The normal-mode count and
            ' extract apply these same conditions, so each listed date has rows to send.
            strSQL = strSQL & " FROM ITTDNH " + vbCrLf
            strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" + vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" + vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_TNH_DT <> 0 "

            strSQL = strSQL & "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " + vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_SHS_DT IS NULL " + vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_SHK_DT IS NOT NULL " + vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_DEL_F = 0" + vbCrLf
            strSQL = strSQL & " ORDER BY format(ITTDNH.DNH_TNH_DT,'0000/00/00') DESC"

        End If

        Call ITZ99Z.p_ITZ09G.GetCboString(bytKeys, 0, strSQL, True)

        ' Clearing first ensures that items from the other mode never remain after the checkbox
        ' changes.
        cboSyoriDate.Items.Clear()
        ' AddRange runs only when the query returned at least one value, so the combo is left
        ' empty when nothing is available.
        If (bytKeys.GetLength(0) <> 0) Then
            '追加
            cboSyoriDate.Items.AddRange(CType(bytKeys.Clone(), Object()))
        End If
    End Sub
    '再送信チェックを変更した場合 送信日リストと表示ラベルの再セット
    Private Sub chkSaiSoushin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSaiSoushin.CheckedChanged
        '送信日リストを再セット
        LPblnSetcboDate()

        '送信日ラベル表示
        If (chkSaiSoushin.Checked = True) Then
            ' These label texts are the same pair LP_InitForm uses, so the caption matches the
            ' list just loaded.
            lblSyoriDate.Text = "送信日時"
        Else
            lblSyoriDate.Text = "納品日"
        End If

        'エラークリア
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)
    End Sub

    '2003.9.26追加

    '**********************************************************************
    '* Module     ：出荷報告の送信件数を連携制御テーブルにセット(LPblnUpdCMH)
    '*
    '* Description：連携制御テーブルに報告送信レコードデータ数を更新する
    '*              送信に成功するとDB更新する
    '*
    '* Argument   ：objPRISATRO022：送信処理オブジェクト
    '* Retunr     ：値1：完了フラグ（処理なし:false 処理あり:true）
    '**********************************************************************
    Public Function LPblnUpdCMH(ByVal objPRISATRO022 As ClsPRISATRO022) As Boolean

        ' Counts the records in the file the sender wrote and stores that count in CMH_SR_CNT of
        ' the newest kind-2 ITCCMH row for this chain and vendor. It returns False without
        ' touching the table when the sender reports no file name, and otherwise returns Execute's
        ' result, which btnSoushin_Click does not check.
        Dim sqlSr As String
        Dim myReader As System.IO.StreamReader
        Dim fileRead As String = String.Empty
        Dim datLine() As String
        Dim i As Integer
        Dim strSep As String
        Dim datCount As Integer

        ' A blank strFileName leaves no file to count, so the update is skipped.
        If Trim(objPRISATRO022.strFileName) = String.Empty Then
            Return False
        End If

        ' The file is decoded as Shift_JIS; the slices and the length they are checked against
        ' count Shift_JIS bytes.
        myReader = New System.IO.StreamReader(objPRISATRO022.strFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
        'ファイル内容読込
        fileRead = myReader.ReadToEnd
        ' datLine starts with one empty element, so for an empty fixed-length file the loop never
        ' runs and datCount is still 1.
        ReDim datLine(0)

        With objPRISATRO022

            ' strIdtLine names the separator the sender used between records. Empty means
            ' fixed-length records, and CRLF, CR, LF and TAB map to the matching control
            ' characters.
            Select Case .strIdtLine
                Case String.Empty
                    ' Fixed-length files have no separator, so the text is cut into slices of
                    ' intBaseLen starting at i * intBaseLen + 1. For example, a byte length of 300
                    ' with intBaseLen 128 gives slices at 1, 129 and 257, so datCount is 3.
                    Do While i * .intBaseLen < ITZ99Z.p_ITZ09A.LenB(fileRead)
                        ' ReDim Preserve adds one slot per slice while keeping the earlier slices.
                        ReDim Preserve datLine(i)
                        datLine(i) = ITZ99Z.p_ITZ09A.MidB(fileRead, (i * .intBaseLen) + 1, .intBaseLen)
                        i = i + 1
                    Loop
                    ' For a non-empty file, datCount is the byte length divided by intBaseLen,
                    ' rounded up.
                    datCount = datLine.Length
                Case "CRLF"
                    strSep = vbCrLf
                Case "CR"
                    strSep = vbCr
                Case "LF"
                    strSep = vbLf
                Case "TAB"
                    strSep = vbTab
            End Select

            ' Separated files are split on the separator and one is subtracted, so a trailing
            ' separator's empty last piece is not counted. For example, two records that each end
            ' in CR LF split into three pieces, giving a datCount of 2.
            If .strIdtLine <> String.Empty Then
                datLine = fileRead.Split(strSep)
                datCount = datLine.Length - 1
            End If
        End With
        myReader.Close()

        sqlSr = "UPDATE ITCCMH SET "
        ' datCount goes into the SQL as a bare number, not as a quoted literal.
        sqlSr = sqlSr & " ITCCMH.CMH_SR_CNT = " & datCount & vbCrLf
        sqlSr = sqlSr & " WHERE ITCCMH.CMH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        sqlSr = sqlSr & " AND ITCCMH.CMH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        sqlSr = sqlSr & " AND ITCCMH.CMH_SR_KBN = '2'" & vbCrLf
        ' The subquery takes the newest CMH_ADD_DT for the chain and vendor over all CMH_SR_KBN
        ' values, so a row is updated only when a kind '2' row carries that newest time.
        sqlSr = sqlSr & " AND ITCCMH.CMH_ADD_DT = "
        sqlSr = sqlSr & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & LP_SqlStr(ITZ99Z.p_strChainCD) & "'"
        sqlSr = sqlSr & " AND ITCCMH.CMH_TRI_CD = '" & LP_SqlStr(ITZ99Z.p_strVenderCD) & "')"
        'SQL実行
        If ITZ99Z.p_ITZ09D.Execute(sqlSr) = True Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region

End Class
