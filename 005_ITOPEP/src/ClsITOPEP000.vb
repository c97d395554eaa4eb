' A menu form that opens a modal sub-form for each panel button and records its own opening and
' closing in the operation history. On load, every control directly inside ctlPanel whose type is
' exactly Button gets Button_Click as its handler, and the "ITOPEP" configuration is read to set
' the form's and controls' properties. ITZ99Z is needed by OnLoad and OnClosed. ITO99Z is only
' passed on to each sub-form. Closing through the toolbar's first button drops the configuration
' and writes the finish entry.
Imports ITOP
Public Class ClsITOPEP000
    Inherits ITZP.ClsITZ011

    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Stays Nothing unless the two-argument constructor is used. In that case each sub-form
    ''' receives Nothing.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPE098 As ClsITOPEP098
    ''' <summary>
    ''' Suffix added to the form name for the closing history entry, matching the start entry
    ''' written in OnLoad.
    ''' </summary>
    Private Const c_Finish As String = "終了"

    Public Sub New()
      MyBase.New()

      Dim wblnERRFLG As Boolean

      InitializeComponent()

      'ベースクラスの各フィールドに値を設定してください。
      ITZ99Z = New ITZP.ClsITZ99Z(wblnERRFLG)

      '業務クラス生成
      ITOPE098 = New ClsITOPEP098()

    End Sub

    ''' <summary>
    ''' ByRef shares the caller's ITZ99Z object with this menu and with every sub-form it opens.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
      MyBase.New()

      InitializeComponent()

      'ベースクラスの各フィールドに値を設定してください。
      ITZ99Z = paraITZ99Z

      '業務クラス生成
      ITOPE098 = New ClsITOPEP098()

    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                        ByVal paraITO99Z As ITOP.ClsITO99Z)
      MyBase.New()

      InitializeComponent()

      'ベースクラスの各フィールドに値を設定してください。
      ITZ99Z = paraITZ99Z
      ITO99Z = paraITO99Z

      '業務クラス生成
      ITOPE098 = New ClsITOPEP098()

    End Sub

    Protected Overrides Sub OnLoad( _
                            ByVal e As System.EventArgs)
      'メニュー画面表示ロジック

      Dim colDUMMY As New Collection

      '基本クラスの呼出しを行ってください。
      MyBase.OnLoad(e)

      Dim wctlControl As Control
      ' This instance exists only to supply the Button type for comparison.
      Dim wbutDUMMY As New System.Windows.Forms.Button

      'ボタンのイベント関連付け
      For Each wctlControl In ctlPanel.Controls
        ' The comparison is by exact type, so Button subclasses and buttons nested inside other
        ' containers are not wired.
        If wctlControl.GetType Is wbutDUMMY.GetType Then
          AddHandler wctlControl.Click, AddressOf Button_Click
        End If
      Next

      '設定ファイルを読込みます。
      If Not ITZ99Z.p_ITZ09E.GetConfFile("ITOPEP") Then
        ' On failure, no properties are applied and no start entry is written. OnClosed still
        ' drops the configuration and writes the finish entry.
        Exit Sub
      End If
      With ITZ99Z.p_ITZ09E
        .SetFrmProp(Me.Name,                  Me,                             .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.lblMenu,                     .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.Button1,                     .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.Button2,                     .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.Button3,                     .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.Button4,                     .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.Button5,                     .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.Button6,                     .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.Button7,                     .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.Button8,                     .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.Button9,                     .p_dsSubConf.Tables(0))
        .SetCtlProp(Me.Name,                  Me.Button10,                    .p_dsSubConf.Tables(0))

        .SetCtlProp(Me.Name,                  colDUMMY, "DummyButton",                      .p_dsSubConf.Tables(0))
      End With
      Me.Refresh()
      'ログ出力

      ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                     ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                      ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                      ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

      'アプリケーション終了時ロジック

      '基本クラスの呼出しを行ってください。
      MyBase.OnClosing(e)

    End Sub

    Private Sub Button_Click( _
                        ByVal sender As Object, _
                        ByVal e As System.EventArgs)
      'Menu Button 押下
      Me.Enabled = False

      ' The cast holds because OnLoad attached this handler only to Button instances.
      Select Case DirectCast(sender, System.Windows.Forms.Button).Name
        Case "Button1" '精算取消
          Dim p As New ClsITOPEP011(ITZ99Z, ITO99Z)
          p.ShowDialog()
          ' Dispose is called explicitly because a form shown with ShowDialog is hidden, not
          ' disposed, when it closes.
          p.Dispose()
        Case "Button2" '出勤簿締め実績
          Dim p As New ClsITOPEP021(ITZ99Z, ITO99Z)
          p.ShowDialog()
          p.Dispose()
        Case "Button3" '月別処理
          Dim p As New ClsITOPEP031(ITZ99Z, ITO99Z)
          p.ShowDialog()
          p.Dispose()
        ' Button4, Button5 and Button8 to Button10 open nothing. A click on them only disables and
        ' re-enables the menu.
        Case "Button4" '月別処理
        Case "Button5" '月別処理
        Case "Button6" '入出荷処理
          Dim p As New ClsITOPEP041(ITZ99Z, ITO99Z)
          p.ShowDialog()
          p.Dispose()
        Case "Button7" '個人別処理
          Dim p As New ClsITOPEP051(ITZ99Z, ITO99Z)
          p.ShowDialog()
          p.Dispose()
        Case "Button8" '個人別処理
        Case "Button9" '個人別処理
        Case "Button10" '個人別処理

      End Select
      Me.Enabled = True
    End Sub

    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                            ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                            Handles ctlToolBar.ButtonClick
      'バーの終了ボタン押下処理

      Dim intSELECTED As Integer

      ' Only the first toolbar button, at index 0, closes the form. Clicks on any other index are
      ' ignored.
      intSELECTED = ctlToolBar.Buttons.IndexOf(e.Button)
      Select Case intSELECTED
        Case 0
          Me.Close()
      End Select

    End Sub

    ''' <summary>
    ''' The configuration is dropped and the finish entry is written before the base class runs its
    ''' closed logic.
    ''' </summary>
    Protected Overrides Sub OnClosed( _
                            ByVal e As System.EventArgs)
      'アプリケーション終了
      ITZ99Z.p_ITZ09E.DropConfData("ITOPEP")

      ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                     ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                     ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                     ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)

      '基本クラスの呼出しを行ってください。
      MyBase.OnClosed(e)

    End Sub

End Class
