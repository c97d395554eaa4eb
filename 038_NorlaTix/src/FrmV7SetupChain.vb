' Provides a chain-wide settings screen with four panels chosen from the MenuList toolbar: data
' retention and cleanup, printer and report preview, input/output layout mapping, and item master
' auto-registration. The constructor only stores the shared info object and two integers, and
' OnLoad must build the screen-control helper scr and the general XML helper gnrl before any panel
' loader runs, because those loaders read through them. The integers pick which panel opens first
' and whether the other toolbar buttons stay usable. The retention, auto-delete and
' auto-registration panels all read and write the same gnrl document and persist it with
' xmlFileMake. The layout and printer panels build their own lookup lists, which their later
' button handlers index into.
Imports IT2ShareInfo
Imports GarleDex
Imports WeldeVio
Imports PrivoLia
Imports System.Xml
Imports SelsaRex
Imports CaldaLio

Public Class FrmV7SetupChain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナ で生成されたコード "

    ''' <summary>
    ''' Stores the shared info by reference and copies the two integers into j and part; no files
    ''' are read here, since OnLoad builds every helper that depends on Info.
    ''' </summary>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo, ByVal i As Integer, ByVal a As Integer)
        MyBase.New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        'クラス共通情報
        Info = prmInfo
        j = i
        part = a

    End Sub

#End Region

#Region "メンバー変数定義"
    ''' <summary>
    ''' Supplies the chain name, the XML, XSD and report directories, the chain mode and the history
    ''' logger used throughout the form.
    ''' </summary>
    Private Info As clsShareInfo        'INFOオブジェクト
    ''' <summary>
    ''' Created in OnLoad from the database control, chain code and user code, then loaded with the
    ''' DISPLAY_ID screen XML; setSimpleObjectProperty applies that XML's settings to each control
    ''' passed in.
    ''' </summary>
    Private scr As clsScreenCtl         '画面制御オブジェクト
    ''' <summary>
    ''' Opened in OnLoad on GN_XMLID plus ".xml" in the chain XML directory; the DATA_ARRANGE,
    ''' AUTO_DATA_DEL and ITEM_AUTO_REC sections of this one document are shared by three panels.
    ''' </summary>
    Private gnrl As clsGeneralXml           '汎用オブジェクト
    Private Const DISPLAY_ID As String = "DISP_FrmV7SetupChain"                 '画面制御XMLファイル名
    Private Const GN_XMLID As String = "GN_SetupChain"                          '汎用XMLファイル名

    '補充データ整理用の時期区分
    Private Const c_START As String = "START"   'データ整理：直前開店時
    Private Const c_END As String = "END"       'データ整理：直前閉店時


    '画面制御用(prmIntBtnKbn)
    Private Const DISPLAY_NAME As String = "FrmV7SetupChain"
    ''' <summary>
    ''' OnLoad compares this with 1 to 4: 1 opens the retention panel, 2 the layout panel, 3 the
    ''' printer list and 4 the auto-registration panel; any other value matches no branch, so OnLoad
    ''' selects no panel.
    ''' </summary>
    Private j As Integer                        '０：保有期間、１：プリンタ、２：入出力
    ''' <summary>
    ''' In OnLoad, 0 leaves all four toolbar buttons enabled and 1 disables every button except the
    ''' opened one, so the user cannot switch panels; other values match neither branch.
    ''' </summary>
    Private part As Integer                     '０：店舗リテール（両方設定）、1:店舗のみ 2:リテールのみ

    '画面用変数
    Private booBut0Push As Boolean = False                               '古いデータ整理時押下判別フラグ
    Private booBut1Push As Boolean = False                               'プリンタ設定時押下判別フラグ
    Private booBut2Push As Boolean = False                               '入出力レイアウト時押下判別フラグ
    Private booBut3Push As Boolean = False                               '入出力レイアウト時押下判別フラグ
    ''' <summary>
    ''' Toolbar index of the panel now shown: 0 is Panel01, 1 is Panel03, 2 is Panel02 and 3 is
    ''' Panel04, so button order and panel numbers differ for 1 and 2.
    ''' </summary>
    Private intButPush As Integer                                   '最後に押されたボタンSF
    Private gnrl_SHIP As WeldeVio.clsGeneralXml                 '商品マスタのCSV項目XML
    ''' <summary>
    ''' Compared against the entered period by btnDataDelete_Click and updated only by Button1_Click
    ''' after a successful save; the loop variable of the same name in setList shadows it.
    ''' </summary>
    Private i As Integer                                            '標準保有期間
#End Region

#Region "入出力レイアウト設定用変数定義"
    '入出力レイアウト設定用変数
    Dim IOxml As clsInOutXml                                        '入出力定義客先拡張クラス

    ''' <summary>
    ''' Holds data-type keys in the same order as the cboKey items, so cboKey.SelectedIndex indexes
    ''' it directly; the items show names, not keys.
    ''' </summary>
    Dim DataKeyAryLst As ArrayList                                  'XML項目リスト
    ''' <summary>
    ''' Filled by getInOutDefineDrAry when a data type is chosen, and scanned again by setRdoType
    ''' when a format is picked.
    ''' </summary>
    Dim IoXmlDrAry() As DataRow                                     '入出力定義用行オブジェクト
#End Region

#Region "プリンタ設定用変数定義"
    ''' <summary>
    ''' Both tables are rebuilt by setList, keyed by report name: this one maps to report IDs and is
    ''' only used to check that the selected name was loaded.
    ''' </summary>
    Dim reportIDHash As Hashtable           '格納用配列(key,report_id)
    ''' <summary>
    ''' Maps each report name to its report setting file name, which the preview handlers combine
    ''' with the chain XML directory.
    ''' </summary>
    Dim reportXmlHash As Hashtable          '格納用配列(key,report_id)
    ''' <summary>
    ''' Replaced by a new instance on every preview, so no state from an earlier report carries
    ''' over.
    ''' </summary>
    Dim PrintXml As clsPrintXml                                     '帳票定義情報XML操作用オブジェクト
    Dim sysconfDrAry() As DataRow = Nothing                         '帳票プリンタ設定ファイル用行オブジェクト列
    Private Const c_REPORT As String = "REPORT"                     '帳票プリンタ設定ファイル用データセットXML解析定数(帳票行)
    Private Const c_REPORT_NAME As String = "REPORT_NAME"           '帳票プリンタ設定ファイル用データセットXML解析定数(帳票)
    Private Const c_REPORT_ID As String = "REPORT_ID"               '帳票プリンタ設定ファイル用データセットXML解析定数(帳票ID)
    Private Const c_REPORT_SET_FILE As String = "REPORT_SET_FILE"   '帳票プリンタ設定ファイル用データセットXML解析定数(帳票設定ファイル)
#End Region

#Region "データ整理実行"
    ''' <summary>
    ''' Passed to the checkpoint writer while data arrangement runs; the checkpoint file is deleted
    ''' again in btnDataDelete_Click's Finally block.
    ''' </summary>
    Private Const ERR_CODE_DEL As String = "3000"         'データ整理失敗エラーコード
