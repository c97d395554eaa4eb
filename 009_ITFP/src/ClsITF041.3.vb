' Drives a settings screen that edits one record-layout configuration XML per data kind and
' format. In the key stage the user picks receive, send/receive or purchase data (or, in
' multi-data mode, a configured kind from a combo), fixed-length or CSV, and the processing
' option. In the data stage the user edits identifiers, usage flags, mixed/multi flags and record
' lengths. The shared flag FLG_CTL ("KEY" or "DATA") decides which group is enabled; toolbar
' clicks switch it and then call LP_SetDisplayStatus. LP_DataReadProc derives the XML name into
' strXmlNM and loads the file, then LP_DispSetProc reads every value from the loaded table of that
' same name. The loaded XML is dropped again on back, save and close, and opening and closing each
' write an operation history entry.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports ADODB
Imports ITBP.ZCM
Imports ITBP.CBC
Imports ITFP.SFC
Imports ITFP.ZFXC00

Partial Public Class ClsITF041
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the form loads. It reads the MULTIDATA switch, fills the per-record-type constant
    ''' tables and applies the configured form and control properties. It then puts the screen into
    ''' key mode and, in multi-data mode, replaces the kind radio buttons with a combo.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim strkubun As String
        Dim intRowCnt As Integer
        Dim strWriteData As String
        Dim drDR() As DataRow = Nothing
        Dim rtn As Integer
        Dim clsConf As ITZP.ClsITZ09E


        ' Single-data mode is the default. Only the first system-config row with KUBUN MULTIDATA
        ' is examined, and only a VALUE of exactly "TRUE" switches the mode on; the comparison is
        ' case-sensitive, so blank, "true" or "YES" all leave it off.
        pr_blnMultiData = False

        clsConf = ITZ99Z.p_ITZ09E
        drDR = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select("KUBUN='MULTIDATA'")
        If drDR.Length > 0 Then
            strkubun = drDR(0)("VALUE")
            '値が無い時
            If Trim(strkubun) = String.Empty Then
            Else
                If strkubun = "TRUE" Then
                    pr_blnMultiData = True
                End If
            End If
        End If
        clsConf = Nothing

        '配列にファイルのタイプをセットする
        'ﾌｧｲﾙ区分'RCV:受信データ　SND:送受信データ  BUY:仕入データ
        strFH(1) = c_RCV_FIX_FH
        strFH(3) = c_SND_FIX_FH
        strFH(5) = c_BUY_FIX_FH

        ' All these tables share one index scheme: odd slots 1, 3 and 5 hold fixed-length receive,
        ' send and purchase, and 7 and 9 hold the _IN variants of receive and send. Purchase has
        ' no _IN variant.
        strFH(7) = c_RCV_FIX_FH_IN
        strFH(9) = c_SND_FIX_FH_IN

        strDH(1) = c_RCV_FIX_DH
        strDH(3) = c_SND_FIX_DH
        strDH(5) = c_BUY_FIX_DH

        strDH(7) = c_RCV_FIX_DH_IN
        strDH(9) = c_SND_FIX_DH_IN

        strHO(1) = c_RCV_FIX_HO
        strHO(3) = c_SND_FIX_HO
        strHO(5) = c_BUY_FIX_HO

        strHO(7) = c_RCV_FIX_HO_IN
        strHO(9) = c_SND_FIX_HO_IN

        ' Only the DM table fills the even slots 2, 4, 6, 8 and 10 with the CSV variant of the
        ' slot before it. This matches the display logic below, where DM is the only record type
        ' still used for CSV layouts.
        strDM(1) = c_RCV_FIX_DM
        strDM(2) = c_RCV_CSV_DM
        strDM(3) = c_SND_FIX_DM
        strDM(4) = c_SND_CSV_DM
        strDM(5) = c_BUY_FIX_DM
        strDM(6) = c_BUY_CSV_DM
        strDM(7) = c_RCV_FIX_DM_IN
        strDM(8) = c_RCV_CSV_DM_IN
        strDM(9) = c_SND_FIX_DM_IN
        strDM(10) = c_SND_CSV_DM_IN

        strMO(1) = c_RCV_FIX_MO
        strMO(3) = c_SND_FIX_MO
        strMO(5) = c_BUY_FIX_MO

        strMO(7) = c_RCV_FIX_MO_IN
        strMO(9) = c_SND_FIX_MO_IN

        strDT(1) = c_RCV_FIX_DT
        strDT(3) = c_SND_FIX_DT
        strDT(5) = c_BUY_FIX_DT

        strDT(7) = c_RCV_FIX_DT_IN
        strDT(9) = c_SND_FIX_DT_IN

        strFT(1) = c_RCV_FIX_FT
        strFT(3) = c_SND_FIX_FT
        strFT(5) = c_BUY_FIX_FT

        strFT(7) = c_RCV_FIX_FT_IN
        strFT(9) = c_SND_FIX_FT_IN

        '項目属性の取得
        With ITZ99Z.p_ITZ09E
            'フォームプロパティのセット
            If .GetConfFile("ITFP", "ITF04", "CLSITF041") = False Then
                ' If the screen's own configuration cannot be loaded, loading stops here. The
                ' key-mode setup, the data-kind combo and the start history entry below are then
                ' all skipped.
                Exit Sub
            Else
                Call .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("CLSITF041"))
            End If

            ' コントロールプロパティのセット
            Call .SetCtlProp(Me.Name, rdoBuy, .p_dsModConf.Tables("CLSITF041"))
            Call .SetCtlProp(Me.Name, grpSyori, .p_dsModConf.Tables("CLSITF041"))
        End With

        'ステータスの初期化
        FLG_CTL = "KEY"
        ' Mode 0 also resets the kind, format and processing radio buttons. With FLG_CTL at "KEY",
        ' LP_SetDisplayStatus only enables the key group and returns before any format-dependent
        ' step.
        Call LP_InitForm(0)
        Call LP_SetDisplayStatus()

        ' In multi-data mode the kind comes from the combo instead of the three radio buttons.
        ' rdoRcv is still checked by LP_InitForm(0), but LP_DataReadProc overwrites the XML name
        ' it would give.
        If pr_blnMultiData Then
            rdoBuy.Visible = False
            rdoSnd.Visible = False
            rdoRcv.Visible = False

            CboDataKind.Visible = True

            With ITZ99Z.p_ITZ09E

                CboDataKind.Items.Clear()
                ' Each DATAKIND/NAME row of the screen configuration becomes one item
                ' "Value:Key1", for example Value "Orders" and Key1 "07" give "Orders:07".
                ' LP_DataReadProc splits on the colon and uses the second part as the file id, so
                ' a colon inside Value would push Key1 out of that position.
                drDR = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF041").Select("KUBUN = 'DATAKIND' and Key2 = 'NAME'")

                For intRowCnt = drDR.GetLowerBound(0) To drDR.GetUpperBound(0)
                    strWriteData = drDR(intRowCnt)("Value")
                    strWriteData &= ":"
                    strWriteData &= drDR(intRowCnt)("Key1")
                    CboDataKind.Items.Add(strWriteData)
                Next
            End With

            CboDataKind.Refresh()


            ' With no DATAKIND rows the combo stays empty and unselected. Listing then fails the
            ' split check in LP_DataReadProc and the screen returns to key mode.
            If CboDataKind.Items.Count > 0 Then
                CboDataKind.SelectedIndex = 0
            End If
        End If

        ' 処理履歴書込み
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                            ITZ99Z.p_strChainCD, _
                                            ITZ99Z.p_strChainNM, _
                                            ITZ99Z.p_strVenderCD, _
                                            ITZ99Z.p_strVenderNM, _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                            ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    ''' <summary>
    ''' Releases the screen configuration and the data XML last loaded under strXmlNM. It then logs
    ''' the end entry that pairs with the start entry written in OnLoad.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF04", "CLSITF041")
        ITZ99Z.p_ITZ09E.DropConfData("", "", strXmlNM) '内部用XML　別名でOPEN *RCV* *SND* *KSN*

        ' 処理履歴書込み
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                         ITZ99Z.p_strChainCD, _
                                         ITZ99Z.p_strChainNM, _
                                         ITZ99Z.p_strVenderCD, _
                                         ITZ99Z.p_strVenderNM, _
                                         ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                         ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Clears the data group for a fresh edit. Mode 0 (load, back and after save) also resets the
    ''' selection radios. Any other value, such as the 1 passed by LP_DataReadProc when the XML is
    ''' missing, keeps the user's kind and format choice and only clears the fields.
    ''' </summary>
    Private Sub LP_InitForm(ByVal intMode As Integer)

        Dim ctlCt As System.Windows.Forms.Control
        Dim chk As System.Windows.Forms.CheckBox

        If intMode = 0 Then
            '放棄時
            rdoRcv.Checked = True
            rdoCsv.Checked = True
            ' rdoIn is checked only when the processing group is visible. When the group is
            ' hidden, rdoIn stays unchecked, so LP_DataReadProc chooses the non-IN XML names for
            ' receive and send.
            If grpSyori.Visible = True Then
                rdoIn.Checked = True
            Else
                rdoIn.Checked = False '処理区分ラジオの全てが表示できない場合、基幹番号等の入力項目が手直しキーになることへの対応
            End If
        End If

        ' Only direct children of grpData are visited, and the kind of control is read from the
        ' three-letter name prefix. txt and cbo controls are emptied and num controls are set to
        ' 0, and each of these has its error mark released. Other prefixes, such as lnk, are left
        ' untouched.
        For Each ctlCt In grpData.Controls
            If Mid(ctlCt.Name, 1, 3) = "txt" Or Mid(ctlCt.Name, 1, 3) = "cbo" Then
                ctlCt.Text = ""
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlCt)
            ElseIf Mid(ctlCt.Name, 1, 3) = "num" Then
                ctlCt.Text = 0
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlCt)
            ElseIf Mid(ctlCt.Name, 1, 3) = "chk" Then
                chk = ctlCt

                'chk()ユーセッジの設定で値において"YES"又は"NO"を持つチェックボックス以外は
                'チェックボックスはデフォルトで有効にする。
                'チェックボックスの名称で判断する
                If Mid(ctlCt.Name, 6, 3) = "Usg" Then
                    chk.Checked = True
                Else
                    chk.Checked = False
                End If
            End If

        Next ctlCt

    End Sub

    ''' <summary>
    ''' Applies the enable state for FLG_CTL. "KEY" enables the key group and the selection buttons
    ''' and returns at once. "DATA" enables the data group, reset and save, then continues to the
    ''' format-dependent part below. Any other value changes nothing.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()

        Select Case FLG_CTL
            Case "KEY"
                grpKey.Enabled() = True
                grpData.Enabled() = False

                tbbExit.Enabled() = True
                tbbHome.Enabled() = True
                tbbItiran.Enabled() = True
                tbbReset.Enabled() = False
                tbbSave.Enabled() = False
                CboDataKind.Enabled() = True
                Exit Sub
            Case "DATA"
                grpKey.Enabled() = False
                grpData.Enabled() = True

                tbbExit.Enabled() = True
                tbbHome.Enabled() = True
                tbbItiran.Enabled() = False
                tbbReset.Enabled() = True
                tbbSave.Enabled() = True
                CboDataKind.Enabled() = False
            Case Else
                Exit Sub
        End Select


        ' A CSV layout uses only the DM record. All lengths, the DH identifier and its link, every
        ' mix flag, and the usage flags of the other record types are therefore disabled, and
        ' those usage flags are unchecked.
        If rdoCsv.Checked = True Then
            numKihonRLen.Enabled() = False
            numRLen.Enabled() = False
            numFHRLen.Enabled() = False
            numDHRLen.Enabled() = False
            numHORLen.Enabled() = False
            numDMRLen.Enabled() = False
            numMORLen.Enabled() = False
            numDTRLen.Enabled() = False
            numFTRLen.Enabled = False

            txtDHIdt.Enabled() = False
            lnkDHRecset.Enabled() = False

            chkFHMix.Enabled() = False
            chkDHMix.Enabled() = False
            chkHOMix.Enabled() = False
            chkDMMlt.Enabled() = False
            chkDMMix.Enabled() = False
            chkMOMix.Enabled() = False
            chkDTMix.Enabled() = False
            chkFTMix.Enabled = False

            chkDHUsg.Checked = False
            chkDTUsg.Checked = False
            chkDTUsg.Checked = False
            chkFHUsg.Checked = False
            chkFTUsg.Checked = False
            chkHOUsg.Checked = False
            chkMOUsg.Checked = False

            chkDHUsg.Enabled() = False
            chkDTUsg.Enabled() = False
            chkDTUsg.Enabled() = False
            chkFHUsg.Enabled() = False
            chkFTUsg.Enabled = False
            chkHOUsg.Enabled() = False
            chkMOUsg.Enabled() = False
        Else
            numKihonRLen.Enabled() = True
            numRLen.Enabled() = True
            cboLine.Enabled() = True
            numFHRLen.Enabled() = True
            numDHRLen.Enabled() = True
            numHORLen.Enabled() = True
            numDMRLen.Enabled() = True
            numMORLen.Enabled() = True
            numDTRLen.Enabled() = True
            numFTRLen.Enabled() = True

            chkFHMix.Enabled() = True
            chkDHMix.Enabled() = True
            chkHOMix.Enabled() = True
            chkDMMlt.Enabled() = True
            chkDMMix.Enabled() = True
            chkMOMix.Enabled() = True
            chkDTMix.Enabled() = True
            chkFTMix.Enabled = True
            chkDHUsg.Checked = True
            lnkDHRecset.Enabled() = True
            txtDHIdt.Enabled() = True
            chkDTUsg.Enabled() = True
            chkDTUsg.Enabled() = True
            chkFHUsg.Enabled() = True
            chkFTUsg.Enabled = True
            chkHOUsg.Enabled() = True
            chkMOUsg.Enabled() = True
        End If

        ' In both formats the DM usage flag is forced on, and both the DM and DH usage boxes are
        ' locked. On the list path LP_DataReadProc runs after this, so a DM USAGE of "NO" in the
        ' file, or a DH USAGE of "NO" in fixed mode, can still uncheck them.
        chkDMUsg.Checked = True

        chkDHUsg.Enabled() = False
        chkDMUsg.Enabled() = False

    End Sub

    ''' <summary>
    ''' One handler serves both toolbars, and the sender's name decides which one was clicked. For
    ''' the main toolbar, the clicked button's position selects the action, so reordering its
    ''' buttons changes which action runs.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Dim intIdx As Integer
        Dim ctlCt As System.Windows.Forms.Control

        '処理の振り分け
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                intIdx = ctlToolBar.Buttons.IndexOf(e.Button)

                Select Case intIdx
                    Case 0
                        ''戻る
                        Call ITZ99Z.p_ITZ09E.DropConfData("", "", strXmlNM) '内部用XML　別名でOPEN *RCV* *SND* *KSN*
                        ' Back drops the loaded data XML and returns to key mode with the
                        ' selection radios reset.
                        FLG_CTL = "KEY"
                        Call LP_InitForm(0)
                        Call LP_SetDisplayStatus()

                    Case 1
                        '一覧
                        FLG_CTL = "DATA"
                        ' The toolbar is disabled while the file is read and re-enabled on both
                        ' the failure and success paths. On failure, LP_DataReadProc has already
                        ' switched the screen back to key mode.
                        ctlToolBar.Enabled = False

                        Call LP_SetDisplayStatus()

                        If LP_DataReadProc() = False Then
                            ctlToolBar.Enabled = True
                            Exit Sub
                        End If
                        ctlToolBar.Enabled = True

                    Case 2
                        'リセット
                        For Each ctlCt In grpData.Controls
                            ' Only error marks are cleared here; field contents are restored by
                            ' the re-read below.
                            If Mid(ctlCt.Name, 1, 3) = "txt" Or Mid(ctlCt.Name, 1, 3) = "cbo" Then
                                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlCt)
                            ElseIf Mid(ctlCt.Name, 1, 3) = "num" Then
                                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlCt)
                            End If
                        Next ctlCt

                        ' The re-read does not clear the fields first. When the XML exists, only
                        ' values found in it are written back, and any field with no entry keeps
                        ' what was typed. When the XML is missing, LP_InitForm(1) clears every
                        ' field.
                        If LP_DataReadProc() = False Then
                            Exit Sub
                        End If
                    Case 3
                        '確定

                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        Else
                            ' Saving happens only when LP_DataCheckProc passes and the user
                            ' answers Yes. Answering No leaves the screen in data mode with the
                            ' edits intact. After saving, the data XML is dropped and the screen
                            ' returns to key mode.
                            If MsgBoxResult.Yes = ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", Me.Text) Then
                                '処理
                                Call LP_DataSaveProc()

                                ITZ99Z.p_ITZ09E.DropConfData("", "", strXmlNM) '内部用XML　別名でOPEN *RCV* *SND* *KSN*
                                FLG_CTL = "KEY"
                                'ステータスの初期化
                                Call LP_InitForm(0)
                                Call LP_SetDisplayStatus()
                            End If
                        End If
                End Select
        End Select


    End Sub

    ''' <summary>
    ''' Works out which configuration XML matches the current selection and stores its name in
    ''' strXmlNM, which the display, save and drop calls all use. It loads that file if present. It
    ''' returns False only when multi-data mode has no usable combo item; a missing file or a failed
    ''' load still returns True.
    ''' </summary>
    Private Function LP_DataReadProc() As Boolean

        Dim FileObj As FileInfo
        Dim strPathNm As String


        ' Receive and send map kind, fixed/CSV and IN to one name each; for example send, CSV and
        ' IN give c_SND_CSV_IN. Purchase ignores rdoIn. The tests are separate Ifs, so if no kind
        ' radio is checked, strXmlNM keeps its previous value.
        If rdoRcv.Checked = True And rdoFix.Checked = True And rdoIn.Checked = True Then

            strXmlNM = c_RCV_FIX_IN

        End If

        If rdoRcv.Checked = True And rdoFix.Checked = True And rdoIn.Checked = False Then

            strXmlNM = c_RCV_FIX


        End If

        If rdoRcv.Checked = True And rdoFix.Checked = False And rdoIn.Checked = True Then

            strXmlNM = c_RCV_CSV_IN

        End If

        If rdoRcv.Checked = True And rdoFix.Checked = False And rdoIn.Checked = False Then

            strXmlNM = c_RCV_CSV

        End If

        If rdoSnd.Checked = True And rdoFix.Checked = True And rdoIn.Checked = True Then

            strXmlNM = c_SND_FIX_IN

        End If

        If rdoSnd.Checked = True And rdoFix.Checked = True And rdoIn.Checked = False Then

            strXmlNM = c_SND_FIX

        End If

        If rdoSnd.Checked = True And rdoFix.Checked = False And rdoIn.Checked = True Then

            strXmlNM = c_SND_CSV_IN

        End If

        If rdoSnd.Checked = True And rdoFix.Checked = False And rdoIn.Checked = False Then

            strXmlNM = c_SND_CSV

        End If

        If rdoBuy.Checked = True And rdoFix.Checked = True Then

            strXmlNM = c_BUY_FIX

        End If

        If rdoBuy.Checked = True And rdoFix.Checked = False Then

            strXmlNM = c_BUY_CSV

        End If


        ' In multi-data mode the radio-based name above is discarded and the name is rebuilt from
        ' the combo. For the item "Orders:07", a fixed layout gives strFileID "F07" and a CSV
        ' layout gives "C07"; c_MLT is then appended to form strXmlNM.
        If pr_blnMultiData Then
            Dim strFileType As String
            Dim strtemp() As String
            strFileType = CboDataKind.Text
            strtemp = Split(strFileType, ":")
            ' Fewer than two parts means no item is selected or the text has no colon. The screen
            ' drops back to key mode, and the caller re-enables the toolbar.
            If strtemp.Length < 2 Then
                FLG_CTL = "KEY"
                Call LP_SetDisplayStatus()
                Return False
            End If
            If rdoFix.Checked = True Then
                strFileID = "F" & strtemp(1)
            Else
                strFileID = "C" & strtemp(1)
            End If
            strXmlNM = strFileID & c_MLT
        End If


        'ファイルを読む
        strPathNm = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
        ' The file lives in a folder per chain id under the XML root, as
        ' XMLPath\ChainID\strXmlNM.xml.
        strPathNm = ITZ99Z.Combine(strPathNm, strXmlNM & ".xml")

        FileObj = New FileInfo(strPathNm)

        ' A missing file is treated as a new layout: the fields are cleared but the selection
        ' radios are kept, and the enable state is reapplied for the chosen format.
        If FileObj.Exists = False Then
            Call LP_InitForm(1)
            Call LP_SetDisplayStatus()
        Else

            ' The file is loaded under the name strXmlNM, which is also the table name
            ' LP_DispSetProc reads from. If loading fails, the fields keep their current contents.
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", strXmlNM) = True Then
                Call LP_DispSetProc()
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Copies the loaded layout onto the data controls, using the first row of each GetConfInfo
    ''' lookup by section, record type and item in the table named strXmlNM. Absent entries leave
    ''' their control unchanged, so the result also depends on what LP_InitForm and
    ''' LP_SetDisplayStatus set beforehand.
    ''' </summary>
    Private Sub LP_DispSetProc()
        Dim dreRow() As DataRow = Nothing

        With ITZ99Z.p_ITZ09E
            '項目表示処理
            If .GetConfInfo(strXmlNM, "FILE", "IDTPOS", "", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                ' Numeric items pass through CInt. A VALUE that is not numeric therefore raises an
                ' error out of this method instead of being skipped.
                numStrtPos.ValueText() = CInt(dreRow(0).Item("VALUE"))
            End If

            If .GetConfInfo(strXmlNM, "FILE", "IDTLINE", "", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                cboLine.Text() = dreRow(0).Item("VALUE")
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DM", "IDENT", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                txtDMIdt.Text = dreRow(0).Item("VALUE")
            End If

            ' Flags respond only to exactly "YES" or "NO". Any other value, including lowercase,
            ' leaves the checkbox as LP_SetDisplayStatus set it.
            If .GetConfInfo(strXmlNM, "RECORD", "DM", "USAGE", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkDMUsg.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkDMUsg.Checked = False
                End If
            End If

            ' The identifier position and line and the DM items apply to both formats. Everything
            ' after this point is read only for fixed-length layouts, matching the controls
            ' LP_SetDisplayStatus disables for CSV.
            If rdoCsv.Checked = True Then
                Exit Sub
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "FH", "IDENT", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO3
                txtFHIdt.Text = dreRow(0).Item("VALUE")
            End If
            If .GetConfInfo(strXmlNM, "RECORD", "FH", "USAGE", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkFHUsg.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkFHUsg.Checked = False
                End If
                Me.Refresh()
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DH", "IDENT", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO4
                txtDHIdt.Text = dreRow(0).Item("VALUE")
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DH", "USAGE", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkDHUsg.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkDHUsg.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "HO", "IDENT", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO4
                txtHOIdt.Text = dreRow(0).Item("VALUE")
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "HO", "USAGE", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkHOUsg.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkHOUsg.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "MO", "IDENT", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO4
                txtMOIdt.Text = dreRow(0).Item("VALUE")
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "MO", "USAGE", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkMOUsg.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkMOUsg.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DT", "IDENT", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO4
                txtDTIdt.Text = dreRow(0).Item("VALUE")
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DT", "USAGE", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkDTUsg.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkDTUsg.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "FT", "IDENT", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO4
                txtFTIdt.Text = dreRow(0).Item("VALUE")
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "FT", "USAGE", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkFTUsg.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkFTUsg.Checked = False
                End If
            End If


            ' BASELEN and IDTLEN fill the base record length and the identifier length. Like the
            ' RECLEN values below, they are read only for fixed-length layouts.
            If .GetConfInfo(strXmlNM, "FILE", "BASELEN", "", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                numKihonRLen.ValueText() = CInt(dreRow(0).Item("VALUE"))
            End If

            If .GetConfInfo(strXmlNM, "FILE", "IDTLEN", "", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                numRLen.ValueText() = CInt(dreRow(0).Item("VALUE"))
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "FH", "MIXEDREC", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkFHMix.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkFHMix.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "FH", "RECLEN", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                numFHRLen.ValueText() = CInt(dreRow(0).Item("VALUE"))
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DH", "MIXEDREC", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkDHMix.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkDHMix.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DH", "RECLEN", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                numDHRLen.ValueText() = CInt(dreRow(0).Item("VALUE"))
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "HO", "MIXEDREC", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkHOMix.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkHOMix.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "HO", "RECLEN", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                numHORLen.ValueText() = CInt(dreRow(0).Item("VALUE"))
            End If

            ' DM is the only record type with a MULTIREC flag, read into chkDMMlt alongside its
            ' MIXEDREC flag.
            If .GetConfInfo(strXmlNM, "RECORD", "DM", "MULTIREC", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkDMMlt.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkDMMlt.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DM", "MIXEDREC", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkDMMix.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkDMMix.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DM", "RECLEN", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                numDMRLen.ValueText() = CInt(dreRow(0).Item("VALUE"))
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "MO", "MIXEDREC", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkMOMix.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkMOMix.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "MO", "RECLEN", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                numMORLen.ValueText() = CInt(dreRow(0).Item("VALUE"))
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DT", "MIXEDREC", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkDTMix.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkDTMix.Checked = False
                End If
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DT", "RECLEN", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                numDTRLen.ValueText() = CInt(dreRow(0).Item("VALUE"))
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "FT", "MIXEDREC", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO2
                If dreRow(0).Item("VALUE") = "YES" Then
                    chkFTMix.Checked = True
                End If
                If dreRow(0).Item("VALUE") = "NO" Then
                    chkFTMix.Checked = False
                End If
            End If

            ' Each lookup sets one control independently, so their order does not matter; FT's
            ' record length is simply the last item read.
            If .GetConfInfo(strXmlNM, "RECORD", "FT", "RECLEN", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM), dreRow) = True Then 'NO1
                numFTRLen.ValueText() = CInt(dreRow(0).Item("VALUE"))
            End If


        End With


    End Sub

End Class
