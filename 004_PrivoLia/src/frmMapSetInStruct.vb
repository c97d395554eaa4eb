' Edits the structure of a fixed-length input file for one data kind: a base record length, the
' start byte and width of the record identifier, the line ending, and up to seven record types,
' each with an identifier, name, length and in-use flag. On load the form resolves the data kind
' through clsInOutXml, makes sure a user copy of the default input definition exists, and loads
' that copy into a clsInputXml object that the later reads and writes go through. setRecordInfo
' copies control values back into that object before a save and before the per-record detail
' dialog opens, and SaveRecordInfo calls its save. ChangeFlg tracks unsaved edits, and
' blnReloading suppresses the clear-layout prompt while values are being loaded.
Imports TelteVik.clsDBctl
Imports System.Data.SqlClient
Imports GarleDex.clsScreenCtl
Imports System.IO

Partial Public Class frmMapSetInStruct
  Inherits System.Windows.Forms.Form

  '***********************************************************************************************
  '処理概要   ：コンストラクタ
  '           ：レイアウト設定画面（入力ファイル構造設定）
  '引数       ：
  '戻り値     ：なし
  '備考       ：
  '***********************************************************************************************
  Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String)
    ' Info and DataKey are only stored here; OnLoad uses them to build the screen controller and
    ' find the data kind, so nothing is loaded until the form is shown.
    MyBase.New()

    'この呼び出しは Windows フォーム デザイナで必要です。
    InitializeComponent()

    Info = paraInfo
    DataKey = paraDataKey
  End Sub

