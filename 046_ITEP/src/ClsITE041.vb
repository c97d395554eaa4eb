' Drives a form where the user picks one or both of two master files (chkSho, chkMse) to receive
' and then apply. On submit, each checked file is received through ClsITE042.ControlProc with its
' file ID. If that succeeds, the matching ClsITE043 update method applies it; the chkSho file is
' always handled first and can stop the chkMse one. A failed receive is classified by LPstrErr_Msg
' from the shared ITE099.strProtocol and a code read from ITCCMH, while load and close read or
' drop the ITE04 configuration and write an operation-history entry.
Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports ITBP
Imports ITZP

Public Class ClsITE041

    ''' <summary>
    ''' Every handler here dereferences this object, so one of the constructors must set it before
    ''' the form loads.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    Public ITE099 As ClsITE099

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォームデザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim bolErrFlg As Boolean

        ITZ99Z = New ITZP.ClsITZ99Z(bolErrFlg)
        ITE099 = New ClsITE099

    End Sub

    ''' <summary>
    ''' Lets a calling screen share its own ITZ99Z and ITE099 instances, with their chain and vendor
    ''' codes, instead of this form creating new ones.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraITE099 As ClsITE099)
        MyBase.New()

        'この呼び出しは Windows フォームデザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

    End Sub

    '************************************************************
    '　機能：ＯＰシステム初期処理画面（ダウンロード）オーバーロードのロード
    '　引数：ByVal e As System.EventArgs
    '　戻値：なし
    '************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' MyBase.OnLoad is not called here, so handlers attached to the Load event are not raised.
        Dim blnChk As Boolean

        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ITE04") = True Then
            With ITZ99Z.p_ITZ09E
                '初期データをフォームにセット
                .SetFrmProp("CLSITE041", Me, .p_dsFuncConf.Tables("ITE04"))
                blnChk = .SetCtlProp(Me.Name, lblShoName, .p_dsFuncConf.Tables("ITE04"))
                blnChk = .SetCtlProp(Me.Name, lblMseName, .p_dsFuncConf.Tables("ITE04"))

            End With
        End If

        'ステータス項目のセット
        Call LP_SetDiplayStatus()

        'フォームを初期化する
        Call LP_InitForm()

        Me.Refresh()

        'イベントログを書き込む
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                   ITZ99Z.p_strChainCD, _
                                   ITZ99Z.p_strChainNM, _
                                   ITZ99Z.p_strVenderCD, _
                                   ITZ99Z.p_strVenderNM, _
                                   ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                   ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    Private Sub LP_SetDiplayStatus()
        'このフォームは選択画面のステータス項目を非表示にする
        ctlToolBar.Visible = False
    End Sub

    Private Sub LP_InitForm()

    End Sub

    ''' <summary>
    ''' Empty override without MyBase.OnClosing, so Closing event handlers are not raised and cannot
    ''' cancel the close.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        ' Both ITE04 configuration entries loaded at start, the general one and the form-specific
        ' one, are released before the end entry is written.
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ITE04")
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ITE04", "CLSITE041")

        'イベントログを書き込む
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                   ITZ99Z.p_strChainCD, _
                                   ITZ99Z.p_strChainNM, _
                                   ITZ99Z.p_strVenderCD, _
                                   ITZ99Z.p_strVenderNM, _
                                   ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                   ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub


    ''' <summary>
    ''' Wired to ctlToolBar_Exit rather than the hidden ctlToolBar; only the first button (index 0)
    ''' acts, and closing leads to OnClosed.
    ''' </summary>
    Protected Overloads Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        Dim intIndex As Integer

        intIndex = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        '終了ボタン☆
        If intIndex = 0 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' When neither box is checked, message 92 is shown and Exit Function leaves the default False
    ''' as the result.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean
        Dim blnRC As Boolean

        '対象ファイルが選択されているかチェック
        If (chkSho.Checked = False) And (chkMse.Checked = False) Then
            'ダウンロード対象を選択してください
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, _
                                            "ダウンロード対象を選択してください", _
                                            Me.Text)
            blnRC = False
            Exit Function
        End If

        blnRC = True
        Return blnRC
    End Function

    ''' <summary>
    ''' Runs the chkSho receive and update first, then chkMse only while bytNext is True. bytNext is
    ''' cleared by a failed update or by a receive failure classed as a communication error; the
    ''' error is then shown at once and no summary follows.
    ''' </summary>
    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click

        'Ｅドラからワークへ取込
        Dim CLSITE_CLASS As New ClsITE043(ITZ99Z, ITE099)
        Dim strMes As String = String.Empty
        Dim strMes2 As String = String.Empty
        Dim bytNext As Boolean = True

        '対象ファイルがチェック済みの場合
        If LP_DataCheckProc() = True Then
            If chkSho.Checked = True Then
                Dim CLSITE042_CLASS As New ClsITE042(ITZ99Z, ITE099)
                ' On receive failure the text goes to strMes2 and LPstrErr_Msg sets bytNext; a
                ' no-data result keeps bytNext True, so chkMse is still tried and the note appears
                ' in the final summary.
                If CLSITE042_CLASS.ControlProc("TSHFMT") = True Then
                    If CLSITE_CLASS.UpdateSHO() = False Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                                                        "商品マスタ：更新に失敗しました。", _
                                                        Me.Text)
                        bytNext = False
                    End If
                Else
                    strMes2 = "商品マスタ：" & LPstrErr_Msg(ITE099.strProtocol, bytNext)
                    If bytNext = False Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMes2, Me.Text)
                    End If
                End If
            End If
            If bytNext = True Then
                If chkMse.Checked = True Then
                    Dim CLSITE042_CLASS As New ClsITE042(ITZ99Z, ITE099)
                    ' Failures here only fill strMes; bytNext may change but is not read again, so
                    ' the summary below still runs.
                    If CLSITE042_CLASS.ControlProc("TMSFMT") = True Then
                        If CLSITE_CLASS.UpdateMSE() = False Then
                            strMes = "店マスタ：更新に失敗しました。"
                        End If
                    Else
                        strMes = "店マスタ：" & LPstrErr_Msg(ITE099.strProtocol, bytNext)
                    End If
                End If
                ' For example, chkSho reports no data and chkMse succeeds: strMes2 is set and
                ' strMes is empty, so the chkSho note is shown with a completion line for chkMse.
                ' A completion line is added only for a checked box.
                If (strMes2 <> String.Empty And strMes <> String.Empty) Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMes2 & vbCrLf & strMes, Me.Text)
                ElseIf (strMes2 <> String.Empty) Then
                    strMes = CStr(IIf(chkMse.Checked = True, vbCrLf & "店マスタ：ダウンロードを完了しました。", String.Empty))
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMes2 & strMes, Me.Text)
                ElseIf (strMes <> String.Empty) Then
                    strMes2 = CStr(IIf(chkSho.Checked = True, "商品マスタ：ダウンロードを完了しました。" & vbCrLf, String.Empty))
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMes2 & strMes, Me.Text)
                Else
                    'ダウンロードを完了しました
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, _
                                            "ダウンロ－ドを完了しました。", _
                                            Me.Text)
                End If
            End If

            ' ITEP configuration is reloaded after every submit that passed the selection check,
            ' whatever the outcome.
            CLSITE_CLASS = Nothing

            '項目定義をセットする
            ITZ99Z.p_ITZ09E.GetConfFile("ITEP")

        End If

    End Sub
    '******************************************************************************
    '　機能：エラーメッセージ
    '　引数：引数1  - paraProtocol　　　　　：プロコトル名
    '　　　：引数2  - paraNext　　　　　　　：処理続行フラグ（参照渡し）
    '　戻値：エラーメッセージ
    '******************************************************************************
    Private Function LPstrErr_Msg(ByVal paraProtocol As String, _
                                  ByRef paraNext As Boolean) As String
        ' Finds CMH_CMP_CD for the current chain and vendor with CMH_SR_KBN '1' on the newest
        ' CMH_ADD_DT; the MAX subquery ignores CMH_SR_KBN, so if the newest row has another value
        ' no row matches and the code stays empty.
        Dim strSql As String
        Dim CMH_CMP_CD As String = String.Empty

        strSql = "SELECT ITCCMH.CMH_CMP_CD"
        strSql = strSql & " FROM ITCCMH "
        strSql = strSql & " WHERE ITCCMH.CMH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " AND ITCCMH.CMH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " AND ITCCMH.CMH_SR_KBN = '1'" & vbCrLf
        strSql = strSql & " AND ITCCMH.CMH_ADD_DT = "
        strSql = strSql & " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strSql = strSql & " AND ITCCMH.CMH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "')"

        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSql) Then
            'OKの場合、該当データが存在する
            If ITZ99Z.p_ITZ09D.p_oleRdr.Read Then
                CMH_CMP_CD = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "CMH_CMP_CD")
            End If
        End If
        'データリーダークローズ
        ITZ99Z.p_ITZ09D.p_oleRdr.Close()

        ' The key joins protocol and code; for example, protocol JCA and code 03 give JCA03,
        ' treated as no data with processing continued. With no ITCCMH row the key is the protocol
        ' alone and falls to the communication error unless it matches a listed value.
        Select Case paraProtocol & CMH_CMP_CD
            Case "HTTPS2011", "ZTCP0117", "JCA03"
                '受信データがありません
                paraNext = True
                LPstrErr_Msg = "受信データがありません。"
            Case Else
                paraNext = False
                LPstrErr_Msg = "通信エラーです。"
        End Select

    End Function

End Class
