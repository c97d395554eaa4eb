' Builds the slip-entry form at load, attaches and detaches its input event handlers, and asks
' before closing when there are unsaved edits. OnLoad first collects every detail-area control
' into clcDetail, keyed by its Name. It then applies the configuration table to the labels, the
' header inputs and each detail column, and fills the store combo and the store data table from
' ITMCOP. LPsubSetEvent depends on that collection: it finds each detail row's controls by name
' plus row number, from 1 to c_INTMAXDETAIL. blnChange is the shared flag that OnClosing reads to
' decide whether to ask before the form closes.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITYP

Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Runs in a fixed order: the detail collection, then the configured properties, the current
    ''' date, the mode, the store combo, the store table, the history entry, and finally the
    ''' trading-partner read. Each later step relies on the earlier ones. For example, SetDetailProp
    ''' and LPsubSetEvent both need clcDetail to be filled first.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Raising the base Load first lets other Load subscribers run before any of the setup
        ' below.
        MyBase.OnLoad(e)

        '明細の入力項目すべてを取得してコレクションに格納
        'コード無変更でフリー入力項目が追加できる
        Dim ctlCtl As Control
        ' Only the direct children of grpDetail are collected, so a control nested inside another
        ' container in that group is not added.
        For Each ctlCtl In grpDetail.Controls
            ' Keys are control names, which is how rows are found later, e.g. "numSuryo" & 3 gives
            ' "numSuryo3". A Collection rejects a duplicate key, so two detail controls with the
            ' same Name would make this Add fail during load.
            clcDetail.Add(ctlCtl, ctlCtl.Name, Nothing, Nothing)
        Next

        ' clsFunc points to the same shared object as ITZ99Z.p_ITZ09E. The p_dsFuncConf table read
        ' below therefore belongs to the object on which GetConfFile is called.
        Dim clsFunc As ClsITZ09E '共通デザインクラス
        clsFunc = ITZ99Z.p_ITZ09E
        ' When GetConfFile returns False, none of the property calls run and every control keeps
        ' its designer settings. Loading then continues with the date and the lists.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", c_STRFUNCCONF) = True Then

            'フォームのプロパティを一括設定
            clsFunc.SetFrmProp( _
                            Me.Name, _
                            Me, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            'コントロールのプロパティを一括設定
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            grpDen, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            grpHeader, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ' Each group box gets its own SetCtlProp call, separate from the labels inside it. The
            ' calls are keyed by this form's Name and the same configuration table.
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            grpDetail, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblDen, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblSEIKYO, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblSEI_CD, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblMSE_CD, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblSEI_NM, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblMSE_NM, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblHattyubi, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblNouhinbi, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblSEI_TRI_CD, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblGLN_CD, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ' The four free labels go through the same call as the fixed ones, so their settings
            ' come from the configuration table rather than from code.
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblFree1, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblFree2, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblFree3, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblFree4, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            'ヘッダー部のプロパティを一括設定
            ITA099.SetHeaderProp(Me.Name, _
                                 cboDen, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ' Header input controls go through ITA099.SetHeaderProp instead of clsFunc.SetCtlProp,
            ' while their caption labels above use SetCtlProp.
            ITA099.SetHeaderProp(Me.Name, _
                                 cboMise, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 num_MSE_CD, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 num_SEI_CD, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 txt_MSE_NM, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 txt_SEI_NM, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 dtpHattyubi, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 dtpNouhinbi, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 txt_GLN_CD, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
            txt_SEI_TRI_CD, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 txtFree1, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 txtFree2, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 txtFree3, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                 txtFree4, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ' The toolbar button tbbDenhakkou is passed to the header routine along with the input
            ' fields.
            ITA099.SetHeaderProp(Me.Name, _
            tbbDenhakkou, _
                                 clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ' These are the column caption labels of the detail area. Each is set once, while the
            ' detail inputs below are set per row.
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblShoCD, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblIrisu, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblTani, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblLine, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblTanisu, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblSuryo, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblGentan, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblGenkin, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblBaitan, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblBaikin, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblFreeA, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblFreeB, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblFreeC, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblFreeF, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblFreeG, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblOPKin, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblOPTanK, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))

            '明細部のプロパティを一括設定
            ITA099.SetDetailProp(Me.Name, _
                                 "cboShoCD", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ' Each SetDetailProp call passes a name prefix, clcDetail and the row range 1 to
            ' c_INTMAXDETAIL. The rows are looked up in the collection by prefix plus row number,
            ' so a prefix must match the designer names exactly.
            ITA099.SetDetailProp(Me.Name, _
                                 "txtKikaku", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "txtColor", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "txtSize", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "numIrisu", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "txtTani", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "txtLine", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "numTanisu", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "numSuryo", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "numGentan", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "numGenkin", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "numBaitan", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "numBaikin", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "txtFreeA", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "txtFreeB", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "txtFreeC", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "numFreeF", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "numFreeG", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ITA099.SetDetailProp(Me.Name, _
                                 "num_OPKin", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            ' num_OPKin and num_OPTanK keep the underscore in their prefix. LPsubSetEvent looks up
            ' "num_OPTanK" the same way.
            ITA099.SetDetailProp(Me.Name, _
                                 "num_OPTanK", _
                                 clsFunc.p_dsFuncConf.Tables( _
                                                    c_STRFUNCCONF), _
                                                    clcDetail, _
                                                    1, _
                                                    c_INTMAXDETAIL)
            'コントロールのプロパティを一括設定
            clsFunc.SetCtlProp(Me.Name, _
                               lblSuryoSum, _
                               clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ' The total labels are configured after the detail columns, like the other labels,
            ' through SetCtlProp.
            clsFunc.SetCtlProp(Me.Name, _
                               lblGenkinSum, _
                               clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            clsFunc.SetCtlProp( _
                            Me.Name, _
                            lblBaikinSum, _
                            clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            'フッダー部のプロパティを一括設定
            ITA099.SetHeaderProp(Me.Name, _
                                    numSuryoSum, _
                                    clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ' The footer total fields use the header routine, not the detail routine, because each
            ' total is a single control rather than one per row.
            ITA099.SetHeaderProp(Me.Name, _
                                    numGenkinSum, _
                                    clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ITA099.SetHeaderProp(Me.Name, _
                                    numBaikinSum, _
                                    clsFunc.p_dsFuncConf.Tables(c_STRFUNCCONF))
        End If
        ' This only clears the local variable. ITZ99Z.p_ITZ09E still holds the shared object and
        ' its loaded configuration.
        clsFunc = Nothing

        '現在の西暦年月日を保持
        If Format(Date.Now, "yyyy").Length < 4 Then
            ' When the current culture formats the year with fewer than four characters, a
            ' six-character yyMMdd string is converted to a Western year through GetSeireki.
            ' GetSeireki uses the first table of p_dsiTeranConf, and the result is then formatted
            ' with slashes into strNowYMD.
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
        Else
            ' In the usual case the year already has four digits, so the eight-character yyyyMMdd
            ' string goes straight to EditDateSrash.
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(Format(Date.Now, "yyyyMMdd"))
        End If
        '各種初期設定
        LPsubChangeMode(0, 0)

        '担当店リストの作成
        Dim strCboStrings() As Object = Nothing

        '店コンボリストの作成
        cboMise.Items.Clear()
        '//新SQL文取得
        Dim strSQL As String = ""
        ' Each combo entry is the store code plus the two name columns joined by " : ". The query
        ' joins them with &, which the SQL dialect in use must accept. DISTINCT removes identical
        ' code and name pairs.
        strSQL = "SELECT DISTINCT COP_COP_CD,COP_HSI_NM & ' : ' &  COP_MSE_NM AS MSE_NM "
        strSQL &= "FROM  ITMCOP "
        ' Single quotes in the chain and vendor codes are doubled before being placed inside the
        ' quoted literals. A code containing a quote therefore still gives valid SQL.
        strSQL &= "WHERE COP_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strSQL &= "  AND COP_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        ' Rows whose COP_DEL_F is not 0 are left out of the store list.
        strSQL &= "  AND COP_DEL_F = 0"
        ' Sorting by COP_COP_CD gives the combo a stable order by store code.
        strSQL &= "  ORDER BY COP_COP_CD"       '//準備取得における中央共通メソッド実行（コンボリスト以外）
        ' strCboStrings starts as Nothing and is checked right after this call. Anything other
        ' than Nothing is taken as a filled list.
        ITZ99Z.p_ITZ09G.GetCboString(strCboStrings, 1, strSQL, True)
        ' On failure a warning box (style 48) appears and Exit Sub ends loading at this point. The
        ' store table, the history entry and LPsubReadTRI are then skipped, and the combo stays
        ' empty.
        If strCboStrings Is Nothing Then
            MsgBox("準備取得時の中央共通メソッド実行失敗", 0 + 48, "ITA063")
            Exit Sub
        End If
        ' Clone gives AddRange a separate copy of the array. Converting the returned Object to the
        ' parameter type happens at run time because Option Strict is Off.
        cboMise.Items.AddRange(strCboStrings.Clone)

        '画面を最新にする
        Refresh()

        '新SQL文取得
        strSQL = "SELECT * "
        ' The table uses the same conditions and order as the combo query, but without DISTINCT
        ' and with all columns, so later code can read every field of each store row.
        strSQL &= "FROM  ITMCOP "
        strSQL &= "WHERE COP_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strSQL &= "  AND COP_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        strSQL &= "  AND COP_DEL_F = 0"
        strSQL &= "  ORDER BY COP_COP_CD"
        '清区マスタのデータセットを作成
        ITZ99Z.p_ITZ09D.OpenDataSet(dsSeiKyo, "ITMCOP", strSQL)
        ' DataTable.Copy copies both structure and rows, so dtSeiKyo and drcSeikyo stay as they
        ' are even if dsSeiKyo is refilled later.
        dtSeiKyo = dsSeiKyo.Tables("ITMCOP").Copy
        ' drcSeikyo is the row collection of the copy, not of the data set's table.
        drcSeikyo = dtSeiKyo.Rows

        '自動処理時操作履歴書込
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), _
                             ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

        '取引先読込
        LPsubReadTRI()


    End Sub

    ''' <summary>
    ''' Every AddHandler in the True branch has a matching RemoveHandler in the False branch.
    ''' AddHandler does not check for an existing subscription, so two calls with True make each
    ''' handler run twice per event. Calls must therefore alternate between True and False.
    ''' </summary>
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        '****************************************************
        '機能：入力項目のイベントの追加・解除
        '引数：blnOn(Input) True..追加　False..解除
        '戻値：なし
        '****************************************************

        Dim ctlinput As Control
        ' Row numbers run from 1 to c_INTMAXDETAIL, matching the keys built from control names in
        ' OnLoad.
        Dim intIndex As Integer
        If blnOn = True Then   '明細：全行
            For intIndex = 1 To c_INTMAXDETAIL
                ' The cast is to ComboBox. If no control has the name, the Collection lookup
                ' fails. If the control has another type, DirectCast raises an error.
                AddHandler DirectCast(clcDetail("cboShoCD" & intIndex.ToString), System.Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf cboShoCD_SelectedIndexChanged
            Next
            For intIndex = 1 To c_INTMAXDETAIL
                ' Quantity, both unit prices, the OP unit value and the pack count all feed
                ' numCalc_TextChanged. These controls are ClsITY012 children of grpDetail, so the
                ' loop further down also attaches numDetail_TextChanged to them. Handlers run in
                ' the order they were added, so numCalc_TextChanged runs first.
                AddHandler DirectCast(clcDetail("numSuryo" & intIndex.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intIndex = 1 To c_INTMAXDETAIL
                AddHandler DirectCast(clcDetail("numGentan" & intIndex.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intIndex = 1 To c_INTMAXDETAIL
                AddHandler DirectCast(clcDetail("numBaitan" & intIndex.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intIndex = 1 To c_INTMAXDETAIL
                AddHandler DirectCast(clcDetail("num_OPTanK" & intIndex.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intIndex = 1 To c_INTMAXDETAIL
                AddHandler DirectCast(clcDetail("numIrisu" & intIndex.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next

            ' The new instance is used only to get its runtime type for the comparisons. It is
            ' never added to the form.
            ctlinput = New ClsITY011
            For Each ctl As Control In grpHeader.Controls
                ' GetType Is compares exact types, so a control of a class derived from ClsITY011
                ' is not matched and gets no handler.
                If ctl.GetType Is ctlinput.GetType Then
                    AddHandler ctl.TextChanged, AddressOf txtHeader_TextChanged
                End If
            Next
            ' ClsITY011 controls in the detail area get txtDetail_TextChanged instead of the
            ' header handler.
            For Each ctl As Control In grpDetail.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    AddHandler ctl.TextChanged, AddressOf txtDetail_TextChanged
                End If
            Next
            ' ClsITY012 controls in the header share txtHeader_TextChanged with the ClsITY011
            ' ones. In the detail area they get numDetail_TextChanged.
            ctlinput = New ClsITY012
            For Each ctl As Control In grpHeader.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    AddHandler ctl.TextChanged, AddressOf txtHeader_TextChanged
                End If
            Next
            For Each ctl As Control In grpDetail.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    AddHandler ctl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            ' Only controls whose type is exactly ComboBox are matched, so a header combo of a
            ' derived class would not get cboHeader_SelectedIndexChanged.
            ctlinput = New ComboBox
            For Each ctl As Control In grpHeader.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    AddHandler DirectCast(ctl, System.Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf cboHeader_SelectedIndexChanged
                End If
            Next
            ' Header date pickers are wired through TextChanged, not ValueChanged.
            ctlinput = New DateTimePicker
            For Each ctl As Control In grpHeader.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    AddHandler ctl.TextChanged, AddressOf dtpHeader_TextChanged
                End If
            Next

            'スクロールバーのイベント追加
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        Else
            ' The removal side repeats the same names, types and row range. If a name or handler
            ' differs from the adding side, its handler stays attached.
            For intIndex = 1 To c_INTMAXDETAIL
                RemoveHandler DirectCast(clcDetail("cboShoCD" & intIndex.ToString), System.Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf cboShoCD_SelectedIndexChanged
            Next
            For intIndex = 1 To c_INTMAXDETAIL
                RemoveHandler DirectCast(clcDetail("numSuryo" & intIndex.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intIndex = 1 To c_INTMAXDETAIL
                RemoveHandler DirectCast(clcDetail("numGentan" & intIndex.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intIndex = 1 To c_INTMAXDETAIL
                RemoveHandler DirectCast(clcDetail("numBaitan" & intIndex.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intIndex = 1 To c_INTMAXDETAIL
                RemoveHandler DirectCast(clcDetail("num_OPTanK" & intIndex.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intIndex = 1 To c_INTMAXDETAIL
                RemoveHandler DirectCast(clcDetail("numIrisu" & intIndex.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next

            ' A new instance is created again here only to get the type to compare with, as in the
            ' adding branch.
            ctlinput = New ClsITY011
            For Each ctl As Control In grpHeader.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    RemoveHandler ctl.TextChanged, AddressOf txtHeader_TextChanged
                End If
            Next
            For Each ctl As Control In grpDetail.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    RemoveHandler ctl.TextChanged, AddressOf txtDetail_TextChanged
                End If
            Next
            ctlinput = New ClsITY012
            For Each ctl As Control In grpHeader.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    RemoveHandler ctl.TextChanged, AddressOf txtHeader_TextChanged
                End If
            Next
            For Each ctl As Control In grpDetail.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    RemoveHandler ctl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            ctlinput = New ComboBox
            For Each ctl As Control In grpHeader.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    RemoveHandler DirectCast(ctl, System.Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf cboHeader_SelectedIndexChanged
                End If
            Next
            ' This removal matches the date-picker TextChanged subscription from the adding
            ' branch.
            ctlinput = New DateTimePicker
            For Each ctl As Control In grpHeader.Controls
                If ctl.GetType Is ctlinput.GetType Then
                    RemoveHandler ctl.TextChanged, AddressOf dtpHeader_TextChanged
                End If
            Next

            'スクロールバーのイベント解除
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If
    End Sub

    ''' <summary>
    ''' Base OnClosing runs first, so Closing subscribers run before the unsaved-changes check
    ''' below.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

        ' The prompt appears only when blnChange is True. Otherwise closing goes ahead with no
        ' question.
        If blnChange = True Then
            ' The title is the form caption up to the first "(". For example, "ABC(1)" gives
            ' "ABC", and a caption with no "(" is used whole.
            If MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
                ' Setting Cancel keeps the form open with its edits. Choosing OK leaves Cancel
                ' untouched, so the close goes ahead.
                e.Cancel = True
            End If
        End If

    End Sub

#End Region

End Class
