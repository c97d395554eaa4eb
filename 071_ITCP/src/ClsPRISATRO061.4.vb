' Handles loading, event wiring, closing and detail-row validation for a form with header inputs
' and six detail rows, whose controls are looked up by name plus row number in clcDetail. OnLoad
' fills clcDetail from grpDetail, reads three settings, loads the module configuration, applies it
' to the form, header and detail controls, and then calls LPsubChangeMode(0). LPsubSetEvent
' attaches or detaches one matching set of combo, quantity, detail and scroll handlers. OnClosing
' asks for confirmation while blnChange is set, and OnClosed releases the configuration that
' OnLoad loaded and writes a history entry. LPblnCheckDetail checks the quantity of every visible
' row and reports failures grouped by displayed line.
Option Strict Off
Option Explicit On

Imports ITBP.ClsITB051
Imports ITBP.ClsITB063
Imports ITYP
Imports ITYP.ClsITY011
Imports ITYP.ClsITY012
Imports ITZP.ClsITZ03A
Imports ITZP.ClsITZ03D
Imports ITZP.ClsITZ03S_1
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09R

Partial Public Class ClsPRISATRO061
    Inherits System.Windows.Forms.Form
    '****************************************************************************
    '* システム名    : 統合システム
    '*
    '* 機能概要　    : 出荷処理
    '*
    '* 作成日付　    : 2005.04.05
    '****************************************************************************

