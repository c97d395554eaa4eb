' Shows a menu form whose panel buttons open child forms. On load it hooks every plain Button in
' ctlPanel to Button_Click, then, if the "ITOPKP" config loads, applies its first table to the
' form, the label and the ten buttons, and writes a start entry to the operation history. Button1
' and Button2 each open a child form modally, passing on the shared ITZ99Z and ITO99Z objects, and
' the menu stays disabled until that form closes. On close, the "ITOPKP" config is dropped and a
' finish entry is written with c_Finish appended to the form name.
Option Explicit On

Imports ITBP.ClsITB99Z
Imports ITYP.ClsITY99Z
Imports ITZP.ClsITZ011
Imports ITOP.ClsITO99Z

Public Class ClsITOPKP000
    Inherits ITZP.ClsITZ011

#Region "宣言"
    ''' <summary>
    ''' Shared object that supplies the config reader (p_ITZ09E), the history writer (p_ITZ09F), the
    ''' form helpers (p_ITZ09C) and the chain and vendor codes written into every history entry.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z  'ITZ99Zオブジェクト変数宣言
    ''' <summary>
    ''' Used here only to pass on to the child forms; only the two-argument constructor sets it.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z  'ITO99Zオブジェクト変数宣言

    Private ITOPK098 As ClsITOPKP098    'ITOPKP098オブジェクト変数宣言

    '定数
    Private Const c_Finish As String = "終了"
#End Region

#Region "Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Builds its own ITZ99Z with a False argument and leaves ITO99Z unset, so Button1 and Button2
    ''' pass Nothing for it to their child forms.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITOPK098 = New ClsITOPKP098

    End Sub

    ''' <summary>
    ''' Keeps the caller's ITZ99Z, so config and history calls go through the same object the caller
    ''' uses.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITOPK098 = New ClsITOPKP098

    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByVal paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPK098 = New ClsITOPKP098

    End Sub

#End Region


#Region "定数定義"
#End Region

#Region "共通処理"

#Region "起動時処理"

    '開始
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim ctlCurr As Control
        ' Starts empty and is passed to the "DummyButton" SetCtlProp call below.
        Dim listControl As New Collection
        MyBase.OnLoad(e)

        ' Serves only as a reference for the Button type; the comparison is exact, so controls of
        ' a class derived from Button are not hooked.
        Dim ctlTmp As New Button

        '全てのボタンにクリックイベントプロシージャを設定
        For Each ctlCurr In ctlPanel.Controls

            '型がButtonの場合
            If ctlCurr.GetType Is ctlTmp.GetType Then

                'Clickイベントを設定
                AddHandler ctlCurr.Click, AddressOf Button_Click
            End If
        Next


        'コンフィグデータの取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPKP") Then

            ' Reached only when GetConfFile returns True; otherwise no properties are applied and
            ' no start entry is written, though the buttons are already hooked.
            With ITZ99Z.p_ITZ09E
                ' Every call reads p_dsSubConf.Tables(0) and is keyed by this form's Name.
                .SetFrmProp(Me.Name, Me, .p_dsSubConf.Tables(0))

                .SetCtlProp(Me.Name, Me.lblMenu, .p_dsSubConf.Tables(0))
                .SetCtlProp(Me.Name, Me.Button1, .p_dsSubConf.Tables(0))
                .SetCtlProp(Me.Name, Me.Button2, .p_dsSubConf.Tables(0))
                .SetCtlProp(Me.Name, Me.Button3, .p_dsSubConf.Tables(0))
                .SetCtlProp(Me.Name, Me.Button4, .p_dsSubConf.Tables(0))
                .SetCtlProp(Me.Name, Me.Button5, .p_dsSubConf.Tables(0))
                .SetCtlProp(Me.Name, Me.Button6, .p_dsSubConf.Tables(0))
                .SetCtlProp(Me.Name, Me.Button7, .p_dsSubConf.Tables(0))
                .SetCtlProp(Me.Name, Me.Button8, .p_dsSubConf.Tables(0))
                .SetCtlProp(Me.Name, Me.Button9, .p_dsSubConf.Tables(0))
                .SetCtlProp(Me.Name, Me.Button10, .p_dsSubConf.Tables(0))

                .SetCtlProp(Me.Name, listControl, "DummyButton", .p_dsSubConf.Tables(0))
            End With

            ' Repaints once all the config properties have been applied.
            Me.Refresh()

            'オペレーション履歴を追加
            ITZ99Z.p_ITZ09F.WriteOPHistory(3, _
                                           ITZ99Z.p_strChainCD, _
                                           ITZ99Z.p_strChainNM, _
                                           ITZ99Z.p_strVenderCD, _
                                           ITZ99Z.p_strVenderNM, _
                                           ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                           ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

        End If

    End Sub

    '起動後処理
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
    End Sub


#End Region


#Region "終了時処理"
    '終了後
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' The base handler runs first here, and then the config is dropped and the finish entry is
        ' written.
        MyBase.OnClosed(e)

        'コンフィグデータの破棄
        ITZ99Z.p_ITZ09E.DropConfData("ITOPKP")

        'オペレーション履歴を追加
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, _
                                    ITZ99Z.p_strChainCD, _
                                    ITZ99Z.p_strChainNM, _
                                    ITZ99Z.p_strVenderCD, _
                                    ITZ99Z.p_strVenderNM, _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)


    End Sub
#End Region

#End Region


    ''' <summary>
    ''' ボタンクリックイベントプロシージャ
    ''' </summary>
    ''' <param name="sender">イベントを発生させたオブジェクト</param>
    ''' <param name="e">イベントデータを保持するEventArgs</param>
    ''' <remarks>選択されたボタン名のフォームをインスタンス化する</remarks>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        'ボタンを使用不可にする
        Me.Enabled = False

        With sender

            'フォーム名の設定
            Select Case CType(sender, Button).Name

                '伝票データ仮受信
                Case "Button1"

                    ' ShowDialog blocks until the child form closes, and Dispose then releases it
                    ' before the menu is re-enabled.
                    Dim frmTmp As New ClsITOPKP011(ITZ99Z, ITO99Z)

                    'フォームを表示する
                    frmTmp.ShowDialog()

                    '後処理
                    frmTmp.Dispose()

                    '伝票データ確定データ受信
                Case "Button2"

                    ' Follows the same modal-show-then-dispose sequence as Button1, with the same
                    ' two shared objects.
                    Dim frmTmp As New ClsITOPKP021(ITZ99Z, ITO99Z)

                    'フォームを表示する
                    frmTmp.ShowDialog()

                    '後処理
                    frmTmp.Dispose()

                Case "Button3"

                Case "Button4"

                Case "Button5"

                Case "Button6"

                Case "Button7"

                Case "Button8"

                Case "Button9"

                Case "Button10"

            End Select

        End With

        'ボタンを使用可にする
        Me.Enabled = True
    End Sub

#Region "各コントロール処理"
#Region "共通"

#Region "ＴｏｏｌＢａｒ"

    '[ToolBar]ボタンクリック
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Dim btnIndex As Integer
        ' IndexOf gives the button's position in ctlToolBar.Buttons, or -1 if it is not there, so
        ' only the first button reaches a Case.
        btnIndex = ctlToolBar.Buttons.IndexOf(e.Button)

        '何番目のボタン？
        Select Case btnIndex
            ' Position 0 is the exit button, and closing the form goes on to OnClosed, which drops
            ' the config and writes the finish history entry.
            Case 0  '終了('Exit')
                'フォームクローズ
                Me.Close()
        End Select

    End Sub
#End Region

#End Region
#End Region
End Class
