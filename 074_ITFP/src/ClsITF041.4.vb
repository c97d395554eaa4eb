' Opens the record-layout editor ClsITF042 as a modal dialog for the one of seven record types
' whose link was clicked: file header, slip header, slip option, detail, detail option, slip
' trailer or file trailer. The form's entries are first checked by LP_DataCheckProc and, only if
' that returns True, saved by LP_DataSaveProc before the dialog is built. The editor gets a layout
' key and a FIXED or CSV type, chosen one of two ways. In multi-table mode the key is strFileID
' plus a per-record suffix and the type follows the rdoFix radio button. Otherwise both come from
' strXmlNM, through a ten-way index into per-record key tables. Start position, record length, the
' record type's own length and its trimmed identifier are read from the form's controls at click
' time.
Imports ITBP.ClsITB007
Imports ITBP.ClsITB024
Imports ITBP.ClsITB029
Imports ITBP.ClsITB032
Imports ITYP.ClsITY015
Imports JRO

Partial Public Class ClsITF041
    Inherits System.Windows.Forms.Form

#Region "リンクラベル押下処理"
    ''' <summary>
    ''' One handler serves all seven links, and the sender's control Name picks the record type. A
    ''' link whose Name matches no Case string still runs the check and the save, but opens no
    ''' dialog.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
       Handles lnkFHRecset.Click, lnkDHRecset.Click, _
               lnkHORecset.Click, lnkDMRecset.Click, _
               lnkMORecset.Click, lnkDTRecset.Click, _
               lnkFTRecset.Click
        ' Set either from the radio button or from strXmlNM. In the non-multi path it keeps its
        ' default Nothing when strXmlNM matches none of the ten cases.
        Dim strXmlType As String
        ' Index into the strFH through strFT tables, from 1 to 10. If strXmlNM matches no case it
        ' keeps its default 0, and element 0 of the table is what gets read.
        Dim intCnt As Integer

        'データチェック
        If (LP_DataCheckProc() = True) Then
            ' Runs only after the check passes, and always before the dialog is constructed, so
            ' whatever the save writes is done before ClsITF042 is created. A failed check saves
            ' nothing and opens no dialog.
            LP_DataSaveProc()

            ' マルチテーブル設定時
            If pr_blnMultiData = True Then
                ' 固定長（FIXED）／ＣＳＶ（CSV）の設定
                If rdoFix.Checked = True Then
                    ' In multi-table mode the format comes straight from the radio buttons, not
                    ' from strXmlNM. A checked rdoFix gives "FIXED"; anything else gives "CSV".
                    strXmlType = "FIXED"
                Else
                    strXmlType = "CSV"
                End If

                ' The cast holds because only the seven LinkLabel controls listed in Handles raise
                ' this event.
                Select Case CType(sender, LinkLabel).Name
                    Case "lnkFHRecset" ' ファイルヘッダ
                        ' The arguments, in order, are ITZ99Z, ITF099, the record type's display
                        ' title, the layout key, the format, the shared start position and record
                        ' length, this record type's own length, and its identifier with leading
                        ' and trailing spaces removed. Each CInt raises InvalidCastException if
                        ' its control's Text is not numeric. Here the key is strFileID followed by
                        ' the c_MLT_FH suffix.
                        Dim objITF042 As New ClsITF042(ITZ99Z,
                                                       ITF099,
                                                       "ファイルヘッダ",
                                                       strFileID & c_MLT_FH,
                                                       strXmlType,
                                                       CInt(numStrtPos.Text),
                                                       CInt(numRLen.Text),
                                                       CInt(numFHRLen.Text),
                                                       Trim(txtFHIdt.Text))
                        ' ShowDialog blocks this handler until the editor closes. Its result is
                        ' not examined, so nothing here depends on how the dialog was closed.
                        objITF042.ShowDialog()
                    Case "lnkDHRecset" ' 伝票ヘッダ
                        Dim objITF042 As New ClsITF042(ITZ99Z,
                                                       ITF099,
                                                       "伝票ヘッダ",
                                                       strFileID & c_MLT_DH,
                                                       strXmlType,
                                                       CInt(numStrtPos.Text),
                                                       CInt(numRLen.Text),
                                                       CInt(numDHRLen.Text),
                                                       Trim(txtDHIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkHORecset" ' 伝票オプション
                        Dim objITF042 As New ClsITF042(ITZ99Z,
                                                       ITF099,
                                                       "伝票オプション",
                                                       strFileID & c_MLT_HO,
                                                       strXmlType,
                                                       CInt(numStrtPos.Text),
                                                       CInt(numRLen.Text),
                                                       CInt(numHORLen.Text),
                                                       Trim(txtHOIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkDMRecset" ' 明細
                        ' Unlike the other six record types, the detail record's key uses the
                        ' literal suffix "RLDM" rather than a c_MLT_ constant.
                        Dim objITF042 As New ClsITF042(ITZ99Z,
                                                       ITF099,
                                                       "明細",
                                                       strFileID & "RLDM",
                                                       strXmlType,
                                                       CInt(numStrtPos.Text),
                                                       CInt(numRLen.Text),
                                                       CInt(numDMRLen.Text),
                                                       Trim(txtDMIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkMORecset" ' 明細オプション
                        Dim objITF042 As New ClsITF042(ITZ99Z,
                                                       ITF099,
                                                       "明細オプション",
                                                       strFileID & c_MLT_MO,
                                                       strXmlType,
                                                       CInt(numStrtPos.Text),
                                                       CInt(numRLen.Text),
                                                       CInt(numMORLen.Text),
                                                       Trim(txtMOIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkDTRecset" ' 伝票トレーラ
                        Dim objITF042 As New ClsITF042(ITZ99Z,
                                                       ITF099,
                                                       "伝票トレーラ",
                                                       strFileID & c_MLT_DT,
                                                       strXmlType,
                                                       CInt(numStrtPos.Text),
                                                       CInt(numRLen.Text),
                                                       CInt(numDTRLen.Text),
                                                       Trim(txtDTIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkFTRecset" ' ファイルトレーラ
                        Dim objITF042 As New ClsITF042(ITZ99Z,
                                                       ITF099,
                                                       "ファイルトレーラ",
                                                       strFileID & c_MLT_FT,
                                                       strXmlType,
                                                       CInt(numStrtPos.Text),
                                                       CInt(numRLen.Text),
                                                       CInt(numFTRLen.Text),
                                                       Trim(txtFTIdt.Text))
                        objITF042.ShowDialog()
                End Select
            Else
                ' XML区分設定
                Select Case strXmlNM
                    ' Maps the format name to a table index and a type. Odd indices 1, 3, 5, 7 and
                    ' 9 are FIXED, and even indices 2, 4, 6, 8 and 10 are CSV. For example,
                    ' c_SND_CSV gives intCnt 4 and "CSV".
                    Case c_RCV_FIX
                        intCnt = 1
                        strXmlType = "FIXED"
                    Case c_RCV_CSV
                        intCnt = 2
                        strXmlType = "CSV"
                    Case c_SND_FIX
                        intCnt = 3
                        strXmlType = "FIXED"
                    Case c_SND_CSV
                        intCnt = 4
                        strXmlType = "CSV"
                    Case c_BUY_FIX
                        intCnt = 5
                        strXmlType = "FIXED"
                    Case c_BUY_CSV
                        intCnt = 6
                        strXmlType = "CSV"
                    Case c_RCV_FIX_IN
                        intCnt = 7
                        strXmlType = "FIXED"
                    Case c_RCV_CSV_IN
                        intCnt = 8
                        strXmlType = "CSV"
                    Case c_SND_FIX_IN
                        intCnt = 9
                        strXmlType = "FIXED"
                    Case c_SND_CSV_IN
                        intCnt = 10
                        strXmlType = "CSV"
                End Select

                ' These are the same seven branches as the multi-table path, but the key is taken
                ' from a per-record table at intCnt. For example, clicking lnkDMRecset while
                ' strXmlNM is c_SND_CSV passes strDM(4).
                Select Case CType(sender, LinkLabel).Name
                    Case "lnkFHRecset" ' ファイルヘッダ
                        ' The start position and both lengths are converted from the controls'
                        ' Text at the moment of the click, after LP_DataSaveProc has run.
                        Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "ファイルヘッダ", strFH(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numFHRLen.Text), Trim(txtFHIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkDHRecset" ' 伝票ヘッダ
                        Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "伝票ヘッダ", strDH(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDHRLen.Text), Trim(txtDHIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkHORecset" ' 伝票オプション
                        Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "伝票オプション", strHO(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numHORLen.Text), Trim(txtHOIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkDMRecset" ' 明細
                        Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "明細", strDM(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDMRLen.Text), Trim(txtDMIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkMORecset" ' 明細オプション
                        Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "明細オプション", strMO(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numMORLen.Text), Trim(txtMOIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkDTRecset" ' 伝票トレーラ
                        Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "伝票トレーラ", strDT(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDTRLen.Text), Trim(txtDTIdt.Text))
                        objITF042.ShowDialog()
                    Case "lnkFTRecset" ' ファイルトレーラ
                        Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "ファイルトレーラ", strFT(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numFTRLen.Text), Trim(txtFTIdt.Text))
                        objITF042.ShowDialog()
                End Select

            End If
        End If

    End Sub
#End Region

#Region "リンクラベルクリック処理"
    ''' <summary>
    ''' ItemA I/Fパス定義イベントの処理を行う。
    ''' </summary>
    Private Sub lnkpath_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' No event runs this: a click on the seven links runs LinkLabel_Click only. Unlike it, this
        ' does not test pr_blnMultiData and always takes its layout key from the per-format tables.
        Dim strXmlType As String
        ' Uses the same 1 to 10 index as LinkLabel_Click, and stays 0 if strXmlNM matches no case.
        Dim intCnt As Integer

        'データチェック
        If (LP_DataCheckProc() = True) Then
            ' Follows the same check-then-save order as LinkLabel_Click, so a failed check skips
            ' both the save and the dialog.
            LP_DataSaveProc()

            ' XML区分設定
            Select Case strXmlNM
                ' This mapping is identical to LinkLabel_Click's non-multi branch. A change to the
                ' constants or the index numbering has to be made in both places to keep the two
                ' in step.
                Case c_RCV_FIX
                    intCnt = 1
                    strXmlType = "FIXED"
                Case c_RCV_CSV
                    intCnt = 2
                    strXmlType = "CSV"
                Case c_SND_FIX
                    intCnt = 3
                    strXmlType = "FIXED"
                Case c_SND_CSV
                    intCnt = 4
                    strXmlType = "CSV"
                Case c_BUY_FIX
                    intCnt = 5
                    strXmlType = "FIXED"
                Case c_BUY_CSV
                    intCnt = 6
                    strXmlType = "CSV"
                Case c_RCV_FIX_IN
                    intCnt = 7
                    strXmlType = "FIXED"
                Case c_RCV_CSV_IN
                    intCnt = 8
                    strXmlType = "CSV"
                Case c_SND_FIX_IN
                    intCnt = 9
                    strXmlType = "FIXED"
                Case c_SND_CSV_IN
                    intCnt = 10
                    strXmlType = "CSV"
            End Select

            ' The cast needs the sender to be a LinkLabel. The Names matched here are the same
            ' seven as in LinkLabel_Click, and an unmatched Name opens no dialog.
            Select Case CType(sender, LinkLabel).Name
                Case "lnkFHRecset" ' ファイルヘッダ
                    Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "ファイルヘッダ", strFH(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numFHRLen.Text), Trim(txtFHIdt.Text))
                    objITF042.ShowDialog()
                Case "lnkDHRecset" ' 伝票ヘッダ
                    Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "伝票ヘッダ", strDH(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDHRLen.Text), Trim(txtDHIdt.Text))
                    objITF042.ShowDialog()
                Case "lnkHORecset" ' 伝票オプション
                    Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "伝票オプション", strHO(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numHORLen.Text), Trim(txtHOIdt.Text))
                    objITF042.ShowDialog()
                Case "lnkDMRecset" ' 明細
                    Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "明細", strDM(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDMRLen.Text), Trim(txtDMIdt.Text))
                    objITF042.ShowDialog()
                Case "lnkMORecset" ' 明細オプション
                    Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "明細オプション", strMO(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numMORLen.Text), Trim(txtMOIdt.Text))
                    objITF042.ShowDialog()
                Case "lnkDTRecset" ' 伝票トレーラ
                    Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "伝票トレーラ", strDT(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDTRLen.Text), Trim(txtDTIdt.Text))
                    objITF042.ShowDialog()
                Case "lnkFTRecset" ' ファイルトレーラ
                    Dim objITF042 As New ClsITF042(ITZ99Z, ITF099, "ファイルトレーラ", strFT(intCnt), strXmlType, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numFTRLen.Text), Trim(txtFTIdt.Text))
                    objITF042.ShowDialog()
            End Select

        End If

    End Sub

#End Region

End Class
