' Builds and runs a grouped query that lists ITTDNH header rows joined to their ITTDNM detail rows
' for the current chain and vendor codes, and loads one entry per group into clcLine, a 1-based
' array whose element 0 is never filled. The rows are shown 15 at a time through clcControl:
' LP_SetDataFrm copies the window starting at intTopRow onto the controls, and LP_SaveToArray
' copies the checkbox states back. The scrollbar handler saves before it moves intTopRow, so each
' checkbox stays tied to its own row. LP_UpdateProc then writes or clears DNH_SHK_DT for every
' checked row inside one transaction. LPblnSetcboDate fills the two date combos whose text the
' read methods convert with CDate.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports ITZP

Partial Public Class ClsPRISATRO011
    Inherits System.Windows.Forms.Form

#Region "宣言セクション"
#Region "メンバー定数"
#End Region
#Region "メンバー変数"

    '表示行数

#End Region
#End Region

#Region "イベントセクション"

    '----------------------------------------------------
    ' SCROLLBAR_VALUECHANGED
    '機能：ｽｸﾛｰﾙ実行時ｲﾍﾞﾝﾄ
    '引数：sender    :起動オブジェクト
    '    ：e         :イベント情報
    '----------------------------------------------------
    Private Sub ctlScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlScrollBar.ValueChanged

        ' Copies the checkboxes of the window that is still shown into clcLine before intTopRow
        ' changes; without this, ticks made on the current page would be overwritten when the next
        ' page is drawn.
        Call LP_SaveToArray()
        ' Keeps the 15-row window inside the data. With intMaxRow = 20, a Value of 5 gives 5 + 15
        ' = 20, which passes and shows rows 6 to 20, while a Value of 6 returns with the display
        ' unchanged.
        If ctlScrollBar.Value + 15 > intMaxRow Then Exit Sub

        ' The scrollbar Value starts at 0 but clcLine rows start at 1, so the top row is Value +
        ' 1.
        intTopRow = ctlScrollBar.Value + 1
        Call LP_SetDataFrm()

    End Sub

#End Region


