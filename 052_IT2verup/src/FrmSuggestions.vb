' Shows the upgrade notes for every version newer than the installed one and builds a panel of
' per-feature check boxes from the USER_FUNC table, keeping only rows whose chain key is in
' cInfo.HTChain or is empty. The check states live in a FUNCTION table (KEY, REFLECTION_FLAG) in
' the shared cInfo.dsUserFunc. On load, that table is read from the XML at cInfo.userFuncXMLPath
' and merged, or built fresh, before any check box is created, and each check box then writes its
' state back on change. Next stays disabled until the agreement box is ticked. Cancel and window
' close ask for confirmation. SuggestionExist and UserFuncInfoExist apply the same filters without
' touching the UI.
Imports System.ComponentModel
Imports System.IO
Public Class FrmSuggestions

    '/*************************************************************************/
    '/* 機  能  名: バージョンアップ内容＆ユーザ選択機能表示クラス            */
    '/* 機能プログラムＩＤ: FrmSuggestions                                    */
    '/*************************************************************************/
#Region "Fields"

    '共通情報クラス
    Private cInfo As clsCommonInfo
    'インストールされている現在のバージョン
    Private InstVersion As String
    'quateren.mdbファイル相対パス
    Private Const c_QUATEREN_MDB As String = "mdb\quateren.mdb"
    'ユーザ選択機能設定XML相対パス
    Private Const c_USER_FUNC_XML As String = "conf\quateRenFunctional.xml"
#End Region

#Region "コンストラクタ"
    ' 説    明: 初期化処理
    ' 引    数: commInfo As clsCommonInfo   :共通情報クラス
    '         : InstallVer As String        :インストールされている現在のバージョン
    ' 戻 り 値: なし
    Public Sub New(ByVal commInfo As clsCommonInfo, ByVal InstallVer As String)
        '
        ' Windows フォーム デザイナ サポートに必要なメソッド コールです。
        '
        InitializeComponent()

        '共通情報クラス
        cInfo = commInfo
        ' Kept as a string and inserted into DataTable filter expressions, so version ordering is
        ' string ordering, not numeric.
        InstVersion = InstallVer
        'ユーザ選択機能設定XMLのパスを取得する
        cInfo.userFuncXMLPath = Path.Combine(cInfo.InstallDirectory, c_USER_FUNC_XML)
    End Sub
#End Region

