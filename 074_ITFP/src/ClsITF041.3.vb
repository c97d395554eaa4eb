'''============================================================================
'''   <name>ITFP.ClsITF041</name>
'''   <summary>ファイル登録処理</summary>
'''   <remarks>
'''   </remarks>
'''============================================================================
#Region "使用クラス定義"
Imports ITYP
Imports System.Windows.Forms
Imports ITZP
Imports System.Drawing
Imports ITBP
Imports ITOP
Imports System.IO
Imports System.Net.Sockets
Imports System.Data
Imports HTTPLIB
Imports CylaNor

#End Region

Partial Public Class ClsITF041
    Inherits System.Windows.Forms.Form

#Region "メンバー変数定義"

#End Region

#Region "入力内容のチェック"
    '''=========================================================================
    ''' <summary>入力チェック処理</summary>
    '''<remarks>
    '''</remarks>
    '''=========================================================================
    Private Function LP_DataCheckProc() As Boolean
        '変数の定義
        Dim ctl As Control
        ' Eight slots (0 to 7); slot 0 stays unused and slots 1 to 7 receive, in list order, the
        ' identifiers that passed the length check, with intDelData holding how many slots are
        ' filled so far.
        Dim strDelData(7) As String
        Dim intDelData As Integer
        ' Holds the seven identifier text boxes in the fixed order FH, DH, HO, DM, MO, DT, FT;
        ' this order decides which of two equal identifiers gets flagged, because each one is only
        ' compared with those accepted before it.
        Dim ctlList As New Collection
        ' Every control that fails a check is added here with its message already placed in its
        ' Tag; the collection both drives SetCtlError and decides the return value.
        Dim ocllCtlError2 As New Collection

        '前回設定したTagの初期化
        For Each ctl In grpData.Controls
            ' Only direct children of grpData with one of these name prefixes have their earlier
            ' error state released, so messages left from a previous run do not remain when the
            ' same control now passes.
            If Mid(ctl.Name, 1, 3) = "txt" Or _
               Mid(ctl.Name, 1, 3) = "cbo" Or _
               Mid(ctl.Name, 1, 3) = "chk" Then
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(ctl)
            ElseIf Mid(ctl.Name, 1, 3) = "num" Then
                Call ITZ99Z.p_ITZ09C.ReleaseCtlError(ctl)
            End If
        Next

        ' In CSV mode the only rule is that a line-end code is chosen; all identifier and
        ' record-length checks below apply to fixed-length mode only.
        If rdoCsv.Checked Then

            '行末コードチェック
            '未入力チェック
            If Trim(cboLine.Text) = String.Empty Then
                cboLine.Tag = "改行コードを指定して下さい"
                ocllCtlError2.Add(cboLine)
            End If
        Else
            ' Inside this block a leading dot (.LenB, .RPadB) calls a method of p_ITZ09A, while a
            ' bare LenB is the local integer declared just below, which shares the method's name.
            With ITZ99Z.p_ITZ09A

                ' The identifier length entered on screen; the same control is saved as IDTLEN.
                ' CInt raises an exception if the text cannot be converted, so this line expects a
                ' numeric entry.
                Dim LenB As Integer = CInt(numRLen.Text)
                Dim argElm As Integer

                ' Padding is applied only when the right-trimmed text is no longer than the
                ' required length, so a short entry is widened to the required length, for example
                ' "AB" with length 3, while an over-long entry such as "ABCD" is left unchanged
                ' and is then caught by the length comparison in the loop below.
                If ITZ99Z.p_ITZ09A.LenB(RTrim(txtFHIdt.Text)) <= LenB Then
                    txtFHIdt.Text = .RPadB(Me.txtFHIdt.Text, LenB)
                End If
                ctlList.Add(txtFHIdt)
                If ITZ99Z.p_ITZ09A.LenB(RTrim(txtDHIdt.Text)) <= LenB Then
                    txtDHIdt.Text = .RPadB(Me.txtDHIdt.Text, LenB)
                End If
                ctlList.Add(txtDHIdt)
                If ITZ99Z.p_ITZ09A.LenB(RTrim(txtHOIdt.Text)) <= LenB Then
                    txtHOIdt.Text = .RPadB(Me.txtHOIdt.Text, LenB)
                End If
                ctlList.Add(txtHOIdt)
                If ITZ99Z.p_ITZ09A.LenB(RTrim(txtDMIdt.Text)) <= LenB Then
                    txtDMIdt.Text = .RPadB(Me.txtDMIdt.Text, LenB)
                End If
                ctlList.Add(txtDMIdt)
                If ITZ99Z.p_ITZ09A.LenB(RTrim(txtMOIdt.Text)) <= LenB Then
                    txtMOIdt.Text = .RPadB(Me.txtMOIdt.Text, LenB)
                End If
                ctlList.Add(txtMOIdt)
                If ITZ99Z.p_ITZ09A.LenB(RTrim(Me.txtDTIdt.Text)) <= LenB Then
                    txtDTIdt.Text = .RPadB(Me.txtDTIdt.Text, LenB)
                End If
                ctlList.Add(txtDTIdt)
                If ITZ99Z.p_ITZ09A.LenB(RTrim(txtFTIdt.Text)) <= LenB Then
                    txtFTIdt.Text = .RPadB(Me.txtFTIdt.Text, LenB)
                End If
                ctlList.Add(txtFTIdt)

                ' Disabled boxes are skipped entirely, so a record type that is switched off
                ' through its usage checkbox (see CheckBox_CheckedChanged) takes no part in either
                ' the length check or the duplicate check.
                For Each ctl In ctlList
                    If ctl.Enabled Then
                        '未入力チェック
                        If .LenB(ctl.Text) <> LenB Then
                            ctl.Tag = "指定した識別子項長と入力された識別子の項目長が一致しません"
                            ocllCtlError2.Add(ctl)
                        Else
                            ' The current identifier is compared with every identifier accepted
                            ' earlier; for example, if FH and DH are both "01", DH is flagged. A
                            ' control that matches several earlier entries is added to the error
                            ' collection once per match.
                            For argElm = 1 To intDelData
                                '重複チェック
                                If ctl.Text = strDelData(argElm) Then
                                    ctl.Tag = "識別子が重複しています"
                                    ocllCtlError2.Add(ctl)
                                End If
                            Next

                            ' The identifier is stored even when it was just flagged as a
                            ' duplicate, so later boxes are also compared with it; only entries
                            ' with the wrong length are left out of the array.
                            intDelData = intDelData + 1
                            strDelData(intDelData) = ctl.Text

                        End If
                    End If
                Next


                '重複チェック
                If chkFTUsg.Checked Then
                    ' When the FT record is in use, its text is compared with the stored
                    ' identifiers except the last slot. A valid FT entry is the last one stored
                    ' because FT comes last in ctlList, so this loop does not compare FT with
                    ' itself.
                    For argElm = 1 To intDelData - 1
                        '重複チェック
                        If txtFTIdt.Text = strDelData(argElm) Then
                            ctl.Tag = "識別子が重複しています"
                            ocllCtlError2.Add(ctl)
                        End If
                    Next
                End If

                '各レコードの長さの整合チェック
                If Me.LP_MaxRLen(Me.numFHRLen) = False Then
                    ' Each record-length box is checked against the base record length by
                    ' LP_MaxRLen, which also writes the message into the box's Tag before it is
                    ' added here.
                    ocllCtlError2.Add(Me.numFHRLen)
                End If

                If Me.LP_MaxRLen(Me.numDHRLen) = False Then
                    ocllCtlError2.Add(Me.numDHRLen)
                End If

                If Me.LP_MaxRLen(Me.numHORLen) = False Then
                    ocllCtlError2.Add(Me.numHORLen)
                End If

                If Me.LP_MaxRLen(Me.numDMRLen) = False Then
                    ocllCtlError2.Add(Me.numDMRLen)
                End If

                If Me.LP_MaxRLen(Me.numMORLen) = False Then
                    ocllCtlError2.Add(Me.numMORLen)
                End If

                If Me.LP_MaxRLen(Me.numDTRLen) = False Then
                    ocllCtlError2.Add(Me.numDTRLen)
                End If

                If Me.LP_MaxRLen(Me.numFTRLen) = False Then
                    ocllCtlError2.Add(Me.numFTRLen)
                End If
            End With
        End If

        'エラーが存在すればerror関数へパラメータセット
        Call ITZ99Z.p_ITZ09C.SetCtlError(ocllCtlError2)

        ' The function returns True only when no check added a control. SetCtlError above is
        ' called in every case, including when the collection is empty.
        If ocllCtlError2.Count = 0 Then
            LP_DataCheckProc = True
        Else
            LP_DataCheckProc = False
        End If

    End Function

    '''=========================================================================
    ''' <summary>各レコードパターンの長さ入力チェック</summary>
    ''' <param name="numRLen">レコード長</param>
    '''<remarks>
    '''</remarks>
    '''=========================================================================
    Public Function LP_MaxRLen(ByVal numRLen As ClsITY012) As Boolean

        ' The largest record length allowed for the given record type; it comes from the base
        ' record length numKihonRLen.
        Dim intBaseRLen As Integer


        ' A disabled length box, meaning a record type that is not used, always passes, so its
        ' value is never compared.
        If numRLen.Enabled = False Then
            Return True
        End If

        ' For the DM record, when the multi-record option is checked, the allowed length is half
        ' the base length, truncated by Fix; for example, a base of 255 gives 127.5, which becomes
        ' 127.
        If numRLen.Name = "numDMRLen" And chkDMMlt.Checked = True Then
            intBaseRLen = CInt(Fix(Convert.ToDouble(Me.numKihonRLen.ValueText) * 0.5))
        Else
            intBaseRLen = Convert.ToInt32(Me.numKihonRLen.ValueText)
        End If

        ' The check fails only when the record length is greater than the base; an equal value
        ' passes. For example, with a base of 128, a value of 130 is rejected and a value of 128
        ' is accepted.
        If intBaseRLen < Convert.ToInt32(numRLen.ValueText) Then
            numRLen.Tag = "指定したレコード長が大きすぎます"
            Return False
        End If

        Return True

    End Function

    '''=========================================================================
    ''' <summary>データ保存処理</summary>
    '''<remarks>
    '''</remarks>
    '''=========================================================================
    Private Sub LP_DataSaveProc()

        '変数の定義
        Dim drwData As DataRow
        Dim tblData As DataTable

        ' When GetConfFile reports that the configuration for strXmlNM exists, the existing table
        ' is reused and emptied, so each save replaces every row instead of adding to them.
        ' Otherwise a new table is created with the five columns that the rows below fill.
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", Me.strXmlNM) Then
            tblData = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(Me.strXmlNM)
            tblData.Clear()
        Else
            tblData = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(Me.strXmlNM)
            tblData.Columns.Add("KUBUN")    '区分
            tblData.Columns.Add("KEY1")     '項目１　FILE or RECORD
            ' Every row has the same shape: KUBUN is the table name, KEY1 separates file-wide
            ' settings (FILE) from per-record settings (RECORD), and KEY2 and KEY3 name the
            ' setting.
            tblData.Columns.Add("KEY2")     '項目２　FORMAT or BASELEN or IDTPOS or IDTLEN or IDTLINE　又はFH or DH or HO or DM or MO or DT or FT
            tblData.Columns.Add("KEY3")     '項目３
            tblData.Columns.Add("VALUE")    '値
        End If

        'レコード作成
        drwData = tblData.NewRow

        'ファイルフォーマット
        drwData("KUBUN") = Me.strXmlNM
        ' Five FILE rows come first (FORMAT, BASELEN, IDTPOS, IDTLEN, IDTLINE). They are written
        ' whatever the current mode is, so in CSV mode the fixed-length values are still saved,
        ' and in fixed mode the line-end code is saved too.
        drwData("KEY1") = "FILE"
        drwData("KEY2") = "FORMAT"
        drwData("KEY3") = ""
        ' FORMAT is "FIXED" when the fixed-length option is checked and "CSV" in every other case.
        If rdoFix.Checked Then
            drwData("VALUE") = "FIXED"
        Else
            drwData("VALUE") = "CSV"
        End If
        tblData.Rows.Add(drwData)

        'レコード長
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "FILE"
        drwData("KEY2") = "BASELEN"
        drwData("KEY3") = ""
        drwData("VALUE") = Me.numKihonRLen.ValueText
        tblData.Rows.Add(drwData)

        '識別子開始位置
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "FILE"
        drwData("KEY2") = "IDTPOS"
        drwData("KEY3") = ""
        drwData("VALUE") = Me.numStrtPos.ValueText
        tblData.Rows.Add(drwData)

        '識別子の長さ
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "FILE"
        drwData("KEY2") = "IDTLEN"
        drwData("KEY3") = ""
        ' IDTLEN is taken from the same numRLen box that LP_DataCheckProc uses as the required
        ' identifier length.
        drwData("VALUE") = Me.numRLen.ValueText
        tblData.Rows.Add(drwData)

        '行末コード
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "FILE"
        drwData("KEY2") = "IDTLINE"
        drwData("KEY3") = ""
        ' The line-end code is saved as entered, even in fixed mode, where LP_DataCheckProc does
        ' not check it.
        drwData("VALUE") = Me.cboLine.Text
        tblData.Rows.Add(drwData)

        'ファイルヘッダリカード識別子
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "FH"
        drwData("KEY3") = "IDENT"
        ' When LP_DataCheckProc has run in fixed mode beforehand, the text stored here is the
        ' value it padded to the identifier length.
        drwData("VALUE") = Me.txtFHIdt.Text
        tblData.Rows.Add(drwData)

        '使わない時
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "FH"
        drwData("KEY3") = "USAGE"
        ' USAGE, like MIXEDREC and MULTIREC, is stored as the string "YES" or "NO" rather than as
        ' a Boolean.
        If Me.chkFHUsg.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        '混在している
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "FH"
        drwData("KEY3") = "MIXEDREC"
        If Me.chkFHMix.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        'レコード長
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "FH"
        drwData("KEY3") = "RECLEN"
        ' Each record type writes IDENT, USAGE, MIXEDREC and RECLEN in this order. Rows for
        ' disabled record types are written too, with whatever values their controls hold.
        drwData("VALUE") = CStr(Me.numFHRLen.ValueText)
        tblData.Rows.Add(drwData)

        'データヘッダレコード識別子
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DH"
        drwData("KEY3") = "IDENT"
        drwData("VALUE") = Me.txtDHIdt.Text
        tblData.Rows.Add(drwData)

        '使わない時
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DH"
        drwData("KEY3") = "USAGE"
        If Me.chkDHUsg.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        '混在している
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DH"
        drwData("KEY3") = "MIXEDREC"
        If Me.chkDHMix.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        'レコード長
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DH"
        drwData("KEY3") = "RECLEN"
        drwData("VALUE") = CStr(Me.numDHRLen.ValueText)
        tblData.Rows.Add(drwData)

        '発注ヘッダレコードID
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "HO"
        drwData("KEY3") = "IDENT"
        drwData("VALUE") = Me.txtHOIdt.Text
        tblData.Rows.Add(drwData)

        '使わない時
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "HO"
        drwData("KEY3") = "USAGE"
        If Me.chkHOUsg.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        '混在している
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "HO"
        drwData("KEY3") = "MIXEDREC"
        If Me.chkHOMix.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        'レコード長
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "HO"
        drwData("KEY3") = "RECLEN"
        drwData("VALUE") = CStr(Me.numHORLen.ValueText)
        tblData.Rows.Add(drwData)

        '発注明細レコード識別子
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DM"
        drwData("KEY3") = "IDENT"
        drwData("VALUE") = Me.txtDMIdt.Text
        tblData.Rows.Add(drwData)

        '使わない時
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DM"
        drwData("KEY3") = "USAGE"
        If Me.chkDMUsg.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        '複数レコードが１レコードにまとめられている
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DM"
        drwData("KEY3") = "MULTIREC"
        ' DM is the only record type with a fifth row, MULTIREC. Its flag also halves the length
        ' that LP_MaxRLen allows for numDMRLen.
        If Me.chkDMMlt.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        '識別子項目が混在している
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DM"
        drwData("KEY3") = "MIXEDREC"
        If Me.chkDMMix.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        'レコード長
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DM"
        drwData("KEY3") = "RECLEN"
        drwData("VALUE") = CStr(Me.numDMRLen.ValueText)
        tblData.Rows.Add(drwData)

        'モデルヘッダレコード識別子
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "MO"
        drwData("KEY3") = "IDENT"
        drwData("VALUE") = Me.txtMOIdt.Text
        tblData.Rows.Add(drwData)

        '使わない時
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "MO"
        drwData("KEY3") = "USAGE"
        If Me.chkMOUsg.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        '混在している
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "MO"
        drwData("KEY3") = "MIXEDREC"
        If Me.chkMOMix.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        'レコード長
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "MO"
        drwData("KEY3") = "RECLEN"
        drwData("VALUE") = CStr(Me.numMORLen.ValueText)
        tblData.Rows.Add(drwData)

        '直送ヘッダレコード識別子
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DT"
        drwData("KEY3") = "IDENT"
        drwData("VALUE") = Me.txtDTIdt.Text
        tblData.Rows.Add(drwData)

        '使わない時
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DT"
        drwData("KEY3") = "USAGE"
        If Me.chkDTUsg.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        '混在している
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DT"
        drwData("KEY3") = "MIXEDREC"
        If Me.chkDTMix.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        'レコード長
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "DT"
        drwData("KEY3") = "RECLEN"
        drwData("VALUE") = CStr(Me.numDTRLen.ValueText)
        tblData.Rows.Add(drwData)


        'ファイルトレイラリカード識別子
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "FT"
        drwData("KEY3") = "IDENT"
        drwData("VALUE") = Me.txtFTIdt.Text
        tblData.Rows.Add(drwData)

        '使わない時
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "FT"
        drwData("KEY3") = "USAGE"
        If Me.chkFTUsg.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        '混在している
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "FT"
        drwData("KEY3") = "MIXEDREC"
        If Me.chkFTMix.Checked Then
            drwData("VALUE") = "YES"
        Else
            drwData("VALUE") = "NO"
        End If
        tblData.Rows.Add(drwData)

        'レコード長
        drwData = tblData.NewRow

        drwData("KUBUN") = Me.strXmlNM
        drwData("KEY1") = "RECORD"
        drwData("KEY2") = "FT"
        drwData("KEY3") = "RECLEN"
        drwData("VALUE") = CStr(Me.numFTRLen.ValueText)
        ' This is the last of the 34 rows (5 FILE rows plus 4 for each record type and 5 for DM).
        ' AcceptChanges then commits them so the table has no pending changes, and PutConfFile
        ' writes the table out.
        tblData.Rows.Add(drwData)

        '指定したレコードを更新対象とする
        tblData.AcceptChanges()

        'XML出力処理
        Call ITZ99Z.p_ITZ09E.PutConfFile("", "", Me.strXmlNM)

    End Sub