#Region " 変数定義 "

  Private Info As IT2ShareInfo.clsShareInfo     '共通情報Class

  Private scr As GarleDex.clsScreenCtl  'Screen制御クラス
  ''' <summary>
  ''' Names the screen definition file that OnLoad reads from the chain XML folder, as DISPLAY_ID
  ''' plus ".xml".
  ''' </summary>
  Private Const DISPLAY_ID As String = "DISP_MapSetFix"

  ''' <summary>
  ''' Not a constant because OnLoad replaces it with the full window title; it is used as the
  ''' caption of error message boxes.
  ''' </summary>
  Private DISPLAY_NAME As String = "MapSetFix"

  Private IOxml As clsInOutXml            'データ定義XML制御クラス
  Private dataName As String              '処理対象データ種名
  Private DataTypeName As String          '処理対象データ区分名
  Private InputUsrFile As String          '入力定義ファイル（ユーザー変更用）
  Private InputDefFile As String          '入力定義ファイル（デフォルト）
  Private IoDr As DataRow                 '処理対象データ種
  Private ProcType As Integer = 1         'データ変換ユーティリティ画面種別
  Private DataType As Integer = 1         'データ種類
  Private InOutType As Integer = 1        'データ入出力種別
  ''' <summary>
  ''' In-memory input definition loaded from the user copy; this form and the detail dialog both
  ''' read and edit it until setSave writes it.
  ''' </summary>
  Private ixml As clsInputXml             '処理対象入力定義XML動的更新制御クラス
  Private DataKey As String                'データキー

  ''' <summary>
  ''' Set by Edit_Changed and Button_Click, and cleared after a load or a successful save; the close
  ''' button shows its discard prompt only while it is True.
  ''' </summary>
  Private ChangeFlg As Boolean = False    '編集フラグ（編集中？）
  ''' <summary>
  ''' While True, setNotUsedRecord returns True without asking, so unchecking a box during loading
  ''' disables the row without a prompt and without clearing its layout.
  ''' </summary>
  Private blnReloading As Boolean = False '読込中フラグ
  ''' <summary>
  ''' Holds grp2's controls keyed by Name, so the controls of row N are found as txtIdentN,
  ''' txtRecordNameN, txtlengthN and CheckBoxN; setFixInputInfo fills it, and makeHandle,
  ''' setRecordInfo and txtRecInfo_TextChanged depend on it.
  ''' </summary>
  Private cllCtl As Collection            'コントロールコレクション

#End Region

#Region " フォームロード処理部 "

  '***********************************************************************************************
  '処理概要   ：フォームロード処理
  '           ：レイアウト設定画面（入力ファイル構造設定）
  '引数       ：
  '戻り値     ：なし
  '備考       ：
  '***********************************************************************************************
  Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
    Try

      '画面情報取得制御の初期処理
      scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
      ' For example, the screen settings here come from DISP_MapSetFix.xml in the chain XML
      ' folder.
      scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

      ' The OEM flag swaps the icon, background image and toolbar image list before anything else
      ' is shown.
      If Info.SYSTEM_OEM_FLG = 1 Then
        scr.setOEMProperty(Icon, BackgroundImage, Panel1)
        ToolBar1.ImageList = oemImageList
        ToolBarButton1.ImageIndex = 0
      End If

      'ファイル情報定義ファイル制御の初期処理
      IOxml = New clsInOutXml
      ' Without the input/output definition the data kind cannot be resolved, so the form closes
      ' before the base OnLoad runs.
      If IOxml.initReadXml(Info.DIR_CHAIN_XML) = False Then
        MsgBox("画面起動に失敗しました" & vbCrLf & "入出力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
        Me.Close()
        Exit Sub
      End If

      '非表示の為のREADONLY化
      txtlength1.ReadOnly = True
      txtlength2.ReadOnly = True
      txtlength3.ReadOnly = True
      txtlength4.ReadOnly = True
      txtlength5.ReadOnly = True
      txtlength6.ReadOnly = True
      txtlength7.ReadOnly = True

      '操作対象の取得
      IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)
      dataName = IOxml.getDataName(IoDr)
      DataTypeName = "入力"
      txtCtg.Text = DataTypeName
      txtKind.Text = dataName

      '画面タイトルセット
      Me.Text = scr.getMyTitle & "【" & dataName & "】" & "【" & DataTypeName & "】"
      ' From here on, message box captions show the full title with the data name and category.
      DISPLAY_NAME = Me.Text

      ' The base OnLoad, which raises the Load event, runs after the title is set and before any
      ' record values are loaded.
      MyBase.OnLoad(e)

      'ラベルを縁取り
      scr.setSimpleObjectProperty(lblKind)
      scr.setSimpleObjectProperty(lblCtg)

      '単票情報を設定
      If setFixInputInfo() = False Then
        Me.Dispose()
        Exit Sub
      End If

      ' Handlers are attached after the first load, so filling the controls from the file does not
      ' mark the form as edited; makeHandle also needs the cllCtl collection built by
      ' setFixInputInfo.
      makeHandle()

      '画面表示の履歴をセット
      Info.setProcHistory(Me.Text, "画面表示", 0)

    Catch ex As Exception
      ' Any failure during setup is shown with its stack trace, recorded as an error in the
      ' process history, and the form is discarded.
      MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
      Info.setProcHistory(Me.Text, "処理エラー", 9)
      Me.Dispose()
    End Try

  End Sub

  '***********************************************************************************************
  '処理概要   : フォームに各種ハンドルを付加
  '引数       :
  '戻り値     : True  - 設定OK、False - 設定NG
  '備考       :
  '***********************************************************************************************
  Private Function makeHandle() As Boolean
    Try
      ' txtBasicLength and txtIdentLength each get both txtRecInfo_TextChanged and Edit_Changed,
      ' so one text change both re-applies the row limits and marks the form as edited.
      AddHandler txtBasicLength.TextChanged, AddressOf txtRecInfo_TextChanged
      AddHandler txtIdentLength.TextChanged, AddressOf txtRecInfo_TextChanged
      ' All seven row buttons share Button_Click, which tells them apart by the last character of
      ' the button name.
      AddHandler Button1.Click, AddressOf Button_Click
      AddHandler Button2.Click, AddressOf Button_Click
      AddHandler Button3.Click, AddressOf Button_Click
      AddHandler Button4.Click, AddressOf Button_Click
      AddHandler Button5.Click, AddressOf Button_Click
      AddHandler Button6.Click, AddressOf Button_Click
      AddHandler Button7.Click, AddressOf Button_Click
      '画面で直接変えた値も編集中とする
      For intKey As Integer = 1 To 7
        ' A name missing from cllCtl makes the lookup throw; the empty catch then ends the method
        ' silently and leaves the remaining handlers unattached.
        AddHandler CType(cllCtl("txtIdent" & intKey.ToString), WeldeVio.IT2EXCtextBox).TextChanged, AddressOf Edit_Changed
        AddHandler CType(cllCtl("CheckBox" & intKey.ToString), System.Windows.Forms.CheckBox).CheckedChanged, AddressOf Edit_Changed
      Next
      AddHandler txtBasicLength.TextChanged, AddressOf Edit_Changed
      AddHandler txtIdentStart.TextChanged, AddressOf Edit_Changed
      AddHandler txtIdentLength.TextChanged, AddressOf Edit_Changed
      AddHandler cboCR.TextChanged, AddressOf Edit_Changed
    Catch ex As Exception
    End Try
  End Function

  '***********************************************************************************************
  '処理概要   ：単票情報設定
  '引数       ：
  '戻り値     ：True  - 設定OK、False - 設定NG
  '備考       ：
  '***********************************************************************************************
  Private Function setFixInputInfo() As Boolean
    Try
      Dim AryDr() As DataRow
      Dim intRecNo As Integer

      '入力定義ファイル名取得（デフォルト、ユーザー変更用）
      InputDefFile = System.IO.Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
      InputUsrFile = System.IO.Path.Combine(Info.DIR_CHAIN_XML, IOxml.getDataUsrFixFile(IoDr))

      'ユーザー修正用ファイルの存在を確認し存在しない場合デフォルトファイルをコピー
      If System.IO.File.Exists(InputUsrFile) = False Then
        System.IO.File.Copy(InputDefFile, InputUsrFile)
      End If

      '入力定義ファイル制御の初期処理
      ixml = New clsInputXml(InputUsrFile)
      If ixml.initInputXml() = False Then
        MsgBox("画面起動に失敗しました" & vbCrLf & "入力定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
        Me.Close()
        Return False
      End If

      '基本情報、共通をセット
      txtBasicLength.Text = ixml.getFixBasicRecordLength()
      txtIdentStart.Text = ixml.getFixBasicIdentStartByte()
      txtIdentLength.Text = ixml.getFixBasicIdentByte()
      cboCR.Text = ixml.getFixBasicCrlf()

      '一覧表示データセット
      cllCtl = New Collection
      For Each OneControl As Object In grp2.Controls
        cllCtl.Add(OneControl, OneControl.Name)
      Next

      'Group2の入力定義ファイルを元に入力欄／文字列欄を表示
      If ixml.getRecordInfoDrAry(AryDr) = False Then
        MsgBox("画面の作成に失敗しました" & vbCrLf & "入力定義ファイル内にレコード情報が定義されていませんでした")
        Me.Close()
        Return False
      End If
      'レコードのNOからコントロールをセット
      For intKey As Integer = 0 To AryDr.Length - 1
        ' The record number, not the array position, selects the row, so records may come in any
        ' order; a number with no matching controls makes the lookup throw and fails the whole
        ' load.
        intRecNo = ixml.getRecordInfoNo(AryDr(intKey))
        '識別子をセット
        CType(cllCtl("txtIdent" & intRecNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoIdent(AryDr(intKey))
        '項目名をセット
        CType(cllCtl("txtRecordName" & intRecNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoName(AryDr(intKey))
        '長さをセット
        CType(cllCtl("txtlength" & intRecNo.ToString), WeldeVio.IT2EXCtextBox).Text = ixml.getRecordInfoLength(AryDr(intKey))
        '使用有無フラグセット
        If ixml.getRecordInfoUserUsed(AryDr(intKey)) > 0 Then
          ' Checking raises that row's CheckedChanged handler, which enables its identifier,
          ' length box and layout button.
          CType(cllCtl("CheckBox" & intRecNo.ToString), System.Windows.Forms.CheckBox).Checked = True
        Else
          ' The flag is raised around the uncheck so the handler disables the row without asking
          ' to clear its layout.
          blnReloading = True
          CType(cllCtl("CheckBox" & intRecNo.ToString), System.Windows.Forms.CheckBox).Checked = False
          blnReloading = False
        End If
        '使用必須チェック
        If ixml.getRecordInfoUsedMust(AryDr(intKey)) > 0 Then
          ' A mandatory record is forced on and its box is locked, so the user cannot mark it
          ' unused.
          CType(cllCtl("CheckBox" & intRecNo.ToString), System.Windows.Forms.CheckBox).Enabled = False
          CType(cllCtl("CheckBox" & intRecNo.ToString), System.Windows.Forms.CheckBox).Checked = True
        Else
          CType(cllCtl("CheckBox" & intRecNo.ToString), System.Windows.Forms.CheckBox).Enabled = True
        End If
      Next

      '取得した情報を元に各種属性設定
      For intKey As Integer = 1 To 7
        '識別子の長さを定義
        CType(cllCtl("txtIdent" & intKey.ToString), WeldeVio.IT2EXCtextBox).MaxLength = CType(txtIdentLength.ValueText, Decimal)
        '基本レコード長を長さコントロールのMax値に定義
        CType(cllCtl("txtlength" & intKey.ToString), WeldeVio.IT2EXCtextBox).MaxValue = txtBasicLength.Text
      Next

      '読み込んだ値のままなので編集中ではない
      ChangeFlg = False
      setFixInputInfo = True

    Catch ex As Exception
      MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
      ' Any exception, including a failed file copy or control lookup, is reported here and turns
      ' into False for OnLoad.
      setFixInputInfo = False
    End Try
  End Function

  '***********************************************************************************************
  '処理概要   ：入力設定情報削除
  '引数       ：
  '戻り値     ：True  - 設定OK、False - 設定NG
  '備考       ：
  '***********************************************************************************************
  Private Function setNotUsedRecord(ByVal intRecNo As Integer) As Boolean
    Try
      ' During loading the uncheck is accepted at once, so nothing is cleared and no prompt
      ' appears.
      If blnReloading Then Return True
      Dim strRecordName As String

      ' The row name is used only in the confirmation text.
      Select Case intRecNo
        Case 1
          strRecordName = txtRecordName1.Text
        Case 2
          strRecordName = txtRecordName2.Text
        Case 3
          strRecordName = txtRecordName3.Text
        Case 4
          strRecordName = txtRecordName4.Text
        Case 5
          strRecordName = txtRecordName5.Text
        Case 6
          strRecordName = txtRecordName6.Text
        Case 7
          strRecordName = txtRecordName7.Text
      End Select
      ' Yes clears that record's layout details in ixml in memory only, and the file changes only
      ' on save. No returns False so the caller re-checks the box, and an exception also leaves
      ' the default False.
      If MsgBox(strRecordName & "の使用なしに設定します。" & vbCrLf & vbCrLf & "レイアウト情報はクリアされますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
        '入力値セット
        ixml.setRecordDetailClear(intRecNo)
        setNotUsedRecord = True
      Else
        '使用有無項目のチェックをチェック状態に戻す
        setNotUsedRecord = False
      End If
      Exit Function
    Catch ex As Exception
      MsgBox("処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
    End Try
  End Function


  '***********************************************************************************************
  '処理概要   ：チェックボックスCheckChangedイベント
  '           ：ファイル１チェックボックスChangedイベントのハンドル
  '引数       ：
  '戻り値     ：
  '備考       ：ファイル構造設定処理
  '***********************************************************************************************
  Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
    ' Checking enables the row's identifier, length box and layout button; unchecking asks
    ' setNotUsedRecord and then either restores the check or disables them. Rows 2 to 7 repeat
    ' this pattern.
    If CheckBox1.Checked Then
      txtIdent1.Enabled = True
      txtIdent1.ReadOnly = False
      txtlength1.Enabled = True
      Button1.Enabled = True
    Else
      '使用無しに切り替えた際は設定値をクリアする
      If setNotUsedRecord(1) = False Then
        ' Re-checking raises this handler again with Checked True, which takes the enable branch
        ' and leaves the row as it was.
        CheckBox1.Checked = True
      Else
        txtIdent1.Enabled = False
        txtIdent1.ReadOnly = True
        txtlength1.Enabled = False
        Button1.Enabled = False
      End If
    End If
  End Sub

  '***********************************************************************************************
  '処理概要   ：チェックボックスCheckChangedイベント
  '           ：ファイル２チェックボックスChangedイベントのハンドル
  '引数       ：
  '戻り値     ：
  '備考       ：ファイル構造設定処理
  '***********************************************************************************************
  Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
    ' Row 2 counterpart; the number passed to setNotUsedRecord must match this box so the right
    ' record is cleared.
    If CheckBox2.Checked Then
      txtIdent2.Enabled = True
      txtIdent2.ReadOnly = False
      txtlength2.Enabled = True
      Button2.Enabled = True
    Else
      '使用無しに切り替えた際は設定値をクリアする
      If setNotUsedRecord(2) = False Then
        CheckBox2.Checked = True
      Else
        txtIdent2.Enabled = False
        txtIdent2.ReadOnly = True
        txtlength2.Enabled = False
        Button2.Enabled = False
      End If
    End If
  End Sub

  '***********************************************************************************************
  '処理概要   ：チェックボックスCheckChangedイベント
  '           ：ファイル３チェックボックスChangedイベントのハンドル
  '引数       ：
  '戻り値     ：
  '備考       ：ファイル構造設定処理
  '***********************************************************************************************
  Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
    ' Row 3 counterpart; declining the prompt re-checks the box, which re-enters the enable
    ' branch.
    If CheckBox3.Checked Then
      txtIdent3.Enabled = True
      txtIdent3.ReadOnly = False
      txtlength3.Enabled = True
      Button3.Enabled = True
    Else
      '使用無しに切り替えた際は設定値をクリアする
      If setNotUsedRecord(3) = False Then
        CheckBox3.Checked = True
      Else
        txtIdent3.Enabled = False
        txtIdent3.ReadOnly = True
        txtlength3.Enabled = False
        Button3.Enabled = False
      End If
    End If
  End Sub

  '***********************************************************************************************
  '処理概要   ：チェックボックスCheckChangedイベント
  '           ：ファイル４チェックボックスChangedイベントのハンドル
  '引数       ：
  '戻り値     ：
  '備考       ：ファイル構造設定処理
  '***********************************************************************************************
  Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
    ' Row 4 counterpart of the CheckBox1 handler, using its own controls and record number 4.
    If CheckBox4.Checked Then
      txtIdent4.Enabled = True
      txtIdent4.ReadOnly = False
      txtlength4.Enabled = True
      Button4.Enabled = True
    Else
      '使用無しに切り替えた際は設定値をクリアする
      If setNotUsedRecord(4) = False Then
        CheckBox4.Checked = True
      Else
        txtIdent4.Enabled = False
        txtIdent4.ReadOnly = True
        txtlength4.Enabled = False
        Button4.Enabled = False
      End If
    End If
  End Sub

  '***********************************************************************************************
  '処理概要   ：チェックボックスCheckChangedイベント
  '           ：ファイル５チェックボックスChangedイベントのハンドル
  '引数       ：
  '戻り値     ：
  '備考       ：ファイル構造設定処理
  '***********************************************************************************************
  Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
    ' Row 5 counterpart; a locked mandatory box never reaches the uncheck branch through the UI.
    If CheckBox5.Checked Then
      txtIdent5.Enabled = True
      txtIdent5.ReadOnly = False
      txtlength5.Enabled = True
      Button5.Enabled = True
    Else
      '使用無しに切り替えた際は設定値をクリアする
      If setNotUsedRecord(5) = False Then
        CheckBox5.Checked = True
      Else
        txtIdent5.Enabled = False
        txtIdent5.ReadOnly = True
        txtlength5.Enabled = False
        Button5.Enabled = False
      End If
    End If
  End Sub

  '***********************************************************************************************
  '処理概要   ：チェックボックスCheckChangedイベント
  '           ：ファイル６チェックボックスChangedイベントのハンドル
  '引数       ：
  '戻り値     ：
  '備考       ：ファイル構造設定処理
  '***********************************************************************************************
  Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
    ' Row 6 counterpart, disabling txtIdent6, txtlength6 and Button6 after a confirmed clear.
    If CheckBox6.Checked Then
      txtIdent6.Enabled = True
      txtIdent6.ReadOnly = False
      txtlength6.Enabled = True
      Button6.Enabled = True
    Else
      '使用無しに切り替えた際は設定値をクリアする
      If setNotUsedRecord(6) = False Then
        CheckBox6.Checked = True
      Else
        txtIdent6.Enabled = False
        txtIdent6.ReadOnly = True
        txtlength6.Enabled = False
        Button6.Enabled = False
      End If
    End If
  End Sub

  '***********************************************************************************************
  '処理概要   ：チェックボックスCheckChangedイベント
  '           ：ファイル７チェックボックスChangedイベントのハンドル
  '引数       ：
  '戻り値     ：
  '備考       ：ファイル構造設定処理
  '***********************************************************************************************
  Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
    ' Row 7 counterpart; 7 is the highest row, matching the loops over 1 to 7 elsewhere.
    If CheckBox7.Checked Then
      txtIdent7.Enabled = True
      txtIdent7.ReadOnly = False
      txtlength7.Enabled = True
      Button7.Enabled = True
    Else
      '使用無しに切り替えた際は設定値をクリアする
      If setNotUsedRecord(7) = False Then
        CheckBox7.Checked = True
      Else
        txtIdent7.Enabled = False
        txtIdent7.ReadOnly = True
        txtlength7.Enabled = False
        Button7.Enabled = False
      End If
    End If
  End Sub

  '***********************************************************************************************
  '処理概要   ：ToolBarボタンイベント処理(閉じるボタン)
  '引数       ：
  '戻り値     ：なし
  '備考       ：
  '***********************************************************************************************
  Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
    '未保存時確認メッセージ
    If ChangeFlg Then
      ' The prompt appears only while ChangeFlg is set; otherwise the form closes at once.
      If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then
        Exit Sub
      End If
    End If
    '閉じる
    Me.Close()
  End Sub

  '***********************************************************************************************
  '処理概要   ：Toolボタンクリック処理
  '引数       ：
  '戻り値     ：
  '備考       ：
  '***********************************************************************************************
  Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
    Try
      ' The button's position selects the action: 0 saves, and 1 reloads from the file and
      ' discards the edits.
      Select Case ToolBar2.Buttons.IndexOf(e.Button)
        Case 0
          ' The steps run in order and stop at the first failure: the required-column check, the
          ' copy of control values into ixml, then the write to disk; each step shows its own
          ' message.
          If MsgBox("設定を保存してよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then Exit Sub
          '必須項目チェック
          If setCheck() = False Then Exit Sub
          '基本情報、共通をセット
          If setRecordInfo() = False Then Exit Sub
          '現在の設定を保存
          If SaveRecordInfo() = False Then Exit Sub
          MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
        Case 1
          '未保存時確認メッセージ
          If MsgBox("編集中です。編集内容を破棄して終了してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
            setFixInputInfo()
          Else
            Exit Sub
          End If
      End Select
      Exit Sub
    Catch ex As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
      ' An unexpected error while saving or reloading closes the form for good.
      Me.Dispose()
    End Try
  End Sub

  '***********************************************************************************************
  '処理概要   ：入力設定情報取得
  '引数       ：
  '戻り値     ：True  - 設定OK、False - 設定NG
  '備考       ：
  '***********************************************************************************************
  Private Function setRecordInfo() As Boolean
    Try
      Dim blnChange As Boolean = False          '情報に変更があるか？
      Dim dr As DataRow

      '入力値セット
      ixml.setFixBasicRecordLength(txtBasicLength.Text)
      ixml.setFixBasicIdentStartByte(txtIdentStart.Text)
      ixml.setFixBasicIdentByte(txtIdentLength.Text)
      ixml.setFixBasicCrlf(cboCR.Text)
      For intKey As Integer = 1 To 7
        'データ行を摘出
        If ixml.getRecordInfoDr(dr, intKey.ToString) = False Then
          MsgBox("登録処理に失敗しました" & vbCrLf & "レコード情報が設定されていませんでした", MsgBoxStyle.Exclamation, Me.Text)
          Return False
        End If
        ixml.setRecordInfoNo(dr, intKey)
        ixml.setRecordInfoIdent(dr, CType(cllCtl("txtIdent" & intKey.ToString), WeldeVio.IT2EXCtextBox).Text)
        ixml.setRecordInfoName(dr, CType(cllCtl("txtRecordName" & intKey.ToString), WeldeVio.IT2EXCtextBox).Text)
        ixml.setRecordInfoLength(dr, CType(cllCtl("txtlength" & intKey.ToString), WeldeVio.IT2EXCtextBox).Text)
        ' The check state is stored as "1" or "0" in the user-used field, which setFixInputInfo
        ' reads back, treating any value above zero as used.
        If CType(cllCtl("CheckBox" & intKey.ToString), System.Windows.Forms.CheckBox).Checked Then
          ixml.setRecordInfoUserUsed(dr, "1")
        Else
          ixml.setRecordInfoUserUsed(dr, "0")
        End If

      Next
      ' Accepted only after all seven rows have been written without error.
      ixml.setAcceptChanges()
      Return True

    Catch ex As Exception
      MsgBox("値のセットに失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
      Return False
    End Try
  End Function

  '***********************************************************************************************
  '処理概要   ：必須項目チェック
  '引数       ：
  '戻り値     ：True  - チェックOK、False - チェックNG
  '備考       ：
  '***********************************************************************************************
  Private Function setCheck() As Boolean
    Dim dr As DataRow
    Try

      'キーの存在チェック
      Dim alInputList As New ArrayList          '入力されているCSV列番号のリスト
      Dim alMustList As New ArrayList          '必須のCSV列番号のリスト

      ' alInputList receives the CSV column numbers currently assigned in the record details, and
      ' alMustList the numbers that must be assigned.
      ixml.getRecordDetailSetCsvNoList(alInputList)
      alMustList = ixml.getMustCsvNo()
      For i As Integer = 0 To alMustList.Count - 1
        ' Only the first missing required column is reported, and if its definition row is not
        ' found the bare column number is shown instead of the item name. Example: required {1, 3}
        ' with assigned {1, 2} reports column 3.
        If alInputList.Contains(alMustList(i)) = False Then
          If ixml.getColumnDataRow(dr, alMustList(i)) = False Then
            MsgBox(alMustList(i), MsgBoxStyle.Exclamation, Me.Text)
            Return False
          Else
            MsgBox(ixml.getItemName(dr) & "は必須項目です。" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
            Return False
          End If
        End If
      Next

      Return True
    Catch ex As Exception
      MsgBox("保存に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
      Return False
    End Try
  End Function

  '***********************************************************************************************
  '処理概要   ：入力定義ファイル保存
  '引数       ：
  '戻り値     ：True  - 保存成功、False - 保存失敗
  '備考       ：
  '***********************************************************************************************
  Private Function SaveRecordInfo() As Boolean
    Try
      ' ChangeFlg is cleared only if setSave returns without throwing.
      ixml.setSave()
      ChangeFlg = False
      Return True
    Catch ex As Exception
      MsgBox("保存に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
      Return False
    End Try
  End Function

  '***********************************************************************************************
  '処理概要   ：基本レコード長・識別子バイト数変更イベント
  '引数       ：
  '戻り値     ：なし
  '備考       ：
  '***********************************************************************************************
  Private Sub txtRecInfo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      ' Any edit to the base length or identifier length resets every row length to the base
      ' length and re-applies the limits; for example, typing 256 sets all seven length boxes to
      ' 256. If the identifier length cannot be converted, the empty catch leaves the limits as
      ' they were.
      For intKey As Integer = 1 To 7
        CType(cllCtl("txtIdent" & intKey.ToString), WeldeVio.IT2EXCtextBox).MaxLength = CType(txtIdentLength.ValueText, Decimal)
        CType(cllCtl("txtlength" & intKey.ToString), WeldeVio.IT2EXCtextBox).MaxValue = txtBasicLength.Text
        CType(cllCtl("txtlength" & intKey.ToString), WeldeVio.IT2EXCtextBox).Text = txtBasicLength.Text
      Next
    Catch ex As Exception
    End Try
  End Sub

  '***********************************************************************************************
  '処理概要   ：ボタンClickイベント
  '引数       ：
  '戻り値     ：なし
  '備考       ：
  '***********************************************************************************************
  Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      Dim intRecNo As Integer
      '現在までの入力を保存
      If setRecordInfo() = False Then Exit Sub
      ' Example: Button4 yields 4; this relies on each button name ending in a single digit.
      intRecNo = CType(CType(sender, System.Windows.Forms.Button).Name.Substring(CType(sender, System.Windows.Forms.Button).Name.Length - 1), Integer)

      ' The dialog receives the shared IOxml and ixml, so its edits land in this form's in-memory
      ' definition and are written only by a later save.
      With New frmMapSetFixInDetails(Info, DataKey, IOxml, ixml, intRecNo)
        .ShowDialog()
        .Dispose()
      End With
      ' ChangeFlg is set here and by Edit_Changed. The discard prompt on close therefore appears
      ' after the layout editor has been opened or a value edited since the last save or load.
      ChangeFlg = True
    Catch ex As Exception
      MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
    End Try
  End Sub

  '***********************************************************************************************
  '処理概要   ：識別子・使用有無・基本情報の変更イベント
  '引数       ：
  '戻り値     ：なし
  '備考       ：
  '***********************************************************************************************
  Private Sub Edit_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ' It only ever sets the flag; the flag is cleared only at the end of a load or after a save.
    ChangeFlg = True
  End Sub

#End Region

End Class
