' Provides a form for editing one chain and vendor's send/receive file settings, kept as rows of
' the CFSNDRCV table inside the shared ITZ99Z.p_ITZ09E.p_dsModConf DataSet and written back with
' PutConfFile after every save. OnLoad opens the CLSITF019 module settings and fills the
' code-conversion combo, then LP_InitForm resets and shapes the fields for the variant in Prt_NO
' (1 to 4), and LP_SetDisplayStatus enables either the key panel or the data panel according to
' FLG_CTL. In key state the Display button validates the file ID and direction and loads a
' matching row, falling back to a DUMMY-vendor template, and sets FLG_MODE to UPD or INS. In data
' state Save validates and then adds or overwrites the row. Variant 4 also reads a folder from an
' INI file to build the shown local path.
Imports ITZP
Imports ITYP
Imports System.Windows.Forms

Public Class ClsITF019
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------------------------
    '   タイトル: 送受信ファイル設定用画面クラス
    '---------------------------------------------------------------------------------------

#Region " クラス（Namespace）内共通宣言 "


    ''' <summary>
    ''' Shared object received from the caller; it carries the chain and vendor codes used in every
    ''' row key and the configuration DataSet that all reads and writes go through.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z            '共通クラス
    Private ITF099 As ClsITF099                 '共通クラス

    ''' <summary>
    ''' Screen variant 1 to 4; it selects the field limits in LP_InitForm, the checks in
    ''' LP_DataCheckProc, and is stored in CF019_PRT_NO. The parameterless constructor leaves it 0,
    ''' so no variant branch applies.
    ''' </summary>
    Private Prt_NO As Integer                   'ベース情報
    ''' <summary>
    ''' INI file path; only the four-argument constructor sets it, and check_ros3_iniFile reads from
    ''' it.
    ''' </summary>
    Private pri_Ros_Path As String              'ROSiniﾌｧｲﾙパス
    ''' <summary>
    ''' Folder read by check_ros3_iniFile; in variant 4 it is joined with the PC file name to show
    ''' the local path.
    ''' </summary>
    Private tempFilepath As String              'ROSで一時ダウンロードするパス
    ''' <summary>
    ''' Name used both for the DataTable in p_dsModConf and for the GetConfFile, PutConfFile and
    ''' DropConfData calls, so the table and the stored settings stay paired.
    ''' </summary>
    Private c_XmlNM As String = "CFSNDRCV"      'Xmlファイル情報
    ''' <summary>
    ''' Either "KEY" (only the file ID and direction can be edited) or "DATA" (the detail fields can
    ''' be edited); LP_SetDisplayStatus and LP_DataCheckProc both branch on it.
    ''' </summary>
    Private FLG_CTL As String = ""              'キー入力制御フラグ
    ''' <summary>
    ''' Set by the Display button to "UPD" or "INS"; Save reads it to decide between LP_UpdateProc
    ''' and LP_InsertProc.
    ''' </summary>
    Private FLG_MODE As String = ""             'キー入力制御フラグ
    ''' <summary>
    ''' Combo items are built as code &amp; ":" &amp; text, and the code is read back with
    ''' Split(":")(0), so this separator must stay in step with those splits.
    ''' </summary>
    Private c_strSep As String = ":"            'キー表示内容のｾﾊﾟﾚｰﾀｰ
    ''' <summary>
    ''' Work folder from the WKPATH system setting, used to build the ".dt0" display path; empty
    ''' when the setting is absent.
    ''' </summary>
    Private strDir As String                    'パス名

#End Region

#Region " プロトタイプ宣言 "
    ''' <summary>
    ''' Win32 INI reader; it fills the presized lpReturnedString buffer and returns the number of
    ''' characters copied, so callers must allocate the buffer and cut the result to that length.
    ''' </summary>
    Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileString" (ByVal lpAppName As String, _
            ByVal lpKeyName As String, ByVal lpDefault As String, _
            ByVal lpReturnedString As String, _
            ByVal nSize As Integer, _
            ByVal iniFilename As String) As Integer
#End Region

