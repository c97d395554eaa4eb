' Shows web pages in an embedded browser control inside a form. On load it reads this form's
' settings through the ITZ09E object held by ITZ99Z, picks a home address and navigates there. A
' vendor-specific address is preferred over the common one. Toolbar buttons drive back, forward,
' stop, refresh, home, preview and print. Context menu items set the page zoom and keep one item
' checked. Settings loaded in OnLoad are released in OnClosed, so the two calls stay paired.
Imports System.ComponentModel
Imports SHDocVw

Public Class ClsITX032
    ''' <summary>
    ''' Its p_ITZ09E supplies the configuration calls, and its p_strVenderCD selects the
    ''' vendor-specific home address.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    Private strCookieFolder As String = String.Empty
    ''' <summary>
    ''' Stays empty until OnLoad finds an ADDRESS setting; both the first navigation and the home
    ''' button use its current value.
    ''' </summary>
    Private strHomeAddress As String = String.Empty

    ''' <summary>
    ''' Creates its own ClsITZ99Z when no caller supplies one.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = New ITZP.ClsITZ99Z(False)
    End Sub

    ''' <summary>
    ''' Takes the caller's ClsITZ99Z instead of creating one, so settings and vendor code come from
    ''' that object.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.ITZ99Z = paraITZ99Z

    End Sub

#Region "システム定型処理"

    ''-- Private Methods --------------

    ' フォーム初期処理
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        '(システムコントロール生成・初期処理)
        Dim clsITZ09E As ITZP.ClsITZ09E = Me.ITZ99Z.p_ITZ09E
        Dim rowsCOOKIE() As DataRow
        Dim rowsADDRESS() As DataRow

        ' Settings are read only if this form's configuration loads; otherwise the address stays
        ' empty and the browser is still asked to navigate to it.
        If clsITZ09E.GetConfFile("ITXP", "ITX03", "ClsITX032") Then
            '(コントロールの初期設定)
            clsITZ09E.SetFrmProp(Me.Name, Me, clsITZ09E.p_dsModConf.Tables("ClsITX032"))

            'Cookieフォルダの取得
            If clsITZ09E.GetConfInfo("COOKIE", clsITZ09E.p_dsModConf.Tables("ClsITX032"), rowsCOOKIE) Then
                Me.strCookieFolder = rowsCOOKIE(0)("VALUE")
            End If

            'HOMEアドレスの取得
            'ベンダー共通のHOMEアドレスを検索
            If clsITZ09E.GetConfInfo("ADDRESS", Me.ITZ99Z.p_strVenderCD, clsITZ09E.p_dsModConf.Tables("ClsITX032"), rowsADDRESS) Then
                Me.strHomeAddress = rowsADDRESS(0)("VALUE")
            Else
                '共通のHOMEアドレスを検索
                If clsITZ09E.GetConfInfo("ADDRESS", String.Empty, clsITZ09E.p_dsModConf.Tables("ClsITX032"), rowsADDRESS) Then
                    Me.strHomeAddress = rowsADDRESS(0)("VALUE")
                End If
            End If
        End If

        clsITZ09E = Nothing

        ' Runs whether or not an address was found.
        AxWebBrowser1.Navigate(strHomeAddress)

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Releases the configuration loaded by GetConfFile in OnLoad, using the same three keys.
        Me.ITZ99Z.p_ITZ09E.DropConfData("ITXP", "ITX03", "ClsITX032")
        MyBase.OnClosed(e)

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

#End Region

#Region "クリック処理"

    ' ツールバーボタンクリック処理
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        ' The button's position in the toolbar selects the action, and positions not listed below
        ' do nothing.
        Dim intSelected As Integer = ctlToolBar.Buttons.IndexOf(e.Button)
        Dim k As Object
        Select Case intSelected
            Case 0
                '閉じる
                Me.Close()
            Case 2
                '戻る
                Try

                    ' The browser raises an error when there is no page to go back to; the empty
                    ' Catch turns that click into no action.
                    Me.AxWebBrowser1.GoBack()
                Catch
                End Try
            Case 3
                '進む
                Try

                    Me.AxWebBrowser1.GoForward()

                Catch
                End Try
            Case 4
                '中止
                Me.AxWebBrowser1.Stop()
            Case 5
                '更新
                Me.AxWebBrowser1.Refresh2()
            Case 6
                'ホーム
                Me.AxWebBrowser1.Navigate(strHomeAddress)
            Case 10
                'プレビュー
                AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_PRINTPREVIEW, SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 3, k)
            Case 11
                '印刷
                AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_PRINT, SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 3, k)
        End Select
    End Sub
#End Region


    ' コンテキストメニュークリック処理
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim k As Object
        MenuItem1.Checked = True
        MenuItem2.Checked = False
        MenuItem3.Checked = False
        MenuItem4.Checked = False
        MenuItem5.Checked = False
        ' The zoom argument runs from 0 to 4, and larger values give bigger text. This item picks
        ' 4, while items 2 to 5 pick 3 down to 0.
        AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_ZOOM, SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 4, k)
        Me.Refresh()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim k As Object
        MenuItem2.Checked = True
        MenuItem1.Checked = False
        MenuItem3.Checked = False
        MenuItem4.Checked = False
        MenuItem5.Checked = False
        AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_ZOOM, SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 3, k)
        Me.Refresh()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim k As Object
        MenuItem3.Checked = True
        MenuItem1.Checked = False
        MenuItem2.Checked = False
        MenuItem4.Checked = False
        MenuItem5.Checked = False
        AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_ZOOM, SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 2, k)
        Me.Refresh()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim k As Object
        MenuItem4.Checked = True
        MenuItem1.Checked = False
        MenuItem2.Checked = False
        MenuItem3.Checked = False
        MenuItem5.Checked = False
        AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_ZOOM, SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 1, k)
        Me.Refresh()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim k As Object
        MenuItem1.Checked = False
        MenuItem2.Checked = False
        MenuItem3.Checked = False
        MenuItem4.Checked = False
        MenuItem5.Checked = True
        AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_ZOOM, SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, 0, k)

    End Sub

End Class
