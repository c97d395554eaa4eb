' A menu form: each button opens one child form, and that form runs modally. On load it hooks
' every Button directly inside ctlPanel to one shared click handler. It then reads the "ITAP"
' configuration, applies form and control properties, and writes a start entry to the operation
' history. Every child form is built with the same ITZ99Z and ITA099 objects, so they share
' session values such as chain and vendor codes. On closing, it warns when slips have not been
' issued yet. After closing, it writes an end entry.
Imports System.ComponentModel
Imports ITZP
Imports ITAP.ClsITA099
Imports ITZP.ClsITZ011
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09F

Public Class ClsITA000
    Inherits ClsITZ011
    '**********************************************
    '* 大臣在庫業者
    '**********************************************
    Dim ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' Both constructors create a new ClsITA099. That one instance is passed to every child form
    ''' opened from this menu, so whatever it holds carries over between those forms while the menu
    ''' is alive.
    ''' </summary>
    Dim ITA099 As ClsITA099

#Region "コンストラクタ"
    ''' <summary>
    '''コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Creates its own ClsITZ99Z, so the chain, vendor and version values used later come from
        ' that new object, not from a caller.
        MyBase.New()

        'デザイナで生成されたコンポーネントの初期化
        InitializeComponent()

        'ITZ99Z生成
        ITZ99Z = New ClsITZ99Z

        'ITA099生成
        ITA099 = New ClsITA099

    End Sub
    ''' <summary>
    '''オーバーロードコンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z)
        ' Stores the caller's ClsITZ99Z reference, so this menu and its child forms share the
        ' caller's session object. The parameter is never reassigned, so ByRef has no effect on
        ' the caller's variable.
        MyBase.New()

        'デザイナで生成されたコンポーネントの初期化
        InitializeComponent()

        'ITZ99Z 
        ITZ99Z = paraITZ99Z

        'ITA099生成
        ITA099 = New ClsITA099

    End Sub
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' ロードイベント処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim lstAllControls As New Collection
        Dim c As Control

        MyBase.OnLoad(e)

        ' This button exists only to supply the Button type for the comparison below.
        Dim btn As New Button

        ' Only direct children of ctlPanel are scanned. The type test is exact, so a subclass of
        ' Button, or a button nested in another container, gets no handler.
        For Each c In ctlPanel.Controls
            If c.GetType Is btn.GetType Then
                AddHandler c.Click, AddressOf Button_Click
            End If
        Next
        'Init Handlers

        '設定ファイルの読込
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP") Then

            'フォームとコントロールのプロパティ設定
            With ITZ99Z.p_ITZ09E
                'Form
                .SetFrmProp(Me.Name, Me, .p_dsSubConf.Tables(0))
                'コントロール
                .SetCtlProp(Me.Name, Me.lblMenu, .p_dsSubConf.Tables(0))
                ' These calls run only when GetConfFile returns True. If it fails, no properties
                ' are applied and no start entry is logged, but OnClosed still logs an end entry.
                ' Each button is passed with the form name and the first table of p_dsSubConf.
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

            '再描画
            Me.Refresh()

            '操作履歴の記録
            ITZ99Z.p_ITZ09F.WriteOPHistory(3,
                                              ITZ99Z.p_strChainCD,
                                              ITZ99Z.p_strChainNM,
                                              ITZ99Z.p_strVenderCD,
                                              ITZ99Z.p_strVenderNM,
                                              ITZ99Z.p_ITZ09C.GetFormName(Me),
                                              ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")
        End If

    End Sub

    ''' <summary>
    ''' クロージングイベント処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' The base call runs first, so Closing handlers fire before the check below. e.Cancel is
        ' never set here, so the check cannot stop the form from closing.
        MyBase.OnClosing(e)

        ' The check runs only when p_intChainMod is not 8 and Button8, which opens ClsITA051, is
        ' visible.
        Dim strSelSQL As String
        '伝票発行を行っていないデータの確認
        If ITZ99Z.p_intChainMod <> 8 AndAlso Button8.Visible = True Then


            ' Counts live (DNH_DEL_F = 0) ITTDNH rows that have no DNH_DHK_DT for the current
            ' chain and vendor. Single quotes are doubled so a code such as O'Brien becomes
            ' 'O''Brien' inside the literal.
            strSelSQL = "SELECT COUNT(*)"
            strSelSQL &= ControlChars.CrLf & "FROM  ITTDNH"
            strSelSQL &= ControlChars.CrLf & "WHERE DNH_DHK_DT IS NULL"
            strSelSQL &= ControlChars.CrLf & "AND   DNH_DEL_F  = 0"
            strSelSQL &= ControlChars.CrLf & "AND   DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
            strSelSQL &= ControlChars.CrLf & "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"


            With ITZ99Z.p_ITZ09D
                Call .OpenReader(.p_oleRdr, strSelSQL)

                ' COUNT(*) always returns exactly one row, so the result of Read is not checked.
                .p_oleRdr.Read()

                ' A count of zero closes the reader and leaves without any message. Otherwise the
                ' reader is closed below before the warning is shown.
                If .p_oleRdr.Item(0) = 0 Then
                    .p_oleRdr.Close()
                    Exit Sub
                End If

                .p_oleRdr.Close()

            End With

            ' Message code 93 is shown with the form caption. Its return value is discarded, so
            ' the close goes ahead either way.
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票発行を行っていないデータがあります", Me.Text)

        End If

    End Sub



    ''' <summary>
    ''' メニューボタンクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button_Click(sender As Object, e As EventArgs)
        ' Dispatch is by control Name. A renamed button matches no Case and does nothing when
        ' clicked.
        Select Case CType(sender, Button).Name
            Case "Button1"
                ' Both branches build the same form. p_strVersion only changes the target for
                ' Button5 and Button6; Button10 ignores it.
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim frmITA011 As New ClsITA011(ITZ99Z, ITA099)
                    ' ShowDialog blocks until the child closes. A modal form is not disposed
                    ' automatically, so Dispose releases it here.
                    frmITA011.ShowDialog()
                    frmITA011.Dispose()
                Else
                    Dim frmITA011 As New ClsITA011(ITZ99Z, ITA099)
                    frmITA011.ShowDialog()
                    frmITA011.Dispose()
                End If
            Case "Button2"
                'NSKの場合
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim frmITA021 As New ClsITA021(ITZ99Z, ITA099)
                    frmITA021.ShowDialog()
                    frmITA021.Dispose()
                Else
                    Dim frmITA021 As New ClsITA021(ITZ99Z, ITA099)
                    frmITA021.ShowDialog()
                    frmITA021.Dispose()
                End If
            Case "Button3"
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim frmITA023 As New ClsITA023(ITZ99Z, ITA099)
                    frmITA023.ShowDialog()
                    frmITA023.Dispose()
                Else
                    Dim frmITA023 As New ClsITA023(ITZ99Z, ITA099)
                    frmITA023.ShowDialog()
                    frmITA023.Dispose()
                End If
            Case "Button4"
                'NSKの場合
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim frmITA022 As New ClsITA022(ITZ99Z, ITA099)
                    frmITA022.ShowDialog()
                    frmITA022.Dispose()
                Else
                    Dim frmITA022 As New ClsITA022(ITZ99Z, ITA099)
                    frmITA022.ShowDialog()
                    frmITA022.Dispose()
                End If
            Case "Button5"
                'NSKの場合
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim frmIT061 As New ClsITA061(ITZ99Z, ITA099)
                    frmIT061.ShowDialog()
                    frmIT061.Dispose()
                Else
                    ' Example: when the version is not NSK and p_intChainMod is 6, ClsITA063
                    ' opens. When the version is NSK, ClsITA061 opens whatever the mode.
                    Select Case ITZ99Z.p_intChainMod
                        Case 6
                            Dim frmITA063 As New ClsITA063(ITZ99Z, ITA099)
                            frmITA063.ShowDialog()
                            frmITA063.Dispose()
                        Case Else
                            Dim frmITA061 As New ClsITA061(ITZ99Z, ITA099)
                            frmITA061.ShowDialog()
                            frmITA061.Dispose()
                    End Select
                End If
            Case "Button6"
                'NSKの場合
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim frmITA091 As New ClsITA091(ITZ99Z, ITA099)
                    frmITA091.ShowDialog()
                    frmITA091.Dispose()
                Else
                    Dim frmITA081 As New ClsITA081(ITZ99Z, ITA099)
                    frmITA081.ShowDialog()
                    frmITA081.Dispose()
                End If
            Case "Button7"
                'NSKの場合
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim frmITA041 As New ClsITA041(ITZ99Z, ITA099)
                    frmITA041.ShowDialog()
                    frmITA041.Dispose()
                Else
                    Dim frmITA041 As New ClsITA041(ITZ99Z, ITA099)
                    frmITA041.ShowDialog()
                    frmITA041.Dispose()
                End If
            Case "Button8"
                'NSKの場合
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim frmITA051 As New ClsITA051(ITZ99Z, ITA099)
                    frmITA051.ShowDialog()
                    frmITA051.Dispose()
                Else
                    Dim frmITA051 As New ClsITA051(ITZ99Z, ITA099)
                    frmITA051.ShowDialog()
                    frmITA051.Dispose()
                End If
            Case "Button9"
                'NSKの場合
                If ITZ99Z.p_strVersion = "NSK" Then
                    Dim frmITA031 As New ClsITA031(ITZ99Z, ITA099)
                    frmITA031.ShowDialog()
                    frmITA031.Dispose()
                Else
                    Dim frmITA031 As New ClsITA031(ITZ99Z, ITA099)
                    frmITA031.ShowDialog()
                    frmITA031.Dispose()
                End If
            Case "Button10"
                Dim frmITA071 As New ClsITA071(ITZ99Z, ITA099)
                frmITA071.ShowDialog()
                frmITA071.Dispose()

        End Select

    End Sub

    ''' <summary>
    ''' ツールバーボタンクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        'クリックされたボタンの位置で処理を分岐
        Select Case ctlToolBar.Buttons.IndexOf(e.Button)
            ' The branch depends on the button's position in the toolbar. Only position 0 is
            ' handled and it closes the form, so reordering the toolbar changes which button
            ' exits.
            Case 0
                '終了
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' クローズイベント処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        ' Logs after the base OnClosed call, using the same code 3 and form name as the start
        ' entry but with the 終了 suffix, so each session is logged as a start and end pair.
        MyBase.OnClosed(e)
        '操作履歴の記録
        ITZ99Z.p_ITZ09F.WriteOPHistory(3,
                                       ITZ99Z.p_strChainCD,
                                       ITZ99Z.p_strChainNM,
                                       ITZ99Z.p_strVenderCD,
                                       ITZ99Z.p_strVenderNM,
                                       ITZ99Z.p_ITZ09C.GetFormName(Me),
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")

    End Sub

#End Region

End Class