#Region " 初期表示 "

    ''' <summary>
    ''' Builds its own ITZ99Z and ITF099 instead of receiving them, and leaves Prt_NO at 0 and
    ''' pri_Ros_Path unset.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しはWindowsフォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        Dim paraDebug As Boolean
        ' paraDebug is never assigned, so False is passed.
        ITZ99Z = New ITZP.ClsITZ99Z(paraDebug)
        ITF099 = New ClsITF099()
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    ''' <summary>
    ''' Takes the caller's shared objects and variant but no INI path; pri_Ros_Path remains unset
    ''' with this constructor.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z _
                  , ByRef paraITF099 As ClsITF099 _
                  , ByVal para_Prt_No As Integer)
        MyBase.New()

        'この呼び出しはWindowsフォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
        Prt_NO = para_Prt_No
        'フォーム表示位置を画面中央とする
        Me.StartPosition = FormStartPosition.CenterScreen

        ' Variant 1 lifts the length limit on the PC file name.
        If Prt_NO = 1 Then
            Me.txt_PC_FILE_NM.MaxLength = Integer.MaxValue
        End If

    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z _
                  , ByRef paraITF099 As ClsITF099 _
                  , ByVal para_Prt_No As Integer _
                  , ByVal para_ros_path As String)
        MyBase.New()

        'この呼び出しはWindowsフォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
        Prt_NO = para_Prt_No
        pri_Ros_Path = para_ros_path
        'フォーム表示位置を画面中央とする
        Me.StartPosition = FormStartPosition.CenterScreen

        ' Variant 4 lifts the length limit on the PC file name, as variant 1 does in the other
        ' constructor.
        If Prt_NO = 4 Then
            Me.txt_PC_FILE_NM.MaxLength = Integer.MaxValue
        End If
    End Sub
    ''' <summary>
    ''' Steps run in a fixed order: open the module settings, apply control styles and flags, read
    ''' the work folder, fill the conversion combo, then reset the fields and set the panel state.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim DR() As DataRow
        Dim DR2() As DataRow
        Dim DR3() As DataRow
        Dim wStr_Val As String
        Dim i_cnt As Integer

        With ITZ99Z.p_ITZ09E
            '環境設定情報のオープン
            If .GetConfFile("ITFP", "ITF01", "CLSITF019") = False Then
                Me.Close()
                Me.Dispose()
                Exit Sub
            Else
                ' コントロールのスタイル情報をデータベースから設定
                .SetFrmProp(MyBase.Name, _
                            Me, _
                            .p_dsModConf.Tables("CLSITF019"))

                ' GetConfInfo returns True when it finds a matching setting and passes the rows
                ' back through DR3, so DR3(0) is read only on success.
                If .GetConfInfo("CONTROL", "CLSITF019", "CBO_FILE_ID", "DropDownStyle", _
                    ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF019"), _
                    DR3) Then
                    If IsDBNull(DR3(0)("VALUE")) = False Then
                        Me.cbo_File_ID.DropDownStyle = DR3(0)("VALUE")
                    End If
                End If

                ' When the TSYFMT flag is True, rdo_SND_SelectedIndexChanged stops forcing "send"
                ' for TSYFMT, TSKFMT and TNYFMT IDs, which allows receive to be chosen. A value
                ' that does not convert leaves the flag False.
                If .GetConfInfo("CONTROL", "CLSITF019", "RDO_RCV", "TSYFMT", _
                                ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF019"), _
                                DR3) Then
                    If IsDBNull(DR3(0)("VALUE")) = False Then
                        Try
                            blnTSYFMTRcv = CType(DR3(0)("VALUE"), Boolean)
                        Catch ex As Exception
                            '何もしない
                        End Try
                    End If
                End If

            End If
        End With

        ' The work folder comes from the first table of the system settings rather than from the
        ' module settings.
        If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", _
                           ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                           DR2) Then
            strDir = CStr(DR2(0)("VALUE"))
        Else
            strDir = String.Empty
        End If

        '***コンボボックスの設定***
        '●コード変換種別コンボボックス
        Me.cbo_SJIS.Items.Clear()
        ' The blank item at index 0 means "nothing chosen"; LP_InitForm selects it and
        ' LP_DataCheckProc rejects it.
        Me.cbo_SJIS.Items.Add(Space(2))

        ' Each item becomes Key2 & ":" & Value, sorted by Key2. The save code stores the text
        ' before ":" and the read code matches only the first character, so a Key2 of "A" is saved
        ' as "A" and later finds the item "A:...".
        DR2 = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF019").Select( _
                            "KUBUN = 'CFZTCP' and Key1 = 'CF019_SJIS'", "Key2 ASC")
        ' An empty result has bounds 0 to -1, so the loop runs zero times and only the blank item
        ' remains.
        For i_cnt = DR2.GetLowerBound(0) To DR2.GetUpperBound(0)
            wStr_Val = CStr(DR2(i_cnt)("Key2"))
            wStr_Val &= c_strSep
            wStr_Val &= DR2(i_cnt)("Value")
            Me.cbo_SJIS.Items.Add(wStr_Val)
        Next

        ' The screen always opens in key-entry state with no insert or update mode set.
        FLG_CTL = "KEY"
        FLG_MODE = String.Empty
        'フォームロード時の呼出し処理


        '初期処理
        LP_InitForm()

        'ステータスに応じたコントロール制御
        LP_SetDisplayStatus()

        '画面起動のログを出力
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub


    ''' <summary>
    ''' Empty override, so closing goes ahead with no prompt and no check for unsaved edits.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Releases the module settings and the CFSNDRCV data when the form closes. Saved edits are
    ''' already on disk because every save calls PutConfFile, and unsaved edits are lost here.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        Dim DR() As DataRow

        ' Releases the CLSITF019 settings opened in OnLoad.
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", _
                                     "ITF01", _
                                     "CLSITF019")

        'Xmlファイルの破棄
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        '画面終了のログとステータスバーへの出力
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region " 初期処理 "


    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks>各コントロールの初期化を行う</remarks>
    Private Sub LP_InitForm()
        ' Holds every editable field so that ReleaseCtlError can clear the error marks left by an
        ' earlier validation.
        Dim CollControl As New Collection

        '各コントロールの設定
        '文字項目・・・空文字を設定する

        Me.txt_DATA_NM.Text = String.Empty
        Me.txt_DATA_TYPE.Text = String.Empty
        Me.txt_PC_FILE_NM.Text = String.Empty
        Me.txt_CT_FILE_NM.Text = String.Empty
        Me.txt_ZFA_KEY.Text = String.Empty
        ' This label only shows the derived full path; it is recomputed on Display and when the PC
        ' file name loses focus.
        Me.lbl_PC_FILE_NM2.Text = String.Empty

        '数値項目・・・ゼロを設定する
        Me.num_DB_SIZE.ValueText = 0
        Me.num_LOCAL_NO.ValueText = 0
        Me.num_REC_SIZE.ValueText = 0

        'コード変換種別コンボボックス
        Me.cbo_SJIS.SelectedIndex = 0
        ' Selecting index 0 raises CombBox_SelectedIndexChanged, which clears both conversion
        ' labels.
        Me.cbo_SJIS.Text = ""

        'エラー制御初期化
        CollControl.Add(Me.txt_DATA_NM)

        CollControl.Add(Me.txt_DATA_TYPE)
        CollControl.Add(Me.txt_PC_FILE_NM)
        CollControl.Add(Me.txt_CT_FILE_NM)
        CollControl.Add(Me.txt_ZFA_KEY)
        CollControl.Add(Me.num_DB_SIZE)
        CollControl.Add(Me.num_LOCAL_NO)
        CollControl.Add(Me.num_REC_SIZE)

        CollControl.Add(Me.cbo_SJIS)

        ITZ99Z.p_ITZ09C.ReleaseCtlError(CollControl)

        ' The file ID list is rebuilt only while the combo is enabled. The rebuild also loads the
        ' CFSNDRCV table through GetConfFile, which the Display and Save code then rely on.
        If Me.cbo_File_ID.Enabled = True Then
            Call SetCboFileID()
        End If

        ' Runs on every reset, so the variant defaults below are reapplied each time, before
        ' LP_DataReadProc overwrites them with stored values.
        Select Case Prt_NO
            Case (1)    'リクエスト情報
                Me.num_REC_SIZE.Enabled = False
                Me.num_DB_SIZE.Enabled = False
                Me.txt_ZFA_KEY.Enabled = False
                Me.grp_ORG_TBL.Enabled = False
                Me.num_LOCAL_NO.Enabled = False
                Me.lbl_DATA_TYPE.Visible = False
                Me.txt_DATA_TYPE.Visible = False

                Me.lbl_CT_FILE_NM.Text = "データ種別"
                Me.txt_CT_FILE_NM.MaxLength = 20
            ' Variant 2 allows a block length from 1 to 2048 with a default of 256, but
            ' LP_DataCheckProc then accepts only 128, 256, 512, 1024 or 2048.
            Case (2)    'サイバー端末入力
                Me.num_REC_SIZE.Enabled = False
                Me.num_DB_SIZE.MaxLength = 4
                Me.num_DB_SIZE.MinValue = 1
                Me.num_DB_SIZE.MaxValue = 2048
                Me.num_DB_SIZE.ValueText = 256
                Me.num_DB_SIZE.FormatText = "0000"

                Me.txt_DATA_TYPE.Enabled = True
                Me.txt_ZFA_KEY.Enabled = False
                Me.txt_CT_FILE_NM.Enabled = False
                Me.rdo_100b1.Checked = True
                Me.grp_ORG_TBL.Enabled = False
            ' Variant 3 sets the record length to 1 to 32000 (default 120) and the block length to
            ' 1 to 32007 (default 2048); the check adds a minimum block length of 69.
            Case (3)    'ROS3
                Me.num_REC_SIZE.MaxLength = 5
                Me.num_REC_SIZE.MinValue = 1
                Me.num_REC_SIZE.MaxValue = 32000
                Me.num_REC_SIZE.ValueText = 120
                Me.num_REC_SIZE.FormatText = "00000"

                Me.num_DB_SIZE.MaxLength = 5
                Me.num_DB_SIZE.MinValue = 1
                Me.num_DB_SIZE.MaxValue = 32007
                Me.num_DB_SIZE.ValueText = 2048
                Me.num_DB_SIZE.FormatText = "00000"

                Me.txt_DATA_TYPE.Enabled = False
                Me.txt_CT_FILE_NM.MaxLength = 12
            ' Variant 4 reuses the center file field as a file ID of up to 30 characters and hides
            ' the data type field.
            Case (4)
                Me.num_REC_SIZE.Enabled = False
                Me.num_DB_SIZE.Enabled = False
                Me.txt_ZFA_KEY.Enabled = False
                Me.num_LOCAL_NO.Enabled = False
                Me.lbl_DATA_TYPE.Visible = False
                Me.txt_DATA_TYPE.Visible = False

                Me.lbl_CT_FILE_NM.Text = "ファイルID"
                Me.txt_CT_FILE_NM.MaxLength = 30
        End Select
    End Sub

