' Maintains per-port send/receive settings rows for the current chain and vendor codes in the
' shared configuration table named by c_XmlNM. The form works in two stages: a key stage, where a
' file ID and direction are chosen, and a data stage, where the fields are edited. OnLoad loads
' the form's own configuration, fills the code-conversion combo and calls LP_InitForm and
' LP_SetDisplayStatus. The toolbar handler then drives LP_DataCheckProc, LP_DataReadProc and
' LP_InsertProc or LP_UpdateProc, with FLG_CTL naming the stage and FLG_MODE recording whether a
' save inserts or updates. Prt_NO, passed to the constructor, decides which fields are enabled,
' their limits and which checks apply. For port 4 a folder path is also read from an ini file
' through GetPrivateProfileString before file paths are shown or a save is made.
Imports ITBP.Com
Imports ITBP.Base
Imports JRO
Imports System.Runtime.InteropServices
Public Class ClsITF019

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' 機能：iniファイルから値を取得
    ' 戻値：取得値の長さ
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" ( _
    ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal iniFilename As String) As Integer

    '-- 共通クラス --------------------------------------------------------
    Private ITZ99Z As ITZP.ClsITZ99Z     '-- 共通サブルーチン
    Private ITF099 As ClsITF099         '-- ITF099用共通サブルーチン

    ''' <summary>
    ''' Selects per-port behaviour throughout: the layout in LP_InitForm, the checks in
    ''' LP_DataCheckProc, the CF019_PRT_NO key of every row read or written, and the ini lookup for
    ''' port 4. It stays 0 with the parameterless constructor, and 0 matches none of the port
    ''' branches.
    ''' </summary>
    Dim Prt_NO As Integer           ' ポート番号
    ''' <summary>
    ''' Set only by the four-argument constructor and passed by check_ros3_iniFile as the ini file
    ''' name; it stays Nothing when another constructor is used.
    ''' </summary>
    Dim pri_Ros_Path As String      ' ROS3.0設定ファイル
    ''' <summary>
    ''' Filled by check_ros3_iniFile with the folder read from the ini file and combined with the PC
    ''' file name for port 4's path label, so it holds a usable value only after that check has
    ''' succeeded.
    ''' </summary>
    Dim tempFilepath As String      ' IMAGEフォルダパス

    ''''''-- 定数 --------------------------------------------------------
    Private c_XmlNM As String = "CFSNDRCV"
    ''' <summary>
    ''' FLG_CTL is "KEY" or "DATA" and drives LP_SetDisplayStatus and the first branch of
    ''' LP_DataCheckProc. FLG_MODE becomes "UPD" when LP_DataReadProc found the vendor's own row and
    ''' "INS" otherwise, and it picks the save routine.
    ''' </summary>
    Dim FLG_CTL As String = "", FLG_MODE As String = ""
    ''' <summary>
    ''' Joins a code and its description in combo items as "CODE:description". Readers split on ':'
    ''' and keep element 0, so a code containing a colon would be cut short.
    ''' </summary>
    Dim c_strSep As String = ":"

    ''' <summary>
    ''' Work folder taken from the system configuration entry WKPATH, or an empty string when that
    ''' entry is not found. It prefixes the ".dt0" path shown for every port except 4.
    ''' </summary>
    Dim strDir As String
    ''' <summary>
    ''' Read from the RDO_RCV/TSYFMT control entry. While it is False, rdo_SND_SelectedIndexChanged
    ''' keeps forcing send for TSYFMT, TSKFMT and TNYFMT file IDs.
    ''' </summary>
    Dim blnTSYFMTRcv As Boolean = False

    ''' <summary>
    ''' Creates its own helper instances instead of taking the caller's; Prt_NO stays 0, so
    ''' LP_InitForm applies no port-specific layout.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を行います。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITF099 = New ClsITF099
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Shares the caller's helper objects and records the port; for port 1 the PC file name length
    ''' limit is lifted to Integer.MaxValue.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099, ByVal para_Prt_No As Integer)
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を行います。
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
        ' ポート番号をグローバルにコピー
        Prt_NO = para_Prt_No
        Me.StartPosition = FormStartPosition.CenterScreen

        If Prt_NO = 1 Then
            txt_PC_FILE_NM.MaxLength = Integer.MaxValue
        End If

    End Sub

    ''' <summary>
    ''' Same as the three-argument constructor plus the ini path used by check_ros3_iniFile; here it
    ''' is port 4 whose PC file name limit is lifted.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099, ByVal para_Prt_No As Integer, ByVal para_ros_path As String)
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を行います。
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
        ' ポート番号をグローバルにコピー
        Prt_NO = para_Prt_No
        pri_Ros_Path = para_ros_path
        Me.StartPosition = FormStartPosition.CenterScreen


        If Prt_NO = 4 Then
            txt_PC_FILE_NM.MaxLength = Integer.MaxValue
        End If
    End Sub

    ''' <summary>
    ''' If the form's configuration cannot be loaded, the form closes and disposes itself, and the
    ''' Return keeps the remaining setup from touching disposed controls. Order matters below:
    ''' cbo_SJIS must be filled before LP_InitForm selects index 0, and FLG_CTL must be "KEY" before
    ''' LP_SetDisplayStatus reads it.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim wrkData As System.Data.DataRow()
        Dim wrkAry As System.Data.DataRow()
        Dim wrkSendData As String
        Dim int_I As Integer

        With ITZ99Z.p_ITZ09E
            If .GetConfFile("ITFP", "ITF01", "CLSITF019") = False Then
                Me.Close()
                Me.Dispose()
                Return
            Else
                ' The loaded CLSITF019 table is applied to this form through SetFrmProp; it is
                ' also the source of the combo rows read below.
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("CLSITF019"))
            End If

            'ファイルIDコンボボックス描画方法
            If .GetConfInfo("CONTROL", "CLSITF019", "CBO_FILE_ID", "DropDownStyle", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF019"), wrkData) Then
                If IsDBNull(wrkData(0).Item("VALUE")) = False Then
                    ' VALUE is cast to the numeric ComboBoxStyle, so for example 2 gives
                    ' DropDownList and the user can only pick listed file IDs.
                    Me.cbo_File_ID.DropDownStyle = CType(wrkData(0).Item("VALUE"), Integer)
                End If
            End If

            ' Any failure while reading or converting the TSYFMT flag is swallowed, and
            ' blnTSYFMTRcv keeps its initial False.
            Try
                'TSYFMTの送受信区分を受信(TSYFMT=受信とする)の場合true
                '[RDO_RCV][TSYFMT]
                If .GetConfInfo("CONTROL", "CLSITF019", "RDO_RCV", "TSYFMT", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF019"), wrkData) Then
                    If IsDBNull(wrkData(0).Item("VALUE")) = False Then
                        blnTSYFMTRcv = CType(wrkData(0).Item("VALUE"), Boolean)
                    End If
                End If
            Catch ex As Exception
            End Try
        End With

        'ワークファイルパスの取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), wrkData) Then
            Me.strDir = CType(wrkData(0).Item("VALUE"), String)
        Else
            Me.strDir = String.Empty
        End If

        'コンボボックス初期設定
        Me.cbo_SJIS.Items.Clear()
        ' Index 0 is a blank placeholder. LP_DataCheckProc treats SelectedIndex 0 as nothing
        ' chosen, and CombBox_SelectedIndexChanged clears both labels for it.
        Me.cbo_SJIS.Items.Add(Space(2))

        ' Rows are sorted by Key2, and each one becomes "Key2:Value". For example, Key2 "1" with
        ' Value "AAA：BBB" yields "1:AAA：BBB", whose first character is what LP_DataReadProc
        ' matches against CF019_SJIS.
        wrkAry = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF019").Select("KUBUN = 'CFZTCP' and Key1 = 'CF019_SJIS'", "Key2 ASC")

        ' With no matching rows the bounds are 0 to -1, so the loop adds nothing and only the
        ' blank item remains.
        For int_I = wrkAry.GetLowerBound(0) To wrkAry.GetUpperBound(0)

            wrkSendData = CType(wrkAry(int_I)("Key2"), String)
            wrkSendData = wrkSendData & c_strSep
            wrkSendData = wrkSendData & wrkAry(int_I)("Value")

            Me.cbo_SJIS.Items.Add(wrkSendData)

        Next

        Me.FLG_CTL = "KEY"
        Me.FLG_MODE = String.Empty

        LP_InitForm()

        LP_SetDisplayStatus()
        '操作履歴
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' The end of the form is logged after both configuration sets loaded for this form are
        ' dropped.
        With ITZ99Z.p_ITZ09E
            ' 共通データセットをクリア
            .DropConfData("ITFP", "ITF01", "CLSITF019")
            ' The empty module and section arguments match the GetConfFile and PutConfFile calls
            ' made for c_XmlNM elsewhere in this form.
            .DropConfData("", "", Me.c_XmlNM)
        End With

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#Region "フォームメソッド定義"
    ''##########################################################################################
    ''# フォーム初期処理                                                                       
    ''##########################################################################################
    Private Sub LP_InitForm()

        ' Resets the data fields to empty or zero, clears their error marks, rebuilds the file ID
        ' list while that combo is enabled, and then applies the port layout. It runs at load, on
        ' Back, on Reset and after each successful save, so the port settings below are reapplied
        ' every time.
        Dim wrkCol As Collection

        wrkCol = New Collection
        Me.txt_DATA_NM.Text = String.Empty
        Me.txt_DATA_TYPE.Text = String.Empty
        Me.txt_PC_FILE_NM.Text = String.Empty
        Me.txt_CT_FILE_NM.Text = String.Empty
        Me.txt_ZFA_KEY.Text = String.Empty
        Me.lbl_PC_FILE_NM2.Text = String.Empty

        Me.num_DB_SIZE.ValueText = 0
        Me.num_LOCAL_NO.ValueText = 0
        Me.num_REC_SIZE.ValueText = 0

        ' Selecting the blank placeholder raises CombBox_SelectedIndexChanged, which empties both
        ' code-conversion labels.
        Me.cbo_SJIS.SelectedIndex = 0
        Me.cbo_SJIS.Text = ""

        wrkCol.Add(Me.txt_DATA_NM)
        wrkCol.Add(Me.txt_DATA_TYPE)
        wrkCol.Add(Me.txt_PC_FILE_NM)
        wrkCol.Add(Me.txt_CT_FILE_NM)
        wrkCol.Add(Me.txt_ZFA_KEY)

        wrkCol.Add(Me.num_DB_SIZE)
        wrkCol.Add(Me.num_LOCAL_NO)
        wrkCol.Add(Me.num_REC_SIZE)

        wrkCol.Add(Me.cbo_SJIS)

        ' Error marks are cleared on these nine controls only; the file ID combo is cleared
        ' separately in LP_DataCheckProc.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(wrkCol)

        If Me.cbo_File_ID.Enabled = True Then
            ' SetCboFileID clears and refills the list, so it runs only while the combo reports
            ' itself enabled.
            Call SetCboFileID()
        End If

        '他のFormを呼んだ時の操作履歴は、ITZ99Zで行なっている
        '★このFormが起動された時の操作履歴は、Form_Loadに書く

        Select Case Prt_NO
            ' There is no Case Else, so any other Prt_NO, including the 0 left by the
            ' parameterless constructor, keeps the designer layout.
            Case 1 'CLSITF023:TOR0,1000
                ' Disabled numeric fields keep the zeros set above, and those zeros are what
                ' LP_InsertProc and LP_UpdateProc store for this port.
                Me.num_REC_SIZE.Enabled = False
                Me.num_DB_SIZE.Enabled = False
                Me.txt_ZFA_KEY.Enabled = False
                Me.grp_ORG_TBL.Enabled = False
                Me.num_LOCAL_NO.Enabled = False

                'プリンタポートNoにより設定画面制御に追加変更（'06/06/15）
                'ワークファイル取込送信、ポートメール受信の場合は
                'データ種別を非表示にする
                Me.lbl_DATA_TYPE.Visible = False
                Me.txt_DATA_TYPE.Visible = False
                'プリンタポートNoにより設定画面制御に追加変更（'06/06/15）
                '②clsitf026仕様(ワークファイル取込送信、ポートメール受信）
                'clsitf023の②の仕様でセンターファイル名をデータ種別にかえる。
                '半角10->半角20に拡張した
                Me.lbl_CT_FILE_NM.Text = "データ種別"
                Me.txt_CT_FILE_NM.MaxLength = 20
                'ラベルを変更する(それ以外は変更なし)
            Case 2  'CLSITF023:IRS0
                ' The block length range of 1 to 2048 still admits values such as 300.
                ' LP_DataCheckProc narrows it to 128, 256, 512, 1024 or 2048.
                Me.num_REC_SIZE.Enabled = False
                Me.num_DB_SIZE.MaxLength = 4
                Me.num_DB_SIZE.MinValue = 1
                Me.num_DB_SIZE.MaxValue = 2048
                Me.num_DB_SIZE.ValueText = 256
                Me.num_DB_SIZE.FormatText = "0000"
                Me.txt_DATA_TYPE.Enabled = True
                Me.txt_ZFA_KEY.Enabled = False
                Me.txt_CT_FILE_NM.Enabled = False

                ' Only this port resets the radio pair here, defaulting a new row's CF019_ORG_TBL
                ' to "0". For other ports the choice left by the last read carries over.
                Me.rdo_100b1.Checked = True
                Me.grp_ORG_TBL.Enabled = False

            Case 3  'CLSTOR010:100LRF
                ' Record length is 1 to 32000 (default 120) and block length 1 to 32007 (default
                ' 2048), each shown as five digits. LP_DataCheckProc additionally requires a block
                ' length of 69 or more.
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
            Case 4
                ' Port 4 reuses txt_CT_FILE_NM to hold a file ID of up to 30 characters; the
                ' hidden data type and the disabled numbers are saved as empty text and zeros.
                Me.num_REC_SIZE.Enabled = False
                Me.num_DB_SIZE.Enabled = False
                Me.txt_ZFA_KEY.Enabled = False
                Me.num_LOCAL_NO.Enabled = False

                ' データ種別を不可視
                Me.lbl_DATA_TYPE.Visible = False
                Me.txt_DATA_TYPE.Visible = False

                ' センターファイル名→ファイルID
                Me.lbl_CT_FILE_NM.Text = "ファイルID"
                Me.txt_CT_FILE_NM.MaxLength = 30
        End Select

    End Sub

    ''##########################################################################################
    ''# フォームのステータス設定処理                                                                       
    ''##########################################################################################
    Private Sub LP_SetDisplayStatus()

        ' This is the only place the toolbar buttons and panels are enabled, so each toolbar
        ' action that changes FLG_CTL must end by calling it. Any FLG_CTL value other than the two
        ' cases leaves every control as it was.
        Select Case Me.FLG_CTL
            Case "KEY"
                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbIchiran.Enabled = True
                Me.tbbReset.Enabled = False
                Me.tbbSave.Enabled = False
                Me.ctlKey.Enabled = True
                Me.ctlData.Enabled = False

            Case "DATA"
                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbIchiran.Enabled = False
                Me.tbbReset.Enabled = True
                Me.tbbSave.Enabled = True
                Me.ctlKey.Enabled = False
                Me.ctlData.Enabled = True

        End Select

    End Sub

    ''##########################################################################################
    ''# ツールバークリックイベント
    ''##########################################################################################
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' One handler serves two toolbars, so it dispatches on the sender's control name. Exit
        ' returns at once, skipping the status refresh, because the form is closing.
        Select Case CType(sender, Control).Name

            Case "ctlToolBar_Exit"
                Me.Close()
                Exit Sub

            Case "ctlToolBar"

                ' Actions are chosen by button position, not by name: 0 goes back to key entry, 1
                ' opens the key, 2 resets, 3 saves. Reordering the buttons changes behaviour.
                Select Case Me.ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0
                        '戻る
                        Me.FLG_MODE = ""
                        Me.FLG_CTL = "KEY"
                        LP_InitForm()

                    Case 1

                        ' In the key stage the check needs only a file ID and a direction. The
                        ' vendor's own row gives UPD, while a DUMMY template row or no row gives
                        ' INS, so saving a template-loaded form creates a vendor-specific row.
                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        End If

                        '表示
                        If LP_DataReadProc() = True Then
                            Me.FLG_MODE = "UPD"
                        Else
                            Me.FLG_MODE = "INS"
                        End If

                        Me.FLG_CTL = "DATA"

                    Case 2

                        ' Reset reloads the same key while FLG_CTL stays "DATA". FLG_MODE is not
                        ' touched, so the next save still inserts or updates as decided when the
                        ' key was opened.
                        LP_InitForm()
                        LP_DataReadProc()

                    Case 3

                        ' The data fields must pass first. For port 4 the ini folder must also be
                        ' readable, otherwise the form closes without saving.
                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        End If

                        Select Case Prt_NO
                            Case 4
                                If check_ros3_iniFile() = False Then
                                    Me.Close()
                                    Exit Sub
                                End If
                        End Select

                        Try
                            ' Reading Columns.Count throws when the c_XmlNM table is absent from
                            ' the dataset. The catch then builds it, so that insert and update
                            ' have a table to work on.
                            Dim wrkColumnsCount As Integer = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Count

                        Catch ex As Exception
                            Call LP_CreateProc()
                        End Try

                        If Me.FLG_MODE = "INS" Then
                            'InsertAt（新規）
                            If LP_InsertProc() Then
                                'Keyへ戻す
                                Me.FLG_CTL = "KEY"
                                LP_InitForm()
                                ' The explicit call rebuilds the list even when LP_InitForm
                                ' skipped it because the combo was disabled, so a newly saved file
                                ' ID shows up.
                                Call SetCboFileID()
                            Else
                                'XmlError out
                                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                            End If
                        Else
                            'UpdateAt（訂正）

                            If LP_UpdateProc() Then
                                'Keyへ戻す
                                Me.FLG_CTL = "KEY"
                                LP_InitForm()
                                Call SetCboFileID()
                            Else
                                'XmlError out
                                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                            End If
                        End If

                End Select

            Case Else
                Exit Sub

        End Select

        ' Reached by every toolbar path except Exit and a failed check. A failed save leaves
        ' FLG_CTL at "DATA", so editing can continue.
        LP_SetDisplayStatus()

    End Sub

    ''##########################################################################################
    ''# データ読込処理
    ''##########################################################################################
    Private Function LP_DataReadProc() As Boolean

        ' Looks up the row for chain, vendor, port, file ID and direction, and falls back to a row
        ' whose vendor code is 'DUMMY'. The first match fills the fields, and True is returned
        ' only for the vendor's own row. False comes back when the c_XmlNM table is absent or
        ' neither lookup matches, and the fields then keep LP_InitForm's values.
        Dim wrkColumnsCount As Integer
        Dim strWhere As String
        Dim wrkAry As System.Data.DataRow()
        Dim wrkFileId As String
        Dim int_ctr As Integer

        Dim schFlg As Boolean

        Try
            wrkColumnsCount = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Columns.Count
        Catch ex As Exception
            Return False
        End Try

        strWhere = String.Empty

        strWhere = strWhere & "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
        strWhere = strWhere & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "

        strWhere = strWhere & "CF019_PRT_NO = '" & CType(Prt_NO, String) & "' and "

        'Wrk_T -> LEFTB(T, 8)

        wrkFileId = Trim(Me.cbo_File_ID.Text.Split(":")(0))
        ' The code before ':' is trimmed and cut to 8 by LeftB, so the item "TJYFMT  :受注情報" yields
        ' "TJYFMT". Single quotes are doubled below for the Select filter expression.
        wrkFileId = ITZ99Z.p_ITZ09A.LeftB(wrkFileId, 8)

        strWhere = strWhere & "CF019_FILE_ID = '" & Replace(wrkFileId, "'", "''") & "' and "

        ' Direction is coded as '1' when rdo_SND is checked and '2' otherwise; the save routines
        ' use the same mapping.
        If rdo_SND.Checked = True Then
            strWhere = strWhere & "CF019_SR_KBN = '1'"
        Else
            strWhere = strWhere & "CF019_SR_KBN = '2'"
        End If

        wrkAry = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select(strWhere)

        ' The fallback keeps chain, port, file ID and direction and swaps the vendor code for
        ' 'DUMMY'. schFlg records which lookup matched.
        If wrkAry.Length = 0 Then

            strWhere = String.Empty

            strWhere = strWhere & "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            strWhere = strWhere & "CF019_TRI_CD = 'DUMMY' and "

            strWhere = strWhere & "CF019_PRT_NO = '" & CType(Prt_NO, String) & "' and "

            wrkFileId = Trim(Me.cbo_File_ID.Text.Split(":")(0))
            wrkFileId = ITZ99Z.p_ITZ09A.LeftB(wrkFileId, 8)

            strWhere = strWhere & "CF019_FILE_ID = '" & Replace(wrkFileId, "'", "''") & "' and "
            'Wrk_T -> LEFTB(T, 8)

            If rdo_SND.Checked = True Then
                strWhere = strWhere & "CF019_SR_KBN = '1'"
            Else
                strWhere = strWhere & "CF019_SR_KBN = '2'"
            End If

            wrkAry = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select(strWhere)

            If wrkAry.Length = 0 Then

                Return False

            End If

            schFlg = False

        Else
            schFlg = True
        End If


        ' Only the first matching row is used if several share the key.
        Me.txt_DATA_NM.Text = Trim(CType(wrkAry(0)("CF019_DATA_NM"), String))
        Me.num_REC_SIZE.Text = Trim(CType(wrkAry(0)("CF019_REC_SIZE"), String))
        Me.num_DB_SIZE.Text = Trim(CType(wrkAry(0)("CF019_DB_SIZE"), String))
        Me.txt_DATA_TYPE.Text = Trim(CType(wrkAry(0)("CF019_DATA_TYPE"), String))
        Me.txt_ZFA_KEY.Text = Trim(CType(wrkAry(0)("CF019_ZFA_KEY"), String))
        Me.txt_CT_FILE_NM.Text = Trim(CType(wrkAry(0)("CF019_CT_FILE_NM"), String))
        Me.txt_PC_FILE_NM.Text = Trim(CType(wrkAry(0)("CF019_PC_FILE_NM"), String))

        ' Port 4 shows the PC file name, as entered, under the ini folder. Other ports add ".dt0"
        ' under strDir, so "ABC" is shown as ABC.dt0 in the work folder. If the ini check fails,
        ' the form closes and the function returns its default False.
        Select Case Prt_NO
            Case 4
                If check_ros3_iniFile() = False Then
                    Me.Close()
                    Exit Function
                End If
                lbl_PC_FILE_NM2.Font = New System.Drawing.Font("MS UI Gothic", 8)
                Me.lbl_PC_FILE_NM2.Text = ITZ99Z.Combine(Me.tempFilepath, txt_PC_FILE_NM.Text)
            Case Else
                Me.lbl_PC_FILE_NM2.Text = ITZ99Z.Combine(strDir, Trim(CType(wrkAry(0)("CF019_PC_FILE_NM"), String)) & ".dt0")
        End Select

        ' Each step sets SelectedIndex, which raises CombBox_SelectedIndexChanged, until the first
        ' character of the trimmed item equals CF019_SJIS. A stored "3" stops at "3:...". Matching
        ' uses one character, so Key2 codes must differ in their first character; with no match
        ' the last item stays selected.
        For int_ctr = 0 To Me.cbo_SJIS.Items.Count - 1
            Me.cbo_SJIS.SelectedIndex = int_ctr
            If Mid(Trim(Me.cbo_SJIS.Text), 1, 1) = wrkAry(0)("CF019_SJIS") Then
                Exit For
            End If

        Next

        ' Only "0" and "2" are recognised; any other value leaves the radio pair as it was.
        If wrkAry(0)("CF019_ORG_TBL") = "0" Then
            Me.rdo_100b1.Checked = True
        ElseIf wrkAry(0)("CF019_ORG_TBL") = "2" Then
            Me.rdo_100b2.Checked = True
        End If

        Me.num_LOCAL_NO.ValueText = CType(wrkAry(0)("CF019_LOCAL_NO"), Decimal)

        Return schFlg

    End Function

    ''##########################################################################################
    ''# チェック処理
    ''##########################################################################################
    Private Function LP_DataCheckProc() As Boolean

        ' Each invalid control gets its message in Tag and is added to ErrCol for SetCtlError. The
        ' result is True only when ErrCol is empty and, in the key stage, a direction is chosen.
        ' In the key stage only the file ID is checked before the jump to SET_ERROR.
        Dim intCnt As Integer
        Dim ErrCol As New Collection

        If Me.FLG_CTL = "KEY" Then

            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_File_ID)

            If Trim(Me.cbo_File_ID.Text) = String.Empty Then
                Me.cbo_File_ID.Tag = "ファイルIDを入力して下さい"
                ErrCol.Add(Me.cbo_File_ID)
            End If

            GoTo SET_ERROR

        End If

        ' Only direct children of ctlData whose names start with txt, cbo or num have their error
        ' marks cleared; controls nested inside child containers are not visited.
        For Each wrkObj As Control In Me.ctlData.Controls

            If Mid(wrkObj.Name, 1, 3) = "txt" Or _
               Mid(wrkObj.Name, 1, 3) = "cbo" Or _
               Mid(wrkObj.Name, 1, 3) = "num" Then

                ITZ99Z.p_ITZ09C.ReleaseCtlError(wrkObj)

            End If

        Next

        ' Block length is converted once for the port checks: 300 fails port 2's list of sizes,
        ' and 68 fails port 3's minimum of 69.
        intCnt = CType(Me.num_DB_SIZE.ValueText, Integer)

        Select Case Prt_NO
            Case 1
                '項目の追加変更（データ種別とセンターファイル）
                If Trim(Me.txt_CT_FILE_NM.Text) = String.Empty Then
                    Me.txt_CT_FILE_NM.Tag = "データ種別を入力して下さい"
                    ErrCol.Add(Me.txt_CT_FILE_NM)
                End If

            Case 2
                If (intCnt <> 128 And _
                    intCnt <> 256 And _
                    intCnt <> 512 And _
                    intCnt <> 1024 And _
                    intCnt <> 2048) Then
                    Me.num_DB_SIZE.Tag = "ブロック長に128,256,512,1024,2048のいずれかを指定して下さい"
                    ErrCol.Add(Me.num_DB_SIZE)
                End If

                If Trim(Me.txt_DATA_TYPE.Text) = String.Empty Then
                    Me.txt_DATA_TYPE.Tag = "データ種別を入力して下さい"
                    ErrCol.Add(Me.txt_DATA_TYPE)
                End If

                '画面設定は無し(仕様)

            Case 3
                If intCnt < 69 Then
                    Me.num_DB_SIZE.Tag = "ブロック長に69以上を指定して下さい"
                    ErrCol.Add(Me.num_DB_SIZE)
                End If

                If Trim(Me.txt_CT_FILE_NM.Text) = String.Empty Then
                    Me.txt_CT_FILE_NM.Tag = "センターファイル名を入力して下さい"
                    ErrCol.Add(Me.txt_CT_FILE_NM)
                End If

                If Trim(Me.txt_ZFA_KEY.Text) = String.Empty Then
                    Me.txt_ZFA_KEY.Tag = "アクセスキーを入力して下さい"
                    ErrCol.Add(Me.txt_ZFA_KEY)
                End If

            Case 4
                ' センターファイル名をファイルIDに変更
                'txt_CT_FILE_NMを使用
                If Trim(Me.txt_CT_FILE_NM.Text) = String.Empty Then
                    Me.txt_CT_FILE_NM.Tag = "ファイルIDを入力して下さい"
                    ErrCol.Add(Me.txt_CT_FILE_NM)
                End If
        End Select

        ' These two checks apply to every port, in both the INS and UPD modes.
        If Trim(Me.txt_PC_FILE_NM.Text) = String.Empty Then
            Me.txt_PC_FILE_NM.Tag = "PCファイル名を入力して下さい"
            ErrCol.Add(Me.txt_PC_FILE_NM)
        End If

        If Me.cbo_SJIS.SelectedIndex = 0 Then
            Me.cbo_SJIS.Tag = "コード変換種別を選択して下さい"
            ErrCol.Add(Me.cbo_SJIS)
        End If


' SetCtlError is called even with an empty collection, so the marks shown always reflect this
' latest check.
SET_ERROR:

        ITZ99Z.p_ITZ09C.SetCtlError(ErrCol)

        If ErrCol.Count = 0 Then

            ' The direction check runs only once the file ID has passed; it reports through a
            ' message box instead of a control mark.
            If Me.FLG_CTL = "KEY" Then
                If Me.rdo_RCV.Checked = False And _
                   Me.rdo_SND.Checked = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "送信または受信を選択して下さい", Me.Text)
                    Me.grp_SR_KBN.Focus()
                    Return False
                End If
            End If

            Return True
        End If

        Return False

    End Function

    ''##########################################################################################
    ''# 更新処理
    ''##########################################################################################
    Private Function LP_UpdateProc() As Boolean


        ' Scans for the row with the same five key values as LP_DataReadProc, deriving the file ID
        ' the same way. It overwrites the data columns, commits, writes the table back through
        ' PutConfFile and stops at the first match. It returns True whether or not a row matched.
        Dim intCnt As Integer
        Dim strSndRcv As String
        Dim wrkDt As System.Data.DataTable

        If Me.rdo_SND.Checked = True Then
            strSndRcv = "1"
        Else
            strSndRcv = "2"
        End If

        wrkDt = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)

        For intCnt = 0 To wrkDt.Rows.Count - 1
            ' The row values are Objects compared with strings, so CF019_PRT_NO matches as text:
            ' port 3 matches "3".
            If wrkDt.Rows(intCnt).Item("CF019_SYA_CD") = ITZ99Z.p_strChainCD And _
               wrkDt.Rows(intCnt).Item("CF019_TRI_CD") = ITZ99Z.p_strVenderCD And _
               wrkDt.Rows(intCnt).Item("CF019_SR_KBN") = strSndRcv And _
               wrkDt.Rows(intCnt).Item("CF019_PRT_NO") = CType(Prt_NO, String) And _
               wrkDt.Rows(intCnt).Item("CF019_FILE_ID") = ITZ99Z.p_ITZ09A.LeftB(Trim(Me.cbo_File_ID.Text.Split(":")(0)), 8) Then

                wrkDt.Rows(intCnt).Item("CF019_DATA_NM") = Trim(Me.txt_DATA_NM.Text)
                wrkDt.Rows(intCnt).Item("CF019_REC_SIZE") = Trim(Me.num_REC_SIZE.Text)
                wrkDt.Rows(intCnt).Item("CF019_DB_SIZE") = Trim(Me.num_DB_SIZE.Text)
                wrkDt.Rows(intCnt).Item("CF019_DATA_TYPE") = Trim(Me.txt_DATA_TYPE.Text)
                wrkDt.Rows(intCnt).Item("CF019_ZFA_KEY") = Trim(Me.txt_ZFA_KEY.Text)
                wrkDt.Rows(intCnt).Item("CF019_CT_FILE_NM") = Trim(Me.txt_CT_FILE_NM.Text)
                wrkDt.Rows(intCnt).Item("CF019_PC_FILE_NM") = Trim(Me.txt_PC_FILE_NM.Text)
                ' Only the code before ':' is stored, so "3:..." saves "3", which LP_DataReadProc
                ' later matches by first character.
                wrkDt.Rows(intCnt).Item("CF019_SJIS") = Trim(Me.cbo_SJIS.Text.Split(":")(0))

                If Me.rdo_100b2.Checked = True Then
                    wrkDt.Rows(intCnt).Item("CF019_ORG_TBL") = "2"
                Else
                    wrkDt.Rows(intCnt).Item("CF019_ORG_TBL") = "0"
                End If

                wrkDt.Rows(intCnt).Item("CF019_LOCAL_NO") = Me.num_LOCAL_NO.ValueText

                ' Changes are committed on the DataTable before PutConfFile writes c_XmlNM out.
                wrkDt.AcceptChanges()

                ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)

                Exit For
            End If
        Next

        wrkDt = Nothing
        Return True
    End Function

    ''##########################################################################################
    ''# 新規登録処理
    ''##########################################################################################
    Private Function LP_InsertProc()

        ' Builds the row with the same key derivation as the read and update paths, adds it,
        ' commits and writes the table back. No duplicate check is made here; the toolbar calls it
        ' only in INS mode, after LP_DataReadProc found no row for this vendor.
        Dim wrkDr As System.Data.DataRow
        wrkDr = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).NewRow()

        wrkDr("CF019_SYA_CD") = ITZ99Z.p_strChainCD
        wrkDr("CF019_TRI_CD") = ITZ99Z.p_strVenderCD

        If Me.rdo_SND.Checked = True Then
            wrkDr("CF019_SR_KBN") = "1"
        Else
            wrkDr("CF019_SR_KBN") = "2"
        End If
        ' Prt_NO is an Integer, but a column added by LP_CreateProc has the default String type,
        ' so it is held as text such as "4", which is the form the read filter expects.
        wrkDr("CF019_PRT_NO") = Prt_NO


        Dim wrkFileId As String
        wrkFileId = Trim(Me.cbo_File_ID.Text.Split(":")(0))
        wrkFileId = ITZ99Z.p_ITZ09A.LeftB(wrkFileId, 8)
        wrkDr("CF019_FILE_ID") = wrkFileId


        wrkDr("CF019_DATA_NM") = Trim(Me.txt_DATA_NM.Text)
        wrkDr("CF019_REC_SIZE") = Trim(Me.num_REC_SIZE.Text)
        wrkDr("CF019_DB_SIZE") = Trim(Me.num_DB_SIZE.Text)
        wrkDr("CF019_DATA_TYPE") = Trim(Me.txt_DATA_TYPE.Text)
        wrkDr("CF019_ZFA_KEY") = Trim(Me.txt_ZFA_KEY.Text)
        wrkDr("CF019_CT_FILE_NM") = Trim(Me.txt_CT_FILE_NM.Text)
        wrkDr("CF019_PC_FILE_NM") = Trim(Me.txt_PC_FILE_NM.Text)

        wrkDr("CF019_SJIS") = Trim(Me.cbo_SJIS.Text.Split(":")(0))

        If Me.rdo_100b2.Checked = True Then
            wrkDr("CF019_ORG_TBL") = "2"
        Else
            wrkDr("CF019_ORG_TBL") = "0"
        End If

        wrkDr("CF019_LOCAL_NO") = Me.num_LOCAL_NO.ValueText

        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Add(wrkDr)

        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).AcceptChanges()

        ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)
        Return True

    End Function


    Private Function LP_CreateProc()

        ' Adds the c_XmlNM table with the fifteen String-typed columns the other routines read and
        ' write. It may run only when the table is absent, because Tables.Add throws on a
        ' duplicate name.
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

        Return True
    End Function

    Private Sub SetCboFileID()

        ' Rebuilds the file ID list in this order: a blank 8-space item, then one "Key3:Value"
        ' item per CBO_FILE_ID control row in Key2 order, or four fixed items when there are none.
        ' Last come file IDs already saved for this chain, vendor and port that the configured
        ' rows lack, shown as "FILE_ID:DATA_NM".
        Dim wrk_inid As System.Data.DataRow()
        Dim wrk_fidDt As System.Data.DataRow()

        Dim intCnt1 As Integer, intCnt2 As Integer

        Me.cbo_File_ID.Items.Clear()
        Me.cbo_File_ID.Items.Add(Space(8))

        wrk_inid = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF019").Select("KUBUN = 'CONTROL' and Key1 = 'CBO_FILE_ID'", "Key2 ASC")

        Dim strFileID As String

        For intCnt1 = wrk_inid.GetLowerBound(0) To wrk_inid.GetUpperBound(0)
            strFileID = CType(wrk_inid(intCnt1).Item("Key3"), String)
            strFileID = strFileID & c_strSep
            strFileID = strFileID & wrk_inid(intCnt1).Item("Value")
            Me.cbo_File_ID.Items.Add(strFileID)

        Next

        'ﾌｧｲﾙIDの値がセット出来なかった時の動作
        If intCnt1 = 0 Then
            ' After the loop intCnt1 is one past the last index (three rows leave it at 3), so it
            ' is 0 only when no control rows were found. The fixed codes are padded to eight
            ' characters like the blank item.
            Me.cbo_File_ID.Items.Add("TJYFMT  :受注情報")
            Me.cbo_File_ID.Items.Add("TSYFMT  :出荷情報")
            Me.cbo_File_ID.Items.Add("TSHFMT  :商品マスタ情報")
            Me.cbo_File_ID.Items.Add("TMSFMT  :店マスタ情報")
        End If

        ' When c_XmlNM cannot be loaded, the saved-ID step is skipped and the list holds only the
        ' items added above.
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlNM) = True Then
            Dim wrk_conf As String = String.Empty

            wrk_conf = wrk_conf & "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' and "
            wrk_conf = wrk_conf & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' and "
            wrk_conf = wrk_conf & "CF019_PRT_NO = '" & CType(Prt_NO, String) & "'"

            wrk_fidDt = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select(wrk_conf, "CF019_FILE_ID ASC")

            For intCnt2 = wrk_fidDt.GetLowerBound(0) To wrk_fidDt.GetUpperBound(0)

                ' Starts as a non-empty marker, so with no configured rows every saved ID is
                ' added; a match empties it and suppresses the item. The four fixed items take no
                ' part in this comparison.
                strFileID = "Dummy"

                For intCnt1 = wrk_inid.GetLowerBound(0) To wrk_inid.GetUpperBound(0)

                    strFileID = CType(wrk_inid(intCnt1).Item("Key3"), String)

                    If strFileID = wrk_fidDt(intCnt2).Item("CF019_FILE_ID") Then
                        strFileID = String.Empty
                        Exit For
                    End If

                Next

                If strFileID <> String.Empty Then
                    strFileID = CType(wrk_fidDt(intCnt2).Item("CF019_FILE_ID"), String)
                    strFileID = strFileID & c_strSep
                    strFileID = strFileID & wrk_fidDt(intCnt2).Item("CF019_DATA_NM")
                    Me.cbo_File_ID.Items.Add(strFileID)
                End If

            Next

        End If

    End Sub

    Private Sub CombBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_SJIS.SelectedIndexChanged

        ' Splits the chosen item into send and receive labels: the text from position 3 up to the
        ' full-width '：', and the text after it. "1:AAA：BBB" gives "AAA" and "BBB". Position 3
        ' skips a one-character code and the ':' separator, and every non-blank item must contain
        ' '：' after that point.
        Dim intCnt As Integer

        If Me.cbo_SJIS.SelectedIndex = 0 Then
            Me.lbl_SJIS_SND.Text = String.Empty
            Me.lbl_SJIS_RCV.Text = String.Empty
        Else
            intCnt = InStr(3, Me.cbo_SJIS.Text, "：")
            Me.lbl_SJIS_SND.Text = Trim(Mid(Me.cbo_SJIS.Text, 3, intCnt - 3))
            Me.lbl_SJIS_RCV.Text = Trim(Mid(Me.cbo_SJIS.Text, intCnt + 1))
        End If

    End Sub

    '  PCファイル名取得
    Private Sub txt_PC_FILE_NM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PC_FILE_NM.Leave

        ' When focus leaves a non-empty PC file name, the full-path label is refreshed using the
        ' same port 4 or ".dt0" rule as LP_DataReadProc. An empty name leaves the previous label,
        ' and for port 4 the ini is read again each time.
        Dim PC_FILE_NM As String

        If Trim(Me.txt_PC_FILE_NM.Text) <> String.Empty Then
            Select Case Prt_NO
                Case 4
                    If check_ros3_iniFile() = False Then
                        Me.Close()
                        Exit Sub
                    End If
                    lbl_PC_FILE_NM2.Font = New System.Drawing.Font("MS UI Gothic", 8)
                    Me.lbl_PC_FILE_NM2.Text = ITZ99Z.Combine(Me.tempFilepath, txt_PC_FILE_NM.Text)
                Case Else
                    PC_FILE_NM = Trim(Me.txt_PC_FILE_NM.Text) + ".dt0"
                    Me.lbl_PC_FILE_NM2.Text = ITZ99Z.Combine(strDir, PC_FILE_NM)
            End Select
        End If
    End Sub

    '  ros3_Default.ini存在チェック
    Private Function check_ros3_iniFile() As Boolean
        ' Reads ros3_Default.Folder under ROS3WEB from the pri_Ros_Path ini into a 256-space
        ' buffer. The API returns the number of characters copied, so 0 (no file, section or key,
        ' or an empty value with the empty default) warns and returns False.
        Dim Msg As String
        Dim strPath As String = New String(" "c, 256)

        ' IMAGEフォルダパスを取得
        Dim Len_ As Integer = GetPrivateProfileString("ROS3WEB", "ros3_Default.Folder", "", strPath, 256, pri_Ros_Path)
        If Len_ <= 0 Then
            Msg = "クライアント定義ファイルの読み込みに失敗しました" & vbCrLf & _
                "定義ファイルが存在しない、又は破損している可能性があります " & vbCrLf & _
                "定義ファイルを確認して下さい"
            MsgBox(Msg, MsgBoxStyle.Exclamation, "送受信設定情報")
            check_ros3_iniFile = False
            Exit Function
        Else
            ' Keeps only the copied characters, dropping the terminator and the leftover spaces; a
            ' count of 12 keeps the first 12.
            Me.tempFilepath = Mid(strPath, 1, Len_)
            check_ros3_iniFile = True
        End If

    End Function


    'ファイルID変更
    Private Sub cbo_File_ID_SelectedIndexChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                Handles cbo_File_ID.SelectedIndexChanged
        ' Picks the direction from the first six characters: TSYFMT, TSKFMT and TNYFMT select
        ' send, and any other non-blank item selects receive. Changing rdo_SND here also raises
        ' rdo_SND_SelectedIndexChanged.
        If cbo_File_ID.Text.Trim() <> "" Then
            If Mid(Me.cbo_File_ID.Text, 1, 6) = "TSYFMT" Then
                rdo_SND.Checked = True
            ElseIf Mid(Me.cbo_File_ID.Text, 1, 6) = "TSKFMT" Then
                rdo_SND.Checked = True
            ElseIf Mid(Me.cbo_File_ID.Text, 1, 6) = "TNYFMT" Then
                rdo_SND.Checked = True
            Else
                rdo_RCV.Checked = True
            End If
        End If
    End Sub

    ' 送信・受信
    Private Sub rdo_SND_SelectedIndexChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                Handles rdo_SND.CheckedChanged

        ' Runs when rdo_SND turns on or off and reapplies the file ID's direction. For the three
        ' send IDs it re-checks send unless blnTSYFMTRcv is True, which lets receive stand; for
        ' any other ID it forces receive. Setting a radio to its current state raises no event, so
        ' the nested calls settle.
        If cbo_File_ID.Text.Trim() <> "" Then
            If Mid(Me.cbo_File_ID.Text, 1, 6) = "TSYFMT" Then
                If blnTSYFMTRcv = False Then
                    rdo_SND.Checked = True
                End If
            ElseIf Mid(Me.cbo_File_ID.Text, 1, 6) = "TSKFMT" Then
                If blnTSYFMTRcv = False Then
                    rdo_SND.Checked = True
                End If
            ElseIf Mid(Me.cbo_File_ID.Text, 1, 6) = "TNYFMT" Then
                If blnTSYFMTRcv = False Then
                    rdo_SND.Checked = True
                End If
            Else
                rdo_RCV.Checked = True
            End If
        End If


    End Sub

    '共通Panel Paintイベント
    Private Sub ctlData_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ctlData.Paint

    End Sub

    ''' <summary>
    ''' Both panel Paint handlers are empty, so the panels use default drawing.
    ''' </summary>
    Private Sub ctlKey_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ctlKey.Paint

    End Sub

#End Region

End Class
