' A Windows form that lets the user pick a scheduled delivery date and, optionally, a store, then
' previews or prints a report of delivery slips for the current chain and vendor. On load it
' applies layout settings from a configuration file, hides the Home and Save toolbar buttons and
' fills both combo boxes from the ITTDNH table. A toolbar click first checks that a date is
' chosen. It then looks up the report and schema file paths in system configuration, builds dsTemp
' through LPblnCreateDS and passes it to a ClsITZ014 report object, which shows a preview or
' prints. Opening and closing the form each write an operation history entry through the shared
' ITZ99Z object, and closing also releases the loaded layout data.
Imports System.Text
Imports ITZP

Public Class ClsITOPD061
    Inherits ITZP.ClsITZ013

#Region " 変数宣言 "
    '/**************************************************************************************/
    '/*　共通クラス変数宣言                                                                */
    '/**************************************************************************************/
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Either passed in by the caller through one of the parameterised constructors, or created new
    ''' by the parameterless one.
    ''' </summary>
    Private ITOPD099 As ClsITOPD099


    ''' <summary>
    ''' Only the four-argument constructor assigns this field; the other constructors leave it
    ''' Nothing.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z

    '/**************************************************************************************/
    '/*　ローカル変数宣言                                                                  */
    '/**************************************************************************************/

    '帳票パス
    Private strReportPath As String
    '帳票ID
    Private strReportID As String = "RPTOPD003"

    '印刷対象データセット
    Public dsTemp As New DataSet
    '帳票出力データ行
    Public drTemp As DataRow

    ''' <summary>
    ''' Built from the configured schema base folder plus a file name on each print request;
    ''' LPblnCreateDS loads the DataSet layout from it, so it must be set before that call.
    ''' </summary>
    Private strSchemaPath As String
    Private strNow As String
#Region " システム設定値宣言(ユーザー定義) "
    ''' <summary>
    ''' Together with strSysSubID this is the key for the layout configuration lookup; strSysSubID
    ''' also names the settings table read in OnLoad and the data released in OnClosed.
    ''' </summary>
    Private Const strSysID As String = "ITOPD"
    Private Const strSysSubID As String = "ITOPD06"
#End Region
    '/**************************************************************************************/
    '/*　フォーム変数宣言                                                                  */
    '/**************************************************************************************/
    Private strMseCD As String

#End Region

#Region " クラスの初期化処理 "
    ''' <summary>
    ''' Uses newly created ITZ99Z and ClsITOPD099 instances rather than ones supplied by a caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ITZ99Z = New ITZP.ClsITZ99Z(False)

        'クラスの初期化
        ITOPD099 = New ClsITOPD099()
    End Sub


    ''' <summary>
    ''' Reuses the caller's ITZ99Z and ClsITOPD099 objects, so chain and vendor codes, configuration
    ''' and database access come from them; ITO99Z stays Nothing with this overload.
    ''' </summary>
    Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                ByRef paraITOPD099 As ClsITOPD099, _
                ByVal paraMODE As Integer)
        MyBase.New()
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099

    End Sub
    ''' <summary>
    ''' Same as the three-argument overload, but also keeps the ITO99Z instance that is passed in.
    ''' </summary>
    Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                ByRef paraITOPD099 As ClsITOPD099, _
                ByVal paraMODE As Integer, _
            ByVal paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099

        ITO99Z = paraITO99Z

    End Sub

#End Region