#End Region

#Region " フォームコントロール制御 "

    ''' <summary>
    ''' ステータス制御処理
    ''' </summary>
    ''' <remarks>グループボックスのEnableプロパティを設定する</remarks>
    Private Sub LP_SetDisplayStatus()
        ' Any FLG_CTL value other than these two leaves the toolbar and panels unchanged.
        Select Case FLG_CTL
            Case "KEY"
                'ツールバー
                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbIchiran.Enabled = True
                Me.tbbReset.Enabled = False
                Me.tbbSave.Enabled = False
                'コントロール
                Me.ctlKey.Enabled = True
                Me.ctlData.Enabled = False
            Case "DATA"
                'ツールバー
                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbIchiran.Enabled = False
                Me.tbbReset.Enabled = True
                Me.tbbSave.Enabled = True
                'コントロール
                Me.ctlKey.Enabled = False
                Me.ctlData.Enabled = True
        End Select

    End Sub

#End Region

#Region " ツールバーボタン処理 "

    ''' <summary>
    ''' One handler serves both toolbars. It dispatches first on the sending control's name and then
    ''' on the button's index, so reordering the buttons changes what they do.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
            Handles ctlToolBar_Exit.ButtonClick, ctlToolBar.ButtonClick
        Dim objButton As System.Windows.Forms.ToolBarButton
        Dim IdxCnt As Integer

        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
                Exit Sub
            Case "ctlToolBar"
                objButton = e.Button

                Select Case ctlToolBar.Buttons.IndexOf(objButton)
                        '戻るボタン
                    Case 0
                        ' Back button: drops the edits, clears the mode and returns to key state;
                        ' LP_SetDisplayStatus at the end applies the state.
                        FLG_MODE = ""
                        FLG_CTL = "KEY"
                        '初期処理
                        LP_InitForm()
                        '表示ボタン
                    Case 1
                        ' Display button: LP_DataReadProc returns True only when a row exists for
                        ' the real vendor, which gives UPD. A DUMMY-template row or no row at all
                        ' gives INS. For example, if only a DUMMY row exists, the fields are
                        ' prefilled from it and Save adds a new row under the real vendor code.
                        If LP_DataCheckProc() = False Then Exit Sub

                        If LP_DataReadProc() = True Then
                            FLG_MODE = "UPD"
                        Else
                            FLG_MODE = "INS"
                        End If

                        ' The screen switches to data state even when no row was found, so a new
                        ' entry starts from the variant defaults.
                        FLG_CTL = "DATA"
                        '取消ボタン
                    Case 2
                        ' Cancel button: resets to the variant defaults and reloads the stored
                        ' row; FLG_MODE and the data state stay as they were.
                        Call LP_InitForm()
                        Call LP_DataReadProc()
                        '保存ボタン
                    Case 3
                        If LP_DataCheckProc() = False Then Exit Sub
                        Select Case Prt_NO
                            Case 4
                                ' In variant 4 an unreadable INI file closes the form without
                                ' saving.
                                If Not check_ros3_iniFile() Then
                                    Me.Close()
                                    Exit Sub
                                End If
                            Case Else
                        End Select

                        ' Reading Columns.Count tests whether the CFSNDRCV table exists. When
                        ' Tables(name) finds no table, the call throws and LP_CreateProc builds an
                        ' empty table so that the insert below has somewhere to go.
                        Try
                            IdxCnt = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Count
                        Catch ex As Exception
                            Call LP_CreateProc()
                        End Try

                        ' After a successful insert or update the screen returns to key state, and
                        ' the file ID list is rebuilt so a newly saved ID appears in it.
                        If FLG_MODE = "INS" Then
                            If LP_InsertProc() Then
                                FLG_CTL = "KEY"
                                '初期処理
                                LP_InitForm()

                                'ファイルIDコンボボックスの作成
                                Call SetCboFileID()

                            Else
                                '追加処理でエラーの場合 - エラーメッセージ表示
                                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                            End If
                        Else
                            If LP_UpdateProc() Then
                                FLG_CTL = "KEY"
                                '初期処理
                                LP_InitForm()

                                'ファイルIDコンボボックスの作成
                                Call SetCboFileID()

                            Else
                                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                            End If
                        End If
                End Select
                'ステータスに応じたコントロール制御
                LP_SetDisplayStatus()
        End Select
    End Sub

#End Region

#Region " 表示系処理 "

    ''' <summary>
    ''' Returns False when the CFSNDRCV table has not been loaded, when no row matches, or when only
    ''' the DUMMY template matched; it returns True only for a row belonging to the current vendor.
    ''' The key is chain, vendor, variant, file ID and direction ('1' for send, '2' for receive).
    ''' </summary>
    Private Function LP_DataReadProc() As Boolean
        Dim DR() As DataRow
        Dim wStr_Key As String
        Dim wTantoCode As String
        Dim IdxCnt As Integer
        Dim bln_dmy As Boolean
        Dim wStr_year As String
        Dim wStr_mon As String
        Dim wStr_day As String

        Try
            IdxCnt = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Count
        Catch ex As Exception
            Return (False)
        End Try

        '該当データの取得
        wStr_Key = String.Empty

        wStr_Key &= "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
        wStr_Key &= "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "
        wStr_Key &= "CF019_PRT_NO = '" & Prt_NO & "' and "

        ' For example, "TJYFMT  :受注情報" splits to "TJYFMT  ", is trimmed to "TJYFMT" and is then
        ' cut to 8 by LeftB. Insert and update derive the key the same way, so it must stay the
        ' same everywhere.
        wTantoCode = Trim(Me.cbo_File_ID.Text.Split(":")(0))
        wTantoCode = ITZ99Z.p_ITZ09A.LeftB(wTantoCode, 8)

        wStr_Key &= "CF019_FILE_ID = '" & wTantoCode & "' and "

        If rdo_SND.Checked Then
            wStr_Key &= "CF019_SR_KBN = '1'"
        Else
            wStr_Key &= "CF019_SR_KBN = '2'"
        End If

        DR = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select(wStr_Key)

        ' No row for this vendor: the query is retried with vendor code 'DUMMY' under the same
        ' chain, variant, file ID and direction, and that row serves as a template.
        If DR.Length = 0 Then
            wStr_Key = String.Empty
            wStr_Key &= "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            wStr_Key &= "CF019_TRI_CD = 'DUMMY' and "
            wStr_Key &= "CF019_PRT_NO = '" & Prt_NO & "' and "

            wTantoCode = Trim(Me.cbo_File_ID.Text.Split(":")(0))
            wTantoCode = ITZ99Z.p_ITZ09A.LeftB(wTantoCode, 8)

            wStr_Key &= "CF019_FILE_ID = '" & wTantoCode & "' and "

            If rdo_SND.Checked Then
                wStr_Key &= "CF019_SR_KBN = '1'"
            Else
                wStr_Key &= "CF019_SR_KBN = '2'"
            End If

            DR = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select(wStr_Key)

            If DR.Length = 0 Then
                Return (False)
            End If
            ' False tells the Display button to treat the loaded values as a template and to
            ' insert rather than update.
            bln_dmy = False ''商品マスタダミー
        Else
            bln_dmy = True
        End If

        Me.txt_DATA_NM.Text = Trim(DR(0)("CF019_DATA_NM"))
        Me.num_REC_SIZE.Text = Trim(DR(0)("CF019_REC_SIZE"))
        Me.num_DB_SIZE.Text = Trim(DR(0)("CF019_DB_SIZE"))
        Me.txt_DATA_TYPE.Text = Trim(DR(0)("CF019_DATA_TYPE"))
        Me.txt_ZFA_KEY.Text = Trim(DR(0)("CF019_ZFA_KEY"))
        Me.txt_CT_FILE_NM.Text = Trim(DR(0)("CF019_CT_FILE_NM"))
        Me.txt_PC_FILE_NM.Text = Trim(DR(0)("CF019_PC_FILE_NM"))

        Select Case Prt_NO
            Case 4 ' ros3連携
                ' If the INI read fails, the form closes and the function exits with its default
                ' return of False.
                If Not check_ros3_iniFile() Then
                    Me.Close()
                    Exit Function
                End If
                Me.lbl_PC_FILE_NM2.Font = New System.Drawing.Font("MS UI Gothic", 8)
                Me.lbl_PC_FILE_NM2.Text = ITZ99Z.Combine(tempFilepath, Me.txt_PC_FILE_NM.Text)
            Case Else
                ' Variants other than 4 show the work folder joined with the stored PC file name
                ' plus ".dt0".
                Me.lbl_PC_FILE_NM2.Text = ITZ99Z.Combine(strDir, Trim(DR(0)("CF019_PC_FILE_NM")) & ".dt0")
        End Select

        'コード変換種別を表示

        For IdxCnt = 0 To cbo_SJIS.Items.Count - 1
            ' Each item is selected in turn until its first non-blank character equals CF019_SJIS,
            ' and every selection refreshes the conversion labels. If nothing matches, the last
            ' item is left selected.
            cbo_SJIS.SelectedIndex = IdxCnt
            If Mid(Trim(cbo_SJIS.Text), 1, 1) = DR(0)("CF019_SJIS") Then
                Exit For
            End If
        Next

        ' Only "0" and "2" select a radio button; any other stored value leaves the current choice
        ' unchanged.
        If DR(0)("CF019_ORG_TBL") = "0" Then
            Me.rdo_100b1.Checked = True
        ElseIf DR(0)("CF019_ORG_TBL") = "2" Then
            Me.rdo_100b2.Checked = True
        End If

        Me.num_LOCAL_NO.ValueText = DR(0)("CF019_LOCAL_NO")
        Return (bln_dmy)
    End Function

    ''' <summary>
    ''' In key state it checks only that a file ID is entered and that a direction is chosen. In
    ''' data state it clears old marks and checks the fields the variant needs. Failing fields get
    ''' their message in Tag and are marked together by SetCtlError, and the function returns True
    ''' only when nothing failed.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean
        Dim IdxCnt As Integer
        Dim Ctl As Control
        Dim CollControl As New Collection
        Dim iNum_DB_SIZE As Integer

        If FLG_CTL = "KEY" Then
            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_File_ID)
            If Trim(Me.cbo_File_ID.Text) = String.Empty Then
                Me.cbo_File_ID.Tag = "ファイルIDを入力して下さい"
                CollControl.Add(Me.cbo_File_ID)
            End If
        Else
            ' Only direct children of the data panel whose names start with txt, cbo or num have
            ' their error marks cleared.
            For Each Ctl In ctlData.Controls
                If Mid(Ctl.Name, 1, 3) = "txt" Or _
                   Mid(Ctl.Name, 1, 3) = "cbo" Or _
                   Mid(Ctl.Name, 1, 3) = "num" Then
                    ITZ99Z.p_ITZ09C.ReleaseCtlError(Ctl)
                End If
            Next

            iNum_DB_SIZE = CInt(Me.num_DB_SIZE.ValueText)

            Select Case Prt_NO
                Case (1)    'リクエスト情報
                    If Trim(Me.txt_CT_FILE_NM.Text) = String.Empty Then
                        Me.txt_CT_FILE_NM.Tag = "データ種別を入力して下さい"
                        CollControl.Add(Me.txt_CT_FILE_NM)
                    End If

                Case (2)    'サイバー端末入力
                    ' For example, 300 is rejected and 512 is accepted.
                    If iNum_DB_SIZE <> 128 And _
                       iNum_DB_SIZE <> 256 And _
                       iNum_DB_SIZE <> 512 And _
                       iNum_DB_SIZE <> 1024 And _
                       iNum_DB_SIZE <> 2048 Then

                        Me.num_DB_SIZE.Tag = "ブロック長に128,256,512,1024,2048のいずれかを指定して下さい"
                        CollControl.Add(Me.num_DB_SIZE)
                    End If
                    If Trim(Me.txt_DATA_TYPE.Text) = String.Empty Then
                        Me.txt_DATA_TYPE.Tag = "データ種別を入力して下さい"
                        CollControl.Add(Me.txt_DATA_TYPE)
                    End If
                Case (3)    'ROS3
                    If iNum_DB_SIZE < CInt(69) Then
                        Me.num_DB_SIZE.Tag = "ブロック長に69以上を指定して下さい"
                        CollControl.Add(Me.num_DB_SIZE)
                    End If
                    If Trim(Me.txt_CT_FILE_NM.Text) = String.Empty Then
                        Me.txt_CT_FILE_NM.Tag = "センターファイル名を入力して下さい"
                        CollControl.Add(Me.txt_CT_FILE_NM)
                    End If
                    If Trim(Me.txt_ZFA_KEY.Text) = String.Empty Then
                        Me.txt_ZFA_KEY.Tag = "アクセスキーを入力して下さい"
                        CollControl.Add(Me.txt_ZFA_KEY)
                    End If
                Case (4)    'EOS
                    If Trim(Me.txt_CT_FILE_NM.Text) = String.Empty Then
                        Me.txt_CT_FILE_NM.Tag = "ファイルIDを入力して下さい"
                        CollControl.Add(Me.txt_CT_FILE_NM)
                    End If
            End Select

            If Trim(Me.txt_PC_FILE_NM.Text) = String.Empty Then
                Me.txt_PC_FILE_NM.Tag = "PCファイル名を入力して下さい"
                CollControl.Add(Me.txt_PC_FILE_NM)
            End If

            ' Index 0 is the blank "nothing chosen" item added in OnLoad.
            If Me.cbo_SJIS.SelectedIndex = 0 Then
                Me.cbo_SJIS.Tag = "コード変換種別を選択して下さい"
                CollControl.Add(Me.cbo_SJIS)
            End If
        End If


        ' Called even with an empty collection, so the marks cleared above stay cleared.
        ITZ99Z.p_ITZ09C.SetCtlError(CollControl)
        If CollControl.Count = 0 Then
            If FLG_CTL = "KEY" Then
                ' The direction is checked only after every field passes, and only in key state,
                ' because the data panel cannot change it.
                If rdo_RCV.Checked = False And rdo_SND.Checked = False Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, _
                         "送信または受信を選択して下さい", _
                         Me.Text)
                    grp_SR_KBN.Focus()
                    Return (False)
                End If
            End If
            Return (True)
        Else
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Scans for the first row that matches all five key fields (chain, vendor, direction, variant,
    ''' file ID), overwrites its data fields, and writes the table back to the configuration file at
    ''' once.
    ''' </summary>
    Private Function LP_UpdateProc() As Boolean

        Dim IdxCnt As Integer
        Dim wStr_SR_KBN As String
        Dim wTantoCode As String

        If rdo_SND.Checked Then
            wStr_SR_KBN = "1"
        Else
            wStr_SR_KBN = "2"
        End If

        wTantoCode = Trim(Me.cbo_File_ID.Text.Split(":")(0))
        wTantoCode = ITZ99Z.p_ITZ09A.LeftB(wTantoCode, 8)

        With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
            For IdxCnt = 0 To .Rows.Count - 1
                '該当データの情報を更新
                If .Rows(IdxCnt)("CF019_SYA_CD") = ITZ99Z.p_strChainCD And
                   .Rows(IdxCnt)("CF019_TRI_CD") = ITZ99Z.p_strVenderCD And
                   .Rows(IdxCnt)("CF019_SR_KBN") = wStr_SR_KBN And
                   .Rows(IdxCnt)("CF019_PRT_NO") = CStr(Prt_NO) And
                   .Rows(IdxCnt)("CF019_FILE_ID") = wTantoCode Then

                    .Rows(IdxCnt)("CF019_DATA_NM") = Trim(Me.txt_DATA_NM.Text)
                    .Rows(IdxCnt)("CF019_REC_SIZE") = Trim(Me.num_REC_SIZE.Text)
                    .Rows(IdxCnt)("CF019_DB_SIZE") = Trim(Me.num_DB_SIZE.Text)
                    .Rows(IdxCnt)("CF019_DATA_TYPE") = Trim(Me.txt_DATA_TYPE.Text)
                    .Rows(IdxCnt)("CF019_ZFA_KEY") = Trim(Me.txt_ZFA_KEY.Text)
                    .Rows(IdxCnt)("CF019_CT_FILE_NM") = Trim(Me.txt_CT_FILE_NM.Text)
                    .Rows(IdxCnt)("CF019_PC_FILE_NM") = Trim(Me.txt_PC_FILE_NM.Text)
                    ' Only the code before ":" is stored; LP_DataReadProc matches it against the
                    ' first character of each item.
                    .Rows(IdxCnt)("CF019_SJIS") = Trim(Me.cbo_SJIS.Text.Split(":")(0))

                    If Me.rdo_100b2.Checked = True Then
                        .Rows(IdxCnt)("CF019_ORG_TBL") = "2"
                    Else
                        .Rows(IdxCnt)("CF019_ORG_TBL") = "0"
                    End If

                    .Rows(IdxCnt)("CF019_LOCAL_NO") = Me.num_LOCAL_NO.ValueText
                    ' Accepting the changes before PutConfFile writes the row as unmodified data.
                    .AcceptChanges()
                    ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)
                    Exit For
                End If
            Next
        End With
        Return (True)

    End Function

