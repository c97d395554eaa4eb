' Edits, for one data layout at a time, the record settings held in an XML configuration file:
' identifiers, usage, mixed and multi flags and record lengths for the FH, DH, HO, DM, MO, DT and
' FT record kinds. OnLoad reads whether multi-data mode is on, loads the form's own configuration
' and puts the form in KEY mode, where only the key choices can be changed. The toolbar's load
' button switches to DATA mode, LP_DataReadProc derives the file name from the radio buttons or
' the data-kind combo, and LP_DispSetProc copies the loaded values into the controls. FLG_CTL,
' strXmlNM and pr_blnMultiData are shared by these methods, and LP_SetDisplayStatus must run after
' each change of FLG_CTL for the controls to match it. Home, save and close drop the loaded data
' by the name in strXmlNM, so that name must still match the loaded file at those points.
Imports System.Xml
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09F

Partial Public Class ClsITF041
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    '**************************************************
    ' フォーム読込処理
    '**************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim objDr() As System.Data.DataRow = Nothing
        Dim strMULTYDATA As String
        ' Cleared on every load, so a missing or non-matching MULTIDATA row leaves the form in
        ' single-data mode with the three direction radio buttons.
        pr_blnMultiData = False
        With ITZ99Z.p_ITZ09E

            ' 複数データ種判断ＹＥＳ=フラグON
            objDr = .p_dsSysConf.Tables(0).Select("KUBUN='MULTIDATA'")
            ' Only the first matching row is read; further MULTIDATA rows are ignored.
            If objDr.Length > 0 Then
                strMULTYDATA = CStr(objDr(0)("VALUE"))
                If Trim(strMULTYDATA) <> String.Empty Then
                    ' The comparison is exact and uses the untrimmed value, so "TRUE" turns the
                    ' mode on while "true" or " TRUE" leave it off; the Trim test above only skips
                    ' values that are blank.
                    If strMULTYDATA = "TRUE" Then pr_blnMultiData = True
                End If
            End If
        End With


        '*2006/03/28 
        strFH(1) = c_RCV_FIX_FH
        ' Each of these tables is indexed 1 to 10 by layout: odd slots are fixed-length layouts
        ' and even slots the CSV ones, in the order receive, send, buy, receive-in, send-in, so
        ' slot 3 is send fixed and slot 8 is receive CSV with the in flag.
        strFH(3) = c_SND_FIX_FH
        strFH(5) = c_BUY_FIX_FH
        strFH(7) = c_RCV_FIX_FH_IN
        strFH(9) = c_SND_FIX_FH_IN
        '*
        strDH(1) = c_RCV_FIX_DH
        strDH(3) = c_SND_FIX_DH
        strDH(5) = c_BUY_FIX_DH
        strDH(7) = c_RCV_FIX_DH_IN
        strDH(9) = c_SND_FIX_DH_IN
        '*
        strHO(1) = c_RCV_FIX_HO
        strHO(3) = c_SND_FIX_HO
        strHO(5) = c_BUY_FIX_HO
        strHO(7) = c_RCV_FIX_HO_IN
        strHO(9) = c_SND_FIX_HO_IN
        '*
        strDM(1) = c_RCV_FIX_DM
        ' strDM is the only table that fills the even, CSV slots; the other record kinds have a
        ' value only in the fixed-length slots.
        strDM(2) = c_RCV_CSV_DM
        strDM(3) = c_SND_FIX_DM
        strDM(4) = c_SND_CSV_DM
        strDM(5) = c_BUY_FIX_DM
        strDM(6) = c_BUY_CSV_DM
        strDM(7) = c_RCV_FIX_DM_IN
        strDM(8) = c_RCV_CSV_DM_IN
        strDM(9) = c_SND_FIX_DM_IN
        strDM(10) = c_SND_CSV_DM_IN
        '*
        strMO(1) = c_RCV_FIX_MO
        strMO(3) = c_SND_FIX_MO
        strMO(5) = c_BUY_FIX_MO
        strMO(7) = c_RCV_FIX_MO_IN
        strMO(9) = c_SND_FIX_MO_IN
        '*
        strDT(1) = c_RCV_FIX_DT
        strDT(3) = c_SND_FIX_DT
        strDT(5) = c_BUY_FIX_DT
        strDT(7) = c_RCV_FIX_DT_IN
        strDT(9) = c_SND_FIX_DT_IN
        '*
        strFT(1) = c_RCV_FIX_FT
        strFT(3) = c_SND_FIX_FT
        strFT(5) = c_BUY_FIX_FT
        strFT(7) = c_RCV_FIX_FT_IN
        strFT(9) = c_SND_FIX_FT_IN

        With ITZ99Z.p_ITZ09E
            ' When the form's own configuration cannot be read the load stops here: FLG_CTL stays
            ' unset, the controls keep their designer state and no start record is written to the
            ' history.
            If .GetConfFile("ITFP", "ITF04", "CLSITF041") = False Then
                Exit Sub
            End If
            ' フォームプロパティ取得
            .SetFrmProp(Name, Me, .p_dsModConf.Tables("CLSITF041"))
            ' コントロールプロパティ取得
            .SetCtlProp(Name, rdoBuy, .p_dsModConf.Tables("CLSITF041"))
            .SetCtlProp(Name, grpSyori, .p_dsModConf.Tables("CLSITF041"))
        End With

        'FLGのセット
        FLG_CTL = "KEY"
        ' Runs after the property calls, so the grpSyori visibility that LP_InitForm tests for the
        ' in flag is the one in effect after them.
        Call LP_InitForm(0)
        Call LP_SetDisplayStatus()

        ' In multi-data mode the data kind replaces the direction choice; LP_DataReadProc then
        ' builds the file name from the combo instead of from rdoRcv, rdoSnd and rdoBuy.
        If pr_blnMultiData = True Then
            rdoBuy.Visible = False
            rdoSnd.Visible = False
            rdoRcv.Visible = False
            CboDataKind.Visible = True
            With ITZ99Z.p_ITZ09E
                CboDataKind.Items.Clear()
                objDr = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF041").Select("KUBUN = 'DATAKIND' and Key2 = 'NAME'")
                ' When no DATAKIND/NAME row exists the upper bound is -1, the loop does not run
                ' and the combo stays empty.
                For i As Integer = objDr.GetLowerBound(0) To objDr.GetUpperBound(0)
                    strMULTYDATA = CStr(objDr(i)("Value"))
                    ' Each item reads "Value:Key1", so a row with Value "Orders" and Key1 "A3"
                    ' shows as "Orders:A3", and LP_DataReadProc takes "A3" back out by splitting
                    ' on the colon.
                    strMULTYDATA = strMULTYDATA + ":"
                    strMULTYDATA = strMULTYDATA & objDr(i)("Key1")
                    CboDataKind.Items.Add(strMULTYDATA)
                Next i
                CboDataKind.Refresh()
                ' Selecting the first item gives the load button a data kind; with an empty combo
                ' its text has no colon and LP_DataReadProc returns the form to KEY mode.
                If CboDataKind.Items.Count > 0 Then
                    CboDataKind.SelectedIndex = 0
                End If
            End With

        End If
        With ITZ99Z.p_ITZ09F
            ' Records the opening of this form, under the current chain and vendor, as the form
            ' name followed by the start marker.
            .WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")
        End With

    End Sub


    '**************************************************
    ' フォーム終了処理
    '**************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        With ITZ99Z.p_ITZ09E
            ' Drops the form's own configuration and then the data configuration named by
            ' strXmlNM, the last name chosen by LP_DataReadProc.
            Call .DropConfData("ITFP", "ITF04", "CLSITF041")
            Call .DropConfData("", "", strXmlNM)
        End With

        With ITZ99Z.p_ITZ09F
            ' Writes the matching end record, paired with the start record written in OnLoad.
            .WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")
        End With

    End Sub


    '**************************************************
    ' フォーム クロース処理
    '**************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