#Region "関数"

    '----------------------------------------------------
    ' LP_DataReadProc
    '機能：ﾃﾞｰﾀ検索
    '引数：なし
    '戻値：True      :更新成功
    '    ：False     :更新失敗
    '----------------------------------------------------

    Private Function LP_DataReadProc() As Boolean

        ' Returns False when the reader cannot be opened, with no message, or when no rows match,
        ' after showing message 10. On success it fills clcLine and intMaxRow and sets up the
        ' scrollbar. Drawing the rows is left to LP_SetDataFrm.
        Dim sCnt As Long
        Dim strSQL As String
        Dim KEY1 As Integer
        Dim KEY2 As Integer
        LP_DataReadProc = False

        ' Combo items are read as "code:text". KEY1 is the 1-based position of the colon, so for
        ' "0012:ABC" KEY1 is 5 and Mid(text, 1, 4) yields "0012". An index of 0 leaves KEY1 at 0
        ' and adds no filter.
        If Me.cboKey1.SelectedIndex > 0 Then
            KEY1 = InStr(1, Me.cboKey1.Text, ":")
        End If
        If Me.cboKey2.SelectedIndex > 0 Then
            KEY2 = InStr(1, Me.cboKey2.Text, ":")
        End If

        ' Drops any previous result. Element 0 stays as a placeholder and rows are added from
        ' index 1.
        ReDim clcLine(0)

        ' 抽出データＳＱＬ生成
        strSQL = "SELECT " & vbCrLf
        ' NOU keeps the raw delivery value for the WHERE clause in LP_UpdateProc. NOU_DT cuts the
        ' same 8-character yyyyMMdd value into yyyy/mm/dd for display.
        strSQL = strSQL & " MAX(ITTDNH.DNH_TNH_DT) as NOU, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_DEN_NO) as DEN, " & vbCrLf
        strSQL = strSQL & " Mid(MAX(ITTDNH.DNH_TNH_DT),1,4) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(MAX(ITTDNH.DNH_TNH_DT),5,2) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(MAX(ITTDNH.DNH_TNH_DT),7,2) as NOU_DT, " & vbCrLf
        strSQL = strSQL & " Format(MAX(ITTDNH.DNH_RCV_DT),'yyyy/mm/dd')as RCV_DT, " & vbCrLf
        ' DEN_NO needs no MAX because DNH_DEN_NO is a GROUP BY column.
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO as DEN_NO, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_MSE_CD) as MSE_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_MSE_NM) as MSE_NM, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_GRP_CD) as GRP_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_DAT_KBN) as DAT_KBN, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_BUN_CD) as BUN_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_DEN_KBN) as DEN_KBN, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_BIN) as BIN, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_URI_KBN) as URI_KBN, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_FIL_CHR1) as FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_FIL_CHR2) as FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_FIL_CHR3) as FIL_CHR3, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_FIL_CHR4) as FIL_CHR4, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_FIL_CHR5) as FIL_CHR5, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_FIL_NUM1) as FIL_NUM1, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_FIL_NUM2) as FIL_NUM2, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_FIL_NUM3) as FIL_NUM3, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_FIL_NUM4) as FIL_NUM4, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_FIL_NUM5) as FIL_NUM5, " & vbCrLf

        ' The sums come back as formatted text, so they can be shown as they are but not computed
        ' with. Because of the LEFT JOIN, a header with no detail rows is still listed.
        strSQL = strSQL & " (Format(SUM(DNM_SU),'#,##0.0')) as SUM_SU, " & vbCrLf
        strSQL = strSQL & " (Format(SUM(DNM_GEN_GAK),'#,##0')) as SUM_GEN_GAK, " & vbCrLf
        strSQL = strSQL & " (Format(SUM(DNM_BAI_GAK),'#,##0')) as SUM_BAI_GAK " & vbCrLf

        ' Detail rows are matched on all six key columns, so a detail line counts only toward the
        ' header with the same chain, vendor, store, slip number, branch and date.
        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM ON" & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD)" & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO)  " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        ' Every query in this file is limited to the chain and vendor codes held on ITZ99Z.
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf

        ' The store and group filters apply only while grpMSESelect is shown. When it is hidden,
        ' the combos are ignored.
        If Me.grpMSESelect.Visible Then
            ' When grouping is enabled, cboKey1 holds the group code and cboKey2 the store code. A
            ' store choice adds both filters, and a group choice alone filters by group only.
            Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                Case "YES"
                    If Me.cboKey2.SelectedIndex > 0 Then
                        strSQL = strSQL & "AND  ITTDNH.DNH_GRP_CD = '" & Mid(Trim(Me.cboKey1.Text), 1, KEY1 - 1) & "'"
                        strSQL = strSQL & "AND  ITTDNH.DNH_MSE_CD = '" & Mid(Trim(Me.cboKey2.Text), 1, KEY2 - 1) & "'"
                    ElseIf Me.cboKey1.SelectedIndex > 0 Then
                        strSQL = strSQL & "AND  ITTDNH.DNH_GRP_CD = '" & Mid(Trim(Me.cboKey1.Text), 1, KEY1 - 1) & "'"
                    End If
                Case Else
                    If Me.cboKey1.SelectedIndex > 0 Then
                        Select Case ITZ99Z.p_intChainMod
                            Case 6
                                ' When p_intChainMod is 6, codes are displayed with a hyphen (see
                                ' the read loop below), so the hyphen is removed here to match the
                                ' stored DNH_MSE_CD.
                                strSQL = strSQL & "AND  ITTDNH.DNH_MSE_CD = '" & Mid(Trim(Me.cboKey1.Text), 1, KEY1 - 1).Replace("-", "") & "'"
                            Case Else
                                strSQL = strSQL & "AND  ITTDNH.DNH_MSE_CD = '" & Mid(Trim(Me.cboKey1.Text), 1, KEY1 - 1) & "'"
                        End Select
                    End If
            End Select
        End If

        If Me.optNohin.Checked Then
            ' The delivery date is compared as an unquoted yyyyMMdd number, taken from the combo
            ' text through CDate.
            strSQL = strSQL & "AND ITTDNH.DNH_TNH_DT = " & Format(CDate(Me.cboNohinDate.Text), "yyyyMMdd") & vbCrLf
        Else
            ' Both sides are formatted to yyyy/MM/dd, so any time of day on DNH_RCV_DT is ignored.
            strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd') = "
            strSQL = strSQL & "Format(CDATE('" & CDate(Me.cboJushinDate.Text) & "'),'yyyy/MM/dd')" & vbCrLf
        End If

        ' The option chooses between rows already marked (DNH_SHK_DT set) and rows not yet marked.
        ' LP_UpdateProc toggles the same column, so updated rows drop out of the list on the next
        ' read.
        If Me.optKakutei.Checked Then
            strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        Else
            strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
        End If
        strSQL = strSQL & " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
        ' With p_intChainMod 6, rows also need DNH_DHK_DT. LPblnSetcboDate uses the same
        ' condition, so the offered dates and the listed rows agree.
        Select Case ITZ99Z.p_intChainMod
            Case 6
                strSQL = strSQL & " AND ITTDNH.DNH_DHK_DT IS NOT NULL " & vbCrLf
        End Select

        ' One result row per slip number, store, vendor and chain. The other header columns are
        ' taken with MAX, so when headers differ inside a group, each column may come from a
        ' different header.
        strSQL = strSQL & " GROUP BY ITTDNH.DNH_DEN_NO,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_TRI_CD,DNH_SYA_CD" & vbCrLf
        strSQL = strSQL & " ORDER BY ITTDNH.DNH_DEN_NO"

        ' クエリー実行
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                Exit Function
            End If

            ' The reader and the GetString helper are shared members of p_ITZ09D. GetString reads
            ' a column by name.
            sCnt = 0

            Do Until .p_oleRdr.Read = False

                sCnt = sCnt + 1

                ' Grows the array by one element per row while keeping earlier rows, so index sCnt
                ' always holds the row just read.
                ReDim Preserve clcLine(sCnt)

                ' 直納チェック区分（初期化）
                clcLine(sCnt).wk_KAKUTEI = False

                ' 抽出データをセット
                clcLine(sCnt).wk_KOUMOKU1 = .GetString(.p_oleRdr, strKOUMOKU(1))
                ' strKOUMOKU(1) to (5) hold the result column names shown in display columns 1 to
                ' 5. Any name used there must exist in the SELECT list above.
                clcLine(sCnt).wk_KOUMOKU2 = .GetString(.p_oleRdr, strKOUMOKU(2))

                Select Case ITZ99Z.p_intChainMod
                    Case 6
                        ' With p_intChainMod 6, column 3 shows "TEL" when the formatted receive
                        ' date is empty once slashes and spaces are removed, and is blank
                        ' otherwise.
                        If .GetString(.p_oleRdr, "RCV_DT").Replace("/", "").Trim = String.Empty Then
                            clcLine(sCnt).wk_KOUMOKU3 = "TEL"
                        Else
                            clcLine(sCnt).wk_KOUMOKU3 = ""
                        End If
                    Case Else
                        clcLine(sCnt).wk_KOUMOKU3 = .GetString(.p_oleRdr, strKOUMOKU(3))
                End Select

                clcLine(sCnt).wk_KOUMOKU4 = .GetString(.p_oleRdr, strKOUMOKU(4))
                clcLine(sCnt).wk_KOUMOKU5 = .GetString(.p_oleRdr, strKOUMOKU(5))

                ' The raw slip number and delivery value are kept separately from the display
                ' columns because LP_UpdateProc puts them into its WHERE clause.
                clcLine(sCnt).wk_DEN_NO = .GetString(.p_oleRdr, "DEN")
                clcLine(sCnt).wk_NOU_DT = .GetString(.p_oleRdr, "NOU")
                Select Case ITZ99Z.p_intChainMod
                    Case 6
                        ' Inserts a hyphen after the fourth character, so "12345678" becomes
                        ' "1234-5678". LP_UpdateProc uses wk_MSE_CD only when p_intChainMod is 11,
                        ' so this form never reaches an UPDATE.
                        clcLine(sCnt).wk_MSE_CD = Mid(.GetString(.p_oleRdr, "MSE_CD"), 1, 4) & "-" & Mid(.GetString(.p_oleRdr, "MSE_CD"), 5)
                        clcLine(sCnt).wk_MSE_NM = .GetString(.p_oleRdr, "MSE_NM")
                    Case Else
                        clcLine(sCnt).wk_MSE_CD = .GetString(.p_oleRdr, "MSE_CD")
                        clcLine(sCnt).wk_MSE_NM = .GetString(.p_oleRdr, "MSE_NM")
                End Select

            Loop
            ' Closes and releases the shared reader so the next OpenReader on p_ITZ09D starts with
            ' a fresh one.
            .p_oleRdr.Close()
            .p_oleRdr = Nothing
        End With

        ' With no rows, intMaxRow and the scrollbar keep their earlier values and the method
        ' returns False.
        If sCnt = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            Exit Function
        End If

        ' 表示行数を最大行数にセット
        intMaxRow = sCnt

        ' スクロールバーの設定
        If intMaxRow > 15 Then
            ' The scrollbar is set up only past 15 rows. With Maximum = intMaxRow - 13 and
            ' LargeChange 3, the highest Value a user can reach is intMaxRow - 15. For 40 rows,
            ' Maximum is 27, the top Value is 25, and rows 26 to 40 are shown.
            ctlScrollBar.Visible = True
            ctlScrollBar.Maximum = intMaxRow - 13
            ctlScrollBar.Minimum = 0
            ctlScrollBar.LargeChange = 3
            ctlScrollBar.SmallChange = 1
        End If

        LP_DataReadProc = True

    End Function

    '----------------------------------------------------
    ' LP_DataReadProc_V2
    '機能：ﾃﾞｰﾀ検索
    '引数：なし
    '戻値：True      :更新成功
    '    ：False     :更新失敗
    '----------------------------------------------------

    Private Function LP_DataReadProc_V2() As Boolean

        ' Follows the same flow as LP_DataReadProc with a shorter SELECT and different column 3
        ' handling. There is no special case for p_intChainMod 6, either in the filters or in the
        ' store code format.
        Dim sCnt As Long
        Dim strSQL As String
        Dim KEY1 As Integer
        Dim KEY2 As Integer
        LP_DataReadProc_V2 = False

        If Me.cboKey1.SelectedIndex > 0 Then
            KEY1 = InStr(1, Me.cboKey1.Text, ":")
        End If
        If Me.cboKey2.SelectedIndex > 0 Then
            KEY2 = InStr(1, Me.cboKey2.Text, ":")
        End If

        ReDim clcLine(0)

        ' 抽出データＳＱＬ生成
        strSQL = "SELECT " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_TNH_DT) as NOU, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_DEN_NO) as DEN, " & vbCrLf
        strSQL = strSQL & " Mid(MAX(ITTDNH.DNH_TNH_DT),1,4) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(MAX(ITTDNH.DNH_TNH_DT),5,2) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(MAX(ITTDNH.DNH_TNH_DT),7,2) as NOU_DT, " & vbCrLf
        strSQL = strSQL & " Format(MAX(ITTDNH.DNH_RCV_DT),'yyyy/mm/dd')as RCV_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO as DEN_NO, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_MSE_CD) as MSE_CD, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_MSE_NM) as MSE_NM, " & vbCrLf
        strSQL = strSQL & " MAX(ITTDNH.DNH_GRP_CD) as GRP_CD, " & vbCrLf
        ' DNH_DAT_KBN is selected without MAX and is added to the GROUP BY below, so a slip whose
        ' headers have different values here appears once per value.
        strSQL = strSQL & " ITTDNH.DNH_DAT_KBN as DAT_KBN, " & vbCrLf

        strSQL = strSQL & " (Format(SUM(DNM_SU),'#,##0.0')) as SUM_SU, " & vbCrLf
        strSQL = strSQL & " (Format(SUM(DNM_GEN_GAK),'#,##0')) as SUM_GEN_GAK, " & vbCrLf
        strSQL = strSQL & " (Format(SUM(DNM_BAI_GAK),'#,##0')) as SUM_BAI_GAK " & vbCrLf

        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM ON" & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD)" & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO)  " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf

        If Me.grpMSESelect.Visible Then
            Select Case ITZ99Z.MSE_MSE_GRP_ENABLED
                Case "YES"
                    If Me.cboKey2.SelectedIndex > 0 Then
                        strSQL = strSQL & "AND  ITTDNH.DNH_GRP_CD = '" & Mid(Trim(Me.cboKey1.Text), 1, KEY1 - 1) & "'"
                        strSQL = strSQL & "AND  ITTDNH.DNH_MSE_CD = '" & Mid(Trim(Me.cboKey2.Text), 1, KEY2 - 1) & "'"
                    ElseIf Me.cboKey1.SelectedIndex > 0 Then
                        strSQL = strSQL & "AND  ITTDNH.DNH_GRP_CD = '" & Mid(Trim(Me.cboKey1.Text), 1, KEY1 - 1) & "'"
                    End If
                Case Else
                    If Me.cboKey1.SelectedIndex > 0 Then
                        ' The store code is used exactly as it appears before the colon, with no
                        ' hyphen removal.
                        strSQL = strSQL & "AND  ITTDNH.DNH_MSE_CD = '" & Mid(Trim(Me.cboKey1.Text), 1, KEY1 - 1) & "'"
                    End If
            End Select
        End If

        If Me.optNohin.Checked Then
            strSQL = strSQL & "AND ITTDNH.DNH_TNH_DT = " & Format(CDate(Me.cboNohinDate.Text), "yyyyMMdd") & vbCrLf
        Else
            strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd') = "
            strSQL = strSQL & "Format(CDATE('" & CDate(Me.cboJushinDate.Text) & "'),'yyyy/MM/dd')" & vbCrLf
        End If

        If Me.optKakutei.Checked Then
            strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        Else
            strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
        End If
        ' Only DNH_SHS_DT must be null. The DNH_DHK_DT condition used by LP_DataReadProc is not
        ' applied.
        strSQL = strSQL & " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf

        strSQL = strSQL & " GROUP BY ITTDNH.DNH_DEN_NO,ITTDNH.DNH_MSE_CD,ITTDNH.DNH_TRI_CD,DNH_SYA_CD,ITTDNH.DNH_DAT_KBN" & vbCrLf
        strSQL = strSQL & " ORDER BY ITTDNH.DNH_DEN_NO"

        ' クエリー実行
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                Exit Function
            End If

            sCnt = 0

            Do Until .p_oleRdr.Read = False

                sCnt = sCnt + 1

                ReDim Preserve clcLine(sCnt)

                ' 直納チェック区分（初期化）
                clcLine(sCnt).wk_KAKUTEI = False

                ' 抽出データをセット
                clcLine(sCnt).wk_KOUMOKU1 = .GetString(.p_oleRdr, strKOUMOKU(1))
                clcLine(sCnt).wk_KOUMOKU2 = .GetString(.p_oleRdr, strKOUMOKU(2))

                ' Codes "01" and "02" in column 3 are replaced with fixed Japanese labels. Any
                ' other value is shown as it is.
                If .GetString(.p_oleRdr, strKOUMOKU(3)).Equals("01") Then
                    clcLine(sCnt).wk_KOUMOKU3 = "通常発注"
                ElseIf .GetString(.p_oleRdr, strKOUMOKU(3)).Equals("02") Then
                    clcLine(sCnt).wk_KOUMOKU3 = "委託発注"
                Else
                    clcLine(sCnt).wk_KOUMOKU3 = .GetString(.p_oleRdr, strKOUMOKU(3))
                End If

                clcLine(sCnt).wk_KOUMOKU4 = .GetString(.p_oleRdr, strKOUMOKU(4))
                clcLine(sCnt).wk_KOUMOKU5 = .GetString(.p_oleRdr, strKOUMOKU(5))

                clcLine(sCnt).wk_DEN_NO = .GetString(.p_oleRdr, "DEN")
                clcLine(sCnt).wk_NOU_DT = .GetString(.p_oleRdr, "NOU")
                clcLine(sCnt).wk_MSE_CD = .GetString(.p_oleRdr, "MSE_CD")
                clcLine(sCnt).wk_MSE_NM = .GetString(.p_oleRdr, "MSE_NM")

            Loop
            .p_oleRdr.Close()
            .p_oleRdr = Nothing
        End With

        If sCnt = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            Exit Function
        End If

        ' 表示行数を最大行数にセット
        intMaxRow = sCnt

        ' スクロールバーの設定
        If intMaxRow > 15 Then
            ctlScrollBar.Visible = True
            ctlScrollBar.Maximum = intMaxRow - 13
            ctlScrollBar.Minimum = 0
            ctlScrollBar.LargeChange = 3
            ctlScrollBar.SmallChange = 1
        End If

        LP_DataReadProc_V2 = True

    End Function


