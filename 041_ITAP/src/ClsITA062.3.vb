' Overrides form loading to configure the entry form from configuration data before it is shown.
' It first indexes the detail group's child controls by name, then checks a feature flag that
' decides whether quantities show decimals, and rewrites the matching quantity settings in the
' function configuration file. Next it reads system options (row limit, classification check and
' two code values) into fields and applies module configuration properties to frames, labels,
' header inputs, detail columns and total fields. Finally it resets the mode, fills the combo
' boxes, hides the scroll bar for small row limits and logs a start entry. The control collection
' must be built before detail properties are applied, and the flag must be set before the quantity
' settings are rewritten.
Imports ITAP.ClsITA061_CONST
Imports ITAP.ClsITA062_CONST
Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Formロード処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The base call comes first, so any Load event handlers run before the configuration work
        ' below.
        MyBase.OnLoad(e)
        'Controlコレクション作成
        Dim objControl As System.Windows.Forms.Control
        ' Only the direct children of grpDetail are enumerated; a control nested inside another
        ' container in the group is not added.
        For Each objControl In Me.grpDetail.Controls
            ' Each control is keyed by its Name, so two children with the same name would make
            ' Collection.Add throw. This collection is later handed to every SetDetailProp call,
            ' so it has to be filled here first.
            Me.clcDetail.Add(objControl, objControl.Name, Nothing, Nothing)
        Next

        ' bln128a_0020 is only ever set to True in this method, never reset; if the feature check
        ' fails, it keeps whatever value it already had.
        With ITZ99Z.p_ITZ09E
            'Feature:128a-0020
            If .GetConfInfoEnable("ITAP", .p_strChainID, "128a", "0020", .p_dsVerConf.Tables(0)) Then
                '桁数変更有効
                bln128a_0020 = True
            End If
        End With

        '初期設定情報の取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", c_STRFUNCCONF) Then
            ' The edits below change rows of the table that was just loaded into p_dsFuncConf;
            ' nothing is written back until PutConfFile runs after the loop.
            Dim dtblITA062CONF As System.Data.DataTable = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(0)
            Dim intIdx As Integer
            ' On an empty table the loop body never runs, but AcceptChanges and PutConfFile are
            ' still called.
            For intIdx = 0 To dtblITA062CONF.Rows.Count - 1
                ' And (not AndAlso) evaluates all four comparisons for every row. A row must match
                ' KUBUN, Key1, Key2 and Key3 all at once to be rewritten, and several matching
                ' rows would all be overwritten.
                If dtblITA062CONF.Rows(intIdx).Item("KUBUN") = "CONTROL" And _
                        dtblITA062CONF.Rows(intIdx).Item("Key1") = c_STRFUNCCONF And _
                        dtblITA062CONF.Rows(intIdx).Item("Key2") = "numSuryo" And _
                        dtblITA062CONF.Rows(intIdx).Item("Key3") = "DECIMALPLACE" Then
                    '数量の桁数（小数点表示）変更有効
                    If bln128a_0020 = True Then
                        ' With the flag on, the quantity gets two decimal places; with it off,
                        ' zero. The value is stored as a string in the VALUE column.
                        dtblITA062CONF.Rows(intIdx).Item("VALUE") = "2"
                    Else
                        dtblITA062CONF.Rows(intIdx).Item("VALUE") = "0"
                    End If
                End If
                If dtblITA062CONF.Rows(intIdx).Item("KUBUN") = "CONTROL" And _
                        dtblITA062CONF.Rows(intIdx).Item("Key1") = c_STRFUNCCONF And _
                        dtblITA062CONF.Rows(intIdx).Item("Key2") = "numSuryo" And _
                        dtblITA062CONF.Rows(intIdx).Item("Key3") = "FORMATTEXT" Then
                    '数量のフォーマット指定
                    If bln128a_0020 = True Then
                        ' Under .NET custom numeric formatting this pattern shows up to two
                        ' decimals and drops trailing zeros. For example, 1234.5 appears as
                        ' 1,234.5 and 1234 as 1,234.
                        dtblITA062CONF.Rows(intIdx).Item("VALUE") = "#,###,##0.##"
                    Else
                        ' This pattern has no decimal part, which matches the "0" decimal-place
                        ' value written when the flag is off.
                        dtblITA062CONF.Rows(intIdx).Item("VALUE") = "#,###,##,##0"
                    End If
                End If
            Next
            ' AcceptChanges marks the edited rows as Unchanged before the same table is passed
            ' back through PutConfFile.
            dtblITA062CONF.AcceptChanges()
            ' The keys match the GetConfFile call above, so the rewritten values go back under the
            ' same configuration name they were read from.
            ITZ99Z.p_ITZ09E.PutConfFile("ITAP", c_STRFUNCCONF)
            ' Only the local reference is cleared; the table itself still belongs to p_dsFuncConf.
            dtblITA062CONF = Nothing
        End If

        With ITZ99Z.p_ITZ09E
            'システム項目の取得
            Dim aryField() As Data.DataRow
            ' Each lookup assumes a True result comes with at least one row in aryField, because
            ' element 0 is read without a bounds check. On a False result the field keeps its
            ' previous value.
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), aryField) Then
                ' Val reads the leading number and ignores the rest, so "25" gives 25, "25rows"
                ' also gives 25, and a non-numeric value gives 0.
                intMaxRows = CInt(Val(aryField(0).Item("VALUE")))
            End If
            ' This overload takes three keys (OPTION, BUNRUI, CHECK) instead of two, but fills
            ' aryField the same way.
            If .GetConfInfo("OPTION", "BUNRUI", "CHECK", .p_dsSubConf.Tables(0), aryField) Then
                intBunruiCheck = CInt(Val(aryField(0).Item("VALUE")))
            End If
            ' strSSG_KBN and strHTK_KBN are read as text with CStr, unlike the two numeric options
            ' above.
            If .GetConfInfo("ITTDSH", "SSG_KBN", .p_dsSubConf.Tables(0), aryField) Then
                strSSG_KBN = CStr(aryField(0).Item("VALUE"))
            End If
            If .GetConfInfo("ITTDSM", "HTK_KBN", .p_dsSubConf.Tables(0), aryField) Then
                strHTK_KBN = CStr(aryField(0).Item("VALUE"))
            End If

            ' If this module configuration cannot be loaded, every property call below is skipped.
            ' Mode initialization, combo setup, the scroll bar check and the log entry still run
            ' afterwards.
            If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA06", c_STRFUNCCONF) Then
                '各種プロパティ設定
                '   Frame,Labelなどの個数を事前に把握しておく必要
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRFUNCCONF))
                ' Group boxes are configured before the labels and inputs they contain. Every call
                ' reads the same c_STRFUNCCONF table from p_dsModConf, looked up by the form name.
                .SetCtlProp(Me.Name, grpDen, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, grpHeader, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, grpDetail, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblDen, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblKSeikyoCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblSyaCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblMseCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblNounyuCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblTriCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblKToriCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblSyaNM, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblMseNM, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblNounyuKANA, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblTriNM, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblNDenKbn, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblBstKbn, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblRenNo, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblKDenKbn, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblHattyubi, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblNouhinbi, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblSyukabi, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblKikCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblTokKbn, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblBstNM, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblBun, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblBMessage, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblOkurijyo, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblUnsoten, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblRenrakusaki, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblFree1, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblFree2, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblＴukaCd, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblFree3, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblFree4, .p_dsModConf.Tables(c_STRFUNCCONF))
                ' Header input controls go through ITA099.SetHeaderProp, while the labels above
                ' use .SetCtlProp. Both receive the control object itself.
                ITA099.SetHeaderProp(Me.Name, cboDen, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, cboKSeikyoCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtSyaCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtMseCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, cboNounyuCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, cboTriCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtKToriCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtSyaNM, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtMseNM, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtNounyuKANA, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtTriNM, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, cboNDenKbn, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, cboBstKbn, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtRenNo, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtKDenKbn, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtHattyubi, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtNouhinbi, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtSyukabi, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtKikCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, cboTokKbn, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtBstNM, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtBun, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtBMessage, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtOkurijyo, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, cboUnsoten, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtRenrakusaki, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtFree1, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtFree2, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtＴukaCd, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtFree3, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, txtFree4, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblNShoCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblShoCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblJanCD, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblShoNM, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblIro, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblSiz, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblTaniKbn, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblIrisu, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblBandor, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblTanisu, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblSuryo, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblGentan, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblGenkin, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblBaitan, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblBaikin, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblNGentan, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblNGenkin, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblSeizoubi, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblShomibi, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblFreeA, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblFreeB, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblFreeC, .p_dsModConf.Tables(c_STRFUNCCONF))
                ' Detail columns are passed by name string, together with clcDetail and the bounds
                ' 1 and 6. This lets ITA099 locate the matching controls in the collection built
                ' at the top of this method.
                ITA099.SetDetailProp(Me.Name, "cboNShoCD", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtShoCD", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtJanCD", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtShoNM", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtIro", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtSiz", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numTani", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numIrisu", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numBandor", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numTanisu", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ' numSuryo is configured here like the other detail columns, after the quantity
                ' settings in the function configuration were rewritten earlier in this method.
                ITA099.SetDetailProp(Me.Name, "numSuryo", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numGentan", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numGenkin", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numBaitan", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numBaikin", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numNGentan", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numNGenkin", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtSeizoubi", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtShomibi", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "numFreeA", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtFreeB", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtFreeC", .p_dsModConf.Tables(c_STRFUNCCONF), _
                                                                        clcDetail, 1, 6)
                ' The three total labels are configured like the other labels. Their numeric total
                ' fields follow through SetHeaderProp.
                .SetCtlProp(Me.Name, lblSuryoSum, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblGenkinSum, .p_dsModConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, lblBaikinSum, .p_dsModConf.Tables(c_STRFUNCCONF))
                ' The totals use SetHeaderProp, not SetDetailProp, so each one is handled as a
                ' single control rather than a set of detail rows.
                ITA099.SetHeaderProp(Me.Name, numSuryoSum, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, numGenkinSum, .p_dsModConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, numBaikinSum, .p_dsModConf.Tables(c_STRFUNCCONF))
            End If
            'モード初期化
            LPsubChangeMode(0, 0)

            ' Combo boxes are filled after the mode reset and after all property setup, so they
            ' are populated on controls that are already configured.
            Call LPsubSetCboBox()

            '2013/09/09 2013後期信頼性向上対応 No.33 Start

            If 6 >= intMaxRows Then
                ' The scroll bar is hidden when intMaxRows is 6 or less, the same 6 passed as the
                ' upper bound to SetDetailProp. If MAXROWS was missing or non-numeric and
                ' intMaxRows is 0, the bar is hidden as well.
                ctlVScrollBar.Visible = False
            End If

            ' Refresh forces a redraw so the visibility and property changes above are painted
            ' before the start entry is written to the operation history.
            Call Me.Refresh()
            '2013/09/09 2013後期信頼性向上対応 No.33 End

            'ログ出力 Start
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                           ITZ99Z.p_strChainCD, _
                                           ITZ99Z.p_strChainNM, _
                                           ITZ99Z.p_strVenderCD, _
                                           ITZ99Z.p_strVenderNM, _
                                           ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                           ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
            'ログ出力 End
        End With

    End Sub
End Class
