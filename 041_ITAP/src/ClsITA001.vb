' Main menu form: every plain Button in ctlPanel is routed to one click handler, which opens the
' matching modal dialog and passes it the shared ITZ99Z object and this form's single ClsITA099
' instance. OnLoad reads the ITAP configuration to set form and control properties, the pick mode
' and ITA099's display number, then sets the lblCK notice by chain mode and logs a start entry.
' Button_Click picks the dialog first by p_strVersion ("NSK") and then by chain mode or pick mode.
' OnClosing warns when rows counted as unissued slips remain, and OnClosed logs the end entry.
Imports ITZP

Partial Public Class ClsITA001

    ''' <summary>
    ''' Supplies the configuration, database reader, message box, history writer and chain/vendor
    ''' codes used here, and is handed unchanged to every dialog.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Created once per menu form and passed to every dialog it opens, so values set on it here,
    ''' such as p_intDISP_Num, reach all of them.
    ''' </summary>
    Private ITA099 As ClsITA099

    ''' <summary>
    ''' Pick mode from the PICK_KBN/NUMBER config row; it stays 0 when that row is absent, and the
    ''' value 1 sends Button7 to ClsITA042 outside NSK regardless of chain mode.
    ''' </summary>
    Private p_intPickNO As Integer = 0

    ''' <summary>
    ''' Parameterless construction builds its own ClsITZ99Z(False) instead of sharing a caller's
    ''' object.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Windows フォーム デザイナ サポートのため、この呼び出しは必要です。
        InitializeComponent()

        '初期化は InitializeComponent() 呼び出しの後で行ってください

        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITA099 = New ClsITA099
    End Sub

    ''' <summary>
    ''' Keeps the caller's object, so changes made through it by this menu or its dialogs are seen
    ''' by the caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()

        'Windows フォーム デザイナ サポートのため、この呼び出しは必要です。
        InitializeComponent()

        '初期化は InitializeComponent() 呼び出しの後で行ってください

        ITZ99Z = paraITZ99Z
        ITA099 = New ClsITA099
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim MenuFiles As New Collection
        Dim ctlWk As Control
        Dim btn As Button

        MyBase.OnLoad(e)

        '全てのボタンにEVENTハンドラを追記する
        btn = New Button
        ' btn exists only to supply the Button type; the exact-type comparison skips subclasses of
        ' Button, and only direct children of ctlPanel are checked, not controls inside nested
        ' containers.
        For Each ctlWk In ctlPanel.Controls
            If ctlWk.GetType() Is btn.GetType() Then
                AddHandler ctlWk.Click, AddressOf Button_Click
            End If
        Next

        ' All of the setup below, including the start history entry, runs only when the ITAP
        ' config loads; OnClosed writes its end entry either way.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP") = True Then
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(MyBase.Name, Me, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, lblMenu, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, Button1, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, Button2, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, Button3, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, Button4, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, Button5, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, Button6, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, Button7, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, Button8, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, Button9, .p_dsSubConf.Tables(0))
                .SetCtlProp(MyBase.Name, Button10, .p_dsSubConf.Tables(0))

                Dim drSet() As DataRow
                ' Only the first matching row is used, and CInt throws if its Value is not numeric
                ' text; a Value of "1" gives p_intPickNO = 1.
                drSet = .p_dsSubConf.Tables(0).Select("Key1 = 'PICK_KBN'" & " and Key2 = 'NUMBER'")
                If drSet.Length > 0 Then
                    p_intPickNO = CInt(drSet(0).Item("Value"))
                End If

                drSet = .p_dsSubConf.Tables(0).Select("Key1 = 'DISPLAY_MODE'" & " and Key2 = 'NUMBER'")
                If drSet.Length > 0 Then
                    ' Stored on the shared ITA099 so the dialogs opened later read the same
                    ' display number.
                    ITA099.p_intDISP_Num = CInt(drSet(0).Item("Value"))
                End If
            End With

            'C-CHOK仕様記載
            Select Case ITZ99Z.p_intChainMod
                ' Chain mode 2 always shows its notice, mode 10 shows a bold notice only when the
                ' conf file exists, and every other mode hides lblCK.
                Case 2
                    lblCK.Font = New Font("MS UI Gothic", 9, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                    lblCK.Text = "※納品検査の完了期日は納品日当日となります。" + Chr(13) + Chr(10) + "※支払期日、方法等は「支払条件に関する覚書」によります。"
                    lblCK.Visible = True
                Case 10
                    ' The file is looked up two folders above the report path in conf; only its
                    ' existence matters, its contents are not read.
                    If System.IO.File.Exists(System.IO.Path.Combine(ITZ99Z.p_strReportPath, "..\..\conf\CoopkDisp.xml")) Then
                        lblCK.Font = New Font("MS UI Gothic", 9, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
                        lblCK.Text = Chr(13) + Chr(10) + "下請法該当取引の場合、支払期日、方法などは現行の「ＰＢ商品の支払い方法について」によります"
                        lblCK.Visible = True
                    Else
                        lblCK.Visible = False
                    End If
                Case Else
                    lblCK.Visible = False
            End Select

            Me.Refresh()

            ' Code 3 and the form name are the same as in OnClosed; only the suffix differs,
            ' "start" here and "end" there.
            ITZ99Z.p_ITZ09F.WriteOPHistory( _
                    3, _
                    ITZ99Z.p_strChainCD, _
                    ITZ99Z.p_strChainNM, _
                    ITZ99Z.p_strVenderCD, _
                    ITZ99Z.p_strVenderNM, _
                    ITZ99Z.p_ITZ09C.GetFormName(Me), _
                    ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

        End If

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Dim strSQL As String

        ' The base call runs Closing handlers first; nothing here sets e.Cancel, so the form still
        ' closes after the warning.
        MyBase.OnClosing(e)

        Select Case ITZ99Z.p_intChainMod
            ' Chain modes 8 and 11 skip the unissued-slip check entirely.
            Case 8
            Case 11
            Case Else
                '伝票発行を行っていないデータが存在する場合にメッセージ出力
                If Button8.Visible = True Then   '伝票発行対象ボタンがなければ処理しない
                    ' Counts ITTDNH rows whose DNH_DHK_DT is null and DNH_DEL_F is 0 for the
                    ' current chain and vendor codes.
                    strSQL = "SELECT COUNT(*)"
                    strSQL = strSQL & vbCrLf & "FROM  ITTDNH"
                    strSQL = strSQL & vbCrLf & "WHERE DNH_DHK_DT IS NULL"
                    strSQL = strSQL & vbCrLf & "AND   DNH_DEL_F  = 0"
                    ' Single quotes are doubled so a code containing a quote stays inside the SQL
                    ' string literal.
                    strSQL = strSQL & vbCrLf & "AND   DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
                    strSQL = strSQL & vbCrLf & "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
                    With ITZ99Z.p_ITZ09D
                        .OpenReader(.p_oleRdr, strSQL)
                        .p_oleRdr.Read()
                        ' A zero count closes the reader and leaves without a message; otherwise
                        ' the reader is closed before the message box is shown.
                        If (.p_oleRdr.Item(0) = 0) Then
                            .p_oleRdr.Close()
                            Exit Sub
                        End If
                        .p_oleRdr.Close()
                    End With
                    ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票発行を行っていないデータがあります", Me.Text)
                End If
        End Select

    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Disabling the menu blocks further clicks while a dialog is open; it is re-enabled only
        ' after the selected branch returns.
        Me.Enabled = False

        ' Routing depends on the control's Name string, so a renamed button falls to Case Else and
        ' opens nothing.
        Select Case CType(sender, Button).Name
            Case "Button1"
                Dim ClsITA011 As ClsITA011
                ClsITA011 = New ClsITA011(ITZ99Z, ITA099)
                ClsITA011.ShowDialog()
                ' Dispose is called because a form shown with ShowDialog is not disposed when it
                ' closes.
                ClsITA011.Dispose()

            Case "Button2"
                Dim ClsITA021 As ClsITA021
                ' For Buttons 2 to 9 an "NSK" version takes precedence over any chain or pick
                ' mode.
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim ClsITA025 As ClsITA025
                    ClsITA025 = New ClsITA025(ITZ99Z, ITA099)
                    ClsITA025.ShowDialog()
                    ClsITA025.Dispose()
                Else
                    ClsITA021 = New ClsITA021(ITZ99Z, ITA099)
                    ClsITA021.ShowDialog()
                    ClsITA021.Dispose()
                End If
            Case "Button3"
                Dim ClsITA023 As ClsITA023
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim ClsITA024 As ClsITA024
                    ClsITA024 = New ClsITA024(ITZ99Z, ITA099)
                    ClsITA024.ShowDialog()
                    ClsITA024.Dispose()
                Else
                    ClsITA023 = New ClsITA023(ITZ99Z, ITA099)
                    ClsITA023.ShowDialog()
                    ClsITA023.Dispose()
                End If

            Case "Button4"
                Dim ClsITA022 As ClsITA022

                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim ClsITA062 As ClsITA062
                    ClsITA062 = New ClsITA062(ITZ99Z, ITA099)
                    ClsITA062.ShowDialog()
                    ClsITA062.Dispose()
                Else
                    ClsITA022 = New ClsITA022(ITZ99Z, ITA099)
                    ClsITA022.ShowDialog()
                    ClsITA022.Dispose()
                End If

            Case "Button5"
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim ClsITA061 As ClsITA061
                    ClsITA061 = New ClsITA061(ITZ99Z, ITA099)
                    ClsITA061.ShowDialog()
                    ClsITA061.Dispose()
                Else
                    ' Outside NSK, chain mode 6 opens ClsITA063, mode 8 opens CLSITA064, and any
                    ' other mode opens ClsITA061, the same dialog NSK uses.
                    Select Case ITZ99Z.p_intChainMod
                        Case 6
                            Dim ClsITA063 As ClsITA063
                            ClsITA063 = New ClsITA063(ITZ99Z, ITA099)
                            ClsITA063.ShowDialog()
                            ClsITA063.Dispose()
                        Case 8
                            Dim CLSITA064 As CLSITA064
                            CLSITA064 = New CLSITA064(ITZ99Z, ITA099)
                            CLSITA064.ShowDialog()
                            CLSITA064.Dispose()
                        Case Else
                            Dim ClsITA061 As ClsITA061
                            ClsITA061 = New ClsITA061(ITZ99Z, ITA099)
                            ClsITA061.ShowDialog()
                            ClsITA061.Dispose()
                    End Select
                End If
            Case "Button6"
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim ClsITA091 As ClsITA091
                    ClsITA091 = New ClsITA091(ITZ99Z, ITA099)
                    ClsITA091.ShowDialog()
                    ClsITA091.Dispose()
                Else
                    If ITZ99Z.p_intChainMod = 5 Then  'このチェーンの場合パッカー化を行わない
                        Dim ClsITA039 As ClsITA039
                        ClsITA039 = New ClsITA039(ITZ99Z, ITA099)
                        ClsITA039.ShowDialog()
                        ClsITA039.Dispose()
                    Else
                        Dim ClsITA081 As ClsITA081
                        ClsITA081 = New ClsITA081(ITZ99Z, ITA099)
                        ClsITA081.ShowDialog()
                        ClsITA081.Dispose()
                    End If
                End If
            Case "Button7"
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim ClsITA052 As ClsITA052
                    ClsITA052 = New ClsITA052(ITZ99Z, ITA099)
                    ClsITA052.ShowDialog()
                    ClsITA052.Dispose()
                Else
                    ' Pick mode is checked before chain mode: with p_intPickNO 0, chain mode 7
                    ' opens ClsITA042 and chain mode 3 falls through to ClsITA041.
                    If p_intPickNO = 1 Then
                        Dim ClsITA042 As ClsITA042
                        ClsITA042 = New ClsITA042(ITZ99Z, ITA099)
                        ClsITA042.ShowDialog()
                        ClsITA042.Dispose()
                    Else

                        Select Case ITZ99Z.p_intChainMod
                            Case 2
                                Dim ClsITA043 As ClsITA043
                                ClsITA043 = New ClsITA043(ITZ99Z, ITA099)
                                ClsITA043.ShowDialog()
                                ClsITA043.Dispose()
                            Case 8
                                Dim ClsITA044 As ClsITA044
                                ClsITA044 = New ClsITA044(ITZ99Z, ITA099)
                                ClsITA044.ShowDialog()
                                ClsITA044.Dispose()
                            Case 1, 7
                                Dim ClsITA042 As ClsITA042
                                ClsITA042 = New ClsITA042(ITZ99Z, ITA099)
                                ClsITA042.ShowDialog()
                                ClsITA042.Dispose()
                            Case Else
                                Dim ClsITA041 As ClsITA041
                                ClsITA041 = New ClsITA041(ITZ99Z, ITA099)
                                ClsITA041.ShowDialog()
                                ClsITA041.Dispose()
                        End Select
                    End If
                End If

            Case "Button8"
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim ClsITA074 As ClsITA074
                    ClsITA074 = New ClsITA074(ITZ99Z, ITA099)
                    ClsITA074.ShowDialog()
                    ClsITA074.Dispose()
                Else
                    ' Chain mode 2 opens ClsITA053; every other non-NSK mode opens ClsITA051.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            Dim ClsITA053 As ClsITA053
                            ClsITA053 = New ClsITA053(ITZ99Z, ITA099)
                            ClsITA053.ShowDialog()
                            ClsITA053.Dispose()
                        Case Else
                            Dim ClsITA051 As ClsITA051
                            ClsITA051 = New ClsITA051(ITZ99Z, ITA099)
                            ClsITA051.ShowDialog()
                            ClsITA051.Dispose()
                    End Select
                End If
            Case "Button9"
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim ClsITA073 As ClsITA073
                    ClsITA073 = New ClsITA073(ITZ99Z, ITA099)
                    ClsITA073.ShowDialog()
                    ClsITA073.Dispose()
                Else
                    Select Case ITZ99Z.p_intChainMod
                        Case 8   'ワークフロー化の為->伝票発行
                            Dim ClsITA032 As ClsITA032
                            ClsITA032 = New ClsITA032(ITZ99Z, ITA099)
                            ClsITA032.ShowDialog()
                            ClsITA032.Dispose()
                        Case Else
                            Dim ClsITA031 As ClsITA031
                            ClsITA031 = New ClsITA031(ITZ99Z, ITA099)
                            ClsITA031.ShowDialog()
                            ClsITA031.Dispose()
                    End Select
                End If
            Case "Button10"
                ' Button10 opens the same dialog for every version and chain mode.
                Dim ClsITA072 As ClsITA072
                ClsITA072 = New ClsITA072(ITZ99Z, ITA099)
                ClsITA072.ShowDialog()
                ClsITA072.Dispose()
            ' Unknown names do nothing, but the form is still re-enabled below.
            Case Else
        End Select

        Me.Enabled = True

    End Sub

    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Dim intIndex As Integer

        ' Only the first toolbar button is handled; clicks on any other toolbar button are
        ' ignored.
        intIndex = ctlToolBar.Buttons.IndexOf(e.Button)
        Select Case intIndex
            Case 0
                Me.Close()
        End Select
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)

        ' Written after the base OnClosed, even when the config failed to load in OnLoad and no
        ' start entry was logged.
        ITZ99Z.p_ITZ09F.WriteOPHistory( _
                3, _
                ITZ99Z.p_strChainCD, _
                ITZ99Z.p_strChainNM, _
                ITZ99Z.p_strVenderCD, _
                ITZ99Z.p_strVenderNM, _
                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

End Class