#End Region

#Region " 追加処理 "

    ''' <summary>
    ''' 情報の追加処理
    ''' </summary>
    ''' <remarks>システムコントロール情報に新規設定項目を追加する。</remarks>
    Private Function LP_InsertProc()
        ' Adds a new row built from the same key derivation as LP_DataReadProc. There is no check
        ' for an existing row with the same key; only the UPD/INS choice made by the Display
        ' button keeps a second row from being added.
        Dim NewRow As DataRow
        Dim wTantoCode As String

        NewRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).NewRow

        NewRow("CF019_SYA_CD") = ITZ99Z.p_strChainCD
        NewRow("CF019_TRI_CD") = ITZ99Z.p_strVenderCD
        If rdo_SND.Checked Then
            NewRow("CF019_SR_KBN") = "1"
        Else
            NewRow("CF019_SR_KBN") = "2"
        End If

        ' The integer is stored in a String column, so it becomes text such as "3" and matches
        ' later filters on CF019_PRT_NO.
        NewRow("CF019_PRT_NO") = Prt_NO
        wTantoCode = Trim(Me.cbo_File_ID.Text.Split(":")(0))
        wTantoCode = ITZ99Z.p_ITZ09A.LeftB(wTantoCode, 8)

        NewRow("CF019_FILE_ID") = wTantoCode

        NewRow("CF019_DATA_NM") = Trim(Me.txt_DATA_NM.Text)
        NewRow("CF019_REC_SIZE") = Trim(Me.num_REC_SIZE.Text)
        NewRow("CF019_DB_SIZE") = Trim(Me.num_DB_SIZE.Text)
        NewRow("CF019_DATA_TYPE") = Trim(Me.txt_DATA_TYPE.Text)
        NewRow("CF019_ZFA_KEY") = Trim(Me.txt_ZFA_KEY.Text)
        NewRow("CF019_CT_FILE_NM") = Trim(Me.txt_CT_FILE_NM.Text)
        NewRow("CF019_PC_FILE_NM") = Trim(Me.txt_PC_FILE_NM.Text)
        NewRow("CF019_SJIS") = Trim(Me.cbo_SJIS.Text.Split(":")(0))

        If Me.rdo_100b2.Checked = True Then
            NewRow("CF019_ORG_TBL") = "2"
        Else
            NewRow("CF019_ORG_TBL") = "0"
        End If

        NewRow("CF019_LOCAL_NO") = Me.num_LOCAL_NO.ValueText

        ' The row is added, accepted and written to the configuration file in one step, so no
        ' pending state is left behind.
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Add(NewRow)
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).AcceptChanges()

        '送受信設定情報のXMLへの書き出し
        ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)

        Return (True)
    End Function

    ''' <summary>
    ''' Builds an empty CFSNDRCV table with the 15 columns that the insert and update code write to;
    ''' Save calls it only when the table is missing.
    ''' </summary>
    Private Function LP_CreateProc()

        ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(c_XmlNM)
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_SYA_CD")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_TRI_CD")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_SR_KBN")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_PRT_NO")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_FILE_ID")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_DATA_NM")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_REC_SIZE")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_DB_SIZE")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_DATA_TYPE")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_ZFA_KEY")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_CT_FILE_NM")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_PC_FILE_NM")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_SJIS")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_ORG_TBL")
        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Add("CF019_LOCAL_NO")
        Return (True)

    End Function

    ''' <summary>
    ''' コンボボックスの作成処理
    ''' </summary>
    Private Sub SetCboFileID()

        Dim DR() As DataRow
        Dim DR2() As DataRow
        Dim wStr_Val As String
        Dim wStr_key As String
        Dim i_cnt As Integer
        Dim j_cnt As Integer

        'コンボボックス設定
        Me.cbo_File_ID.Items.Clear()
        ' The eight-space first item keeps index 0 blank, matching the width of the built-in
        ' default IDs.
        Me.cbo_File_ID.Items.Add(Space(8))

        ' Configured entries are shown as Key3 & ":" & Value in Key2 order; Key3 is the file ID
        ' that the key code reads back.
        DR = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF019").Select( _
                            "KUBUN = 'CONTROL' and Key1 = 'CBO_FILE_ID'", "Key2 ASC")
        For i_cnt = DR.GetLowerBound(0) To DR.GetUpperBound(0)
            wStr_Val = CStr(DR(i_cnt)("Key3"))
            wStr_Val &= c_strSep
            wStr_Val &= DR(i_cnt)("Value")
            Me.cbo_File_ID.Items.Add(wStr_Val)
        Next

        ' After the loop i_cnt equals the number of rows, so it is 0 only when none were
        ' configured. For example, with 3 rows it ends at 3 and the four built-in IDs are not
        ' added.
        If i_cnt = 0 Then
            cbo_File_ID.Items.Add("TJYFMT  :受注情報")
            cbo_File_ID.Items.Add("TSYFMT  :出荷情報")
            cbo_File_ID.Items.Add("TSHFMT  :商品マスタ情報")
            cbo_File_ID.Items.Add("TMSFMT  :店マスタ情報")
        End If

        With ITZ99Z.p_ITZ09E
            '送受信設定情報のオープン
            If .GetConfFile("", _
                            "", _
                            c_XmlNM) = False Then
                Exit Sub
            End If
        End With

        wStr_key = String.Empty

        wStr_key &= "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
        wStr_key &= "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "
        wStr_key &= "CF019_PRT_NO = '" & Prt_NO & "'"

        ' Saved rows for this chain, vendor and variant in either direction, sorted by file ID. An
        ' ID saved for both send and receive therefore gives two items.
        DR2 = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select _
                            (wStr_key, "CF019_FILE_ID ASC")
        For j_cnt = DR2.GetLowerBound(0) To DR2.GetUpperBound(0)
            wStr_Val = "Dummy"
            ' A saved ID that matches a configured Key3 is skipped because it is already listed.
            ' When no entries were configured DR is empty, so every saved ID is appended,
            ' including ones that equal a built-in default.
            For i_cnt = DR.GetLowerBound(0) To DR.GetUpperBound(0)
                wStr_Val = CStr(DR(i_cnt)("Key3"))
                If wStr_Val = DR2(j_cnt)("CF019_FILE_ID") Then
                    wStr_Val = String.Empty
                    Exit For
                End If
            Next
            If wStr_Val <> String.Empty Then
                wStr_Val = DR2(j_cnt)("CF019_FILE_ID")
                wStr_Val &= c_strSep
                wStr_Val &= DR2(j_cnt)("CF019_DATA_NM")
                cbo_File_ID.Items.Add(wStr_Val)
            End If
        Next

    End Sub

#End Region
#Region " 標準COMBOBOXの可変長設定処理 [2.1a]  "

    ''' <summary>
    ''' 標準コンボボックスの可変長表示に伴う処理
    ''' </summary>
    Private Sub CombBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbo_SJIS.SelectedIndexChanged
        Dim InStr2 As Integer

        ' Non-blank items are split at the full-width "：" found from position 3 onward. For
        ' example, "1:AAA：BBB" gives InStr2 = 6, the send label "AAA" (Mid from 3 for 3
        ' characters) and the receive label "BBB".
        If Me.cbo_SJIS.SelectedIndex = 0 Then
            Me.lbl_SJIS_SND.Text = String.Empty
            Me.lbl_SJIS_RCV.Text = String.Empty
        Else
            InStr2 = InStr(3, Me.cbo_SJIS.Text, "：")
            Me.lbl_SJIS_SND.Text = Trim(Mid(Me.cbo_SJIS.Text, 3, InStr2 - 3))
            Me.lbl_SJIS_RCV.Text = Trim(Mid(Me.cbo_SJIS.Text, InStr2 + 1))
        End If

    End Sub