#End Region

    ''' <summary>
    ''' Calls the base OnLoad first, then builds scr and gnrl, and only then opens the starting
    ''' panel, since DataClear, ReadEnvironFile and setLayout all depend on those two objects.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            '親のOnloadを呼ぶ
            MyBase.OnLoad(e)

            '画面制御クラスの生成
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            '汎用XMLオブジェクト生成
            gnrl = New WeldeVio.clsGeneralXml(IO.Path.Combine(Info.DIR_CHAIN_XML, GN_XMLID & ".xml"))

            '画面制御XMLの読込
            scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            'オブジェクトのプロパティの設定
            With scr
                ' Only these two controls receive screen-control properties at load time; the
                ' layout panel's controls receive theirs in setLayout.
                .setSimpleObjectProperty(GroupBox8)
                .setSimpleObjectProperty(Button3)
            End With


            ' The caption, heading and notice are all built from the chain name, so they follow
            ' whichever chain Info describes.
            Me.Text = Info.CHAIN_NAME & "共通設定"
            Label1.Text = Info.CHAIN_NAME & "共通設定"
            Label2.Text = Info.CHAIN_NAME & "共通設定画面で行った設定は、全ての利用会社に共通で設定されます"

            ' With part 0, each j value shows one panel, marks its toolbar button as pushed,
            ' records it in intButPush and loads its data, while the other buttons stay enabled
            ' for switching.
            If part = 0 Then
                If j = 1 Then
                    Me.Panel01.Visible = True
                    Me.Panel02.Visible = False
                    Me.Panel03.Visible = False
                    Me.Panel04.Visible = False
                    ' Button 0 pairs with Panel01, and DataClear fills the retention controls from
                    ' gnrl.
                    MenuList.Buttons(0).Pushed = True
                    intButPush = 0
                    DataClear()
                End If

                If j = 2 Then
                    Me.Panel01.Visible = False
                    Me.Panel02.Visible = True
                    Me.Panel03.Visible = False
                    Me.Panel04.Visible = False
                    ' j = 2 pushes button 2 and shows Panel02, the layout panel, whose combo is
                    ' filled by setLayout.
                    MenuList.Buttons(2).Pushed = True
                    intButPush = 2
                    setLayout()
                End If

                If j = 3 Then
                    Me.Panel01.Visible = False
                    Me.Panel02.Visible = False
                    Me.Panel03.Visible = True
                    Me.Panel04.Visible = False
                    ' j = 3 pushes button 1, not button 3, because button 1 drives the printer
                    ' list in Panel03.
                    MenuList.Buttons(1).Pushed = True
                    intButPush = 1
                    setList()
                End If

                If j = 4 Then
                    Me.Panel01.Visible = False
                    Me.Panel02.Visible = False
                    Me.Panel03.Visible = False
                    Me.Panel04.Visible = True
                    MenuList.Buttons(3).Pushed = True
                    intButPush = 3
                    ' ReadEnvironFile already reports its own failures in a message box, so
                    ' nothing further is done with its result here.
                    If Not ReadEnvironFile() Then

                    End If
                End If

            ElseIf part = 1 Then
                ' With part 1, the same panel choice is made, but every other toolbar button is
                ' disabled, so the form stays on the one panel it opened with.
                If j = 1 Then
                    Me.Panel01.Visible = True
                    Me.Panel02.Visible = False
                    Me.Panel03.Visible = False
                    Me.Panel04.Visible = False
                    MenuList.Buttons(0).Pushed = True
                    MenuList.Buttons(1).Enabled = False
                    MenuList.Buttons(2).Enabled = False
                    MenuList.Buttons(3).Enabled = False
                    intButPush = 0
                    DataClear()
                End If

                If j = 2 Then
                    Me.Panel01.Visible = False
                    Me.Panel02.Visible = True
                    Me.Panel03.Visible = False
                    Me.Panel04.Visible = False
                    MenuList.Buttons(2).Pushed = True
                    MenuList.Buttons(0).Enabled = False
                    MenuList.Buttons(1).Enabled = False
                    MenuList.Buttons(3).Enabled = False
                    intButPush = 2
                    setLayout()
                End If

                If j = 3 Then
                    Me.Panel01.Visible = False
                    Me.Panel02.Visible = False
                    Me.Panel03.Visible = True
                    Me.Panel04.Visible = False
                    MenuList.Buttons(1).Pushed = True
                    MenuList.Buttons(0).Enabled = False
                    MenuList.Buttons(2).Enabled = False
                    MenuList.Buttons(3).Enabled = False
                    intButPush = 1
                    setList()
                End If

                If j = 4 Then
                    Me.Panel01.Visible = False
                    Me.Panel02.Visible = False
                    Me.Panel03.Visible = False
                    Me.Panel04.Visible = True
                    MenuList.Buttons(3).Pushed = True
                    MenuList.Buttons(0).Enabled = False
                    MenuList.Buttons(1).Enabled = False
                    MenuList.Buttons(2).Enabled = False
                    intButPush = 3
                    ReadEnvironFile()
                End If
            End If

            '共通設定用履歴出力
            Info.setProcHistory(Info.CHAIN_NAME & "用設定", "画面開始", 0)

            ' Forces a repaint so the chosen panel and pushed button appear before the user
            ' interacts.
            Me.Refresh()
        Catch ex As Exception
            ' Any failure while building the screen is shown with its stack trace, logged with
            ' level 9 instead of the 0 used elsewhere, and the form is disposed.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical, Me.Text)
            Info.setProcHistory(Info.CHAIN_NAME & "用設定", "画面作成エラー", 9)
            MyBase.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Decides which panel to show from the toolbar state, not from which button raised the event:
    ''' the previous button is un-pushed first, so a button still pushed must be the newly clicked
    ''' one. If none is pushed, the previous panel is chosen again. For example, if intButPush is 0
    ''' and button 1 is now pushed, button 0 is cleared, booBut1Push is set, Panel03 is shown and
    ''' setList runs.
    ''' </summary>
    Private Sub MenuList_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles MenuList.ButtonClick
        Try

            booBut0Push = False
            booBut1Push = False
            booBut2Push = False
            booBut3Push = False

            ' Clearing the previous button first is what lets the check below find the new one;
            ' without it the old button would win, because it is tested earlier in the chain.
            If intButPush = 0 Then
                MenuList.Buttons(0).Pushed = False
            ElseIf intButPush = 1 Then
                MenuList.Buttons(1).Pushed = False
            ElseIf intButPush = 2 Then
                MenuList.Buttons(2).Pushed = False
            ElseIf intButPush = 3 Then
                MenuList.Buttons(3).Pushed = False
            End If

            If MenuList.Buttons(0).Pushed = True Then
                booBut0Push = True
            ElseIf MenuList.Buttons(1).Pushed = True Then
                booBut1Push = True
            ElseIf MenuList.Buttons(2).Pushed = True Then
                booBut2Push = True
            ElseIf MenuList.Buttons(3).Pushed = True Then
                booBut3Push = True
            ElseIf intButPush = 0 Then
                booBut0Push = True
            ElseIf intButPush = 1 Then
                booBut1Push = True
            ElseIf intButPush = 2 Then
                booBut2Push = True
            ElseIf intButPush = 3 Then
                booBut3Push = True
            End If


            If booBut0Push = True Then

                Me.Panel01.Visible = True
                Me.Panel02.Visible = False
                Me.Panel03.Visible = False
                Me.Panel04.Visible = False
                MenuList.Buttons(0).Pushed = True
                MenuList.Buttons(1).Pushed = False
                MenuList.Buttons(2).Pushed = False
                MenuList.Buttons(3).Pushed = False
                intButPush = 0

                ' Reloads the retention values from gnrl, so unsaved edits on this panel are
                ' replaced each time it is selected.
                DataClear()

            End If

            If booBut1Push = True Then
                Me.Panel01.Visible = False
                Me.Panel02.Visible = False
                Me.Panel03.Visible = True
                Me.Panel04.Visible = False
                MenuList.Buttons(0).Pushed = False
                MenuList.Buttons(1).Pushed = True
                MenuList.Buttons(2).Pushed = False
                MenuList.Buttons(3).Pushed = False
                intButPush = 1

                ' Rebuilds the report list and both hash tables from the system configuration file
                ' on each visit.
                setList()

            End If

            '入出力レイアウト
            If booBut2Push = True Then
                Me.Panel01.Visible = False
                Me.Panel02.Visible = True
                Me.Panel03.Visible = False
                Me.Panel04.Visible = False
                MenuList.Buttons(0).Pushed = False
                MenuList.Buttons(1).Pushed = False
                MenuList.Buttons(2).Pushed = True
                MenuList.Buttons(3).Pushed = False

                intButPush = 2

                ' Re-reads the layout definitions and resets the combo and radio buttons, so any
                ' earlier selection is cleared.
                setLayout()

            End If
            ' Panel04 holds the auto-registration check boxes, which ReadEnvironFile fills from
            ' the ITEM_AUTO_REC section.
            If booBut3Push = True Then
                Me.Panel01.Visible = False
                Me.Panel02.Visible = False
                Me.Panel03.Visible = False
                Me.Panel04.Visible = True
                MenuList.Buttons(0).Pushed = False
                MenuList.Buttons(1).Pushed = False
                MenuList.Buttons(2).Pushed = False
                MenuList.Buttons(3).Pushed = True

                intButPush = 3

                ReadEnvironFile()

            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, vbCritical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the screen-end history entry each time the form begins closing.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Info.setProcHistory(Info.CHAIN_NAME & "用設定", "画面終了", 0)

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Any button on ctlToolBar closes the form, which runs OnClosing's history entry.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        Close()
    End Sub

    ''' <summary>
    ''' F4 and F10 return True without any action, which stops default handling of those keys; F12
    ''' closes the form, and all other keys go to the base class. KeyPreview is turned off while a
    ''' key is handled and restored in Finally. If an exception is caught, the function ends without
    ''' a Return and so yields False, the Visual Basic default.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            '任意のキーのプレビューを無効
            Me.KeyPreview = False

            '作成したkeyDataで分岐
            Select Case keyData

                'F4キー
                Case Keys.F4, Keys.F10

                    Return True

                    'F12キー
                Case Keys.F12

                    Me.Close()
                    Return True

                Case Else

                    Return MyBase.ProcessCmdKey(msg, keyData)

            End Select

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical, Me.Text)
        Finally
            '任意のキーのプレビューを有効
            Me.KeyPreview = True
        End Try

    End Function

    '保存ボタン押下時、データの保存
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' DataSaving validates and writes the period; only after it succeeds is the field i
        ' updated, so btnDataDelete_Click then treats this value as the confirmed one.
        If DataSaving() Then
            '標準保有期間の設定値を保存する
            Me.i = CInt(Me.NumSaving.Value)
            MsgBox("保存が終了しました", vbInformation, Me.Text)
        End If

    End Sub

#Region "データ整理設定画面用/ｲﾍﾞﾝﾄ"
    '   MODULE_NAME    : データ整理実行ボタン押下時イベント
    '   日  付         : 2008/11/17
    '   機能概要       : データを再整理する
    '   備考           : 
    '-------------------------------------------------------------------------------
    Private Sub btnDataDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataDelete.Click
        ' Runs a manual cleanup with the entered retention period in months after confirmation. If
        ' the entry differs from both the field i and the saved DATATERM, the user is first asked
        ' to save it. A checkpoint file is written before DataArrange runs and deleted in Finally,
        ' including on the early Exit Sub paths, because Finally always runs.
        Dim strDelSapan As String           'データ整理日数
        Dim result As DialogResult          '戻り値用
        Dim xmlVal As Integer               'データ設定XML保整理期間
        ' Built from Info.DIR_XML rather than the chain directory, and created before the Try, so
        ' Finally can always call deleteXml on it.
        Dim oCkPXml As New WeldeVio.ClsCheckPointXml(Info.DIR_XML)

        ' A blank entry stops here before any comparison, so the CInt below is not reached for
        ' that case.
        Try
            '保存期間が空白の場合は、処理を行わないようにする
            If Me.NumSaving.Text.Trim = String.Empty Then
                MsgBox("保有期間を指定してください", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '保存期間が設定値と異なれば、処理を行わないようにする
            If gnrl.getValue("DATA_ARRANGE", "DATATERM") = String.Empty Then
                ' When no period has been saved yet, the entry itself is used, so the comparison
                ' below always matches and no save is offered.
                xmlVal = CInt(Me.NumSaving.Text)
            Else
                ' Integer.Parse throws on non-numeric saved content; the outer Catch shows that
                ' error and Finally still removes the checkpoint file.
                xmlVal = Integer.Parse(gnrl.getValue("DATA_ARRANGE", "DATATERM"))
            End If
            ' Or evaluates both sides. For example, with saved DATATERM 6, field i 0 and an entry
            ' of 3, neither matches, so the user is asked to save first; answering Yes saves 3 and
            ' the cleanup proceeds with result still Yes.
            If Me.NumSaving.Value = i Or Me.NumSaving.Value = xmlVal Then
                ' A period of 0 gets a separate wording, because it removes everything received or
                ' created before today.
                If Me.NumSaving.Value.ToString = 0 Then
                    result = MsgBox("本日より以前に受信又は作成されたデータを削除しますが、よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text)
                Else
                    result = MsgBox("保有期間 " & Me.NumSaving.Value.ToString & " ヶ月でデータ整理を開始しますが、よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text)
                End If
            Else
                '値が異なる場合は、処理の実行の前に設定値が正しいかを問い合わせる
                result = MsgBox("変更した保存期間を保存し、データ整理の実行を行いますか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text)
                ' If the save fails, DataSaving has already shown why, and no cleanup runs;
                ' answering No leaves result as No, so the block below is skipped.
                If result = DialogResult.Yes Then
                    If Not DataSaving() Then
                        Exit Sub
                    End If
                End If
            End If

            If result = DialogResult.Yes Then
                '保存期間の設定を記録
                strDelSapan = Me.NumSaving.Text.Trim
                'データ再作成実行
                Dim frmDB As New frmDBMaintenance(Info)

                ' The history entry records the period in brackets before the run starts, so it is
                ' written even if DataArrange then fails.
                Info.setProcHistory(Info.CHAIN_NAME & "用設定", "データ整理実行 [" & strDelSapan & "]", 0)

                'チェックポイント書込完了（データ整理開始）
                Call oCkPXml.writeXml("データ整理処理", ERR_CODE_DEL)

                ' A False result from DataArrange ends the handler after a severe-error message
                ' and a history entry; the checkpoint file is still deleted by Finally.
                If Not frmDB.DataArrange(strDelSapan, False, False, True) Then
                    MsgBox("データ整理中に重大なエラーが発生しました" & vbCrLf & _
                           "このままの状態で、サポート窓口までご連絡をお願いします", MsgBoxStyle.Exclamation, Me.Text)
                    Info.setProcHistory(Info.CHAIN_NAME & "用設定", "データ整理実行中に重大なエラーが発生したため、処理を中断しました", 0)
                    Exit Sub
                End If
                MsgBox("データ整理が完了しました", MsgBoxStyle.Information, Me.Text)
                Info.setProcHistory(Info.CHAIN_NAME & "用設定", "データ整理実行完了", 0)
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical, Me.Text)
        Finally
            '終了感知用XML削除
            oCkPXml.deleteXml()
        End Try
    End Sub

    '   MODULE_NAME    : 自動データ削除設定保存ボタン押下時イベント
    '   日  付         : 2017/09/05
    '   機能概要       : 自動データ削除の有効設定保存実行
    '   備考           : 
    '-------------------------------------------------------------------------------
    Private Sub btnAutoDataDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoDataDelete.Click
        ' Saves the automatic deletion flag and confirms only on success; AutoDeleteSettingSaving
        ' shows its own failure messages.
        Try
            '自動データ削除設定保存処理
            If Me.AutoDeleteSettingSaving Then
                MsgBox("自動データ削除設定の保存が完了しました", MsgBoxStyle.Information, Me.Text)
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical, Me.Text)
        End Try
    End Sub

    '   MODULE_NAME    : 自動データ削除設定保存処理
    '   日  付         : 2017/09/05
    '   機能概要       : 自動データ削除の有効設定を保存する
    '   備考           : 
    '-------------------------------------------------------------------------------
    Private Function AutoDeleteSettingSaving() As Boolean
        ' Writes 1 or 0 to AUTO_DATA_DEL/DATA_DEL_FLAG depending on the Yes radio button, then
        ' persists gnrl. Turning the feature on is refused while DATATERM in the document is
        ' empty, so a period must be saved first, not just typed. Every failure path resets the
        ' radio to No, so the screen shows the feature as off.
        Try
            Dim deleteFlag As Integer = 0 '自動データ削除機能利用フラグ（0:利用しない 1:利用する）

            '自動データ削除機能利用フラグを取得
            If rdbAutoSetYes.Checked = True Then
                deleteFlag = 1
            End If

            '自動データ削除機能有効設定をして、保有期間が未設定の場合にはエラーメッセージを表示し処理中断
            If (deleteFlag = 1) AndAlso (gnrl.getValue("DATA_ARRANGE", "DATATERM") = String.Empty) Then
                MsgBox("保有期間を指定し保存してください", MsgBoxStyle.Exclamation, Me.Text)
                rdbAutoSetNo.Checked = True
                Return False
            End If

            '対象データを書き込みを行う
            If Not gnrl.setEditValue("AUTO_DATA_DEL", "DATA_DEL_FLAG", deleteFlag.ToString) Then
                MsgBox("自動データ削除設定の保存に失敗しました" & vbCrLf & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                rdbAutoSetNo.Checked = True
                Return False
            End If
            '書き込みを行う
            If Not gnrl.xmlFileMake() Then
                MsgBox("自動データ削除設定の保存に失敗しました" & vbCrLf & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                rdbAutoSetNo.Checked = True
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox("自動データ削除設定の保存に失敗しました" & vbCrLf & _
                    ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, vbCritical, Me.Text)
            Return False
        End Try
    End Function

#End Region

#Region "入出力レイアウト設定画面用/ｲﾍﾞﾝﾄ"

    '入出力レイアウト定義書き込み
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Validates in this order: a data type, a format radio and a direction. It then opens the
        ' one modal mapping form that matches the type, format and direction, and disposes it when
        ' it closes.
        If cboKey.SelectedIndex < 0 Then
            MsgBox("情報種が選択されていません", vbExclamation, Me.Text)
            Exit Sub
        End If

        ' And evaluates all three operands; the check passes if any of the three format radios is
        ' checked.
        If rdoCSV.Checked = False And rdoFix.Checked = False And rdoXML.Checked = False Then
            MsgBox("形式が選択されていません", vbExclamation, Me.Text)
            Exit Sub

        End If

        Dim prmIntInOut As Integer              '出力、入力の判定値
        Dim prmIntDataType As Integer           '入力、出力の判定値(clsInOutXml)

        ' Direction is encoded as 0 for input and 1 for output, and only input opens the packing
        ' and ShipV2 forms below.
        If rdoIn.Checked = True Then
            prmIntInOut = 0
        ElseIf rdoOut.Checked = True Then
            prmIntInOut = 1
        Else
            MsgBox("処理区分が選択されていません", vbExclamation, Me.Text)
            Exit Sub
        End If

        ' Only CSV (0) and fixed-length (1) get a data type value; any other radio state ends the
        ' handler here with a message.
        If rdoCSV.Checked = True Then
            prmIntDataType = 0
        ElseIf rdoFix.Checked = True Then
            prmIntDataType = 1
        Else
            MsgBox("形式が選択されていません", vbExclamation, Me.Text)
            Exit Sub

        End If

        'クールセクション対応
        'Return False,Return True,NotChain は False
        'ShipV2 Chain Return True,ShipV2 Chain Cool は True
        Dim booShipV2 As Boolean = False

        ' booShipV2 is True only for key SHI, input direction, and a CHAIN_MODE equal to one of
        ' the two listed values; every other case uses the general forms.
        If DataKeyAryLst(cboKey.SelectedIndex) = "SHI" AndAlso prmIntInOut = 0 Then
            Select Case Info.CHAIN_MODE
                Case 22001, 24001
                    booShipV2 = True
            End Select
        End If

        ' PTB opens the price tag form for either direction and passes only the format code, not
        ' the key.
        If DataKeyAryLst(cboKey.SelectedIndex) = "PTB" Then
            Dim frm As New PrivoLia.FrmV7PriceTagNum(Info, prmIntDataType)
            frm.ShowDialog()
            frm.Dispose()
            Exit Sub
        ElseIf DataKeyAryLst(cboKey.SelectedIndex) = "PAC" Then
            If rdoCSV.Checked Then
                If prmIntInOut = 0 Then
                    Dim frmIn As New PrivoLia.FrmV7MapSetPackingCSVIn(Info, DataKeyAryLst(cboKey.SelectedIndex))
                    frmIn.ShowDialog()
                    frmIn.Dispose()
                    Exit Sub
                End If
                '出力は無し（特殊なマッピング項目なので）
            Else
                If prmIntInOut = 0 Then
                    Dim frmIn As New PrivoLia.FrmV7MapSetInPackingStruct(Info, DataKeyAryLst(cboKey.SelectedIndex))
                    frmIn.ShowDialog()
                    frmIn.Dispose()
                    Exit Sub
                End If
                '出力は無し（特殊なマッピング項目なので）
            End If

        ElseIf booShipV2 Then
            If rdoCSV.Checked Then
                Dim frmIn As New PrivoLia.FrmV7MapSetShipV2CSVIn(Info, DataKeyAryLst(cboKey.SelectedIndex))
                frmIn.ShowDialog()
                frmIn.Dispose()
                Exit Sub

            ElseIf rdoFix.Checked Then
                Dim frmIn As New PrivoLia.FrmV7MapSetInShipV2Struct(Info, DataKeyAryLst(cboKey.SelectedIndex))
                frmIn.ShowDialog()
                frmIn.Dispose()
                Exit Sub

            End If
        Else
            ' The general case covers every format and direction pair with its own form, each
            ' given the selected key.
            If rdoCSV.Checked Then
                If prmIntInOut = 0 Then
                    Dim frmIn As New PrivoLia.FrmV7MapSetCSVIn(Info, DataKeyAryLst(cboKey.SelectedIndex))
                    frmIn.ShowDialog()
                    frmIn.Dispose()
                    Exit Sub
                Else
                    Dim frmOut As New PrivoLia.FrmV7MapSetCSVOut(Info, DataKeyAryLst(cboKey.SelectedIndex))
                    frmOut.ShowDialog()
                    frmOut.Dispose()
                    Exit Sub
                End If
            ElseIf rdoFix.Checked Then
                If prmIntInOut = 0 Then
                    Dim frmIn As New PrivoLia.FrmV7MapSetInStruct(Info, DataKeyAryLst(cboKey.SelectedIndex))
                    frmIn.ShowDialog()
                    frmIn.Dispose()
                    Exit Sub
                Else
                    Dim frmOut As New PrivoLia.FrmV7MapSetOutStruct(Info, DataKeyAryLst(cboKey.SelectedIndex))
                    frmOut.ShowDialog()
                    frmOut.Dispose()
                    Exit Sub
                End If
            ElseIf rdoXML.Checked Then
                MsgBox(rdoXML.Text & " 機能はありません", vbInformation, Me.Text)
                Exit Sub
            Else
                MsgBox(grp2.Text & " が選択されていません", vbExclamation, Me.Text)
                Exit Sub
            End If

        End If

    End Sub
    '   MODULE_NAME:コンボ選択された時イベント
    '   日  付     :
    '   機能概要   :
    '   備考       :
    '-------------------------------------------------------------------------------
    Private Sub cboKey_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKey.SelectedIndexChanged
        ' Resets the format and direction choices whenever the data type changes. It then enables
        ' only the options the definition rows support: In or Out from getInOut values 1 and 2,
        ' CSV when a user file name is set, and fixed-length when a fixed user file name is set.
        ' With no selection, everything is disabled and nothing is read.
        Try
            '初期設定
            rdoCSV.Checked = False
            rdoFix.Checked = False
            rdoXML.Checked = False
            rdoIn.Checked = False
            rdoOut.Checked = False

            If cboKey.SelectedIndex < 0 Then
                rdoCSV.Enabled = False
                rdoFix.Enabled = False
                rdoXML.Enabled = False
                rdoIn.Enabled = False
                rdoOut.Enabled = False
                Exit Sub
            End If

            Dim strDataType As String

            strDataType = DataKeyAryLst(cboKey.SelectedIndex)

            ' Fills IoXmlDrAry for the selected key with the argument 1; setRdoType later reuses
            ' these rows, so they must be loaded before a format is picked.
            IOxml.getInOutDefineDrAry(IoXmlDrAry, strDataType, 1)

            rdoCSV.Enabled = False
            rdoFix.Enabled = False
            rdoXML.Enabled = False
            rdoIn.Enabled = False
            rdoOut.Enabled = False

            For Each row As DataRow In IoXmlDrAry
                Select Case IOxml.getInOut(row)
                    Case 1
                        rdoIn.Enabled = True
                    Case 2
                        rdoOut.Enabled = True
                End Select

                If IOxml.getDataUsrFile(row) <> String.Empty Then
                    rdoCSV.Enabled = True
                End If

                If IOxml.getDataUsrFixFile(row) <> String.Empty Then
                    rdoFix.Enabled = True
                End If

                ' The XML format radio is disabled and hidden for every row, so it can never be
                ' chosen after a data type is selected.
                rdoXML.Enabled = False
                rdoXML.Visible = False
            Next

            ' The format group is enabled now, and the direction group stays disabled until
            ' setRdoType runs after a format is picked.
            grp2.Enabled = True
            grp3.Enabled = False


        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical, Me.Text)
        End Try

    End Sub


    ''' <summary>
    ''' Clears any chosen direction and recomputes In and Out availability from the rows loaded for
    ''' the current data type, then enables the direction group. Because of this, changing the
    ''' format always requires choosing the direction again.
    ''' </summary>
    Private Sub setRdoType(ByVal strDataType As Integer)
        Try
            rdoIn.Checked = False
            rdoOut.Checked = False
            rdoIn.Enabled = False
            rdoOut.Enabled = False

            ' Rows whose getInOut value is neither 1 nor 2 are skipped and enable nothing.
            For Each row As DataRow In IoXmlDrAry
                Select Case IOxml.getInOut(row)
                    Case 1
                        rdoIn.Enabled = True
                    Case 2
                        rdoOut.Enabled = True
                    Case Else
                        Continue For
                End Select
            Next


            '処理区画ラジオボタンの使用可不可を設定
            grp3.Enabled = True
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a radio is checked and when it is unchecked, so only the
    ''' newly checked radio calls setRdoType.
    ''' </summary>
    Private Sub rdoCSV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCSV.CheckedChanged
        Try

            If CType(sender, RadioButton).Checked Then
                setRdoType(0)
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical, Me.Text)
        End Try
    End Sub

    Private Sub rdoFix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFix.CheckedChanged
        Try
            If CType(sender, RadioButton).Checked Then
                setRdoType(1)
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical, Me.Text)
        End Try
    End Sub

    Private Sub rdoXml_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoXML.CheckedChanged
        Try
            If CType(sender, RadioButton).Checked Then
                setRdoType(2)
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical, Me.Text)
        End Try
    End Sub

    '入力処理区画を選択時、設定可にする
    Private Sub rdoIn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoIn.CheckedChanged
        ' Choosing either direction enables the execute button; unchecking a direction does not
        ' disable it here.
        If rdoIn.Checked Then
            Button2.Enabled = True
        End If
    End Sub
    Private Sub rdoOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOut.CheckedChanged
        If rdoOut.Checked Then
            Button2.Enabled = True
        End If
    End Sub
