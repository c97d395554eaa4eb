' Implements a menu form for the ITOPIP screens. On load it reads the "ITOPIP" configuration,
' applies it to the form and its labels and buttons, and logs a start entry to the usage history.
' Each function button opens a modal child form that receives this form's ITZ99Z and ITO99Z
' objects. On close it drops that configuration and logs an end entry.
Option Strict Off
Option Explicit On
Imports system.Resources

Public Class ClsITOPIP000
    Inherits ITZP.ClsITZ011

    ' モジュール定数 (定数名はMC_から始める) ******************************************
    ' モジュール変数 (変数名はMV_から始める) ******************************************
	Public ITZ99Z As ITZP.ClsITZ99Z
	Public PRISATRO099 As ITOP.ClsITO09C
	Public ITO99Z As ITOP.ClsITO99Z
    'メソッド (関数名はMF_から始める) ************************************************

#Region " Windows フォーム デザイナで生成されたコード "

	''' <summary>
	''' Builds fresh ITZ99Z and ITO99Z instances instead of taking a caller's, so context held by
	''' other forms is not visible here.
	''' </summary>
	Public Sub New()
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

		'InitializeComponent() 呼び出しの後で初期設定を追加します。
		ITZ99Z = New ITZP.ClsITZ99Z(False)
		ITO99Z = New ITOP.ClsITO99Z(False)

	End Sub
	
	''' <summary>
	''' Stores the caller's objects, so this form and every child form it opens share the same
	''' instances and their state.
	''' </summary>
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
		
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
		
		'InitializeComponent() 呼び出しの後で初期設定を追加します。
		ITZ99Z = paraITZ99Z
		ITO99Z = paraITO99Z
		
		
	End Sub

#End Region

    '----------------------------------------------------------------------------
    '　機能：イベントプロシージャの定義をします。（フォームロード・クロース等）
    '----------------------------------------------------------------------------

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' Must run before the property calls below, because they read p_dsSubConf, which this
        ' loads; OnClosed drops the same key.
        ITZ99Z.p_ITZ09E.GetConfFile("ITOPIP")

        '画面プロパティをセットする
        With ITZ99Z.p_ITZ09E
            ' The form and each control are looked up under this form's name in the first
            ' configuration table. A control added in the designer gets no configured properties
            ' until it has its own line here.
            Call .SetFrmProp(Me.Name, Me, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.lblMenu, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Button1, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Button2, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Button3, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Button4, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Button5, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Button6, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Button7, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Button8, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Button9, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Button10, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Label1, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Label2, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Label3, .p_dsSubConf.Tables(0))
            Call .SetCtlProp(Me.Name, Me.Label4, .p_dsSubConf.Tables(0))
        End With

        'ツールバーを表示する
        Call Me.Refresh()

        ' 使用履歴　作成
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    ''' <summary>
    ''' The base close runs first; then the configuration loaded in OnLoad is released, and an entry
    ''' ending in "終了" pairs with the "開始" entry written on load.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        MyBase.OnClosed(e)

        ITZ99Z.p_ITZ09E.DropConfData("ITOPIP")

        ' 使用履歴　作成
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(3, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    ''' <summary>
    ''' The sender's control name picks the case. Button3, Button4, Button5 and Button9 match no
    ''' case, so clicking them only disables and re-enables the form.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click, Button3.Click, Button2.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click
        Me.Enabled = False
        '各機能ボタン押下時の処理

        Select Case CType(sender, System.Windows.Forms.Control).Name

            Case "Button1"    '収穫報告各機能ボタン（輸入量報告）

                ' ShowDialog blocks until the child closes. A form shown modally is not disposed
                ' on close, so Dispose is called explicitly.
                Dim frmITOPIP011 As ClsITOPIP011
                frmITOPIP011 = New ClsITOPIP011(ITZ99Z, ITO99Z)
                frmITOPIP011.ShowDialog()
                frmITOPIP011.Dispose()

            Case "Button2"    '収穫報告各機能ボタン（生産月報調書）

                Dim frmITOPIP021 As ClsITOPIP021
                frmITOPIP021 = New ClsITOPIP021(ITZ99Z, ITO99Z)
                frmITOPIP021.ShowDialog()
                frmITOPIP021.Dispose()


            Case "Button6"    '集出荷報告各機能ボタン（輸入量報告）

                Dim frmITOPIP031 As CLSITOPIP031
                frmITOPIP031 = New CLSITOPIP031(ITZ99Z, ITO99Z)
                frmITOPIP031.ShowDialog()
                frmITOPIP031.Dispose()

            Case "Button7"    '備蓄状況報告各機能ボタン（輸入量報告）

                Dim frmITOPIP041 As CLSITOPIP041
                frmITOPIP041 = New CLSITOPIP041(ITZ99Z, ITO99Z)
                frmITOPIP041.ShowDialog()
                frmITOPIP041.Dispose()

            Case "Button8"    '卸売実績一覧表 各機能ボタン（卸売実績一覧表）

                Dim frmITOPIP051 As ClsITOPIP051
                frmITOPIP051 = New ClsITOPIP051(ITZ99Z, ITO99Z)
                frmITOPIP051.ShowDialog()
                frmITOPIP051.Dispose()

            Case "Button10"    '所在地別在庫量報告差異表各機能ボタン

                Dim frmITOPIP061 As ClsITOPIP061
                frmITOPIP061 = New ClsITOPIP061(ITZ99Z, ITO99Z)
                frmITOPIP061.ShowDialog()
                frmITOPIP061.Dispose()


        End Select

        Me.Enabled = True

    End Sub


    ''' <summary>
    ''' Toolbar buttons are identified by their position in the Buttons collection, not by name.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick

        '押されたボタンがどれかを取得する
        Select Case ctlToolBar.Buttons.IndexOf(e.Button)

            ' Only the first button acts. Closing the form triggers OnClosed, which writes the
            ' end-of-use history.
            Case 0
                '閉じる
                Call Me.Close()

        End Select

    End Sub
End Class
