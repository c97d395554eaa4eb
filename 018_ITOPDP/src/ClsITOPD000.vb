' A form that builds a panel of buttons opening other dialogs, logs when it starts and ends, and
' applies its screen layout from a configuration loaded under a fixed key. Each constructor stores
' the shared ITZ99Z object and builds one ITOPD099 from it. OnLoad routes every Button directly in
' ctlPanel to one Click handler, loads the configuration and applies it to the form and its
' controls. Button_Click opens a modal dialog chosen by button name and passes it the same shared
' objects. The toolbar's first button closes the form, and OnClosed releases the configuration and
' writes the closing history entry.
Option Strict On
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Imports ITZP.ClsITZ99Z
Imports ITOP.ClsITO99Z

''' <summary>
''' ﾒﾆｭｰ画面
''' </summary>
Partial Public Class ClsITOPD000

#Region "変数"
    'ITZP変数
    Private ITZ99Z As ITZP.ClsITZ99Z
    'ITOPD変数
    Private ITOPD099 As ClsITOPD099
    'ITOP変数
    Private ITO99Z As ITOP.ClsITO99Z
    'ｺﾝｽﾄ
    Private Const c_CLSID As String = "ITOPD"     '表示ﾌｧｲﾙ設定用
    ''' <summary>
    ''' Appended to the form name in the history entry written by OnClosed, matching the "開始" entry
    ''' written by OnLoad.
    ''' </summary>
    Private Const c_Finish As String = "終了"      '履歴書き込み用
#End Region

#Region "Constructor"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Dim blnDefault As Boolean
        ' This constructor creates its own ITZ99Z instead of receiving a shared one from a caller.
        ITZ99Z = New ITZP.ClsITZ99Z(blnDefault)
        ' ITOPD099 wraps the same ITZ99Z instance and is handed to every dialog opened from this
        ' form.
        ITOPD099 = New ClsITOPD099(ITZ99Z)
    End Sub
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraITZ99Z">[IN]ITZ99Z用ｸﾗｽ</param>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()
        InitializeComponent()
        'ITZP変数
        ITZ99Z = paraITZ99Z
        ITOPD099 = New ClsITOPD099(ITZ99Z)
    End Sub
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraITZ99Z">[IN]ITZ99Z用ｸﾗｽ</param>
    ''' <param name="paraITO99Z">[IN]ITO99Z用ｸﾗｽ</param>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()
        InitializeComponent()
        'ITZP変数
        ITZ99Z = paraITZ99Z
        ' Only this constructor sets ITO99Z; after the other two it stays Nothing and is passed to
        ' the dialogs as Nothing.
        ITO99Z = paraITO99Z
        ITOPD099 = New ClsITOPD099(ITZ99Z)
    End Sub
#End Region