#End Region

#Region "イベント制御"
    '''=========================================================================
    ''' <summary>チェックボックスイベント</summary>
    '''<remarks>マスタの有効化　無効化</remarks>
    '''=========================================================================
    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFTUsg.CheckedChanged, chkDTUsg.CheckedChanged, chkMOUsg.CheckedChanged, chkHOUsg.CheckedChanged, chkFHUsg.CheckedChanged

        ' sender is read late-bound as Object, so sender.Checked compiles only with Option Strict
        ' Off.
        Dim argFlg As Boolean

        argFlg = sender.Checked   '発生元チェックState

        '選択したマスタｹﾞｰｷﾝｸﾞ
        Select Case CType(sender, Control).Name
            ' Only the usage boxes for FH, HO, MO, DT and FT are wired to this handler. Each case
            ' first enables or disables that record's identifier box and link to match the
            ' checkbox state.
            Case "chkFHUsg"
                txtFHIdt.Enabled = argFlg
                Me.lnkFHRecset.Enabled = argFlg
                ' In CSV mode the handler returns at this point, leaving the mix checkbox and
                ' record-length box unchanged and skipping the Refresh call at the end. Those two
                ' controls are switched only in fixed mode.
                If rdoCsv.Checked Then
                    Exit Sub
                End If
                chkFHMix.Enabled = argFlg
                ' Disabling the length box here is what makes LP_MaxRLen accept it without any
                ' comparison, and it also removes the identifier box from LP_DataCheckProc's
                ' checks.
                numFHRLen.Enabled = argFlg

            Case "chkHOUsg"
                txtHOIdt.Enabled = argFlg
                Me.lnkHORecset.Enabled = argFlg
                If rdoCsv.Checked Then
                    Exit Sub
                End If
                chkHOMix.Enabled = argFlg
                numHORLen.Enabled = argFlg
            Case "chkMOUsg"
                txtMOIdt.Enabled = argFlg
                Me.lnkMORecset.Enabled = argFlg
                If rdoCsv.Checked Then
                    Exit Sub
                End If
                chkMOMix.Enabled = argFlg
                numMORLen.Enabled = argFlg
            Case "chkDTUsg"
                txtDTIdt.Enabled = argFlg
                Me.lnkDTRecset.Enabled = argFlg
                If rdoCsv.Checked Then
                    Exit Sub
                End If
                chkDTMix.Enabled = argFlg
                numDTRLen.Enabled = argFlg
            Case "chkFTUsg"
                txtFTIdt.Enabled = argFlg
                Me.lnkFTRecset.Enabled = argFlg
                If rdoCsv.Checked Then
                    Exit Sub
                End If
                chkFTMix.Enabled = argFlg
                numFTRLen.Enabled = argFlg
        End Select

        '再表示
        Refresh()
    End Sub


    '''=========================================================================
    ''' <summary>ラジオボタンクリックイベント</summary>
    '''<remarks></remarks>
    '''=========================================================================
    Private Sub rdo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoBuy.CheckedChanged, rdoIn.CheckedChanged

        Dim argRdo As RadioButton

        argRdo = CType(sender, RadioButton)

        ' Checking rdoBuy always selects rdoOut as well. Checking rdoIn selects rdoRcv only while
        ' rdoBuy is also checked. Unchecking either button changes nothing else.
        Select Case argRdo.Name
            Case "rdoBuy"
                If argRdo.Checked Then
                    rdoOut.Checked = True
                End If
            Case "rdoIn"
                If argRdo.Checked And rdoBuy.Checked Then
                    rdoRcv.Checked = True
                End If

        End Select

    End Sub

#End Region

End Class
