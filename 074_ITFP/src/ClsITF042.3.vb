' Prepares a record-layout editing form. On load it reads the form settings and a row limit, then
' fills the seven bind-column combo boxes either with multi-data parameter items or with
' "column:description" entries from table metadata. It then reads the layout XML into the clcLine
' array, shows its labels and hands the data to LP_DataSetProc. clcControl maps each of the seven
' visible detail lines to its controls, while clcLine holds every layout field, sorted by start
' position and padded with blank lines up to intMAXRow. The order in OnLoad matters: intMAXRow is
' read before LP_InitForm sizes the scroll bar and before LP_DataReadProc pads clcLine to that
' count. On close, both loaded configuration sets are dropped and an end entry is written to the
' operation log.
Option Strict Off
Option Explicit On

Imports ITYP.ClsITY01
Imports System.IO

Partial Public Class ClsITF042
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All work here sits inside the GetConfFile success branch, so if the form's config file fails
    ''' to load, no combos are filled, no data is read and no start log is written. MyBase.OnLoad is
    ''' not called, so handlers attached to the Load event are not raised.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        Dim dsTariff() As DataRow

        Dim dsTmp As DataRow()

        Dim intLoopCnt As Integer

        Dim intListCnt As Integer

        Dim dsTmpValue() As String
        Dim dsTmpConection() As Boolean

        '<START ITT1.7 -ADD- 2013/06/07>
        Dim strTable_SR As String
        Dim strTable_SR_JY As String
        '<END ITT1.7 -ADD- 2013/06/07>

        'フォームプロパティ取得
        Dim objForm As windows.Forms.Form
        objForm = Me

        ' clcLine starts with a single element at index 0, which gives LP_DataReadProc an array to
        ' grow with ReDim Preserve. Layout lines themselves use index 1 and up.
        Me.clcLine = New strLine() {New strLine}

        'StartPOS算出キー
        Dim strKey As String = String.Empty

        'コントロール配列設定
        LP_SetControl()

        Dim p_ITZ09E As ITZP.ClsITZ09E = ITZ99Z.p_ITZ09E

        'フォーム初期化
        If p_ITZ09E.GetConfFile("ITFP", "ITF04", "CLSITF042") = True Then

            p_ITZ09E.SetFrmProp(Name, objForm, p_ITZ09E.p_dsModConf.Tables("CLSITF042"))

            '表示件数取得
            If p_ITZ09E.GetConfInfo("RECORDMAX", p_ITZ09E.p_dsModConf.Tables("CLSITF042"), dsTmp) = True Then
                ' The row limit is the VALUE of the first RECORDMAX row, falling back to 200. It
                ' later bounds both the blank padding of clcLine and the scroll bar range.
                intMAXRow = CType(dsTmp(0)("VALUE"), Integer)
            Else
                intMAXRow = 200
            End If

            ' Only this local variable is cleared. It shadows the p_ITZ09E used by the other
            ' methods, and the shared object stays reachable through ITZ99Z.p_ITZ09E.
            p_ITZ09E = Nothing

            '<START ITT1.8 -ADD- 2013/07/12>
            'マルチデータ対応(SP-70をすべて扱うためのもの)
            pb_blnMultiData = False
            ' Leaves before the combos, labels, data read and log are set up when the shared
            ' object is absent.
            If ITZ99Z.p_ITZ09E Is Nothing Then Exit Sub
            Dim drw() As DataRow = Nothing
            ' Multi-data mode turns on only when the first MULTIDATA row's VALUE is exactly
            ' "TRUE". A blank value or any other spelling leaves it False.
            drw = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select("KUBUN='MULTIDATA'")
            If drw.Length > 0 Then
                Dim strTmp As String = drw(0).Item("VALUE")
                If Not (Trim(strTmp) = String.Empty) Then
                    If strTmp = "TRUE" Then
                        pb_blnMultiData = True
                    End If
                End If
            End If

            '初期化用
            Dim strCBOSet As Object()
            ' Index 0 of the combo list always holds the fixed-value entry. In the table path,
            ' columns are appended from index 1 because intListCnt starts at 0.
            ReDim strCBOSet(0)
            strCBOSet(0) = New Object
            strCBOSet(0) = "固定値"

            'マルチデータの場合、
            If pb_blnMultiData = True Then

                'コントロール配列に伝票区分に紐付いたセットのパラメータ項目を設定する。
                ITZ99Z.p_ITZ09E.CreateForm()
                ' Key1 is matched against characters 2 and 3 of strXmlNM, the same data-kind code
                ' used in the Select Case below. Rows are sorted by Key2, so parameter items keep
                ' Key2 order.
                dsTmp = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF041").Select("KUBUN = 'DATAKIND' and Key1 = '" & Mid(Me.strXmlNM, 2, 2) & "'", " Key2 asc ")

                For intCnt As Integer = dsTmp.GetLowerBound(0) To dsTmp.GetUpperBound(0)
                    ' The NAME row and rows with an empty VALUE are skipped. A non-blank key3
                    ' marks an item as having a connection.
                    If dsTmp(intCnt).Item("Key2") <> "NAME" Then
                        If dsTmp(intCnt).Item("VALUE") <> String.Empty Then
                            ' Both arrays are grown to intListCnt + 1 so that slot intListCnt
                            ' exists before it is written. If no row qualifies, both arrays are
                            ' still Nothing when passed to MyCreateCbo.
                            ReDim Preserve dsTmpValue(intListCnt + 1)
                            ReDim Preserve dsTmpConection(intListCnt + 1)
                            dsTmpValue(intListCnt) = dsTmp(intCnt).Item("VALUE")

                            '<ITT1.8 - 20130723>
                            If Not Trim(dsTmp(intCnt).Item("key3")) = "" Then
                                dsTmpConection(intListCnt) = True
                            Else
                                dsTmpConection(intListCnt) = False
                            End If
                            intListCnt += 1
                            '</ITT1.8 - 20130723>
                        End If
                    End If
                Next

                ' In this mode the items later added to the bind combos are whatever strCBOSet
                ' holds once MyCreateCbo returns.
                Call MyCreateCbo(dsTmpValue, dsTmpConection, strCBOSet)
            Else  'マルチデータの場合 ENDまで
                'START4.0 2015.02.03 ADD
                Select Case Mid(Me.strXmlNM, 2, 2) 'DATA_KIND
                    ' The data-kind code picks a header table and a detail table, with separate
                    ' names when p_strVersion is "NSK". Only "IY" also sets strKey for a third
                    ' table. A code not listed leaves both table names unset and strKey empty.
                    Case "JI", "JY" : strTable_SR = IIf(ITZ99Z.p_strVersion = "NSK", "ITTDSH", "ITTDNH") : strTable_SR_JY = IIf(ITZ99Z.p_strVersion = "NSK", "ITTDSM", "ITTDNM")
                    Case "SI" : strTable_SR = IIf(ITZ99Z.p_strVersion = "NSK", "ITTDSH", "ITTDNH") : strTable_SR_JY = IIf(ITZ99Z.p_strVersion = "NSK", "ITTDSM", "ITTDNM")
                    Case "SY" : strTable_SR = IIf(ITZ99Z.p_strVersion = "NSK", "ITTSSH", "ITTDNH") : strTable_SR_JY = IIf(ITZ99Z.p_strVersion = "NSK", "ITTSSM", "ITTDNM")
                    Case "IY" : strTable_SR = "ITTKSH" : strTable_SR_JY = "ITTKSM" : strKey = IIf(ITZ99Z.p_strVersion = "NSK", "ITTSSH", "ITTDNH")
                End Select

                ' Each column becomes one "column_name:DESCRIPTION" entry. For example, three
                ' header columns fill indexes 1–3, and the first detail column then lands at index
                ' 4.
                If p_ITZ09D.GetMDBTableInfo(strTable_SR, dsTariff) = True Then
                    For intLoopCnt = dsTariff.GetLowerBound(0) To dsTariff.GetUpperBound(0)
                        intListCnt = intListCnt + 1
                        ReDim Preserve strCBOSet(intListCnt)
                        strCBOSet(intListCnt) = New Object
                        strCBOSet(intListCnt) = dsTariff(intLoopCnt)("column_name")
                        strCBOSet(intListCnt) += ":" & dsTariff(intLoopCnt)("DESCRIPTION")
                    Next
                End If
                dsTariff = Nothing
                If p_ITZ09D.GetMDBTableInfo(strTable_SR_JY, dsTariff) = True Then
                    For intLoopCnt = dsTariff.GetLowerBound(0) To dsTariff.GetUpperBound(0)
                        intListCnt = intListCnt + 1
                        ReDim Preserve strCBOSet(intListCnt)
                        strCBOSet(intListCnt) = New Object
                        strCBOSet(intListCnt) = dsTariff(intLoopCnt)("column_name")
                        strCBOSet(intListCnt) += ":" & dsTariff(intLoopCnt)("DESCRIPTION")
                    Next
                End If
                'START4.0 2015.02.03 ADD
                If strKey <> String.Empty Then '20141209 ADD ITT4.0
                    dsTariff = Nothing '20141209 ADD ITT4.0
                    If p_ITZ09D.GetMDBTableInfo(strKey, dsTariff) = True Then '20140929 ADD ITT3.0
                        For intLoopCnt = dsTariff.GetLowerBound(0) To dsTariff.GetUpperBound(0)
                            intListCnt = intListCnt + 1
                            ReDim Preserve strCBOSet(intListCnt)
                            strCBOSet(intListCnt) = New Object
                            strCBOSet(intListCnt) = dsTariff(intLoopCnt)("column_name")
                            strCBOSet(intListCnt) += ":" & dsTariff(intLoopCnt)("DESCRIPTION")
                        Next
                    End If
                End If '20141209 ADD ITT4.0
            End If
            '<END ITT1.8 -ADD- 2013/07/12>

            cboBindcol1.Items.AddRange(strCBOSet.Clone)
            ' Each of the seven bind combos, cboBindcol1 included, receives its own clone of the
            ' same list. An item index therefore means the same entry in every row, with index 0
            ' the fixed-value choice.
            cboBindcol2.Items.AddRange(strCBOSet.Clone)
            cboBindcol3.Items.AddRange(strCBOSet.Clone)
            cboBindcol4.Items.AddRange(strCBOSet.Clone)
            cboBindcol5.Items.AddRange(strCBOSet.Clone)
            cboBindcol6.Items.AddRange(strCBOSet.Clone)
            cboBindcol7.Items.AddRange(strCBOSet.Clone)

            ' The header labels show the record name, lengths, identifier position and identifier
            ' text, which are set elsewhere before the form loads.
            lblRdname.Text = strRecName
            lblKihon.Text = intRecLen
            lblRLen.Text = intIdtLen
            lblStrPos.Text = intIdtPos
            lblIdent.Text = strIdent

            ' For CSV, the position label reads as item order and the length labels show dashes.
            ' For FIXED, the fixed-length wording is used. Any other format keeps the values
            ' assigned just above.
            If strFormat = "CSV" Then
                lblprmFmt.Text = "CSV"
                lblPos.Text = "項目位置"
                lblRLen.Text = "--"
                lblKihon.Text = "---"

            ElseIf strFormat = "FIXED" Then
                lblprmFmt.Text = "固定長"
                lblPos.Text = "開始位置"
            End If

            'フォーム表示制御
            Call LP_InitForm()

            'データ取込
            Call LP_DataReadProc()

            'データセット
            Call LP_DataSetProc(0)

            Me.Refresh()

            '操作ログの出力
            p_ITZ09F.WriteOPHistory(1, p_strChainCD, p_strChainNM, p_strVenderCD, p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

        End If

    End Sub

    ''' <summary>
    ''' Builds the control table the rest of the form indexes into. Index 0 is left unset, and
    ''' entries 1–7 each bundle the ten controls of one visible detail line. It must run before any
    ''' code reads clcControl.
    ''' </summary>
    Private Sub LP_SetControl()

        ReDim clcControl(7)

        With clcControl(1)
            .ctl_NameID = txtNameID1
            .ctl_Name = txtName1
            .ctl_Pos = numPos1
            .ctl_LEN = numLen1
            .ctl_TYPE = cboType1
            .ctl_DECIMAL = numDecimal1
            .ctl_FORMAT = cboFormat1
            .ctl_DEFAULT = cboDefault1
            .ctl_BINCOL = cboBindcol1
            .ctl_STATIC = txtStatic1
        End With

        With clcControl(2)
            .ctl_NameID = txtNameID2
            .ctl_Name = txtName2
            .ctl_Pos = numPos2
            .ctl_LEN = numLen2
            .ctl_TYPE = cboType2
            .ctl_DECIMAL = numDecimal2
            .ctl_FORMAT = cboFormat2
            .ctl_DEFAULT = cboDefault2
            .ctl_BINCOL = cboBindcol2
            .ctl_STATIC = txtStatic2
        End With

        With clcControl(3)
            .ctl_NameID = txtNameID3
            .ctl_Name = txtName3
            .ctl_Pos = numPos3
            .ctl_LEN = numLen3
            .ctl_TYPE = cboType3
            .ctl_DECIMAL = numDecimal3
            .ctl_FORMAT = cboFormat3
            .ctl_DEFAULT = cboDefault3
            .ctl_BINCOL = cboBindcol3
            .ctl_STATIC = txtStatic3
        End With

        With clcControl(4)
            .ctl_NameID = txtNameID4
            .ctl_Name = txtName4
            .ctl_Pos = numPos4
            .ctl_LEN = numLen4
            .ctl_TYPE = cboType4
            .ctl_DECIMAL = numDecimal4
            .ctl_FORMAT = cboFormat4
            .ctl_DEFAULT = cboDefault4
            .ctl_BINCOL = cboBindcol4
            .ctl_STATIC = txtStatic4
        End With

        With clcControl(5)
            .ctl_NameID = txtNameID5
            .ctl_Name = txtName5
            .ctl_Pos = numPos5
            .ctl_LEN = numLen5
            .ctl_TYPE = cboType5
            .ctl_DECIMAL = numDecimal5
            .ctl_FORMAT = cboFormat5
            .ctl_DEFAULT = cboDefault5
            .ctl_BINCOL = cboBindcol5
            .ctl_STATIC = txtStatic5
        End With

        With clcControl(6)
            .ctl_NameID = txtNameID6
            .ctl_Name = txtName6
            .ctl_Pos = numPos6
            .ctl_LEN = numLen6
            .ctl_TYPE = cboType6
            .ctl_DECIMAL = numDecimal6
            .ctl_FORMAT = cboFormat6
            .ctl_DEFAULT = cboDefault6
            .ctl_BINCOL = cboBindcol6
            .ctl_STATIC = txtStatic6
        End With

        With clcControl(7)
            .ctl_NameID = txtNameID7
            .ctl_Name = txtName7
            .ctl_Pos = numPos7
            .ctl_LEN = numLen7
            .ctl_TYPE = cboType7
            .ctl_DECIMAL = numDecimal7
            .ctl_FORMAT = cboFormat7
            .ctl_DEFAULT = cboDefault7
            .ctl_BINCOL = cboBindcol7
            .ctl_STATIC = txtStatic7
        End With

    End Sub

    ''' <summary>
    ''' Drops the form's own configuration and the layout data that LP_DataReadProc loaded under
    ''' strXmlNM, then logs the end. MyBase.OnClosed is not called, so Closed event handlers are not
    ''' raised.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        'XMLファイル後処理
        p_ITZ09E.DropConfData("ITFP", "ITF04", "CLSITF042")
        p_ITZ09E.DropConfData("", "", Me.strXmlNM)


        '操作ログの出力
        p_ITZ09F.WriteOPHistory(1, p_strChainCD, p_strChainNM, p_strVenderCD, p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")


    End Sub

    ''' <summary>
    ''' This override is empty and does not call MyBase.OnClosing, so Closing event handlers are not
    ''' raised and cannot cancel the close.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ' ﾌﾟﾛｼｰｼﾞｬ名   : LP_InitForm
    ' 機能        : フォーム初期化時に行う処理
    Private Sub LP_InitForm()

        Dim objWk As Control

        ' Controls in grpMeisai are recognised only by the first letters of their names. Names
        ' starting "txt" or "cbo" are cleared to empty and "num" ones are set to 0; all others are
        ' left alone.
        For Each objWk In grpMeisai.Controls

            If Mid(objWk.Name, 1, 3) = "txt" Or Mid(objWk.Name, 1, 3) = "cbo" Then
                objWk.Text = ""
            ElseIf Mid(objWk.Name, 1, 3) = "num" Then
                objWk.Text = 0
            End If

            If strFormat = "CSV" Then '20031015

                ' Under CSV, the length and decimal number boxes are also forced to 0 and
                ' disabled. The match uses prefixes, so every numLen and numDecimal control is
                ' covered.
                If Mid(objWk.Name, 1, 10) = "numDecimal" Or Mid(objWk.Name, 1, 6) = "numLen" Then
                    objWk.Text = 0
                    objWk.Enabled = False
                End If

            End If '20031015

        Next

        'スクロールバーの初期設定
        ctlScrollBar.Maximum = intMAXRow - 5 '215.02.06 ITF4.0
        ' Maximum was just set to intMAXRow - 5. With LargeChange 3, WinForms lets the user scroll
        ' only up to Maximum - LargeChange + 1. For example, 200 rows give Maximum 195 and a
        ' highest reachable value of 193.
        ctlScrollBar.Minimum = 0
        ctlScrollBar.LargeChange = 3
        ctlScrollBar.SmallChange = 1

    End Sub



    ' ﾌﾟﾛｼｰｼﾞｬ名 : LP_DataReadProc
    ' 機能        : データ読込
    Private Function LP_DataReadProc() As Boolean

        ' Reads the layout XML into clcLine, one line per distinct KEY2 field. It then re-sorts
        ' the lines by start position and pads the array with blank lines up to intMAXRow. Returns
        ' False on a config read failure or a row with no KEY3, and True otherwise.
        Dim dsTmp As DataRow()

        Dim intMeisaiCnt As Integer

        Dim intStepCnt As Integer
        Dim intListCnt As Integer

        Dim strSETNmae As String
        Dim sort As New SortedList

        'まず、該当のXMLファイルが存在するかチェックする
        Dim strFullpath As String
        strFullpath = ITZ99Z.Combine(p_ITZ09E.p_strXMLPath, p_ITZ09E.p_strChainID)
        strFullpath = ITZ99Z.Combine(strFullpath, Me.strXmlNM & ".xml")
        Dim fseitei As New System.IO.FileInfo(strFullpath)
        'ファイルが存在する場合のみ処理を続ける
        If fseitei.Exists Then

            'モジュール設定XMLファイル読込
            If p_ITZ09E.GetConfFile("", "", Me.strXmlNM) = False Then
                ' Returns before any padding. OnLoad ignores this result and still calls
                ' LP_DataSetProc(0).
                Return False
            End If

            'XMLファイル内容取出
            dsTmp = p_ITZ09E.p_dsModConf.Tables(Me.strXmlNM).Select("", "KEY2 ASC")

            intMeisaiCnt = 1

            ReDim Preserve clcLine(intMeisaiCnt)

            If dsTmp.GetUpperBound(0) > 0 Then

                strSETNmae = String.Empty

                For intStepCnt = dsTmp.GetLowerBound(0) To dsTmp.GetUpperBound(0)

                    ' RECORD rows describe the record itself, not a field, so they never create a
                    ' line.
                    If dsTmp(intStepCnt).Item("KEY1") <> "RECORD" Then

                        ' A row without KEY3 aborts the read, leaving clcLine partly filled and
                        ' unpadded.
                        If IsDBNull(dsTmp(intStepCnt).Item("KEY3")) = True Then
                            Return False
                        End If

                        If strSETNmae = String.Empty Then
                            '#1.13
                            strSETNmae = dsTmp(intStepCnt).Item("KEY2")
                        End If

                        '#1.13
                        If dsTmp(intStepCnt).Item("KEY2") <> strSETNmae Then
                            intMeisaiCnt += 1
                            ReDim Preserve clcLine(intMeisaiCnt)
                            '#1.13
                            strSETNmae = dsTmp(intStepCnt).Item("KEY2")
                        End If

                        '初期化
                        clcLine(intMeisaiCnt).wk_BINCOLFLG = False
                        ' The flags are reset on every row of a field, so whatever each row sets,
                        ' every line read from the file ends with all ten flags False.
                        clcLine(intMeisaiCnt).wk_DECIMALFLG = False
                        clcLine(intMeisaiCnt).wk_DEFAULTFLG = False
                        clcLine(intMeisaiCnt).wk_FORMATFLG = False
                        clcLine(intMeisaiCnt).wk_LENFLG = False
                        clcLine(intMeisaiCnt).wk_NAMEFLG = False
                        clcLine(intMeisaiCnt).wk_NAMEIDFLG = False
                        clcLine(intMeisaiCnt).wk_POSFLG = False
                        clcLine(intMeisaiCnt).wk_STATICFLG = False
                        clcLine(intMeisaiCnt).wk_TYPEFLG = False

                        '項目名のセット '#1.13
                        clcLine(intMeisaiCnt).wk_NAMEID = dsTmp(intStepCnt).Item("KEY2")

                        '各プロパティのセット
                        Select Case dsTmp(intStepCnt).Item("KEY3")
                            ' KEY3 chooses which property receives VALUE. A KEY3 not listed only
                            ' sets the field ID. NAME and BINDCOL are copied without the DBNull
                            ' check that the other properties have.
                            Case "NAME"
                                clcLine(intMeisaiCnt).wk_NAME = dsTmp(intStepCnt).Item("VALUE")
                            Case "START"
                                If IsDBNull(dsTmp(intStepCnt).Item("VALUE")) = False Then
                                    clcLine(intMeisaiCnt).wk_POS = dsTmp(intStepCnt).Item("VALUE")
                                End If
                            Case "LENGTH"
                                If IsDBNull(dsTmp(intStepCnt).Item("VALUE")) = False Then
                                    clcLine(intMeisaiCnt).wk_LEN = dsTmp(intStepCnt).Item("VALUE")
                                End If
                            Case "DATATYPE"
                                If IsDBNull(dsTmp(intStepCnt).Item("VALUE")) = False Then
                                    clcLine(intMeisaiCnt).wk_TYPE = dsTmp(intStepCnt).Item("VALUE")
                                End If
                            Case "DECIMAL"
                                If IsDBNull(dsTmp(intStepCnt).Item("VALUE")) = False Then
                                    clcLine(intMeisaiCnt).wk_DECIMAL = dsTmp(intStepCnt).Item("VALUE")
                                End If
                            Case "FORMAT"
                                If IsDBNull(dsTmp(intStepCnt).Item("VALUE")) = False Then
                                    clcLine(intMeisaiCnt).wk_FORMAT = dsTmp(intStepCnt).Item("VALUE")
                                End If
                            Case "DEFAULT"
                                If IsDBNull(dsTmp(intStepCnt).Item("VALUE")) = False Then
                                    clcLine(intMeisaiCnt).wk_DEFAULT = dsTmp(intStepCnt).Item("VALUE")
                                    If IsNumeric(clcLine(intMeisaiCnt).wk_DEFAULT) = False Then
                                        clcLine(intMeisaiCnt).wk_DEFAULT = dsTmp(intStepCnt).Item("VALUE")
                                    End If
                                End If
                            Case "BINDCOL"
                                clcLine(intMeisaiCnt).wk_BINCOL = dsTmp(intStepCnt).Item("VALUE")
                            Case "STATIC"
                                If IsDBNull(dsTmp(intStepCnt).Item("VALUE")) = False Then
                                    clcLine(intMeisaiCnt).wk_STATIC = dsTmp(intStepCnt).Item("VALUE")
                                End If
                        End Select

                    End If

                Next

                '#2.03
                Dim ii As Integer
                Dim sTmp1 As strLine
                ' Each filled line is added to the sorted list under its position-plus-index key,
                ' so the lines come out in start-position order.
                For ii = 1 To intMeisaiCnt
                    sTmp1 = New strLine
                    sTmp1 = clcLine(ii)
                    ' Rows are re-sorted by start position. The key is zero-padded so that text
                    ' order matches number order, e.g. 12 begins with "00012" and sorts before
                    ' "00100". The line index is appended to the key, so two fields with the
                    ' same start position (including two left at 0) keep their read order.
                    sort.Add(Format(sTmp1.wk_POS, "00000") & Format(ii, "00000"), sTmp1)
                Next
                ' Line i receives the i-th entry in sorted order, field by field. The list holds
                ' exactly intMeisaiCnt entries, so every filled line is rewritten and none of the
                ' padding is touched.
                For ii = 1 To sort.Count
                    With clcLine(ii)
                        Dim sTmp As New strLine '215.02.06 ITF4.0
                        sTmp = sort.GetByIndex(ii - 1)
                        .wk_NAME = sTmp.wk_NAME
                        .wk_NAMEFLG = sTmp.wk_NAMEFLG
                        .wk_NAMEID = sTmp.wk_NAMEID
                        .wk_NAMEIDFLG = sTmp.wk_NAMEIDFLG
                        .wk_POS = sTmp.wk_POS
                        .wk_POSFLG = sTmp.wk_POSFLG
                        .wk_LEN = sTmp.wk_LEN
                        .wk_LENFLG = sTmp.wk_LENFLG
                        .wk_TYPE = sTmp.wk_TYPE
                        .wk_TYPEFLG = sTmp.wk_TYPEFLG
                        .wk_DECIMAL = sTmp.wk_DECIMAL
                        .wk_DECIMALFLG = sTmp.wk_DECIMALFLG
                        .wk_FORMAT = sTmp.wk_FORMAT
                        .wk_FORMATFLG = sTmp.wk_FORMATFLG
                        .wk_DEFAULT = sTmp.wk_DEFAULT
                        .wk_DEFAULTFLG = sTmp.wk_DEFAULTFLG
                        .wk_BINCOL = sTmp.wk_BINCOL
                        .wk_BINCOLFLG = sTmp.wk_BINCOLFLG
                        .wk_STATIC = sTmp.wk_STATIC
                        .wk_STATICFLG = sTmp.wk_STATICFLG
                    End With
                Next ii
            End If
        End If

        '残りをブランク埋め
        For intListCnt = intMeisaiCnt + 1 To intMAXRow

            ReDim Preserve clcLine(intListCnt)
            clcLine(intListCnt).wk_NAME = String.Empty
            clcLine(intListCnt).wk_NAMEFLG = False
            clcLine(intListCnt).wk_NAMEID = String.Empty
            clcLine(intListCnt).wk_NAMEIDFLG = False
            clcLine(intListCnt).wk_POS = 0
            clcLine(intListCnt).wk_POSFLG = False
            clcLine(intListCnt).wk_LEN = 0
            clcLine(intListCnt).wk_LENFLG = False
            clcLine(intListCnt).wk_TYPE = String.Empty
            clcLine(intListCnt).wk_TYPEFLG = False
            clcLine(intListCnt).wk_DECIMAL = 0
            clcLine(intListCnt).wk_DECIMALFLG = False
            clcLine(intListCnt).wk_FORMAT = String.Empty
            clcLine(intListCnt).wk_FORMATFLG = False
            clcLine(intListCnt).wk_DEFAULT = String.Empty
            clcLine(intListCnt).wk_DEFAULTFLG = False
            clcLine(intListCnt).wk_STATIC = String.Empty
            clcLine(intListCnt).wk_STATICFLG = False
            clcLine(intListCnt).wk_BINCOL = String.Empty
            clcLine(intListCnt).wk_BINCOLFLG = False

        Next

        ' Also returns True when the XML file is missing, in which case every line is blank.
        Return True

    End Function

End Class
