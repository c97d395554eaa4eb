' A form hosts a browser control that opens a web page built from settings and caller data. OnLoad
' reads the ClsITX033 configuration table through ITZ99Z.p_ITZ09E and chooses a base address. It
' then appends a query string made of chain code, vendor code, the date set through newDate, the
' version number and a random number, and navigates there. Toolbar buttons drive browser
' navigation and printing by their position. Five menu items set exclusive zoom levels. OnClosed
' drops the configuration data that OnLoad loaded, using the same three keys.
Imports ITZP


'----------------------------------------------------------------------
' 機能      : お知らせ・アップデート情報ＨＰのメーカーホームページを
'             表示するブラウザービュークラス
'----------------------------------------------------------------------

Partial Public Class ClsITX033
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Holds the shared object that supplies configuration access and the codes used in the URL.
    ''' The parameterless constructor creates its own instance with False; the other constructor
    ''' keeps the caller's instance instead.
    ''' </summary>
    Public ITZ99Z As ClsITZ99Z

    '引数なしコンストラクタ
    Public Sub New()
        MyBase.New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加してください。
        ITZ99Z = New ClsITZ99Z(False)
    End Sub

    '引数ありコンストラクタ
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z)
        ' Stores the reference passed by the caller, so both this form and the caller work on the
        ' same ClsITZ99Z object.
        MyBase.New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加してください。
        Me.ITZ99Z = paraITZ99Z
    End Sub

#End Region


#Region " メンバ変数定義 "

    Private strCookieFolder As String = String.Empty            'クッキーフォルダー

    ''' <summary>
    ''' Filled in OnLoad. It is used with the query string for the first page, and on its own by the
    ''' Home button.
    ''' </summary>
    Private strHomeAddress As String = String.Empty             'ホームページアドレス

    ''' <summary>
    ''' OnLoad is the only place this is read, so newDate must be set before the form is shown for
    ''' INFO_DATE to carry a value.
    ''' </summary>
    Private strNewDate As String = String.Empty                 '最終更新日付

#End Region


#Region " プロパティ（書込み専用） "

    '----------------------------------------------------------------------
    '機能 : 最終更新日付
    '備考 : 最終更新日付を変更するプロパティ
    '----------------------------------------------------------------------
    Public WriteOnly Property newDate() As String
        Set(ByVal Value As String)
            strNewDate = Value
        End Set
    End Property

#End Region


#Region " フォームイベント "

    '----------------------------------------------------------------------
    '機能 : オンロード
    '引数 : なし
    '戻値 : なし
    '備考 : 画面起動時処理、各項目の設定等を行う
    '----------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim drItxFile As DataRow()                                  'ＩＴＸファイルのデータロー
        Dim strURL As String = String.Empty                         '接続先ホームページアドレス

        With ITZ99Z.p_ITZ09E

            '設定ファイルの読込
            If .GetConfFile("ITXP", "ITX03", "ClsITX033") Then

                ' The table setup and every lookup below run only when GetConfFile succeeds.
                ' Otherwise all three fields keep their empty defaults.
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("ClsITX033"))

                'クッキーフォルダーを取得
                If .GetConfInfo("COOKIE", .p_dsModConf.Tables("ClsITX033"), drItxFile) Then
                    ' Each successful lookup leaves its matching rows in drItxFile, and only the
                    ' VALUE column of the first row is taken.
                    strCookieFolder = CStr(drItxFile(0)("VALUE"))
                End If

                '接続先コードからアドレス取得を試みる
                If .GetConfInfo("ADDRESS", ITZ99Z.p_strVenderCD, .p_dsModConf.Tables("ClsITX033"), drItxFile) Then

                    ' An ADDRESS entry keyed by the current vendor code takes priority over the
                    ' general one.
                    strHomeAddress = CStr(drItxFile(0)("VALUE"))

                Else

                    '接続先アドレスを取得
                    If .GetConfInfo("ADDRESS", String.Empty, .p_dsModConf.Tables("ClsITX033"), drItxFile) Then

                        ' This is the fallback ADDRESS entry with an empty key, read only when no
                        ' vendor-specific entry exists. If neither entry is found, strHomeAddress
                        ' stays empty and Navigate receives only the query string.
                        strHomeAddress = CStr(drItxFile(0)("VALUE"))

                    End If

                End If
            End If
        End With

        'パラメータを付加して接続先ホームページを表示
        strURL &= "?"
        ' Values are appended as they stand, without encoding. For example, chain "C1", vendor
        ' "V9", date "20240101" and version "1.2.3" give
        ' "?SYA_CODE=C1&TORI_CODE=V9&INFO_DATE=20240101&VERSION=123&R=" followed by a random
        ' number.
        strURL = strURL & "SYA_CODE=" & ITZ99Z.p_strChainCD
        strURL &= "&"
        strURL = strURL & "TORI_CODE=" & ITZ99Z.p_strVenderCD
        strURL &= "&"
        strURL = strURL & "INFO_DATE=" & strNewDate
        strURL &= "&"
        ' Dots are removed, so "1.2.3" becomes "123".
        strURL = strURL & "VERSION=" & ITZ99Z.p_strVerNo.Replace(".", "")
        strURL &= "&"
        ' Each load creates a new Random and appends its next non-negative Integer, so the URL
        ' differs from one load to the next.
        strURL = strURL & "R=" & CStr(New Random().Next())

        ' The address and query string are joined directly. The stored address is therefore
        ' expected to be the part that comes before the "?".
        Me.AxWebBrowser1.Navigate(strHomeAddress & strURL)
    End Sub


    '----------------------------------------------------------------------
    '機能 : クローズ　（オーバーライド）
    '引数 : e As System.EventArgs
    '戻値 : なし
    '備考 : 終了時処理
    '----------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' The same three keys used by GetConfFile in OnLoad release that configuration. This runs
        ' before the base class raises Closed.
        Me.ITZ99Z.p_ITZ09E.DropConfData("ITXP", "ITX03", "ClsITX033")
        MyBase.OnClosed(e)
    End Sub

    '----------------------------------------------------------------------
    '機能 : クロージング　（オーバーライド）
    '引数 : e As System.ComponentModel.CancelEventArgs
    '戻値 : なし
    '備考 : 閉じる処理中の処理
    '----------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '----------------------------------------------------------------------
    '機能 : 各ボタン処理
    '引数 : sender As System.Object, e As System.Windows.Forms. _
    '                ToolBarButtonClickEventArgs
    '戻り値 : なし
    '備考 : ボタンごとの処理
    '----------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                         Handles ctlToolBar.ButtonClick

        Dim idx As Integer

        ' The action is chosen by the button's position in the Buttons collection, not by the
        ' button object itself. Positions not listed below, such as 1 or 7 to 9, do nothing, and
        ' reordering the toolbar changes which action each button runs.
        idx = Me.ctlToolBar.Buttons.IndexOf(e.Button)

        Select Case idx
            Case 0          '閉じる
                Me.Close()
            Case 2          '戻る
                'ホームページへのリンクがない状態で押下すると、
                'エラーが出るため、出ないようトラップをしかける
                Try
                    Me.AxWebBrowser1.GoBack()
                Catch
                End Try
            Case 3          '進む
                'ホームページへのリンクがない状態で押下すると、
                'エラーが出るため、出ないようトラップをしかける
                Try
                    Me.AxWebBrowser1.GoForward()
                Catch
                End Try
            Case 4          '中止
                Me.AxWebBrowser1.Stop()
            Case 5          '更新
                Me.AxWebBrowser1.Refresh2()
            Case 6          'ホーム
                ' Opens the bare configured address, so this request carries none of the
                ' parameters added in OnLoad.
                Me.AxWebBrowser1.Navigate(Me.strHomeAddress)
            Case 10      'プレビュー
                ' The DONTPROMPTUSER option opens the preview without asking the user first.
                Me.AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_PRINTPREVIEW, _
                                        SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 3, Nothing)
            Case 11      '印刷
                ' Prints the current page with the same options as the preview, so no print dialog
                ' is requested.
                Me.AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_PRINT, _
                                        SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 3, Nothing)
        End Select

    End Sub

    '----------------------------------------------------------------------
    '機能 : 拡大メニュー（最大）メニュー押下時処理
    '引数 : sender As System.Object
    '       e As System.EventArgs
    '戻値 : なし
    '備考 : ［拡大］-［最大］が押下された場合の処理
    '----------------------------------------------------------------------
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles MenuItem1.Click

        ' The five zoom handlers keep exactly one menu item checked. The levels passed are
        ' MenuItem1 = 4, MenuItem2 = 3, MenuItem3 = 2, MenuItem4 = 1 and MenuItem5 = 0.
        Me.MenuItem1.Checked = True
        Me.MenuItem2.Checked = False
        Me.MenuItem3.Checked = False
        Me.MenuItem4.Checked = False
        Me.MenuItem5.Checked = False

        'ズーム機能は「19」、値が大きいほど大きく表示
        Me.AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_ZOOM, _
                                SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 4, Nothing)

        ' Repaints the form after the zoom command has been sent.
        Me.Refresh()
    End Sub

    '----------------------------------------------------------------------
    '機能 : 拡大メニュー（大）メニュー押下時処理
    '引数 : sender As System.Object
    '       e As System.EventArgs
    '戻値 : なし
    '備考 : ［拡大］-［大］が押下された場合の処理
    '----------------------------------------------------------------------
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles MenuItem2.Click

        ' Sets the check mark for the level-3 zoom and clears the other four.
        Me.MenuItem2.Checked = True
        Me.MenuItem1.Checked = False
        Me.MenuItem3.Checked = False
        Me.MenuItem4.Checked = False
        Me.MenuItem5.Checked = False

        'ズーム機能は「19」、値が大きいほど大きく表示
        Me.AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_ZOOM, _
                                SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 3, Nothing)

        Me.Refresh()
    End Sub

    '----------------------------------------------------------------------
    '機能 : 拡大メニュー（中）メニュー押下時処理
    '引数 : sender As System.Object
    '       e As System.EventArgs
    '戻値 : なし
    '備考 : ［拡大］-［中］が押下された場合の処理
    '----------------------------------------------------------------------
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles MenuItem3.Click

        ' Sets the check mark for the level-2 zoom and clears the other four.
        Me.MenuItem3.Checked = True
        Me.MenuItem1.Checked = False
        Me.MenuItem2.Checked = False
        Me.MenuItem4.Checked = False
        Me.MenuItem5.Checked = False

        'ズーム機能は「19」、値が大きいほど大きく表示
        Me.AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_ZOOM, _
                                SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 2, Nothing)

        Me.Refresh()
    End Sub

    '----------------------------------------------------------------------
    '機能 : 拡大メニュー（小）メニュー押下時処理
    '引数 : sender As System.Object
    '       e As System.EventArgs
    '戻値 : なし
    '備考 : ［拡大］-［小］が押下された場合の処理
    '----------------------------------------------------------------------
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles MenuItem4.Click

        ' Sets the check mark for the level-1 zoom and clears the other four.
        Me.MenuItem4.Checked = True
        Me.MenuItem1.Checked = False
        Me.MenuItem2.Checked = False
        Me.MenuItem3.Checked = False
        Me.MenuItem5.Checked = False

        'ズーム機能は「19」、値が大きいほど大きく表示
        Me.AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_ZOOM, _
                                SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 1, Nothing)

        Me.Refresh()
    End Sub

    '----------------------------------------------------------------------
    '機能 : 拡大メニュー（最小）メニュー押下時処理
    '引数 : sender As System.Object
    '       e As System.EventArgs
    '戻値 : なし
    '備考 : ［拡大］-［最小］が押下された場合の処理
    '----------------------------------------------------------------------
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles MenuItem5.Click

        ' Clears the other four check marks before setting this one, so the result matches the
        ' other handlers. It then passes the lowest level, 0.
        Me.MenuItem1.Checked = False
        Me.MenuItem2.Checked = False
        Me.MenuItem3.Checked = False
        Me.MenuItem4.Checked = False
        Me.MenuItem5.Checked = True

        'ズーム機能は「19」、値が大きいほど大きく表示
        Me.AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_ZOOM, _
                                SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 0, Nothing)

    End Sub

#End Region


End Class
