' Drives the start-up, event wiring, close handling and header validation of an entry form that
' has a header, a six-row detail grid and footer totals, with several parts varying by
' ITZ99Z.p_intChainMod. OnLoad reads system and sub configuration values into fields and loads a
' module configuration file. It lays out labels, header, detail and footer controls from that
' file, then sets today's date and the initial mode. LPsubSetEvent attaches or detaches one fixed
' set of change handlers, so its two branches must stay mirror images. OnClosing asks before
' discarding changes flagged by blnChange, and OnClosed releases the module configuration and logs
' the close. LPblnCheckHeader checks header dates and chain-specific header fields, then gathers
' the date errors into one message.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ09A
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09F
Imports ITZP.ClsITZ99Z
Imports ITBP
Imports ITYP
Imports ITOP
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Partial Public Class ClsITA022
    Inherits Form

#Region "Protected Methods"
    '-------------------------------------------------------------------------------
    '   フォームが開かれる際に起こるイベント
    '-------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Calling the base first raises the form's Load event to any subscribers before any of the
        ' configuration below has been applied.
        MyBase.OnLoad(e)

        Dim ctlSetControl As Control
        Dim ca_drConfInfo() As DataRow
        ' Every control in grpDetail is stored in clcDetail under its own Name, so later code can
        ' reach one row's control by building a name such as "numSuryo" & 3. This must finish
        ' before the SetDetailProp calls and before LPsubSetEvent, which both look controls up in
        ' this collection.
        For Each ctlSetControl In grpDetail.Controls
            clcDetail.Add(ctlSetControl, ctlSetControl.Name)
        Next

        '環境情報の取得などを行う----------------------
        '   システムコントロール情報取得
        '   備考項目
        If ITZ99Z.p_ITZ09E.GetConfInfo("ITMMSE", "MSEGRP", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), ca_drConfInfo) Then
            ' GetConfInfo fills ca_drConfInfo only when it returns True, and only the first row's
            ' VALUE is used. When no entry is found the field keeps whatever value it already
            ' held.
            strGroupUse = Trim(ca_drConfInfo(0).Item("VALUE"))
        End If
        '   セグメント項目
        If ITZ99Z.p_ITZ09E.GetConfInfo("ITMBST", "BUSITEN", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), ca_drConfInfo) Then
            strBusitenUse = Trim(ca_drConfInfo(0).Item("VALUE"))
        End If
        '   明細取得件数
        If ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "MAXROWS", ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), ca_drConfInfo) Then
            ' Val reads the leading number and ignores the rest, so "50rows" gives 50 and a
            ' non-numeric value gives 0. This value comes from p_dsSubConf, not from the system
            ' table used by the two reads above.
            intMaxRows = Val(ca_drConfInfo(0).Item("VALUE"))
        End If

        '   パラメータ情報読み込み
        '   発注管理システムの取得チェック
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA02", c_STRMODCONF) Then
            ' Everything up to the HAT_CTRLMODE read runs only when GetConfFile returns True. If
            ' it fails, the controls keep their designer layout, but the date and mode setup after
            ' this block still runs.
            ITZ99Z.p_ITZ09E.SetFrmProp(Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))        '   フォームの設定情報取得・設定
            '   グループボックスの設定情報取得・設定
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, grpDen, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, grpHeader, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, grpDetail, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            'ラベルの設定情報取得・設定
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblNouhin, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblDen, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblMse, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblMise, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblDenKbn, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblBunCD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblBin, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblHattyubi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblNouhinbi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblGroup, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblBusiten, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFree1, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFree2, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFree3, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFree4, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFree5, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFree6, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))

            'ヘッダーコントロール
            ITA099.SetHeaderProp(Name, cboNouhin, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, cboDen, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtMise, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtDenKbn, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtBunCD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtBin, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtHattyubi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, dtpNouhinbi, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtGroup, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtBusiten, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtFree1, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtFree2, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtFree3, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtFree4, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, ttbDenhakkou, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, txtFree5, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, dtpFree1, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))

            If ITZ99Z.p_intChainMod = ChainMod.Face Then
                ' This fixed font is assigned before lblFreeE's own SetCtlProp call further down,
                ' so whatever that call applies to the label is set after it.
                lblFreeE.Font = New Font("ＭＳ ゴシック", 8, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
            End If

            'ラベル
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblShoCD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblIrisu, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblTani, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblLine, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblTanisu, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblSuryo, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblSuryoBF, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblGentan, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblGenkin, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblBaitan, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblBaikin, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFreeA, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFreeB, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFreeC, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFreeD, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblFreeE, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblReason, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))

            'クロスタブコントロール
            ITA099.SetDetailProp(Name, "txtShoCD", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "numIrisu", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "txtTani", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "txtLine", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "numTanisu", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "numSuryo", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "numSuryoBF", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "numGentan", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "numGenkin", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "numBaitan", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "numBaikin", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "txtFreeA", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "txtFreeB", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "txtFreeC", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "numFreeD", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "numFreeE", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
            ITA099.SetDetailProp(Name, "cboReason", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)

            ' Only Valvaren, Face and Cydevik lay out both numFreeF and numFreeG, and Prilemex lays
            ' out only numFreeF. Mellelor and every other chain get neither.
            Select Case ITZ99Z.p_intChainMod
                Case ChainMod.Valvaren, ChainMod.Face, ChainMod.Cydevik
                    ITA099.SetDetailProp(Name, "numFreeF", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                    ITA099.SetDetailProp(Name, "numFreeG", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                Case ChainMod.Prilemex
                    ITA099.SetDetailProp(Name, "numFreeF", ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                    ' Only Prilemex widens the cboMse drop-down list to 200 pixels; no other chain
                    ' changes it here.
                    cboMse.DropDownWidth = 200
                Case ChainMod.Mellelor
            End Select

            ' These are the footer total labels, laid out with the same SetCtlProp call used for
            ' the header labels.
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblSuryoSum, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblGenkinSum, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITZ99Z.p_ITZ09E.SetCtlProp(Name, lblBaikinSum, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))

            'フッターコントロール
            ITA099.SetHeaderProp(Name, numSuryoSum, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, numGenkinSum, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            ITA099.SetHeaderProp(Name, numBaikinSum, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))

            '   ヘッダー開始時の商品名入力制御
            If ITZ99Z.p_ITZ09E.GetConfInfo("OPTION", "HAT_CTRLMODE", ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), ca_drConfInfo) Then
                ' With Option Strict Off the configured VALUE is converted to Boolean implicitly.
                ' Text such as "True" or "False" is accepted, while text that cannot be converted
                ' raises a conversion error during load.
                blnHAT_CTRL = ca_drConfInfo(0).Item("VALUE")
            End If
        End If

        '   本日日付取得
        If Format(Date.Now, "yyyy").Length < 4 Then
            '   日付を和暦（西暦下2桁）から西暦4桁に変更
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
        Else
            ' When the year formats with four digits, today's date goes straight to EditDateSrash
            ' as yyyyMMdd. A shorter year instead goes through GetSeireki with the p_dsiTeranConf
            ' table first.
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(Format(Date.Now, "yyyyMMdd"))
        End If

        '   初期設定
        LPsubChangeMode(0)   '新規モードに設定

        '伝票区分のコンボを作成
        LPsubSetcboReason()
    End Sub

    '-------------------------------------------------------------------------------
    '   イベントを追加・削除
    '-------------------------------------------------------------------------------
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        ' Passing True attaches every change handler and passing False detaches them. Both
        ' branches walk the same controls in the same order, so a False call undoes a True call
        ' exactly. Two True calls without a False between them attach each handler twice, so it
        ' then runs twice per change; removing a handler that is not attached has no effect.
        Dim ctlSetControl As Control
        Dim intCnt As Integer

        If blnOn = True Then
            '商品が選択された時の処理
            AddHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged

            '原価,売単価,入数
            For intCnt = 1 To 6
                ' Each name such as "numSuryo1" must exist in clcDetail, or the collection lookup
                ' raises an error. The CType also fails unless that control is a ClsITY012.
                AddHandler CType(clcDetail("numSuryo" & intCnt.ToString()), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intCnt = 1 To 6
                AddHandler CType(clcDetail("numGentan" & intCnt.ToString()), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intCnt = 1 To 6
                AddHandler CType(clcDetail("numBaitan" & intCnt.ToString()), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intCnt = 1 To 6
                AddHandler CType(clcDetail("numIrisu" & intCnt.ToString()), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next

            Select Case ITZ99Z.p_intChainMod
                ' Only for Talrevo does numFreeE join the recalculating fields; every other chain
                ' leaves it out of numCalc_TextChanged.
                Case ChainMod.Talrevo
                    For intCnt = 1 To 6
                        ' For Talrevo, a change to numFreeE also triggers the row recalculation.
                        AddHandler CType(clcDetail("numFreeE" & intCnt.ToString()), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
                    Next
            End Select
            'FACEの場合は流通区分のイベント追加
            Select Case ITZ99Z.p_intChainMod
                ' The loop variable is reassigned by For Each, so only the header controls whose
                ' exact type is ClsITY011 get txtHeader_TextChanged.
                Case ChainMod.Face      'FACE
                    Dim headerCtlinstance As Control
                    headerCtlinstance = New ClsITY011
                    For Each headerCtlinstance In grpHeader.Controls
                        ' GetType Is compares exact types, so a control whose class derives from
                        ' ClsITY011 is not matched here. The same holds for the ClsITY012,
                        ' ComboBox and DateTimePicker loops below.
                        If headerCtlinstance.GetType Is GetType(ClsITY011) Then
                            AddHandler headerCtlinstance.TextChanged, AddressOf txtHeader_TextChanged
                        End If
                    Next
            End Select

            '明細数字項目
            Dim numinstance As Control
            numinstance = New ClsITY012
            ' Detail controls of exact type ClsITY012, including those wired to
            ' numCalc_TextChanged above, also receive numDetail_TextChanged. Because it is
            ' attached later, it runs after numCalc_TextChanged on each change.
            For Each numinstance In grpDetail.Controls
                If numinstance.GetType Is GetType(ClsITY012) Then
                    AddHandler numinstance.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next

            '明細のコンボボックス
            Dim cboinstance As Control
            cboinstance = New ComboBox
            For Each cboinstance In grpDetail.Controls
                ' Every detail combo box of exact type ComboBox shares
                ' cboDetail_SelectedIndexChanged, so the handler must tell rows apart from its
                ' sender.
                If cboinstance.GetType Is GetType(ComboBox) Then
                    AddHandler CType(cboinstance, ComboBox).SelectedIndexChanged, AddressOf cboDetail_SelectedIndexChanged
                End If
            Next

            '日付ピッカー
            Dim dtpinstance As Control
            dtpinstance = New DateTimePicker
            ' Only date pickers inside grpHeader are wired; a picker placed elsewhere on the form
            ' gets no dtpHeader_TextChanged handler.
            For Each dtpinstance In grpHeader.Controls
                If dtpinstance.GetType Is GetType(DateTimePicker) Then
                    AddHandler dtpinstance.TextChanged, AddressOf dtpHeader_TextChanged
                End If
            Next
            '''''クロスタブのVスクロール
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        Else
            '商品が選択された時のイベントを削除
            RemoveHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged

            '原価,売単価,入数
            For intCnt = 1 To 6
                ' These removals must use the same names and handlers as the attach branch; a name
                ' missing from clcDetail fails here just as it does when attaching.
                RemoveHandler CType(clcDetail("numSuryo" & intCnt.ToString()), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intCnt = 1 To 6
                RemoveHandler CType(clcDetail("numGentan" & intCnt.ToString()), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intCnt = 1 To 6
                RemoveHandler CType(clcDetail("numBaitan" & intCnt.ToString()), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intCnt = 1 To 6
                RemoveHandler CType(clcDetail("numIrisu" & intCnt.ToString()), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            ' These chain checks must match the attach branch. A chain added to one Select Case
            ' but not the other either leaves handlers attached after a False call or tries to
            ' remove handlers that were never added.
            Select Case ITZ99Z.p_intChainMod
                Case ChainMod.Talrevo
                    For intCnt = 1 To 6
                        RemoveHandler CType(clcDetail("numFreeE" & intCnt.ToString()), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
                    Next
            End Select

            Select Case ITZ99Z.p_intChainMod
                Case ChainMod.Face      'FACE
                    Dim headerCtlinstance As Control
                    headerCtlinstance = New ClsITY011
                    For Each headerCtlinstance In grpHeader.Controls
                        If headerCtlinstance.GetType Is GetType(ClsITY011) Then
                            RemoveHandler headerCtlinstance.TextChanged, AddressOf txtHeader_TextChanged
                        End If
                    Next
            End Select

            '明細数字項目
            Dim numinstance As Control
            numinstance = New ClsITY012
            For Each numinstance In grpDetail.Controls
                If numinstance.GetType Is GetType(ClsITY012) Then
                    RemoveHandler numinstance.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            '明細のコンボボックス
            Dim cboinstance As Control
            cboinstance = New ComboBox
            For Each cboinstance In grpDetail.Controls
                If cboinstance.GetType Is GetType(ComboBox) Then
                    RemoveHandler CType(cboinstance, ComboBox).SelectedIndexChanged, AddressOf cboDetail_SelectedIndexChanged
                End If
            Next

            '日付ピッカー
            Dim dtpinstance As Control
            dtpinstance = New DateTimePicker
            For Each dtpinstance In grpHeader.Controls
                If dtpinstance.GetType Is GetType(DateTimePicker) Then
                    RemoveHandler dtpinstance.TextChanged, AddressOf dtpHeader_TextChanged
                End If
            Next
            '''''クロスタブのVスクロール
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        End If

    End Sub

    '-------------------------------------------------------------------------------
    '   フォームが閉じようとする場合に発生するイベント
    '-------------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        ' The base runs first and raises the Closing event, and the prompt below can then still
        ' cancel the close.
        MyBase.OnClosing(e)

        ' Only a pending change prompts. Answering Cancel sets e.Cancel so the form stays open,
        ' while OK lets the close continue and the changes are dropped.
        If blnChange = True Then
            '変更フラグがＴｒｕｅならメッセージ表示
            '変更してます。終わってよろしいですか・・・
            If MsgBox("内容が変更されています。", MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Me.Text.Split(New Char() {"("c})(0)) = MsgBoxResult.Cancel Then
                e.Cancel = True
            End If
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '   フォームが閉じられる際に起こるイベント
    '-------------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' DropConfData uses the same three keys that GetConfFile used in OnLoad, and it runs even
        ' when that load failed. The operation history then records the form name with "終了"
        ' appended.
        MyBase.OnClosed(e)

        'パラメータ情報を開放
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA02", c_STRMODCONF)

        '   オペレーション記録
        ITZ99Z.p_ITZ09F.WriteOPHistory(EditMode.None, _
                                ITZ99Z.p_strChainCD, _
                                ITZ99Z.p_strChainNM, _
                                ITZ99Z.p_strVenderCD, _
                                ITZ99Z.p_strVenderNM, _
                                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

#End Region

#Region "Privateメソッド"

    ''' <summary>
    ''' ヘッダーコントロールの必須チェック
    ''' </summary>
    ''' <returns>True:チェック全てOK　False:チェックにかかった項目あり</returns>
    ''' <remarks>必須項目のチェックを行う</remarks>
    Private Function LPblnCheckHeader() As Boolean

        ' The function returns True only when the delivery-date check and, for the Face chain,
        ' both extra header checks pass. Every check runs even after an earlier one fails, so one
        ' call can show several dialogs.
        Dim blnAns As Boolean
        ' colList collects only date errors, keyed by control name and holding the label text to
        ' show. Being a SortedList, it returns them in key order.
        Dim colList As New SortedList
        Dim strTemp As String
        blnAns = True
        '----------- 日付チェック -----------

        '日付チェック時の項目を初期化
        LPsubReleaseHeaderError()

        '納品日
        If LPblnCheckDate(dtpNouhinbi.Name, dtpNouhinbi, 1) = False Then
            ' A failed date check just records the label here; its message is shown once at the
            ' end along with any other date errors.
            colList.Add("dtpNouhinbi", lblNouhinbi.Text)
            blnAns = False
        End If

        'FACE専用
        If ITZ99Z.p_intChainMod = ChainMod.Face Then
            '適用開始日付
            If txtFree5.Text = String.Empty Then
                ' The Face checks report through their own dialogs at once instead of through
                ' colList, and each moves focus to its field.
                ITZ99Z.p_ITZ09C.ShowMsgBox(90, lblFree5.Text & "に値を入力して下さい", Me.Text)
                txtFree5.Focus()
                blnAns = False
            End If
            '備考欄に使用禁止文字が設定されている場合
            If Not txtFree4.Text = String.Empty AndAlso Not Regex.IsMatch(txtFree4.Text, "^[\x20-\x5a\uFF61-\uFF9F\x5c\x7c\x5f\x60\x7b\x7d\x7f\xe3\xe5\x00\x7e]{1,20}$") Then
                ' The pattern accepts 1 to 20 characters, each from 0x20–0x5A, from half-width
                ' katakana U+FF61–U+FF9F, or from the listed single characters. For example
                ' "ABC-1" passes, "abc" fails because 0x61–0x7A are not in the set, and 21 allowed
                ' characters also fail. An empty field skips this check.
                MsgBox("入力文字エラー" & vbCrLf _
                    & "備考欄に使用禁止文字が入力されています。修正してください。", MsgBoxStyle.Exclamation, Me.Text)
                ' When both Face checks fail, this later Focus call wins, so the cursor ends in
                ' txtFree4.
                txtFree4.Focus()
                blnAns = False
            End If
        End If
        '日付エラーがある場合はエラーメッセージ表示
        If blnAns = True Then
            '全てOKの場合
            LPblnCheckHeader = True
        Else
            '一つでもエラーがある場合
            strTemp = ""
            ' Each label is prefixed with a comma, and Substring(1) later drops the first one.
            ' With two failures "A" and "B" the text becomes ",A,B" and then "A,B", while one
            ' failure shows just its label.
            For Each strKeyValue As String In colList.Values
                strTemp = strTemp & "," & strKeyValue
            Next
            ' When only the Face checks failed, colList is empty and this summary is skipped,
            ' because those checks have already shown their own messages.
            If strTemp <> String.Empty Then
                strTemp = "以下の項目で日付エラーが発生しました。" & vbCrLf & strTemp.Substring(1)
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strTemp, Me.Text)
            End If
            ' The result is False even when no summary was shown, so callers must stop on False
            ' without expecting a dialog from this point.
            LPblnCheckHeader = False
            Exit Function
        End If
    End Function


#End Region
End Class