#End Region

#Region " PCファイル名表示処理 "

    ''' <summary>
    ''' フォーカス消失時処理
    ''' </summary>
    ''' <remarks>PCファイル名を連結して表示する。</remarks>
    Private Sub txt_PC_FILE_NM_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt_PC_FILE_NM.Leave
        ' Refreshes the shown full path when the PC file name loses focus. An empty name leaves
        ' the previous path showing.
        Select Case Prt_NO
            Case 4 ' ros3連携
                Dim str As String
                If Trim(Me.txt_PC_FILE_NM.Text) = String.Empty Then
                    Exit Sub
                Else
                    str = Trim(Me.txt_PC_FILE_NM.Text)
                End If

                ' The INI file is read again on every focus loss, and a failed read closes the
                ' form.
                If Not check_ros3_iniFile() Then
                    Me.Close()
                    Exit Sub
                End If
                Me.lbl_PC_FILE_NM2.Font = New System.Drawing.Font("MS UI Gothic", 8)
                Me.lbl_PC_FILE_NM2.Text = ITZ99Z.Combine(tempFilepath, Me.txt_PC_FILE_NM.Text)
            Case Else
                If Trim(Me.txt_PC_FILE_NM.Text) = String.Empty Then
                    Exit Sub
                Else
                    Dim pcFileName As String = Trim(Me.txt_PC_FILE_NM.Text) & ".dt0"
                    Me.lbl_PC_FILE_NM2.Text = ITZ99Z.Combine(strDir, pcFileName)
                End If
        End Select
    End Sub