#Region "フォームイベント処理"

    ''' <summary>
    ''' フォームロード処理
    ''' </summary>
    ''' <param name="e">[IN]ｲﾍﾞﾝﾄ情報</param>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Dim colDummy As New Collection
        MyBase.OnLoad(e)
        'ボタンイベントの統一
        Dim ctlControl As Control
        Dim ctlButton As New Button
        For Each ctlControl In ctlPanel.Controls
            ' The exact type is compared, so subclasses of Button are not wired, and only direct
            ' children of ctlPanel are checked.
            If ctlControl.GetType Is ctlButton.GetType Then
                AddHandler ctlControl.Click, AddressOf Button_Click
            End If
        Next

        Dim ITZ09E As ITZP.ClsITZ09E
        '表示フォーム定義情報(Conf)を取得
        If ITZ99Z.p_ITZ09E.GetConfFile(c_CLSID) = False Then
            ' If the configuration cannot be loaded, no properties are applied and no start entry
            ' is logged, yet OnClosed still drops the data and logs the finish entry.
            Exit Sub
        End If
        '各コントロールにプロパティをセット
        ITZ09E = ITZ99Z.p_ITZ09E
        ' Every control reads from the first table of p_dsSubConf, which GetConfFile has to fill
        ' before these calls.
        ITZ09E.SetFrmProp(Me.Name, Me, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.lblMenu, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.Button1, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.Button2, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.Button3, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.Button4, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.Button5, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.Button6, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.Button7, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.Button8, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.Button9, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, Me.Button10, ITZ09E.p_dsSubConf.Tables(0))
        ITZ09E.SetCtlProp(Me.Name, colDummy, "DummyButton", ITZ09E.p_dsSubConf.Tables(0))
        ' This clears only the local reference; the object stays reachable through ITZ99Z.
        ITZ09E = Nothing

        '画面の再描画
        Refresh()
        ' Logs entry type 3 with the chain and vendor codes and names held in ITZ99Z, plus the
        ' form name followed by "開始".
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    ''' <summary>
    ''' フォームクロージング処理
    ''' </summary>
    ''' <param name="e">[IN]ｲﾍﾞﾝﾄ情報</param>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        ' Only the base Closing event is raised here, so any cancellation comes from handlers of
        ' that event.
        MyBase.OnClosing(e)
        Dim msgRes As MsgBoxResult
        Dim strMSGID As String
    End Sub

    ''' <summary>
    ''' ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">[IN]ｲﾍﾞﾝﾄ発生元</param>
    ''' <param name="e">[IN]ｲﾍﾞﾝﾄ情報</param>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'OnLostFocusイベントの起動を防ぐ為Enabledを変更
        Me.Enabled = False
        Dim frmForm As Object
        ' The dialog is chosen by the control's Name, so renaming a button in the designer
        ' silently removes its action; names without a Case only disable and re-enable the form.
        Select Case CType(sender, Button).Name
            Case "Button1"
                frmForm = New ClsITOPD011(ITZ99Z, ITOPD099, ITO99Z)
                CType(frmForm, ClsITOPD011).ShowDialog()
                ' Dispose is called explicitly because a form shown with ShowDialog is not
                ' disposed when it closes.
                CType(frmForm, ClsITOPD011).Dispose()
            Case "Button2"
                frmForm = New ClsITOPD021(ITZ99Z, ITOPD099, ITO99Z)
                CType(frmForm, ClsITOPD021).ShowDialog()
                CType(frmForm, ClsITOPD021).Dispose()
            Case "Button3"
                frmForm = New ClsITOPD051(ITZ99Z, ITOPD099, ITO99Z)
                CType(frmForm, ClsITOPD051).ShowDialog()
                CType(frmForm, ClsITOPD051).Dispose()
            Case "Button6"
                ' These three dialogs take an extra integer argument, here 1, before the ITO99Z
                ' object.
                frmForm = New ClsITOPD031(ITZ99Z, ITOPD099, 1, ITO99Z)
                CType(frmForm, ClsITOPD031).ShowDialog()
                CType(frmForm, ClsITOPD031).Dispose()
            Case "Button7"
                frmForm = New ClsITOPD041(ITZ99Z, ITOPD099, 1, ITO99Z)
                CType(frmForm, ClsITOPD041).ShowDialog()
                CType(frmForm, ClsITOPD041).Dispose()
            Case "Button8"
                frmForm = New ClsITOPD061(ITZ99Z, ITOPD099, 1, ITO99Z)
                CType(frmForm, ClsITOPD061).ShowDialog()
                CType(frmForm, ClsITOPD061).Dispose()
            Case "Button10"
                '終了ボタン
        End Select
        'フォームをEnabled状態に戻す
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' ツールバーイベント
    ''' </summary>
    ''' <param name="sender">[IN]ｲﾍﾞﾝﾄ発生元</param>
    ''' <param name="e">[IN]ｲﾍﾞﾝﾄ情報</param>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Dim intIndex As Integer
        ' IndexOf returns -1 for a button not in the collection, which matches no case; reordering
        ' the toolbar changes which button closes the form.
        intIndex = Me.ctlToolBar.Buttons.IndexOf(e.Button)

        Select Case intIndex
            Case 0      '終了ボタン
                Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' フォームクローズ処理
    ''' </summary>
    ''' <param name="e">[IN]ｲﾍﾞﾝﾄ情報</param>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)
        '表示ファイル定義情報の開放(Conf, XML, TBL)
        ITZ99Z.p_ITZ09E.DropConfData(c_CLSID)
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)
    End Sub

#End Region

End Class
