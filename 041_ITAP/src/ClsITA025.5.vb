' Prepares the slip entry form when it loads. It first records every control in the detail group
' box in a collection keyed by control name. It then reads an edit-permission flag, the group code
' and department code usage values, and the maximum row count from shared configuration tables. If
' the update configuration file named by c_STRMODCONF loads, that file's table lays out the form,
' the header, the detail row controls and the totals. It then builds today's yyyyMMdd date,
' switches the screen into mode 0 and fills the reason combo box; the detail collection must be
' filled before the detail layout calls, which read it.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsITA025
	Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------------
    '           CONSTブロック
    '-----------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------
    '　更新系システム変数
    '-----------------------------------------------------------------------------------------
    Private Const c_STRMODCONF As String = "ClsITA025"    '　更新系設定ファイル

    '-----------------------------------------------------------------------------------------
    '           変数定義ブロック
    '-----------------------------------------------------------------------------------------



    '---------------------------------------------------------------------------
    ' 機能：フォームロード処理
    '---------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' The base call comes first, so handlers attached to the Load event run before any of the
        ' configuration below is applied.
        MyBase.OnLoad(e)

        ' The loop variable is typed as Control because grpDetail.Controls holds controls of
        ' several concrete types.
        Dim vCtl As Control

        '最後にGroupBoxに登録されているコントロールかのチェック用にCollectionにコントロールを保持
        For Each vCtl In Me.grpDetail.Controls
            ' The collection key is the control name, so the string names passed to SetDetailProp
            ' later must match these names. Adding a name already in clcDetail raises an error, so
            ' this loop assumes clcDetail holds none of these names when the form loads.
            clcDetail.Add(vCtl, vCtl.Name)
        Next

        '========================================================================================
        With ITZ99Z.p_ITZ09E
            '試行可編集可区分 チェック
            If .GetConfInfoEnable("ITAP", .p_strChainID, "128a", "0010", .p_dsVerConf.Tables(0)) = True Then
                ' The flag is only ever set to True here, so when the check returns False it keeps
                ' whatever value it already had.
                bln128a_0010 = True
            End If
        End With
        '========================================================================================

        Dim drTemp() As DataRow
        '起動時パラメータチェック
        With ITZ99Z.p_ITZ09E
            'グループコード使用チェック
            If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), drTemp) = True Then
                ' Only the first returned row's VALUE is used, with surrounding spaces removed;
                ' when the check returns False, strGroupUse keeps its previous value.
                strGroupUse = Trim(drTemp(0).Item("VALUE"))
            End If

            '部門コード使用チェック
            If .GetConfInfo("ITMBST", "BUSITEN", .p_dsSysConf.Tables(0), drTemp) = True Then
                ' Same pattern as the group code read: the first row's trimmed VALUE is used, and
                ' the variable is left unchanged if the entry is not found.
                strBusitenUse = Trim(drTemp(0).Item("VALUE"))
            End If

            '最大行数取得
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drTemp) = True Then
                ' Val reads the leading numeric part of the text, so "120" gives 120 and text with
                ' no leading digits gives 0; without a MAXROWS entry, intMaxRows keeps its earlier
                ' value.
                intMaxRows = Val(drTemp(0).Item("VALUE"))
            End If
        End With

        '更新系設定ファイル読込
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA02", c_STRMODCONF) Then

            '更新画面設定
            With ITZ99Z.p_ITZ09E
                ' Every layout call below reads the table named c_STRMODCONF from p_dsModConf, the
                ' same name passed to GetConfFile above. If that file fails to load, this whole
                ' block is skipped and the form keeps its designer layout, strNowYMD stays unset
                ' and no mode or reason list is applied.
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF))

                '*** Header部 ***
                .SetCtlProp(Me.Name, Me.grpDen, .p_dsModConf.Tables(c_STRMODCONF))
                ' The three group boxes are configured before the controls inside them, starting
                ' with the slip group and then the header group.
                .SetCtlProp(Me.Name, Me.grpHeader, .p_dsModConf.Tables(c_STRMODCONF))
                ' The detail group box is configured here, but its child controls were already
                ' captured in clcDetail before any configuration was applied.
                .SetCtlProp(Me.Name, Me.grpDetail, .p_dsModConf.Tables(c_STRMODCONF))


                '伝票処理
                .SetCtlProp(Me.Name, Me.lblDen, .p_dsModConf.Tables(c_STRMODCONF))
                '納品処理
                .SetCtlProp(Me.Name, Me.lblNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                '計上請求
                .SetCtlProp(Me.Name, Me.lblKSeikyo, .p_dsModConf.Tables(c_STRMODCONF))
                'Statusマスタ
                .SetCtlProp(Me.Name, Me.lblStatusJ, .p_dsModConf.Tables(c_STRMODCONF))
                '連動伝票
                .SetCtlProp(Me.Name, Me.lblRenDenJ, .p_dsModConf.Tables(c_STRMODCONF))
                '計上事業所
                .SetCtlProp(Me.Name, Me.lblKJigyou, .p_dsModConf.Tables(c_STRMODCONF))
                '入荷処理
                .SetCtlProp(Me.Name, Me.lblNounyu, .p_dsModConf.Tables(c_STRMODCONF))
                '出荷処理
                .SetCtlProp(Me.Name, Me.lblSyukabiJ, .p_dsModConf.Tables(c_STRMODCONF))
                '計上先名
                .SetCtlProp(Me.Name, Me.lblKSeikyoNM, .p_dsModConf.Tables(c_STRMODCONF))
                '計上先コード
                .SetCtlProp(Me.Name, Me.lblKSeikyoCD, .p_dsModConf.Tables(c_STRMODCONF))
                '店
                .SetCtlProp(Me.Name, Me.lblMise, .p_dsModConf.Tables(c_STRMODCONF))
                '発注日
                .SetCtlProp(Me.Name, Me.lblHattyubi, .p_dsModConf.Tables(c_STRMODCONF))
                '出荷日
                .SetCtlProp(Me.Name, Me.lblSyukabi, .p_dsModConf.Tables(c_STRMODCONF))
                '送り状№
                .SetCtlProp(Me.Name, Me.lblOkurijyo, .p_dsModConf.Tables(c_STRMODCONF))
                '連動伝票№
                .SetCtlProp(Me.Name, Me.lblRenDen, .p_dsModConf.Tables(c_STRMODCONF))
                '入荷先名
                .SetCtlProp(Me.Name, Me.lblNounyuNM, .p_dsModConf.Tables(c_STRMODCONF))
                '入荷先コード
                .SetCtlProp(Me.Name, Me.lblNounyuCD, .p_dsModConf.Tables(c_STRMODCONF))
                '会員事業
                .SetCtlProp(Me.Name, Me.lblKaiinjigyo, .p_dsModConf.Tables(c_STRMODCONF))
                '作業予定入荷日/納品日
                .SetCtlProp(Me.Name, Me.lblSNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
                '納品日
                .SetCtlProp(Me.Name, Me.lblNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
                '運送店
                .SetCtlProp(Me.Name, Me.lblUnsoten, .p_dsModConf.Tables(c_STRMODCONF))
                'ステータス
                .SetCtlProp(Me.Name, Me.lblStatus, .p_dsModConf.Tables(c_STRMODCONF))
                '連絡Ｍ
                .SetCtlProp(Me.Name, Me.lblBMessage, .p_dsModConf.Tables(c_STRMODCONF))
                '連絡先
                .SetCtlProp(Me.Name, Me.lblRenrakusaki, .p_dsModConf.Tables(c_STRMODCONF))
                '自由
                .SetCtlProp(Me.Name, Me.lblFree1, .p_dsModConf.Tables(c_STRMODCONF))


                ' Header input fields go through ITA099.SetHeaderProp instead of SetCtlProp. Each
                ' field here pairs with one of the labels configured just above.
                ITA099.SetHeaderProp(Me.Name, cboDen, .p_dsModConf.Tables(c_STRMODCONF))
                ' The delivery processing combo box is configured the same way, from the same
                ' table.
                ITA099.SetHeaderProp(Me.Name, cboNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, cboKSeikyo, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, cboStatus, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, cboRenDen, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, cboKJigyou, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, cboNounyu, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, cboSyukabi, .p_dsModConf.Tables(c_STRMODCONF))
                ' Text boxes use the same header call as the combo boxes, so only the control
                ' passed in changes.
                ITA099.SetHeaderProp(Me.Name, txtKSeikyoNM, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, txtKSeikyoCD, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, txtMise, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, txtHattyubi, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, txtSyukabi, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, txtOkurijyo, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, txtRenDen, .p_dsModConf.Tables(c_STRMODCONF))
                '入荷先名
                ITA099.SetHeaderProp(Me.Name, txtNounyuNM, .p_dsModConf.Tables(c_STRMODCONF))
                '入荷先コード
                ITA099.SetHeaderProp(Me.Name, txtNounyuCD, .p_dsModConf.Tables(c_STRMODCONF))
                '会員事業
                ITA099.SetHeaderProp(Me.Name, txtKaiinjigyo, .p_dsModConf.Tables(c_STRMODCONF))
                '作業予定入荷日/納品日
                ITA099.SetHeaderProp(Me.Name, txtSNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
                '納品日
                ITA099.SetHeaderProp(Me.Name, txtNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
                '運送店
                ITA099.SetHeaderProp(Me.Name, cboUnsoten, .p_dsModConf.Tables(c_STRMODCONF))
                'ステータス
                ITA099.SetHeaderProp(Me.Name, txtStatus, .p_dsModConf.Tables(c_STRMODCONF))
                '連絡Ｍ
                ITA099.SetHeaderProp(Me.Name, txtBMessage, .p_dsModConf.Tables(c_STRMODCONF))
                '連絡先
                ITA099.SetHeaderProp(Me.Name, txtRenrakusaki, .p_dsModConf.Tables(c_STRMODCONF))
                '自由
                ITA099.SetHeaderProp(Me.Name, txtFree1, .p_dsModConf.Tables(c_STRMODCONF))

                '製造日
                .SetCtlProp(Me.Name, Me.lblSeizoubi1, .p_dsModConf.Tables(c_STRMODCONF))
                'JAN
                .SetCtlProp(Me.Name, Me.lblJanCD, .p_dsModConf.Tables(c_STRMODCONF))
                '内部コード
                .SetCtlProp(Me.Name, Me.lblNaibuCD, .p_dsModConf.Tables(c_STRMODCONF))
                '商品コード
                .SetCtlProp(Me.Name, Me.lblShoCD, .p_dsModConf.Tables(c_STRMODCONF))
                '入数
                .SetCtlProp(Me.Name, Me.lblIrisu, .p_dsModConf.Tables(c_STRMODCONF))
                'ﾗｲﾝ
                .SetCtlProp(Me.Name, Me.lblLine, .p_dsModConf.Tables(c_STRMODCONF))
                '単位数
                .SetCtlProp(Me.Name, Me.lblTanisuBF, .p_dsModConf.Tables(c_STRMODCONF))
                '原単
                .SetCtlProp(Me.Name, Me.lblGentan, .p_dsModConf.Tables(c_STRMODCONF))
                '単位数
                .SetCtlProp(Me.Name, Me.lblTanisu, .p_dsModConf.Tables(c_STRMODCONF))
                '理由
                .SetCtlProp(Me.Name, Me.lblReason, .p_dsModConf.Tables(c_STRMODCONF))
                '可能量
                .SetCtlProp(Me.Name, Me.lblFreeA, .p_dsModConf.Tables(c_STRMODCONF))
                '製造日
                .SetCtlProp(Me.Name, Me.lblSeizoubi2, .p_dsModConf.Tables(c_STRMODCONF))
                '商品名
                .SetCtlProp(Me.Name, Me.lblShoNM, .p_dsModConf.Tables(c_STRMODCONF))
                'バンドロ
                .SetCtlProp(Me.Name, Me.lblBandor, .p_dsModConf.Tables(c_STRMODCONF))
                '単位
                .SetCtlProp(Me.Name, Me.lblTani, .p_dsModConf.Tables(c_STRMODCONF))
                '数量
                .SetCtlProp(Me.Name, Me.lblSuryoBF, .p_dsModConf.Tables(c_STRMODCONF))
                '現金
                .SetCtlProp(Me.Name, Me.lblGenkinBF, .p_dsModConf.Tables(c_STRMODCONF))
                '数量
                .SetCtlProp(Me.Name, Me.lblSuryo, .p_dsModConf.Tables(c_STRMODCONF))
                '現金
                .SetCtlProp(Me.Name, Me.lblGenkin, .p_dsModConf.Tables(c_STRMODCONF))
                '可能量
                .SetCtlProp(Me.Name, Me.lblFreeB, .p_dsModConf.Tables(c_STRMODCONF))

                ''*** Detail部 ***
                ITA099.SetDetailProp(Me.Name, "btnSeizoubi", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ' Detail controls are passed by name as a string, together with clcDetail and the
                ' same two integer arguments, 1 and 6, for every control. A name that does not
                ' match a key in clcDetail therefore cannot reach a real control.
                ITA099.SetDetailProp(Me.Name, "lblJanCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtNaibuCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtShoCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ' Numeric detail inputs are configured by the same name lookup as the text inputs.
                ITA099.SetDetailProp(Me.Name, "numIrisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITA099.SetDetailProp(Me.Name, "txtLine", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)    'ﾗｲﾝ
                ITA099.SetDetailProp(Me.Name, "numTanisuBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6) '単位数
                ITA099.SetDetailProp(Me.Name, "numGentan", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)   '原単
                ITA099.SetDetailProp(Me.Name, "numTanisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)   '単位数
                ' The reason combo box is given its layout here; its list items are filled
                ' separately at the end of the load.
                ITA099.SetDetailProp(Me.Name, "cboReason", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)   '理由
                ITA099.SetDetailProp(Me.Name, "numFreeA", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6) '可能量1
                ITA099.SetDetailProp(Me.Name, "numSeizoubu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)  '製造日
                ' The product name is looked up by its control name in clcDetail like the other
                ' detail controls.
                ITA099.SetDetailProp(Me.Name, "txtShoNM", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)     '商品名
                ITA099.SetDetailProp(Me.Name, "numBandor", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6) 'バンドロ
                ITA099.SetDetailProp(Me.Name, "txtTani", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6) '単位
                ITA099.SetDetailProp(Me.Name, "numSuryoBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6) '数量
                ITA099.SetDetailProp(Me.Name, "numGenkinBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6) '現金
                ITA099.SetDetailProp(Me.Name, "numSuryo", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6) '数量
                ITA099.SetDetailProp(Me.Name, "numGenkin", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6) '現金
                ' This is the last detail control. The calls run in the same order as the labels
                ' above, so each input follows the sequence of its caption.
                ITA099.SetDetailProp(Me.Name, "numFreeB", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6) '可能量2

                ' The cash total labels sit outside the detail rows, so they use the
                ' single-control SetCtlProp call.
                .SetCtlProp(Me.Name, Me.lblGenkinSumBF, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblGenkinSum, .p_dsModConf.Tables(c_STRMODCONF))
                ' The cash total values are configured with the header call, not the detail call,
                ' because each is a single control rather than a repeated detail control.
                ITA099.SetHeaderProp(Me.Name, numGenkinSumBF, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, numGenkinSum, .p_dsModConf.Tables(c_STRMODCONF))

            End With

            ' The current year is formatted first to see whether the current culture renders it in
            ' fewer than four characters, which depends on the calendar in use.
            If Format(System.DateTime.Now, "yyyy").Length < 4 Then
                ' In that case the two-digit year form yyMMdd is passed with a configuration table
                ' to ITZ99Z.p_ITZ09B.GetSeireki, whose result becomes strNowYMD.
                strNowYMD = ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            Else
                ' Otherwise the date is formatted directly as an eight-character string:
                ' four-digit year, then two-digit month and day.
                strNowYMD = Format(System.DateTime.Now, "yyyyMMdd")
            End If

            '更新系初期処理
            LPsubChangeMode(0)     '作業モードにより画面制御

            ' The reason list is loaded after the mode change and after cboReason received its
            ' layout through SetDetailProp above.
            LPsubSetcboReason() '理由をコンボボックスに設定

        End If

    End Sub
End Class