#End Region
#Region "　送受信設定ウィンドウから起動する場合にrosのiniからパスを取得する "

    Private Function check_ros3_iniFile() As Boolean
        Dim ret As Integer
        ' The buffer must be presized because the API writes into it; 256 matches the size passed
        ' to the call.
        Dim paramTemp As String = New String(" "c, 256)
        Try
            ret = ClsITF019.GetPrivateProfileString("ROS3WEB", "ros3_Default.Folder", "", paramTemp, 256, pri_Ros_Path)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ' kernel32 の無いところ (Mono) では同じキーを定義ファイルから読む
            paramTemp = ITBP.ClsITB051.ReadIniValue(pri_Ros_Path, "ROS3WEB", "ros3_Default.Folder")
            ret = paramTemp.Length
        End Try
        ' A return of 0 means the key was missing or empty, and the caller closes the form.
        If ret <= 0 Then
            MsgBox("クライアント定義ファイルの読み込みに失敗しました" & vbCrLf _
            & "定義ファイルが存在しない、又は破損している可能性があります " & vbCrLf _
            & "定義ファイルを確認して下さい", MsgBoxStyle.Exclamation, "送受信設定情報")
            Return False
        Else
            ' Keeps only the characters the call returned and drops the padding spaces of the
            ' buffer.
            tempFilepath = Mid(paramTemp, 1, ret)
        End If
        Return True
    End Function

