' ClsITOPF000: EDI外請求・支払の拡張メニュー。ClsITOPFP099.MyClsFormShow(0) が開く。
' 015 ClsITOPJP000 と同じ形、業務設定は各画面の業務 ID ITOPF: ボタン 1-8 が 021 / 031 / 041 / 051 / 111 / 121 / 141 / 151 を開く。
Public Class ClsITOPF000
    Inherits ITZP.ClsITZ011

    ''' <summary>
    ''' The shared objects given by the caller are passed on to every screen this menu opens.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z
    ''' <summary>
    ''' This ID loads the settings in OnLoad, and OnClosed drops them under the same ID.
    ''' </summary>
    Private Const c_SYSID As String = "ITOPF"
    Private Const c_Finish As String = "終了"

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Button1.Text = "EDI外請求データ作成"
        Me.Button2.Text = "請求データ送信"
        Me.Button3.Text = "請求リスト"
        Me.Button4.Text = "請求データ出力"
        Me.Button5.Text = "支払データ受信"
        Me.Button6.Text = "支払データ照会"
        Me.Button7.Text = "支払リスト"
        Me.Button8.Text = "支払データ出力"
        Me.Name = "ClsITOPF000"
        Me.ResumeLayout(False)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' One Click handler serves every Button in ctlPanel, and Button_Click tells them apart by
        ' Name.
        For Each wctlControl As Control In ctlPanel.Controls
            If TypeOf wctlControl Is System.Windows.Forms.Button Then
                AddHandler wctlControl.Click, AddressOf Button_Click
            End If
        Next
        ' The form's properties are applied only if the settings load, but the start history is
        ' written either way.
        If ITZ99Z.p_ITZ09E.GetConfFile(c_SYSID) Then
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(Me.Name, Me, .p_dsSubConf.Tables(0))
            End With
        End If
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim p As Form = Nothing
        ' An unrecognised button name leaves p as Nothing, and the click does nothing.
        Select Case DirectCast(sender, System.Windows.Forms.Button).Name
            Case "Button1" : p = New ClsITOPF021(ITZ99Z, ITO99Z)
            Case "Button2" : p = New ClsITOPF031(ITZ99Z, ITO99Z)
            Case "Button3" : p = New ClsITOPF041(ITZ99Z, ITO99Z)
            Case "Button4" : p = New ClsITOPF051(ITZ99Z, ITO99Z)
            Case "Button5" : p = New ClsITOPF111(ITZ99Z, ITO99Z)
            Case "Button6" : p = New ClsITOPF121(ITZ99Z, ITO99Z)
            Case "Button7" : p = New ClsITOPF141(ITZ99Z, ITO99Z)
            Case "Button8" : p = New ClsITOPF151(ITZ99Z, ITO99Z)
        End Select
        If p Is Nothing Then Exit Sub
        ' The menu is disabled while the child is open. Dispose is needed because a form shown
        ' with ShowDialog is not disposed when it closes.
        Me.Enabled = False
        p.ShowDialog()
        p.Dispose()
        Me.Enabled = True
    End Sub

    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                       Handles ctlToolBar.ButtonClick
        ' Only the first toolbar button closes the menu.
        If ctlToolBar.Buttons.IndexOf(e.Button) = 0 Then Me.Close()
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Settings are dropped before the closing history entry, which pairs with the start entry
        ' written in OnLoad.
        ITZ99Z.p_ITZ09E.DropConfData(c_SYSID)
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)
        MyBase.OnClosed(e)
    End Sub

End Class
