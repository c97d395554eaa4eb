' Handles selection changes on two kinds of combo box on this form: a combo on each detail line
' that picks a product, and a header combo that picks a customer entry. Each handler disables its
' combo, looks the selected code up in a master table (ITMSHO or ITMCOP) through the shared reader
' of ITZ99Z.p_ITZ09D, and copies the values it finds into on-screen controls and into the working
' DataRows in drcDSMTemp or drcDSHTemp. If the text is blank or no master row matches, control
' jumps to a NoneData label. That path resets the row fields and refreshes the controls from them.
' Both paths set blnChange and re-enable the combo, and the product handler also re-runs LPsubSum.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

    '[ 共通クラス生成 ]-----------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------
    '確認メッセージコレクションクラス

    '変更有無Flag
    '----- 2005.10.04 追加 (一旦保留) -----
    '--------------------------------------

#Region " コンボボックスイベント "

    '省略表１に該当する商品SELECTED_INDEX_CHANGEDイベント
    Private Sub cboShoCD_SelectedIndexChanged(ByVal sender As Object, _
                                              ByVal e As System.EventArgs)

        ' Each detail-line product combo uses this handler, and sender tells it which line fired.
        ' The combo stays disabled while the lookup and row update run, and it is re-enabled just
        ' before each Exit Sub.
        Dim Cbo As ComboBox = sender

        Cbo.Enabled = False

        Dim dataMitumori As System.Data.DataRow  'ITMMIT
        Dim strShoCD As String
        Dim strSql As String
        Dim iIndex As String

        dataMitumori = drcDSMTemp(LPintGetDataIndex(Cbo.Name))

        iIndex = LPintGetDisplayIndex(Cbo.Name).ToString

        ' Text that is only whitespace counts as no product and goes straight to the reset path
        ' without a query.
        If Cbo.Text.Trim = String.Empty Then
            GoTo NoneData
        End If

        ' The lookup key is the untrimmed combo text, and it passes through ReSNGL before it goes
        ' into the quoted SQL literal.
        strShoCD = Cbo.Text
        'SQL文生成
        strSql = "SELECT *" & vbCrLf
        ' The master query is limited to the chain and vendor codes held in ITZ99Z and to rows
        ' where SHO_DEL_F is 0.
        strSql += "FROM  ITMSHO" & vbCrLf
        strSql += "WHERE SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSql += "AND   SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSql += "AND   SHO_DEL_F = 0" & vbCrLf
        strSql += "AND   SHO_SHO_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strShoCD) & "'" & vbCrLf
        '商品ミリDBクラス呼び出し(SELECT)
        With ITZ99Z.p_ITZ09D
            ' The handler uses only the first row of the shared p_oleRdr, and it closes the reader
            ' on both the miss path and the hit path.
            .OpenReader(.p_oleRdr, strSql)

            If Not .p_oleRdr.Read Then
                .p_oleRdr.Close()
                GoTo NoneData
            End If

            'データベースから取得出来た時
            CType(clcDetail("txtShoCD" & iIndex), ITYP.ClsITY011).Text = .GetString(.p_oleRdr, "SHO_HSH_CD")
            CType(clcDetail("txtJanCD" & iIndex), ITYP.ClsITY011).Text = .GetString(.p_oleRdr, "SHO_JAN_CD")
            CType(clcDetail("txtShoNM" & iIndex), ITYP.ClsITY011).Text = .GetString(.p_oleRdr, "SHO_SHO_NM")
            CType(clcDetail("txtIro" & iIndex), ITYP.ClsITY011).Text = .GetString(.p_oleRdr, "SHO_SHO_IRO")
            CType(clcDetail("txtSiz" & iIndex), ITYP.ClsITY011).Text = .GetString(.p_oleRdr, "SHO_SHO_SIZ")
            CType(clcDetail("numBandor" & iIndex), ITYP.ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_FIL_NUM2")

            CType(clcDetail("numIrisu" & iIndex), ITYP.ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_IRISU")
            CType(clcDetail("numTani" & iIndex), ITYP.ClsITY012).ValueText = .GetInt(.p_oleRdr, "SHO_TANI")
            CType(clcDetail("numNGentan" & iIndex), ITYP.ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_GEN_TAN")
            CType(clcDetail("numBaitan" & iIndex), ITYP.ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_BAI_TAN")
            CType(clcDetail("numGentan" & iIndex), ITYP.ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_FIL_NUM1")
            '割増追加
            LPsubGetBindMstValue(CType(clcDetail("numFreeA" & iIndex), ITYP.ClsITY012), "numFreeA", .p_oleRdr)
            ' LPsubGetBindMstValue reads the free columns, keyed by control name, from the same
            ' open reader, so these calls must come before Close.
            LPsubGetBindMstValue(CType(clcDetail("txtFreeB" & iIndex), ITYP.ClsITY011), "txtFreeB", .p_oleRdr)
            LPsubGetBindMstValue(CType(clcDetail("txtFreeC" & iIndex), ITYP.ClsITY011), "txtFreeC", .p_oleRdr)

            '---- 2005.10.04 追加 (一旦保留) -----
            dataMitumori("DSM_JAN_CD") = .GetString(.p_oleRdr, "SHO_JAN_CD")        'ITMSHO
            ' DSM_SHO_KANA receives SHO_SHO_NM and DSM_SHO_NM receives SHO_FIL_CHR1. DSM_HTN_KBN
            ' gets SHO_TANI through GetString, while numTani above got it through GetInt.
            dataMitumori("DSM_SHO_CD") = .GetString(.p_oleRdr, "SHO_SHO_CD")        'ITMSHO
            dataMitumori("DSM_HSH_CD") = .GetString(.p_oleRdr, "SHO_HSH_CD")        'ITMSHO
            dataMitumori("DSM_SHO_KANA") = .GetString(.p_oleRdr, "SHO_SHO_NM")      'ITMSHO
            dataMitumori("DSM_SHO_NM") = .GetString(.p_oleRdr, "SHO_FIL_CHR1")      'ITMSHO
            dataMitumori("DSM_IRO_KANA") = .GetString(.p_oleRdr, "SHO_SHO_IRO")    'ITMSHO
            dataMitumori("DSM_SIZ_KANA") = .GetString(.p_oleRdr, "SHO_SHO_SIZ")    'ITMSHO
            dataMitumori("DSM_IRISU") = .GetDouble(.p_oleRdr, "SHO_IRISU")         'ITMSHO
            dataMitumori("DSM_HTN_KBN") = .GetString(.p_oleRdr, "SHO_TANI")        'ITMSHO
            dataMitumori("DSM_GEN_TAN") = .GetDouble(.p_oleRdr, "SHO_GEN_TAN")     'ITMSHO
            dataMitumori("DSM_BAI_TAN") = .GetDouble(.p_oleRdr, "SHO_BAI_TAN")     'ITMSHO
            dataMitumori("DSM_SEI_GEN") = .GetDouble(.p_oleRdr, "SHO_FIL_NUM1")    'ITMSHO
            dataMitumori("DSM_BAN_SU") = .GetDouble(.p_oleRdr, "SHO_FIL_NUM2")     'ITMSHO
            .p_oleRdr.Close()
        End With
        '
        dataMitumori("DSM_HTN_SU") = CType(clcDetail("numTanisu" & iIndex), ITYP.ClsITY012).ValueText
        ' These four amounts come from the line's current controls and are not recalculated from
        ' the new unit prices, so the row holds whatever the screen shows when the product
        ' changes.
        dataMitumori("DSM_SEI_GNK") = CType(clcDetail("numGenkin" & iIndex), ITYP.ClsITY012).ValueText
        dataMitumori("DSM_BAI_GAK") = CType(clcDetail("numBaikin" & iIndex), ITYP.ClsITY012).ValueText
        dataMitumori("DSM_GEN_GAK") = CType(clcDetail("numNGenkin" & iIndex), ITYP.ClsITY012).ValueText
        '-----------------------------------

        '合計処理
        LPsubSum()

        '変更有
        blnChange = True

        Cbo.Enabled = True

        Exit Sub

' Control reaches here for blank text or when no master row matches. The row is reset first, and
' then each line control is rebuilt from it, so the screen mirrors the row.
NoneData:

        '----- 2005.10.04 追加 (一旦保留) -----
        dataMitumori("DSM_JAN_CD") = ""         'ITMSHO
        dataMitumori("DSM_SHO_CD") = ""         'ITMSHO
        dataMitumori("DSM_HSH_CD") = ""         'ITMSHO
        dataMitumori("DSM_SHO_KANA") = ""       'ITMSHO
        dataMitumori("DSM_SHO_NM") = ""         'ITMSHO
        dataMitumori("DSM_IRO_KANA") = ""       'ITMSHO
        dataMitumori("DSM_SIZ_KANA") = ""       'ITMSHO
        dataMitumori("DSM_IRISU") = 0           'ITMSHO
        ' The unit category resets to 4, not 0, and this value then flows into numTani below.
        dataMitumori("DSM_HTN_KBN") = 4         'ITMSHO
        dataMitumori("DSM_GEN_TAN") = 0         'ITMSHO
        dataMitumori("DSM_BAI_TAN") = 0         'ITMSHO
        dataMitumori("DSM_HTN_SU") = 0
        dataMitumori("DSM_GEN_GAK") = 0
        dataMitumori("DSM_BAI_GAK") = 0
        dataMitumori("DSM_SEI_GEN") = 0         'ITMSHO
        dataMitumori("DSM_SEI_GNK") = 0
        dataMitumori("DSM_BAN_SU") = 0          'ITMSHO
        ' The two flag fields are cleared only on this path; the hit path leaves them unchanged.
        dataMitumori("DSM_SU_FU") = String.Empty
        dataMitumori("DSM_KIN_FU") = String.Empty
        '-----------------------------------
        CType(clcDetail("numFreeA" & iIndex), ITYP.ClsITY012).Text = LPstrGetBindTrnValue("numFreeA", dataMitumori)
        ' The free fields are filled back from the transaction row by LPstrGetBindTrnValue, keyed
        ' by the same control names used on the hit path.
        CType(clcDetail("txtFreeB" & iIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", dataMitumori)
        CType(clcDetail("txtFreeC" & iIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", dataMitumori)

        CType(clcDetail("numIrisu" & iIndex), ITYP.ClsITY012).ValueText = Val(dataMitumori("DSM_IRISU"))
        CType(clcDetail("numTani" & iIndex), ITYP.ClsITY012).ValueText = Val(dataMitumori("DSM_HTN_KBN"))
        CType(clcDetail("numTanisu" & iIndex), ITYP.ClsITY012).ValueText = Val(dataMitumori("DSM_HTN_SU"))
        ' DSM_SU is not reset above, so the quantity already on the row is kept and shown again.
        CType(clcDetail("numSuryo" & iIndex), ITYP.ClsITY012).ValueText = Val(dataMitumori("DSM_SU"))
        CType(clcDetail("numGentan" & iIndex), ITYP.ClsITY012).ValueText = Val(dataMitumori("DSM_GEN_TAN"))
        CType(clcDetail("numBaitan" & iIndex), ITYP.ClsITY012).ValueText = Val(dataMitumori("DSM_BAI_TAN"))
        ' These three amount controls are set to zero directly, which matches the zeros written
        ' into the row.
        CType(clcDetail("numGenkin" & iIndex), ITYP.ClsITY012).ValueText = 0
        CType(clcDetail("numBaikin" & iIndex), ITYP.ClsITY012).ValueText = 0
        CType(clcDetail("numNGenkin" & iIndex), ITYP.ClsITY012).ValueText = 0

        CType(clcDetail("numNGentan" & iIndex), ITYP.ClsITY012).ValueText = Val(dataMitumori("DSM_SEI_GEN"))
        ' On this path both numNGentan and numBandor are loaded from DSM_SEI_GEN.
        CType(clcDetail("numBandor" & iIndex), ITYP.ClsITY012).ValueText = Val(dataMitumori("DSM_SEI_GEN"))
        CType(clcDetail("txtShoCD" & iIndex), ITYP.ClsITY011).Text = dataMitumori("DSM_SHO_CD")
        CType(clcDetail("txtJanCD" & iIndex), ITYP.ClsITY011).Text = dataMitumori("DSM_JAN_CD")
        CType(clcDetail("txtShoNM" & iIndex), ITYP.ClsITY011).Text = dataMitumori("DSM_SHO_KANA")
        CType(clcDetail("txtIro" & iIndex), ITYP.ClsITY011).Text = dataMitumori("DSM_IRO_KANA")
        CType(clcDetail("txtSiz" & iIndex), ITYP.ClsITY011).Text = dataMitumori("DSM_SIZ_KANA")

        '合計処理
        LPsubSum()

        '変更有
        blnChange = True

        Cbo.Enabled = True

        Exit Sub

    End Sub

    'イベント cboKSeikyo (商品計上コード)SELECTED_INDEX_CHANGED()
    Private Sub cboKSeikyo_SelectedIndexChanged(ByVal sender As Object, _
                                                ByVal e As System.EventArgs)

        '----------------------------------------------------------
        '   合計値計算
        '----------------------------------------------------------
        Dim ComBo As ComboBox = sender

        ' The header handler always works on drcDSHTemp(0), the first header row, and its combo
        ' stays disabled until one of the two exits.
        ComBo.Enabled = False
        Dim DataMitumori As System.Data.DataRow  'ITMTOS
        Dim DataMitumoridetail As System.Data.DataRow 'ITMTOD
        Dim strShoCD, strSql As String
        Dim iIndex As Integer = 0

        DataMitumori = drcDSHTemp(iIndex)

        If ComBo.Text.Trim = String.Empty Then
            GoTo NoneData
        End If

        ' Combo items read "code:name", and only the part before the first colon is the key, so
        ' "0123:X" gives "0123". Text without a colon is used whole.
        strShoCD = ComBo.Text.Split(":")(0)
        'SQL文生成
        strSql = "SELECT *" & vbCrLf
        strSql += "FROM  ITMCOP" & vbCrLf
        strSql += "WHERE COP_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSql += "AND   COP_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSql += "AND   COP_DEL_F = 0" & vbCrLf
        ' The query filters on the same chain, vendor and deleted-flag conditions as the product
        ' lookup, keyed on COP_COP_CD.
        strSql += "AND   COP_COP_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strShoCD) & "'" & vbCrLf
        '商品ミリDBクラス呼び出し(SELECT)
        With ITZ99Z.p_ITZ09D
            .OpenReader(.p_oleRdr, strSql)

            If Not .p_oleRdr.Read Then
                .p_oleRdr.Close()
                GoTo NoneData
            End If

            'データベースから取得出来た時
            txtSyaCD.Text = .GetString(.p_oleRdr, "COP_HSI_CD")
            txtMseCD.Text = .GetString(.p_oleRdr, "COP_MSE_CD")
            txtSyaNM.Text = .GetString(.p_oleRdr, "COP_HSI_NM")
            txtMseNM.Text = .GetString(.p_oleRdr, "COP_MSE_NM")

            ' The header row takes both the code split from the combo and the values just placed
            ' in the four text boxes.
            DataMitumori("DSH_SEI_CD") = ComBo.Text.Split(":")(0)
            DataMitumori("DSH_HSI_CD") = txtSyaCD.Text
            DataMitumori("DSH_MSE_CD") = txtMseCD.Text
            DataMitumori("DSH_SEI_KANA") = txtSyaNM.Text
            DataMitumori("DSH_MSE_KANA") = txtMseNM.Text
            DataMitumori("DSH_SEI_NM") = .GetString(.p_oleRdr, "COP_FIL_CHR1")
            DataMitumori("DSH_NOS_NM") = .GetString(.p_oleRdr, "COP_MSE_KAN")

            '2017/06/13 ADD 販売H単価計算対応 -------------------- START
            strNosNM = .GetString(.p_oleRdr, "COP_MSE_KAN")
            '2017/06/13 ADD 販売H単価計算対応 -------------------- END
            '
            'データーのPK変更
            For Each DataMitumoridetail In drcDSMTemp

                ' Each detail row gets the new code and MSE code so that the detail rows stay
                ' keyed to the header selection.
                DataMitumoridetail("DSM_SEI_CD") = ComBo.Text.Split(":")(0)
                DataMitumoridetail("DSM_MSE_CD") = txtMseCD.Text

            Next
            '
            '納品先データを作成しなおす。
            strSql = "SELECT COP_MSE_CD,COP_MSE_NM & ':' & COP_MSE_KAN  "
            ' The delivery-list query joins name and kana with & inside the SQL, which is
            ' Access/Jet string concatenation. It selects the rows that share the HSI code just
            ' read. Its first line has no vbCrLf, but it ends in spaces, so FROM still stays
            ' separate.
            strSql += "FROM  ITMCOP" & vbCrLf
            strSql += "WHERE COP_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
            strSql += "AND   COP_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
            strSql += "AND   COP_DEL_F = 0" & vbCrLf
            strSql += "AND   COP_HSI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(txtSyaCD.Text) & "'" & vbCrLf
            ' Old items are cleared before the refill. objBufNos is filled from the same query
            ' with argument 1, objBuf with argument 0, and only a clone of objBuf goes into the
            ' combo.
            cboNounyuCD.Items.Clear()
            ITZ99Z.p_ITZ09G.GetCboString(objBufNos, 1, strSql, True)
            Dim objBuf As Object()
            ITZ99Z.p_ITZ09G.GetCboString(objBuf, 0, strSql, True)
            cboNounyuCD.Items.AddRange(objBuf.Clone)
            ' The delivery combo is left with no text, while the kana box shows the MSE name just
            ' read.
            cboNounyuCD.Text = ""
            txtNounyuKANA.Text = txtMseNM.Text
            ' DSH_NOS_CD takes the code part of cboKSeikyoCD.Text, split on the colon the same
            ' way.
            DataMitumori("DSH_NOS_CD") = cboKSeikyoCD.Text.Split(":")(0)
            DataMitumori("DSH_NOS_KANA") = txtMseNM.Text

            ' The reader is closed only after the delivery list has been rebuilt.
            .p_oleRdr.Close()
        End With


        '変更有
        blnChange = True

        ComBo.Enabled = True

        Exit Sub

NoneData:
        ' The miss path clears five header fields and blanks the four text boxes through the row.
        ' The detail rows, the delivery combo, DSH_SEI_NM, DSH_NOS_NM and strNosNM keep their
        ' previous values.
        DataMitumori("DSH_SEI_CD") = ""
        DataMitumori("DSH_HSI_CD") = ""
        DataMitumori("DSH_MSE_CD") = ""
        DataMitumori("DSH_SEI_KANA") = ""
        DataMitumori("DSH_MSE_KANA") = ""

        txtSyaCD.Text = DataMitumori("DSH_HSI_CD")
        txtMseCD.Text = DataMitumori("DSH_MSE_CD")
        txtSyaNM.Text = DataMitumori("DSH_SEI_KANA")
        txtMseNM.Text = DataMitumori("DSH_MSE_KANA")

        '変更有
        blnChange = True

        ComBo.Enabled = True

        Exit Sub

    End Sub

#End Region

#Region "生成オブジェクト"

    '商品計上コード

    '2016/10/18 販売仕様変更 ADD START
    '2016/10/18 販売仕様変更 ADD END

#End Region

End Class
