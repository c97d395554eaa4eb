''' <summary>
''' A menu form that sends clicks from its panel's buttons to one handler, which opens ClsITH072 or
''' ClsITH071 as modal dialogs and passes each the shared ITZ99Z and the form's own ClsITH099
''' instance. On load it wires the buttons, then loads the "ITHP" configuration and applies it to
''' the form, its label and ten buttons before writing a start entry to the operation history.
''' Closing the form writes a matching end entry.
''' </summary>
Public Class ClsITH000
    Inherits ITZP.ClsITZ011
    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' One instance per menu, handed to every dialog the menu opens, so the dialogs share it.
    ''' </summary>
    Private ITH099 As ClsITH099

    Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITH099 = New ClsITH099
    End Sub

    ''' <summary>
    ''' Reuses the caller's ITZ99Z instead of building a new one.
    ''' </summary>
    Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITH099 = New ClsITH099
    End Sub

#Region "フォームイベント"
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim ctlControlCol As New Collection
        Dim ctlControl As Control

        MyBase.OnLoad(e)

        'ボタンのイベントハンドラに自分で追加するイベントを追加する。
        Dim ctlButton As New System.Windows.Forms.Button

        ' Only direct children of ctlPanel are checked. The exact-type comparison skips controls
        ' that merely inherit from Button.
        For Each ctlControl In Me.ctlPanel.Controls
            If ctlControl.GetType Is ctlButton.GetType Then
                AddHandler ctlControl.Click, AddressOf Button_Click
            End If
        Next

        '初期処理(IDを取得)
        If ITZ99Z.p_ITZ09E.GetConfFile("ITHP") = False Then Exit Sub

        With ITZ99Z.p_ITZ09E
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
        End With

        Me.Refresh()

        '操作履歴の書込(起動)
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        MyBase.OnClosing(e)

    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Disabling the menu while a dialog is open blocks repeated clicks. It is enabled again
        ' only after the dialog has closed and been disposed.
        Me.Enabled = False

        Select Case CType(sender, System.Windows.Forms.Button).Name

            Case "Button1"
                Dim frmITH072 As New ClsITH072(ITZ99Z, ITH099)
                frmITH072.ShowDialog()
                frmITH072.Dispose()
            Case "Button2"
                Dim frmITH071 As New ClsITH071(ITZ99Z, ITH099)
                frmITH071.ShowDialog()
                frmITH071.Dispose()
            ' Button3 through Button10 only disable and re-enable the form.
            Case Else

        End Select

        Me.Enabled = True

    End Sub
#End Region

    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
        Handles ctlToolBar.ButtonClick

        Dim iIndex As Integer

        'クリックされたボタンを取得
        iIndex = Me.ctlToolBar.Buttons.IndexOf(e.Button)

        ' IndexOf returns -1 for a button it cannot find, so only the first toolbar button closes
        ' the form.
        If iIndex = 0 Then

            Me.Close()

        End If

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)

        '操作履歴の書込(終了)
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

End Class