#Region " フォームイベント処理 "

    '**************************************************************************************
    '*　機能：　フォームロード処理                                                        *
    '*　返却：　なし                                                                      *
    '**************************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '/**************************************************************************************/
        '/* 機能説明                                                                           */
        '/*  表示レイアウト設定ファイルより、フォームおよびコントロールのレイアウトを設定する */
        '/*                                                                                    */
        '/* 機能説明                                                                           */
        '/*  呼出し元にリターンする。                                                          */
        '/**************************************************************************************/
        '/**************************************************************************************/
        '/*　ローカル変数宣言                                                                  */
        '/**************************************************************************************/
        Dim wrkCtl As Control

        '/**************************************************************************************/
        '/*　表示レイアウト設定コントロール初期化処理                                          */
        '/**************************************************************************************/
        '表示レイアウト設定ファイルの参照
        If ITZ99Z.p_ITZ09E.GetConfFile(strSysID, strSysSubID) = True Then
            ' Runs only when GetConfFile succeeds; if it fails, the form and both labels keep
            ' their existing properties.
            With ITZ99Z.p_ITZ09E
                'フォームプロパティ設定
                .SetFrmProp(strSysSubID, Me, .p_dsFuncConf.Tables(strSysSubID))
                'ラベルプロパティ設定
                .SetCtlProp(Me.Name, lblSyoriDate, .p_dsFuncConf.Tables(strSysSubID))
                .SetCtlProp(Me.Name, lblMse, .p_dsFuncConf.Tables(strSysSubID))
            End With
        End If

        '/**************************************************************************************/
        '/*　ユーザコントロールの状態(表示等)を設定する                                        */
        '/**************************************************************************************/
        'ユーザコントロールの状態(表示等)を設定する
        Call LP_SetDisplayStatus()
        '/**************************************************************************************/
        '/*　業務用コントロールの初期化処理を行う                                              */
        '/**************************************************************************************/
        'フォームの初期化処理を行う
        Call LP_InitForm()

        Me.Refresh()


        '履歴ファイル書き込み   (2005.1.5）
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")


    End Sub

    '**************************************************************************************
    '*　機能：　フォームクロジング処理                                                    *
    '*　返却：　なし                                                                      *
    '**************************************************************************************
    '
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        '/**************************************************************************************/
        '/* 機能説明                                                                           */
        '/*  処理終了をチェック  呼出し元にリターンする。                                      */
        '/*                                                                                    */
        '/* 機能説明                                                                           */
        '/*  呼出し元にリターンする。                                                          */
        '/**************************************************************************************/
        '/**************************************************************************************/
        '/*　アプリケーション終了処理                                                          */
        '/**************************************************************************************/
        '*　機能：　フォームクローズ処理                                                      *
        '*　返却：　なし                                                                      *
        '**************************************************************************************
    End Sub

    ''' <summary>
    ''' Releases the layout settings loaded in OnLoad under the same system and sub IDs, then writes
    ''' the closing history entry that pairs with the start entry written in OnLoad.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '/**************************************************************************************/
        '/* 機能説明                                                                           */
        '/*  リターンコード設定しリターンする                                                  */
        '/*                                                                                    */
        '/* 機能説明                                                                           */
        '/*  呼出し元にリターンする。                                                          */
        '/**************************************************************************************/

        'フォームプロパティ用データセットを解放
        ITZ99Z.p_ITZ09E.DropConfData(strSysID, strSysSubID)

        '履歴ファイル書き込み   (2005.1.5）
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")


    End Sub
#End Region

#Region "画面制御 Procedure"
    ''' <summary>
    ''' Hides the Home and Save toolbar buttons and blanks their tooltips; this is run again at the
    ''' end of every toolbar click.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()
        tbbHome.Visible = False
        tbbHome.ToolTipText = ""
        tbbSave.Visible = False
        tbbSave.ToolTipText = ""
    End Sub


    ''' <summary>
    ''' Initialisation here consists only of loading the date and store combo boxes.
    ''' </summary>
    Private Sub LP_InitForm()
        Call LPblnSetcboDate()
    End Sub

#End Region

#Region " イベントハンドラー "

    '**************************************************************************************
    '*　機能：　ツールバーボタンイベント                                                  *
    '*　返却：　なし                                                                      *
    '**************************************************************************************
    Protected Sub ctlToolBar_ButtonClick( _
                        ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs _
                                                                        ) _
                                                        Handles ctlToolBar.ButtonClick, _
                                                                ctlToolBar_Exit.ButtonClick

        Dim wrkObject As Object
        Dim ctlCorner As Control
        Dim wrkParts() As Control
        Dim wrkOBJ As Object
        Dim wrkFileName As String = ""
        Dim intFunction As Integer
        Dim strSQL As String
        Dim myReader As OleDb.OleDbDataReader
        Dim ary() As Object
        Dim drowa() As DataRow
        Dim intWork As Integer

        Dim warning As Boolean = False

        strSQL = ""

        ' Both toolbars share this handler, so the sender's name decides the path: the exit
        ' toolbar closes the form, the main toolbar goes on to button handling, and any other
        ' sender is ignored.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                '各クラス領域の解放
                '親クラスのメソッドの実行(フォームを閉じる)
                Me.Close()
                Exit Sub
            Case "ctlToolBar"
                '処理なし
            Case Else
                Exit Sub
        End Select

        ' The button's position selects the action: index 2 prints directly and index 3 shows a
        ' preview; any other index skips the report logic but still reaches the cleanup after the
        ' Select.
        intFunction = ctlToolBar.Buttons.IndexOf(e.Button)

        wrkObject = Nothing
        Select Case intFunction
            Case 2, 3
                ' If no date is chosen, the click stops before any path lookup; LPblnDataCheck has
                ' already marked the combo box.
                If LPblnDataCheck() = False Then Exit Select

                ' Reset before each lookup so that a path from an earlier click is not reused when
                ' the configuration entry is missing or null.
                strReportPath = String.Empty
                'システムコン−フアィルよりターゲットのパス情報を取得する
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drowa) = True Then
                    'DataRow(パスコード)よりデータを取得
                    'パスが取得できた場合は、真のターゲットパスを作成する
                    If IsDBNull(drowa(0)("VALUE")) = False Then
                        wrkFileName = drowa(0)("VALUE")
                        ' The configured VALUE holds only a file name; it is joined to the common
                        ' report folder held by ITZ99Z.
                        strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, wrkFileName)
                    End If
                End If

                strSchemaPath = String.Empty
                'システムコン−フアィルよりターゲットのパス情報を取得する
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drowa) = True Then
                    'DataRow(パスコード)よりデータを取得
                    'パスが取得できた場合は、真のターゲットパスを作成する
                    If IsDBNull(drowa(0)("VALUE")) = False Then
                        wrkFileName = drowa(0)("VALUE")
                        ' Same pattern as the report path, joined to the common schema folder
                        ' instead.
                        strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, wrkFileName)
                    End If
                End If

                ' The report path is checked first, so if both paths are missing only message 3 is
                ' shown.
                If strReportPath = String.Empty Then '帳票パスが未設定の場合 
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                    Exit Select
                ElseIf strSchemaPath = String.Empty Then 'スキーマパスが未設定の場合
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                    Exit Select
                Else
                    'データソース用のデータセットを作成
                    If LPblnCreateDS() = False Then Exit Select

                    'ITZ09Dを操作 ･･･ 呼び出し前の初期化
                    Me.Enabled = False
                    ' The form is disabled while the report object prepares and runs; Me.Enabled
                    ' is set back to True after the outer Select on every path, including the
                    ' failure exits.
                    wrkObject = New ITZP.ClsITZ014(ITZ99Z)
                    ' データソースを設定する
                    If CType(wrkObject, ITZP.ClsITZ014).PrepareReport(strReportPath, strReportID, dsTemp) = False Then
                        'レポート呼出し失敗メッセージ
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(3, , Me.Text)
                        Exit Select
                    Else
                        ' The clicked index is checked again inside the Case 2, 3 branch: 3 opens
                        ' the preview dialog, and the remaining case, 2, prints without a preview.
                        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                            Case 3 'プレビュー
                                CType(wrkObject, ITZP.ClsITZ014).ShowDialog()
                                If ITZ99Z.p_ITZ014_IsPrinted = True Then
                                    '処理なし
                                End If

                            Case Else
                                ' プリント設定をする
                                CType(wrkObject, ITZP.ClsITZ014).PrintReport()
                                If ITZ99Z.p_ITZ014_IsPrinted = True Then
                                    '処理なし
                                End If
                        End Select
                    End If
                End If

        End Select

        ' Runs on every path that did not exit, so it also re-enables the form when it was never
        ' disabled.
        Me.Enabled = True

        ' wrkObject is set only after the report object has been created, so Dispose runs only
        ' when a print or preview was attempted.
        If IsNothing(wrkObject) = False Then
            CType(wrkObject, ITZP.ClsITZ014).Dispose()
        End If

        Call LP_SetDisplayStatus()
    End Sub

    '/**************************************************************************************/
    '/*　帳票データ作成処理                                                                *
    '/**************************************************************************************/
    Function LPblnCreateDS() As Boolean
        '/**************************************************************************************/
        '/* 機能説明                                                                           */
        '/*                                                                                    */
        '/* 機能説明                                                                           */
        '/*  呼出し元にリターンする。                                                          */
        '/**************************************************************************************/


        Dim strSQL As String

        ' Counts every reader row, including second slips merged into an existing output row; a
        ' count of zero means no matching slips and leads to message 10.
        Dim intCount As Integer = 0

        'データを取得する
        dsTemp = Nothing
        ' A fresh DataSet is built on every call, so rows from an earlier print do not carry over;
        ' its tables and columns come only from the schema file.
        dsTemp = New DataSet

        Try
            ' The schema defines Tables(0) and the RC042_ columns filled below; if it cannot be
            ' read, the error is shown, logged with the path, and no query runs.
            dsTemp.ReadXmlSchema(strSchemaPath)
        Catch ex As Exception
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
            Call ITZ99Z.WriteLog(Me.Text, "LPblnCreateDS", "スキーマパス=" & strSchemaPath, ex.Message)
            Return False
        End Try


        If Trim(Me.cboMse.Text) <> "" Then
            ' The store code is the text before the first colon of the store combo box; text
            ' without a colon is used whole, and blank text means all stores.
            strMseCD = Me.cboMse.Text.Split(":")(0)
        Else
            strMseCD = String.Empty
        End If


        '//SQLSELECT文の生成
        strSQL = "SELECT " & vbCrLf
        ' These aliases are the names read back from the reader below; the alias SHK_DT carries
        ' DNH_TNH_DT, the scheduled delivery date, not DNH_SHK_DT.
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO as DEN_NO, " & vbCrLf                                      '伝票№1
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR1 as HAT_NO, " & vbCrLf                                    '発注№
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD as MSE_CD, " & vbCrLf                                      '店CD
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM as MSE_NM, " & vbCrLf                                      '店名
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD as TRI_CD, " & vbCrLf                                      '取引先CD
        strSQL = strSQL & " ITTDNH.DNH_TRI_NM1 as TRI_NM1, " & vbCrLf                                    '取引先名
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT as SHK_DT " & vbCrLf                                       '納品予定日
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf

        ' Chain and vendor codes come from the shared ITZ99Z object; single quotes are doubled so
        ' the values stay inside the SQL string literals.
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' The combo text is parsed with CDate and reformatted into the eight-digit yyyyMMdd form,
        ' then compared as an unquoted number with DNH_TNH_DT.
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboSyoriDate.Text), "yyyyMMdd") & vbCrLf
        ' Only slips that have a DNH_SHK_DT value and a zero delete flag are listed, the same
        ' filters used to fill the combo boxes.
        strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

        If strMseCD <> String.Empty Then
            strSQL = strSQL & " AND ITTDNH.DNH_MSE_CD ='" & Replace(strMseCD, "'", "''") & "' "
        End If

        ' Sorting by store code first keeps each store's slips next to each other, which the
        ' pairing loop needs in order to start a new output row when the store changes.
        strSQL = strSQL & " ORDER BY ITTDNH.DNH_MSE_CD,ITTDNH.DNH_FIL_NUM4,ITTDNH.DNH_FIL_CHR1,ITTDNH.DNH_DEN_NO"

        ' Holds the store code plus date of the previous reader row; it starts as Nothing, which
        ' VB compares as equal to an empty string.
        Dim wrkMseCD As String
        Dim drowTemp As DataRow

        ' Each output row holds up to two slips, CHR2/CHR1 for the first and CHR4/CHR3 for the
        ' second. State 1 means the last row is complete and the next slip starts a new row. State
        ' 2 means drowTemp holds one slip and is waiting for a second.
        Dim intState As Integer '0:追加行検索 1:新規書き込み 2:追加書き込み

        intState = 0

        ' If OpenReader fails, the function exits with its default value False, so the caller
        ' skips printing without any message from this method.
        With ITZ99Z.p_ITZ09D

            'ITZ09Dを操作 ･･･ SQL文の実行
            'データリーダーを取得
            If .OpenReader(.p_oleRdr, strSQL) = False Then Exit Function

            'データセットの作成
            Do Until .p_oleRdr.Read = False
                intCount = intCount + 1

                ' Example: store 001 with slips A, B and C, then store 002 with slip D, give three
                ' rows: (A, B); (C, blank), added when the store changes; and (D, blank), added
                ' after the loop.
                If wrkMseCD = .GetString(.p_oleRdr, "MSE_CD") & .GetString(.p_oleRdr, "SHK_DT") Then
                    If intState = 1 Then
                        drowTemp = dsTemp.Tables(0).NewRow()
                        ' A zero date leaves the delivery date blank; any other value is formatted
                        ' with slashes by EditDateSrash.
                        If .p_oleRdr("SHK_DT") = 0 Then
                            drowTemp("RC042_NOU_DT") = ""
                        Else
                            drowTemp("RC042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.p_oleRdr("SHK_DT"))
                        End If
                        drowTemp("RC042_MSE_CD") = .GetString(.p_oleRdr, "MSE_CD")
                        drowTemp("RC042_TRI_CD") = .GetString(.p_oleRdr, "TRI_CD")
                        drowTemp("RC042_MSE_NM") = .GetString(.p_oleRdr, "MSE_NM")
                        drowTemp("RC042_TRI_NM") = .GetString(.p_oleRdr, "TRI_NM1")

                        drowTemp("RC042_H_FIL_CHR2") = .GetString(.p_oleRdr, "DEN_NO")
                        drowTemp("RC042_H_FIL_CHR1") = .GetString(.p_oleRdr, "HAT_NO")
                        intState = 2
                    ElseIf intState = 2 Then
                        'ドロウテンプを書き込み
                        drowTemp("RC042_H_FIL_CHR4") = .GetString(.p_oleRdr, "DEN_NO")
                        drowTemp("RC042_H_FIL_CHR3") = .GetString(.p_oleRdr, "HAT_NO")
                        ' The row is added only after its second slip is filled in; state 1 then
                        ' makes the next slip of the same store begin a new row.
                        dsTemp.Tables(0).Rows.Add(drowTemp)
                        intState = 1
                    Else
                        '該当データあり でも追加行にします
                    End If
                Else
                    ' When the key changes, a row that still holds only its first slip is added
                    ' before the next store's row is started.
                    If intState = 2 Then
                        'ドロウテンプを書き込み
                        dsTemp.Tables(0).Rows.Add(drowTemp)
                    End If

                    wrkMseCD = .GetString(.p_oleRdr, "MSE_CD") & .GetString(.p_oleRdr, "SHK_DT")
                    '該当データなし
                    drowTemp = dsTemp.Tables(0).NewRow()

                    If .p_oleRdr("SHK_DT") = 0 Then
                        drowTemp("RC042_NOU_DT") = ""
                    Else
                        drowTemp("RC042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(.p_oleRdr("SHK_DT"))
                    End If

                    drowTemp("RC042_MSE_CD") = .GetString(.p_oleRdr, "MSE_CD")
                    drowTemp("RC042_TRI_CD") = .GetString(.p_oleRdr, "TRI_CD")
                    drowTemp("RC042_MSE_NM") = .GetString(.p_oleRdr, "MSE_NM")
                    drowTemp("RC042_TRI_NM") = .GetString(.p_oleRdr, "TRI_NM1")

                    drowTemp("RC042_H_FIL_CHR2") = .GetString(.p_oleRdr, "DEN_NO")
                    drowTemp("RC042_H_FIL_CHR1") = .GetString(.p_oleRdr, "HAT_NO")

                    intState = 2

                End If
            Loop

            ' Adds the last row if it still holds only one slip, because the loop adds rows only
            ' when a second slip arrives or the key changes.
            If intState = 2 Then
                'ドロウテンプを書き込み
                dsTemp.Tables(0).Rows.Add(drowTemp)
            End If

            '/**************************************************************************************/
            '/*　クロージング処理                                                                  */
            '/**************************************************************************************/
            .p_oleRdr.Close()
            ' The reader is closed before the empty-result check, so it is released on both the
            ' success return and the no-data return.
            .p_oleRdr = Nothing
            ' An empty result counts as a failure: message 10 is shown and the caller skips the
            ' report.
            If intCount = 0 Then Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text) : Return False
            Return True
        End With
    End Function


    ''' <summary>
    ''' Only checks that a scheduled delivery date is chosen; the store is optional.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean

        ' Collects the controls that fail the check; SetCtlError receives it even when empty,
        ' after ReleaseCtlError has cleared any earlier mark on the date combo.
        Dim oColl As New Collection

        'エラークリア
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)

        If Trim(cboSyoriDate.Text) = String.Empty Then
            ' The error text goes into the control's Tag and is built from the date label's
            ' caption.
            cboSyoriDate.Tag = lblSyoriDate.Text & "を指定して下さい"
            Call oColl.Add(cboSyoriDate)
        End If

        Call ITZ99Z.p_ITZ09C.SetCtlError(oColl)
        'コレクションの最終カウントが "0"のままだったら何もコントロールが追加されていない  つまり「エラーなし」
        If oColl.Count = 0 Then
            Return True
        Else
            'エラーあり

            Return False
        End If

    End Function

    ''' <summary>
    ''' Fills the date combo with distinct scheduled delivery dates and the store combo with
    ''' distinct store codes and names, both limited to the current chain and vendor, undeleted
    ''' slips with DNH_SHK_DT set, and a nonzero scheduled date.
    ''' </summary>
    Private Sub LPblnSetcboDate()
        '/**************************************************************************************/
        '/* 機能説明                                                                           */
        '/* 納品予定日・店舗 コンボボックスに表示する内容を登録する。
        '/**************************************************************************************/
        Dim strSQL As String
        ' strSQL starts as Nothing, which concatenates as an empty string; Mid splits the
        ' eight-digit date into year, month and day joined by slashes, and LPblnCreateDS later
        ' parses that text back with CDate.
        strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf

        strSQL = strSQL & " FROM ITTDNH " & vbCrLf


        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        ' Leaving out zero dates keeps the Mid split from producing an empty date entry.
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT <> 0 " & vbCrLf

        Dim wrkData() As Object

        Call ITZ99Z.p_ITZ09G.GetCboString(wrkData, 0, strSQL, True)
        ' If the query returns no dates, the existing items are left in place rather than cleared.
        If wrkData.GetLength(0) <> 0 Then
            'コンボボックスクリア
            cboSyoriDate.Items.Clear()

            '変換データ設定
            cboSyoriDate.Items.AddRange(wrkData.Clone)
        End If

        ' strSQL is assigned here, not appended to, so the date query text is discarded.
        strSQL = " SELECT DISTINCT ITTDNH.DNH_MSE_CD ,ITTDNH.DNH_MSE_NM " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf

        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT <> 0 " & vbCrLf

        ' The store list is loaded the same way; if there are no results, the method exits early
        ' and keeps the old store items.
        Call ITZ99Z.p_ITZ09G.GetCboString(wrkData, 1, strSQL, True)
        If wrkData.GetLength(0) = 0 Then Exit Sub

        'コンボボックスクリア
        cboMse.Items.Clear()

        '変換データ設定
        cboMse.Items.AddRange(wrkData.Clone)

    End Sub


#End Region

End Class
