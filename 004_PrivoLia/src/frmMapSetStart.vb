' Lets the user pick a data kind, a file format and an in/out direction, then opens the matching
' mapping-setup dialog modally. OnLoad sets up the screen control, reads the definition XML
' through clsInOutXml and fills cboKey in the same order as DataKeyAryLst, so a combo index also
' indexes that list. The choices unlock in order: picking a kind loads its definition rows into
' IoXmlDrAry and enables the format buttons, picking a format enables the In/Out group from those
' same rows, and picking a direction enables Button1. Button1_Click checks all three choices and
' then sends control to the dialog for that combination.
Imports System.IO


Imports IT2ShareInfo
Imports WeldeVio.clsCommon
Imports WeldeVio.clsMsgText
Imports GarleDex.clsScreenCtl
Imports PrivoLia.clsInOutXml

Public Class frmMapSetStart
    Inherits System.Windows.Forms.Form


    '**********************************************************************
    '*                      変数宣言
    '**********************************************************************
    Private info As clsShareInfo                                       'センター共有情報

    '画面制御
    Private scr As GarleDex.clsScreenCtl                           '画面制御クラス

    '画面定義
    Private Const DISPLAY_ID As String = "DISP_mapSetStart"            '画面定義ファイル用ID
    ''' <summary>
    ''' Replaced in OnLoad by the title read from the screen definition, and used as the caption of
    ''' this form's message boxes.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetStart"                     '画面タイトル（OnLoad内でセット）

    'InOut制御
    Private DataKeyAryLst As ArrayList                                '情報種ID一覧
    ''' <summary>
    ''' Created in OnLoad and used by the combo and radio handlers, so those handlers expect OnLoad
    ''' to have finished setting it up.
    ''' </summary>
    Private IOxml As clsInOutXml                                    'InOutのXml制御クラス

    '一覧対象定義情報
    Private IoXmlDrAry() As DataRow                                    '情報種単位の定義情報



    '**********************************************************************
    '*                      初期処理
    '**********************************************************************

    '-------------------------------------------------------------------------
    '機能：初期処理
    '
    '引数：paraInfo     IN clsShareInfo センター共有情報クラス
    '-------------------------------------------------------------------------
    Public Sub New(ByRef paraInfo As clsShareInfo)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        info = paraInfo
    End Sub

    '-------------------------------------------------------------------------
    '機能：起動時イベント
    '
    '引数：e        in EventArgs
    '戻値：なし
    '機能：初期処理
    '-------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' Any exception during setup shows the message and stack trace, then disposes the form
        ' instead of leaving it half initialised.
        Try

            '画面制御初期設定
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' The screen definition file is DISPLAY_ID plus ".xml" in the chain XML directory,
            ' which gives "DISP_mapSetStart.xml".
            scr.initScreen(Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            ' When the OEM flag is 1, the icon, background and panel properties are replaced, and
            ' the toolbar switches to oemImageList using image 0.
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If
            ' The title comes from the screen definition and is also copied to DISPLAY_NAME, so
            ' the message boxes after this point use it as their caption.
            MyBase.Text = scr.getMyTitle()
            DISPLAY_NAME = MyBase.Text

            '各種コントロールの設定
            ''ラベル類
            scr.setSimpleObjectProperty(Me.lbl1)

            ''コンボボックス
            scr.setSimpleObjectProperty(Me.cboKey)

            ''ラジオボタン
            scr.setSimpleObjectProperty(Me.rdoCSV)              'ファイル形式
            scr.setSimpleObjectProperty(Me.rdoFix)              'ファイル形式
            scr.setSimpleObjectProperty(Me.rdoXML)              'ファイル形式
            scr.setSimpleObjectProperty(Me.rdoIn)               '入出力区分
            scr.setSimpleObjectProperty(Me.rdoOut)              '入出力区分

            ''グループボックス
            scr.setSimpleObjectProperty(Me.grp1)
            scr.setSimpleObjectProperty(Me.grp2)
            scr.setSimpleObjectProperty(Me.grp3)


            'ボタン類
            scr.setSimpleObjectProperty(Me.Button1)

            'XMLからの情報リスト作成
            IOxml = New clsInOutXml()
            DataKeyAryLst = New ArrayList

            'データ化定義定義ファイルの読み込み
            If Not IOxml.initReadXml(info.DIR_CHAIN_XML) Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
            End If

            'ファイル名称一覧取得し、コンボセット
            DataKeyAryLst = IOxml.getFileInOutDataIdList()
            ' The handler is attached with AddHandler rather than Handles so it can be detached
            ' here, and clearing or adding items cannot raise cboKey_SelectedIndexChanged while
            ' the list is half filled.
            RemoveHandler cboKey.SelectedIndexChanged, AddressOf cboKey_SelectedIndexChanged
            cboKey.Items.Clear()
            ' Items are added in the same order as DataKeyAryLst, so combo index i shows the name
            ' of the data ID at position i. Button1_Click and cboKey_SelectedIndexChanged both
            ' depend on this.
            For i As Integer = 0 To DataKeyAryLst.Count - 1
                cboKey.Items.Add(IOxml.getFileDataName(CStr(DataKeyAryLst(i))))
            Next
            AddHandler cboKey.SelectedIndexChanged, AddressOf cboKey_SelectedIndexChanged

            '初期状態に設定
            Me.rdoCSV.Enabled = False
            Me.rdoFix.Enabled = False
            Me.rdoXML.Enabled = False
            Me.rdoIn.Enabled = False
            Me.rdoOut.Enabled = False
            grp2.Enabled = False
            grp3.Enabled = False

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Dispose()
        End Try

    End Sub

    '**********************************************************************
    '*                      コントロール制御
    '**********************************************************************

    '-------------------------------------------------------------------------
    '機能：設定開始ボタンのクリック
    '
    '機能：指定された設定を実行する
    '-------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        '情報種クリアチェック
        If Me.cboKey.SelectedIndex < 0 Then
            ' The earliest check: nothing else can be worked out without a selected data kind.
            MsgBox(Me.cboKey.ObjectJpName & " が選択されていません", MsgBoxStyle.Information, DISPLAY_NAME)
            Exit Sub
        End If

        'ファイル種別チェック
        If Me.rdoCSV.Checked = False And Me.rdoFix.Checked = False And Me.rdoXML.Checked = False Then
            MsgBox(Me.grp2.Text & " が選択されていません", MsgBoxStyle.Information, DISPLAY_NAME)
            Exit Sub
        End If

        'IN/OUT区分選択チェック
        Dim strIOKbn As Integer
        If Me.rdoIn.Checked Then
            strIOKbn = 0
        ElseIf Me.rdoOut.Checked Then
            strIOKbn = 1
        Else
            MsgBox(Me.grp3.Text & " が選択されていません", MsgBoxStyle.Information, DISPLAY_NAME)
            Exit Sub
        End If

        ' Only CSV gives 0 and fixed length gives 1. Any other state ends here with the format
        ' group's not-selected message.
        Dim strDataType As Integer
        If Me.rdoCSV.Checked Then
            strDataType = 0
        ElseIf Me.rdoFix.Checked Then
            strDataType = 1
        Else
            MsgBox(Me.grp2.Text & " が選択されていません", MsgBoxStyle.Information, DISPLAY_NAME)
            Exit Sub
        End If

        ' The "PTB" data ID always opens frmPriceTagNum with only the format code (0 or 1),
        ' whatever direction was chosen.
        If DataKeyAryLst(Me.cboKey.SelectedIndex) = "PTB" Then
            Dim strform As New frmPriceTagNum(info, strDataType)
            strform.ShowDialog()
            strform.Dispose()

        ElseIf DataKeyAryLst(Me.cboKey.SelectedIndex) = "PAC" Then
            If Me.rdoCSV.Checked Then
                If strIOKbn = 0 Then
                    Dim strform As New frmMapSetPackingCSVIn(info, DataKeyAryLst(Me.cboKey.SelectedIndex))
                    strform.ShowDialog()
                    strform.Dispose()
                End If
            Else
                If strIOKbn = 0 Then
                    Dim strform As New frmMapSetInPackingStruct(info, DataKeyAryLst(Me.cboKey.SelectedIndex))
                    strform.ShowDialog()
                    strform.Dispose()
                End If
            End If
        Else
            ' All other IDs pick one of four dialogs from format and direction, for example CSV
            ' with Out opens frmMapSetCSVOut. Each dialog gets the selected data ID and is shown
            ' modally, then disposed.
            If Me.rdoCSV.Checked Then
                If strIOKbn = 0 Then
                    Dim strform As New frmMapSetCSVIn(info, DataKeyAryLst(Me.cboKey.SelectedIndex))
                    strform.ShowDialog()
                    strform.Dispose()
                Else
                    Dim strform As New frmMapSetCSVOut(info, DataKeyAryLst(Me.cboKey.SelectedIndex))
                    strform.ShowDialog()
                    strform.Dispose()
                End If
            ElseIf Me.rdoFix.Checked Then
                If strIOKbn = 0 Then
                    Dim strform As New frmMapSetInStruct(info, DataKeyAryLst(Me.cboKey.SelectedIndex))
                    strform.ShowDialog()
                    strform.Dispose()
                Else
                    Dim strform As New frmMapSetOutStruct(info, DataKeyAryLst(Me.cboKey.SelectedIndex))
                    strform.ShowDialog()
                    strform.Dispose()
                End If
            ElseIf Me.rdoXML.Checked Then
                MsgBox(Me.rdoXML.Text & " 機能はありません", MsgBoxStyle.Information, DISPLAY_NAME)
            Else
                MsgBox(Me.grp2.Text & " が選択されていません", MsgBoxStyle.Information, DISPLAY_NAME)
            End If
        End If


    End Sub

    '-------------------------------------------------------------------------
    '機能：閉じるボタンのクリック
    '
    '機能：画面を閉じる
    '-------------------------------------------------------------------------
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' The toolbar's close button disposes the form directly, whichever toolbar button raised
        ' the event.
        Me.Dispose()
    End Sub

    '-------------------------------------------------------------------------
    '機能：情報種コンボ選択時の処理
    '
    '機能：該当情報種に関する情報を設定して使用可能にする
    '-------------------------------------------------------------------------
    Private Sub cboKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim drData As DataRow
        Dim strDataType As String

        Try

            ' Unchecking every button first clears any earlier choice. The CheckedChanged handlers
            ' act only when a button becomes checked, so this reset does not call setRdoType.
            Me.rdoCSV.Checked = False
            Me.rdoFix.Checked = False
            Me.rdoXML.Checked = False
            Me.rdoIn.Checked = False
            Me.rdoOut.Checked = False


            ' SelectedIndex is -1 when no item is selected; in that case every radio stays
            ' disabled and the handler stops.
            If Me.cboKey.SelectedIndex < 0 Then
                Me.rdoCSV.Enabled = False
                Me.rdoFix.Enabled = False
                Me.rdoXML.Enabled = False
                Me.rdoIn.Enabled = False
                Me.rdoOut.Enabled = False
                Exit Sub
            End If

            ' Despite its name, this holds the data ID string for the selected item, and it is the
            ' key used to look up that kind's definition rows.
            strDataType = DataKeyAryLst(Me.cboKey.SelectedIndex())
            ' Fills IoXmlDrAry with the definition rows for this ID; setRdoType later reads the
            ' same rows, so they stay valid until another kind is picked.
            IOxml.getInOutDefineDrAry(IoXmlDrAry, strDataType, 1)

            ' Everything is disabled first, so a button is enabled only when at least one row
            ' allows it.
            Me.rdoCSV.Enabled = False
            Me.rdoFix.Enabled = False
            Me.rdoXML.Enabled = False
            Me.rdoIn.Enabled = False
            Me.rdoOut.Enabled = False

            ' In/Out enabling adds up across rows: code 1 enables In and code 2 enables Out. The
            ' CSV and fixed-length settings are overwritten on each row, so the last row decides
            ' them. For example, if row A has a CSV column file and the last row has none, CSV
            ' ends up disabled.
            For Each drData In IoXmlDrAry
                Select Case IOxml.getInOut(drData)
                    Case 1
                        Me.rdoIn.Enabled = True
                    Case 2
                        Me.rdoOut.Enabled = True
                End Select
                '分岐切り替え可否
                If IOxml.getDataUsrFile(drData) = String.Empty Then     'CSVなのでColumnファイル名をチェック
                    Me.rdoCSV.Enabled = False
                Else
                    Me.rdoCSV.Enabled = True
                End If

                If IOxml.getDataUsrFixFile(drData) = String.Empty Then
                    Me.rdoFix.Enabled = False
                Else
                    Me.rdoFix.Enabled = True
                End If

                ' XML is disabled and hidden for every data kind, so only CSV and fixed length can
                ' be chosen.
                Me.rdoXML.Enabled = False
                Me.rdoXML.Visible = False

            Next

            ' The In/Out buttons may be enabled above, but grp3 stays disabled, which keeps them
            ' unusable until a format is checked.
            grp2.Enabled = True
            grp3.Enabled = False

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try


    End Sub

    '-------------------------------------------------------------------------
    '機能：ラジオボタンの選択に対する共通処理
    '
    '機能：選択により、次の選択を可能にする
    '-------------------------------------------------------------------------
    Private Sub setRdoType(ByVal strDataType As Integer)

        Dim drData As DataRow

        Try

            ' Clears the direction on every format change, so Button1_Click always sees a
            ' direction chosen after the current format. In/Out are then enabled again from the
            ' rows of the current kind.
            Me.rdoIn.Checked = False
            Me.rdoOut.Checked = False
            Me.rdoIn.Enabled = False
            Me.rdoOut.Enabled = False
            For Each drData In IoXmlDrAry
                Select Case IOxml.getInOut(drData)
                    Case 1
                        Me.rdoIn.Enabled = True
                    Case 2
                        Me.rdoOut.Enabled = True
                End Select
            Next
            ' Now the direction can be chosen, and choosing one is what enables Button1.
            grp3.Enabled = True

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    '-------------------------------------------------------------------------
    '機能：CSVボタンのチェック変更
    '
    '機能：選択により、次の選択を可能にする
    '-------------------------------------------------------------------------
    Private Sub rdoCSV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCSV.CheckedChanged
        Try
            ' Checking a radio also raises CheckedChanged on the button that was just unchecked,
            ' so only the newly checked one passes this test and calls setRdoType.
            If CType(sender, RadioButton).Checked Then setRdoType(0)
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    '-------------------------------------------------------------------------
    '機能：固定長ボタンのチェック変更
    '
    '機能：選択により、次の選択を可能にする
    '-------------------------------------------------------------------------
    Private Sub rdoFix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFix.CheckedChanged
        Try
            If CType(sender, RadioButton).Checked Then setRdoType(1)
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    '-------------------------------------------------------------------------
    '機能：XMLボタンのチェック変更
    '
    '機能：選択により、次の選択を可能にする
    '-------------------------------------------------------------------------
    Private Sub rdoXml_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoXML.CheckedChanged
        Try
            If CType(sender, RadioButton).Checked Then setRdoType(2)
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    '-------------------------------------------------------------------------
    '機能：INボタンのチェック変更
    '
    '機能：選択により、最終操作を有効にする
    '-------------------------------------------------------------------------
    Private Sub rdoIn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoIn.CheckedChanged
        ' Button1 is enabled once a direction is checked. Nothing in this form disables it again,
        ' so Button1_Click still checks every choice itself.
        If Me.rdoIn.Checked Then Me.Button1.Enabled = True
    End Sub

    '-------------------------------------------------------------------------
    '機能：OUTボタンのチェック変更
    '
    '機能：選択により、最終操作を有効にする
    '-------------------------------------------------------------------------
    Private Sub rdoOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOut.CheckedChanged
        ' Same as the In button: checking Out enables the start button, and validation is left to
        ' Button1_Click.
        If Me.rdoOut.Checked Then Me.Button1.Enabled = True
    End Sub

End Class