#End Region

#Region "サブルーチン"
    '----------------------------------------------------
    ' LP_SaveToArray
    '機能：画面データを内部配列に反映
    '引数：intIdex      :更新インデックス
    '戻値：なし
    'CODE           NAME                ACCESSOR    TABLE
    'PRISATRO01101       直納入力画面        READ        NONE
    '                                   WRITE       NONE
    '----------------------------------------------------
    Private Sub LP_SaveToArray(Optional ByVal intIdex As Integer = 0)
        ' Copies checkbox states from the controls into clcLine. The default path copies only the
        ' visible window, and intIdex = 7 takes the other path.
        Dim i As Long
        Dim j As Integer
        Dim lngSCnt As Long

        ' 先頭から最終行
        If intIdex = 7 Then
            ' With intIdex 7, the first control's checkbox is copied to every loaded row from 1 to
            ' intMaxRow, not only the visible ones.
            lngSCnt = 1
            For i = lngSCnt To intMaxRow
                clcLine(i).wk_KAKUTEI = clcControl(1).ctl_KAKUTEI.Checked
            Next i
            Exit Sub
        End If

        j = 0

        ' Control j shows row intTopRow + j - 1. With intTopRow 6 and intMaxRow 18, rows 6 to 18
        ' are read from controls 1 to 13 and the loop stops at 19.
        For i = intTopRow To intTopRow + 14
            If i > intMaxRow Then
                Exit For
            End If
            j = j + 1
            clcLine(i).wk_KAKUTEI = clcControl(j).ctl_KAKUTEI.Checked
        Next i

    End Sub

    '----------------------------------------------------
    ' LP_SetDataFrm
    '機能：内部配列を画面に反映
    '引数：なし
    '戻値：なし
    'CODE           NAME                ACCESSOR    TABLE
    'PRISATRO01101       直納入力画面        READ        NONE
    '                                   WRITE       NONE
    '----------------------------------------------------
    Private Sub LP_SetDataFrm()

        ' Mirror of LP_SaveToArray. It writes rows intTopRow to intTopRow + 14 onto controls 1 to
        ' 15 and stops at intMaxRow.
        Dim i As Long
        Dim lngCcnt As Integer

        lngCcnt = 0

        For i = intTopRow To intTopRow + 14

            If i > intMaxRow Then
                Exit For
            End If

            lngCcnt = lngCcnt + 1

            With clcControl(lngCcnt)
                ' 直納チェック区分
                .ctl_KAKUTEI.Checked = clcLine(i).wk_KAKUTEI

                ' Display columns 1 to 3 go to the first three controls, the store code and name
                ' come from their own fields, and columns 4 and 5 go to the quantity and amount
                ' controls.
                .ctl_NOU_DT.Text = clcLine(i).wk_KOUMOKU1
                .ctl_DEN_NO.Text = clcLine(i).wk_KOUMOKU2
                .ctl_SYA_CD.Text = clcLine(i).wk_KOUMOKU3
                .ctl_MSE_CD.Text = clcLine(i).wk_MSE_CD
                .ctl_MSE_NM.Text = clcLine(i).wk_MSE_NM
                .ctl_SU.Text = clcLine(i).wk_KOUMOKU4
                .ctl_GEN_GAK.Text = clcLine(i).wk_KOUMOKU5

            End With

        Next

    End Sub

    '----------------------------------------------------
    ' LP_UpdateProc
    '機能：更新処理
    '引数：なし
    '戻値：True      :更新成功
    '    ：False     :更新失敗
    '----------------------------------------------------
    Private Function LP_UpdateProc() As Boolean

        Dim strSQL As String
        Dim lngLcn As Long

        LP_UpdateProc = False

        ' Chooses how the timestamp is built from the four-character length of the formatted year.
        ' strNow is computed once, so every row updated in this batch gets the same value.
        If Format(Date.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' All UPDATEs run in one transaction. A failed Execute rolls back the rows already changed
        ' in this call and returns False.
        Call ITZ99Z.p_ITZ09D.BeginTrans()

        strSQL = ""

        ' Walks every loaded row, not only the visible ones, so the visible checkboxes must be
        ' saved with LP_SaveToArray first or the latest ticks are missed. With nothing checked, an
        ' empty transaction is committed and True is returned.
        For lngLcn = 1 To UBound(clcLine)

            If clcLine(lngLcn).wk_KAKUTEI = True Then

                strSQL = "UPDATE ITTDNH SET "

                ' In the marked view, a checked row is reset by clearing DNH_SHK_DT and
                ' DNH_SHH_DT. In the unmarked view, DNH_SHK_DT is stamped with strNow.
                If Me.optKakutei.Checked Then
                    strSQL = strSQL & "DNH_SHK_DT = NULL"
                    strSQL = strSQL & ",DNH_SHH_DT = NULL"
                Else
                    strSQL = strSQL & "DNH_SHK_DT = '" & strNow & "'"
                End If

                strSQL = strSQL & " WHERE "
                strSQL = strSQL & "DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
                strSQL = strSQL & " AND DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
                ' The raw slip number and the unquoted delivery value identify the headers.
                ' Without the store condition, every header with that slip number and date is
                ' updated.
                strSQL = strSQL & " AND DNH_DEN_NO = '" & clcLine(lngLcn).wk_DEN_NO & "'"
                strSQL = strSQL & " AND DNH_TNH_DT = " & clcLine(lngLcn).wk_NOU_DT
                Select Case ITZ99Z.p_intChainMod
                    ' Only when p_intChainMod is 11 is the update narrowed to the store code shown
                    ' on the row.
                    Case 11
                        strSQL = strSQL & " AND DNH_MSE_CD = '" & clcLine(lngLcn).wk_MSE_CD & "'"
                End Select

                ' UPDATE ITTDNH
                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                    Call ITZ99Z.p_ITZ09D.RollbackTrans()
                    Exit Function
                End If
            End If

        Next lngLcn

        ' 処理終了
        Call ITZ99Z.p_ITZ09D.CommitTrans()

        LP_UpdateProc = True

    End Function

    '----------------------------------------------------
    ' LPblnSetcboDate
    '機能：検索コンボボックスのセット
    '引数：なし
    '戻値：なし
    '----------------------------------------------------
    Private Sub LPblnSetcboDate()

        ' Fills cboNohinDate with distinct delivery dates and then cboJushinDate with distinct
        ' receive dates. Both lists use the base filters of the read queries, so a chosen date can
        ' match listed rows.
        Dim strSQL As String
        Dim strDt_Val() As Object

        ' strSQL starts as Nothing, and concatenating Nothing with a string yields just the
        ' string.
        strSQL = strSQL & " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strSQL = strSQL & " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & "  AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf

        ' Zero and null delivery values are excluded, so the Mid calls always get a value to split
        ' into yyyy/mm/dd. Rows flagged by DNH_DEL_F are left out too.
        strSQL = strSQL & "  AND ITTDNH.DNH_TNH_DT <> 0 "
        strSQL = strSQL & "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & "  AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf

        strSQL = strSQL & "  AND ITTDNH.DNH_DEL_F = 0"

        Select Case ITZ99Z.p_intChainMod
            Case 6
                strSQL = strSQL & "  AND ITTDNH.DNH_DHK_DT IS NOT NULL "
        End Select

        ' strDt_Val is reset before each call and then read as the list that GetCboString
        ' returned.
        strDt_Val = Nothing
        ITZ99Z.p_ITZ09G.GetCboString(strDt_Val, ComboBoxWidth.Auto, strSQL, True)

        ' The receive-date combo is refilled only when delivery dates exist. Otherwise both combos
        ' keep their earlier items.
        If strDt_Val.GetLength(0) <> 0 Then
            Me.cboNohinDate.Items.Clear()
            Me.cboNohinDate.Items.AddRange(strDt_Val.Clone())

            '*** 受信日セット
            strSQL = " SELECT DISTINCT Format(ITTDNH.DNH_RCV_DT,'yyyy/mm/dd')as RCV_DT" & vbCrLf
            ' Same filters as the delivery-date list, plus a non-null receive date, so each entry
            ' converts with CDate when the receive date mode is used.
            strSQL = strSQL & " FROM ITTDNH " & vbCrLf
            strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_RCV_DT IS NOT NULL " & vbCrLf
            strSQL = strSQL & "  AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf

            strSQL = strSQL & "  AND ITTDNH.DNH_TNH_DT <> 0 "
            strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf

            strSQL = strSQL & "  AND ITTDNH.DNH_DEL_F = 0" & vbCrLf

            Select Case ITZ99Z.p_intChainMod
                Case 6
                    strSQL = strSQL & "  AND ITTDNH.DNH_DHK_DT IS NOT NULL "
            End Select

            ' Reuses the same variable for the second list, so it is reset again before the call.
            strDt_Val = Nothing
            ITZ99Z.p_ITZ09G.GetCboString(strDt_Val, ComboBoxWidth.Auto, strSQL, True)

            ' An empty receive-date list leaves cboJushinDate's earlier items in place.
            If strDt_Val.GetLength(0) <> 0 Then
                Me.cboJushinDate.Items.Clear()
                Me.cboJushinDate.Items.AddRange(strDt_Val.Clone())
            End If
        End If

    End Sub

#End Region

End Class
