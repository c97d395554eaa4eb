' Edits how one master row's quantity is split across manufacture-date and best-before-date detail
' rows, shown nine at a time, with an optional tenth row for a shortage. The constructor finds the
' line's detail rows in a private copy of the caller's detail table. OnLoad applies configuration
' and calls LPsubChangeMode, which fills the display and pads the line with blank rows up to
' intMaxRows. Event handlers write every edit straight into the copy and keep the total in
' numSuryoSum; scrolling re-validates before it redraws. Confirming runs LPblnCheckDetail, which
' checks the total, may add a 99999999 shortage row, and drops blank rows. LPsubUpdateSSS then
' replaces the caller's table contents with the copy and writes summary values to the master row.
Option Explicit On

Imports System
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.ComponentModel

''' <summary>
''' A detail row belongs to the edited line only when SSS_DEN_NO, SSS_REN_NO, SSS_SEI_CD, SSS_NOU_DT
''' and SSS_GYO_NO all equal the key read from the master row. That five-part test is repeated in
''' most methods below, so a change to the key must be made in every copy of it.
''' </summary>
Public Class ClsPRISATRO073
    Inherits System.Windows.Forms.Form
#Region "< 定数定義 >"
    ''' <summary>
    ''' Number of editable display rows. The handlers' Select Case name ranges end at this suffix,
    ''' and LPsubDisplay, LPblnCheckDetail and LPsubReleaseAllError loop to the same count of 9.
    ''' </summary>
    Private Const c_INTMAXDETAIL As Integer = 9
    ''' <summary>
    ''' Name of the module configuration table loaded in OnLoad, dropped in OnClosed and read by
    ''' LPstrGetFuncInfo.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ClsPRISATRO073"
    Private Const c_strSep As String = ":"
    Private Const c_INTKEY As Integer = 0
    Private Const c_INTKEY2 As Integer = 2
    Private Const c_INTDATA As Integer = 1
#End Region

