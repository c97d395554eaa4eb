''' <summary>
''' A form for choosing a billing month and a confirmation-status filter, which then previews or
''' prints one of two reports built from ITTSKH data. On load it applies settings from the
''' ITOPJP/ITOPJP03 config, fills the month combo for the current chain and vendor codes, and writes
''' a start history record; on close it drops that config and writes an end record. Toolbar button 2
''' or 3 first runs LPblnDataCheck, which sets strSkyDT and strWhere. ClsITOPJP032 then turns those
''' into a DataSet, and ClsITZ014 renders it. PrintReport prints whatever dsTemp currently holds,
''' which is the empty DataSet created with the form until a toolbar run replaces it.
''' </summary>
Public Class ClsITOPJP031
    Inherits ITZP.ClsITZ013
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPJP098 As ClsITOPJP098
    '＜印字関連＞
    Private strReportPath As String                                     '//レポートパス
    ''' <summary>
    ''' Report used when rdoGoukei is checked; strReportID2 is used in every other case. Each ID is
    ''' the key for looking up both its schema file and its report file in the system config.
    ''' </summary>
    Private strReportID1 As String = "RPTOPJ001"
    Private strReportID2 As String = "RPTOPJ002"

    '--------------------------------------------------------------------------------
    '   定数定義
    '--------------------------------------------------------------------------------
    'フォームテキスト(状況に応じて変更)
    Private Const c_strMyID As String = "ITOPJP"      'メニューのプロジェクト名
    ''' <summary>
    ''' Together with c_strMyID, this keys the config loaded in OnLoad and dropped in OnClosed, so
    ''' both calls must use the same pair.
    ''' </summary>
    Private Const c_strMySubID As String = "ITOPJP03"
    Private Const c_strZenten As String = "全店"


    'スキーマファイルパス
    Private strSchemaPath As String
    ''' <summary>
    ''' Replaced on each successful toolbar run by the DataSet that ClsITOPJP032 fills; PrintReport
    ''' reads it afterwards.
    ''' </summary>
    Public dsTemp As New DataSet

    Public tempDR As DataRow

    Private strSQL As String
    ''' <summary>
    ''' Filled only by LPblnDataCheck, then passed with strSkyDT to LPstrMakeSQL, so validation must
    ''' run before the SQL is built.
    ''' </summary>
    Private strWhere As String
    Private strSkyDT As String

#Region "コンストラクタ"
    '----------------------------------------------------------------------------------------------------
    '       Sub           : New
    '       Bref          : コンストラクタ
    '       Para          : なし
    '       Rreturn       : なし
    '----------------------------------------------------------------------------------------------------
    Public Sub New()

        '---------------------------------------------------------------------------
        ' ＰＧコントロール初期化
        '---------------------------------------------------------------------------
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '---------------------------------------------------------------------------
        ' ＰＧコントロールの設定
        '---------------------------------------------------------------------------
        ITZ99Z = New ITZP.ClsITZ99Z(False)


    End Sub

    ''' <summary>
    ''' Takes the caller's shared ITZ99Z/ITO99Z objects instead of creating new ones; ITOPJP098 is
    ''' created only in this constructor.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)

        '---------------------------------------------------------------------------
        ' ＰＧコントロール初期化
        '---------------------------------------------------------------------------
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '---------------------------------------------------------------------------
        ' ＰＧコントロールの設定
        '---------------------------------------------------------------------------
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPJP098 = New ClsITOPJP098()

    End Sub
#End Region

