' Validates and saves the settings of a record-layout screen for either a CSV or a fixed-length
' file, and keeps its controls in step as the user changes options. LP_DataCheckProc clears
' earlier error marks, then checks the line-code choice for CSV, or the identifiers and record
' lengths for fixed format, calling LP_MaxRLen once per record type, and passes every failing
' control to SetCtlError. LP_DataSaveProc rebuilds the table named by strXmlNM in
' p_ITZ09E.p_dsModConf as key/value rows and writes it with PutConfFile. The event handlers enable
' or disable per-record controls and pair up radio buttons, and the enabled state they set decides
' which controls the checks pass over.
Partial Public Class ClsITF041
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------------------------------------------
    '   クラス変数宣言
    '------------------------------------------------------------------------------------------------------------------------------
    '共通クラス

    '項目固定

    '------------------------------------------------------------------------------------------------------------------------------
    '   データチェック
    '------------------------------------------------------------------------------------------------------------------------------
    Private Function LP_DataCheckProc() As Boolean
        '画面項目チェック処理

        '制御情報クリア
        Dim objCtl As Control
        ' Error marks from an earlier pass are released first so only problems found in this pass
        ' stay flagged; only direct children of grpData whose names start with txt, cbo, chk or
        ' num are touched, and each match gets the same ReleaseCtlError call whichever branch it
        ' falls in.
        For Each objCtl In grpData.Controls
            If Mid(objCtl.Name, 1, 3) = "txt" Or _
               Mid(objCtl.Name, 1, 3) = "cbo" Or _
               Mid(objCtl.Name, 1, 3) = "chk" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objCtl)
            ElseIf Mid(objCtl.Name, 1, 3) = "num" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(objCtl)
            End If
        Next

        ' strUsageTbl is used from index 1 up to 7, one slot per identifier, and lngUsageCnt
        ' counts the slots filled so far; objOneCtl lists the seven identifier boxes and objErrCtl
        ' gathers every control that fails a check.
        Dim strUsageTbl(7) As String
        Dim lngUsageCnt As Integer = 0
        Dim lngItemLen As Integer = 0
        Dim lngCnt As Integer
        Dim objOneCtl As Collection = New Collection
        Dim objErrCtl As Collection = New Collection

        ' With CSV chosen the only check is that a line-code is picked; identifiers and record
        ' lengths are checked only for the fixed-length format.
        If rdoCsv.Checked = True Then
            'CSVの場合
            If Trim(cboLine.Text) = String.Empty Then
                ' Each failing control has its message stored in Tag before it is added to
                ' objErrCtl, and every check below follows the same pattern.
                cboLine.Tag = "改行コードを指定して下さい"
                objErrCtl.Add(cboLine)
            End If
        Else
            With ITZ99Z.p_ITZ09A
                ' lngItemLen is the identifier length entered in numRLen, the same value
                ' LP_DataSaveProc saves as IDTLEN; each enabled identifier must come to exactly
                ' this length as measured by LenB.
                lngItemLen = numRLen.Text   '項目全体の長さ

                '識別子長処理
                If .LenB(RTrim(txtFHIdt.Text)) <= lngItemLen Then
                    ' An identifier whose right-trimmed length is within lngItemLen is padded on
                    ' the right to that length by RPadB: with lngItemLen 4, AB is written back
                    ' padded to 4, while ABCDE (length 5) is left as typed and fails the length
                    ' test below. The padded text stays in the box and is what LP_DataSaveProc
                    ' writes if it runs afterwards.
                    txtFHIdt.Text = .RPadB(txtFHIdt.Text, lngItemLen)
                End If
                ' Boxes are queued in the order FH, DH, HO, DM, MO, DT, FT, which is the order the
                ' duplicate check walks them, so the earlier of two equal identifiers is the one
                ' left unflagged.
                objOneCtl.Add(txtFHIdt)
                If .LenB(RTrim(txtDHIdt.Text)) <= lngItemLen Then
                    txtDHIdt.Text = .RPadB(txtDHIdt.Text, lngItemLen)
                End If
                objOneCtl.Add(txtDHIdt)
                If .LenB(RTrim(txtHOIdt.Text)) <= lngItemLen Then
                    txtHOIdt.Text = .RPadB(txtHOIdt.Text, lngItemLen)
                End If
                objOneCtl.Add(txtHOIdt)
                If .LenB(RTrim(txtDMIdt.Text)) <= lngItemLen Then
                    txtDMIdt.Text = .RPadB(txtDMIdt.Text, lngItemLen)
                End If
                objOneCtl.Add(txtDMIdt)
                If .LenB(RTrim(txtMOIdt.Text)) <= lngItemLen Then
                    txtMOIdt.Text = .RPadB(txtMOIdt.Text, lngItemLen)
                End If
                objOneCtl.Add(txtMOIdt)
                If .LenB(RTrim(txtDTIdt.Text)) <= lngItemLen Then
                    txtDTIdt.Text = .RPadB(txtDTIdt.Text, lngItemLen)
                End If
                objOneCtl.Add(txtDTIdt)
                If .LenB(RTrim(txtFTIdt.Text)) <= lngItemLen Then
                    txtFTIdt.Text = .RPadB(txtFTIdt.Text, lngItemLen)
                End If
                objOneCtl.Add(txtFTIdt)
                ' Each identifier is skipped when disabled, rejected when its length differs from
                ' lngItemLen, or compared with those accepted before it and then recorded in
                ' strUsageTbl.
                For Each objCtl In objOneCtl
                    ' A disabled box belongs to a record type not in use, so it is neither checked
                    ' nor recorded and cannot clash with any other identifier.
                    If objCtl.Enabled = False Then
                        '処理なし
                    ElseIf .LenB(objCtl.Text) <> lngItemLen Then
                        objCtl.Tag = "指定した識別子項長と入力された識別子の項目長が一致しません"
                        objErrCtl.Add(objCtl)
                    Else
                        ' Only identifiers that passed the length test are in the table: with
                        ' lngItemLen 2 and FH and HO both set to A1, FH is recorded first, then HO
                        ' matches it and is flagged, while FH is not.
                        For lngCnt = 1 To lngUsageCnt
                            If objCtl.Text = strUsageTbl(lngCnt) Then
                                objCtl.Tag = "識別子が重複しています"
                                objErrCtl.Add(objCtl)
                            End If
                        Next
                        ' The identifier is recorded even when it was just flagged as a duplicate,
                        ' so identifiers after it are compared against it too.
                        lngUsageCnt = lngUsageCnt + 1
                        strUsageTbl(lngUsageCnt) = objCtl.Text
                    End If
                Next

                ' When the FT record is in use, the FT identifier is compared again with the
                ' recorded entries from index 1 to lngUsageCnt - 1, and each match adds a control
                ' to objErrCtl.
                If chkFTUsg.Checked = True Then
                    For lngCnt = 1 To lngUsageCnt - 1
                        If txtFTIdt.Text = strUsageTbl(lngCnt) Then
                            objCtl.Tag = "識別子が重複しています"
                            objErrCtl.Add(objCtl)
                        End If
                    Next
                End If

                'レコード長エラーチェック
                If LP_MaxRLen(numFHRLen) = False Then objErrCtl.Add(numFHRLen)
                ' Like the FH line above, each record-length field is tested by LP_MaxRLen, which
                ' passes disabled fields and sets the Tag message itself on failure, so only the
                ' add to objErrCtl is done here.
                If LP_MaxRLen(numDHRLen) = False Then objErrCtl.Add(numDHRLen)
                If LP_MaxRLen(numHORLen) = False Then objErrCtl.Add(numHORLen)
                If LP_MaxRLen(numDMRLen) = False Then objErrCtl.Add(numDMRLen)
                If LP_MaxRLen(numMORLen) = False Then objErrCtl.Add(numMORLen)
                If LP_MaxRLen(numDTRLen) = False Then objErrCtl.Add(numDTRLen)
                If LP_MaxRLen(numFTRLen) = False Then objErrCtl.Add(numFTRLen)
            End With
        End If

        '次の処理へ
        ITZ99Z.p_ITZ09C.SetCtlError(objErrCtl)
        ' SetCtlError receives the collection even when it is empty, and the result is True only
        ' when no check added a control to it.
        If objErrCtl.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    '------------------------------------------------------------------------------------------------------------------------------
    '   レコード長の最大値チェック
    '------------------------------------------------------------------------------------------------------------------------------
    Public Function LP_MaxRLen(ByVal numRLen As ITYP.ClsITY012) As Boolean
        ' Compares one record-length field with the base length in numKihonRLen and returns False,
        ' with a message in Tag, when the field is larger.
        Dim blnReturn As Boolean
        Dim lngDMRLen As Integer
        Dim lngInputRLen As Integer
        ' A disabled field is for a record type not in use and passes without its value being
        ' read.
        If numRLen.Enabled = False Then
            blnReturn = True
        Else
            ' For the DM field with chkDMMlt checked, the limit is half the base length with the
            ' fraction dropped by Fix: a base of 255 gives 127.5 and then 127, so a DM length of
            ' 128 fails and 127 passes. The DM field is recognised by its control name, so
            ' renaming numDMRLen would drop this rule; every other field uses the full base
            ' length.
            If numRLen.Name = "numDMRLen" And chkDMMlt.Checked = True Then
                lngDMRLen = CInt(Fix(CDbl(numKihonRLen.ValueText) * 0.5))
            Else
                lngDMRLen = CInt(numKihonRLen.ValueText)
            End If
            ' A value equal to the limit passes and only a strictly larger one fails; an empty or
            ' non-numeric ValueText here or in numKihonRLen makes CInt throw.
            lngInputRLen = CInt(numRLen.ValueText)
            If lngDMRLen < lngInputRLen Then
                numRLen.Tag = "指定したレコード長が大きすぎます"
                blnReturn = False
            Else
                blnReturn = True
            End If
        End If
        Return blnReturn
    End Function

    '------------------------------------------------------------------------------------------------------------------------------
    '   データセーブ処理
    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub LP_DataSaveProc()
        ' Builds the whole configuration as KUBUN/KEY1/KEY2/KEY3/VALUE rows, each with KUBUN set
        ' to strXmlNM, and saves it; no checks are made here, and the values are read from the
        ' controls exactly as they stand.
        Dim objConfTbl As DataTable
        Dim objNewRow As DataRow
        '----------------------------------------------------------------------------------------------------------------------------------------------
        '   データテーブル準備
        '----------------------------------------------------------------------------------------------------------------------------------------------
        '構成ファイル読込
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strXmlNM) = True Then
            '既存ファイルを読み込んだ場合
            objConfTbl = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM)
            ' An existing table is emptied rather than updated, so each save rewrites all its rows
            ' and leaves no stale entries, while its columns are kept.
            objConfTbl.Clear()
        Else
            '新規の場合、テーブル追加
            objConfTbl = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(strXmlNM)
            ' A new table gets the five text columns that every row below fills.
            objConfTbl.Columns.Add("KUBUN")
            objConfTbl.Columns.Add("KEY1")
            objConfTbl.Columns.Add("KEY2")
            objConfTbl.Columns.Add("KEY3")
            objConfTbl.Columns.Add("VALUE")
        End If

        '----------------------------------------------------------------------------------------------------------------------------------------------
        '   データテーブルに行追加・更新
        '----------------------------------------------------------------------------------------------------------------------------------------------
        'ファイルフォーマットその他
        objNewRow = objConfTbl.NewRow()
        ' FILE rows hold file-wide settings with KEY3 empty; FORMAT is FIXED when rdoFix is
        ' checked and CSV otherwise.
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "FILE"
        objNewRow.Item("KEY2") = "FORMAT"
        objNewRow.Item("KEY3") = ""
        If rdoFix.Checked = True Then
            objNewRow.Item("VALUE") = "FIXED"
        Else
            objNewRow.Item("VALUE") = "CSV"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "FILE"
        objNewRow.Item("KEY2") = "BASELEN"
        objNewRow.Item("KEY3") = ""
        objNewRow.Item("VALUE") = numKihonRLen.ValueText
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "FILE"
        objNewRow.Item("KEY2") = "IDTPOS"
        objNewRow.Item("KEY3") = ""
        objNewRow.Item("VALUE") = numStrtPos.ValueText
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "FILE"
        objNewRow.Item("KEY2") = "IDTLEN"
        objNewRow.Item("KEY3") = ""
        ' IDTLEN takes numRLen, the same length LP_DataCheckProc padded and checked the
        ' identifiers against.
        objNewRow.Item("VALUE") = numRLen.ValueText
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "FILE"
        objNewRow.Item("KEY2") = "IDTLINE"
        objNewRow.Item("KEY3") = ""
        ' IDTLINE is written in both formats, though the line-code is checked only for CSV.
        objNewRow.Item("VALUE") = cboLine.Text
        objConfTbl.Rows.Add(objNewRow)

        'FH
        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        ' Each record type from FH through FT gets RECORD rows keyed by its code in KEY2 and by
        ' IDENT, USAGE, MIXEDREC and RECLEN in KEY3, with check boxes stored as YES or NO; DM
        ' alone adds MULTIREC, so a save writes 34 rows with the five FILE rows.
        objNewRow.Item("KEY2") = "FH"
        objNewRow.Item("KEY3") = "IDENT"
        objNewRow.Item("VALUE") = txtFHIdt.Text
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "FH"
        objNewRow.Item("KEY3") = "USAGE"
        ' USAGE mirrors chkFHUsg, the box that also enables the FH controls in
        ' CheckBox_CheckedChanged and so decides whether FH is checked at all.
        If chkFHUsg.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "FH"
        objNewRow.Item("KEY3") = "MIXEDREC"
        If chkFHMix.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "FH"
        objNewRow.Item("KEY3") = "RECLEN"
        ' RECLEN is written for every record type, enabled or not, so an unused type still carries
        ' whatever its length field shows.
        objNewRow.Item("VALUE") = CStr(numFHRLen.ValueText)
        objConfTbl.Rows.Add(objNewRow)

        'DH
        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DH"
        objNewRow.Item("KEY3") = "IDENT"
        objNewRow.Item("VALUE") = txtDHIdt.Text
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DH"
        objNewRow.Item("KEY3") = "USAGE"
        If chkDHUsg.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DH"
        objNewRow.Item("KEY3") = "MIXEDREC"
        If chkDHMix.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DH"
        objNewRow.Item("KEY3") = "RECLEN"
        objNewRow.Item("VALUE") = CStr(numDHRLen.ValueText)
        objConfTbl.Rows.Add(objNewRow)

        'HO
        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "HO"
        objNewRow.Item("KEY3") = "IDENT"
        objNewRow.Item("VALUE") = txtHOIdt.Text
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "HO"
        objNewRow.Item("KEY3") = "USAGE"
        If chkHOUsg.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "HO"
        objNewRow.Item("KEY3") = "MIXEDREC"
        If chkHOMix.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "HO"
        objNewRow.Item("KEY3") = "RECLEN"
        objNewRow.Item("VALUE") = CStr(numHORLen.ValueText)
        objConfTbl.Rows.Add(objNewRow)

        'DM
        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DM"
        objNewRow.Item("KEY3") = "IDENT"
        objNewRow.Item("VALUE") = txtDMIdt.Text
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DM"
        objNewRow.Item("KEY3") = "USAGE"
        If chkDMUsg.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DM"
        ' MULTIREC stores chkDMMlt, the same box that halves the DM length limit in LP_MaxRLen.
        objNewRow.Item("KEY3") = "MULTIREC"
        If chkDMMlt.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DM"
        objNewRow.Item("KEY3") = "MIXEDREC"
        If chkDMMix.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DM"
        objNewRow.Item("KEY3") = "RECLEN"
        objNewRow.Item("VALUE") = CStr(numDMRLen.ValueText)
        objConfTbl.Rows.Add(objNewRow)

        'MO
        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "MO"
        objNewRow.Item("KEY3") = "IDENT"
        objNewRow.Item("VALUE") = txtMOIdt.Text
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "MO"
        objNewRow.Item("KEY3") = "USAGE"
        If chkMOUsg.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "MO"
        objNewRow.Item("KEY3") = "MIXEDREC"
        If chkMOMix.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "MO"
        objNewRow.Item("KEY3") = "RECLEN"
        objNewRow.Item("VALUE") = CStr(numMORLen.ValueText)
        objConfTbl.Rows.Add(objNewRow)

        'DT
        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DT"
        objNewRow.Item("KEY3") = "IDENT"
        objNewRow.Item("VALUE") = txtDTIdt.Text
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DT"
        objNewRow.Item("KEY3") = "USAGE"
        If chkDTUsg.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DT"
        objNewRow.Item("KEY3") = "MIXEDREC"
        If chkDTMix.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "DT"
        objNewRow.Item("KEY3") = "RECLEN"
        objNewRow.Item("VALUE") = CStr(numDTRLen.ValueText)
        objConfTbl.Rows.Add(objNewRow)

        'FT
        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "FT"
        objNewRow.Item("KEY3") = "IDENT"
        objNewRow.Item("VALUE") = txtFTIdt.Text
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "FT"
        objNewRow.Item("KEY3") = "USAGE"
        If chkFTUsg.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "FT"
        objNewRow.Item("KEY3") = "MIXEDREC"
        If chkFTMix.Checked = True Then
            objNewRow.Item("VALUE") = "YES"
        Else
            objNewRow.Item("VALUE") = "NO"
        End If
        objConfTbl.Rows.Add(objNewRow)

        objNewRow = objConfTbl.NewRow()
        objNewRow.Item("KUBUN") = strXmlNM
        objNewRow.Item("KEY1") = "RECORD"
        objNewRow.Item("KEY2") = "FT"
        objNewRow.Item("KEY3") = "RECLEN"
        objNewRow.Item("VALUE") = CStr(numFTRLen.ValueText)
        objConfTbl.Rows.Add(objNewRow)

        '----------------------------------------------------------------------------------------------------------------------------------------------
        '   Configファイル保存
        '----------------------------------------------------------------------------------------------------------------------------------------------
        objConfTbl.AcceptChanges()
        ' Nothing reaches the file before this call; until then the rows exist only in
        ' p_dsModConf.
        ITZ99Z.p_ITZ09E.PutConfFile("", "", strXmlNM)

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------
    '   イベント(利用する/しないのチェックを変更した時の処理)
    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFTUsg.CheckedChanged, chkDTUsg.CheckedChanged,
                                                                                                     chkMOUsg.CheckedChanged, chkHOUsg.CheckedChanged,
                                                                                                     chkFHUsg.CheckedChanged
        ' Handles the use check boxes for FH, HO, MO, DT and FT: the identifier box and
        ' record-setting link follow the box in both formats, while the mixed-record box and
        ' record-length field follow it only for fixed format.
        Dim blnTarget As Boolean = sender.Checked
        ' The case is chosen by control name, so a renamed check box would match no case and
        ' change nothing.
        Select Case CType(sender, Control).Name
            Case "chkFHUsg"
                txtFHIdt.Enabled = blnTarget
                lnkFHRecset.Enabled = blnTarget
                ' In CSV mode the handler returns here, leaving the mixed-record box and length
                ' field as they were and skipping the Refresh at the end; the same holds in each
                ' case below.
                If rdoCsv.Checked = True Then Exit Sub
                chkFHMix.Enabled = blnTarget
                numFHRLen.Enabled = blnTarget
            Case "chkHOUsg"
                txtHOIdt.Enabled = blnTarget
                lnkHORecset.Enabled = blnTarget
                If rdoCsv.Checked = True Then Exit Sub
                chkHOMix.Enabled = blnTarget
                numHORLen.Enabled = blnTarget
            Case "chkMOUsg"
                txtMOIdt.Enabled = blnTarget
                lnkMORecset.Enabled = blnTarget
                If rdoCsv.Checked = True Then Exit Sub
                chkMOMix.Enabled = blnTarget
                numMORLen.Enabled = blnTarget
            Case "chkDTUsg"
                txtDTIdt.Enabled = blnTarget
                lnkDTRecset.Enabled = blnTarget
                If rdoCsv.Checked = True Then Exit Sub
                chkDTMix.Enabled = blnTarget
                numDTRLen.Enabled = blnTarget
            Case "chkFTUsg"
                txtFTIdt.Enabled = blnTarget
                lnkFTRecset.Enabled = blnTarget
                If rdoCsv.Checked = True Then Exit Sub
                chkFTMix.Enabled = blnTarget
                numFTRLen.Enabled = blnTarget
        End Select
        Me.Refresh()
    End Sub

    '------------------------------------------------------------------------------------------------------------------------------
    '   イベント(フォーマットラジオボタン)
    '   [買・内]を選んだ時[売・外]も選択する
    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub rdo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoBuy.CheckedChanged, rdoIn.CheckedChanged
        ' Only a button becoming checked acts, and unchecking is ignored. Checking rdoBuy checks
        ' rdoOut; checking rdoIn checks rdoRcv only while rdoBuy is also checked, so with rdoBuy
        ' off, choosing rdoIn leaves rdoRcv as it is.
        Dim objSender As RadioButton = CType(sender, RadioButton)
        Select Case objSender.Name
            Case "rdoBuy"
                If objSender.Checked = True Then
                    rdoOut.Checked = True
                End If
            Case "rdoIn"
                If objSender.Checked = True And rdoBuy.Checked = True Then
                    rdoRcv.Checked = True
                End If
        End Select
    End Sub

End Class