#Region "< 変数定義 >"
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private PRISATRO099 As ITCP.ClsPRISATRO099
    ''' <summary>
    ''' dtSSS holds the rows as first passed in and is only compared against at confirm time.
    ''' dtSSSTemp is the working copy that every handler edits. dtSSSTemp2 is the caller's table and
    ''' is rewritten only by LPsubUpdateSSS.
    ''' </summary>
    Private dtSSM As DataTable
    Private dtSSS As DataTable
    Private dtSSMTemp As DataTable
    Private dtSSSTemp As DataTable
    Private dtSSSTemp2 As DataTable
    Private drcSSM As DataRowCollection
    Private drcSSS As DataRowCollection
    Private drSSMTemp As DataRow
    Private drcSSSTemp As DataRowCollection
    Private drcSSSTemp2 As DataRowCollection
    Private clcDetail As New Collection
    Private intGamenMode As Integer
    ''' <summary>
    ''' Detail sequence number (SSS_SEI_GYO) shown in display row 1. It follows the scroll bar
    ''' value, so display row n maps to SEI_GYO n + intStartRow - 1.
    ''' </summary>
    Private intStartRow As Integer
    Private intDataPos, intDataMax As Integer
    ''' <summary>
    ''' Set by any edit handler and read by OnClosing to ask before discarding. Confirming clears it
    ''' before closing, so saving never prompts.
    ''' </summary>
    Private blnChange As Boolean
    Private blnEdit As Boolean
    Private intGyo As Integer
    Private strDen As String
    Private strRen As String
    Private strSei As String
    Private intNou As Integer
    ''' <summary>
    ''' 1-based positions of the first and last row of the line's first contiguous run in the
    ''' working copy, found by the constructor. Both are 0 when the line has no rows.
    ''' </summary>
    Private intSPos, intEPos As Integer
    ''' <summary>
    ''' Number of positions in that run, or 0. It decides how many rows the first display shows and
    ''' where blank padding rows are inserted.
    ''' </summary>
    Private intDspCount As Integer
    ''' <summary>
    ''' Number of detail rows the line is padded to and the scroll bar maximum. The value 99 is used
    ''' unless OnLoad finds an SSMAXROWS option.
    ''' </summary>
    Private intMaxRows As Integer = 99
    ''' <summary>
    ''' Decimal places for quantities: 2 when SSM_HTK_KBN is "1", else 0. At 0, LPblnCheckDetail
    ''' also rejects fractional quantities.
    ''' </summary>
    Private intDP As Integer
    Private intDummy As Integer
    ''' <summary>
    ''' Today as an eight-digit yyyyMMdd string. Date checks compare stored dates against it, which
    ''' orders correctly only because both sides have the same eight-digit form.
    ''' </summary>
    Private strNowYMD As String
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Creates the helper objects but assigns no master row or tables. OnLoad and LPsubDisplay read
    ''' drSSMTemp and the tables, so a form built this way has no data to show.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        PRISATRO099 = New ClsPRISATRO099
    End Sub

    ''' <summary>
    ''' The objects are held by reference: edits to paradrSSM and, on confirm, to paradtSSSTemp are
    ''' seen by the caller. paradtSSS is read only.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                    ByRef paraPRISATRO099 As ITCP.ClsPRISATRO099, _
                    ByRef paradrSSM As DataRow, _
                    ByRef paradtSSS As DataTable, _
                    ByRef paradtSSSTemp As DataTable)

        MyBase.New()

        InitializeComponent()

        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099
        dtSSS = paradtSSS
        dtSSSTemp2 = paradtSSSTemp
        ' All editing happens on this copy, so cancelling or closing leaves the caller's table as
        ' it was. Only LPsubUpdateSSS pushes the copy back into dtSSSTemp2.
        dtSSSTemp = dtSSSTemp2.Copy
        drSSMTemp = paradrSSM
        drcSSS = dtSSS.Rows
        drcSSSTemp = dtSSSTemp.Rows
        drcSSSTemp2 = dtSSSTemp2.Rows

        ' These five values make up the line key used by every row-matching test in the class.
        intGyo = Val(drSSMTemp("SSM_GYO_NO"))
        strDen = drSSMTemp("SSM_DEN_NO") & ""
        strRen = drSSMTemp("SSM_REN_NO") & ""
        strSei = drSSMTemp("SSM_SEI_CD") & ""
        intNou = drSSMTemp("SSM_NOU_DT") & ""


        '初期化
        Dim drSSSTemp As DataRow
        Dim intCount As Integer = 0
        intSPos = 0
        intEPos = 0

        ' intCount is the 1-based position of the current row. Rows with a null SSS_GYO_NO are
        ' passed over without ending the run. intEPos is set at the first non-matching row after a
        ' match, so only the first contiguous run is measured. Example: rows [other, match, match,
        ' other] give intSPos 2 and intEPos 3.
        For Each drSSSTemp In drcSSSTemp
            intCount += 1
            If Not IsDBNull(drSSSTemp("SSS_GYO_NO")) Then
                If drSSSTemp("SSS_DEN_NO") & "" = strDen And _
                    drSSSTemp("SSS_REN_NO") & "" = strRen And _
                    Val(drSSSTemp("SSS_NOU_DT")) = intNou And _
                    drSSSTemp("SSS_SEI_CD") & "" = strSei And _
                    Val(drSSSTemp("SSS_GYO_NO")) = intGyo Then
                    If intSPos = 0 Then intSPos = intCount
                Else
                    If intSPos <> 0 And intEPos = 0 Then intEPos = intCount - 1
                End If
            End If
        Next
        ' When the run reaches the end of the table, no non-matching row closed it. Example:
        ' [other, match, match] gives intEPos 3.
        If intSPos <> 0 And intEPos = 0 Then intEPos = intCount

        ' In the example, 3 - 2 + 1 = 2 rows. With no matching row, intDspCount stays 0 and
        ' intSPos stays 0, which LPsubDisplay treats as its own case.
        If intSPos <> 0 And intEPos <> 0 Then intDspCount = intEPos - intSPos + 1

    End Sub
#End Region

    ''' <summary>
    ''' Order matters. Controls must be in clcDetail before any SetDetailProp or LPsubDisplay lookup
    ''' by name. intMaxRows must be read before LPsubChangeMode pads rows. intDP must be set before
    ''' the first display formats quantities.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        Dim ctl As Control
        Dim drConf() As DataRow

        ' Every later clcDetail("numSuryo" & i) style lookup depends on these control names as
        ' keys. Collection.Add throws on a duplicate key.
        For Each ctl In grpDetail.Controls
            clcDetail.Add(ctl, ctl.Name)
        Next

        With ITZ99Z.p_ITZ09E
            ' Only the first matching row's VALUE is used. Val turns non-numeric text into 0,
            ' which would set intMaxRows to 0.
            If .GetConfInfo("OPTION", "SSMAXROWS", .p_dsSubConf.Tables(0), drConf) Then
                intMaxRows = CInt(Val(drConf(0)("VALUE")))
            End If

            ' If the module configuration cannot be loaded, OnLoad returns here, before layout and
            ' before LPsubChangeMode, so the grid is never filled and no padding rows are added.
            If Not ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA02", c_STRMODCONF) Then Exit Sub

            .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, grpHeader, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, grpDetail, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMJanCD, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMNaibuCD, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMIrisu, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMTanisu, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMShoNM, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMTani, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMSuryo, .p_dsModConf.Tables(c_STRMODCONF))
            PRISATRO099.SetHeaderProp(Me.Name, lblJanCD, .p_dsModConf.Tables(c_STRMODCONF))
            PRISATRO099.SetHeaderProp(Me.Name, lblNaibuCD, .p_dsModConf.Tables(c_STRMODCONF))
            PRISATRO099.SetHeaderProp(Me.Name, lblIrisu, .p_dsModConf.Tables(c_STRMODCONF))
            PRISATRO099.SetHeaderProp(Me.Name, lblTanisu, .p_dsModConf.Tables(c_STRMODCONF))
            PRISATRO099.SetHeaderProp(Me.Name, lblShoNM, .p_dsModConf.Tables(c_STRMODCONF))
            PRISATRO099.SetHeaderProp(Me.Name, lblTani, .p_dsModConf.Tables(c_STRMODCONF))
            PRISATRO099.SetHeaderProp(Me.Name, lblSuryo, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMSeizoubi, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMSyoumibi, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMTanisu2, .p_dsModConf.Tables(c_STRMODCONF))
            .SetCtlProp(Me.Name, lblMSuryo2, .p_dsModConf.Tables(c_STRMODCONF))
            PRISATRO099.SetDetailProp(Me.Name, "txtSeizoubi", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 10)
            PRISATRO099.SetDetailProp(Me.Name, "txtSyoumibi", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 10)
            PRISATRO099.SetDetailProp(Me.Name, "numTanisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 10)
            PRISATRO099.SetDetailProp(Me.Name, "numSuryo", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 10)
            .SetCtlProp(Me.Name, lblMSuryoSum, .p_dsModConf.Tables(c_STRMODCONF))
            PRISATRO099.SetHeaderProp(Me.Name, numSuryoSum, .p_dsModConf.Tables(c_STRMODCONF))
        End With

        ' A "yyyy" format shorter than four characters sends the two-digit yyMMdd form through
        ' GetSeireki with the system configuration table. Otherwise the date is formatted
        ' directly, for example 20240105.
        If Format(DateTime.Now, "yyyy").Length < 4 Then
            strNowYMD = ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
        Else
            strNowYMD = Format(DateTime.Now, "yyyyMMdd")
        End If

        ' The string comparison also covers DBNull, because & "" makes it an empty string, which
        ' gives 0 decimal places.
        If drSSMTemp("SSM_HTK_KBN") & "" = "1" Then
            intDP = 2
        Else
            intDP = 0
        End If

        ' The argument is not used by LPsubChangeMode.
        LPsubChangeMode(0)
    End Sub

    ''' <summary>
    ''' Cancel on the prompt sets e.Cancel and keeps the form open with its edits. OK closes without
    ''' saving, since the caller's table is only written on confirm.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        If blnChange Then
            If MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Releases the module configuration loaded in OnLoad and logs the form close in the operation
    ''' history.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA02", c_STRMODCONF)
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    ''' <summary>
    ''' Handlers are detached while the form is cleared and refilled. Otherwise filling the controls
    ''' would run the TextChanged handlers, which write into the working rows and set blnChange.
    ''' Flags are reset last, after handlers are back on.
    ''' </summary>
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer)
        grpHeader.Enabled = True
        grpDetail.Enabled = True
        tbbRtn.Enabled = True
        tbbExit.Enabled = True
        LPsubSetEvent(False)
        LPsubInitForm()
        LPsubDisplay(True)
        txtSeizoubi1.Focus()
        LPsubSetEvent(True)
        blnChange = False
        blnEdit = False
        intDataPos = 0
    End Sub

    ''' <summary>
    ''' Type checks compare exact runtime types against a throwaway instance, so controls of a
    ''' derived type are not cleared.
    ''' </summary>
    Private Sub LPsubInitForm()
        lblJanCD.Text = String.Empty
        lblNaibuCD.Text = String.Empty
        lblIrisu.Text = String.Empty
        lblTanisu.Text = String.Empty
        lblShoNM.Text = String.Empty
        lblTani.Text = String.Empty
        lblSuryo.Text = String.Empty

        Dim ctl As Control
        Dim ctlType As Control = New ITYP.ClsITY011
        For Each ctl In grpDetail.Controls
            If ctl.GetType Is ctlType.GetType Then
                CType(ctl, ITYP.ClsITY011).Text = String.Empty
            End If
        Next
        ctlType = New ITYP.ClsITY012
        For Each ctl In grpDetail.Controls
            If ctl.GetType Is ctlType.GetType Then
                CType(ctl, ITYP.ClsITY012).Text = String.Empty
            End If
        Next

        ' With LargeChange 9, a WinForms scroll bar's highest reachable Value is Maximum - 8. With
        ' 99 rows that is 91, so the last window shows SEI_GYO 91 to 99.
        ctlVScrollBar.Maximum = intMaxRows
        ctlVScrollBar.LargeChange = 9
        ctlVScrollBar.Value = 1
        ctlVScrollBar.Visible = True
    End Sub

    ''' <summary>
    ''' Attach and detach must stay symmetric. A second AddHandler without a RemoveHandler would run
    ''' a handler twice per change. numCalc_TextChanged is added before numDetail_TextChanged, so
    ''' for numSuryo boxes the unit count is recalculated before numDetail_TextChanged copies it
    ''' into the row.
    ''' </summary>
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        Dim ctl, ctlType As Control
        Dim i As Integer

        If blnOn Then
            For i = 1 To 10
                AddHandler CType(clcDetail("numSuryo" & i.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            ctlType = New ITYP.ClsITY012
            For Each ctl In grpDetail.Controls
                If ctl.GetType Is ctlType.GetType Then
                    AddHandler ctl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            ctlType = New ITYP.ClsITY011
            For Each ctl In grpDetail.Controls
                If ctl.GetType Is ctlType.GetType Then
                    AddHandler ctl.TextChanged, AddressOf txtDetail_TextChanged
                    AddHandler ctl.Leave, AddressOf txtDetail_Leave
                End If
            Next
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        Else
            For i = 1 To 10
                RemoveHandler CType(clcDetail("numSuryo" & i.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            ctlType = New ITYP.ClsITY012
            For Each ctl In grpDetail.Controls
                If ctl.GetType Is ctlType.GetType Then
                    RemoveHandler ctl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            ctlType = New ITYP.ClsITY011
            For Each ctl In grpDetail.Controls
                If ctl.GetType Is ctlType.GetType Then
                    RemoveHandler ctl.TextChanged, AddressOf txtDetail_TextChanged
                    RemoveHandler ctl.Leave, AddressOf txtDetail_Leave
                End If
            Next
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If
    End Sub

    ''' <summary>
    ''' With blnInit, it also fills the header labels from the master row and afterwards pads the
    ''' line with blank rows. Without it, it only redraws the nine-row window at intStartRow.
    ''' Callers detach events around it.
    ''' </summary>
    Private Sub LPsubDisplay(ByVal blnInit As Boolean)
        Dim dr As DataRow
        Dim i, intEnd, intRow As Integer
        Dim blnDummy As Boolean = False

        If blnInit Then
            ctlVScrollBar.Maximum = intMaxRows
            ctlVScrollBar.Value = 1
            intStartRow = 1
            dr = drSSMTemp
            lblJanCD.Text = IIf(IsDBNull(dr("SSM_JAN_CD")), String.Empty, dr("SSM_JAN_CD"))
            ' Red marks a master row whose SSM_KJN_CD is set and differs from SSM_JAN_CD.
            If dr("SSM_JAN_CD") & "" <> dr("SSM_KJN_CD") & "" And dr("SSM_KJN_CD") & "" <> "" Then
                lblJanCD.ForeColor = Color.Red
            End If
            lblNaibuCD.Text = IIf(IsDBNull(dr("SSM_HSH_CD")), String.Empty, dr("SSM_HSH_CD"))
            lblIrisu.Text = IIf(IsDBNull(dr("SSM_IRISU")), String.Empty, Format(dr("SSM_IRISU"), "##,##0"))
            lblTanisu.Text = IIf(IsDBNull(dr("SSM_HTN_SU")), String.Empty, Format(dr("SSM_HTN_SU"), "##,##0"))
            lblShoNM.Text = IIf(IsDBNull(dr("SSM_SHO_KANA")), String.Empty, dr("SSM_SHO_KANA"))
            If IsDBNull(dr("SSM_HTN_KBN")) Then
                lblTani.Text = String.Empty
            Else
                lblTani.Text = LPstrTANIName(CStr(dr("SSM_HTN_KBN")))
            End If
            If IsDBNull(dr("SSM_SU")) Then
                lblSuryo.Text = String.Empty
            ElseIf intDP = 2 Then
                lblSuryo.Text = Format(PRISATRO099.RoundDown(CDec(dr("SSM_SU")), intDP), "##,##0.00")
            Else
                lblSuryo.Text = Format(PRISATRO099.RoundDown(CDec(dr("SSM_SU")), intDP), "##,##0")
            End If
        End If

        ' On the first display, only the rows that exist are shown, because the padding rows are
        ' inserted at the end of this method. Example: intDspCount 4 shows rows 1 to 4 and clears
        ' 5 to 9. Later scrolls always draw 9 rows.
        If intDspCount > 9 Then
            intEnd = 9
        Else
            intEnd = IIf(blnInit, intDspCount, 9)
        End If

        For i = 1 To intEnd
            intRow += 1
            If intDspCount = 0 Then
                ' Converts the 1-based intSPos to a 0-based row index. Example: intSPos 3,
                ' intStartRow 1, i 1 gives 3 + 1 - 2 + 0 = 2, the line's first row. With
                ' intDspCount 0, the padding was inserted from index 0, so i - 1 + intStartRow - 1
                ' is used instead.
                dr = drcSSSTemp(intSPos + i - 1 + (intStartRow - 1))
            Else
                dr = drcSSSTemp(intSPos + i - 2 + (intStartRow - 1))
            End If
            If Not IsDBNull(dr("SSS_SEI_DT")) Then
                ' A SEI_DT of 99999999 marks the shortage row. It is routed to the fixed tenth
                ' row, and intDummy keeps its 0-based index so LPblnCheckDetail can clear it
                ' before a new shortage row is added.
                If dr("SSS_SEI_DT") = 99999999 Then
                    intDummy = intSPos + i - IIf(intDspCount = 0, 1, 2) + (intStartRow - 1)
                    txtSeizoubi10.Text = CStr(dr("SSS_SEI_DT"))
                    txtSyoumibi10.Text = String.Empty
                    numTanisu10.ValueText = CDec(dr("SSS_STN_SU"))
                    numSuryo10.ValueText = CDec(dr("SSS_SU"))
                    blnDummy = True
                    ' Undoing the increment lets the next data row reuse this display slot, so the
                    ' shortage row leaves no gap in rows 1 to 9.
                    intRow -= 1
                Else
                    blnDummy = False
                    ' Stored dates of 0 mean "not entered" and show as blank. Other values are
                    ' padded to eight digits.
                    If dr("SSS_SEI_DT") <> 0 Then
                        CType(clcDetail("txtSeizoubi" & intRow.ToString), ITYP.ClsITY011).Text = Format(dr("SSS_SEI_DT"), "00000000")
                    Else
                        CType(clcDetail("txtSeizoubi" & intRow.ToString), ITYP.ClsITY011).Text = String.Empty
                    End If
                End If
            Else
                CType(clcDetail("txtSeizoubi" & intRow.ToString), ITYP.ClsITY011).Text = String.Empty
                blnDummy = False
            End If
            If Not blnDummy Then
                If Not IsDBNull(dr("SSS_SHO_DT")) Then
                    If dr("SSS_SHO_DT") <> 0 Then
                        CType(clcDetail("txtSyoumibi" & intRow.ToString), ITYP.ClsITY011).Text = Format(dr("SSS_SHO_DT"), "00000000")
                    Else
                        CType(clcDetail("txtSyoumibi" & intRow.ToString), ITYP.ClsITY011).Text = String.Empty
                    End If
                Else
                    CType(clcDetail("txtSyoumibi" & intRow.ToString), ITYP.ClsITY011).Text = String.Empty
                End If
                CType(clcDetail("numTanisu" & intRow.ToString), ITYP.ClsITY012).ValueText = CDec(dr("SSS_STN_SU"))
                CType(clcDetail("numSuryo" & intRow.ToString), ITYP.ClsITY012).ValueText = CDec(dr("SSS_SU"))
            End If
        Next

        ' Clears display rows left over from a previous window when fewer than nine rows were
        ' drawn.
        For i = intRow + 1 To 9
            CType(clcDetail("txtSeizoubi" & i.ToString), ITYP.ClsITY011).Text = String.Empty
            CType(clcDetail("txtSyoumibi" & i.ToString), ITYP.ClsITY011).Text = String.Empty
            CType(clcDetail("numTanisu" & i.ToString), ITYP.ClsITY012).ValueText = 0
            CType(clcDetail("numSuryo" & i.ToString), ITYP.ClsITY012).ValueText = 0
        Next

        ' When the line has more than nine rows, the line's last loaded row is also checked
        ' for the shortage mark so that row 10 can show it.
        If intEnd < intDspCount Then
            ' intSPos + intDspCount - 2 is the 0-based index of the line's last row. Example:
            ' intSPos 3 and intDspCount 12 give index 13.
            dr = drcSSSTemp(intSPos + intDspCount - 2)
            If Not IsDBNull(dr("SSS_SEI_DT")) Then
                If dr("SSS_SEI_DT") = 99999999 Then
                    txtSeizoubi10.Text = CStr(dr("SSS_SEI_DT"))
                    txtSyoumibi10.Text = String.Empty
                    numTanisu10.ValueText = CDec(dr("SSS_STN_SU"))
                    numSuryo10.ValueText = CDec(dr("SSS_SU"))
                End If
            End If
        End If

        ' The total covers every row of the line, not just the visible window.
        LPsubSum(False)

        ' Each padding row gets the line key, the next SEI_GYO and zero values. Example:
        ' intDspCount 3 with 99 rows adds SEI_GYO 4 to 99. LPintGetDataIndex finds rows by
        ' SEI_GYO, so every display row then has a row to write to.
        If blnInit Then
            For i = intDspCount + 1 To intMaxRows
                dr = dtSSSTemp.NewRow
                dr("SSS_GYO_NO") = intGyo
                dr("SSS_DEN_NO") = strDen
                dr("SSS_REN_NO") = strRen
                dr("SSS_SEI_CD") = strSei
                dr("SSS_NOU_DT") = intNou
                dr("SSS_SEI_GYO") = i
                dr("SSS_SEI_DT") = 0
                dr("SSS_SHO_DT") = 0
                dr("SSS_STN_SU") = 0
                dr("SSS_SU") = 0
                dr("SSS_FIL_NUM1") = 0
                dr("SSS_FIL_NUM2") = 0
                dr("SSS_FIL_NUM3") = 0
                dr("SSS_FIL_NUM4") = 0
                dr("SSS_FIL_NUM5") = 0
                ' Inserted directly after the line's last row so the run stays contiguous.
                ' Example: intEPos 5 and intDspCount 3 give i 4 at index 5, i 5 at index 6, and so
                ' on. With no rows, intEPos 0 places them from index 0.
                drcSSSTemp.InsertAt(dr, intEPos + i - intDspCount - 1)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Looks up the unit name for a unit code in the COMBSET/TANINM settings. A blank code, a
    ''' failed lookup, no rows or a null VALUE all give an empty string.
    ''' </summary>
    Private Function LPstrTANIName(ByVal strKubun As String) As String
        Dim drConf() As DataRow

        If strKubun = String.Empty Then
            Return String.Empty
        ElseIf Not ITZ99Z.p_ITZ09E.GetConfInfo("COMBSET", "TANINM", ITZ99Z.p_ITZ09A.ReSNGL(strKubun), ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), drConf) Then
            Return String.Empty
        ElseIf drConf.GetLength(0) = 0 Then
            Return String.Empty
        ElseIf IsDBNull(drConf(0)("VALUE")) Then
            Return String.Empty
        Else
            Return CStr(drConf(0)("VALUE"))
        End If
    End Function

    ''' <summary>
    ''' Sums SSS_SU over every row of the line except the 99999999 shortage row, which is shown
    ''' separately in row 10. Null quantities are skipped. blnChk does not change the result.
    ''' </summary>
    Private Sub LPsubSum(Optional ByVal blnChk As Boolean = False)
        Dim dr As DataRow
        Dim decSum As Decimal

        For Each dr In drcSSSTemp
            If dr("SSS_DEN_NO") & "" = strDen And _
                dr("SSS_REN_NO") & "" = strRen And _
                dr("SSS_SEI_CD") & "" = strSei And _
                Val(dr("SSS_NOU_DT")) = intNou And _
                Val(dr("SSS_GYO_NO")) = intGyo Then
                If Not IsDBNull(dr("SSS_SU")) Then
                    If Not dr("SSS_SEI_DT") = 99999999 Then
                        decSum = decSum + dr("SSS_SU")
                    End If
                End If
            End If
        Next
        numSuryoSum.ValueText = decSum
    End Sub

    ''' <summary>
    ''' Joins all digit characters of a control name and converts them. Example: "numSuryo10" gives
    ''' 10 and "txtSeizoubi3" gives 3. A name without digits gives 0.
    ''' </summary>
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
        Dim strNum As String
        Dim i As Integer

        For i = 0 To strName.Length - 1
            If IsNumeric(strName.Chars(i)) Then
                strNum &= strName.Chars(i)
            End If
        Next
        Return CInt(Val(strNum))
    End Function

    ''' <summary>
    ''' Returns the 0-based position of the line row whose SSS_SEI_GYO equals the display row plus
    ''' the scroll offset, or -1 if none matches. Example: intStartRow 5 and txtSyoumibi3 look for
    ''' SEI_GYO 7.
    ''' </summary>
    Private Function LPintGetDataIndex(ByVal strName As String) As Integer
        Dim intIndex As Integer = LPintGetDisplayIndex(strName)
        intIndex = intIndex + (intStartRow - 1)

        Dim i As Integer
        Dim dr As DataRow
        For i = 0 To drcSSSTemp.Count - 1
            dr = drcSSSTemp(i)
            If dr("SSS_DEN_NO") & "" = strDen And _
                dr("SSS_REN_NO") & "" = strRen And _
                dr("SSS_SEI_CD") & "" = strSei And _
                Val(dr("SSS_NOU_DT")) = intNou And _
                Val(dr("SSS_GYO_NO")) = intGyo And _
                dr("SSS_SEI_GYO") = intIndex Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' With blnKakutei False (scrolling), only the nine visible rows are checked. With True
    ''' (confirm), the whole line is also checked against the master quantity and warnings. A
    ''' shortage row may be added, blank rows are removed, blnChange is recomputed and key columns
    ''' are stamped. False means a message was shown and nothing should be saved.
    ''' </summary>
    Private Function LPblnCheckDetail(ByVal blnKakutei As Boolean) As Boolean
        Dim strMsg As String
        Dim intInsPos, intCount As Integer
        Dim blnRet As Boolean = True
        Dim i As Integer
        Dim dr, drWork As DataRow
        Dim intIndex As Integer
        Dim strSeiDate, strShoDate As String
        Dim blnSet As Boolean = False
        Dim intSeiGyo As Integer
        Dim txtSei, txtSho As ITYP.ClsITY011
        Dim blnSuryo As Boolean = True

        ' Clears error marks from an earlier attempt and refreshes numSuryoSum before the checks
        ' read it.
        LPsubReleaseAllError()
        LPsubSum(True)

        For i = 1 To 9
            txtSei = CType(clcDetail("txtSeizoubi" & i.ToString), ITYP.ClsITY011)
            txtSho = CType(clcDetail("txtSyoumibi" & i.ToString), ITYP.ClsITY011)
            If txtSei.Text.Length <> 0 Then
                strSeiDate = ITZ99Z.p_ITZ09B.CheckDateChange(txtSei.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                If strSeiDate = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Text)
                    txtSei.Focus()
                    Return False
                End If
                ' Writing the normalised text back runs txtDetail_TextChanged when handlers are
                ' attached, and that handler stores SSS_SEI_DT. The best-before date below is also
                ' written to its row directly.
                txtSei.Text = strSeiDate
            End If
            If txtSho.Text.Length <> 0 Then
                strShoDate = ITZ99Z.p_ITZ09B.CheckDateChange(txtSho.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                If strShoDate = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Text)
                    txtSho.Focus()
                    Return False
                End If
                txtSho.Text = strShoDate
                intIndex = LPintGetDataIndex(txtSho.Name)
                dr = drcSSSTemp(intIndex)
                dr("SSS_SHO_DT") = txtSho.Text
            End If
            ' A quantity with neither date set is rejected for the visible row, and focus goes to
            ' its manufacture-date box.
            If txtSei.Text.Trim.Length = 0 And txtSho.Text.Trim.Length = 0 And CType(clcDetail("numSuryo" & i.ToString), ITYP.ClsITY012).ValueText > 0 Then
                strMsg = "製造年月日、賞味期限年月日どちらか一方は設定して下さい。" & strMsg
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Text)
                txtSei.Focus()
                Return False
            End If
            ' When quantities carry no decimals (intDP 0), each dated row's quantity must be
            ' whole. LPblnCheckRound defaults to mode 2 unless ROUNDCHECK says otherwise.
            If txtSei.Text.Trim.Length <> 0 Or txtSho.Text.Trim.Length <> 0 Then
                If intDP <> 2 Then
                    If Not LPblnCheckRound("numSuryo", CType(clcDetail("numSuryo" & i.ToString), ITYP.ClsITY012), 2) Then
                        strMsg = "不定貫エラーが発生しました。" & strMsg
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Text)
                        CType(clcDetail("numSuryo" & i.ToString), ITYP.ClsITY012).Focus()
                        Return False
                    End If
                End If
            End If
        Next

        If drcSSSTemp.Count = 0 Then
            Return False
        End If

        ' Scrolling stops here. Everything below runs only on confirm.
        If Not blnKakutei Then
            Return True
        End If

        blnChange = False
        ' intCount feeds the 99-row and nothing-entered checks below. blnSuryo checks every row in
        ' the table, not only this line's rows: any real manufacture or best-before date with
        ' quantity 0 fails the confirm.
        For i = drcSSSTemp.Count - 1 To 0 Step -1
            dr = drcSSSTemp(i)
            If Not (dr("SSS_SEI_DT") = 0 And dr("SSS_SHO_DT") = 0 And dr("SSS_SU") = 0) Then
                If Not dr("SSS_SEI_DT") = 99999999 Then
                    If Val(dr("SSS_GYO_NO") = intGyo And _
                        dr("SSS_DEN_NO") & "" = strDen And _
                        dr("SSS_SEI_CD") & "" = strSei And _
                        Val(dr("SSS_NOU_DT")) = intNou And _
                        dr("SSS_REN_NO") & "" = strRen) Then
                        intCount += 1
                    End If
                End If
            End If
            If Not (dr("SSS_SEI_DT") = 0 Or dr("SSS_SEI_DT") = 99999999) Then
                If dr("SSS_SU") = 0 Then
                    blnSuryo = False
                End If
            End If
            If Not (dr("SSS_SHO_DT") = 0 Or dr("SSS_SHO_DT") = 99999999) Then
                If dr("SSS_SU") = 0 Then
                    blnSuryo = False
                End If
            End If
        Next

        If Not blnSuryo Then
            strMsg = "数量が設定されていない行があります。"
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Text)
            Return False
        End If

        ' The master quantity exceeds the allocated total. Exactly 99 counted rows is rejected
        ' outright. Otherwise the user may book the difference as a shortage in row 10.
        If Val(drSSMTemp("SSM_SU")) > Val(numSuryoSum.ValueText) Then
            If intCount = 99 Then
                strMsg = "数量の設定に誤りがあります。"
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Text)
                Return False
            End If
            strMsg = "訂正後数量と出荷数量合計。" & vbCrLf
            strMsg &= "が一致していません。" & vbCrLf
            ' Example: lblSuryo "100" with a total of 80 reports a difference of 20. OK then puts
            ' 20 in row 10 with the 99999999 marker.
            strMsg = strMsg & "差分：" & (CDbl(lblSuryo.Text) - CDbl(numSuryoSum.Text)) & vbCrLf
            strMsg &= "欠品扱いでよろしいでしょうか？"
            If MsgBox(strMsg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Text.Split("("c)(0)) = MsgBoxResult.Ok Then
                numSuryo10.ValueText = CDec(CDbl(lblSuryo.Text) - CDbl(numSuryoSum.Text))
                txtSeizoubi10.Text = "99999999"
            Else
                ' Cancelling the shortage is allowed only when nothing at all is allocated. After
                ' a second OK, row 10 and every row of the line are zeroed, so the removal pass
                ' below deletes them all.
                If Val(numSuryoSum.ValueText) = 0 And intCount = 0 Then
                    strMsg = "製造日が1件も登録されていません。" & vbCrLf
                    strMsg &= "このまま登録してもよろしいでしょうか。" & vbCrLf
                    If MsgBox(strMsg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Text.Split("("c)(0)) = MsgBoxResult.Ok Then
                        txtSeizoubi10.Text = String.Empty
                        numTanisu10.ValueText = 0
                        numSuryo10.ValueText = 0
                        For i = drcSSSTemp.Count - 1 To 0 Step -1
                            dr = drcSSSTemp(i)
                            If Val(dr("SSS_GYO_NO")) = intGyo And _
                                dr("SSS_DEN_NO") & "" = strDen And _
                                dr("SSS_SEI_CD") & "" = strSei And _
                                Val(dr("SSS_NOU_DT")) = intNou And _
                                dr("SSS_REN_NO") & "" = strRen Then
                                dr("SSS_SEI_DT") = 0
                                dr("SSS_SHO_DT") = 0
                                dr("SSS_SU") = 0
                            End If
                        Next
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If
        Else
            ' With no shortfall, row 10 is cleared so no shortage row is added.
            txtSeizoubi10.Text = String.Empty
            numTanisu10.ValueText = 0
            numSuryo10.ValueText = 0
        End If

        ' Catches over-allocation. Example: 100 ordered against a total of 120 gives -20 and
        ' fails. A total of 0 skips this check.
        If numSuryoSum.ValueText <> 0 And CSng(CDbl(lblSuryo.Text) - CDbl(numSuryoSum.Text)) < 0 Then
            strMsg = "数量の設定に誤りがあります。"
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Text)
            Return False
        End If

        ' Date warnings only ask for confirmation. Cancel aborts the confirm with the rows already
        ' changed in the working copy.
        If Not LPblnCheckWarninng() Then
            Return False
        End If

        ' Clears the shortage row that was last displayed so it is removed below and replaced from
        ' row 10. intDummy starts at 0, so row 0 is examined when no shortage row was shown, and
        ' it is cleared only if it carries the marker.
        dr = drcSSSTemp(intDummy)
        If dr("SSS_SEI_DT") = 99999999 Then
            dr("SSS_SEI_DT") = 0
            dr("SSS_SHO_DT") = 0
            dr("SSS_SU") = 0
        End If

        intSeiGyo = 0
        ' Walking backwards lets rows be removed without skipping the next one. It also makes the
        ' first line row met the line's last, whose SEI_GYO and position are taken for the new
        ' shortage row. Every all-zero row in the table is removed, including the padding rows.
        For i = drcSSSTemp.Count - 1 To 0 Step -1
            dr = drcSSSTemp(i)
            If i = 5 Then
                blnChange = False
            End If
            If dr("SSS_SEI_DT") = 0 And dr("SSS_SHO_DT") = 0 And dr("SSS_SU") = 0 Then
                drcSSSTemp.Remove(dr)
                ' A removal below the remembered position shifts it down by one, keeping intInsPos
                ' on the same row.
                If intInsPos > i Then intInsPos -= 1
            ElseIf intSeiGyo = 0 And _
                (Val(dr("SSS_GYO_NO")) = intGyo And _
                dr("SSS_DEN_NO") & "" = strDen And _
                dr("SSS_SEI_CD") & "" = strSei And _
                Val(dr("SSS_NOU_DT")) = intNou And _
                dr("SSS_REN_NO") & "" = strRen) Then
                intSeiGyo = dr("SSS_SEI_GYO")
                intInsPos = i
            End If
        Next

        ' The shortage row goes right after the line's last remaining row with the next SEI_GYO.
        ' With no rows of the line left, intSeiGyo stays 0, so the row gets SEI_GYO 1.
        If txtSeizoubi10.Text <> "" Then
            intSeiGyo += 1
            dr = dtSSSTemp.NewRow
            dr("SSS_GYO_NO") = intGyo
            dr("SSS_DEN_NO") = strDen
            dr("SSS_REN_NO") = strRen
            dr("SSS_SEI_CD") = strSei
            dr("SSS_NOU_DT") = intNou
            dr("SSS_SEI_DT") = txtSeizoubi10.Text
            dr("SSS_SU") = numSuryo10.ValueText
            dr("SSS_SEI_GYO") = intSeiGyo
            dr("SSS_SHO_DT") = 0
            dr("SSS_STN_SU") = numTanisu10.ValueText
            dr("SSS_FIL_NUM1") = 0
            dr("SSS_FIL_NUM2") = 0
            dr("SSS_FIL_NUM3") = 0
            dr("SSS_FIL_NUM4") = 0
            dr("SSS_FIL_NUM5") = 0
            drcSSSTemp.InsertAt(dr, intInsPos + 1)
        End If

        ' Compares the working copy with the table first passed in, position by position, on the
        ' four value columns. A different row count counts as a change on its own.
        If drcSSS.Count = drcSSSTemp.Count Then
            For i = 0 To drcSSS.Count - 1
                dr = drcSSS(i)
                drWork = drcSSSTemp(i)
                If Not (dr("SSS_SEI_DT") = drWork("SSS_SEI_DT") And _
                    dr("SSS_SHO_DT") = drWork("SSS_SHO_DT") And _
                    dr("SSS_STN_SU") = drWork("SSS_STN_SU") And _
                    dr("SSS_SU") = drWork("SSS_SU")) Then
                    blnChange = True
                End If
            Next
        Else
            blnChange = True
        End If

        If blnRet Then
            For i = 0 To drcSSSTemp.Count - 1
                blnSet = False
                drWork = drSSMTemp
                dr = drcSSSTemp(i)
                ' Rows this form created have no SSS_SYA_CD. They take the company, branch, store
                ' and other key columns from the master row. Rows that already have a non-zero
                ' code are left alone.
                If IsDBNull(dr("SSS_SYA_CD")) Then
                    blnSet = True
                ElseIf dr("SSS_SYA_CD") = 0 Then
                    blnSet = True
                End If
                If blnSet Then
                    dr("SSS_SYA_CD") = drWork("SSM_SYA_CD")
                    dr("SSS_BST_CD") = drWork("SSM_BST_CD")
                    dr("SSS_MSE_CD") = drWork("SSM_MSE_CD")
                    dr("SSS_SEI_CD") = drWork("SSM_SEI_CD")
                    dr("SSS_TRI_CD") = drWork("SSM_TRI_CD")
                    dr("SSS_NOU_DT") = drWork("SSM_NOU_DT")
                    dr("SSS_DEN_NO") = drWork("SSM_DEN_NO")
                    dr("SSS_REN_NO") = drWork("SSM_REN_NO")
                    dr("SSS_GYO_NO") = intGyo
                End If
            Next
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Validates a required control. An empty Tag applies the check only when blnDefault is True,
    ''' and a non-empty Tag is read as a Boolean switch. Numeric controls fail on 0, text controls
    ''' fail on blank text.
    ''' </summary>
    Private Function LPblnCheckInput(ByRef ctl As Control, ByVal blnNumber As Boolean, ByVal blnDefault As Boolean) As Boolean
        If ctl.Tag = String.Empty Then
            If Not blnDefault Then
                Return True
            End If
        Else
            If Not CBool(ctl.Tag) Then
                Return True
            End If
        End If

        If blnNumber Then
            If CType(ctl, ITYP.ClsITY012).ValueText = 0 Then
                Return False
            End If
        Else
            If ctl.Text.TrimEnd = String.Empty Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The ROUNDCHECK setting for the control name picks the mode, and 0 or missing falls back to
    ''' intDefault. Mode 2 fails and marks the control when its value has a fractional part. Mode 1
    ''' and any other value pass.
    ''' </summary>
    Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ITYP.ClsITY012, ByVal intDefault As Integer) As Boolean
        Dim intRound As Integer = 1

        intRound = CInt(Val(LPstrGetFuncInfo(strName, "ROUNDCHECK")))
        If intRound = 0 Then intRound = intDefault

        Select Case intRound
            Case 1
            Case 2
                If PRISATRO099.IsExistDecimal(num.ValueText) Then
                    ITZ99Z.p_ITZ09C.SetCtlError(num)
                    Return False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' The ROUNDOPERATION setting picks the rounding: 1 rounds down, 2 rounds, 3 rounds up. Missing
    ''' or 0 uses intDefault, and any other value rounds down.
    ''' </summary>
    Private Function LPdecOpeRound(ByVal strName As String, ByVal decPara As Decimal, ByVal intDec As Integer, ByVal intDefault As Integer) As Decimal
        Dim intRound As Integer = 1

        intRound = CInt(Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION")))
        If intRound = 0 Then intRound = intDefault

        Select Case intRound
            Case 1
                Return PRISATRO099.RoundDown(decPara, intDec)
            Case 2
                Return PRISATRO099.Round(decPara, intDec)
            Case 3
                Return PRISATRO099.RoundUp(decPara, intDec)
            Case Else
                Return PRISATRO099.RoundDown(decPara, intDec)
        End Select
    End Function

    ''' <summary>
    ''' Returns the VALUE of the first CONTROL setting for this form, control name and option in the
    ''' module configuration, or an empty string when none exists.
    ''' </summary>
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String
        Dim dtConf As DataTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)
        Dim drConf() As DataRow

        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, dtConf, drConf)
        If drConf.GetLength(0) = 0 Then
            Return String.Empty
        Else
            Return CStr(drConf(0)("VALUE"))
        End If
    End Function

    ''' <summary>
    ''' Both toolbars are routed here and told apart by control name.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Dim i As Integer
        Dim dr As DataRow

        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                ' Rows without SSS_SYA_CD, which are the padding and other rows this form created,
                ' are dropped from the working copy before closing. OnClosing still asks if
                ' blnChange is set.
                For i = drcSSSTemp.Count - 1 To 0 Step -1
                    dr = drcSSSTemp(i)
                    If IsDBNull(dr("SSS_SYA_CD")) Then
                        drcSSSTemp.Remove(dr)
                    End If
                Next
                Close()
            Case "ctlToolBar"
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0
                        ' Saving happens only after the full check. blnChange is cleared first so
                        ' OnClosing does not prompt after a successful save.
                        If LPblnCheckDetail(True) Then
                            blnChange = False
                            LPsubUpdateSSS()
                            ITZ99Z.p_ITZ09C.ShowMsgBox(12, "", Text)
                            Close()
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Stores an edited quantity and the current unit count in the row for that display slot, then
    ''' refreshes the total. numTanisu boxes fall outside the name range, so changing one alone does
    ''' not reach the data row.
    ''' </summary>
    Private Sub numDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim num As ITYP.ClsITY012 = CType(sender, ITYP.ClsITY012)
        If num.ReadOnly Then Exit Sub

        Dim strIndex As String
        Dim intIndex As Integer

        Select Case num.Name
            ' Select Case ranges on strings compare the names as text, not by their numeric
            ' suffix.
            Case "numSuryo1" To "numSuryo" & c_INTMAXDETAIL.ToString
                strIndex = LPintGetDisplayIndex(num.Name).ToString
                intIndex = LPintGetDataIndex(num.Name)
                Dim dr As DataRow = drcSSSTemp(intIndex)
                dr("SSS_SU") = num.ValueText
                dr("SSS_STN_SU") = CType(clcDetail("numTanisu" & strIndex), ITYP.ClsITY012).ValueText
                LPsubSum(False)
                blnChange = True
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the row's date in step with typing. Clearing a box stores 0, and a 4-, 6- or
    ''' 8-character entry is stored as typed until Leave or the confirm check normalises it. Any
    ''' change to an editable text box marks the form changed.
    ''' </summary>
    Private Sub txtDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txt As ITYP.ClsITY011 = CType(sender, ITYP.ClsITY011)
        If txt.ReadOnly Then Exit Sub

        Dim strIndex As String
        Dim intIndex As Integer

        Select Case txt.Name
            Case "txtSeizoubi1" To "txtSeizoubi" & c_INTMAXDETAIL.ToString
                If txt.Text.Length = 0 Then
                    strIndex = LPintGetDisplayIndex(txt.Name).ToString
                    intIndex = LPintGetDataIndex(txt.Name)
                    drcSSSTemp(intIndex)("SSS_SEI_DT") = 0
                End If
                If txt.Text.Length = 4 Or txt.Text.Length = 6 Or txt.Text.Length = 8 Then
                    strIndex = LPintGetDisplayIndex(txt.Name).ToString
                    intIndex = LPintGetDataIndex(txt.Name)
                    drcSSSTemp(intIndex)("SSS_SEI_DT") = txt.Text
                End If
            Case "txtSyoumibi1" To "txtSyoumibi" & c_INTMAXDETAIL.ToString
                If txt.Text.Length = 0 Then
                    strIndex = LPintGetDisplayIndex(txt.Name).ToString
                    intIndex = LPintGetDataIndex(txt.Name)
                    drcSSSTemp(intIndex)("SSS_SHO_DT") = 0
                End If
                If txt.Text.Length = 4 Or txt.Text.Length = 6 Or txt.Text.Length = 8 Then
                    strIndex = LPintGetDisplayIndex(txt.Name).ToString
                    intIndex = LPintGetDataIndex(txt.Name)
                    drcSSSTemp(intIndex)("SSS_SHO_DT") = txt.Text
                End If
        End Select
        blnChange = True
    End Sub

    ''' <summary>
    ''' Normalises a date when focus leaves. An invalid date shows a message but stays in the box
    ''' until LPblnCheckDetail rejects it. Passing EventArgs.Empty runs the check even on a disabled
    ''' box.
    ''' </summary>
    Private Sub txtDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txt As ITYP.ClsITY011 = CType(sender, ITYP.ClsITY011)
        If txt.ReadOnly Then Exit Sub

        If txt.Enabled OrElse e Is EventArgs.Empty Then
            Dim strIndex As String
            Dim intIndex As Integer
            Dim strDate As String

            Select Case txt.Name
                Case "txtSeizoubi1" To "txtSeizoubi" & c_INTMAXDETAIL.ToString
                    If txt.Text.Length = 0 Then
                        strIndex = LPintGetDisplayIndex(txt.Name).ToString
                        intIndex = LPintGetDataIndex(txt.Name)
                        drcSSSTemp(intIndex)("SSS_SEI_DT") = 0
                        Exit Sub
                    End If
                    strDate = ITZ99Z.p_ITZ09B.CheckDateChange(txt.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    If strDate = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Text)
                        Exit Sub
                    End If
                    ' Assigning the normalised text lets txtDetail_TextChanged, when attached,
                    ' store it in the row.
                    txt.Text = strDate
                Case "txtSyoumibi1" To "txtSyoumibi" & c_INTMAXDETAIL.ToString
                    If txt.Text.Length = 0 Then
                        strIndex = LPintGetDisplayIndex(txt.Name).ToString
                        intIndex = LPintGetDataIndex(txt.Name)
                        drcSSSTemp(intIndex)("SSS_SHO_DT") = 0
                        Exit Sub
                    End If
                    strDate = ITZ99Z.p_ITZ09B.CheckDateChange(txt.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    If strDate = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Text)
                        Exit Sub
                    End If
                    txt.Text = strDate
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Row 10 has no data row behind it, so for the shortage row only the unit-count box is
    ''' updated.
    ''' </summary>
    Private Sub numCalc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dr As DataRow = Nothing
        Dim num As ITYP.ClsITY012 = CType(sender, ITYP.ClsITY012)
        Dim strIndex As String = LPintGetDisplayIndex(num.Name).ToString
        Dim dblIrisu, dblSuryo, dblTanisu As Double
        Dim intIndex As Integer

        If strIndex <> "10" Then
            intIndex = LPintGetDataIndex(num.Name)
            ' Display slots beyond the working copy's end are ignored.
            If intIndex > drcSSSTemp.Count - 1 Then Exit Sub
            dr = drcSSSTemp(intIndex)
        End If

        ' Unit count = quantity / pieces per unit, rounded down to numTanisu1.DecimalPlace unless
        ' ROUNDOPERATION says otherwise. For example, 25 / 10 = 2.5 gives 2. A pieces-per-unit
        ' value of 0, or none, gives 0.
        If lblIrisu.Text <> String.Empty Then dblIrisu = CDbl(lblIrisu.Text)
        dblSuryo = Convert.ToDouble(CType(clcDetail("numSuryo" & strIndex), ITYP.ClsITY012).ValueText)
        If dblIrisu = 0 Then
            dblTanisu = 0
        Else
            dblTanisu = dblSuryo / dblIrisu
        End If
        dblTanisu = Convert.ToDouble(LPdecOpeRound("numTanisu", CDec(dblTanisu), numTanisu1.DecimalPlace, 1))
        CType(clcDetail("numTanisu" & strIndex), ITYP.ClsITY012).ValueText = CDec(dblTanisu)

        ' Writes the quantity and freshly rounded unit count into the slot's row.
        ' numDetail_TextChanged, attached after this handler, writes them again and refreshes the
        ' total.
        If strIndex <> "10" Then
            dr("SSS_SU") = num.ValueText
            dr("SSS_STN_SU") = CType(clcDetail("numTanisu" & strIndex), ITYP.ClsITY012).ValueText
        End If
    End Sub

    ''' <summary>
    ''' Scrolling first validates the visible rows. On failure, the bar is put back to the old start
    ''' row with handlers detached, so the restore is not taken as user input.
    ''' </summary>
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged
        If Not LPblnCheckDetail(False) Then
            LPsubSetEvent(False)
            ctlVScrollBar.Value = intStartRow
            LPsubSetEvent(True)
            Exit Sub
        End If
        ' The new value becomes the SEI_GYO shown in display row 1 before the window is redrawn.
        intStartRow = ctlVScrollBar.Value
        LPsubSetEvent(False)
        LPsubDisplay(False)
        LPsubSetEvent(True)
    End Sub

    ''' <summary>
    ''' Fails for a date after today, or before SSM_USE_DT when that is set and non-zero. Comparing
    ''' eight-digit yyyyMMdd values keeps the order by date.
    ''' </summary>
    Private Function LPblnCheckSeiDate(ByVal txtSDate As TextBox) As Boolean
        If txtSDate.Text > strNowYMD Then
            Return False
        ElseIf IIf(IsDBNull(drSSMTemp("SSM_USE_DT")), 0, drSSMTemp("SSM_USE_DT")) <> 0 AndAlso txtSDate.Text < drSSMTemp("SSM_USE_DT") Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the caller's table from the working copy in its current order. The line's rows get
    ''' SSS_SEI_GYO renumbered 1, 2, 3 and so on, while other rows keep theirs.
    ''' </summary>
    Private Sub LPsubUpdateSSS()
        dtSSSTemp2.Clear()

        Dim i As Integer
        Dim intSeiGyo, intSeiDt, intShoDt As Integer
        Dim dr As DataRow

        For i = 0 To drcSSSTemp.Count - 1
            dr = dtSSSTemp2.NewRow
            dr("SSS_SYA_CD") = drcSSSTemp(i)("SSS_SYA_CD")
            dr("SSS_BST_CD") = drcSSSTemp(i)("SSS_BST_CD")
            dr("SSS_MSE_CD") = drcSSSTemp(i)("SSS_MSE_CD")
            dr("SSS_SEI_CD") = drcSSSTemp(i)("SSS_SEI_CD")
            dr("SSS_TRI_CD") = drcSSSTemp(i)("SSS_TRI_CD")
            dr("SSS_NOU_DT") = drcSSSTemp(i)("SSS_NOU_DT")
            dr("SSS_DEN_NO") = drcSSSTemp(i)("SSS_DEN_NO")
            dr("SSS_GYO_NO") = drcSSSTemp(i)("SSS_GYO_NO")
            dr("SSS_REN_NO") = drcSSSTemp(i)("SSS_REN_NO")
            dr("SSS_SEI_DT") = drcSSSTemp(i)("SSS_SEI_DT")
            dr("SSS_SHO_DT") = drcSSSTemp(i)("SSS_SHO_DT")
            ' Example: line rows numbered 2, 5 and 6 become 1, 2 and 3, and SSM_SEI_GYO is set to
            ' 3. Any shortage row counts toward that total.
            If dr("SSS_DEN_NO") & "" = strDen And _
                dr("SSS_REN_NO") & "" = strRen And _
                dr("SSS_SEI_CD") & "" = strSei And _
                Val(dr("SSS_NOU_DT")) = intNou And _
                Val(dr("SSS_GYO_NO")) = intGyo Then
                intSeiGyo += 1
                dr("SSS_SEI_GYO") = intSeiGyo
                ' The master row takes the dates of the line's first row in table order.
                If intSeiGyo = 1 Then
                    intSeiDt = drcSSSTemp(i)("SSS_SEI_DT")
                    intShoDt = drcSSSTemp(i)("SSS_SHO_DT")
                End If
            Else
                dr("SSS_SEI_GYO") = drcSSSTemp(i)("SSS_SEI_GYO")
            End If
            dr("SSS_STN_SU") = drcSSSTemp(i)("SSS_STN_SU")
            dr("SSS_SU") = drcSSSTemp(i)("SSS_SU")
            dr("SSS_FIL_NUM1") = drcSSSTemp(i)("SSS_FIL_NUM1")
            dr("SSS_FIL_NUM2") = drcSSSTemp(i)("SSS_FIL_NUM2")
            dr("SSS_FIL_NUM3") = drcSSSTemp(i)("SSS_FIL_NUM3")
            dr("SSS_FIL_NUM4") = drcSSSTemp(i)("SSS_FIL_NUM4")
            dr("SSS_FIL_NUM5") = drcSSSTemp(i)("SSS_FIL_NUM5")
            drcSSSTemp2.Add(dr)
        Next

        drSSMTemp("SSM_SEI_DT") = intSeiDt
        drSSMTemp("SSM_SHO_DT") = intShoDt
        drSSMTemp("SSM_SEI_GYO") = intSeiGyo
        drSSMTemp("SSM_FIL_NUM1") = 999
    End Sub

    ''' <summary>
    ''' ReleaseCtlError is applied to numSuryo1 to numSuryo9 with each Tag saved and restored around
    ''' it, so a Tag set on those controls, which LPblnCheckInput reads, survives the release.
    ''' </summary>
    Private Sub LPsubReleaseAllError()
        Dim i As Integer

        For i = 1 To 9
            Dim strTag As String = clcDetail("numSuryo" & i.ToString).Tag
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numSuryo" & i.ToString))
            clcDetail("numSuryo" & i.ToString).Tag = strTag
        Next
    End Sub

    ''' <summary>
    ''' Scans the line's rows and sets one flag per warning kind. It asks once with OK/Cancel and
    ''' returns False only when the user cancels. No flag means True without a prompt.
    ''' </summary>
    Private Function LPblnCheckWarninng() As Boolean
        Dim dr As DataRow
        Dim i As Integer
        Dim strDate, strSeiMsg, strShoMsg As String
        Dim blnSeiNone As Boolean = False
        Dim blnSeiFuture As Boolean = False
        Dim blnSeiUse As Boolean = False
        Dim blnShoNone As Boolean = False
        Dim blnShoPast As Boolean = False
        Dim blnShoUgs As Boolean = False

        For i = 0 To drcSSSTemp.Count - 1
            dr = drcSSSTemp(i)
            If Val(dr("SSS_GYO_NO")) = intGyo And _
                dr("SSS_DEN_NO") & "" = strDen And _
                dr("SSS_SEI_CD") & "" = strSei And _
                Val(dr("SSS_NOU_DT")) = intNou And _
                dr("SSS_REN_NO") & "" = strRen Then

                ' A manufacture date counts as missing when it is null. It also counts as missing
                ' when it is 0 or fails CheckDateChange while the row has a positive quantity or a
                ' valid best-before date.
                If IsDBNull(dr("SSS_SEI_DT")) Then
                    blnSeiNone = True
                Else
                    strDate = ITZ99Z.p_ITZ09B.CheckDateChange(CStr(dr("SSS_SEI_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    If dr("SSS_SEI_DT") = 0 Or strDate = String.Empty Then
                        If Not IsDBNull(dr("SSS_SU")) Then
                            If dr("SSS_SU") > 0 Then
                                blnSeiNone = True
                            End If
                        End If
                        If Not IsDBNull(dr("SSS_SHO_DT")) Then
                            strDate = ITZ99Z.p_ITZ09B.CheckDateChange(CStr(dr("SSS_SHO_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                            If Not (dr("SSS_SHO_DT") = 0 Or strDate = String.Empty) Then
                                blnSeiNone = True
                            End If
                        End If
                    ElseIf dr("SSS_SEI_DT") > strNowYMD Then
                        blnSeiFuture = True
                    ElseIf Not IsDBNull(drSSMTemp("SSM_USE_DT")) AndAlso dr("SSS_SEI_DT") <> 0 AndAlso dr("SSS_SEI_DT") < drSSMTemp("SSM_USE_DT") Then
                        blnSeiUse = True
                    End If
                End If

                If IsDBNull(dr("SSS_SHO_DT")) Then
                    blnShoNone = True
                Else
                    strDate = ITZ99Z.p_ITZ09B.CheckDateChange(CStr(dr("SSS_SHO_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    ' A missing best-before date is flagged only when the row has a positive
                    ' quantity. A valid one is checked against today and against DSM_UGS_DT.
                    If dr("SSS_SHO_DT") = 0 Or strDate = String.Empty Then
                        If Not IsDBNull(dr("SSS_SU")) Then
                            If dr("SSS_SU") > 0 Then
                                blnShoNone = True
                            End If
                        End If
                    Else
                        If dr("SSS_SHO_DT") < strNowYMD Then
                            blnShoPast = True
                        End If
                        If Not IsDBNull(drSSMTemp("DSM_UGS_DT")) Then
                            If dr("SSS_SHO_DT") <> 0 Then
                                If dr("SSS_SHO_DT") < drSSMTemp("DSM_UGS_DT") Then
                                    blnShoUgs = True
                                End If
                            End If
                        End If
                    End If
                End If

                ' The loop ends early only once every flag is set.
                If blnSeiNone And blnSeiFuture And blnSeiUse And blnShoNone And blnShoPast And blnShoUgs Then
                    Exit For
                End If
            End If
        Next

        strSeiMsg = String.Empty
        strShoMsg = String.Empty
        ' Each later If replaces the text instead of adding to it, so only the last flag set in
        ' each group is listed. Example: missing and future manufacture dates together show only
        ' 未来日.
        If blnSeiNone Then strSeiMsg = "未入力" & vbCrLf
        If blnSeiFuture Then strSeiMsg = "未来日" & vbCrLf
        If blnSeiUse Then strSeiMsg = "受入限界製造日を経過した日付" & vbCrLf
        If blnShoNone Then strShoMsg = "未入力" & vbCrLf
        If blnShoPast Then strShoMsg = "過去日" & vbCrLf
        If blnShoUgs Then strShoMsg = "受入限界賞味期限日より過去の日付" & vbCrLf

        If strSeiMsg <> String.Empty Then
            strSeiMsg = "製造日に以下のような日付が指定されました。" & vbCrLf & strSeiMsg
            strSeiMsg &= vbCrLf
        End If
        If strShoMsg <> String.Empty Then
            strShoMsg = "賞味期限日に以下のような日付が指定されました。" & vbCrLf & strShoMsg
            strShoMsg &= vbCrLf
        End If

        ' Manufacture-date warnings come first, then best-before warnings, then the question.
        If strSeiMsg <> String.Empty Or strShoMsg <> String.Empty Then
            strSeiMsg &= strShoMsg
            strSeiMsg &= "処理を続けてよろしいですか。"
            If MsgBox(strSeiMsg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Text.Split("("c)(0)) = MsgBoxResult.Ok Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function
End Class
