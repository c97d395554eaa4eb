' Edits connection settings kept in the CFHTTPS configuration table (address, proxy, log, IDs and
' password, delimiter, encoding, CA certificate and BASIC authentication) and writes them back.
' OnLoad loads the form's CLSITF011 configuration, the CFHTTPS table and the TJYFMT line
' delimiter, and fills the encoding list. LP_InitForm then copies the rows that match the current
' chain and vendor codes into the controls, and LP_SetDisplayStatus enables the CA, proxy and
' BASIC groups from their check boxes. Both save paths run LP_DataCheckProc before
' LP_DataSaveProc, which rewrites the matching type 0 and type 2 rows or appends a type 2 row,
' writes the table and then releases it. intXML, the row count taken when the table was loaded,
' bounds both row loops.
Option Explicit On
Imports System.Windows.Forms
Imports System.Drawing

Imports ITYP
Imports ITZP
Imports ITBP
Imports HTTPLIB

Imports System
Imports System.IO

Public Class ClsITF011

    '   共通クラスのインスタンス作成
    Public ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' ITZ99Z supplies configuration access (p_ITZ09E), control error and message helpers
    ''' (p_ITZ09C), operation logging (p_ITZ09F), the HTTP library and the chain and vendor codes
    ''' that select rows. In this class ITF099 is only handed on to ClsITF019.
    ''' </summary>
    Public ITF099 As ClsITF099

    ''' <summary>
    ''' File name combined with the XML path and chain ID to build the table that the custom
    ''' encoding test in LP_DataCheckProc passes to CustomEncode.
    ''' </summary>
    Private Const c_XmlEncod As String = "ITCTENCD.xml"
    ''' <summary>
    ''' Row count of the CFHTTPS table when it was last loaded, or -1 while it has not been loaded.
    ''' LP_InitForm and LP_DataSaveProc loop over exactly this many rows.
    ''' </summary>
    Private intXML As Integer = -1
    ''' <summary>
    ''' Name of the connection configuration passed to GetConfFile, PutConfFile and DropConfData,
    ''' and the KUBUN value that picks the encoding list entries.
    ''' </summary>
    Private c_XmlNM As String = "CFHTTPS"
    ''' <summary>
    ''' Joins Key2 and Value in each encoding list item. The code that reads the items back splits
    ''' on a literal ":", so both must stay the same character.
    ''' </summary>
    Private c_strSep As String = ":"
    ''' <summary>
    ''' IDTLINE value read from the TJYFMT file. LP_DataCheckProc requires the chosen delimiter to
    ''' equal it.
    ''' </summary>
    Private strLINECHK As String
    ''' <summary>
    ''' Configuration name searched for the FILE/IDTLINE entry.
    ''' </summary>
    Private strXMLCHK As String = "TJYFMT"

    'この呼び出しは、Windows フォーム デザイナで必要です。
    Public Sub New()
        ' Builds its own ITZ99Z (passing False) and ITF099, so the form can run without a caller's
        ' shared objects.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        '共通クラスのインスタンス作成
        ITZ99Z = New ClsITZ99Z(False)
        ITF099 = New ClsITF099

        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    ''' <summary>
    ''' Reuses the caller's ITZ99Z and ITF099, so configuration data loaded here is seen through the
    ''' caller's objects.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '共通クラスのインスタンス作成
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099

        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

#Region "フォームのOnLoadイベント"
    '-----------------------------------------------------------------------------
    '	機能		:	Formの初期表示時の動作
    '	備考		:	
    '-----------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim drWK() As DataRow
        Dim strFILE As String

        With ITZ99Z.p_ITZ09E
            ' Without the form's own configuration the form closes and disposes itself at once,
            ' and nothing below runs.
            If .GetConfFile("ITFP", "ITF01", "CLSITF011") = False Then
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If

            ' Applies the CLSITF011 settings to this form, looked up by the form's name.
            .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("CLSITF011"))
        End With

        With ITZ99Z.p_ITZ09E
            ' When CFHTTPS cannot be loaded, only txtConIp is filled from the system CONIP value
            ' before returning. The encoding list, LP_InitForm, LP_SetDisplayStatus and the start
            ' log are all skipped, and intXML stays -1.
            If .GetConfFile("", "", c_XmlNM) = False Then
                If .GetConfInfo("CONIP", .p_dsSysConf.Tables(0), drWK) = True Then txtConIp.Text = drWK(0).Item("VALUE")
                Exit Sub
            Else
                ' Rows appended later by LP_DataSaveProc are not counted until btnFILE_Click
                ' reloads the table.
                intXML = .p_dsModConf.Tables(c_XmlNM).Rows.Count
            End If

            If .GetConfFile("", "", strXMLCHK) = True Then
                'IDTLINE設定値を保管
                If .GetConfInfo(strXMLCHK, "FILE", "IDTLINE", "", .p_dsModConf.Tables(strXMLCHK), drWK) Then
                    ' Kept for the delimiter check; it stays Nothing when the entry is missing.
                    strLINECHK = drWK(0).Item("VALUE")

                End If

            End If

        End With

        ' Index 0 is a blank entry that means "not chosen", so LP_DataCheckProc treats index 0 as
        ' missing and index 1 as the custom encoding.
        cboGetEncodNM.Items.Clear()
        cboGetEncodNM.Items.Add(Space(2))
        ' Key2 is sorted as text. A row with Key2 "A1" and Value "Name" becomes the item
        ' "A1:Name", and only "A1" is ever stored.
        drWK = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF011").Select("KUBUN = 'CFHTTPS' ", "Key2 ASC")
        ' An empty result runs from 0 to -1, so the list keeps only the blank entry.
        For ii As Integer = drWK.GetLowerBound(0) To drWK.GetUpperBound(0)
            strFILE = drWK(ii).Item("Key2")
            strFILE = strFILE & c_strSep
            strFILE = strFILE & drWK(ii).Item("Value")
            cboGetEncodNM.Items.Add(strFILE)
        Next

        '画面初期設定
        LP_InitForm()

        ' Must follow LP_InitForm so the group enable states and labels match the check boxes that
        ' were just loaded.
        LP_SetDisplayStatus()

        'Operation Log の書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub
#End Region

#Region "フォームのOnClosingイベント"
    '-----------------------------------------------------------------------------
    '	機能		:	FORM CLOSING 時の動作
    '	備考		:	
    '-----------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub
#End Region

#Region "フォームのOnClosedイベント"
    '-----------------------------------------------------------------------------
    '	機能		:	FORM CLOSED 時の動作
    '	備考		:	
    '-----------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '　メモリ開放処理
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF01", "CLSITF011")
        ' LP_DataSaveProc may already have released this data; it is released here again.
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        'Operation Log の書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub
#End Region

#Region "初期処理"
    '-----------------------------------------------------------------------------
    '	機能		:	該当処理の初期処理
    '	備考		:	
    '-----------------------------------------------------------------------------
    Private Sub LP_InitForm()
        ' CA1 and CA2 hold the length and the start position used with Mid when the proxy address
        ' is split into four parts.
        Dim CA1 As Integer
        Dim CA2 As Integer
        Dim CA3 As Integer
        Dim strIP As String
        ' Counts matching type 0 and type 2 rows. The second match ends the method, so later rows
        ' are not read.
        Dim intFND As Integer = 0
        Dim objControl As Control
        Dim drWK() As DataRow
        Dim intLOOPMAX As Integer

        ' Controls are reset by name prefix: txt and cbo become empty, and num becomes "0",
        ' because numeric controls are given text "0" rather than an empty value.
        For Each objControl In ctlPanel.Controls
            If Mid(objControl.Name, 1, 3) = "txt" Or Mid(objControl.Name, 1, 3) = "cbo" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
                objControl.Text = String.Empty
            ElseIf Mid(objControl.Name, 1, 3) = "num" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
                objControl.Text = CType(0, String)
            End If
        Next

        For Each objControl In grpCaGrp.Controls
            If Mid(objControl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
                objControl.Text = String.Empty
            End If
        Next

        For Each objControl In grpBasGrp.Controls
            If Mid(objControl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
                objControl.Text = String.Empty
            End If
        Next

        For Each objControl In grpPrxGrp.Controls
            If Mid(objControl.Name, 1, 3) = "num" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
                objControl.Text = CType(0, String)
            End If
        Next

        ' Each state that actually changes raises CheckBox_CheckedChanged, which calls
        ' LP_SetDisplayStatus.
        Me.chkBASFlg.Checked = False
        Me.chkCAFlg.Checked = False
        Me.chkPRXFlg.Checked = False

        ' The connection file was not loaded, or no type 2 row exists yet, so the connection
        ' address comes from the system CONIP setting instead.
        If intXML = -1 OrElse ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Select("CF011_DAT_KBN = '2'").GetLength(0) = 0 Then
            If ITZ99Z.p_ITZ09E.GetConfInfo("CONIP", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drWK) = True Then
                Me.txtConIp.Text = drWK(0).Item("VALUE")
                ' With exactly one row and no type 2 row, the row loop is skipped, so a lone type
                ' 0 or type 9 row is not copied into the form.
                If intXML = 1 Then
                    Exit Sub
                End If
            End If
        End If

        ' When intXML is -1 this gives -2, and the loop below does not run.
        intLOOPMAX = intXML - 1

        For ii As Integer = 0 To intLOOPMAX

            With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)

                ' Type 1 rows, and any type not listed, are ignored.
                Select Case .Rows(ii).Item("CF011_DAT_KBN")
                    Case Is = 0
                        ' A type 0 row for the chain carries the connection address plus the proxy
                        ' and log settings shared by every vendor.
                        If .Rows(ii).Item("CF011_SYA_CD") = ITZ99Z.p_strChainCD Then
                            txtConIp.Text = .Rows(ii).Item("CF011_CON_IP")
                            chkPRXFlg.Checked = .Rows(ii).Item("CF011_PRX_FLG")
                            If chkPRXFlg.Checked = True Then
                                CA1 = InStr(1, .Rows(ii).Item("CF011_PRX_IP"), ".") - 1
                                numPrxIp1.Text = Mid(.Rows(ii).Item("CF011_PRX_IP"), 1, CA1)
                                CA2 = InStr(1, .Rows(ii).Item("CF011_PRX_IP"), ".") + 1
                                CA1 = InStr(CA2, .Rows(ii).Item("CF011_PRX_IP"), ".") - CA2
                                numPrxIp2.Text = Mid(.Rows(ii).Item("CF011_PRX_IP"), CA2, CA1)
                                CA2 = InStr(CA2, .Rows(ii).Item("CF011_PRX_IP"), ".") + 1
                                CA1 = InStr(CA2, .Rows(ii).Item("CF011_PRX_IP"), ".") - CA2
                                numPrxIp3.Text = Mid(.Rows(ii).Item("CF011_PRX_IP"), CA2, CA1)
                                CA2 = InStr(CA2, .Rows(ii).Item("CF011_PRX_IP"), ".") + 1
                                ' For the last part, start 11 and length 12 - 11 + 2 = 3. Mid
                                ' stops at the end of the string, so the result is "10".
                                CA1 = Len(.Rows(ii).Item("CF011_PRX_IP")) - CA2 + 2
                                numPrxIp4.Text = Mid(.Rows(ii).Item("CF011_PRX_IP"), CA2, CA1)
                                numPrxPrt.Text = .Rows(ii).Item("CF011_PRX_PRT")
                            End If
                            numLogLvl.Text = .Rows(ii).Item("CF011_LOG_LVL")
                            txtLogpath.Text = .Rows(ii).Item("CF011_LOG_FILE")
                            ' A second type 0 row for the chain counts the same as a type 2 row
                            ' toward ending the loop.
                            intFND += 1
                            If intFND = 2 Then
                                Exit Sub
                            End If
                        End If
                    Case Is = 1

                    Case Is = 2
                        ' A type 2 row must match both the vendor and the chain. Otherwise it is
                        ' skipped and does not count.
                        If .Rows(ii).Item("CF011_TRI_CD") <> ITZ99Z.p_strVenderCD Or .Rows(ii).Item("CF011_SYA_CD") <> ITZ99Z.p_strChainCD Then Continue For
                        ' An address already set from a type 0 row or from CONIP takes precedence
                        ' over the type 2 row's address.
                        If txtConIp.Text = String.Empty Then txtConIp.Text = .Rows(ii).Item("CF011_CON_IP")
                        Me.txtUId.Text = .Rows(ii).Item("CF011_UID")
                        Me.txtMID.Text = .Rows(ii).Item("CF011_MID")
                        Me.txtYID.Text = .Rows(ii).Item("CF011_YID")
                        Me.txtPswd.Text = .Rows(ii).Item("CF011_PSWD")
                        ' An empty stored delimiter is shown as 区切無, the reverse of the mapping in
                        ' LP_DataSaveProc.
                        Me.cboDelimit.Text = IIf(.Rows(ii).Item("CF011_DELIMIT") = String.Empty, "区切無", .Rows(ii).Item("CF011_DELIMIT"))
                        ' Selects each item in turn and stops when the text before ":", trimmed,
                        ' equals the stored code. An empty code matches the blank item 0. With no
                        ' match, the last item stays selected.
                        For jj As Integer = 0 To cboGetEncodNM.Items.Count - 1
                            Me.cboGetEncodNM.SelectedIndex = jj
                            strIP = cboGetEncodNM.Text.Split(CType(":", Char))(0)
                            If Trim(strIP) = .Rows(ii).Item("CF011_ENCOD") Then
                                Exit For
                            End If
                        Next
                        Me.chkCAFlg.Checked = .Rows(ii).Item("CF011_CA_FLG")
                        Me.txtCaPath.Text = .Rows(ii).Item("CF011_CA_PATH")
                        Me.txtCaName.Text = .Rows(ii).Item("CF011_CA_NAME")
                        Me.txtCaPwd.Text = .Rows(ii).Item("CF011_CA_PWD")
                        Me.chkBASFlg.Checked = .Rows(ii).Item("CF011_BAS_FLG")
                        Me.txtBasUid.Text = .Rows(ii).Item("CF011_BAS_UID")
                        Me.txtBasPwd.Text = .Rows(ii).Item("CF011_BAS_PWD")
                        intFND += 1
                        If intFND = 2 Then
                            Exit Sub
                        End If

                    ' A type 9 row for the chain fills every field as a default. It does not count
                    ' toward intFND, so rows read after it overwrite it, and it overwrites rows
                    ' read before it.
                    Case Is = 9
                        If .Rows(ii).Item("CF011_SYA_CD") <> ITZ99Z.p_strChainCD Then Continue For
                        If .Rows(ii).Item("CF011_SYA_CD") = ITZ99Z.p_strChainCD Then
                            ' An empty proxy address leaves the four parts at the "0" set by the
                            ' reset above.
                            If .Rows(ii).Item("CF011_PRX_IP") <> String.Empty Then
                                CA1 = InStr(1, .Rows(ii).Item("CF011_PRX_IP"), ".") - 1
                                numPrxIp1.Text = Mid(.Rows(ii).Item("CF011_PRX_IP"), 1, CA1)
                                CA2 = InStr(1, .Rows(ii).Item("CF011_PRX_IP"), ".") + 1
                                CA1 = InStr(CA2, .Rows(ii).Item("CF011_PRX_IP"), ".") - CA2
                                numPrxIp2.Text = Mid(.Rows(ii).Item("CF011_PRX_IP"), CA2, CA1)
                                CA2 = InStr(CA2, .Rows(ii).Item("CF011_PRX_IP"), ".") + 1
                                CA1 = InStr(CA2, .Rows(ii).Item("CF011_PRX_IP"), ".") - CA2
                                numPrxIp3.Text = Mid(.Rows(ii).Item("CF011_PRX_IP"), CA2, CA1)
                                CA2 = InStr(CA2, .Rows(ii).Item("CF011_PRX_IP"), ".") + 1
                                CA1 = Len(.Rows(ii).Item("CF011_PRX_IP")) - CA2 + 2
                                numPrxIp4.Text = Mid(.Rows(ii).Item("CF011_PRX_IP"), CA2, CA1)
                            End If
                            ' The port, log and ID fields are copied even when the proxy address
                            ' is empty.
                            numPrxPrt.Text = .Rows(ii).Item("CF011_PRX_PRT")
                            numLogLvl.Text = .Rows(ii).Item("CF011_LOG_LVL")
                            txtLogpath.Text = .Rows(ii).Item("CF011_LOG_FILE")
                            txtUId.Text = .Rows(ii).Item("CF011_UID")
                            Me.txtMID.Text = .Rows(ii).Item("CF011_MID")
                            Me.txtYID.Text = .Rows(ii).Item("CF011_YID")
                            Me.txtPswd.Text = .Rows(ii).Item("CF011_PSWD")
                            ' Type 9 rows carry no delimiter, so 区切無 is always shown.
                            Me.cboDelimit.Text = "区切無"
                            For jj As Integer = 0 To cboGetEncodNM.Items.Count - 1
                                Me.cboGetEncodNM.SelectedIndex = jj
                                strIP = cboGetEncodNM.Text.Split(CType(":", Char))(0)
                                If Trim(strIP) = .Rows(ii).Item("CF011_ENCOD") Then
                                    Exit For
                                End If
                            Next
                            Me.chkCAFlg.Checked = .Rows(ii).Item("CF011_CA_FLG")
                            Me.txtCaPath.Text = .Rows(ii).Item("CF011_CA_PATH")
                            Me.txtCaName.Text = .Rows(ii).Item("CF011_CA_NAME")
                            Me.txtCaPwd.Text = .Rows(ii).Item("CF011_CA_PWD")
                            Me.chkBASFlg.Checked = .Rows(ii).Item("CF011_BAS_FLG")
                            Me.txtBasUid.Text = .Rows(ii).Item("CF011_BAS_UID")
                            Me.txtBasPwd.Text = .Rows(ii).Item("CF011_BAS_PWD")
                        End If
                End Select

            End With

        Next

    End Sub
#End Region

#Region "ＣＡ証明書映像設定処理"
    '-----------------------------------------------------------------------------
    '	機能		:	ＣＡ証明書映像制御処理			
    '	備考		:	
    '-----------------------------------------------------------------------------
    Private Sub LP_SetDisplayStatus()

        'チェックボックス保管後の表示制御処理
        grpBasGrp.Enabled = chkBASFlg.Checked

        ' Disabling a group keeps its values. LP_DataSaveProc blanks them only when the flag is
        ' off at save time.
        grpCaGrp.Enabled = chkCAFlg.Checked

        grpPrxGrp.Enabled = chkPRXFlg.Checked

        If chkCAFlg.Checked = True Then
            Me.lblCaFlg2.Text = "使用する"
        Else
            Me.lblCaFlg2.Text = "使用しない"
            ' Error marks on a group that is being disabled are cleared, so a failed check cannot
            ' leave marks the user can no longer reach.
            For Each objControl As Control In grpCaGrp.Controls
                If Mid(objControl.Name, 1, 3) = "txt" Then
                    ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
                End If
            Next
        End If

        If chkPRXFlg.Checked = True Then
            Me.lblPrxFlg2.Text = "使用する"
        Else
            Me.lblPrxFlg2.Text = "使用しない"
            For Each objControl As Control In grpPrxGrp.Controls
                If Mid(objControl.Name, 1, 3) = "num" Then
                    ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
                End If
            Next
        End If

        If chkBASFlg.Checked = True Then
            Me.lblBasFlg2.Text = "使用する"
        Else
            Me.lblBasFlg2.Text = "使用しない"
            ' These two controls are cleared directly rather than by a loop over grpBasGrp.
            ITZ99Z.p_ITZ09C.ReleaseCtlError(txtBasUid)
            ITZ99Z.p_ITZ09C.ReleaseCtlError(txtBasPwd)
        End If

    End Sub
#End Region

#Region "チェックボックス変更時処理"
    '-----------------------------------------------------------------------------
    '	機能		:	チェックボックス変更時処理
    '	機能説明	:	
    '	備考		:	
    '-----------------------------------------------------------------------------
    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    chkCAFlg.CheckedChanged, chkPRXFlg.CheckedChanged, chkBASFlg.CheckedChanged
        ' One handler serves all three flags and refreshes every group, not just the one whose box
        ' changed.
        LP_SetDisplayStatus()
    End Sub
#End Region

#Region "保管処理"
    '-----------------------------------------------------------------------------
    '	機能		:	明細内容を保存する
    '	返り値		:	True = 保存成功,False = 保存失敗
    '	機能説明	:	
    '	備考		:	
    '-----------------------------------------------------------------------------
    Private Function LP_DataSaveProc() As Boolean

        Dim drWK As DataRow
        Dim dtMain As DataTable
        ' Bit 1 is set when a type 0 row is rewritten and bit 2 when a type 2 row is rewritten.
        ' Once both are set (value 3) the loop stops early.
        Dim intUPD As Integer = 0

        With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
            ' Only the rows counted at load are visited, so rows added in this session are not
            ' revisited.
            For ii As Integer = 0 To intXML - 1
                Select Case .Rows(ii).Item("CF011_DAT_KBN")
                    Case Is = 0
                        ' A type 0 row matching the chain gets the shared settings. Its ID, CA and
                        ' BASIC columns are blanked, because those belong in the vendor's type 2
                        ' row.
                        If .Rows(ii).Item("CF011_SYA_CD") <> ITZ99Z.p_strChainCD Then Continue For
                        .Rows(ii).Item("CF011_CON_IP") = txtConIp.Text
                        .Rows(ii).Item("CF011_DAT_KBN") = "0"
                        .Rows(ii).Item("CF011_SYA_CD") = ITZ99Z.p_strChainCD
                        .Rows(ii).Item("CF011_TRI_CD") = String.Empty
                        .Rows(ii).Item("CF011_CON_IP") = txtConIp.Text
                        ' Booleans are stored as "TRUE" or "FALSE".
                        .Rows(ii).Item("CF011_PRX_FLG") = chkPRXFlg.Checked.ToString.ToUpper
                        If chkPRXFlg.Checked = True Then
                            .Rows(ii).Item("CF011_PRX_IP") = numPrxIp1.Text & "." & numPrxIp2.Text & "." & numPrxIp3.Text & "." & numPrxIp4.Text
                            .Rows(ii).Item("CF011_PRX_PRT") = numPrxPrt.Text
                        Else
                            .Rows(ii).Item("CF011_PRX_IP") = String.Empty
                            .Rows(ii).Item("CF011_PRX_PRT") = String.Empty
                        End If
                        .Rows(ii).Item("CF011_LOG_LVL") = numLogLvl.Text
                        .Rows(ii).Item("CF011_LOG_FILE") = txtLogpath.Text
                        .Rows(ii).Item("CF011_UID") = String.Empty
                        .Rows(ii).Item("CF011_CA_PATH") = String.Empty
                        .Rows(ii).Item("CF011_CA_NAME") = String.Empty
                        .Rows(ii).Item("CF011_CA_PWD") = String.Empty
                        .Rows(ii).Item("CF011_CA_FLG") = String.Empty
                        .Rows(ii).Item("CF011_BAS_FLG") = String.Empty
                        .Rows(ii).Item("CF011_BAS_UID") = String.Empty
                        .Rows(ii).Item("CF011_BAS_PWD") = String.Empty
                        ' Every type 0 row for the chain is rewritten, but the bit is only set
                        ' once.
                        intUPD = intUPD Or 1
                        If intUPD = 3 Then Exit For
                    Case Is = 1

                    Case Is = 2
                        ' Uses the same vendor and chain match as LP_InitForm, so the row that was
                        ' loaded is the row that is updated.
                        If .Rows(ii).Item("CF011_TRI_CD") <> ITZ99Z.p_strVenderCD Or .Rows(ii).Item("CF011_SYA_CD") <> ITZ99Z.p_strChainCD Then Continue For
                        ' The connection address and log file are not written to an existing type
                        ' 2 row.
                        .Rows(ii).Item("CF011_LOG_LVL") = numLogLvl.ValueText
                        .Rows(ii).Item("CF011_PRX_FLG") = chkPRXFlg.Checked.ToString.ToUpper
                        If chkPRXFlg.Checked = True Then
                            .Rows(ii).Item("CF011_PRX_IP") = numPrxIp1.ValueText & "." & numPrxIp2.ValueText & "." & numPrxIp3.ValueText & "." & numPrxIp4.ValueText
                            .Rows(ii).Item("CF011_PRX_PRT") = numPrxPrt.ValueText
                        Else
                            .Rows(ii).Item("CF011_PRX_IP") = String.Empty
                            .Rows(ii).Item("CF011_PRX_PRT") = String.Empty
                        End If
                        .Rows(ii).Item("CF011_UID") = txtUId.Text
                        .Rows(ii).Item("CF011_MID") = txtMID.Text
                        .Rows(ii).Item("CF011_YID") = txtYID.Text
                        .Rows(ii).Item("CF011_PSWD") = txtPswd.Text
                        ' 区切無 is stored as an empty delimiter.
                        .Rows(ii).Item("CF011_DELIMIT") = IIf(cboDelimit.Text = "区切無", String.Empty, cboDelimit.Text)
                        ' Stores only the code before ":". With the blank item selected this is an
                        ' empty string.
                        .Rows(ii).Item("CF011_ENCOD") = Trim(cboGetEncodNM.Text.Split(CType(":", Char))(0))
                        .Rows(ii).Item("CF011_CA_FLG") = chkCAFlg.Checked.ToString.ToUpper
                        If chkCAFlg.Checked = True Then
                            .Rows(ii).Item("CF011_CA_PATH") = txtCaPath.Text
                            .Rows(ii).Item("CF011_CA_NAME") = txtCaName.Text
                            .Rows(ii).Item("CF011_CA_PWD") = txtCaPwd.Text
                        Else
                            .Rows(ii).Item("CF011_CA_PATH") = String.Empty
                            .Rows(ii).Item("CF011_CA_NAME") = String.Empty
                            .Rows(ii).Item("CF011_CA_PWD") = String.Empty
                        End If

                        .Rows(ii).Item("CF011_BAS_FLG") = chkBASFlg.Checked.ToString.ToUpper
                        If chkBASFlg.Checked = True Then
                            .Rows(ii).Item("CF011_BAS_UID") = txtBasUid.Text
                            .Rows(ii).Item("CF011_BAS_PWD") = txtBasPwd.Text
                        Else
                            .Rows(ii).Item("CF011_BAS_UID") = String.Empty
                            .Rows(ii).Item("CF011_BAS_PWD") = String.Empty
                        End If

                        intUPD = intUPD Or 2
                        If intUPD = 3 Then Exit For
                    ' Type 9 default rows are never changed here.
                    Case Is = 9

                End Select
            Next

        End With

        dtMain = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)

        ' A new type 2 row is appended when no type 2 row was updated above.
        If (intUPD And 2) = 0 Then
            ' Only a type 2 row is ever added. When no type 0 row exists for the chain, the
            ' address, proxy and log settings are kept only in this new row.
            drWK = dtMain.NewRow()

            drWK("CF011_CON_IP") = txtConIp.Text
            ' The type is stored as text, matching the "CF011_DAT_KBN = '2'" filter in
            ' LP_InitForm.
            drWK("CF011_DAT_KBN") = "2"
            drWK("CF011_SYA_CD") = ITZ99Z.p_strChainCD
            drWK("CF011_TRI_CD") = ITZ99Z.p_strVenderCD
            drWK("CF011_PRX_FLG") = chkPRXFlg.Checked.ToString.ToUpper
            If chkPRXFlg.Checked = True Then
                drWK("CF011_PRX_IP") = numPrxIp1.Text & "." & numPrxIp2.Text & "." & numPrxIp3.Text & "." & numPrxIp4.Text
                drWK("CF011_PRX_PRT") = numPrxPrt.Text
            Else
                drWK("CF011_PRX_IP") = String.Empty
                drWK("CF011_PRX_PRT") = String.Empty
            End If
            drWK("CF011_LOG_LVL") = numLogLvl.Text
            drWK("CF011_LOG_FILE") = txtLogpath.Text
            drWK("CF011_UID") = txtUId.Text
            drWK("CF011_MID") = txtMID.Text
            drWK("CF011_YID") = txtYID.Text
            drWK("CF011_PSWD") = txtPswd.Text
            drWK("CF011_DELIMIT") = IIf(cboDelimit.Text = "区切無", String.Empty, cboDelimit.Text)
            drWK("CF011_ENCOD") = Trim(cboGetEncodNM.Text.Split(CType(":", Char))(0))
            drWK("CF011_CA_FLG") = chkCAFlg.Checked.ToString.ToUpper
            If chkCAFlg.Checked = True Then
                drWK("CF011_CA_PATH") = txtCaPath.Text
                drWK("CF011_CA_NAME") = txtCaName.Text
                drWK("CF011_CA_PWD") = txtCaPwd.Text
            Else
                drWK("CF011_CA_PATH") = String.Empty
                drWK("CF011_CA_NAME") = String.Empty
                drWK("CF011_CA_PWD") = String.Empty
            End If
            drWK("CF011_BAS_FLG") = chkBASFlg.Checked
            If chkBASFlg.Checked = True Then
                drWK("CF011_BAS_UID") = txtBasUid.Text
                drWK("CF011_BAS_PWD") = txtBasPwd.Text
            Else
                drWK("CF011_BAS_UID") = String.Empty
                drWK("CF011_BAS_PWD") = String.Empty
            End If

            '更新データセットに設定
            dtMain.Rows.Add(drWK)

        End If

        ' Commits the edited rows and the appended row in the table before PutConfFile is called
        ' for CFHTTPS.
        dtMain.AcceptChanges()
        ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)
        ' The table is released right after being written, so anything that reads it again, such
        ' as btnFILE_Click, must call GetConfFile first.
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        ' Always returns True, and neither caller checks the result.
        Return True

    End Function
#End Region

#Region "ラベルのリンク処理"
    '-----------------------------------------------------------------------------
    '	機能		:	参照リンククリック時の処理
    '	機能説明	:	
    '	備考		:	
    '-----------------------------------------------------------------------------
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkCaPath.Click, lnkCaName.Click, lnkLogpath.Click

        Dim drWK() As DataRow
        Dim strPath As String

        With ITZ99Z.p_ITZ09E
            ' The dialog starts in the system WKPATH folder, or in c:\ when that setting is
            ' missing.
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), drWK) = True Then
                strPath = drWK(0).Item("VALUE")
            Else
                strPath = "c:\"
            End If
        End With

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strPath, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' Index 2 selects "すべてのファイル", so all files are listed by default.
        ctlDlg.FilterIndex = 2
        ' The current directory is restored after the dialog closes, so other relative paths are
        ' unaffected.
        ctlDlg.RestoreDirectory = True

        ' The name is read late-bound from the clicked link label.
        Select Case sender.name
            Case "lnkCaPath"
                ' The folder chooser's strDir is copied into txtCaPath after the dialog closes,
                ' whatever the user chose.
                Dim frmBrowse As ClsITZ015 = New ClsITZ015
                frmBrowse.ShowDialog()

                If sender.name = "lnkCaPath" Then
                    txtCaPath.Text = frmBrowse.strDir
                Else
                    txtLogpath.Text = frmBrowse.strDir
                End If

                frmBrowse.Dispose()

            Case "lnkCaName", "lnkLogpath"
                If ctlDlg.ShowDialog = DialogResult.OK Then
                    Select Case sender.name
                        Case "lnkCaPath"
                        Case "lnkCaName"
                            ' Keeps only the file name. "C:\certs\ca.pfx" has its last "\" at 9,
                            ' so Mid from 10 gives "ca.pfx", and txtCaPath supplies the folder.
                            txtCaName.Text = Mid(ctlDlg.FileName, InStrRev(ctlDlg.FileName, "\") + 1)
                        Case "lnkLogpath"
                            ' The log path keeps the full file name.
                            txtLogpath.Text = ctlDlg.FileName
                    End Select
                End If

            Case Else

        End Select

    End Sub
#End Region

#Region "データチェック処理"
    '-----------------------------------------------------------------------------
    '	機能		:	保存ボタン押下時の処理
    '	返り値		:	True=正常,False=異常
    '	機能説明	:	
    '	備考		:	
    '-----------------------------------------------------------------------------
    Private Function LP_DataCheckProc() As Boolean

        Dim c_Disp As String
        Dim objControl As Control
        Dim objMsgCol As Collection
        Dim bteFILE() As Byte
        Dim bteEncode() As Byte

        ' Each failing control gets its message in Tag and is added here. SetCtlError then marks
        ' them all at once.
        objMsgCol = New Collection

        ' Marks left by an earlier check are cleared before anything is checked again.
        For Each objControl In grpPrxGrp.Controls
            If Mid(objControl.Name, 1, 3) = "txt" Or Mid(objControl.Name, 1, 3) = "num" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
            End If
        Next
        For Each objControl In ctlPanel.Controls
            If Mid(objControl.Name, 1, 3) = "txt" Or Mid(objControl.Name, 1, 3) = "num" Or _
            Mid(objControl.Name, 1, 3) = "cbo" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objControl)
            End If
        Next
        ' These controls are cleared one by one; the loops above cover only grpPrxGrp and
        ' ctlPanel.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtUId)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtCaName)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtCaPath)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtCaPwd)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtBasUid)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtBasPwd)


        ' Trim makes a value of only spaces count as empty.
        If Trim(txtUId.Text) = String.Empty Then
            txtUId.Tag = "ユーザーIDを入力して下さい"
            objMsgCol.Add(txtUId)
        End If

        If Trim(txtYID.Text) = String.Empty Then
            txtYID.Tag = "相手企業コードを入力して下さい"
            objMsgCol.Add(txtYID)
        End If

        If Trim(txtMID.Text) = String.Empty Then
            txtMID.Tag = "自社企業コードを入力して下さい"
            objMsgCol.Add(txtMID)
        End If

        If Trim(txtPswd.Text) = String.Empty Then
            txtPswd.Tag = "開局パスワードを入力して下さい"
            objMsgCol.Add(txtPswd)
        End If

        ' The delimiter must equal strLINECHK, with 区切無 meaning empty. If IDTLINE is empty, only
        ' 区切無 passes, and the message then names 区切無.
        If strLINECHK <> IIf(cboDelimit.Text = "区切無", String.Empty, cboDelimit.Text) Then
            cboDelimit.Tag = "複数データ受信時の区切記号に""" & IIf(strLINECHK = String.Empty, "区切無", strLINECHK) & """を指定して下さい"
            objMsgCol.Add(cboDelimit)
        End If

        ' Covers both the blank item 0 and no selection at all (-1).
        If cboGetEncodNM.SelectedIndex <= 0 Then
            cboGetEncodNM.Tag = "データ部文字コードを入力して下さい"
            objMsgCol.Add(cboGetEncodNM)
        End If

        ' Index 1 is the custom encoding. It passes only when CustomEncode, given
        ' XMLPath\ChainID\ITCTENCD.xml and a tab encoded as Shift_JIS, returns True.
        If cboGetEncodNM.SelectedIndex = 1 Then
            c_Disp = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
            c_Disp = ITZ99Z.Combine(c_Disp, c_XmlEncod)

            bteFILE = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(vbTab)

            If ITZ99Z.p_HTTPLIB.CustomEncode(c_Disp, bteFILE, "DEFAULT", _
            bteEncode, "CUSTOM", True) = False Then

                cboGetEncodNM.Tag = "カスタム変換はサポートされていません。"
                objMsgCol.Add(cboGetEncodNM)

            End If
        ElseIf cboGetEncodNM.SelectedIndex > 1 Then
            Try
                ' The text before ":" must parse as a code page number that the runtime supports.
                ' A parse failure and an unsupported code page both land in the Catch.
                System.Text.Encoding.GetEncoding(CType(Trim(cboGetEncodNM.Text.Split(CType(":", Char))(0)), Integer)).GetBytes(vbTab)
            Catch
                cboGetEncodNM.Tag = "指定されたコードページはサポートされていません。"
                objMsgCol.Add(cboGetEncodNM)
            End Try

        End If

        ' Built before the flags are checked, and used only for the file-existence test.
        c_Disp = ITZ99Z.Combine(Trim(txtCaPath.Text), Trim(txtCaName.Text))

        ' Select Case True runs only the first true case. When CA is checked, the BASIC fields are
        ' not checked here, but the flag rule at the end still rejects both being checked.
        Select Case True
            Case chkCAFlg.Checked
                If ITZ99Z.p_ITZ09C.TextInputCheck(txtCaPath) = False Then
                    txtCaPath.Tag = "CA証明書パスを入力して下さい"
                    objMsgCol.Add(txtCaPath)
                Else
                    ' The folder must exist on this machine at check time.
                    If Directory.Exists(txtCaPath.Text) = False Then
                        txtCaPath.Tag = "入力されたパスは実在しません"
                        objMsgCol.Add(txtCaPath)
                    End If
                End If
                If ITZ99Z.p_ITZ09C.TextInputCheck(txtCaName) = False Then
                    txtCaName.Tag = "ファイル名を入力して下さい"
                    objMsgCol.Add(txtCaName)
                Else
                    ' Checks the combined folder and file name, so a name that exists only in
                    ' another folder fails.
                    Dim fileActual As New FileInfo(c_Disp)
                    If fileActual.Exists = False Then
                        txtCaName.Tag = "入力されたファイルは存在しません"
                        objMsgCol.Add(txtCaName)
                    End If
                End If
                If ITZ99Z.p_ITZ09C.TextInputCheck(txtCaPwd) = False Then
                    txtCaPwd.Tag = "パスワードを入力して下さい"
                    objMsgCol.Add(txtCaPwd)
                End If

            Case chkBASFlg.Checked
                If ITZ99Z.p_ITZ09C.TextInputCheck(txtBasUid) = False Then
                    txtBasUid.Tag = "BASIC認証ユーザーIDを入力して下さい"
                    objMsgCol.Add(txtBasUid)
                End If

                If ITZ99Z.p_ITZ09C.TextInputCheck(txtBasPwd) = False Then
                    txtBasPwd.Tag = "BASIC認証パスワードを入力して下さい"
                    objMsgCol.Add(txtBasPwd)
                End If

        End Select

        If chkPRXFlg.Checked = True Then
            ' Each octet must be filled in and lie between 0 and 255 inclusive.
            If ITZ99Z.p_ITZ09C.TextInputCheck(numPrxIp1) = False Or numPrxIp1.ValueText < CType(0, Decimal) Or numPrxIp1.ValueText > CType(255, Decimal) Then
                numPrxIp1.Tag = "プロキシサーバーには0より大きく255以下を入力してください"
                objMsgCol.Add(numPrxIp1)
            End If
            If ITZ99Z.p_ITZ09C.TextInputCheck(numPrxIp2) = False Or numPrxIp2.ValueText < CType(0, Decimal) Or numPrxIp2.ValueText > CType(255, Decimal) Then
                numPrxIp2.Tag = "プロキシサーバーには0より大きく255以下を入力してください"
                objMsgCol.Add(numPrxIp2)
            End If
            If ITZ99Z.p_ITZ09C.TextInputCheck(numPrxIp3) = False Or numPrxIp3.ValueText < CType(0, Decimal) Or numPrxIp3.ValueText > CType(255, Decimal) Then
                numPrxIp3.Tag = "プロキシサーバーには0より大きく255以下を入力してください"
                objMsgCol.Add(numPrxIp3)
            End If
            If ITZ99Z.p_ITZ09C.TextInputCheck(numPrxIp4) = False Or numPrxIp4.ValueText < CType(0, Decimal) Or numPrxIp4.ValueText > CType(255, Decimal) Then
                numPrxIp4.Tag = "プロキシサーバーには0より大きく255以下を入力してください"
                objMsgCol.Add(numPrxIp4)
            End If
            ' The port is only required to be filled in; no range is checked.
            If ITZ99Z.p_ITZ09C.TextInputCheck(numPrxPrt) = False Then
                numPrxPrt.Tag = "ポート番号を入力して下さい"
                objMsgCol.Add(numPrxPrt)
            End If
        End If

        ' Called even when the collection is empty.
        ITZ99Z.p_ITZ09C.SetCtlError(objMsgCol)

        If objMsgCol.Count = 0 Then
            ' Exactly one of CA and BASIC must be checked. The only exception is version "NSK",
            ' which also accepts neither being checked. Both checked always fails.
            If chkBASFlg.Checked = chkCAFlg.Checked Then
                If ITZ99Z.p_strVersion = "NSK" And chkBASFlg.Checked = False Then
                    Return True
                End If
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "CA証明書とBASIC認証どちらか一方を選択してください", Me.Text)
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If

    End Function
#End Region

#Region "接続先マスタメンテ用ツールバークリック処理"
    '-----------------------------------------------------------------------------
    '	機能		:	ツールバーボタンの押下処理
    '	引数		:	sender	:	押下されたボタンオブジェクト
    '				:	e		:	
    '	返り値		:	なし
    '	機能説明	:	押下されたツールバーの名前とボタン位置によって分岐する
    '	備考		:	
    '-----------------------------------------------------------------------------
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
     Handles ctlToolBar_Exit.ButtonClick, ctlToolBar.ButtonClick

        ' The exit toolbar closes the form. The main toolbar branches on the index of the pressed
        ' button.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0  'リセットボタン押下時

                        '画面初期設定
                        LP_InitForm()

                        ' Reloads the controls from the in-memory table as it was last loaded,
                        ' discarding edits.
                        LP_SetDisplayStatus()

                    Case 1 '確定ボタン押下時
                        ' Nothing is saved unless every check passes. Marks set by SetCtlError
                        ' stay visible when this returns.
                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        End If

                        If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", _
                        Me.Text) = MsgBoxResult.Yes Then
                            ' Only a Yes answer saves. The form then closes without checking the
                            ' result.
                            LP_DataSaveProc()
                            Me.Close()
                        End If
                End Select
            End Select

    End Sub
#End Region

#Region "ファイル情報設定"
    '-----------------------------------------------------------------------------
    '	機能		:	ファイル情報設定
    '	備考		:	
    '-----------------------------------------------------------------------------
    Private Sub btnFILE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnFILE.Click

        ' Saves without asking for confirmation, because ClsITF019 is opened against the saved
        ' settings.
        If LP_DataCheckProc() = False Then
            Exit Sub
        End If

        LP_DataSaveProc()

        ' ClsITF019 receives the shared ITZ99Z and ITF099 and the value 1, and runs modally before
        ' this form continues.
        Dim FRM As Form = New ClsITF019(ITZ99Z, ITF099, 1)
        FRM.ShowDialog()
        FRM.Dispose()

        ' LP_DataSaveProc released the table, so it is reloaded and intXML recounted, including
        ' any appended row. If the reload fails, intXML keeps its previous value.
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlNM) = True Then
            intXML = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Count
        End If

    End Sub
#End Region

#Region "フォームの描画イベント"
    '-----------------------------------------------------------------------------
    '	機能		:	描画処理
    '	機能説明	:	
    '	備考		:	
    '-----------------------------------------------------------------------------
    Private Sub ctlPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ctlPanel.Paint

    End Sub
#End Region

#Region "フォームのcboDelimitイベント"
    '-----------------------------------------------------------------------------
    '	機能		:	フォームのcboDelimitイベント
    '	機能説明	:	
    '	備考		:	
    '-----------------------------------------------------------------------------
    Private Sub cboDelimit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDelimit.SelectedIndexChanged
    End Sub
#End Region

End Class
