' Edits one set of connection settings held in the CFHTTPS configuration table: relay address,
' proxy, log level and file, user and company codes, password, delimiter, data encoding, CA
' certificate and BASIC authentication. OnLoad loads the screen's own settings, the CFHTTPS table
' (recording its row count in intXML) and the expected delimiter, fills the encoding list, then
' calls LP_InitForm to copy matching rows into the controls and LP_SetDisplayStatus to enable the
' option groups. Saving from the toolbar or the file button runs LP_DataCheckProc first and then
' LP_DataSaveProc. LP_DataSaveProc writes the controls back into the chain's type 0 row and the
' chain-and-vendor type 2 row, adding either one if it is missing, and then writes and releases
' the file. Rows are picked by comparing their codes with the chain and vendor codes held on
' ITZ99Z.
Imports System.Drawing.Graphics
Imports System.ComponentModel

''' <summary>
'''ClsITF011 の概要の説明です
''' </summary>
Public Class ClsITF011

    ''' <summary>
    ''' Every configuration read and write, every control error mark, the operation log and the
    ''' chain and vendor codes used to select rows are reached through this object.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z    'ユーティリティー
    ''' <summary>
    ''' Within this class it is only stored and handed on to ClsITF019 in btnFILE_Click.
    ''' </summary>
    Public ITF099 As ClsITF099         'パラメータ情報

    ''' <summary>
    ''' LP_DataCheckProc joins this name under the XML path and chain ID to build the definition
    ''' file path for the custom-conversion check.
    ''' </summary>
    Private Const c_XmlEncod As String = "ITCTENCD.xml"  'カスタム変換定義ファイル
    ''' <summary>
    ''' A value of -1 means the CFHTTPS file could not be loaded. Any other value is its row count,
    ''' which bounds the row loops in LP_InitForm and LP_DataSaveProc. It is set again only in
    ''' OnLoad and after ClsITF019 closes.
    ''' </summary>
    Private intXML As Integer = -1  'XML再生用
    ''' <summary>
    ''' Used both as the file name passed to GetConfFile, PutConfFile and DropConfData and as the
    ''' table name in p_dsModConf.
    ''' </summary>
    Private c_XmlNM As String = "CFHTTPS"
    ''' <summary>
    ''' Joins Key2 and Value in each encoding item. The readers split on a literal ":", so changing
    ''' this constant alone would stop the key from being recovered.
    ''' </summary>
    Private c_strSep As String = ":"
    ''' <summary>
    ''' Holds the IDTLINE value read from the TJYFMT file, or stays Nothing when that value is
    ''' absent. VB string comparison treats Nothing as equal to an empty string, so in that case the
    ''' check accepts only the no-delimiter choice.
    ''' </summary>
    Dim strLINECHK As String
    ''' <summary>
    ''' Names the file and table that supply the required delimiter.
    ''' </summary>
    Dim strXMLCHK As String = "TJYFMT"

    '----------------------------------------------------------------------
    'メソッド名：コンストラクタ
    '機能：初期処理を実行する
    'ｲﾝｽﾀﾝｽ人：
    'ｲﾝｽﾀﾝｽ名:
    '
    'ｲﾝﾒﾝﾊﾞ（変更元）：
    '----------------------------------------------------------------------

    '構築ﾒｿｯﾄﾞ
    Public Sub New()
        ' This parameterless constructor builds its own ITZ99Z (passing False) and its own ITF099
        ' instead of sharing the caller's.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'CS_MBClsTXXiメソッドと同レベルの初期処理をココに追加
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ' After this point both fields are non-null, and OnLoad relies on that.
        ITF099 = New ClsITF099

        'フォームのスタートポジションを変更
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    ''' <summary>
    ''' This constructor keeps the caller's objects, so this form reads and changes the same loaded
    ''' configuration and codes as its caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'CS_MBClsTXXiメソッドと同レベルの初期処理をココに追加
        ITZ99Z = paraITZ99Z
        ' Only the references are stored. Changes this form makes through them are visible to the
        ' caller.
        ITF099 = paraITF099

        'フォームのスタートポジションを変更
        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    '----------------------------------------------------------------------
    'メソッド名：OnLoad()
    '機能：フォームのロード
    '*****************************************************************************************}
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        '変数の定義
        Dim drITZ09EKEY1() As DataRow = Nothing                           'システム管理設定KEY読込み用DataRow
        ' Reused to build each "Key2:Value" entry for the encoding list.
        Dim strKEY1 As String
        Dim intCNT As Integer

        '「画面」情報取得（CS_MBClsTXXi） 
        If ITZ99Z.p_ITZ09E.GetConfFile("ITFP", "ITF01", "CLSITF011") Then

            ' When the screen's settings load, SetFrmProp applies them from the CLSITF011 table to
            ' this form.
            With ITZ99Z.p_ITZ09E
                ' The same CLSITF011 table is read again below to build the encoding list.
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("CLSITF011"))
            End With
        Else
            ' Without its screen settings the form closes and disposes itself, skipping the rest
            ' of the load and the start log entry.
            Me.Close()
            Me.Dispose()
            Exit Sub
        End If

        '対象ファイルを取得
        With ITZ99Z.p_ITZ09E
            ' On success intXML becomes the row count, which is 0 for an empty table. On failure
            ' intXML stays -1 and the relay address is prefilled from CONIP.
            If .GetConfFile("", "", c_XmlNM) Then
                intXML = .p_dsModConf.Tables(c_XmlNM).Rows.Count
            Else
                '取得できない場合、システムパラメタファイルより、IPアドレスを取得する
                If .GetConfInfo("CONIP", .p_dsSysConf.Tables(0), drITZ09EKEY1) = False Then
                    ' A missing CONIP ends OnLoad here. The delimiter read, the encoding list,
                    ' LP_InitForm, LP_SetDisplayStatus and the start log entry are then all
                    ' skipped.
                    Exit Sub
                End If
                ' Only the first matching row's VALUE is used.
                txtConIp.Text = drITZ09EKEY1(0)("VALUE")

            End If

            '区切記号取得
            If .GetConfFile("", "", strXMLCHK) Then
                ' Looks up the FILE / IDTLINE entry. When it is missing, strLINECHK stays unset.
                If .GetConfInfo(strXMLCHK, "FILE", "IDTLINE", "", .p_dsModConf.Tables(strXMLCHK), drITZ09EKEY1) Then
                    ' LP_DataCheckProc compares the chosen delimiter against this value.
                    strLINECHK = drITZ09EKEY1(0)("VALUE")
                End If
            End If

        End With

        'データ部変換方法　可変リスト生成
        cboGetEncodNM.Items.Clear()
        ' Index 0 is a blank entry. LP_DataCheckProc rejects it, and LP_InitForm falls back to it
        ' when no saved encoding matches.
        cboGetEncodNM.Items.Add(Space(2))
        ' Rows are sorted by Key2 as text. The first row sorted therefore lands at index 1, which
        ' LP_DataCheckProc treats as custom conversion. Every later key must parse as an integer
        ' code page.
        drITZ09EKEY1 = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF011").Select("KUBUN = 'CFHTTPS' ", "Key2 ASC")
        ' When Select returns an empty array the upper bound is -1, so the loop runs zero times
        ' and only the blank item remains.
        For intCNT = drITZ09EKEY1.GetLowerBound(0) To drITZ09EKEY1.GetUpperBound(0)
            ' For example, Key2 "A" and Value "B" become the item "A:B". Only "A" is later
            ' compared and saved.
            strKEY1 = drITZ09EKEY1(intCNT)("Key2")
            strKEY1 &= c_strSep
            strKEY1 &= drITZ09EKEY1(intCNT)("Value")
            ' The item position follows the sorted row order, which the index tests in
            ' LP_DataCheckProc depend on.
            cboGetEncodNM.Items.Add(strKEY1)
        Next

        '初期表示処理
        LP_InitForm()

        '初期設定
        LP_SetDisplayStatus()

        '操作ログを履歴ファイルに書き込む
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                     ITZ99Z.p_strChainCD, _
                                     ITZ99Z.p_strChainNM, _
                                     ITZ99Z.p_strVenderCD, _
                                     ITZ99Z.p_strVenderNM, _
                                     ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                     ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    '----------------------------------------------------------------------
    'メソッド名：OnClosing()
    '機能：フォームのクローズ
    'ｲﾝｽﾀﾝｽ人：
    'ｲﾝｽﾀﾝｽ名:
    '入力：
    '出力：
    '解説：
    'ｲﾝﾒﾝﾊﾞ（変更元）：
    '----------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Releases the screen and CFHTTPS data so a later open reads both files again. The close log
    ''' entry mirrors the start entry written in OnLoad.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        ' ＣＳ_ＭＢＩＴＺ０９Ｅ(設定情報検索)の情報をクリア
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF01", "CLSITF011")

        ' LP_DataSaveProc releases this table as well, so after a save this drop acts on data that
        ' is already released.
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        'オペレーションログ出力処理
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                     ITZ99Z.p_strChainCD, _
                                     ITZ99Z.p_strChainNM, _
                                     ITZ99Z.p_strVenderCD, _
                                     ITZ99Z.p_strVenderNM, _
                                     ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                     ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    ''' <summary>
    ''' Resets every input and then fills it from the CFHTTPS rows whose codes match the current
    ''' chain (and vendor for type 2). Rows are read in table order, so a later matching row
    ''' overwrites fields set by an earlier one. It is called from OnLoad and from toolbar button 0,
    ''' and it needs the CFHTTPS table to be loaded.
    ''' </summary>
    Private Sub LP_InitForm()
        Dim drITZ09EKEY() As DataRow = Nothing
        Dim Ctl As Windows.Forms.Control
        Dim intWkKBN As Integer
        Dim intCNT As Integer
        ' Holds a length, or the index of a found character.
        Dim intStPos As Integer
        ' Used as a character position while splitting the proxy address and as the item index
        ' while matching the encoding.
        Dim intCUNT As Integer = 0
        ' Counts the matched rows of type 0 and type 2. It does not record which type matched.
        Dim intPRMFLG As Integer = 0

        'PARAMETER TEXT
        For Each Ctl In ctlPanel.Controls
            ' Controls are picked by the first three letters of their name: "txt" and "cbo" are
            ' cleared, and "num" is set to 0.
            If Mid(Ctl.Name, 1, 3) = "txt" Or Mid(Ctl.Name, 1, 3) = "cbo" Then
                ' Clears any error mark left by an earlier check before the value is reset.
                ITZ99Z.p_ITZ09C.ReleaseCtlError(Ctl)
                Ctl.Text = String.Empty
            ElseIf Mid(Ctl.Name, 1, 3) = "num" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(Ctl)
                Ctl.Text = 0
            End If
        Next

        ' The CA group is reset here because its controls are not in ctlPanel.
        For Each Ctl In grpCaGrp.Controls
            If Mid(Ctl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(Ctl)
                Ctl.Text = String.Empty
            End If
        Next

        ' Clears the BASIC authentication group.
        For Each Ctl In grpBasGrp.Controls
            If Mid(Ctl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(Ctl)
                Ctl.Text = String.Empty
            End If
        Next

        ' Only the numeric proxy fields are in this group.
        For Each Ctl In grpPrxGrp.Controls
            If Mid(Ctl.Name, 1, 3) = "num" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(Ctl)
                Ctl.Text = 0
            End If
        Next

        '初期化処理
        Me.chkBASFlg.Checked = False
        ' A checkbox raises CheckedChanged only when its value actually changes, so unchecking a
        ' checked box here runs LP_SetDisplayStatus.
        Me.chkCAFlg.Checked = False
        Me.chkPRXFlg.Checked = False

        ' No file loaded, or no row with data type 2, means this is a first-time setup. The relay
        ' IP is then taken from CONIP in the system parameters.
        If intXML = -1 OrElse ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select("CF011_DAT_KBN = '2'").Length = 0 Then
            ' 新規の場合はデフォルトでパラメタファイルよりＩＰアドレスを取得する
            If ITZ99Z.p_ITZ09E.GetConfInfo("CONIP", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drITZ09EKEY) Then
                ' The address has just been cleared above, so CONIP is shown until a row replaces
                ' it.
                Me.txtConIp.Text = drITZ09EKEY(0)("VALUE")
                ' With exactly one row that is not type 2, the row loop is skipped entirely. When
                ' intXML is -1, the loop below runs zero times anyway.
                If intXML = 1 Then
                    Exit Sub
                End If
            End If
        End If

        ' With intXML at -1 or 0 there are no iterations.
        For intCNT = 0 To intXML - 1

            'データ区分
            '0:JITセンター⇔中継センター
            '1:各加盟店⇔中継センター
            '2:中継センター
            '9:JITセンター(セキュ通ない場合のみ)
            intWkKBN = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_DAT_KBN")
            ' Types 0, 2 and 9 each fill the form. Type 1 and any other value are ignored.
            Select Case intWkKBN
                ' A type 0 row applies only when its chain code matches. It supplies the address,
                ' proxy and log fields.
                Case 0

                    If ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_SYA_CD") = ITZ99Z.p_strChainCD Then
                        Me.txtConIp.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_CON_IP")

                        '----2010/04/17 追加 -----
                        Me.chkPRXFlg.Checked = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_FLG")
                        ' Expects a four-part dotted address. With fewer dots InStr returns 0,
                        ' which gives a negative length that Mid rejects with an exception.
                        If Me.chkPRXFlg.Checked = True Then
                            intStPos = InStr(1, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") - 1
                            Me.numPrxIp1.Text = Mid(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), 1, intStPos)
                            intCUNT = InStr(1, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") + 1
                            intStPos = InStr(intCUNT, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") - intCUNT
                            Me.numPrxIp2.Text = Mid(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), intCUNT, intStPos)
                            intCUNT = InStr(intCUNT, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") + 1
                            intStPos = InStr(intCUNT, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") - intCUNT
                            Me.numPrxIp3.Text = Mid(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), intCUNT, intStPos)
                            intCUNT = InStr(intCUNT, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") + 1
                            ' The length is Len - intCUNT + 2, which is 2 in the example. Mid
                            ' stops at the end of the string, so part 4 is "1".
                            intStPos = Len(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP")) - intCUNT + 2
                            Me.numPrxIp4.Text = Mid(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), intCUNT, intStPos)
                            Me.numPrxPrt.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_PRT")
                        End If
                        '--------------------------

                        Me.numLogLvl.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_LOG_LVL")
                        Me.txtLogpath.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_LOG_FILE")

                        ' Two matches end the method early, whether they were one type 0 and one
                        ' type 2 row or two rows of the same type. Type 9 rows never count.
                        intPRMFLG = intPRMFLG + 1
                        If intPRMFLG = 2 Then
                            Exit Sub
                        End If
                    End If

                ' A type 2 row applies only when both the vendor code and the chain code match.
                Case 2

                    If ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_TRI_CD") <> ITZ99Z.p_strVenderCD Or _
                                            ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_SYA_CD") <> ITZ99Z.p_strChainCD Then Continue For
                    ' The address is taken only if still empty, so a CONIP value or an earlier
                    ' type 0 row takes precedence. A type 0 row that comes later still overwrites
                    ' it.
                    If txtConIp.Text = String.Empty Then txtConIp.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_CON_IP")

                    ' Fills the user ID, both company codes and the password from the row.
                    Me.txtUId.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_UID")
                    Me.txtMID.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_MID")
                    Me.txtYID.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_YID")
                    Me.txtPswd.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PSWD")

                    ' An empty stored delimiter is shown as the no-delimiter choice.
                    ' LP_DataSaveProc reverses this mapping.
                    Me.cboDelimit.Text = IIf(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_DELIMIT") = String.Empty, "区切無", _
                                                        ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_DELIMIT"))

                    ' This walks the items by setting SelectedIndex until the key before ":"
                    ' equals CF011_ENCOD. If nothing matches, the blank item is selected.
                    For intCUNT = 0 To cboGetEncodNM.Items.Count - 1
                        ' Selecting each item in turn makes Text available for the comparison, and
                        ' the loop leaves the first match selected.
                        cboGetEncodNM.SelectedIndex = intCUNT
                        ' Only the trimmed part before ":" is compared with the stored key.
                        If Trim(cboGetEncodNM.Text.Split(":")(0)) = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_ENCOD") Then
                            Exit For
                        End If
                    Next
                    ' When the loop finishes without Exit For, the counter equals Count. For
                    ' example, three items and no match leave 3, so the blank item is selected.
                    If intCUNT = cboGetEncodNM.Items.Count Then cboGetEncodNM.SelectedIndex = 0

                    ' The stored text, such as "TRUE", is converted to Boolean on assignment.
                    Me.chkCAFlg.Checked = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_CA_FLG")
                    Me.txtCaPath.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_CA_PATH")
                    Me.txtCaName.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_CA_NAME")
                    Me.txtCaPwd.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_CA_PWD")

                    ' Fills the BASIC authentication flag, user and password.
                    Me.chkBASFlg.Checked = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_BAS_FLG")
                    Me.txtBasUid.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_BAS_UID")
                    Me.txtBasPwd.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_BAS_PWD")

                    ' Same early exit as in the type 0 branch.
                    intPRMFLG = intPRMFLG + 1
                    If intPRMFLG = 2 Then
                        Exit Sub
                    End If

                ' A type 9 row is matched on chain only and fills the same fields as types 0 and 2
                ' together. It does not count toward the early exit.
                Case 9
                    ' Type 9 rows compare only the chain code, not the vendor.
                    If ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_SYA_CD") <> ITZ99Z.p_strChainCD Then Continue For

                    ' An empty proxy address leaves the four parts at the 0 set during the reset,
                    ' but the port is still copied.
                    If ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP") <> String.Empty Then
                        intStPos = InStr(1, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") - 1
                        Me.numPrxIp1.Text = Mid(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), 1, intStPos)
                        intCUNT = InStr(1, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") + 1
                        intStPos = InStr(intCUNT, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") - intCUNT
                        Me.numPrxIp2.Text = Mid(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), intCUNT, intStPos)
                        intCUNT = InStr(intCUNT, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") + 1
                        intStPos = InStr(intCUNT, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") - intCUNT
                        Me.numPrxIp3.Text = Mid(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), intCUNT, intStPos)
                        intCUNT = InStr(intCUNT, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), ".") + 1
                        intStPos = Len(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP")) - intCUNT + 2
                        Me.numPrxIp4.Text = Mid(ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_IP"), intCUNT, intStPos)
                    End If

                    Me.numPrxPrt.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PRX_PRT")
                    Me.numLogLvl.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_LOG_LVL")
                    Me.txtLogpath.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_LOG_FILE")

                    Me.txtUId.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_UID")
                    Me.txtMID.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_MID")
                    Me.txtYID.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_YID")
                    Me.txtPswd.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_PSWD")

                    ' Type 9 rows carry no delimiter, so the no-delimiter choice is forced.
                    Me.cboDelimit.Text = "区切無"
                    ' Same encoding match as in the type 2 branch.
                    For intCUNT = 0 To cboGetEncodNM.Items.Count - 1
                        cboGetEncodNM.SelectedIndex = intCUNT
                        If Trim(cboGetEncodNM.Text.Split(":")(0)) = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_ENCOD") Then
                            Exit For
                        End If
                    Next
                    ' Falls back to the blank item when nothing matched.
                    If intCUNT = cboGetEncodNM.Items.Count Then cboGetEncodNM.SelectedIndex = 0

                    ' Fills the CA flag, path, name and password.
                    Me.chkCAFlg.Checked = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_CA_FLG")
                    Me.txtCaPath.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_CA_PATH")
                    Me.txtCaName.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_CA_NAME")
                    Me.txtCaPwd.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_CA_PWD")

                    ' Fills the BASIC authentication flag, user and password.
                    Me.chkBASFlg.Checked = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_BAS_FLG")
                    Me.txtBasUid.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_BAS_UID")
                    Me.txtBasPwd.Text = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows(intCNT)("CF011_BAS_PWD")

                ' Rows of type 1, and any unlisted type, leave the form unchanged.
                Case Else

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Enables each option group from its checkbox and shows the matching "use / do not use"
    ''' caption. When a group is turned off, its error marks are cleared so no mark stays on a
    ''' disabled control. It runs on load, on reset and on each checkbox change.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()
        ' A disabled group keeps its values. Only LP_DataSaveProc and LP_DataCheckProc look at the
        ' checkbox to decide whether those values count.
        Me.grpBasGrp.Enabled = Me.chkBASFlg.Checked
        Me.grpCaGrp.Enabled = Me.chkCAFlg.Checked
        Me.grpPrxGrp.Enabled = Me.chkPRXFlg.Checked

        Dim ctlChildGrp As System.Windows.Forms.Control

        If Me.chkCAFlg.Checked = True Then
            Me.lblCaFlg2.Text = "使用する"
        Else
            Me.lblCaFlg2.Text = "使用しない"
            ' Only the "txt" controls of the CA group carry error marks.
            For Each ctlChildGrp In grpCaGrp.Controls
                If Mid(ctlChildGrp.Name, 1, 3) = "txt" Then
                    ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlChildGrp)
                End If
            Next
        End If

        If Me.chkPRXFlg.Checked = True Then
            Me.lblPrxFlg2.Text = "使用する"
        Else
            Me.lblPrxFlg2.Text = "使用しない"
            ' Only the "num" controls of the proxy group carry error marks.
            For Each ctlChildGrp In grpPrxGrp.Controls
                If Mid(ctlChildGrp.Name, 1, 3) = "num" Then
                    ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlChildGrp)
                End If
            Next
        End If

        If Me.chkBASFlg.Checked = True Then
            Me.lblBasFlg2.Text = "使用する"
        Else
            Me.lblBasFlg2.Text = "使用しない"
            ' The BASIC group's two text boxes are cleared by name rather than by looping over the
            ' group.
            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtBasUid)
            ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtBasPwd)
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all three checkboxes, since each change needs the same full refresh.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                        Handles chkBASFlg.CheckedChanged, chkPRXFlg.CheckedChanged, chkCAFlg.CheckedChanged
        'コントロールの状態を設定
        LP_SetDisplayStatus()

    End Sub

    ''' <summary>
    ''' Writes the controls into the loaded CFHTTPS table, then writes the file and releases the
    ''' table. Bit 1 of intPRMFLG marks that the chain's type 0 row was updated and bit 2 marks that
    ''' the chain-and-vendor type 2 row was updated. Any missing row is added afterwards. It always
    ''' returns True. Because the table is released at the end, it must be loaded again before
    ''' LP_InitForm or another save.
    ''' </summary>
    Private Function LP_DataSaveProc() As Boolean
        Dim dtPARAM As System.Data.DataTable
        Dim drNewRow As DataRow
        Dim intCNT As Integer
        Dim intPRMFLG As Integer = 0

        ' dtPARAM is the loaded table itself, so the rows are changed in place.
        dtPARAM = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
        For intCNT = 0 To intXML - 1
            ' CInt lets a text type such as "0" be compared with the integer cases.
            Select Case CInt(dtPARAM.Rows(intCNT)("CF011_DAT_KBN"))
                Case 0
                    ' Only the current chain's type 0 row is updated.
                    If dtPARAM.Rows(intCNT)("CF011_SYA_CD") <> ITZ99Z.p_strChainCD Then Continue For
                    dtPARAM.Rows(intCNT)("CF011_CON_IP") = txtConIp.Text
                    dtPARAM.Rows(intCNT)("CF011_DAT_KBN") = "0"
                    dtPARAM.Rows(intCNT)("CF011_SYA_CD") = ITZ99Z.p_strChainCD
                    dtPARAM.Rows(intCNT)("CF011_TRI_CD") = String.Empty
                    dtPARAM.Rows(intCNT)("CF011_CON_IP") = txtConIp.Text

                    '----2010/06/17 追加 -----
                    dtPARAM.Rows(intCNT)("CF011_PRX_FLG") = chkPRXFlg.Checked.ToString.ToUpper
                    If chkPRXFlg.Checked = True Then
                        dtPARAM.Rows(intCNT)("CF011_PRX_IP") = numPrxIp1.Text & "." & numPrxIp2.Text & "." & numPrxIp3.Text & "." & numPrxIp4.Text
                        dtPARAM.Rows(intCNT)("CF011_PRX_PRT") = numPrxPrt.Text
                    Else
                        dtPARAM.Rows(intCNT)("CF011_PRX_IP") = String.Empty
                        dtPARAM.Rows(intCNT)("CF011_PRX_PRT") = String.Empty
                    End If
                    '---------------------------

                    dtPARAM.Rows(intCNT)("CF011_LOG_LVL") = numLogLvl.Text
                    dtPARAM.Rows(intCNT)("CF011_LOG_FILE") = txtLogpath.Text
                    ' The type 0 row keeps only address, proxy and log data, so the user, CA and
                    ' BASIC fields are blanked.
                    dtPARAM.Rows(intCNT)("CF011_UID") = String.Empty
                    dtPARAM.Rows(intCNT)("CF011_CA_PATH") = String.Empty
                    dtPARAM.Rows(intCNT)("CF011_CA_NAME") = String.Empty
                    dtPARAM.Rows(intCNT)("CF011_CA_PWD") = String.Empty

                    dtPARAM.Rows(intCNT)("CF011_CA_FLG") = String.Empty
                    dtPARAM.Rows(intCNT)("CF011_BAS_FLG") = String.Empty
                    dtPARAM.Rows(intCNT)("CF011_BAS_UID") = String.Empty
                    dtPARAM.Rows(intCNT)("CF011_BAS_PWD") = String.Empty

                    ' Sets bit 1 (1 | 2 = 3).
                    intPRMFLG = intPRMFLG Or 1
                    ' Stops once both rows have been written.
                    If intPRMFLG = 3 Then Exit For

                ' Updated only when both the vendor code and the chain code match.
                Case 2
                    If dtPARAM.Rows(intCNT)("CF011_TRI_CD") <> ITZ99Z.p_strVenderCD Or _
                                                                dtPARAM.Rows(intCNT)("CF011_SYA_CD") <> ITZ99Z.p_strChainCD Then Continue For
                    dtPARAM.Rows(intCNT)("CF011_LOG_LVL") = numLogLvl.ValueText

                    dtPARAM.Rows(intCNT)("CF011_PRX_FLG") = chkPRXFlg.Checked.ToString.ToUpper
                    If chkPRXFlg.Checked = True Then
                        dtPARAM.Rows(intCNT)("CF011_PRX_IP") = numPrxIp1.ValueText & "." & numPrxIp2.ValueText & "." & numPrxIp3.ValueText & "." & numPrxIp4.ValueText
                        dtPARAM.Rows(intCNT)("CF011_PRX_PRT") = numPrxPrt.ValueText
                    Else
                        dtPARAM.Rows(intCNT)("CF011_PRX_IP") = String.Empty
                        dtPARAM.Rows(intCNT)("CF011_PRX_PRT") = String.Empty
                    End If

                    ' Copies the user ID, both company codes and the password into the row.
                    dtPARAM.Rows(intCNT)("CF011_UID") = txtUId.Text
                    dtPARAM.Rows(intCNT)("CF011_MID") = txtMID.Text
                    dtPARAM.Rows(intCNT)("CF011_YID") = txtYID.Text
                    dtPARAM.Rows(intCNT)("CF011_PSWD") = txtPswd.Text

                    ' The no-delimiter choice is stored as empty, the reverse of LP_InitForm.
                    dtPARAM.Rows(intCNT)("CF011_DELIMIT") = IIf(cboDelimit.Text = "区切無", String.Empty, cboDelimit.Text)
                    ' Stores the trimmed key, for example "A" from "A:B". The blank item stores
                    ' "".
                    dtPARAM.Rows(intCNT)("CF011_ENCOD") = Trim(cboGetEncodNM.Text.Split(":")(0))

                    ' The CA fields are saved only when the CA box is checked, and are cleared
                    ' otherwise.
                    dtPARAM.Rows(intCNT)("CF011_CA_FLG") = chkCAFlg.Checked.ToString.ToUpper
                    If chkCAFlg.Checked = True Then
                        dtPARAM.Rows(intCNT)("CF011_CA_PATH") = txtCaPath.Text
                        dtPARAM.Rows(intCNT)("CF011_CA_NAME") = txtCaName.Text
                        dtPARAM.Rows(intCNT)("CF011_CA_PWD") = txtCaPwd.Text
                    Else
                        dtPARAM.Rows(intCNT)("CF011_CA_PATH") = String.Empty
                        dtPARAM.Rows(intCNT)("CF011_CA_NAME") = String.Empty
                        dtPARAM.Rows(intCNT)("CF011_CA_PWD") = String.Empty
                    End If

                    ' The BASIC fields follow the same rule as the CA fields.
                    dtPARAM.Rows(intCNT)("CF011_BAS_FLG") = chkBASFlg.Checked.ToString.ToUpper
                    If chkBASFlg.Checked = True Then
                        dtPARAM.Rows(intCNT)("CF011_BAS_UID") = txtBasUid.Text
                        dtPARAM.Rows(intCNT)("CF011_BAS_PWD") = txtBasPwd.Text
                    Else
                        dtPARAM.Rows(intCNT)("CF011_BAS_UID") = String.Empty
                        dtPARAM.Rows(intCNT)("CF011_BAS_PWD") = String.Empty
                    End If

                    ' Sets bit 2.
                    intPRMFLG = intPRMFLG Or 2
                    If intPRMFLG = 3 Then Exit For
                Case Else
            End Select
        Next

        ' The chain's type 0 row is the one the sender (070 ClsITB041) reads the address, proxy
        ' and log settings from, and the one this screen shows them from.
        If (intPRMFLG And 1) = 0 Then
            ' Adds a type 0 row for the chain when none was updated, carrying only the address,
            ' proxy and log values.
            drNewRow = dtPARAM.NewRow()
            drNewRow("CF011_DAT_KBN") = "0"
            drNewRow("CF011_SYA_CD") = ITZ99Z.p_strChainCD
            drNewRow("CF011_TRI_CD") = String.Empty
            drNewRow("CF011_CON_IP") = txtConIp.Text
            drNewRow("CF011_PRX_FLG") = chkPRXFlg.Checked.ToString.ToUpper
            If chkPRXFlg.Checked = True Then
                drNewRow("CF011_PRX_IP") = numPrxIp1.Text & "." & numPrxIp2.Text & "." & numPrxIp3.Text & "." & numPrxIp4.Text
                drNewRow("CF011_PRX_PRT") = numPrxPrt.Text
            Else
                drNewRow("CF011_PRX_IP") = String.Empty
                drNewRow("CF011_PRX_PRT") = String.Empty
            End If
            drNewRow("CF011_LOG_LVL") = numLogLvl.Text
            drNewRow("CF011_LOG_FILE") = txtLogpath.Text
            ' Every column that the type 0 row does not use is set to empty.
            For Each strCol As String In New String() {"CF011_UID", "CF011_MID", "CF011_YID", "CF011_PSWD", "CF011_DELIMIT", "CF011_ENCOD", _
                                                       "CF011_CA_FLG", "CF011_CA_PATH", "CF011_CA_NAME", "CF011_CA_PWD", "CF011_BAS_FLG", "CF011_BAS_UID", "CF011_BAS_PWD"}
                drNewRow(strCol) = String.Empty
            Next
            ' The new row is added after the loop, so it never affects the bound given by intXML.
            dtPARAM.Rows.Add(drNewRow)
        End If

        '作成されていない場合の処理2007/10/22
        If (intPRMFLG And 2) = 0 Then
            ' Adds a chain-and-vendor type 2 row built from all the inputs when none was updated.
            drNewRow = dtPARAM.NewRow()
            drNewRow("CF011_CON_IP") = txtConIp.Text
            drNewRow("CF011_DAT_KBN") = "2"
            drNewRow("CF011_SYA_CD") = ITZ99Z.p_strChainCD
            drNewRow("CF011_TRI_CD") = ITZ99Z.p_strVenderCD

            drNewRow("CF011_PRX_FLG") = chkPRXFlg.Checked.ToString.ToUpper
            If chkPRXFlg.Checked = True Then
                drNewRow("CF011_PRX_IP") = numPrxIp1.Text & "." & numPrxIp2.Text & "." & numPrxIp3.Text & "." & numPrxIp4.Text
                drNewRow("CF011_PRX_PRT") = numPrxPrt.Text
            Else
                drNewRow("CF011_PRX_IP") = String.Empty
                drNewRow("CF011_PRX_PRT") = String.Empty
            End If

            drNewRow("CF011_LOG_LVL") = numLogLvl.Text
            drNewRow("CF011_LOG_FILE") = txtLogpath.Text
            drNewRow("CF011_UID") = txtUId.Text
            drNewRow("CF011_MID") = txtMID.Text
            drNewRow("CF011_YID") = txtYID.Text
            drNewRow("CF011_PSWD") = txtPswd.Text

            ' Same delimiter mapping as the update branch.
            drNewRow("CF011_DELIMIT") = IIf(cboDelimit.Text = "区切無", String.Empty, cboDelimit.Text)
            ' Stores the trimmed key before ":".
            drNewRow("CF011_ENCOD") = Trim(cboGetEncodNM.Text.Split(":")(0))

            ' The CA fields are filled only when the box is checked.
            drNewRow("CF011_CA_FLG") = chkCAFlg.Checked.ToString.ToUpper
            If chkCAFlg.Checked = True Then
                drNewRow("CF011_CA_PATH") = txtCaPath.Text
                drNewRow("CF011_CA_NAME") = txtCaName.Text
                drNewRow("CF011_CA_PWD") = txtCaPwd.Text
            Else
                drNewRow("CF011_CA_PATH") = String.Empty
                drNewRow("CF011_CA_NAME") = String.Empty
                drNewRow("CF011_CA_PWD") = String.Empty
            End If

            ' The BASIC fields are filled only when the box is checked.
            drNewRow("CF011_BAS_FLG") = chkBASFlg.Checked
            If chkBASFlg.Checked = True Then
                drNewRow("CF011_BAS_UID") = txtBasUid.Text
                drNewRow("CF011_BAS_PWD") = txtBasPwd.Text
            Else
                drNewRow("CF011_BAS_UID") = String.Empty
                drNewRow("CF011_BAS_PWD") = String.Empty
            End If

            ' After this point the table has both row types for the current chain and vendor.
            dtPARAM.Rows.Add(drNewRow)

        End If

        'ｸﾛｰｽﾞ
        dtPARAM.AcceptChanges()

        'ファイル書き込み
        ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)

        '文書を閉じる
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        ' Both callers ignore the result.
        Return True

    End Function

    ''' <summary>
    ''' Opens a folder or file picker for the CA path, the CA file name or the log path, starting
    ''' from WKPATH or from c:\ when that key is missing.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkCaPath.Click, lnkCaName.Click, lnkLogpath.Click
        Dim frmFolderDlg As ITZP.ClsITZ015  'ディレクトリ選択ダイアログ
        Dim drITZ09EKEY() As DataRow = Nothing
        Dim strSK_PATH As String

        With ITZ99Z.p_ITZ09E
            ' Uses the first VALUE of WKPATH.
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), drITZ09EKEY) Then
                strSK_PATH = drITZ09EKEY(0)("VALUE")
            Else
                strSK_PATH = "c:\"
            End If
        End With

        ' Combining with an empty string keeps the configured path as the starting folder.
        ctlDlg.InitialDirectory = ITZ99Z.Combine(strSK_PATH, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 selects "all files".
        ctlDlg.FilterIndex = 2
        ' RestoreDirectory puts the current directory back after the dialog closes.
        ctlDlg.RestoreDirectory = True

        ' The dialog chosen depends on which link label raised the click.
        Select Case CType(sender, Windows.Forms.Control).Name
            Case "lnkCaPath"

                ' The CA path is a folder, so the folder dialog is used and its strDir is copied.
                frmFolderDlg = New ITZP.ClsITZ015
                frmFolderDlg.ShowDialog()

                If CType(sender, Windows.Forms.Control).Name = "lnkCaPath" Then
                    txtCaPath.Text = frmFolderDlg.strDir
                Else
                    txtLogpath.Text = frmFolderDlg.strDir
                End If

                ' The folder dialog is disposed once its strDir has been read.
                frmFolderDlg.Dispose()

            Case "lnkCaName"
                ' A result other than OK leaves the field unchanged.
                If ctlDlg.ShowDialog() = DialogResult.OK Then
                    If CType(sender, Windows.Forms.Control).Name <> "lnkCaPath" Then
                        If CType(sender, Windows.Forms.Control).Name = "lnkCaName" Then
                            ' Keeps only the text after the last "\". For example,
                            ' "C:\certs\ca.pem" has its last "\" at position 9, giving "ca.pem".
                            ' The check later joins it with txtCaPath.
                            txtCaName.Text = Mid(ctlDlg.FileName, InStrRev(ctlDlg.FileName, "\", -1) + 1)
                        Else
                            If CType(sender, Windows.Forms.Control).Name = "lnkLogpath" Then
                                txtLogpath.Text = ctlDlg.FileName
                            End If

                        End If
                    End If
                End If

            Case "lnkLogpath"
                ' The log path keeps the full file name chosen.
                If ctlDlg.ShowDialog() = DialogResult.OK Then
                    If CType(sender, Windows.Forms.Control).Name <> "lnkCaPath" Then
                        If CType(sender, Windows.Forms.Control).Name = "lnkCaName" Then
                            txtCaName.Text = Mid(ctlDlg.FileName, InStrRev(ctlDlg.FileName, "\", -1) + 1)
                        Else
                            If CType(sender, Windows.Forms.Control).Name = "lnkLogpath" Then
                                ' Unlike the CA name, the log path is stored with its folder.
                                txtLogpath.Text = ctlDlg.FileName
                            End If
                        End If
                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Clears the old error marks, then adds each failing control to Errs with its message in Tag
    ''' and passes Errs to SetCtlError. It returns True only when there are no field errors and
    ''' exactly one of CA and BASIC is chosen, or when the version exception applies.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean

        Dim strFileName As String
        ' Collects every failing control, so all errors are marked at once rather than stopping at
        ' the first.
        Dim Errs As New Collection
        Dim objChildWinCtl As System.Windows.Forms.Control

        ' Receives the output of CustomEncode. Only the call's success decides the check.
        Dim arrCustomEncode As Byte()                       'カスタム変換値
        Dim arrCustomCD As Byte()

        ' Marks are cleared first so that fixed fields lose their old error.
        For Each objChildWinCtl In grpPrxGrp.Controls
            If Mid(objChildWinCtl.Name, 1, 3) = "txt" Or Mid(objChildWinCtl.Name, 1, 3) = "num" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objChildWinCtl)
            End If
        Next

        For Each objChildWinCtl In ctlPanel.Controls
            If Mid(objChildWinCtl.Name, 1, 3) = "txt" Or Mid(objChildWinCtl.Name, 1, 3) = "num" Or Mid(objChildWinCtl.Name, 1, 3) = "cbo" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objChildWinCtl)
            End If
        Next

        ' These fields sit in groups that the panel loop does not reach, so their marks are
        ' cleared by name.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtUId)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtCaName)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtCaPath)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtCaPwd)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtBasUid)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtBasPwd)

        'ユーザーID
        If Trim(txtUId.Text) = String.Empty Then
            ' A value that is only blanks counts as empty because of Trim.
            txtUid.Tag = "ユーザーIDを入力して下さい"
            Errs.Add(Me.txtUId)
        End If

        '相手企業コード
        If Trim(txtYID.Text) = String.Empty Then
            txtYID.Tag = "相手企業コードを入力して下さい"
            Errs.Add(Me.txtYID)
        End If

        '自社企業コード
        If Trim(txtMID.Text) = String.Empty Then
            txtMID.Tag = "自社企業コードを入力して下さい"
            Errs.Add(Me.txtMID)
        End If

        '開局パスワード
        If Trim(txtPswd.Text) = String.Empty Then
            txtPswd.Tag = "開局パスワードを入力して下さい"
            Errs.Add(Me.txtPswd)
        End If

        '区切記号取得
        If strLINECHK <> IIf(cboDelimit.Text = "区切無", String.Empty, cboDelimit.Text) Then
            ' For example, an expected "," with the no-delimiter choice compares "" against ","
            ' and fails, and the message names ",". An unset strLINECHK shows "区切無" in the
            ' message.
            cboDelimit.Tag = "複数データ受信時の区切記号に" & """" & IIf(strLINECHK = String.Empty, "区切無", strLINECHK) & """" & "を指定して下さい"
            Errs.Add(Me.cboDelimit)
        End If

        'データ部文字コード
        If cboGetEncodNM.SelectedIndex <= 0 Then
            ' Index 0 is the blank item, and -1 means nothing is selected. Both fail.
            cboGetEncodNM.Tag = "データ部文字コードを入力して下さい"
            Errs.Add(Me.cboGetEncodNM)
        End If

        If cboGetEncodNM.SelectedIndex = 1 Then
            'カスタム変換
            '変換定義ファイル
            strFileName = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
            ' The file path is the XML path, then the chain ID, then the definition file name.
            strFileName = ITZ99Z.Combine(strFileName, c_XmlEncod)

            'TAB置換
            arrCustomCD = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(vbTab)

            'カスタム変換 前：TAB 後：区切り
            If (ITZ99Z.p_HTTPLIB.CustomEncode(strFileName, _
                                                 arrCustomCD, _
                                                 "DEFAULT", _
                                                 arrCustomEncode, _
                                                 "CUSTOM", True)) = False Then

                ' Index 1 passes only when CustomEncode reports success for TAB against the
                ' "DEFAULT" and "CUSTOM" entries of that file.
                cboGetEncodNM.Tag = "カスタム変換はサポートされていません。"
                Errs.Add(Me.cboGetEncodNM)

            End If

        ElseIf cboGetEncodNM.SelectedIndex > 1 Then
            'エンコード
            Try
                ' A non-numeric key makes CInt throw, and an unknown code page makes GetEncoding
                ' throw. Both are caught and given the same message.
                System.Text.Encoding.GetEncoding(CInt(Trim(cboGetEncodNM.Text.Split(":")(0)))).GetBytes(vbTab)
            Catch ex As Exception
                cboGetEncodNM.Tag = "指定されたコードページはサポートされていません。"
                Errs.Add(Me.cboGetEncodNM)
            End Try
        End If

        ' Built before the CA check because the file-exists test below needs the joined path.
        strFileName = ITZ99Z.Combine(Trim(txtCaPath.Text), Trim(txtCaName.Text))

        'CA証明書
        If chkCAFlg.Checked = True Then
            'CA証明書パス
            If ITZ99Z.p_ITZ09C.TextInputCheck(txtCaPath) = False Then
                txtCaPath.Tag = "CA証明書パスを入力して下さい"
                Errs.Add(Me.txtCaPath)
            Else
                ' Checks that the path exists as a folder.
                If IO.Directory.Exists(txtCaPath.Text) = False Then
                    txtCaPath.Tag = "入力されたパスは実在しません"
                    Errs.Add(Me.txtCaPath)
                End If
            End If

            'CA証明書ファイル
            If ITZ99Z.p_ITZ09C.TextInputCheck(txtCaName) = False Then
                txtCaName.Tag = "ファイル名を入力して下さい"
                Errs.Add(Me.txtCaName)
            Else
                ' Checks the joined path and name, not the name alone.
                If IO.File.Exists(strFileName) = False Then
                    txtCaName.Tag = "入力されたファイルは存在しません"
                    Errs.Add(Me.txtCaName)
                End If
            End If

            'パスワード
            If ITZ99Z.p_ITZ09C.TextInputCheck(txtCaPwd) = False Then
                txtCaPwd.Tag = "パスワードを入力して下さい"
                Errs.Add(Me.txtCaPwd)
            End If

        ElseIf chkBASFlg.Checked = True Then
            'BASIC認証
            If ITZ99Z.p_ITZ09C.TextInputCheck(txtBasUid) = False Then
                ' BASIC fields are checked only when CA is off. When both boxes are checked, the
                ' final rule below rejects the pair anyway.
                txtBasUid.Tag = "BASIC認証ユーザーIDを入力して下さい"
                Errs.Add(Me.txtBasUid)
            End If

            'パスワード
            If ITZ99Z.p_ITZ09C.TextInputCheck(txtBasPwd) = False Then
                txtBasPwd.Tag = "BASIC認証パスワードを入力して下さい"
                Errs.Add(Me.txtBasPwd)
            End If

        End If

        If chkPRXFlg.Checked = True Then
            'プロキシサーバー
            If ITZ99Z.p_ITZ09C.TextInputCheck(numPrxIp1) = False Or numPrxIp1.ValueText < 0 Or numPrxIp1.ValueText > 255 Then
                ' Each proxy part must be present and between 0 and 255 inclusive, compared as a
                ' number through ValueText.
                numPrxIp1.Tag = "プロキシサーバーには0より大きく255以下を入力してください"
                Errs.Add(Me.numPrxIp1)
            End If

            If ITZ99Z.p_ITZ09C.TextInputCheck(numPrxIp2) = False Or numPrxIp2.ValueText < 0 Or numPrxIp2.ValueText > 255 Then
                numPrxIp2.Tag = "プロキシサーバーには0より大きく255以下を入力してください"
                Errs.Add(Me.numPrxIp2)
            End If

            If ITZ99Z.p_ITZ09C.TextInputCheck(numPrxIp3) = False Or numPrxIp3.ValueText < 0 Or numPrxIp3.ValueText > 255 Then
                numPrxIp3.Tag = "プロキシサーバーには0より大きく255以下を入力してください"
                Errs.Add(Me.numPrxIp3)
            End If

            If ITZ99Z.p_ITZ09C.TextInputCheck(numPrxIp4) = False Or numPrxIp4.ValueText < 0 Or numPrxIp4.ValueText > 255 Then
                numPrxIp4.Tag = "プロキシサーバーには0より大きく255以下を入力してください"
                Errs.Add(Me.numPrxIp4)
            End If

            'プロキシ：ポート番号
            If ITZ99Z.p_ITZ09C.TextInputCheck(numPrxPrt) = False Then
                ' The port is checked only for being present.
                numPrxPrt.Tag = "ポート番号を入力して下さい"
                Errs.Add(Me.numPrxPrt)
            End If
        End If

        ' エラーカーソルセット処理
        ITZ99Z.p_ITZ09C.SetCtlError(Errs)

        '入力チェックエラーの判定
        If Errs.Count = 0 Then
            '証明書とベーシック認証
            If (Me.chkBASFlg.Checked = chkCAFlg.Checked) Then
                'NSKの場合、ベーシック認証を使用しないも可とする。
                If ITZ99Z.p_strVersion = "NSK" And chkBASFlg.Checked = False Then
                    ' The "exactly one" rule runs only after every field passes. When both boxes
                    ' are off, a save is still allowed for that single p_strVersion value.
                    Return True
                Else
                    '証明書とベーシック認証どちらか一方を選択してください
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "CA証明書とBASIC認証どちらか一方を選択してください", Me.Text)   'MSGデータ取得
                    ' Both boxes checked, or both off in any other version, shows message 91 and
                    ' fails.
                    Return False

                End If
            Else
                ' Exactly one of the CA and BASIC boxes is checked.
                Return True
            End If
        Else
            ' Field errors have already been marked by SetCtlError.
            Return False
        End If

    End Function

    ''' <summary>
    ''' One handler serves both toolbars, dispatching first on the toolbar's name and then on the
    ''' button's position.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Select Case CType(sender, Windows.Forms.Control).Name
            ' The exit toolbar closes the form, and OnClosed then releases the data.
            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"
                ' The buttons are told apart by index, so reordering them changes which action
                ' runs.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    ' Reloads the controls from the table still in memory, discarding unsaved
                    ' edits.
                    Case 0
                        '初期処理
                        LP_InitForm()
                        'FORM表示処理
                        LP_SetDisplayStatus()
                    ' Validates the fields, asks for confirmation with message 94, then saves and
                    ' closes.
                    Case 1
                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        End If
                        '保存してよいか尋ねる
                        Select Case ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", Me.Text)

                            Case MsgBoxResult.Yes

                                ' Writes and releases the file before the form closes.
                                LP_DataSaveProc()

                                Me.Close()

                            Case Else
                                ' Any answer other than Yes leaves the form open with its edits.
                                Exit Sub

                        End Select

                        Exit Sub

                    Case Else
                End Select

        End Select


    End Sub

    ''' <summary>
    ''' Validates and saves the current values first, so ClsITF019 works from the written file. It
    ''' then opens ClsITF019 with the same shared objects and 1. Because saving released the table,
    ''' it is loaded again afterwards and intXML is refreshed for any later reset or save.
    ''' </summary>
    Private Sub btnFILE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFILE.Click
        '----------------------------------------------------------------------
        'システム名      ：受注システム
        'サブシステム名  ：ＥＤＩ
        'モジュール名    ：
        'メソッド名      :
        '機能            ：ファイル情報設定
        'ｲﾝｽﾀﾝｽ名        :
        '入力            :
        '出力            :
        '作成            :2004/09/21
        '改定            :2005/03/24:テスト後ソース修正
        '解説            :
        'ｲﾝﾒﾝﾊﾞ（変更元）:
        '----------------------------------------------------------------------


        'パラメタ入力チェック
        If LP_DataCheckProc() = False Then
            Exit Sub
        Else
            ' Releases the CFHTTPS table, which is why it is loaded again below.
            LP_DataSaveProc()

            'ファイル情報を設定する

            Dim frmF019 As New ClsITF019(ITZ99Z, ITF099, 1)
            ' Modal, so the reload below waits until the file dialog closes.
            frmF019.ShowDialog()
            frmF019.Dispose()

            If ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlNM) Then
                ' Picks up any rows written while ClsITF019 was open.
                intXML = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Count
            End If
        End If

    End Sub

    Private Sub ctlPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ctlPanel.Paint

    End Sub

    Private Sub cboDelimit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDelimit.SelectedIndexChanged

    End Sub
End Class