#End Region
    ''' <summary>
    ''' Set from the RDO_RCV/TSYFMT setting in OnLoad; while True, the send-type IDs may also be set
    ''' to receive.
    ''' </summary>
    Private blnTSYFMTRcv As Boolean = False
    ''' <summary>
    ''' Choosing a file ID sets a default direction: IDs starting with TSYFMT, TSKFMT or TNYFMT
    ''' select send and all others select receive. This change in turn raises
    ''' rdo_SND_SelectedIndexChanged.
    ''' </summary>
    Private Sub cbo_File_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_File_ID.SelectedIndexChanged

        If cbo_File_ID.Text.Trim = "" Then
            Exit Sub
        End If

        If Mid(cbo_File_ID.Text, 1, 6) = "TSYFMT" Then
            rdo_SND.Checked = True
        ElseIf Mid(cbo_File_ID.Text, 1, 6) = "TSKFMT" Then
            rdo_SND.Checked = True
        ElseIf Mid(cbo_File_ID.Text, 1, 6) = "TNYFMT" Then
            rdo_SND.Checked = True
        Else
            rdo_RCV.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Raised both when send is checked and when it is unchecked. It pushes the choice back to send
    ''' for the three send-type IDs unless blnTSYFMTRcv is True, and to receive for any other ID.
    ''' Setting Checked inside the handler raises it once more, and that pass finds the radio
    ''' already in place and stops.
    ''' </summary>
    Private Sub rdo_SND_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdo_SND.CheckedChanged

        If cbo_File_ID.Text.Trim = "" Then
            Exit Sub
        End If

        If Mid(cbo_File_ID.Text, 1, 6) = "TSYFMT" Then
            If blnTSYFMTRcv = False Then
                rdo_SND.Checked = True
            End If
        ElseIf Mid(cbo_File_ID.Text, 1, 6) = "TSKFMT" Then
            If blnTSYFMTRcv = False Then
                rdo_SND.Checked = True
            End If
        ElseIf Mid(cbo_File_ID.Text, 1, 6) = "TNYFMT" Then
            If blnTSYFMTRcv = False Then
                rdo_SND.Checked = True
            End If
        Else
            rdo_RCV.Checked = True
        End If

    End Sub


    ''' <summary>
    ''' Empty paint handler; the panel draws with default painting only.
    ''' </summary>
    Private Sub ctlData_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ctlData.Paint

    End Sub


    ''' <summary>
    ''' Empty paint handler; the panel draws with default painting only.
    ''' </summary>
    Private Sub ctlKey_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ctlKey.Paint

    End Sub

End Class
