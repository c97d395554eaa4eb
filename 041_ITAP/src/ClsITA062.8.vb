' Fills the entry screen from the working header rows (drcDSHTemp) and detail rows (drcDSMTemp),
' and assigns new slip numbers from the numbering master ITMSAI. LPsubDisplay copies the first
' header row into the header controls only on initial display, then redraws up to six detail lines
' starting at the form-level intStartRow, so scrolling can call it again with blnInit False.
' Columns without a fixed control are resolved through BINDTRN and BINDMST entries of the shared
' module configuration p_dsModConf, keyed by form name and control name; the Get functions read
' through these entries and LPsubSetBindTrnValue writes back through them. LPstrGetAutoNumber
' derives a candidate from the stored number, keeps it in the form-level lngAutoNumber, and scans
' the whole number range when LPblnIsExistDenNo rejects that candidate.
Imports System.Data.OleDb
Imports ITYP

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------------
    ' 機能：委託変換　画面定数定義
    '---------------------------------------------------------------------------

    'コントロール汎用用

    '明細部データセット格納用


    '---------------------------------------------------------------------------
    ' 機能：画面表示
    ' 引数：intKinoutMode  機能区分  0:新規登録モード  1:修正／一覧モード
    ' 　　：blnInit   初期表示フラグ True:初期表示時にセットする共通項目を設定
    ' 　　　　　　　　　　　　　　　　False:一覧データにフォーカスした時に表示する項目を設定
    ' 戻値：なし
    '---------------------------------------------------------------------------
    Private Sub LPsubDisplay( _
      ByVal intKinoutMode As Integer, _
      ByVal blnInit As Boolean)

        Dim intCnt As Integer
        Dim intEndRow As Integer
        Dim strSQL As String
        Dim objBufMse As Object()                                              '検索画面入力用生産者コードバッファ
        Dim drHeader As DataRow                                               '表示行カレントデータロー設定

        '初期処理時の処理
        If blnInit = True Then
            '明細部表示開始行の初期化
            ctlVScrollBar.Maximum = drcDSMTemp.Count
            ' The scroll range equals the number of detail rows and display restarts at row 1;
            ' intStartRow is the form-level offset that the detail loop below also uses when
            ' blnInit is False.
            ctlVScrollBar.Value = 1
            intStartRow = 1

            'カレントデータロー設定
            drHeader = drcDSHTemp(0)

            '''''''''''''''''''''''''''''ヘッダー情報設定部'''''''''''''''''''''''''''''
            'コントロール設定
            cboKSeikyoCD.SelectedIndex = cboKSeikyoCD.FindString(drHeader("DSH_SEI_CD") & "")

            ' Appending "" turns a DBNull column into an empty string, so null header fields show
            ' as blank text instead of failing the assignment.
            txtSyaCD.Text = drHeader("DSH_HSI_CD") & ""

            txtSyaNM.Text = drHeader("DSH_SEI_NM") & ""

            txtMseCD.Text = drHeader("DSH_MSE_CD") & ""

            txtMseNM.Text = drHeader("DSH_MSE_KANA") & ""

            ' FindString matches the start of an item's text, so the stored code only needs to be
            ' a prefix of the item; when nothing matches it returns -1, which leaves the combo
            ' with no selection.
            cboBstKbn.SelectedIndex = cboBstKbn.FindString(drHeader("DSH_BST_CD") & "")

            txtBstNM.Text = drHeader("DSH_SYA_KANA") & ""

            cboNDenKbn.SelectedIndex = cboNDenKbn.FindString(drHeader("DSH_NDN_KBN") & "")

            txtKDenKbn.Text = drHeader("DSH_DEN_KBN") & ""

            '生産者コードより納入先コード設定
            txtSyaCD.Text = drHeader("DSH_HSI_CD") & ""

            ' Lists the non-deleted delivery destinations for the current chain, vendor and the
            ' producer code just shown; the second column joins name and kana with ':'.
            strSQL = "SELECT COP_MSE_CD,COP_MSE_NM & ':' & COP_MSE_KAN "
            strSQL &= "FROM  ITMCOP" & vbCrLf
            strSQL &= "WHERE COP_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
            strSQL &= "AND   COP_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
            strSQL &= "AND   COP_DEL_F = 0" & vbCrLf
            strSQL &= "AND   COP_HSI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(txtSyaCD.Text) & "'" & vbCrLf
            '納入先コード
            cboNounyuCD.Items.Clear()
            ' Both buffers are filled from the same query, with 1 and 0 as the second argument;
            ' only a copy of objBufMse's entries is put into the combo.
            ITZ99Z.p_ITZ09G.GetCboString(objBufNos, 1, strSQL, True)
            ITZ99Z.p_ITZ09G.GetCboString(objBufMse, 0, strSQL, True)
            cboNounyuCD.Items.AddRange(objBufMse.Clone())
            ' The combo text is cleared before the stored code is set, so no text from a previous
            ' header remains; txtNounyuKANA is set provisionally here and then overwritten from
            ' DSH_NOS_KANA.
            cboNounyuCD.Text = ""
            txtNounyuKANA.Text = txtMseNM.Text
            cboNounyuCD.Text = drHeader("DSH_NOS_CD") & ""

            txtNounyuKANA.Text = drHeader("DSH_NOS_KANA") & ""

            '取引先CD
            If drHeader("DSH_TRI_CD") & "" = "" Then
                ' An empty trading-partner code is defaulted to the current vendor and written
                ' into the header row itself, so showing the screen changes the working data.
                drHeader("DSH_TRI_CD") = ITZ99Z.p_strVenderCD
                cboTriCD.SelectedIndex = cboTriCD.FindString(drHeader("DSH_TRI_CD") & "")
                ' The objBufTri entry at the selected index is split on ':'; part 1 is the name
                ' and part 2 goes to DSH_NTS_CD, e.g. "A:B:C" gives "B" and "C". FindString must
                ' have found the code and the entry must have three parts, otherwise indexing
                ' fails.
                txtTriNM.Text = CType(objBufTri(cboTriCD.SelectedIndex), String).Split(CType(":", Char))(1)

                drHeader("DSH_JUN_KANA") = CType(objBufTri(cboTriCD.SelectedIndex), String).Split(CType(":", Char))(1)
                drHeader("DSH_NTS_CD") = CType(objBufTri(cboTriCD.SelectedIndex), String).Split(CType(":", Char))(2)
            Else
                cboTriCD.SelectedIndex = cboTriCD.FindString(drHeader("DSH_TRI_CD") & "")
                txtTriNM.Text = drHeader("DSH_JUN_KANA") & ""

            End If

            txtKToriCD.Text = drHeader("DSH_KTO_CD") & ""

            ' txtSyaNM, txtMseCD and txtMseNM were already set above; these later assignments are
            ' the values that remain on screen.
            txtSyaNM.Text = drHeader("DSH_SEI_KANA") & ""

            txtMseCD.Text = drHeader("DSH_MSE_CD") & ""

            txtMseNM.Text = drHeader("DSH_MSE_KANA") & ""

            txtRenNo.Text = drHeader("DSH_REN_NO") & ""

            txtKikCD.Text = drHeader("DSH_KIK_CD") & ""

            cboTokKbn.SelectedIndex = cboTokKbn.FindString(drHeader("DSH_TOK_KBN") & "")

            txtBun.Text = drHeader("DSH_BUN_CD") & ""

            txtBMessage.Text = drHeader("DSH_BUT_MSG") & ""

            txtOkurijyo.Text = drHeader("DSH_OKR_NO") & ""

            cboUnsoten.SelectedIndex = cboUnsoten.FindString(drHeader("DSH_USO_CD") & "")

            txtRenrakusaki.Text = drHeader("DSH_USO_REN") & ""


            ' A stored date of 0 shows as blank; any other value is zero-padded to eight digits,
            ' e.g. 1234567 becomes "01234567".
            txtHattyubi.Text = IIf(drHeader("DSH_HAT_DT") = 0, "", Format(drHeader("DSH_HAT_DT"), "00000000"))

            txtNouhinbi.Text = IIf(drHeader("DSH_NOU_DT") = 0, "", Format(drHeader("DSH_NOU_DT"), "00000000"))

            txtSyukabi.Text = IIf(drHeader("DSH_SHU_DT") = 0, "", Format(drHeader("DSH_SHU_DT"), "00000000"))

            '自由エリア
            txtFree1.Text = LPstrGetBindTrnValue("txtFree1", drHeader)

            ' Free-area controls read whichever column the BINDTRN mapping names, and stay blank
            ' when no mapping or column exists.
            txtFree2.Text = LPstrGetBindTrnValue("txtFree2", drHeader)

            txtＴukaCd.Text = drHeader("DSH_NBA_CD") & ""

            txtFree3.Text = LPstrGetBindTrnValue("txtFree3", drHeader)


            txtFree4.Text = LPstrGetBindTrnValue("txtFree4", drHeader)

        End If

        '明細行の表示
        If drcDSMTemp.Count > 6 Then
            ' Six detail lines are shown at most; with fewer rows only the first lines are filled,
            ' and lines beyond intEndRow are not cleared here.
            intEndRow = 6
        Else
            intEndRow = drcDSMTemp.Count
        End If

        For intCnt = 1 To intEndRow
            drHeader = drcDSMTemp(intCnt - 1 + (intStartRow - 1))

            ' Detail controls are found in clcDetail by base name plus line number, e.g.
            ' "numFreeA1"; the cast requires that control to be of the named type.
            CType(clcDetail("numFreeA" & intCnt.ToString), ClsITY012).Text = LPstrGetBindTrnValue("numFreeA", drHeader)
            CType(clcDetail("txtFreeB" & intCnt.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", drHeader)
            CType(clcDetail("txtFreeC" & intCnt.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", drHeader)
            CType(clcDetail("cboNShoCD" & intCnt.ToString), System.Windows.Forms.ComboBox).SelectedIndex = CType(clcDetail("cboNShoCD" & intCnt.ToString), System.Windows.Forms.ComboBox).FindString(drHeader("DSM_SHO_CD") & "")
            CType(clcDetail("txtShoCD" & intCnt.ToString), ClsITY011).Text = drHeader("DSM_HSH_CD") & ""
            CType(clcDetail("txtJanCD" & intCnt.ToString), ClsITY011).Text = drHeader("DSM_JAN_CD") & ""
            CType(clcDetail("txtShoNM" & intCnt.ToString), ClsITY011).Text = drHeader("DSM_SHO_KANA") & ""
            CType(clcDetail("numNGentan" & intCnt.ToString), ClsITY012).ValueText = Val(drHeader("DSM_GEN_TAN"))
            CType(clcDetail("numBaitan" & intCnt.ToString), ClsITY012).ValueText = Val(drHeader("DSM_BAI_TAN"))
            CType(clcDetail("numIrisu" & intCnt.ToString), ClsITY012).ValueText = Val(drHeader("DSM_IRISU"))

            CType(clcDetail("numTanisu" & intCnt.ToString), ClsITY012).ValueText = drHeader("DSM_HTN_SU")

            CType(clcDetail("numSuryo" & intCnt.ToString), ClsITY012).ValueText = drHeader("DSM_SU")
            CType(clcDetail("numGenkin" & intCnt.ToString), ClsITY012).ValueText = Val(drHeader("DSM_SEI_GNK"))
            CType(clcDetail("numNGenkin" & intCnt.ToString), ClsITY012).ValueText = Val(drHeader("DSM_GEN_GAK"))
            CType(clcDetail("numBaikin" & intCnt.ToString), ClsITY012).ValueText = Val(drHeader("DSM_BAI_GAK"))

            CType(clcDetail("txtIro" & intCnt.ToString), ClsITY011).Text = drHeader("DSM_IRO_KANA") & ""
            CType(clcDetail("txtSiz" & intCnt.ToString), ClsITY011).Text = drHeader("DSM_SIZ_KANA") & ""

            CType(clcDetail("numTani" & intCnt.ToString), ClsITY012).ValueText = Val(drHeader("DSM_HTN_KBN"))
            CType(clcDetail("numBandor" & intCnt.ToString), ClsITY012).Text = drHeader("DSM_BAN_SU")
            ' numNGentan already got ValueText from Val(DSM_GEN_TAN) above; this Text assignment
            ' runs after it.
            CType(clcDetail("numNGentan" & intCnt.ToString), ClsITY012).Text = drHeader("DSM_GEN_TAN")
            CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011).Text = IIf(drHeader("DSM_SEI_DT") = 0, "", Format(drHeader("DSM_SEI_DT"), "00000000"))
            CType(clcDetail("txtShomibi" & intCnt.ToString), ClsITY011).Text = IIf(drHeader("DSM_SHO_DT") = 0, "", Format(drHeader("DSM_SHO_DT"), "00000000"))
            CType(clcDetail("numGentan" & intCnt.ToString), ClsITY012).ValueText = Val(drHeader("DSM_SEI_GEN"))

        Next
        ' Totals and the shipped check depend on the whole slip, so they run only on initial
        ' display and not on each scroll.
        If blnInit = True Then
            '合計行の表示
            LPsubSum()

            drHeader = drcDSHTemp(0)

            ' A non-null shipping-confirmed date shows the picture box and a message; Return skips
            ' the line that hides the box.
            If IsDBNull(drHeader("DSH_SHK_DT")) = False Then
                ctlPictureBox.Visible = True
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "該当の伝票は出荷確定済です", Me.Text)
                Return
            End If
            ctlPictureBox.Visible = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    ' 機能：変換テーブル(ITYCNV)によりコントロールに表示すべきテーブル(トラン)の
    '       フィールドの値を返す
    ' 引数：strName --> コントロール名
    ' 戻値：表示すべきテーブル(トラン)のフィールドの値
    '---------------------------------------------------------------------------
    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As DataRow) As String

        Dim dsConf As DataSet
        Dim drConf As DataRow()
        Dim strField As String

        ' Looks up the CONTROL/form name/control name/BINDTRN entry; the first matching row's
        ' VALUE is taken as the column name in the given data row.
        dsConf = ITZ99Z.p_ITZ09E.p_dsModConf
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dsConf.Tables(c_STRFUNCCONF), drConf)

        ' With no mapping the control gets an empty string, so unmapped free fields display blank.
        If drConf.GetLength(0) = 0 Then
            LPstrGetBindTrnValue = String.Empty
        Else

            strField = drConf(0)("VALUE")

            ' Columns are scanned by exact name; a null value and a column missing from the row
            ' both give an empty string, and any other value is converted to String implicitly.
            For Each dc As DataColumn In drCurrent.Table.Columns
                If dc.ColumnName = strField Then
                    If IsDBNull(drCurrent(strField)) = True Then
                        LPstrGetBindTrnValue = String.Empty
                        Exit Function
                    Else
                        LPstrGetBindTrnValue = drCurrent(strField)
                        Exit Function
                    End If
                End If
            Next

            LPstrGetBindTrnValue = String.Empty

        End If

    End Function

    '---------------------------------------------------------------------------
    ' 機能：変換テーブル(ITYCNV)によりコントロールにセットすべきテーブルのフィールドの値を返す
    ' 引数：strName     --> コントロール名
    ' 　　：oleRdr　--> データリーダーオブジェクト
    ' 戻値：表示すべきテーブルのフィールドの値
    '---------------------------------------------------------------------------
    Private Function LPstrGetBindMstValue(ByVal strName As String, ByRef oleRdr As OleDb.OleDbDataReader) As String

        Dim dsConf As DataSet
        Dim drConf As DataRow()
        Dim intCnt As Integer
        Dim strField As String

        dsConf = ITZ99Z.p_ITZ09E.p_dsModConf
        ' Same lookup as the transaction version but with the BINDMST option, resolved against the
        ' field names of an open data reader.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDMST", dsConf.Tables(c_STRFUNCCONF), drConf)

        If drConf.GetLength(0) = 0 Then
            ' Chr(0) marks "no mapping or no such field", which lets callers tell it apart from a
            ' mapped field whose value is empty.
            LPstrGetBindMstValue = Chr(0)
        Else
            strField = drConf(0)("VALUE")
            For intCnt = 0 To oleRdr.FieldCount - 1
                If oleRdr.GetName(intCnt) = strField Then
                    LPstrGetBindMstValue = ITZ99Z.p_ITZ09D.GetString(oleRdr, strField)
                    Exit Function
                End If
            Next
            LPstrGetBindMstValue = Chr(0)
        End If

    End Function

    ''' <summary>
    ''' A control is left unchanged when the result is the Chr(0) marker, while a mapped empty value
    ''' still clears it.
    ''' </summary>
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ClsITY011, ByVal strName As String, ByRef oleRdr As OleDb.OleDbDataReader)

        Dim strData As String

        strData = LPstrGetBindMstValue(strName, oleRdr)

        If strData = Chr(0) Then
        Else
            ctlPara.Text = strData
        End If

    End Sub

    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ClsITY012, ByVal strName As String, ByRef oleRdr As OleDb.OleDbDataReader)

        Dim strData As String
        strData = LPstrGetBindMstValue(strName, oleRdr)

        If strData = Chr(0) Then
        Else
            ' Val reads the leading number of the text, e.g. "12.5" gives 12.5 and "abc" gives 0.
            ctlPara.ValueText = Val(strData)
        End If

    End Sub

    '---------------------------------------------------------------------------
    '機能:変換テーブル(ITYCNV)によりテーブル(トラン)へ、コントロールの値をセットする
    '引数:strName       --> コントロール名
    '    :ctlTarget     --> コントロールオブジェクト
    '戻値:なし
    '---------------------------------------------------------------------------
    Private Sub LPsubSetBindTrnValue( _
        ByVal strName As String, _
        ByRef ctlTarget As System.Windows.Forms.Control, _
        ByRef drCurrent As DataRow, _
        Optional ByRef IsChange As Boolean = False)

        Dim dsConf As DataSet
        Dim drConf As DataRow()
        Dim strField As String

        dsConf = ITZ99Z.p_ITZ09E.p_dsModConf
        ' Reverse of LPstrGetBindTrnValue: the control's value is written to the column named by
        ' the BINDTRN mapping, and nothing happens when the mapping or column is missing.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dsConf.Tables(c_STRFUNCCONF), drConf)
        If drConf.GetLength(0) = 0 Then
        Else
            strField = drConf(0)("VALUE")
            For Each dc As DataColumn In drCurrent.Table.Columns
                If dc.ColumnName = strField Then
                    Select Case True
                    ' The match uses the exact runtime type, so only ClsITY011 and ClsITY012
                    ' controls are written back; a type derived from either matches neither case.
                    Case ctlTarget.GetType Is (New ClsITY011).GetType
                        ' A null column counts as "" when compared; the column is overwritten
                        ' whether or not it differed. IsChange is only ever set True, so the
                        ' caller must start it False and can pass one variable through several
                        ' calls to learn whether any field changed.
                        If IIf(IsDBNull(drCurrent(strField)) = True, "", drCurrent(strField)) <> CType(ctlTarget, ClsITY011).Text Then IsChange = True
                        drCurrent(strField) = CType(ctlTarget, ClsITY011).Text
                    Case ctlTarget.GetType Is (New ClsITY012).GetType
                        ' For numeric controls a null column counts as 0 in the comparison.
                        If IIf(IsDBNull(drCurrent(strField)) = True, 0, drCurrent(strField)) <> CType(ctlTarget, ClsITY012).ValueText Then IsChange = True
                        drCurrent(strField) = CType(ctlTarget, ClsITY012).ValueText
                    Case ctlTarget.GetType Is (New ComboBox).GetType
                    End Select
                End If
            Next
        End If

    End Sub

    '---------------------------------------------------------------------------
    ' 機能：変換テーブル(ITYCNV)より機能情報を取得する
    ' 引数：strName  --> 機能名
    ' 　　：strOptionName  --> オプション名称
    ' 戻値：変換テーブル(ITYCNV)より取得した文字列を返す
    '---------------------------------------------------------------------------
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String

        Dim drConf As DataRow()

        ' General lookup for any option name under this form and the given name; returns the first
        ' row's VALUE, or an empty string when nothing is configured.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRFUNCCONF), drConf)
        If drConf.GetLength(0) = 0 Then
            Return String.Empty
        Else
            Return drConf(0)("VALUE")
        End If

    End Function

    '---------------------------------------------------------------------------
    '機能:採番マスターより伝票番号を自動計算する
    '引数:なし
    '戻値:採番された伝票番号を返す
    '---------------------------------------------------------------------------
    Private Function LPstrGetAutoNumber() As String

        Dim lngDenNo As Long
        Dim lngDenMin As Long
        Dim lngDenMax As Long
        Dim strDenFmt As String
        Dim strAutoNo As String
        Dim lngCnt As Long
        Dim strSQL As String

        '----------------------------------------------------------'
        '                  採番マスタ処理                          '
        '----------------------------------------------------------'

        strSQL = "SELECT *" & vbCrLf
        ' Reads the numbering row for the current chain and vendor; only the first row returned is
        ' used.
        strSQL &= "FROM ITMSAI" & vbCrLf
        strSQL &= "WHERE SAI_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL &= "AND   SAI_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf

        With ITZ99Z.p_ITZ09D
            .OpenReader(.p_oleRdr, strSQL)
            ' With no numbering row the reader is closed before returning an empty string, so the
            ' shared reader is not left open.
            If .p_oleRdr.Read = False Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "採番マスタが登録されていないため自動採番ができません", Me.Text)
                .p_oleRdr.Close()
                Return String.Empty
            End If

            lngDenNo = .GetDouble(.p_oleRdr, "SAI_DEN_NO")
            lngDenMin = .GetDouble(.p_oleRdr, "SAI_DEN_MIN")
            lngDenMax = .GetDouble(.p_oleRdr, "SAI_DEN_MAX")
            strDenFmt = .GetString(.p_oleRdr, "SAI_DEN_FMT")

            .p_oleRdr.Close()
        End With

        '採番マスタで設定された最小値・最大値をチェックするロジックは動作に不具合を起こす恐れが出てきたため、
        '全体への影響を避けることを目的に、とりあへず今回の修正では採番マスタで設定された最小値・最大値を使用しない
        lngDenMin = 1
        ' The minimum, maximum and format read from the master are replaced by fixed values, so
        ' only SAI_DEN_NO from the master affects the result.
        lngDenMax = 999999999
        strDenFmt = "000000000"

        ' lngAutoNumber is a form-level field; it receives the number after the stored one.
        lngAutoNumber = lngDenNo + 1  '採番マスター用伝票番号に採番伝票番号をセット 

        'オーバーフローチェック
        If lngAutoNumber > lngDenMax Then
            ' Wraps past the maximum, e.g. stored 999999999 gives 1000000000, which becomes 1.
            lngAutoNumber = lngDenMin
        End If

        '最小値未満の場合は最小値をセット
        If lngAutoNumber < lngDenMin Then
            lngAutoNumber = lngDenMin
        End If

        '100000の倍数の場合、1を加算
        If lngAutoNumber Mod 100000 = 0 Then
            ' A multiple of 100000 is moved up by one, e.g. 300000 becomes 300001, because its
            ' last five digits would otherwise be "00000".
            lngAutoNumber = lngAutoNumber + 1
        End If

        '採番マスター用伝票番号に採番伝票番号をセット 
        strAutoNo = Format(lngAutoNumber, "00000")

        ' Keeps the last five digits and appends the check digit, e.g. 1234568 gives "34568" plus
        ' LPstrGetCheckDigit's result, which CLng and the nine-digit format then pad with leading
        ' zeros.
        strAutoNo = Microsoft.VisualBasic.Right(strAutoNo, 5)
        strAutoNo = strAutoNo & LPstrGetCheckDigit(strAutoNo)

        strAutoNo = Format(CLng(strAutoNo), strDenFmt)

        'フォーマットチェック
        If IsNumeric(strAutoNo) = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "採番マスタに設定されたフォーマットが正しくありません", Me.Text)
            Return String.Empty
        End If

        '伝票番号二重登録チェック
        If LPblnIsExistDenNo(strAutoNo, "", "") Then
            Return strAutoNo
        End If

        'メッセージ表示
        If MsgBox("伝票番号と連合会伝票番号の組み合わせが既に存在します。重複しない伝票番号を検索します。", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Me.Text.Split(CType("(", Char))(0)) = MsgBoxResult.Cancel Then
            Return String.Empty
        End If

        '現在の採番要項から増えていく方向に検索（上限まで）
        For lngCnt = lngDenNo + 1 To lngDenMax
            strAutoNo = Format(lngCnt, strDenFmt)

            If LPblnIsExistDenNo(strAutoNo, "", "") Then
                Return strAutoNo
            End If

        Next

        ' The stored number is capped at the maximum so the second loop never runs beyond the
        ' range.
        If lngDenNo > lngDenMax Then
            lngDenNo = lngDenMax
        End If

        '現在の採番要項から減っていく方向に検索（下限まで）
        For lngCnt = lngDenMin To lngDenNo
            strAutoNo = Format(lngCnt, strDenFmt)

            If LPblnIsExistDenNo(strAutoNo, "", "") Then
                Return strAutoNo
            End If

        Next

        ' Both ranges are used up; like every failure path here, this returns an empty string,
        ' which callers must test for.
        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "自動採番に失敗しました", Me.Text)
        Return String.Empty

    End Function

End Class
