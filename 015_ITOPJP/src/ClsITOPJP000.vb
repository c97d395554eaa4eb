' ClsITOPJP000: 請求 (会員生協) のメニュー。ClsITOPJP099.MyClsFormShow(0) が開く。
' 005 ClsITOPEP000 と同じ形: ボタン 1-6 が 011 / 021 / 031 / 041 / 051 / 061 を開く。
Public Class ClsITOPJP000
    Inherits ITZP.ClsITZ011

    ''' <summary>
    ''' Both shared objects are passed unchanged to every sub-form that Button_Click opens.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z
    Private Const c_Finish As String = "終了"

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Button1.Text = "請求伝票修正"
        Me.Button2.Text = "請求データ作成"
        Me.Button3.Text = "請求リスト"
        Me.Button4.Text = "請求データ送信"
        Me.Button5.Text = "請求データ出力"
        Me.Button6.Text = "請求データ確定"
        Me.Name = "ClsITOPJP000"
        Me.ResumeLayout(False)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Handlers are attached to every Button in ctlPanel, not just 1-6. A button with any other
        ' name leaves p as Nothing, so the click does nothing.
        For Each wctlControl As Control In ctlPanel.Controls
            If TypeOf wctlControl Is System.Windows.Forms.Button Then
                AddHandler wctlControl.Click, AddressOf Button_Click
            End If
        Next
        ' Form properties from the ITOPJP configuration are applied only when GetConfFile
        ' succeeds. OnClosed drops the same key.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPJP") Then
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(Me.Name, Me, .p_dsSubConf.Tables(0))
            End With
        End If
        ' The start entry is the form name plus "開始". OnClosed writes the matching entry with
        ' c_Finish, so each opening is logged as a pair.
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim p As Form = Nothing
        Select Case DirectCast(sender, System.Windows.Forms.Button).Name
            Case "Button1" : p = New ClsITOPJP011(ITZ99Z, ITO99Z)
            Case "Button2" : p = New ClsITOPJP021(ITZ99Z, ITO99Z)
            Case "Button3" : p = New ClsITOPJP031(ITZ99Z, ITO99Z)
            Case "Button4" : p = New ClsITOPJP041(ITZ99Z, ITO99Z)
            Case "Button5" : p = New ClsITOPJP051(ITZ99Z, ITO99Z)
            Case "Button6" : p = New ClsITOPJP061(ITZ99Z, ITO99Z)
        End Select
        If p Is Nothing Then Exit Sub
        ' The menu stays disabled while the modal sub-form is open. ShowDialog blocks until the
        ' sub-form closes, and the form is disposed before the menu is enabled again.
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
        ' The configuration is dropped and the end is logged before the base OnClosed runs.
        ITZ99Z.p_ITZ09E.DropConfData("ITOPJP")
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & c_Finish)
        MyBase.OnClosed(e)
    End Sub

End Class