#Region "フォームイベント"

    ''' <summary>
    ''' Runs the base load first, then prepares lookups and layout; this order matters because every
    ''' later call that takes clcDetail depends on the collection being filled here.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        'clcDetailの要素の設定
        Dim L_ctlTextBox As Control
        Dim L_rowGet() As DataRow
        ' Registers each control directly inside grpDetail under its own Name, so that "numSuryo"
        ' & 3 finds the control named numSuryo3; controls nested deeper inside a child container
        ' are not added, and a duplicate name would make Add throw.
        For Each L_ctlTextBox In grpDetail.Controls
            clcDetail.Add(L_ctlTextBox, L_ctlTextBox.Name)
        Next

        '会社情報の取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("ITMMSE", "MSEGRP", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), L_rowGet) Then
            ' Each setting uses only the first returned row, so GetConfInfo must return at least
            ' one row whenever it reports True; if it reports False, the field keeps whatever
            ' value it already had.
            strGroupUse = Trim(L_rowGet(0)("VALUE"))
        End If

        '部門情報の取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("ITMBST", "BUSITEN", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), L_rowGet) Then
            strBusitenUse = Trim(L_rowGet(0)("VALUE"))
        End If

        '最大行数情報の取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "MAXROWS", ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), L_rowGet) Then
            ' Val reads the leading number from the text and returns 0 for non-numeric text; with
            ' Option Strict Off, the Double it returns is converted implicitly to the integer
            ' field.
            intMaxRows = Val(L_rowGet(0)("VALUE"))
        End If

        'フォーマット設定
        '2004.06.14()
        'コンフィグ設定
        If ITZ99Z.p_ITZ09E.GetConfFile("ITCP", "PRISATRO02", c_STRMODCONF) = True Then
            ' All layout calls below run only when the module configuration table loads; otherwise
            ' the controls keep their designer settings, but LPsubChangeMode(0) still runs
            ' afterwards.
            Call ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, grpDen, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, grpHeader, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, grpDetail, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblDen, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblNouhin, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblKSeikyo, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblRenDenJ, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblKJigyou, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblNounyu, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblKSeikyoNM, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblKSeikyoCD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblMise, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblHattyubi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblSyukabi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblOkurijyo, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblRenDen, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblNounyuNM, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblNounyuCD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblKaiinjigyo, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblSNouhinbi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblNouhinbi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblUnsoten, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblStatus, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblBMessage, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblRenrakusaki, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblFree1, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ' Header input controls go through PRISATRO099.SetHeaderProp rather than SetCtlProp;
            ' labels use the shared SetCtlProp.
            Call PRISATRO099.SetHeaderProp(Me.Name, cboDen, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, cboNouhin, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, cboKSeikyo, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, cboRenDen, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, cboKJigyou, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, cboNounyu, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtKSeikyoNM, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtKSeikyoCD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtMise, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtHattyubi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtSyukabi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtOkurijyo, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtRenDen, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtNounyuNM, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtNounyuCD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtKaiinjigyo, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtSNouhinbi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtNouhinbi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtUnsoten, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtStatus, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtBMessage, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtRenrakusaki, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, txtFree1, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblSeizoubi1, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblJanCD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblNaibuCD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblShoCD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblIrisu, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblLine, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblTanisuBF, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblGentan, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblTanisu, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblReason, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblFreeA, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblSeizoubi2, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblShoNM, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblBandor, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblTani, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblSuryoBF, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblGenkinBF, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblSuryo, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblGenkin, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblFreeB, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))

            ' Detail settings are given as a base name plus clcDetail and the range 1 to 6,
            ' matching the six numbered copies of each detail control that the validation and
            ' event code address by suffix.
            Call PRISATRO099.SetDetailProp(Me.Name, "lblJanCD", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "txtNaibuCD", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "txtShoCD", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numIrisu", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "txtLine", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numTanisuBF", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numGentan", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numTanisu", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "txtReason", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numFreeA", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numSeizoubu", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "txtShoNM", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numBandor", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "txtTani", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numSuryoBF", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numGenkinBF", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numSuryo", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numGenkin", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "numFreeB", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call PRISATRO099.SetDetailProp(Me.Name, "txtFreeC", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblGenkinSumBF, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblGenkinSum, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ' The two total fields are set with the header routine even though they sit after the
            ' detail block.
            Call PRISATRO099.SetHeaderProp(Me.Name, numGenkinSumBF, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call PRISATRO099.SetHeaderProp(Me.Name, numGenkinSum, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
        End If

        ' Runs after the configuration step whether or not that step succeeded, so the form always
        ' starts in mode 0.
        LPsubChangeMode(0)

    End Sub

    ''' <summary>
    ''' Passing True attaches and passing False detaches the same handlers; in VB an AddHandler that
    ''' is repeated without a matching RemoveHandler makes the handler run once per attach, so On
    ''' and Off calls need to stay balanced.
    ''' </summary>
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)

        Dim L_int As Integer

        Dim L_ctlTextBox As Control

        If blnOn = True Then
            AddHandler cboDen.KeyPress, AddressOf cboDen_KeyPress
            AddHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged
            AddHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged
            AddHandler cboKSeikyo.SelectedIndexChanged, AddressOf cboKSeikyo_SelectedIndexChanged
            AddHandler cboRenDen.KeyPress, AddressOf cboRenDen_KeyPress
            AddHandler cboRenDen.SelectedIndexChanged, AddressOf cboRenDen_SelectedIndexChanged
            AddHandler cboKJigyou.KeyPress, AddressOf cboKJigyou_KeyPress
            AddHandler cboKJigyou.SelectedIndexChanged, AddressOf cboKJigyou_SelectedIndexChanged
            AddHandler cboNounyu.SelectedIndexChanged, AddressOf cboNounyu_SelectedIndexChanged
            ' Only the six quantity fields get numCalc_TextChanged; a quantity field whose runtime
            ' type is exactly ClsITY012 also receives numDetail_TextChanged from the loop below,
            ' so both handlers run for it.
            For L_int = 1 To 6
                AddHandler CType(clcDetail("numSuryo" & L_int.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            '2005.09.05
            Dim L_txtTmp As New ClsITY012
            For Each L_ctlTextBox In Me.grpDetail.Controls
                ' The Is test on the Type compares the exact runtime type, so controls of a class
                ' derived from ClsITY012 are skipped and get no numDetail_TextChanged handler.
                If L_ctlTextBox.GetType Is L_txtTmp.GetType Then
                    AddHandler L_ctlTextBox.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        Else
            ' This branch mirrors the attach branch one-for-one; VB treats a RemoveHandler for a
            ' handler that is not attached as a no-op, so detaching twice is harmless.
            RemoveHandler cboDen.KeyPress, AddressOf cboDen_KeyPress
            RemoveHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged
            RemoveHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged
            RemoveHandler cboKSeikyo.SelectedIndexChanged, AddressOf cboKSeikyo_SelectedIndexChanged
            RemoveHandler cboRenDen.KeyPress, AddressOf cboRenDen_KeyPress
            RemoveHandler cboRenDen.SelectedIndexChanged, AddressOf cboRenDen_SelectedIndexChanged
            RemoveHandler cboKJigyou.KeyPress, AddressOf cboKJigyou_KeyPress
            RemoveHandler cboKJigyou.SelectedIndexChanged, AddressOf cboKJigyou_SelectedIndexChanged
            RemoveHandler cboNounyu.SelectedIndexChanged, AddressOf cboNounyu_SelectedIndexChanged
            For L_int = 1 To 6
                RemoveHandler CType(clcDetail("numSuryo" & L_int.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            '2005.09.05
            Dim L_txtTmp As New ClsITY012
            For Each L_ctlTextBox In Me.grpDetail.Controls
                If L_ctlTextBox.GetType Is L_txtTmp.GetType Then
                    RemoveHandler L_ctlTextBox.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base call raises the Closing event before the prompt, so outside Closing handlers
        ' see e.Cancel before the user has answered.
        MyBase.OnClosing(e)
        If blnChange = True Then
            ' The caption is the form text up to the first "(", so a title such as
            ' "出荷処理(PRISATRO061)" gives "出荷処理"; a title without "(" is used whole.
            If MsgBox("内容が変更されています。", _
                            MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, _
                            Me.Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
                ' Cancel keeps the form open with its edits; OK lets the close go ahead and
                ' OnClosed runs.
                e.Cancel = True
            End If
        End If
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        Dim L_blnRet As Boolean

        ' The base OnClosed runs before the cleanup, so handlers of the Closed event run before
        ' the configuration is dropped.
        MyBase.OnClosed(e)

        'DB切断
        L_blnRet = ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO02", c_STRMODCONF)

        '履歴書き込み
        L_blnRet = ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

#End Region

#Region "入力チェック"

    ''' <summary>
    ''' Returns True when every visible row passes both quantity checks; otherwise it shows up to
    ''' two messages and returns False, with the first failing quantity field focused.
    ''' </summary>
    Private Function LPblnCheckDetail() As Boolean

        Dim L_ctlControl As Control
        Dim L_int As Integer

        ' Stays True until any check fails; this decides the return value and whether the messages
        ' are built.
        Dim L_blnCheck As Boolean = True
        ' L_slReq collects required-input failures and L_slReq2 collects failures of the rounding
        ' check, each keyed by control name and holding the label text that the message shows.
        Dim L_slReq As New SortedList
        Dim L_slIrisu As New SortedList
        Dim L_slReq2 As New SortedList
        Dim L_strMsg As String
        Dim L_strKey As String
        ' Declared with upper bound 6, so it holds seven slots (0 to 6) and display indexes 1 to 7
        ' fit; the ReDim calls below clear it between the two messages.
        Dim L_strMsgLine(6) As String '2008.11.10
        ' Ensures that focus goes only to the first failing field in row order 1 to 6, even when
        ' several rows fail.
        Dim L_blnError As Boolean = False

        'エラー情報のリセット
        For L_int = 1 To 6
            ' Clears the error marks from the previous validation so that only failures found in
            ' this pass remain marked.
            Call LPsubReleaseDetailError(L_int)
        Next

        '必須入力チェック
        For L_int = 1 To 6
            ' A row takes part in validation only while its product-code box is visible; hidden
            ' rows are skipped and their error marks are released.
            If CType(clcDetail("txtShoCD" & L_int.ToString), ClsITY011).Visible = True Then

                '数量(数量)
                L_ctlControl = CType(clcDetail("numSuryo" & L_int.ToString), Control)
                ' Both True flags are passed to LPblnCheckInput for the quantity; each row adds at
                ' most one key to each list, so the SortedList Add calls cannot meet a duplicate
                ' key.
                If LPblnCheckInput(L_ctlControl, True, True) = False Then
                    '2008.11.10
                    If L_blnError = False Then
                        CType(clcDetail("numSuryo" & L_int.ToString), ClsITY012).Focus()
                        L_blnError = True
                    End If
                    L_slReq.Add("numSuryo" & L_int.ToString, lblSuryo.Text)
                    L_blnCheck = False
                End If

                '2016/11/25 start
                If CType(clcDetail("txtHTKKbn" & L_int.ToString), ClsITY011).Text <> "1" Then
                    ' Runs for each visible row whose txtHTKKbn text is not exactly "1", and
                    ' independently of the required check, so one row can appear in both messages.
                    If LPblnCheckRound("numSuryo", CType(clcDetail("numSuryo" & L_int.ToString), ClsITY012), 2) = False Then
                        If L_blnError = False Then
                            CType(clcDetail("numSuryo" & L_int.ToString), ClsITY012).Focus()
                            L_blnError = True
                        End If
                        L_slReq2.Add("numSuryo" & L_int.ToString, lblSuryo.Text)
                        L_blnCheck = False
                    End If
                End If
                '2016/11/25 end
            Else
                LPsubReleaseDetailError(L_int)
            End If
        Next

        If L_blnCheck = True Then
            LPblnCheckDetail = True
        Else
            '**********************************************
            '** MODIFY START 2004.06.11             
            '

            'Check Required
            L_strMsg = String.Empty
            ' The message is grouped by the row number from LPintGetDisplayIndex, not by the
            ' control's numeric suffix; that index minus 1 must fall between 0 and 6, or the array
            ' access fails.
            ReDim L_strMsgLine(6)
            For Each L_strKey In L_slReq.Keys
                ' Each entry is appended with a leading comma; for example a failure shown on row
                ' 2 with label text "数量" makes slot 1 hold ",数量".
                L_strMsgLine(LPintGetDisplayIndex(L_strKey) - 1) &= "," & L_slReq.Item(L_strKey)
            Next
            For L_int = 0 To L_strMsgLine.GetUpperBound(0)
                If L_strMsgLine(L_int) <> String.Empty Then
                    ' Substring(1) drops the leading comma and the row number is converted to
                    ' full-width digits, so the slot above becomes the line "２行目:数量".
                    L_strMsg &= vbCrLf & StrConv((L_int + 1).ToString, VbStrConv.Wide) & "行目:" & L_strMsgLine(L_int).Substring(1)
                End If
            Next
            If L_strMsg <> String.Empty Then
                '必須入力エラー
                L_strMsg = "以下の項目で必須入力エラーが発生しました。" & L_strMsg
                ' The required-input message is shown only when at least one row has an entry, and
                ' it is always shown before the rounding message.
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, L_strMsg, Text)
            End If

            ' The same build is repeated for the second list, after the buffer is reset so that
            ' rows from the first message are not repeated.
            L_strMsg = String.Empty
            ReDim L_strMsgLine(6)
            For Each L_strKey In L_slReq2.Keys
                L_strMsgLine(LPintGetDisplayIndex(L_strKey) - 1) &= "," & L_slReq2.Item(L_strKey)
            Next
            For L_int = 0 To L_strMsgLine.GetUpperBound(0)
                If L_strMsgLine(L_int) <> String.Empty Then
                    L_strMsg &= vbCrLf & StrConv((L_int + 1).ToString, VbStrConv.Wide) & "行目:" & L_strMsgLine(L_int).Substring(1)
                End If
            Next
            If L_strMsg <> String.Empty Then
                '不定貫エラー
                L_strMsg = "以下の項目で不定貫エラーが発生しました。" & L_strMsg
                ' Shown as a separate dialog after the required-input one, so when both checks
                ' fail the user sees two messages one after the other.
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, L_strMsg, Text)
            End If

            ' False is returned once both messages have been considered, even when a list is empty
            ' and its dialog was skipped.
            LPblnCheckDetail = False
            '**********************************************
        End If

    End Function

#End Region
End Class