#End Region

#Region "プリンタ設定用イベント"

    ''' <summary>
    ''' Previews the selected report with two rows of dummy data. The handler resolves the report's
    ''' setting file through reportXmlHash and reads it with a fresh clsPrintXml. It builds the XSD,
    ''' report and general XML paths from the chain directories, checks that the report file exists,
    ''' and creates the data from the XSD before showing the print form modally.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            Dim prmSysConfXmlPath As String = ""            '帳票定義XMLパス
            Dim prmXsdPath As String = ""                   '定義XSDファイルパス
            Dim prmRptPath As String = ""                   '帳票ファイルパス
            Dim prmGNXmlPath As String = ""                 '帳票定義XMLパス
            Dim prmReportID As String = ""                  '帳票定義ID

            Dim tmpDs As New DataSet

            If listReport.SelectedIndex < 0 Then
                MsgBox("帳票が選択されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '選択された帳票が設定されていなければエラー
            If Not reportIDHash.Contains(listReport.SelectedItem.ToString()) Then
                MsgBox("プリンタ設定画面の画面遷移に失敗しました" & vbCrLf & _
                       "選択した帳票が設定されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            ' setList adds each report name to both hash tables in the same loop pass, so a name
            ' found in reportIDHash can also be looked up here.
            prmSysConfXmlPath = IO.Path.Combine(Info.DIR_CHAIN_XML, CStr(reportXmlHash.Item(listReport.SelectedItem.ToString)))

            PrintXml = New clsPrintXml

            '帳票定義情報XML設定ファイルの読込
            If Not PrintXml.initReadXml(prmSysConfXmlPath) Then
                MsgBox("プリンタ設定画面の情報取得に失敗しました" & vbCrLf & _
                       PrintXml.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            prmXsdPath = IO.Path.Combine(Info.DIR_CHAIN_XSD, PrintXml.getXSDFileName)
            prmRptPath = IO.Path.Combine(Info.DIR_CHAIN_RPT, PrintXml.getRptFileName)
            prmGNXmlPath = IO.Path.Combine(Info.DIR_CHAIN_XML, PrintXml.getGNSetFileName)
            prmReportID = PrintXml.getReportID


            ' Checked before any data is built, so a missing report file stops here with the full
            ' path in the message.
            If Not IO.File.Exists(prmRptPath) Then
                MsgBox("対象のレポートファイルが見つかりません。" & vbCrLf & "file=" & prmRptPath, _
                       MsgBoxStyle.Exclamation, Me.Text)

                Exit Sub
            End If

            '印刷ダミーデータの作成
            If Not CreateDummyData(prmXsdPath, tmpDs, 2) Then
                Exit Sub
            End If

            '親フォームをdisableにし、カーソルを待機中状態にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '読込クラスの生成
            Dim frm As New clsV7Print(tmpDs, prmRptPath, prmGNXmlPath, prmReportID)

            '印字準備
            If Not frm.PrepareReport(True) Then
                frm.Dispose()
                '親フォームをenableにし、カーソルを通常の状態にする
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'プレビューの表示
            frm.ShowDialog()

            '終了処理
            frm.Dispose()
            frm = Nothing
            ' Forces a collection after the preview object is released, before the form is
            ' re-enabled.
            GC.Collect()

            'カーソルを通常の状態にし、親フォームをenableにする
            Me.Cursor = Cursors.Default
            Me.Enabled = True
        Catch ex As Exception
            MsgBox("プリンタ設定画面の画面遷移に失敗しました" & vbCrLf & _
                   ex.Message & vbCrLf & _
                   ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            ' Any exception in this handler disposes the whole settings form, not just the
            ' preview.
            MyBase.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Performs the same preview as Button4_Click when the user double-clicks a report in the list,
    ''' so any change to one flow needs the same change in the other.
    ''' </summary>
    Private Sub listReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listReport.DoubleClick
        Try
            Dim prmSysConfXmlPath As String = ""            '帳票定義XMLパス
            Dim prmXsdPath As String = ""                   '定義XSDファイルパス
            Dim prmRptPath As String = ""                   '帳票ファイルパス
            Dim prmGNXmlPath As String = ""                 '帳票定義XMLパス
            Dim prmReportID As String = ""                  '帳票定義ID

            Dim tmpDs As New DataSet

            If listReport.SelectedIndex < 0 Then
                MsgBox("帳票が選択されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '選択された帳票が設定されていなければエラー
            If Not reportIDHash.Contains(listReport.SelectedItem.ToString()) Then
                MsgBox("プリンタ設定画面の画面遷移に失敗しました" & vbCrLf & _
                       "選択した帳票が設定されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            prmSysConfXmlPath = IO.Path.Combine(Info.DIR_CHAIN_XML, CStr(reportXmlHash.Item(listReport.SelectedItem.ToString)))

            PrintXml = New clsPrintXml

            '帳票定義情報XML設定ファイルの読込
            If Not PrintXml.initReadXml(prmSysConfXmlPath) Then
                MsgBox("プリンタ設定画面の情報取得に失敗しました" & vbCrLf & _
                       PrintXml.ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            prmXsdPath = IO.Path.Combine(Info.DIR_CHAIN_XSD, PrintXml.getXSDFileName)
            prmRptPath = IO.Path.Combine(Info.DIR_CHAIN_RPT, PrintXml.getRptFileName)
            prmGNXmlPath = IO.Path.Combine(Info.DIR_CHAIN_XML, PrintXml.getGNSetFileName)
            prmReportID = PrintXml.getReportID


            If Not IO.File.Exists(prmRptPath) Then
                MsgBox("対象のレポートファイルが見つかりません。" & vbCrLf & "file=" & prmRptPath, _
                       MsgBoxStyle.Exclamation, Me.Text)

                Exit Sub
            End If

            '印刷ダミーデータの作成
            If Not CreateDummyData(prmXsdPath, tmpDs, 2) Then
                Exit Sub
            End If

            '親フォームをdisableにし、カーソルを待機中状態にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '読込クラスの生成
            Dim frm As New clsV7Print(tmpDs, prmRptPath, prmGNXmlPath, prmReportID)

            '印字準備
            If Not frm.PrepareReport(True) Then
                frm.Dispose()
                '親フォームをenableにし、カーソルを通常の状態にする
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'プレビューの表示
            frm.ShowDialog()

            '終了処理
            frm.Dispose()
            frm = Nothing
            GC.Collect()

            'カーソルを通常の状態にし、親フォームをenableにする
            Me.Cursor = Cursors.Default
            Me.Enabled = True

        Catch ex As Exception
            MsgBox("プリンタ設定画面の画面遷移に失敗しました" & vbCrLf & _
                   ex.Message & vbCrLf & _
                   ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            MyBase.Dispose()
        End Try
    End Sub

#End Region

#Region "マスタ自動登録設定画面用/ｲﾍﾞﾝﾄ"
    '   MODULE_NAME    : 保存ボタン押下処理イベント
    '   日  付         : 2011/11/29
    '   機能概要       : 商品マスタ自動登録の設定を保存する
    '   備考           : 
    '-------------------------------------------------------------------------------
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' initWriteXml must succeed before the two ITEM_AUTO_REC values are edited. Each value is
        ' stored as the upper-cased Boolean text, for example "TRUE" when checked, and
        ' ReadEnvironFile converts it back with CType. The file is written only if both edits
        ' succeed.
        Try
            '取得した商品情報の編集

            If gnrl.initWriteXml Then
                If Not gnrl.setEditValue("ITEM_AUTO_REC", "NEW", chkNew.Checked.ToString.ToUpper) Then
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl.ERR_MSG, vbExclamation, Me.Text)
                    Exit Sub
                End If
                If Not gnrl.setEditValue("ITEM_AUTO_REC", "UP", chkUp.Checked.ToString.ToUpper) Then
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl.ERR_MSG, vbExclamation, Me.Text)
                    Exit Sub
                End If
                If Not gnrl.xmlFileMake() Then
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl.ERR_MSG, vbExclamation, Me.Text)
                    Exit Sub
                End If
            Else
                MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl.ERR_MSG, vbExclamation, Me.Text)
                Exit Sub
            End If

            MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました" & vbCrLf & _
                           ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, vbCritical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Unchecking New also unchecks Up, and checking Up forces New on, so a saved UP of TRUE always
    ''' comes with NEW of TRUE; sender.Checked relies on late binding.
    ''' </summary>
    Private Sub chkNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNew.CheckedChanged
        If sender.Checked = False Then
            chkUp.Checked = False
        End If

    End Sub

    Private Sub chkUp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUp.CheckedChanged
        If sender.Checked = True Then
            chkNew.Checked = True
        End If

    End Sub

#End Region

#Region "データ整理設定読取りsub"


    '   MODULE_NAME    : データ整理設定オープン処理sub
    '   日  付         : 2008/11/17
    '   機能概要       : データ整理の設定情報をXMLから読込、編集可能な情報へセットする
    '   備考           : 
    '-------------------------------------------------------------------------------
    Private Function DataClear() As Boolean
        ' Loads the retention panel after initWriteXml succeeds. The period comes from DATATERM,
        ' or from the current entry when DATATERM is empty. The auto-delete Yes radio is checked
        ' only when DATA_DEL_FLAG is exactly "1".
        Try

            If gnrl.initWriteXml Then
                Dim intTerm As Integer          '保存期間保持数
                Dim blnAuto As Boolean          '自動で実行フラグ
                Dim strTiming As String         '実行時期
                '取得したデータ整理設定の編集

                If gnrl.getValue("DATA_ARRANGE", "DATATERM") = String.Empty Then
                    ' CInt on a blank or non-numeric entry throws, which the Catch reports as a
                    ' read error.
                    intTerm = CInt(Me.NumSaving.Text)
                Else
                    intTerm = Integer.Parse(gnrl.getValue("DATA_ARRANGE", "DATATERM"))
                End If


                If gnrl.getValue("DATA_ARRANGE", "AUTODELETE") = String.Empty Then
                Else
                    ' CType to Boolean accepts "True" or "False" text in any case; other non-empty
                    ' text throws into the Catch below.
                    blnAuto = CType(gnrl.getValue("DATA_ARRANGE", "AUTODELETE"), Boolean)

                End If

                If gnrl.getValue("DATA_ARRANGE", "TIMING") = String.Empty Then

                Else
                    strTiming = gnrl.getValue("DATA_ARRANGE", "TIMING")


                End If

                '保有期間の読み込み
                Me.NumSaving.Text = intTerm

                ' Only "1" changes the radio buttons; other values leave them as they were, so the
                ' No state is not set here.
                If gnrl.getValue("AUTO_DATA_DEL", "DATA_DEL_FLAG") <> String.Empty Then
                    If gnrl.getValue("AUTO_DATA_DEL", "DATA_DEL_FLAG") = "1" Then
                        rdbAutoSetYes.Checked = True
                    End If
                End If

            Else
                MsgBox("設定ファイルの読込に失敗しました。", vbExclamation, Me.Text)
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox("設定ファイルの読込時にエラーが発生しました" & vbCrLf & _
                    ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, vbCritical, Me.Text)
            Return False
        End Try
    End Function

#End Region

#Region "Functionコールsub"

#Region "入出力設定用Functionコールsub"
    '   MODULE_NAME    : 入出力レイアウト設定画表示sub
    '   日  付         : 2008/11/17
    '   機能概要       : 入出力レイアウト設定の情報種一覧を作成する
    '   備考           : 
    '-------------------------------------------------------------------------------

    Private Function setLayout() As Boolean
        ' Prepares the layout panel. It applies screen-control properties to its controls and
        ' reads the in/out definitions from the chain XML directory. It then fills cboKey with
        ' data-type names in the same order as the keys in DataKeyAryLst, and leaves every format
        ' and direction option disabled and unchecked until a type is chosen.
        Try
            '画面オブジェクトのプロパティの設定
            With scr
                .setSimpleObjectProperty(lbl1)
                .setSimpleObjectProperty(cboKey)
                .setSimpleObjectProperty(rdoCSV)
                .setSimpleObjectProperty(rdoFix)
                .setSimpleObjectProperty(rdoXML)
                .setSimpleObjectProperty(rdoIn)
                .setSimpleObjectProperty(rdoOut)
                .setSimpleObjectProperty(grp1)
                .setSimpleObjectProperty(grp2)
                .setSimpleObjectProperty(grp3)

                .setSimpleObjectProperty(Button2)


            End With

            IOxml = New PrivoLia.clsInOutXml

            DataKeyAryLst = New ArrayList

            ' If the definitions cannot be read, the user is told and Close is requested.
            If Not IOxml.initReadXml(Info.DIR_CHAIN_XML) Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "定義ファイルが存在しませんでした", vbExclamation, Me.Text)
                Me.Close()
            End If

            ' Replaces the empty list created above; from here on, item n of cboKey and entry n of
            ' this list describe the same data type.
            DataKeyAryLst = IOxml.getFileInOutDataIdList()

            ' The handler is detached while the combo is cleared and refilled, so
            ' cboKey_SelectedIndexChanged does not run against half-built lists.
            RemoveHandler cboKey.SelectedIndexChanged, AddressOf cboKey_SelectedIndexChanged
            cboKey.Items.Clear()
            'DataKeyAryLstは、情報種のKeyのListです。情報種の名称と取り違えないでください
            For ixs As Integer = 0 To DataKeyAryLst.Count - 1
                cboKey.Items.Add(IOxml.getFileDataName(DataKeyAryLst(ixs)))
            Next
            AddHandler cboKey.SelectedIndexChanged, AddressOf cboKey_SelectedIndexChanged

            ' Everything starts disabled; choosing a data type enables the format group, and
            ' choosing a format enables the direction group.
            rdoCSV.Enabled = False
            rdoFix.Enabled = False
            rdoXML.Enabled = False
            rdoIn.Enabled = False
            rdoOut.Enabled = False

            grp2.Enabled = False
            grp3.Enabled = False

            cboKey.Text = ""

            '新しく選択された情報種で、フラグをクリアしておく
            rdoCSV.Checked = False
            rdoFix.Checked = False
            rdoXML.Checked = False
            rdoIn.Checked = False
            rdoOut.Checked = False


            Return True

        Catch ex As Exception
            MsgBox("設定情報の読込に失敗しました。" & vbCrLf & ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, vbCritical, Me.Text)
            Return False
        End Try
    End Function
#End Region

#Region "プリンタ設定用Functionコールsub"
    '   MODULE_NAME    : プリンタ設定対象帳票データセットオープン処理(テーブル参照)
    '   日  付         : 2008/01/11
    '   機能概要       : プリンタ設定対象の帳票一覧を作成する
    '   備考           : 

    Private Function setList() As Boolean

        ' Reads the system configuration file named by Info.SYSCONF_FILE into a DataSet and takes
        ' every row of its REPORT table. Each REPORT_NAME is added to the list box and used as the
        ' key for the report ID and setting file maps. A missing REPORT table surfaces as an
        ' exception caught below.
        Try

            Dim sysconfDs As New DataSet            '帳票定義XML格納用データセット

            ' Both tables are recreated on each call, so names from an earlier load do not remain.
            reportIDHash = New Hashtable            'reportID格納先
            reportXmlHash = New Hashtable           'Xml定義ファイル名格納先

            'ファイルの定義
            sysconfDs.ReadXml(IO.Path.Combine(Info.DIR_CHAIN_XML, Info.SYSCONF_FILE))

            '帳票定義XMLの読込     
            sysconfDrAry = sysconfDs.Tables(c_REPORT).Select("")

            If IsNothing(sysconfDrAry) Then
                MsgBox("帳票定義XMLの読込みに失敗しました", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' The list box is cleared before filling, so repeated visits do not duplicate entries.
            listReport.Items.Clear()

            '帳票定義情報XML内の帳票設定数だけループ
            For i As Integer = 0 To sysconfDrAry.Length - 1
                'リストボックス作成
                listReport.Items.Add(sysconfDrAry(i).Item(c_REPORT_NAME))
                'ハッシュテーブル作成
                reportIDHash.Add(sysconfDrAry(i).Item(c_REPORT_NAME), sysconfDrAry(i).Item(c_REPORT_ID))
                'Xml定義ファイル名格納
                reportXmlHash.Add(sysconfDrAry(i).Item(c_REPORT_NAME), sysconfDrAry(i).Item(c_REPORT_SET_FILE))
            Next

            Me.Refresh()

            Return True

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, vbCritical, Me.Text)
            Return False
        End Try


    End Function
#End Region

#Region "マスタ自動登録・データ保管・保存期間設定保存処理"
    '   MODULE_NAME    : 環境ファイル読込処理sub
    '   日  付         : 2008/01/11
    '   機能概要       : 環境ファイルを読込み値をセットする
    '   備考           : 
    '-------------------------------------------------------------------------------
    Private Function ReadEnvironFile() As Boolean
        ' Fills the auto-registration check boxes from ITEM_AUTO_REC after initWriteXml succeeds;
        ' empty values leave a box unchanged. NEW is applied before UP, and the check box handlers
        ' then apply: with NEW FALSE and UP TRUE, setting Up forces New back on.
        Try

            If gnrl.initWriteXml Then
                '取得した商品情報の編集

                If Not gnrl.getValue("ITEM_AUTO_REC", "NEW") = String.Empty Then
                    Me.chkNew.Checked = CType(gnrl.getValue("ITEM_AUTO_REC", "NEW"), Boolean)
                End If


                If Not gnrl.getValue("ITEM_AUTO_REC", "UP") = String.Empty Then
                    Me.chkUp.Checked = CType(gnrl.getValue("ITEM_AUTO_REC", "UP"), Boolean)
                End If

            Else
                MsgBox("設定ファイルの読込に失敗しました。", vbExclamation, Me.Text)
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox("設定ファイルの読込時にエラーが発生しました" & vbCrLf & _
                    ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, vbCritical, Me.Text)
            Return False
        End Try
    End Function

    '   MODULE_NAME    : データ保管・保存期間保存処理
    '   備考           :   データ保有期間を設定ファイルへ保存する           
    '-------------------------------------------------------------------------------
    Private Function DataSaving() As Boolean
        ' Validates the retention entry before writing it to DATA_ARRANGE/DATATERM and saving the
        ' file. The entry must be non-blank, numeric, at most two characters after trimming, and
        ' between 0 and 12. For example, "13" passes the length check but fails the upper bound,
        ' and "-1" fails the lower bound. Each rejection moves focus back to the entry.
        Try

            '保有期間設定項目が未入力である時は設定をしないように制御
            If Me.NumSaving.Text <> String.Empty Then
                '保有期間設定値は数値であるか判定
                If Not IsNumeric(Me.NumSaving.Text.Trim) Then
                    '値がnumericでなければエラー出力
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & "保有期間には数値を入力して下さい", vbExclamation, Me.Text)
                    Me.NumSaving.Focus()
                    Return False
                End If
                '文字数をチェック
                If Me.NumSaving.Text.Trim.Length > 2 Then
                    '2より大きい場合
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & "保有期間には12ヶ月以下の値を入力して下さい", vbExclamation, Me.Text)
                    Me.NumSaving.Focus()
                    Return False
                End If
                '０～１２ヶ月の範囲以外であれば、エラー
                If CInt(Me.NumSaving.Text.Trim()) > 12 Then
                    '値が１２より大きければエラー
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & "保有期間には12ヶ月以下の値を入力して下さい", vbExclamation, Me.Text)
                    Me.NumSaving.Focus()
                    Return False
                End If
                '０～１２ヶ月の範囲以外であれば、エラー
                If CInt(Me.NumSaving.Text.Trim()) < 0 Then
                    '値が０より小さればエラー
                    MsgBox("設定内容の保存に失敗しました" & vbCrLf & "保有期間には0以上の値を入力して下さい", vbExclamation, Me.Text)
                    Me.NumSaving.Focus()
                    Return False
                End If
            Else
                '値が未設定の場合、エラーメッセージを表示する
                MsgBox("保有期間を設定して下さい", vbExclamation, Me.Text)
                Me.NumSaving.Focus()
                Return False
            End If

            '対象データを書き込みを行う
            If Not gnrl.setEditValue("DATA_ARRANGE", "DATATERM", Me.NumSaving.Text.Trim) Then
                MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl.ERR_MSG, vbExclamation, Me.Text)
                Return False
            End If
            '書き込みを行う
            If Not gnrl.xmlFileMake() Then
                MsgBox("設定内容の保存に失敗しました" & vbCrLf & gnrl.ERR_MSG, vbExclamation, Me.Text)
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox("設定内容の保存に失敗しました" & vbCrLf & _
                    ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, vbCritical, Me.Text)
            Return False
        End Try
    End Function
#End Region

#End Region

#Region "プリンタ設定用 FunctionCall エリア"
    '   MODULE_NAME    : 印刷用ダミーデータ生成処理Function
    '   機能概要       : XSD定義から印刷確認用のダミーデータを作成する
    '   備考           : 
    '-------------------------------------------------------------------------------
    Private Function CreateDummyData(ByVal strXsdPath As String, ByRef tmpDs As DataSet, ByVal intMakeDataCount As Integer) As Boolean

        ' Builds a DataSet from the XSD and fills only its first table with intMakeDataCount rows
        ' of placeholder values. Strings get the row number followed by X characters, dates a
        ' fixed timestamp, Booleans True, Int32 columns 999999999, and any other type a large
        ' decimal number. With a count of 2, string columns read "1XXX..." and "2XXX...". tmpDs is
        ' passed ByRef, so the new DataSet replaces the caller's.
        Try

            Dim tmpDr As DataRow            'データセット行オブジェクト
            Dim tmpXsdDr As XmlNode            'データセット行(XSD用)オブジェクト

            'ダミーデータセットの作成（XSD読込）
            tmpDs = New DataSet
            ' Only the schema is read, so the table starts empty and every row comes from the loop
            ' below.
            tmpDs.ReadXmlSchema(strXsdPath)

            Dim tmpDt As DataTable
            tmpDt = tmpDs.Tables(0)


            Dim intRowCnt As Integer            'カラム数
            intRowCnt = tmpDt.Columns.Count()


            '指定件数分ダミーデータを作成
            For iCount As Integer = 1 To intMakeDataCount

                tmpDr = tmpDt.NewRow

                For iLpCnt As Integer = 0 To intRowCnt - 1 Step 1

                    If tmpDt.Columns(iLpCnt).DataType Is System.Type.GetType("System.String") Then
                        tmpDr(iLpCnt) = iCount.ToString & "XXXXXXXXXXXXXXXXXXXXXX"
                    ElseIf tmpDt.Columns(iLpCnt).DataType Is System.Type.GetType("System.DateTime") Then
                        tmpDr(iLpCnt) = "2001/01/01 01:01:01"
                    ElseIf tmpDt.Columns(iLpCnt).DataType Is System.Type.GetType("System.Boolean") Then
                        tmpDr(iLpCnt) = True
                    ElseIf tmpDt.Columns(iLpCnt).DataType Is System.Type.GetType("System.Int32") Then
                        tmpDr(iLpCnt) = 999999999
                    Else
                        ' Columns of any other type receive this decimal value; if the column
                        ' cannot hold it, the assignment throws and the function returns False
                        ' after the message.
                        tmpDr(iLpCnt) = 9999999999.999
                    End If

                Next

                tmpDt.Rows.Add(tmpDr)

            Next

            ' Marks the generated rows as unchanged before the set is handed to the print form.
            tmpDt.AcceptChanges()
        Catch ex As Exception

            MsgBox("データ作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Return False
        End Try

        ' Reached only when the Try completes, so True means the schema loaded and every row was
        ' added.
        Return True

    End Function

#End Region


End Class