#End Region

    '**************************************************
    ' 機能：フォームデータの初期化
    ' 
    ' パラメータ説明
    ' intMode  0:初期、1:修正
    '**************************************************
    Private Sub LP_InitForm(ByVal intMode As Integer)

        Dim ctlControl As Control
        Dim chk As CheckBox

        ' Mode 0 also resets the key choices to receive, CSV and, when grpSyori is shown, the in
        ' flag; mode 1 clears only the data controls and keeps the current key choices.
        If intMode = 0 Then
            rdoRcv.Checked = True
            rdoCsv.Checked = True
            If grpSyori.Visible = True Then
                rdoIn.Checked = True
            Else
                rdoIn.Checked = False
            End If
        End If

        ' Only direct children of grpData are visited, and the kind of control is judged solely by
        ' the first three letters of its name; controls with other prefixes are left as they are.
        For Each ctlControl In grpData.Controls
            If Mid(ctlControl.Name, 1, 3) = "txt" _
            Or Mid(ctlControl.Name, 1, 3) = "cbo" Then
                ctlControl.Text = ""
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlControl)

            ElseIf Mid(ctlControl.Name, 1, 3) = "num" Then
                ' The number is converted to the text "0", so numeric fields restart at zero
                ' rather than blank.
                ctlControl.Text = 0
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlControl)

            ElseIf Mid(ctlControl.Name, 1, 3) = "chk" Then
                chk = CType(ctlControl, CheckBox)
                ' Characters 6 to 8 pick out the usage boxes: "chkDHUsg" yields "Usg" and is
                ' checked, while "chkDMMlt" yields "Mlt" and is cleared.
                If Mid(ctlControl.Name, 6, 3) = "Usg" Then
                    chk.Checked = True
                Else
                    chk.Checked = False
                End If

            End If
        Next

    End Sub

    '**************************************************
    ' 機能：ボタン機能の制御
    ' 
    ' パラメータ説明
    ' 
    '**************************************************
    Private Sub LP_SetDisplayStatus()

        ' KEY allows only the key choices and the exit, home and list buttons; DATA locks the key
        ' group and enables the data group with reset and save. Any other value of FLG_CTL changes
        ' nothing.
        Select Case FLG_CTL
            Case "KEY"
                grpKey.Enabled = True
                grpData.Enabled = False
                tbbExit.Enabled = True
                tbbHome.Enabled = True
                tbbItiran.Enabled = True
                tbbReset.Enabled = False
                tbbSave.Enabled = False
                CboDataKind.Enabled = True

            Case "DATA"
                grpKey.Enabled = False
                grpData.Enabled = True
                tbbExit.Enabled = True
                tbbHome.Enabled = True
                tbbItiran.Enabled = False
                tbbReset.Enabled = True
                tbbSave.Enabled = True
                CboDataKind.Enabled = False
                ' A CSV layout has no record lengths, mixed flags or header and trailer records,
                ' so those controls are disabled and their usage boxes are cleared.
                If rdoCsv.Checked = True Then
                    numKihonRLen.Enabled = False
                    numRLen.Enabled = False
                    numFHRLen.Enabled = False
                    numDHRLen.Enabled = False
                    numHORLen.Enabled = False
                    numDMRLen.Enabled = False
                    numMORLen.Enabled = False
                    numDTRLen.Enabled = False
                    numFTRLen.Enabled = False
                    '*2006/03/29 　span
                    txtDHIdt.Enabled = False
                    lnkDHRecset.Enabled = False
                    '*
                    chkFHMix.Enabled = False
                    chkDHMix.Enabled = False
                    chkHOMix.Enabled = False
                    chkDMMlt.Enabled = False
                    chkDMMix.Enabled = False
                    chkMOMix.Enabled = False
                    chkDTMix.Enabled = False
                    chkFTMix.Enabled = False
                    chkDHUsg.Checked = False
                    chkDTUsg.Checked = False
                    chkDTUsg.Checked = False
                    chkFHUsg.Checked = False
                    chkFTUsg.Checked = False
                    chkHOUsg.Checked = False
                    chkMOUsg.Checked = False
                    chkDHUsg.Enabled = False
                    chkDTUsg.Enabled = False
                    chkDTUsg.Enabled = False
                    chkFHUsg.Enabled = False
                    chkFTUsg.Enabled = False
                    chkHOUsg.Enabled = False
                    chkMOUsg.Enabled = False
                Else
                    ' For a fixed-length layout every length and flag becomes editable again, and
                    ' the DH usage box is checked because DH usage is forced on for this layout.
                    numKihonRLen.Enabled = True
                    numRLen.Enabled = True
                    cboLine.Enabled = True
                    numFHRLen.Enabled = True
                    numDHRLen.Enabled = True
                    numHORLen.Enabled = True
                    numDMRLen.Enabled = True
                    numMORLen.Enabled = True
                    numDTRLen.Enabled = True
                    numFTRLen.Enabled = True
                    chkFHMix.Enabled = True
                    chkDHMix.Enabled = True
                    'change 04/03/29
                    chkHOMix.Enabled = True
                    chkDMMlt.Enabled = True
                    chkDMMix.Enabled = True
                    chkMOMix.Enabled = True
                    'change 04/03/29
                    chkDTMix.Enabled = True
                    chkFTMix.Enabled = True
                    chkDHUsg.Checked = True
                    '*2006/03/28　span
                    lnkDHRecset.Enabled = True
                    txtDHIdt.Enabled = True
                    '*
                    chkDTUsg.Enabled = True
                    chkDTUsg.Enabled = True
                    chkFHUsg.Enabled = True
                    chkFTUsg.Enabled = True
                    chkHOUsg.Enabled = True
                    chkMOUsg.Enabled = True
                End If
                '***change 05/06/30
                chkDMUsg.Checked = True
                '*
                chkDHUsg.Enabled = False
                chkDMUsg.Enabled = False
        End Select

    End Sub

    '**************************************************
    ' イベント：ボタン押下処理
    '**************************************************
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick, ctlToolBar.ButtonClick

        Dim intIndex As Integer
        Dim ctlControl As Control

        ' Both toolbars share this handler, so the sender's name tells the exit toolbar from the
        ' main one.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"

                Call Me.Close()
                Exit Sub

            Case "ctlToolBar"
                'ボタンをクリックした時に条件分岐する

                intIndex = ctlToolBar.Buttons.IndexOf(e.Button)

                ' Button positions 0 to 3 are home, load, reset and save; a click on any other
                ' button does nothing.
                Select Case intIndex

                    Case 0
                        'ホームボタンが選択された場合の処理のコード記述
                        'FLGのセット
                        With ITZ99Z.p_ITZ09E
                            ' Drops the data read for the current strXmlNM before returning to KEY
                            ' mode, so the next load reads the file afresh.
                            Call .DropConfData("", "", strXmlNM)
                        End With
                        FLG_CTL = "KEY"
                        Call LP_InitForm(0)
                        Call LP_SetDisplayStatus()

                    Case 1
                        'ロードボタンが選択された場合の処理のコード記述
                        'FLGのセット
                        FLG_CTL = "DATA"
                        ' The toolbar is disabled for the whole read, which blocks a second click
                        ' from starting another read.
                        ctlToolBar.Enabled = False
                        Call LP_SetDisplayStatus()
                        Call LP_DataReadProc()
                        ctlToolBar.Enabled = True
                    Case 2
                        'リセットボタンが選択された場合の処理のコード記述
                        For Each ctlControl In grpData.Controls
                            If Mid(ctlControl.Name, 1, 3) = "txt" _
                            Or Mid(ctlControl.Name, 1, 3) = "cbo" Then
                                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlControl)

                            ElseIf Mid(ctlControl.Name, 1, 3) = "num" Then
                                ITZ99Z.p_ITZ09C.ReleaseCtlError(ctlControl)
                            End If
                        Next
                        Call LP_DataReadProc()

                    Case 3
                        'セーブボタンが選択された場合の処理のコード記述
                        If LP_DataCheckProc() = True Then
                            If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", Me.Text) = MsgBoxResult.Yes Then
                                Call LP_DataSaveProc()
                                '保存ファイルの読込、画面に置き換え
                                With ITZ99Z.p_ITZ09E
                                    ' After saving, the cached data for the file is dropped and
                                    ' the form returns to KEY mode, so the saved file is what the
                                    ' next load reads.
                                    Call .DropConfData("", "", strXmlNM)
                                End With
                                'FLGのセット
                                FLG_CTL = "KEY"
                                Call LP_InitForm(0)
                                Call LP_SetDisplayStatus()
                            End If
                        End If
                End Select

        End Select

    End Sub

    '***************************************************************
    'データ読込処理
    '***************************************************************

    Private Function LP_DataReadProc() As Boolean

        ' The conditions do not overlap, so at most one name is set; for example send with CSV and
        ' the in flag off gives c_SND_CSV. If none matches, strXmlNM keeps its previous value.
        If rdoRcv.Checked = True And rdoFix.Checked = True _
                And rdoIn.Checked = True Then
            strXmlNM = c_RCV_FIX_IN
        End If
        If rdoRcv.Checked = True And rdoFix.Checked = True _
                And rdoIn.Checked = False Then
            strXmlNM = c_RCV_FIX
        End If
        If rdoRcv.Checked = True And rdoFix.Checked = False _
                And rdoIn.Checked = True Then
            strXmlNM = c_RCV_CSV_IN
        End If
        If rdoRcv.Checked = True And rdoFix.Checked = False _
                And rdoIn.Checked = False Then
            strXmlNM = c_RCV_CSV
        End If
        If rdoSnd.Checked = True And rdoFix.Checked = True _
                And rdoIn.Checked = True Then
            strXmlNM = c_SND_FIX_IN
        End If
        If rdoSnd.Checked = True And rdoFix.Checked = True _
                And rdoIn.Checked = False Then
            strXmlNM = c_SND_FIX
        End If
        If rdoSnd.Checked = True And rdoFix.Checked = False _
                And rdoIn.Checked = True Then
            strXmlNM = c_SND_CSV_IN
        End If
        If rdoSnd.Checked = True And rdoFix.Checked = False _
                And rdoIn.Checked = False Then
            strXmlNM = c_SND_CSV
        End If
        ' The buy layouts ignore the in flag and have only fixed and CSV variants.
        If rdoBuy.Checked = True And rdoFix.Checked = True Then
            strXmlNM = c_BUY_FIX
        End If
        If rdoBuy.Checked = True And rdoFix.Checked = False Then
            strXmlNM = c_BUY_CSV
        End If

        ' In multi-data mode the name chosen by the radio buttons above is replaced by one built
        ' from the data kind.
        If pr_blnMultiData = True Then
            Dim astr() As String = Split(CboDataKind.Text, ":")
            ' A combo text with no colon, such as an empty combo, leaves the form in KEY mode and
            ' returns False; the toolbar handler does not check this result.
            If astr.Length < 2 Then
                FLG_CTL = "KEY"
                Call LP_SetDisplayStatus()
                Return False
            End If
            If rdoFix.Checked = True Then
                ' astr(1) is the text between the first and second colon of the selected item.
                ' This relies on the item's display name holding no colon.
                ' For example, with Key1 "01" and Fix chosen, the file ID becomes "F01".
                strFileID = "F" + astr(1)
            Else
                strFileID = "C" + astr(1)
            End If
            ' The file ID, the fixed or CSV prefix followed by Key1, becomes the start of the
            ' configuration name, with c_MLT appended to it.
            strXmlNM = strFileID + c_MLT
        End If

        Dim strFullPath As String
        ' The file is looked up as the XML path, then the chain ID folder, then the configuration
        ' name with ".xml".
        strFullPath = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
        strFullPath = ITZ99Z.Combine(strFullPath, strXmlNM & ".xml")

        If New System.IO.FileInfo(strFullPath).Exists = False Then
            '設定データ無し
            Call LP_InitForm(1)
            Call LP_SetDisplayStatus()
            Return True
        End If

        With ITZ99Z.p_ITZ09E
            ' If the file exists but cannot be read, the controls keep the values they had before
            ' this call.
            If .GetConfFile("", "", strXmlNM) = True Then
                'データコントロールセット
                Call LP_DispSetProc()
            End If
        End With

        ' This returns True whether or not a file was found or loaded.
        Return True

    End Function

    '**************************************************
    ' 機能：設定ファイルからの転送をコントロールへセットする
    ' 
    ' パラメータ説明
    ' 
    '**************************************************
    Private Sub LP_DispSetProc()

        Dim objDr() As DataRow = Nothing

        ' Each lookup passes objDr in empty and reads objDr(0) only when GetConfInfo returns True,
        ' so a missing key leaves its control unchanged; only the first matching row is used.
        With ITZ99Z.p_ITZ09E
            'データの開始位置セット
            If .GetConfInfo(strXmlNM, "FILE", "IDTPOS", "", .p_dsModConf.Tables(strXmlNM), objDr) Then
                ' The start position, the identifier line and the DM identifier and usage are read
                ' for both CSV and fixed-length layouts.
                numStrtPos.ValueText = CInt(objDr(0)("VALUE"))
            End If

            If .GetConfInfo(strXmlNM, "FILE", "IDTLINE", "", .p_dsModConf.Tables(strXmlNM), objDr) Then
                cboLine.Text = CStr(objDr(0)("VALUE"))
            End If

            If .GetConfInfo(strXmlNM, "RECORD", "DM", "IDENT", .p_dsModConf.Tables(strXmlNM), objDr) Then
                txtDMIdt.Text = CStr(objDr(0)("VALUE"))
            End If
            If .GetConfInfo(strXmlNM, "RECORD", "DM", "USAGE", .p_dsModConf.Tables(strXmlNM), objDr) Then
                ' Only the exact values "YES" and "NO" change a checkbox; any other value keeps
                ' the state set by LP_SetDisplayStatus.
                If objDr(0)("VALUE") = "YES" Then
                    chkDMUsg.Checked = True
                End If
                If objDr(0)("VALUE") = "NO" Then
                    chkDMUsg.Checked = False
                End If
            End If
            ' The remaining settings exist only for fixed-length layouts, matching the controls
            ' that LP_SetDisplayStatus disables for CSV.
            If rdoCsv.Checked = False Then

                If .GetConfInfo(strXmlNM, "RECORD", "FH", "IDENT", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    txtFHIdt.Text = CStr(objDr(0)("VALUE"))
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "FH", "USAGE", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkFHUsg.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkFHUsg.Checked = False
                    End If
                    Me.Refresh()
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "DH", "IDENT", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    txtDHIdt.Text = CStr(objDr(0)("VALUE"))
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "DH", "USAGE", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkDHUsg.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkDHUsg.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "HO", "IDENT", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    txtHOIdt.Text = CStr(objDr(0)("VALUE"))
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "HO", "USAGE", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkHOUsg.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkHOUsg.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "MO", "IDENT", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    txtMOIdt.Text = CStr(objDr(0)("VALUE"))
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "MO", "USAGE", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkMOUsg.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkMOUsg.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "DT", "IDENT", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    txtDTIdt.Text = CStr(objDr(0)("VALUE"))
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "DT", "USAGE", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkDTUsg.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkDTUsg.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "FT", "IDENT", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    txtFTIdt.Text = CStr(objDr(0)("VALUE"))
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "FT", "USAGE", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkFTUsg.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkFTUsg.Checked = False
                    End If
                End If

                ' BASELEN fills the base record length and IDTLEN the identifier length.
                If .GetConfInfo(strXmlNM, "FILE", "BASELEN", "", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    numKihonRLen.ValueText = CInt(objDr(0)("VALUE"))
                End If
                If .GetConfInfo(strXmlNM, "FILE", "IDTLEN", "", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    numRLen.ValueText = CInt(objDr(0)("VALUE"))
                End If


                '***add 04/04/28
                If .GetConfInfo(strXmlNM, "RECORD", "FH", "MIXEDREC", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkFHMix.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkFHMix.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "FH", "RECLEN", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    numFHRLen.ValueText = CInt(objDr(0)("VALUE"))
                End If

                If .GetConfInfo(strXmlNM, "RECORD", "DH", "MIXEDREC", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkDHMix.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkDHMix.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "DH", "RECLEN", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    numDHRLen.ValueText = CInt(objDr(0)("VALUE"))
                End If

                If .GetConfInfo(strXmlNM, "RECORD", "HO", "MIXEDREC", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkHOMix.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkHOMix.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "HO", "RECLEN", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    numHORLen.ValueText = CInt(objDr(0)("VALUE"))
                End If

                ' DM is the only record kind with a multi-record flag in addition to its mixed
                ' flag.
                If .GetConfInfo(strXmlNM, "RECORD", "DM", "MULTIREC", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkDMMlt.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkDMMlt.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "DM", "MIXEDREC", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkDMMix.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkDMMix.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "DM", "RECLEN", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    numDMRLen.ValueText = CInt(objDr(0)("VALUE"))
                End If

                If .GetConfInfo(strXmlNM, "RECORD", "MO", "MIXEDREC", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkMOMix.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkMOMix.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "MO", "RECLEN", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    numMORLen.ValueText = CInt(objDr(0)("VALUE"))
                End If

                If .GetConfInfo(strXmlNM, "RECORD", "DT", "MIXEDREC", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkDTMix.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkDTMix.Checked = False
                    End If
                End If
                If .GetConfInfo(strXmlNM, "RECORD", "DT", "RECLEN", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    numDTRLen.ValueText = CInt(objDr(0)("VALUE"))
                End If

                If .GetConfInfo(strXmlNM, "RECORD", "FT", "MIXEDREC", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    If objDr(0)("VALUE") = "YES" Then
                        chkFTMix.Checked = True
                    End If
                    If objDr(0)("VALUE") = "NO" Then
                        chkFTMix.Checked = False
                    End If
                End If
                ' FT is the last setting read; values of FT keys that are absent from the file are
                ' left as the display status set them.
                If .GetConfInfo(strXmlNM, "RECORD", "FT", "RECLEN", .p_dsModConf.Tables(strXmlNM), objDr) Then
                    numFTRLen.ValueText = CInt(objDr(0)("VALUE"))
                End If

            End If
        End With

    End Sub

End Class
