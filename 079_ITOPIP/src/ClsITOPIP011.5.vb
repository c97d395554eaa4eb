' Runs the form's open and close lifecycle. On load it indexes the controls of two group boxes by
' name, applies layout settings from a configuration table if that table loads, switches to normal
' mode and logs a start entry. On closing it asks the user to confirm while blnChange is set, and
' cancels the close if the answer is No. After closing it drops the configuration loaded at
' start-up and logs an end entry. Loading and dropping use the same c_SYSID and "ITOPIP01" keys.
Option Strict Off
Option Explicit On

Partial Public Class ClsITOPIP011

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The base handler runs first, then cleanup and logging run once the window is already closed,
    ''' so nothing here can stop the close.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        MyBase.OnClosed(e)

        ' Releases the configuration under the same three keys that GetConfFile used in OnLoad, so
        ' the pair must stay in step if the keys change.
        ITZ99Z.p_ITZ09E.DropConfData(c_SYSID, "ITOPIP01", "ITOPIP01")
        ' Writes the counterpart of the start entry from OnLoad: the same first argument 2 and the
        ' same form name, suffixed with "終了" instead of "開始".
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM _
                                                        , ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    ''' <summary>
    ''' MyBase.OnClosing raises the Closing event first, so a handler may already have set e.Cancel.
    ''' This code only ever sets it to True and never clears it, so a cancel from elsewhere stands.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

        If blnChange Then
            ' The caption is the form text up to its first "(". For example, "Entry (X01)" gives
            ' "Entry ". Answering Yes lets the close go ahead and discards the edits.
            If MsgBox("データ編集中です。編集中データは反映されませんがよろしいですか？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, Me.Text.Split("("c)(0)) = MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        Dim ctl As Windows.Forms.Control
        ' Only direct children of the group box are added, keyed by control name. Collection.Add
        ' throws if two controls share a name.
        For Each ctl In GrpSyoriSelect.Controls
            clcSyori.Add(ctl, ctl.Name)
        Next

        ' clcDetail must be filled here, before the SetDetailProp calls below, because they
        ' receive this collection.
        For Each ctl In grpDetail.Controls
            clcDetail.Add(ctl, ctl.Name)
        Next

        Dim ITZ09E As ITZP.ClsITZ09E
        ITZ09E = ITZ99Z.p_ITZ09E

        ' If the configuration is not found, every property call is skipped and the controls keep
        ' their designer values. The mode switch and the start log still run.
        If ITZ09E.GetConfFile(c_SYSID, "ITOPIP01", "ITOPIP01") = True Then
            '幅、高さ、拡張プロパティをセットする
            ITZ09E.SetFrmProp(Me.Name, Me, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ' Each call passes the same "ITOPIP01" table from p_dsModConf, which GetConfFile has
            ' just filled.
            ITZ09E.SetCtlProp(Me.Name, GrpSyoriSelect, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, GrpKonInfo, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, grpDetail, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, GrpHeadSelect, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, GrpNouInfo, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, rboNew, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, rboUpdate, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, rboDelete, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblNOU_DT, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblMSE, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblBUMON, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblNOU_TIME, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblSYU_DT, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblSyuCase_SU, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblSyukkaTime, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblHako_SU, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblCase_SIZ, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblCase_JR, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblTATE, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblYOKO, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblHIGH, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblTATE_mm, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblYOKO_mm, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblHIGH_mm, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblCase_Kg, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, rboMEI_ALL, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, rboNOU_ONLY, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, rboKPN_ONLY, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblGyoNo, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblDenNO, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblJANCD, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblHatTani, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblHtnSU, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lbl_SU, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblSyk_SU, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblGenTan, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblBaiTan, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblKpnSu, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlProp(Me.Name, lblKpnRiyu, ITZ09E.p_dsModConf.Tables("ITOPIP01"))

            ' The time text boxes and the numeric fields below use separate setters from the
            ' generic SetCtlProp, grouped by control kind.
            ITZ09E.SetCtlITY011txt(Me.Name, txtNOU_TIME, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlITY011txt(Me.Name, txtSyukkaTime, ITZ09E.p_dsModConf.Tables("ITOPIP01"))

            ITZ09E.SetCtlITY012txt(Me.Name, numCase_SU, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlITY012txt(Me.Name, numHako_SU, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlITY012txt(Me.Name, numTATE, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlITY012txt(Me.Name, numYOKO, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlITY012txt(Me.Name, numHIGH, ITZ09E.p_dsModConf.Tables("ITOPIP01"))
            ITZ09E.SetCtlITY012txt(Me.Name, numCase_JR, ITZ09E.p_dsModConf.Tables("ITOPIP01"))

            ' Detail fields are named by string rather than by reference, together with clcDetail
            ' and the range 1 to c_INTMAXDETAIL. So this depends on the name-keyed collection
            ' built above.
            ITOPIP777.SetDetailProp(Me.Name, "txtDenNO", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
            ITOPIP777.SetDetailProp(Me.Name, "txtGyoNo", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
            ITOPIP777.SetDetailProp(Me.Name, "txtJANCD", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
            ITOPIP777.SetDetailProp(Me.Name, "numHatTani", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
            ITOPIP777.SetDetailProp(Me.Name, "numHtnSU", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
            ITOPIP777.SetDetailProp(Me.Name, "numSU", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
            ITOPIP777.SetDetailProp(Me.Name, "numSyk_SU", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
            ITOPIP777.SetDetailProp(Me.Name, "numGenTan", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
            ITOPIP777.SetDetailProp(Me.Name, "numBaiTan", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
            ITOPIP777.SetDetailProp(Me.Name, "numKpnSu", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
            ITOPIP777.SetDetailProp(Me.Name, "txtKpnRiyu", ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITOPIP01"), clcDetail, 1, c_INTMAXDETAIL)
        End If
        ' Only the local reference is cleared; the shared p_ITZ09E on ITZ99Z is left in place for
        ' OnClosed.
        ITZ09E = Nothing

        ' Convert.ToInt32(False) is 0, so both arguments are 0 here.
        Call LPblnChangeMode(Convert.ToInt32(False), 0) '通常モード
        ' Repaints after the layout and mode changes, before the start entry is logged.
        Me.Refresh()
        ' Logged last, so the start entry is written only after the layout has been applied and
        ' the mode set.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM _
                                                        , ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

End Class