#Region "フォームイベント"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)

        With Me.ITZ99Z.p_ITZ09E

            ' If the config cannot be read, the handler returns before buttons are hidden, the
            ' month combo is filled or the start history is written.
            If .GetConfFile(c_strMyID, c_strMySubID) Then

                .SetFrmProp(Me.Name, CObj(Me), .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.lblSkyDT, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.rdoGoukei, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.rdoMeisai, .p_dsFuncConf.Tables(0))
                .SetCtlProp(Me.Name, Me.grpSyubetsu, .p_dsFuncConf.Tables(0))


            Else
                '異常の場合
                Exit Sub
            End If

        End With

        Me.tbbHome.Visible = False
        Me.tbbSave.Visible = False

        LP_InitForm()

        Me.Refresh()



        ' History type 3 marks the form opening; OnClosed writes type 2 with "終了" for the matching
        ' close.
        Me.ITZ99Z.p_ITZ09F.WriteOPHistory(3, Me.ITZ99Z.p_strChainCD, Me.ITZ99Z.p_strChainNM, Me.ITZ99Z.p_strVenderCD, Me.ITZ99Z.p_strVenderNM, Me.ITZ99Z.p_ITZ09C.GetFormName(Me), Me.ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")


    End Sub

    '*****************************************************************************************************
    '       Sub           : LP_InitForm
    '       Bref          : 画面初期化
    '       Para          : 無し
    '       Rreturn       : なし
    '*****************************************************************************************************
    Private Sub LP_InitForm()

        '請求年月度のコンボセット
        Call LPblnSetcboDate()

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        MyBase.OnClosing(e)

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Releases the config loaded in OnLoad under the same project and sub IDs.
        Me.ITZ99Z.p_ITZ09E.DropConfData(c_strMyID, c_strMySubID)

        Me.ITZ99Z.p_ITZ09F.WriteOPHistory(2, Me.ITZ99Z.p_strChainCD, Me.ITZ99Z.p_strChainNM, Me.ITZ99Z.p_strVenderCD, Me.ITZ99Z.p_strVenderNM, Me.ITZ99Z.p_ITZ09C.GetFormName(Me), Me.ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region "ツールバーイベント"

    '************************************************************************************************
    '　 機能      　: ボタン制御
    '*   Sub           : ctlToolBar_ButtonClick
    '*   Bref          : ボタンクリック時の動作定義（プレビュー／印刷）
    '*   Inputpara     : ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs
    '************************************************************************************************
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Dim bID As Integer
        Dim DR() As DataRow
        Dim obj As ITZP.ClsITZ014
        Dim strReportID As String
        Dim vntReportName As String = ""

        ' One handler serves two toolbars, so the source is told apart by control name; the exit
        ' toolbar simply closes the form.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                '戻る
                '------------------------------------------------------
                '閉じる
                Me.Close()

            Case "ctlToolBar"

                ' Only button positions 2 and 3 do anything. Both build the data; 3 then previews
                ' and 2 prints directly.
                bID = Me.ctlToolBar.Buttons.IndexOf(e.Button)

                Select Case bID
                    Case 2, 3

                        ' Validation has to come first because it also sets strSkyDT and strWhere
                        ' for the query below.
                        If Me.LPblnDataCheck() = False Then Exit Sub

                        If rdoGoukei.Checked Then
                            strReportID = Me.strReportID1
                        Else
                            strReportID = Me.strReportID2
                        End If

                        'スキーマファイル名を取得
                        Me.strSchemaPath = String.Empty
                        ' Looks up the schema file name for the chosen report. Only the first
                        ' returned row is read, and a null VALUE leaves the path empty, which
                        ' leads to message 4.
                        If Me.ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), DR) Then
                            If Not IsDBNull(DR(0).Item("VALUE")) Then
                                vntReportName = CStr(DR(0).Item("VALUE"))
                                Me.strSchemaPath = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strSchemaPath, vntReportName)
                            End If
                        End If

                        ' A fresh data builder is created on each click, sharing this form's
                        ' ITZ99Z and ITO99Z.
                        Dim ITOPJP032 As New ClsITOPJP032(ITZ99Z, ITO99Z)


                        'スキーマファイルの存在チェック
                        If Me.strSchemaPath = String.Empty Then
                            Call Me.ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, Me.Text)
                            Exit Sub
                        End If

                        ''ワーキングデータセットに値を落とす
                        If ITOPJP032.LPblnCreateDS(ITOPJP032.LPstrMakeSQL(strSkyDT, strWhere), Me.strSchemaPath) = False Then
                            Call Me.ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                            Exit Sub
                        End If

                        Me.dsTemp = ITOPJP032.dstemp
                        Me.Enabled = False


                        'レポート設定ファイルの取得
                        Me.strReportPath = String.Empty
                        ' DR and vntReportName are reused from the schema lookup; this lookup uses
                        ' key "REPORT" to find the report layout file.
                        If Me.ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), DR) Then
                            If Not IsDBNull(DR(0).Item("VALUE")) Then
                                vntReportName = CStr(DR(0).Item("VALUE"))
                                Me.strReportPath = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strReportPath, vntReportName)
                            End If
                        End If

                        If Me.strReportPath = String.Empty Then

                            ' A missing report file shows message 5, but control still falls
                            ' through to re-enable the form.
                            Call Me.ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)

                        Else
                            obj = New ITZP.ClsITZ014(ITZ99Z)
                            obj.PrepareReport(Me.strReportPath, strReportID, Me.dsTemp)
                            ' Button 3 opens a modal preview; button 2 sends the report straight
                            ' to the printer.
                            If Me.ctlToolBar.Buttons.IndexOf(e.Button) = 3 Then
                                obj.ShowDialog()
                            Else
                                obj.PrintReport()
                            End If
                            obj.Dispose()
                            obj = Nothing
                        End If

                End Select

        End Select

        ' Reached after the exit button, any other toolbar button, or a completed report run.
        Me.Enabled = True

    End Sub

    '*****************************************************************************************************
    '   関数名      : PrintReport
    '   機能        : 印刷画面のprint($)から呼ばれ、印刷処理を行う
    '   Para        : Ret.0 :処理結果（正常:True、異常:False）
    '   備考        : 
    '*****************************************************************************************************
    Public Function PrintReport(ByVal strReportID As String) As Boolean

        ' Despite its name, this variable holds the config rows returned for the report lookup.
        Dim companies As DataRow()
        Dim obj As ITZP.ClsITZ014
        Dim vntReportName As String = ""

        ' The lookup and preparation repeat the toolbar's steps, but for the report ID passed in,
        ' and against the existing dsTemp without rebuilding it.
        If Not IsNothing(Me.dsTemp) Then

            'レポート設定ファイルの取得
            Me.strReportPath = String.Empty
            If Me.ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), companies) Then
                If Not IsDBNull(companies(0).Item("VALUE")) Then
                    vntReportName = CStr(companies(0).Item("VALUE"))
                    Me.strReportPath = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strReportPath, vntReportName)
                End If
            End If

            'レポート設定ファイルの存在チェック
            If Me.strReportPath = String.Empty Then
                Call Me.ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If

            obj = New ITZP.ClsITZ014(Me.ITZ99Z)
            obj.PrepareReport(Me.strReportPath, strReportID, Me.dsTemp)
            ' The result mirrors ClsITZ014.PrintReport, and the object is disposed on both
            ' outcomes.
            If Not obj.PrintReport() Then
                obj.Dispose()
                Return False
            Else
                obj.Dispose()
                Return True
            End If

        End If

        ' Reached only when dsTemp is Nothing.
        Return False

    End Function
    '----------------------------------------------------------------------------------------------------
    '   Sub           : LPblnDataCheck
    '   Bref          : 入力画面の項目チェックを行う
    '   Return        : true :OK、False:NG
    '----------------------------------------------------------------------------------------------------
    Private Function LPblnDataCheck() As Boolean

        '   Common Variabl: Me.ITZ99Z.p_ITZ09C.COL_ERR ⇒Screen.c_Err_Back 色を設定(赤)
        '                   Me.ITZ99Z.p_ITZ09C.COL_NOR ⇒Screen.c_Err_Forward 色を設定(白)
        Dim ERR_ctl As New Collection  'ｴﾗｰｺﾝﾄﾛｰﾙコレクション


        ' Clears any earlier error marking on the combo so that a corrected entry is no longer
        ' flagged.
        Call Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboSkyDT)


        '請求年月度が未入力の場合エラー
        If Trim(Me.cboSkyDT.Text) = String.Empty Then
            ' The error message is kept in the control's Tag, and the control joins the collection
            ' handed to SetCtlError.
            Me.cboSkyDT.Tag = "請求年月度を選択して下さい"
            ERR_ctl.Add(Me.cboSkyDT)
        Else
            ' Drops the slash from the combo's yyyy/MM text: the first four characters plus
            ' characters 6–7 give yyyyMM, for example "2024/05" becomes "202405".
            strSkyDT = Mid(Me.cboSkyDT.Text, 1, 4) + Mid(Me.cboSkyDT.Text, 6, 2)
        End If

        ' Reset on every check so that a filter from an earlier run cannot carry over. rdoBoth, or
        ' no radio checked, means no status condition.
        strWhere = ""

        If Me.rdoBoth.Checked <> True Then
            If Me.rdoKakuteizumi.Checked = True Then
                ' Flag value 2 selects confirmed records; rdoMikakutei selects every other flag
                ' value.
                strWhere = " AND ITTSKH.SKH_SKY_FLG = " & 2 & vbCrLf
            ElseIf Me.rdoMikakutei.Checked = True Then
                strWhere = " AND ITTSKH.SKH_SKY_FLG <> " & 2 & vbCrLf
            End If
        End If


        '   Common Variabl: Me.ITZ99Z.p_ITZ09C.COL_ERR ⇒color.Red(赤)
        '                   Me.ITZ99Z.p_ITZ09C.COL_NOR ⇒color.White(白)
        Call Me.ITZ99Z.p_ITZ09C.SetCtlError(ERR_ctl)

        ' An empty month is the only error checked, so the result is True exactly when a month is
        ' selected.
        If ERR_ctl.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    '-----------------------------------------------------------------------------------------------------
    'Name        : LPblnSetcboDate
    'Description : 請求年月度をComboBoxに設定
    '-----------------------------------------------------------------------------------------------------
    Private Sub LPblnSetcboDate()

        ' This local variable hides the field of the same name, so the field is never touched
        ' here.
        Dim strSQL As String

        'コンボボックスの設定

        strSQL = " SELECT DISTINCT FORMAT(ITTSKH.SKH_SKY_DT,'####/##') " & vbCrLf
        strSQL = strSQL & " FROM ITTSKH " & vbCrLf
        ' Single quotes in the chain and vendor codes are doubled so the codes stay inside the SQL
        ' string literals.
        strSQL = strSQL & " WHERE ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND   ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Only rows with SKH_DEL_F = 0 are used; distinct months are formatted as yyyy/MM and
        ' listed newest first.
        strSQL = strSQL & " AND   ITTSKH.SKH_DEL_F = 0" & vbCrLf
        strSQL = strSQL & " ORDER BY FORMAT(ITTSKH.SKH_SKY_DT,'####/##') DESC "

        ' GetCboString fills this array from column 0 of the query. When no rows come back, the
        ' combo is left unchanged instead of being cleared.
        Dim strCombo() As Object

        'SQL文実行
        Call Me.ITO99Z.p_ITZ09G.GetCboString(strCombo, 0, strSQL, True)

        '配列にコンボボックスの値をセット
        If strCombo.GetLength(0) <> 0 Then
            'リストボックスのクリア
            Me.cboSkyDT.Items.Clear()

            'リストボックスに配列の値をセット
            Me.cboSkyDT.Items.AddRange(CType(strCombo.Clone, Object()))
        End If


    End Sub
#End Region

End Class