#Region "イベント"
    ' 説    明: 画面表示処理
    ' 引    数: sender As System.Object   :イベント発生オブジェクト
    '         : e As System.EventArgs     :イベント引数
    ' 戻 り 値: なし
    Private Sub FrmSuggestions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The helper methods log and rethrow wrapped exceptions, so any failure while building the
        ' screen ends in the catch below, which reports it but leaves the form open.
        Try
            cInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能表示画面ロード開始", False)
            ' Only chkAgree_CheckedChanged turns this back on, so Next cannot be pressed before
            ' the user agrees.
            btnEnter.Enabled = False

            cInfo.WriteLog("バージョンアップ内容情報取得開始", False)
            GetSuggestionsText()
            cInfo.WriteLog("バージョンアップ内容情報取得終了", False)
            ' GetSuggestionsText returns early without writing when there is no newer version, so
            ' an empty box here means nothing was found.
            If txtSuggest.Text = String.Empty Then
                txtSuggest.Text = "今回のバージョンアップ内容はありません。"
                'ログ出力
                cInfo.WriteLog("今回のバージョンアップ内容はありません", False)
            End If

            cInfo.WriteLog("ユーザ設定機能情報取得開始", False)
            ' False covers both "no USER_FUNC data" and "a row failed validation"; re-reading the
            ' table tells them apart, and only the second case (rows present) locks the agreement
            ' box so Next can never be enabled.
            If Not GetUserFuncInfo() Then
                Dim dsFunc As DataSet = cInfo.SetXml.getSuggestInfo
                If dsFunc.Tables.Contains("USER_FUNC") AndAlso dsFunc.Tables("USER_FUNC").Rows.Count > 0 Then
                    ' The feature data is incomplete, so agreement and Next stay unavailable.
                    chkAgree.Enabled = False
                End If
            End If
            cInfo.WriteLog("ユーザ設定機能情報取得終了", False)

            ' The panel can be empty either because no row matched a known chain or because
            ' GetUserFuncInfo returned before creating any controls.
            If pnlUserFunc.Controls.Count = 0 Then
                '件数が０件の場合、メッセージに差し替える
                Dim NoFuncMsg As New Label
                NoFuncMsg.Name = "lbl_NO_FUNC"
                ' Assigning Parent adds the label to pnlUserFunc.Controls, so no explicit
                ' Controls.Add is needed.
                NoFuncMsg.Parent = pnlUserFunc
                NoFuncMsg.Text = "ユーザ選択機能はありません。"
                NoFuncMsg.AutoSize = False
                NoFuncMsg.Left = 10
                NoFuncMsg.Top = 10
                NoFuncMsg.Height = 15
                NoFuncMsg.Width = 410

                'ログ出力
                cInfo.WriteLog("ユーザ選択機能はありません", False)
            End If

            ' A read-only TextBox is drawn with a grey background by default; setting White keeps
            ' it looking like normal text, and SelectionStart 0 keeps the caret at the start of
            ' the notes.
            txtSuggest.ReadOnly = True
            txtSuggest.BackColor = Color.White
            txtSuggest.SelectionStart = 0

            cInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能表示画面ロード終了", False)
        Catch ex As Exception
            'ログ出力
            cInfo.WriteLog("[" & Me.Text & "]画面表示エラー" & _
                            Chr(13) & Chr(10) & ex.Message, True)
            ' Not rethrown: the form still shows with whatever was built before the error.
            MsgBox("[" & Me.Text & "]画面表示エラー" & _
                            Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ' 説    明: 次へボタン押下処理
    ' 引    数: sender As System.Object   :イベント発生オブジェクト
    '         : e As System.EventArgs     :イベント引数
    ' 戻 り 値: なし
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try
            cInfo.WriteLog("次へボタン押下", False)
            ' Setting DialogResult on a modal form closes it; Closing then sees OK and skips the
            ' confirmation.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox("[次へ]ボタンエラー" & _
                            Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ' 説    明: キャンセルボタン
    ' 引    数: sender As System.Object   :イベント発生オブジェクト
    '         : e As System.EventArgs     :イベント引数
    ' 戻 り 値: なし
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' This closes the form, and the confirmation prompt is handled in
            ' FrmSuggestions_Closing rather than here.
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            MsgBox("[キャンセル]ボタンエラー" & _
                            Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ' 説    明: バージョンアップ内容＆ユーザ選択機能表示画面終了済み処理
    ' 引    数: sender As System.Object        :イベント発生オブジェクト
    '         : e As System.ComponentModel.CancelEventArgs   : イベント引数
    ' 戻 り 値: なし
    Private Sub FrmSuggestions_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' A modal form closed with the title-bar button also gets DialogResult Cancel, so this
            ' prompt covers both that and the Cancel button, while OK closes without asking.
            If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
                If MsgBox("バージョンアップツールを終了します。" & _
                        Chr(13) & Chr(10) & _
                        "よろしいですか？", _
                        MsgBoxStyle.OkCancel Or _
                        MsgBoxStyle.Information, _
                        "バージョンアップツール") = MsgBoxResult.Ok Then

                    'ログ出力
                    cInfo.WriteLog("キャンセルボタン押下", False)

                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Else
                    ' Cancelling the close keeps the dialog open so the user can continue.
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            MsgBox("[" & Me.Text & "]画面終了時エラー" & _
                    Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


    ' 説    明: 同意チェックボックスチェック処理
    ' 引    数: sender As System.Object   :イベント発生オブジェクト
    '         : e As System.EventArgs     :イベント引数
    ' 戻 り 値: なし
    Private Sub chkAgree_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAgree.CheckedChanged
        Try
            'ログ出力
            cInfo.WriteLog("許諾チェックボックスチェック", False)
            '次へボタンの有効無効を制御
            btnEnter.Enabled = chkAgree.Checked
        Catch ex As Exception
            cInfo.WriteLog("チェックボックス変更イベントにてエラー" & _
                            Chr(13) & Chr(10) & ex.Message, True)
            MsgBox("チェックボックス変更イベントにてエラー" & _
                            Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
#End Region

#Region "メソッド"
    ' 説    明: バージョンアップ内容情報取得処理
    '       : SUGGESTIONSテーブルから、インストール済みバージョンより後のバージョンの内容を取得する
    ' 引    数: なし
    ' 戻 り 値: 処理状態 Boolean: True;取得成功    False;取得失敗
    Private Function GetSuggestionsText() As Boolean
        Try
            ' getSuggestInfo is the common source for both the SUGGESTIONS and USER_FUNC tables
            ' used throughout this form.
            Dim ds As DataSet = cInfo.SetXml.getSuggestInfo
            Dim dr() As DataRow = Nothing

            Dim Version As String = String.Empty
            Dim VerBef As String = String.Empty
            Dim Suggest As String = String.Empty
            'バージョンアップ内容テーブル情報をセットするの判定
            If Not ds.Tables.Contains("SUGGESTIONS") Then Return False
            If ds.Tables("SUGGESTIONS").Rows.Count = 0 Then Return False

            'バージョンアップ中のバージョン以降の内容を取得
            dr = ds.Tables("SUGGESTIONS").Select("VERSION > '" & InstVersion & "'", "VERSION ASC")
            If dr.Length = 0 Then Return False

            ' Cleared only once at least one row matched.
            txtSuggest.Text = ""
            For Each d As DataRow In dr
                Suggest = GetStringItem(d("TEXT"))
                Version = GetStringItem(d("VERSION"))

                ' Because rows are sorted, a heading is written only when the version changes;
                ' e.g. rows (1.1,A),(1.1,B),(1.2,C) give heading 1.1, A, B, a blank line, heading
                ' 1.2, C.
                If VerBef <> Version Then
                    ' The extra CRLF puts a blank line between version groups but not before the
                    ' first heading.
                    If txtSuggest.Text <> String.Empty Then
                        txtSuggest.Text &= Chr(13) & Chr(10)
                    End If
                    txtSuggest.Text &= "■バージョン " & Version & " 対応内容" & Chr(13) & Chr(10)
                End If

                ' A row with empty TEXT still contributes its version heading but no body line.
                If Suggest <> String.Empty Then
                    txtSuggest.Text &= RepReturnCode(Suggest) & Chr(13) & Chr(10)
                End If

                VerBef = CStr(d("VERSION"))
            Next

            ' The Load handler ignores this result and checks the text box instead.
            Return True
        Catch ex As Exception
            'エラーログ出力
            cInfo.WriteLog("バージョンアップ内容取得時エラー" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("バージョンアップ内容取得時エラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    ' 説    明: 改行コード置換処理
    ' 引    数: str As String    :置換対象文字列
    ' 戻 り 値: Replace対象文字列
    Private Function RepReturnCode(ByVal str As String) As String
        Try
            If str = String.Empty Then Return str
            '文字列中の全ての改行コードを「\n」に変換
            str = Replace(str, Chr(13) & Chr(10), "\n")
            str = Replace(str, Chr(10), "\n")
            str = Replace(str, Chr(13), "\n")
            str = Replace(str, "\n", Chr(13) & Chr(10))
            Return str
        Catch ex As Exception
            'エラーログ出力
            cInfo.WriteLog("改行コード変換時エラー" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("改行コード変換時エラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    ' 説    明: インストール前チェック時の判断に使用
    ' 引    数: なし
    ' 戻 り 値: 処理状態   :
    Public Function SuggestionExist() As Boolean
        ' Uses the same table checks and version filter as GetSuggestionsText, so True means the
        ' form would display at least one version section.
        Try
            Dim ds As DataSet = cInfo.SetXml.getSuggestInfo
            '存在しない場合、FALSEを返す
            If Not ds.Tables.Contains("SUGGESTIONS") Then Return False
            'レコードが存在しない場合、FALSEを返す
            If ds.Tables("SUGGESTIONS").Rows.Count = 0 Then Return False
            'バージョンアップ対象データが存在しない場合、FALSEを返す
            If ds.Tables("SUGGESTIONS").Select("VERSION > '" & InstVersion & "'", "VERSION").Length = 0 Then Return False
            Return True
        Catch ex As Exception
            'エラーログ出力
            cInfo.WriteLog("バージョンアップ内容有無判定エラー" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("バージョンアップ内容有無判定エラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    ' 説    明: ユーザ選択機能情報取得処理
    ' 引    数: なし
    ' 戻 り 値: 処理状態 Boolean: True;取得成功    False;取得失敗
    Private Function GetUserFuncInfo() As Boolean
        Try
            Dim ds As DataSet = cInfo.SetXml.getSuggestInfo
            Dim dr() As DataRow = Nothing

            Dim KeyVer As String = String.Empty
            Dim KeyBef As String = String.Empty
            Dim KeyChain As String = String.Empty
            Dim ChainName As String = String.Empty
            Dim msg As String = String.Empty
            'フラグ用のI
            Dim flgI As Integer = 1
            ' Passed ByRef so each setUserFuncInfo call leaves the top coordinate for the next
            ' feature block here.
            Dim PosTop As Integer = 0

            Dim strSort As String = String.Empty
            Dim xmlPath As String = Path.Combine(cInfo.InstallDirectory, c_USER_FUNC_XML)


            'ユーザ選択機能テーブル情報をセットするの判定
            If Not ds.Tables.Contains("USER_FUNC") Then Return False
            If ds.Tables("USER_FUNC").Rows.Count = 0 Then Return False

            'ユーザ選択機能の並び順序を取得する
            strSort = getUserFuncSort(ds.Tables("USER_FUNC"))
            'ユーザ選択機能を並び順序で取得
            dr = ds.Tables("USER_FUNC").Select(String.Empty, strSort)

            'ユーザ選択機能設定データセットの作成
            If IO.File.Exists(cInfo.userFuncXMLPath) Then
                'XMLファイルが存在する場合、データセットを読み込み
                cInfo.dsUserFunc = New DataSet
                ' ReadXml infers the tables from the file; makeUserFuncDs expects a FUNCTION table
                ' in it, and a missing one raises an error that lands in the catch below.
                cInfo.dsUserFunc.ReadXml(cInfo.userFuncXMLPath)

                If Not makeUserFuncDs(dr) Then
                    'データセット作成失敗の場合、[False]を返す
                    Return False
                End If
            Else
                'XMLファイルがない場合、データセットを作成
                If Not createUserFuncDs(dr) Then
                    'データセット作成失敗の場合、[False]を返す
                    Return False
                End If
            End If


            'ユーザ選択機能情報をクリア
            msg = String.Empty

            'ユーザ選択機能情報を取得
            For Each d As DataRow In dr
                'Keyに該当チェーン名を取得
                KeyChain = getUserFuncColInfo(d, "FUNC_CHAIN")
                'ログインマスタに該当チェーン
                If cInfo.HTChain.ContainsKey(KeyChain) = True OrElse KeyChain = String.Empty Then
                    If KeyChain = String.Empty Then
                        ChainName = "チェーン共通"
                    Else
                        ChainName = CStr(cInfo.HTChain(KeyChain))
                    End If

                    'ユーザ選択機能情報１
                    msg = RepReturnCode(getUserFuncColInfo(d, "FUNC_TITLE"))

                    'ユーザ選択機能情報２
                    Dim strMsgDetail As String = RepReturnCode(getUserFuncColInfo(d, ("FUNC_COMMENT")))
                    'キー情報
                    Dim userFuncKey As String = getUserFuncColInfo(d, "FUNC_KEY")
                    ' These checks run while controls are being added, so a bad row returns False
                    ' with earlier features already on the panel, and the Load handler then locks
                    ' the agreement box.
                    If userFuncKey = String.Empty Then
                        MsgBox("機能のキー名が設定されていない項目が存在します。[FUNC_KEY]" & vbCrLf & _
                               "処理を終了します。", MsgBoxStyle.Exclamation, "バージョンアップツール")
                        Return False
                    End If
                    If msg = String.Empty Then
                        MsgBox("機能概要（機能タイトル）が設定されていない項目が存在します。[FUNC_TITLE]" & vbCrLf & _
                               "処理を終了します。", MsgBoxStyle.Exclamation, "バージョンアップツール")
                        Return False
                    End If

                    'ユーザ選択画面にて設定
                    setUserFuncInfo(flgI, msg, ChainName, strMsgDetail, userFuncKey, PosTop)

                    'ユーザ選択機能の番号設定
                    flgI = flgI + 1

                End If
            Next d

            Return True

        Catch ex As Exception
            'エラーログ出力
            cInfo.WriteLog("ユーザ選択機能取得時エラー" & Chr(13) & Chr(10) & ex.Message, True)
            ' Wrapped and rethrown so the Load handler reports one message; the original stack
            ' trace is not kept.
            Throw New Exception("ユーザ選択機能取得時エラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    ' 説    明: ユーザー選択機能情報の画面設定
    ' 引    数: cntLoop As Integer            : ループカウント
    '         : strMsg1 As String             : 機能用メッセージ
    '         : strMsg2 As String             : チェーン用メッセージ
    '         : strMsg3 As String             : 詳細機能用メッセージ
    '         : userFuncKey As String         : 機能キー
    '         : Byref TopPos As Integer       :位置
    ' 戻 り 値: なし
    Private Sub setUserFuncInfo(ByVal cntLoop As Integer, ByVal strMsg1 As String, ByVal strMsg2 As String, ByVal strMsg3 As String, ByVal userFuncKey As String, ByRef TopPos As Integer)
        Try
            'キャプション１：該当機能概要情報の上座標
            Dim capFuncTop As Integer = 0
            'チェックボックスの上座標
            Dim ChkTop As Integer = 0
            'チェックボックスの左座標
            Const ChkLeft As Integer = 10
            '機能概要タイトルの左座標
            Const TitleLeft As Integer = 50
            'チェーン用タイトルの左座標
            Const TitleChain As Integer = 70
            'ユーザ選択機能文字列の左座標
            Const FuncLeft As Integer = 120
            '機能概要の幅
            Const FuncWidth As Integer = 410
            'チェック処理コメント１文字列高さ
            Dim chkMsg1Height As Integer = 0
            'チェック処理コメント２文字列高さ
            Dim chkMsg3Height As Integer = 0

            'ユーザー選択機能関連コントロールインスタンス生成
            Dim chk As New System.Windows.Forms.CheckBox
            Dim lblFunc As New System.Windows.Forms.Label
            Dim lblChain As New System.Windows.Forms.Label
            Dim lblDetail As New System.Windows.Forms.Label
            Dim capFunc As New System.Windows.Forms.Label
            Dim capChain As New System.Windows.Forms.Label
            Dim capFuncDetail As New System.Windows.Forms.Label
            Dim capBorder As New System.Windows.Forms.Label

            ' The first feature uses fixed coordinates; later ones start at the TopPos left by the
            ' previous call, with the check box 5 px above the title to line up with its text.
            If cntLoop = 1 Then
                'ユーザ選択機能の最初の表示座標
                ChkTop = 6
                '機能概要タイトルの最初の表示座標
                capFuncTop = 10
            Else
                ChkTop = TopPos - 5
                capFuncTop = TopPos
            End If

            'チェックボックスのコントロール作成
            chk.Name = "chk_" & cntLoop
            chk.Parent = Me.pnlUserFunc
            chk.Text = ""
            chk.Left = ChkLeft
            chk.Top = ChkTop
            chk.Width = 10
            chk.Tag = userFuncKey
            chk.Cursor = Cursors.Hand
            ' The saved state is applied before the handler is attached, so this assignment does
            ' not trigger chkUserFunc_CheckedChanged and write the same value back.
            chk.Checked = getUserFuncReflection(userFuncKey)

            'イベント追加
            AddHandler chk.CheckedChanged, AddressOf chkUserFunc_CheckedChanged

            'ユーザ選択機能文字列の高さを測る
            getStringSize(capFunc, strMsg1, FuncWidth, chkMsg1Height)

            'ユーザ選択機能文字列２の高さを測る
            getStringSize(capFuncDetail, strMsg3, FuncWidth, chkMsg3Height)

            '機能概要タイトルのコントロール
            lblFunc.Name = "lbl_Func_" & cntLoop
            lblFunc.Parent = Me.pnlUserFunc
            lblFunc.Text = "機能概要："
            lblFunc.AutoSize = False
            lblFunc.Left = TitleLeft
            lblFunc.Top = capFuncTop
            lblFunc.Height = 15
            lblFunc.Width = 70

            'チェーン用タイトルのコントロール
            lblChain.Name = "lbl_Chain_" & cntLoop
            lblChain.Parent = Me.pnlUserFunc
            lblChain.Text = "チェーン名："
            lblChain.AutoSize = False
            lblChain.Left = TitleLeft
            ' Vertical layout, e.g. capFuncTop 10 and title height 15 put the chain caption at 27,
            ' the detail text at 27+15+1 = 43, and, with a 30 px detail, the border at 43+30+5 =
            ' 78 and the next TopPos at 43+30+20 = 93.
            lblChain.Top = capFuncTop + chkMsg1Height + 1
            lblChain.Height = 15
            lblChain.Width = 70

            '機能詳細のコントロール
            lblDetail.Name = "lbl_Detail_" & cntLoop
            lblDetail.Parent = Me.pnlUserFunc
            lblDetail.Text = "機能詳細："
            lblDetail.AutoSize = False
            lblDetail.Left = TitleLeft
            lblDetail.Top = capFuncTop + chkMsg1Height + 18
            lblDetail.Height = 15
            lblDetail.Width = 70

            'ユーザ選択機能文字列のコントロール
            capFunc.Name = "lbl_1_" & cntLoop
            capFunc.Parent = Me.pnlUserFunc
            capFunc.Text = strMsg1
            capFunc.AutoSize = False
            capFunc.Left = FuncLeft
            capFunc.Top = capFuncTop
            capFunc.Height = chkMsg1Height
            capFunc.Width = FuncWidth

            'チェーン文字列のコントロール
            capChain.Name = "lbl_2_" & cntLoop
            capChain.Parent = Me.pnlUserFunc
            capChain.Text = strMsg2
            capChain.AutoSize = False
            capChain.Left = FuncLeft
            capChain.Top = capFuncTop + chkMsg1Height + 2
            capChain.Height = 15
            capChain.Width = FuncWidth

            'ユーザ選択機能文字列のコントロール
            capFuncDetail.Name = "lbl_3_" & cntLoop
            capFuncDetail.Parent = Me.pnlUserFunc
            capFuncDetail.Text = strMsg3
            capFuncDetail.AutoSize = False
            capFuncDetail.Left = FuncLeft
            capFuncDetail.Top = capChain.Top + capChain.Height + 1
            capFuncDetail.Height = chkMsg3Height
            capFuncDetail.Width = FuncWidth

            '境界線設定
            capBorder.Name = "lbl_Border_" & cntLoop
            capBorder.Parent = Me.pnlUserFunc
            capBorder.AutoSize = False
            capBorder.Left = 0
            capBorder.Top = capFuncDetail.Top + capFuncDetail.Height + 5
            capBorder.Height = 1
            capBorder.Width = 530
            ' A 1 px high label with a single border is drawn as a horizontal separator under each
            ' feature.
            capBorder.BorderStyle = BorderStyle.FixedSingle

            '各コントロールイベント追加
            AddHandler lblFunc.Click, AddressOf pnlUserFuncForcus
            AddHandler lblChain.Click, AddressOf pnlUserFuncForcus
            AddHandler lblDetail.Click, AddressOf pnlUserFuncForcus
            AddHandler capFunc.Click, AddressOf pnlUserFuncForcus
            AddHandler capChain.Click, AddressOf pnlUserFuncForcus
            AddHandler capFuncDetail.Click, AddressOf pnlUserFuncForcus
            AddHandler capBorder.Click, AddressOf pnlUserFuncForcus

            'ユーザ選択機能画面に次の情報を設定する座標を設定する
            TopPos = capFuncDetail.Top + capFuncDetail.Height + 20

        Catch ex As Exception
            'エラーログ出力
            cInfo.WriteLog("ユーザ選択機能画面設定時エラー" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("ユーザ選択機能画面設定時エラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Sub

    ' 説    明: ラベルの高さを取得する
    ' 引    数: ctrl As Control    : 計測対象コントロール
    '         : strMsg As String   : 計測対象文字列
    '         : defCommentWidth As Integer     :ラベル幅
    '         : Byref lblHeight As Integer     : ラベル高さ
    ' 戻 り 値: なし
    Private Sub getStringSize(ByVal ctrl As Control, ByVal strMsg As String, ByVal defCommentWidth As Integer, ByRef lblHeight As Integer)
        Try
            Dim g As Graphics = ctrl.CreateGraphics()
            ' The measuring font is built from Control.DefaultFont, which labels created in
            ' setUserFuncInfo are not given explicitly.
            Dim font As New Drawing.Font(Control.DefaultFont, CType(CInt(Control.DefaultFont.Size), FontStyle))
            Dim sf As New System.Drawing.StringFormat
            g.DrawString(strMsg, font, Brushes.Black, 0, 0, sf)
            ' Giving a maximum width makes MeasureString wrap the text and return the total height
            ' of all wrapped lines.
            Dim sz As System.Drawing.SizeF = g.MeasureString(strMsg, font, defCommentWidth, sf)
            lblHeight = CInt(sz.Height)

            ' 15 px is the fixed single-line label height used by setUserFuncInfo, so short or
            ' empty text never gets a shorter label; e.g. a measured 13.2 becomes 15.
            If lblHeight < 15 Then
                lblHeight = 15
            End If

            sz = Nothing
            ' Graphics, Font and StringFormat hold GDI resources, so they are disposed explicitly
            ' rather than left to finalization.
            sf.Dispose()
            font.Dispose()
            g.Dispose()
            sf = Nothing
            font = Nothing

        Catch ex As Exception
            'エラーログ出力
            cInfo.WriteLog("ラベル高さ計測時エラー：getStringSize" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("ラベル高さ計測時エラー：getStringSize" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Sub

    ' 説    明: ユーザ選択機能情報のカラム値を取得する
    ' 引    数: dr As DataRow         : 取得対象データ行
    '         : colName As String   : 取得対象のカラム名
    ' 戻 り 値: カラム値
    Private Function getUserFuncColInfo(ByVal dr As DataRow, ByVal colName As String) As String
        Try
            ' A missing column reads as empty, so an absent FUNC_CHAIN makes every row count as
            ' common to all chains and an absent FUNC_KEY or FUNC_TITLE fails validation.
            If Not dr.Table.Columns.Contains(colName) Then
                Return String.Empty
            End If

            ' DBNull also becomes an empty string through GetStringItem.
            Return GetStringItem(dr(colName))
        Catch ex As Exception
            'エラーログ出力
            cInfo.WriteLog("ユーザ設定機能情報カラム値取得時エラー：getUserFuncColInfo" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("ユーザ設定機能情報カラム値取得時エラー：getUserFuncColInfo" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    ' 説    明: ユーザ設定機能の並び順序を取得する
    ' 引    数: dt As DataTable: 設定機能を格納するデータテーブル
    ' 戻 り 値: ユーザ設定機能の表示順序
    Private Function getUserFuncSort(ByVal dt As DataTable) As String
        Try
            Dim ret As String = String.Empty

            '[FUNC_CHAIN]カラムが存在する場合
            If dt.Columns.Contains("FUNC_CHAIN") Then
                ' Chain is the primary key of the sort and version the secondary, e.g. both
                ' columns give "FUNC_CHAIN ASC, FUNC_VERSION ASC" and only FUNC_VERSION gives
                ' "FUNC_VERSION ASC".
                ret = "FUNC_CHAIN ASC"
            End If

            '[FUNC_VERSION]カラムが存在する場合
            If dt.Columns.Contains("FUNC_VERSION") Then
                If ret.Equals(String.Empty) Then
                    ret = "FUNC_VERSION ASC"
                Else
                    ret = ret & ", FUNC_VERSION ASC"
                End If
            End If

            Return ret
        Catch ex As Exception
            'エラーログ出力
            cInfo.WriteLog("ユーザ設定機能のソート文字列取得時エラー：getUserFuncSort" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("ユーザ設定機能のソート文字列取得時エラー：getUserFuncSort" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    ' 説    明: インストール前チェック時の判断に使用
    ' 引    数: なし
    ' 戻 り 値: 処理状態   :
    Public Function UserFuncInfoExist() As Boolean
        Try
            Dim ds As DataSet = cInfo.SetXml.getSuggestInfo
            Dim KeyChain As String = String.Empty

            'ユーザ選択機能テーブル情報をセットするの判定
            If Not ds.Tables.Contains("USER_FUNC") Then Return False
            If ds.Tables("USER_FUNC").Rows.Count = 0 Then Return False

            '対象チェーン情報の取得
            For Each row As DataRow In ds.Tables("USER_FUNC").Select(String.Empty)
                'Keyに該当チェーン名を取得
                KeyChain = getUserFuncColInfo(row, "FUNC_CHAIN")
                If cInfo.HTChain.ContainsKey(KeyChain) = True OrElse _
                   KeyChain = String.Empty Then
                    '共通チェーン、または、対象チェーンの場合、[True]
                    Return True
                End If
            Next row

            Return False
        Catch ex As Exception
            'エラーログ出力
            cInfo.WriteLog("ユーザ選択機能情報取得処理エラー: " & _
                            "UserFuncInfoExist" & Chr(13) & Chr(10) & _
                            ex.Message, True)
            ' Unlike the other handlers, the rethrown message also carries the stack trace.
            Throw New Exception("ユーザ選択機能情報取得処理エラー: " & _
                                "UserFuncInfoExist" & Chr(13) & Chr(10) & _
                                ex.Message.ToString() & Chr(13) & Chr(10) & _
                                ex.StackTrace.ToString())
        End Try
    End Function

    ' 説    明: ユーザ選択機能設定データセットの作成
    ' 引    数: DrAry () As DataRow: データ収集対象データ行
    ' 戻 り 値: Boolean: [True]: 成功 / [False]: 失敗
    Private Function createUserFuncDs(ByVal DrAry() As DataRow) As Boolean
        Try
            Dim ChainName As String = String.Empty
            Dim UserFuncKey As String = String.Empty

            'データセットオブジェクトを作成
            cInfo.dsUserFunc = New DataSet("quateRenFunctional")
            '使用区分テーブルを作成
            cInfo.dsUserFunc.Tables.Add("FUNCTION")
            Dim dt As DataTable = cInfo.dsUserFunc.Tables("FUNCTION")
            '機能キーカラムを追加
            dt.Columns.Add(New DataColumn("KEY", GetType(String)))
            '反映フラグカラムを追加
            dt.Columns.Add(New DataColumn("REFLECTION_FLAG", GetType(Boolean)))

            ' The empty-key check runs before the chain check, so a keyless row for a chain not in
            ' HTChain still stops creation.
            For Each d As DataRow In DrAry
                'チェーン名
                ChainName = getUserFuncColInfo(d, "FUNC_CHAIN")

                '機能キー情報
                UserFuncKey = getUserFuncColInfo(d, "FUNC_KEY")

                '機能キーがない場合、処理を中止する
                If UserFuncKey = String.Empty Then
                    MsgBox("機能のキー名が設定されていない項目が存在します。[FUNC_KEY]" & vbCrLf & _
                           "処理を終了します。", MsgBoxStyle.Exclamation, "バージョンアップツール")
                    Return False
                End If

                'ログインマスタに該当チェーン、または、共通チェーンの場合、
                If cInfo.HTChain.ContainsKey(ChainName) = True OrElse ChainName = String.Empty Then
                    Dim dr As DataRow = dt.NewRow
                    'データを設定
                    dr("KEY") = UserFuncKey
                    ' New features default to reflected, which matches getUserFuncReflection's
                    ' default for unknown keys.
                    dr("REFLECTION_FLAG") = True
                    '行を追加
                    dt.Rows.Add(dr)
                End If
            Next

            dt = Nothing

            ' Marks the new rows as unchanged so the set starts with no pending changes.
            cInfo.dsUserFunc.AcceptChanges()

            Return True
        Catch ex As Exception
            cInfo.WriteLog("ユーザ選択機能設定ファイル作成時エラー" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("ユーザ選択機能設定ファイル作成時エラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    ' 説    明: ユーザ選択機能設定データセットを作成する
    ' 引    数: DrAry () As DataRow: データ収集対象データ行
    ' 戻 り 値: Boolean: [True]: 成功 / [False]: 失敗
    Private Function makeUserFuncDs(ByVal DrAry() As DataRow) As Boolean
        Try
            Dim ChainName As String = String.Empty
            Dim UserFuncKey As String = String.Empty

            '使用区分テーブルを取得
            Dim dt As DataTable = cInfo.dsUserFunc.Tables("FUNCTION")

            ' Unlike createUserFuncDs, existing keys are detected here, so saved flags survive and
            ' only new keys are added as True; keys in the file with no USER_FUNC row are left as
            ' they are.
            For Each d As DataRow In DrAry
                'チェーン名
                ChainName = getUserFuncColInfo(d, "FUNC_CHAIN")

                '機能キー情報
                UserFuncKey = getUserFuncColInfo(d, "FUNC_KEY")

                '機能キーがない場合、処理を中止する
                If UserFuncKey = String.Empty Then
                    MsgBox("機能のキー名が設定されていない項目が存在します。[FUNC_KEY]" & vbCrLf & _
                           "処理を終了します。", MsgBoxStyle.Exclamation, "バージョンアップツール")
                    Return False
                End If


                'ログインマスタに該当チェーン、または、共通チェーンの場合、
                If cInfo.HTChain.ContainsKey(ChainName) = True OrElse ChainName = String.Empty Then

                    '同一キーがない場合、ユーザ選択機能情報を追加
                    If dt.Select("KEY = '" & UserFuncKey & "'").Length = 0 Then
                        Dim dr As DataRow = dt.NewRow
                        'データを設定
                        dr("KEY") = UserFuncKey
                        dr("REFLECTION_FLAG") = True
                        '行を追加
                        dt.Rows.Add(dr)
                    End If
                End If
            Next

            ' Commits the merged rows so they show as unchanged, like a freshly read file.
            dt.AcceptChanges()
            dt = Nothing

            Return True
        Catch ex As Exception
            cInfo.WriteLog("ユーザ選択機能設定データセット作成時エラー" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("ユーザ選択機能設定データセット作成時エラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    ' 説    明: ユーザ設定機能の反映フラグを設定する
    ' 引    数: key As String       : 反映フラグ設定対象機能キー
    '         : flag As Boolean     : 設定値
    ' 戻 り 値: なし
    Private Sub setUserFuncReflection(ByVal key As String, ByVal flag As Boolean)
        Try
            Dim dr() As DataRow = Nothing

            '指定キーデータを取得
            dr = cInfo.dsUserFunc.Tables("FUNCTION").Select("KEY = '" & key & "'")

            '該当データがない場合、処理を終了する
            If dr.Length = 0 Then
                Return
            End If

            'フラグ設定
            dr(0)("REFLECTION_FLAG") = flag

            ' Every check-box change is committed immediately, so the set never holds pending row
            ' states.
            cInfo.dsUserFunc.AcceptChanges()

        Catch ex As Exception
            cInfo.WriteLog("ユーザ設定機能反映フラグ設定エラー" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("ユーザ設定機能反映フラグ設定エラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Sub

    ' 説    明: ユーザ設定機能の反映フラグを取得する
    ' 引    数: key As String: 反映フラグ取得対象機能キー
    ' 戻 り 値: Boolean: [True]: 反映する    [False]: 反映しない
    Private Function getUserFuncReflection(ByVal key As String) As Boolean
        Try
            Dim dr() As DataRow = Nothing

            '指定キーデータを取得
            dr = cInfo.dsUserFunc.Tables("FUNCTION").Select("KEY = '" & key & "'")

            '該当データがない場合、処理を終了する
            If dr.Length = 0 Then
                ' Features missing from the settings table show as checked, the same default new
                ' rows receive.
                Return True
            End If

            ' Stored values such as True or "False" parse normally; anything unparsable reads as
            ' False through GetBoolItem.
            Return GetBoolItem(dr(0)("REFLECTION_FLAG"))
        Catch ex As Exception
            cInfo.WriteLog("ユーザ設定機能反映フラグ値取得エラー" & Chr(13) & Chr(10) & ex.Message, True)
            Throw New Exception("ユーザ設定機能反映フラグ値取得エラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    ' 説    明: ユーザー選択機能情報の反映フラグ変更イベント
    ' 引    数: sender As System.Object   :イベント発生オブジェクト
    '         : e As System.EventArgs     :イベント引数
    ' 戻 り 値: なし
    Private Sub chkUserFunc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim chk As CheckBox = CType(sender, CheckBox)
            ' Tag holds the feature key assigned in setUserFuncInfo, linking the check box to its
            ' FUNCTION row.
            Dim key As String = GetStringItem(chk.Tag)
            setUserFuncReflection(key, chk.Checked)
        Catch ex As Exception
            cInfo.WriteLog("チェックボックス変更イベントにてエラー" & _
                            Chr(13) & Chr(10) & ex.Message, True)
            MsgBox("チェックボックス変更イベントにてエラー" & _
                            Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ' 説    明: ユーザー選択機能欄へのフォーカス設定
    ' 引    数: sender As System.Object   :イベント発生オブジェクト
    '         : e As System.EventArgs     :イベント引数
    ' 戻 り 値: なし
    Private Sub pnlUserFuncForcus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlUserFunc.Click
        Try
            ' Errors while moving focus are deliberately swallowed; the click simply has no
            ' effect.
            pnlUserFunc.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ' 説    明: 入力された値を文字列に整形する
    '         : Nothing;DBNullからStringに変換時エラーになるため空白に変換
    ' 引    数: obj As Object   :データが入っているオブジェクト
    ' 戻 り 値: str As String   :文字列データ
    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            ' Nothing is not DBNull, so obj.ToString throws and the catch below returns an empty
            ' string as well.
            If IsDBNull(obj) Then
                Return String.Empty
            Else
                Return obj.ToString
            End If
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ' 説    明: 入力された値をブール値に整形する
    '         : 文字列に変換後、ブール値に変換；変換できない場合、False
    ' 引    数: obj As Object   :データが入っているオブジェクト
    ' 戻 り 値: blnFlag As Boolean   :ブール値データ
    Private Function GetBoolItem(ByVal obj As Object) As Boolean
        Try
            If IsDBNull(obj) Then
                Return False
            Else
                ' Boolean.Parse accepts "True"/"False" in any case; e.g. "1" throws
                ' FormatException and the catch returns False.
                Return Boolean.Parse(CStr(obj))
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region


End Class
