' Validates a DataSet of purchase headers (ITTDNH) and their detail lines (ITTDNM), normalizes
' their keys, dates and names in place, and hands each header group that has no flagged row to
' LPblnOKds. A failing row gets DNH_DEL_F or DNM_DEL_F set to 999, and the function then returns
' False. A value of 0 marks a row that passed. The work runs in three passes over the headers. The
' first checks each header and its details and copies the final header key onto the details. The
' second looks for duplicate keys within the DataSet and for headers already stored in the
' database. The third forwards each group with no flagged row. Settings come from the shared
' configuration in ITZ99Z.p_ITZ09E, and queries go through the shared reader of ITZ99Z.p_ITZ09D,
' which is opened and closed around each query.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Imports ITZ99Z = ITZP.ClsITZ99Z
Imports ITZP

Partial Public Class ClsITA013

    '================================================================================
    ' チェック
    '================================================================================
    ' チェーンモード 9 の整合性チェック: 同じチェック LPblnCheck_Joyful に結ぶ
    Private Function LPblnCheck_RensaRix(ByRef ds As DataSet) As Boolean
        ' The return value and every change made to the rows of ds are exactly those of
        ' LPblnCheck_Joyful.
        Return LPblnCheck_Joyful(ds)
    End Function

    ''' <summary>
    ''' Returns True only when no header or detail was flagged. The rows of ds are changed whether
    ''' or not it succeeds, so a caller reads the DEL_F columns to see which rows failed.
    ''' </summary>
    Private Function LPblnCheck_Joyful(ByRef ds As DataSet) As Boolean
        Dim YZROW As DataRow
        Dim ZZROW() As DataRow
        Dim LPintCount As Integer

        Dim LPstrDate As String
        Dim LPlngKensu As Long
        Dim LPstrSQL As String
        Dim LPstrWhere As String

        Dim blnOK As Boolean
        Dim blnCheck As Boolean

        ' Stays 0 when there is no OPTION/MAXROWS entry, and Val also yields 0 for non-numeric
        ' text. In that case the limit check below flags every header that has at least one
        ' detail.
        Dim MAX_ROWS As Integer

        ' Holds a column-name suffix that is appended to "DNM_" and "SHO_", so the configured
        ' value must name a column that exists in both ITTDNM and ITMSHO.
        Dim UNIQUE As String
        Dim TRI_CODE() As Object    '2012/08/21 標準版反映
        Dim WSHENKAN As Boolean     'DNx_NOU_DT 日付可変対応 2014/04/08

        'チェック
        blnOK = True
        With ITZ99Z.p_ITZ09E
            'エラー情報の取得
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), ZZROW) Then
                MAX_ROWS = Val(ZZROW(0).Item("VALUE"))
            End If
            'ユニークカラムの取得
            If .GetConfInfo("ITMSHO", "UNIQUE", .p_dsSysConf.Tables(0), ZZROW) Then
                UNIQUE = ZZROW(0).Item("VALUE")
            End If

            '2014/04/08 DNx_NOU_DT 日付可変対応
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), ZZROW) Then
                ' With Option Strict Off, the configured value is converted to Boolean at run
                ' time. It then chooses between GetSeireki and plain yyyyMMdd reformatting for
                ' both header dates.
                WSHENKAN = ZZROW(0).Item("VALUE")
            Else
                WSHENKAN = False
            End If
        End With

        '取引先コードの取得 2012/08/21 標準版反映
        LPstrSQL = ""
        LPstrSQL += "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbNewLine
        LPstrSQL += "FROM  ITMTRI" & vbNewLine
        ' Doubling single quotes keeps an apostrophe in the chain code from ending the SQL literal
        ' early.
        LPstrSQL += "WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        LPstrSQL += "AND   TRI_DEL_F = 0" & vbNewLine
        ' Slot 0 is a placeholder and real codes start at index 1, so UBound equals the number of
        ' rows read. With no rows, UBound is 0, the membership loop never runs, and every
        ' non-blank DNH_TRI_CD is flagged.
        ReDim TRI_CODE(0)
        TRI_CODE(0) = New Object
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, LPstrSQL) Then
                Do While .p_oleRdr.Read = True
                    LPintCount += 1
                    ReDim Preserve TRI_CODE(LPintCount)
                    TRI_CODE(LPintCount) = New Object
                    TRI_CODE(LPintCount) = .GetString(.p_oleRdr, 0)
                Loop
            End If
            .p_oleRdr.Close()
        End With

        '仕入計上ディテール TEMPORARY
        For Each YZROW In ds.Tables("ITTDNH").Rows
            ' The partner-code check must stay the first check after this reset, because it writes
            ' 0 again on a match and would erase any flag set before it.
            YZROW.Item("DNH_DEL_F") = 0
            '----------------------------------
            '同キーが２以上あったら前提エラー
            '----------------------------------
            LPstrWhere = "      DNM_SYA_CD = " & LPstrEditSQL(YZROW.Item("DNH_SYA_CD"))
            LPstrWhere += " AND DNM_BST_CD = " & LPstrEditSQL(YZROW.Item("DNH_BST_CD"))
            LPstrWhere += " AND DNM_GRP_CD = " & LPstrEditSQL(YZROW.Item("DNH_GRP_CD"))
            LPstrWhere += " AND DNM_MSE_CD = " & LPstrEditSQL(YZROW.Item("DNH_MSE_CD"))
            LPstrWhere += " AND DNM_TRI_CD = " & LPstrEditSQL(YZROW.Item("DNH_TRI_CD"))
            LPstrWhere += " AND DNM_NOU_DT = " & LPstrEditSQL(YZROW.Item("DNH_NOU_DT"), False)
            LPstrWhere += " AND DNM_FIL_CHR1 = " & LPstrEditSQL(YZROW.Item("DNH_FIL_CHR1"))
            '明細の取得
            ZZROW = ds.Tables("ITTDNM").Select(LPstrWhere, "DNM_FIL_CHR2")

            ' A blank partner code skips the membership test. It is later filled with
            ' p_strVenderCD, and that filled value is not compared with TRI_CODE.
            If Trim(YZROW.Item("DNH_TRI_CD") & String.Empty) <> String.Empty Then    '2012/08/13 標準版反映
                YZROW.Item("DNH_DEL_F") = 999
                For LPintCount = 1 To UBound(TRI_CODE)
                    If YZROW.Item("DNH_TRI_CD") = TRI_CODE(LPintCount) Then
                        YZROW.Item("DNH_DEL_F") = 0
                        Exit For
                    End If
                Next
                If YZROW.Item("DNH_DEL_F") = 999 Then
                    blnOK = False
                End If
            End If
            '検収データがない場合
            If ZZROW.GetLength(0) = 0 Then
                YZROW.Item("DNH_DEL_F") = 999
                blnOK = False
            End If
            'コンフィグの最大許容値 chg2008/06/06
            If ZZROW.GetLength(0) > MAX_ROWS Then   'スピード対応
                YZROW.Item("DNH_DEL_F") = 999
                blnOK = False
            End If
            ' A blank company code passes and is filled with the chain code below. A non-blank one
            ' must equal the chain code exactly.
            If Trim(YZROW.Item("DNH_SYA_CD") & String.Empty) <> String.Empty Then
                If YZROW.Item("DNH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    YZROW.Item("DNH_DEL_F") = 999
                    blnOK = False
                End If
            End If
            If Trim(YZROW.Item("DNH_MSE_CD") & String.Empty) = String.Empty Then
                YZROW.Item("DNH_DEL_F") = 999
                blnOK = False
            End If
            If Trim(YZROW.Item("DNH_FIL_CHR1") & String.Empty) = String.Empty Then
                YZROW.Item("DNH_DEL_F") = 999
                blnOK = False
            End If
            '按分日付チェック07/02/19
            If IsDBNull(YZROW.Item("DNH_NOU_DT")) Then
                YZROW.Item("DNH_DEL_F") = 999
                blnOK = False
            Else
                ' For a numeric value, Format with "000000" left-pads to six digits (50115 becomes
                ' "050115") before EditDateSrash inserts separators. Text that IsDate rejects is
                ' flagged.
                LPstrDate = ITZ99Z.p_ITZ09B.EditDateSrash(Format(YZROW.Item("DNH_NOU_DT"), "000000"))
                If IsDate(LPstrDate) = False Then
                    YZROW.Item("DNH_DEL_F") = 999
                    blnOK = False
                Else
                    '2014/04/08 DNx_NOU_DT 日付可変対応
                    If WSHENKAN = True Then             '2014/01/24 日付可変対応
                        ' The rewritten value replaces DNH_NOU_DT, so every later key filter and
                        ' the copy onto the details use the converted date, not the imported one.
                        LPstrDate = ITZ99Z.p_ITZ09B.GetSeireki(YZROW.Item("DNH_NOU_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        YZROW.Item("DNH_NOU_DT") = LPstrDate
                    Else
                        ' On this path the date is stored as an eight-digit yyyyMMdd string taken
                        ' from CDate of the separated text.
                        LPstrDate = Format(CDate(LPstrDate), "yyyyMMdd")
                        YZROW.Item("DNH_NOU_DT") = LPstrDate
                    End If                              '2014/01/24 日付可変対応　End

                End If
            End If
            'DNH_HAT_DT日付チェック 2014/04/08
            '未設定の場合は本日日付をセット
            If IsDBNull(YZROW.Item("DNH_HAT_DT")) Then
                ' Unlike DNH_NOU_DT, a missing order date is not an error; today's date in
                ' yyyyMMdd form is stored instead.
                LPstrDate = Format(Date.Today, "yyyyMMdd")
                YZROW.Item("DNH_HAT_DT") = LPstrDate
            Else
                LPstrDate = ITZ99Z.p_ITZ09B.EditDateSrash(Format(YZROW.Item("DNH_HAT_DT"), "000000"))
                If IsDate(LPstrDate) = False Then
                    YZROW.Item("DNH_DEL_F") = 999
                    blnOK = False
                Else
                    'DNx_NOU_DT 日付可変対応
                    If WSHENKAN = True Then
                        LPstrDate = ITZ99Z.p_ITZ09B.GetSeireki(YZROW.Item("DNH_HAT_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        YZROW.Item("DNH_HAT_DT") = LPstrDate
                    Else
                        LPstrDate = Format(CDate(LPstrDate), "yyyyMMdd")
                        YZROW.Item("DNH_HAT_DT") = LPstrDate
                    End If

                End If
            End If
            '比較等の為データセット項目を補完
            If Trim(YZROW.Item("DNH_SYA_CD") & String.Empty) = String.Empty Then YZROW.Item("DNH_SYA_CD") = ITZ99Z.p_strChainCD
            ' Codes are filled before the name lookups below because those lookups filter on them.
            ' DNH_SYA_CD is filled first so that DNH_BST_CD can copy the filled value.
            If Trim(YZROW.Item("DNH_TRI_CD") & String.Empty) = String.Empty Then YZROW.Item("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
            If Trim(YZROW.Item("DNH_BST_CD") & String.Empty) = String.Empty Then YZROW.Item("DNH_BST_CD") = YZROW.Item("DNH_SYA_CD")
            If Trim(YZROW.Item("DNH_GRP_CD") & String.Empty) = String.Empty Then YZROW.Item("DNH_GRP_CD") = YZROW.Item("DNH_MSE_CD")
            ' Only blank names are looked up and existing names are kept. In ITMBST, the DATA_KBN
            ' '0' row matched on company and partner supplies the company name. The DATA_KBN '1'
            ' row also matched on DNH_BST_CD supplies the branch name.
            If Trim(YZROW.Item("DNH_SYA_NM") & String.Empty) = String.Empty Then YZROW.Item("DNH_SYA_NM") = _
                ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMBST", "BST_BST_NM", New String() {"BST_DATA_KBN='0'", "BST_SYA_CD='" & Replace(YZROW.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "BST_TRI_CD='" & Replace(YZROW.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'"})
            If Trim(YZROW.Item("DNH_BST_NM") & String.Empty) = String.Empty Then YZROW.Item("DNH_BST_NM") = _
                ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMBST", "BST_BST_NM", New String() {"BST_DATA_KBN='1'", "BST_SYA_CD='" & Replace(YZROW.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "BST_TRI_CD='" & Replace(YZROW.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'", "BST_BST_CD='" & Replace(YZROW.Item("DNH_BST_CD") & String.Empty, "'", "''") & "'"})
            ' ITMMSE follows the same pattern: DATA_KBN '0' matched on DNH_GRP_CD gives the group
            ' name, and DATA_KBN '1' also matched on DNH_MSE_CD gives the store name.
            If Trim(YZROW.Item("DNH_GRP_NM") & String.Empty) = String.Empty Then YZROW.Item("DNH_GRP_NM") = _
                ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMMSE", "MSE_MSE_NM", New String() {"MSE_DATA_KBN='0'", "MSE_SYA_CD='" & Replace(YZROW.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "MSE_TRI_CD='" & Replace(YZROW.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'", "MSE_GRP_CD='" & Replace(YZROW.Item("DNH_GRP_CD") & String.Empty, "'", "''") & "'"})
            If Trim(YZROW.Item("DNH_MSE_NM") & String.Empty) = String.Empty Then YZROW.Item("DNH_MSE_NM") = _
                ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMMSE", "MSE_MSE_NM", New String() {"MSE_DATA_KBN='1'", "MSE_SYA_CD='" & Replace(YZROW.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "MSE_TRI_CD='" & Replace(YZROW.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'", "MSE_GRP_CD='" & Replace(YZROW.Item("DNH_GRP_CD") & String.Empty, "'", "''") & "'", "MSE_MSE_CD='" & Replace(YZROW.Item("DNH_MSE_CD") & String.Empty, "'", "''") & "'"})
            ' The three partner names are looked up only when all three are blank, so a partly
            ' filled set is left as it is.
            If Trim(YZROW.Item("DNH_TRI_NM1") & String.Empty) = String.Empty And _
            Trim(YZROW.Item("DNH_TRI_NM2") & String.Empty) = String.Empty And _
            Trim(YZROW.Item("DNH_TRI_NM3") & String.Empty) = String.Empty Then
                YZROW.Item("DNH_TRI_NM1") = _
                    ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMTRI", "TRI_TRI_NM1", New String() {"TRI_SYA_CD='" & Replace(YZROW.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "TRI_TRI_CD='" & Replace(YZROW.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'"})
                YZROW.Item("DNH_TRI_NM2") = _
                    ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMTRI", "TRI_TRI_NM2", New String() {"TRI_SYA_CD='" & Replace(YZROW.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "TRI_TRI_CD='" & Replace(YZROW.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'"})
                YZROW.Item("DNH_TRI_NM3") = _
                    ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMTRI", "TRI_TRI_NM3", New String() {"TRI_SYA_CD='" & Replace(YZROW.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "TRI_TRI_CD='" & Replace(YZROW.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'"})
            End If
            '==========================================
            '仕入明細
            '==========================================
            For LPintCount = 0 To ZZROW.GetUpperBound(0)
                ZZROW(LPintCount).Item("DNM_DEL_F") = 0
                '附属コード
                If Trim(ZZROW(LPintCount).Item("DNM_FIL_CHR2") & String.Empty) = String.Empty Then
                    ZZROW(LPintCount).Item("DNM_DEL_F") = 999
                    blnOK = False
                End If
                '商品コード
                If Trim(ZZROW(LPintCount).Item("DNM_JAN_CD") & String.Empty) = String.Empty And _
                    Trim(ZZROW(LPintCount).Item("DNM_SHO_CD") & String.Empty) = String.Empty And _
                    Trim(ZZROW(LPintCount).Item("DNM_HSH_CD") & String.Empty) = String.Empty Then
                    ZZROW(LPintCount).Item("DNM_DEL_F") = 999
                    blnOK = False
                End If
                '必須
                If Trim(ZZROW(LPintCount).Item("DNM_" & UNIQUE) & String.Empty) = String.Empty Then
                    ZZROW(LPintCount).Item("DNM_DEL_F") = 999
                    blnOK = False
                End If
                ' These copies bring the details' key onto the header's final filled and rewritten
                ' key, which the duplicate check and the third pass rely on.
                ZZROW(LPintCount).Item("DNM_SYA_CD") = YZROW.Item("DNH_SYA_CD")
                ZZROW(LPintCount).Item("DNM_BST_CD") = YZROW.Item("DNH_BST_CD")
                ZZROW(LPintCount).Item("DNM_GRP_CD") = YZROW.Item("DNH_GRP_CD")
                ZZROW(LPintCount).Item("DNM_MSE_CD") = YZROW.Item("DNH_MSE_CD")
                ZZROW(LPintCount).Item("DNM_TRI_CD") = YZROW.Item("DNH_TRI_CD")
                ZZROW(LPintCount).Item("DNM_NOU_DT") = YZROW.Item("DNH_NOU_DT")
                ZZROW(LPintCount).Item("DNM_FIL_CHR1") = YZROW.Item("DNH_FIL_CHR1")
                ' Pads to two characters: "5" becomes "005" and then "05", while "123" becomes
                ' "00123" and then "23". This makes "1" and "01" equal, so the duplicate check in
                ' the second pass catches them.
                ZZROW(LPintCount).Item("DNM_FIL_CHR2") = Right("00" & ZZROW(LPintCount).Item("DNM_FIL_CHR2"), 2)
                'マスター情報
                If Trim(ZZROW(LPintCount).Item("DNM_SHO_NM") & String.Empty) = String.Empty Then ZZROW(LPintCount).Item("DNM_SHO_NM") = _
                    ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMSHO", "SHO_SHO_NM", New String() {"SHO_SYA_CD='" & Replace(YZROW.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "SHO_TRI_CD='" & Replace(YZROW.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'", "SHO_" & UNIQUE & "='" & Replace(ZZROW(LPintCount).Item("DNM_" & UNIQUE) & String.Empty, "'", "''") & "'"})
            Next
        Next

        '仕入計上ディテール TEMPORARY
        For Each YZROW In ds.Tables("ITTDNH").Rows
            '同キーが２以上あったら前提エラー
            LPstrWhere = "DNM_ADD_KBN = '" & YZROW.Item("DNH_ADD_KBN") & "'"
            ' In this pass, details are taken by matching DNM_ADD_KBN to the header's DNH_ADD_KBN
            ' rather than by the header key.
            ZZROW = ds.Tables("ITTDNM").Select(LPstrWhere, "DNM_FIL_CHR2")
            LPstrWhere = "      DNH_SYA_CD = " & LPstrEditSQL(YZROW.Item("DNH_SYA_CD"))
            LPstrWhere += " AND DNH_BST_CD = " & LPstrEditSQL(YZROW.Item("DNH_BST_CD"))
            LPstrWhere += " AND DNH_GRP_CD = " & LPstrEditSQL(YZROW.Item("DNH_GRP_CD"))
            LPstrWhere += " AND DNH_MSE_CD = " & LPstrEditSQL(YZROW.Item("DNH_MSE_CD"))
            LPstrWhere += " AND DNH_TRI_CD = " & LPstrEditSQL(YZROW.Item("DNH_TRI_CD"))
            LPstrWhere += " AND DNH_NOU_DT = " & LPstrEditSQL(YZROW.Item("DNH_NOU_DT"), False)
            LPstrWhere += " AND DNH_FIL_CHR1 = " & LPstrEditSQL(YZROW.Item("DNH_FIL_CHR1"))
            ' Two headers with the same key each find a count of 2, so both of them are flagged,
            ' not only the later one.
            If ds.Tables("ITTDNH").Select(LPstrWhere).GetLength(0) > 1 Then
                YZROW.Item("DNH_DEL_F") = 999
                blnOK = False
            End If
            '検収データがある場合登録不可
            LPstrWhere = "SELECT COUNT(*) FROM ITTDNH WHERE" & LPstrWhere
            With ITZ99Z.p_ITZ09D
                .OpenReader(.p_oleRdr, LPstrWhere)
                .p_oleRdr.Read()
                ' COUNT(*) returns a single row, and any stored header with the same key gives a
                ' count above 0 and flags this row.
                LPlngKensu = CLng(.p_oleRdr.Item(0))
                .p_oleRdr.Close()
            End With
            If LPlngKensu > 0 Then
                YZROW.Item("DNH_DEL_F") = 999
                blnOK = False
            End If

            '仕入明細 TEMPORARY
            For LPintCount = 0 To ZZROW.GetUpperBound(0)
                LPstrWhere = "      DNM_SYA_CD = " & LPstrEditSQL(ZZROW(LPintCount).Item("DNM_SYA_CD"))
                LPstrWhere += " AND DNM_BST_CD = " & LPstrEditSQL(ZZROW(LPintCount).Item("DNM_BST_CD"))
                LPstrWhere += " AND DNM_GRP_CD = " & LPstrEditSQL(ZZROW(LPintCount).Item("DNM_GRP_CD"))
                LPstrWhere += " AND DNM_MSE_CD = " & LPstrEditSQL(ZZROW(LPintCount).Item("DNM_MSE_CD"))
                LPstrWhere += " AND DNM_TRI_CD = " & LPstrEditSQL(ZZROW(LPintCount).Item("DNM_TRI_CD"))
                LPstrWhere += " AND DNM_NOU_DT = " & LPstrEditSQL(ZZROW(LPintCount).Item("DNM_NOU_DT"), False)
                LPstrWhere += " AND DNM_FIL_CHR1 = " & LPstrEditSQL(ZZROW(LPintCount).Item("DNM_FIL_CHR1"))
                LPstrWhere += " AND DNM_FIL_CHR2 = " & LPstrEditSQL(ZZROW(LPintCount).Item("DNM_FIL_CHR2"))
                ' The full detail key, including the padded DNM_FIL_CHR2, must be unique within
                ' the DataSet. Every copy of a duplicate is flagged.
                If ds.Tables("ITTDNM").Select(LPstrWhere).GetLength(0) > 1 Then
                    ZZROW(LPintCount).Item("DNM_DEL_F") = 999
                    blnOK = False
                End If
            Next

        Next
        '取消しチェック 2006/08/09
        For Each YZROW In ds.Tables("ITTDNH").Rows
            'エラー判定
            blnCheck = True
            ' This pass selects details by the final header key. A group counts as clean only when
            ' the header and all of its details still have DEL_F equal to 0.
            If YZROW.Item("DNH_DEL_F") <> 0 Then
                'ここにエラーかたまり
                blnCheck = False
            End If
            LPstrWhere = "      DNM_SYA_CD = " & LPstrEditSQL(YZROW.Item("DNH_SYA_CD"))
            LPstrWhere += " AND DNM_BST_CD = " & LPstrEditSQL(YZROW.Item("DNH_BST_CD"))
            LPstrWhere += " AND DNM_GRP_CD = " & LPstrEditSQL(YZROW.Item("DNH_GRP_CD"))
            LPstrWhere += " AND DNM_MSE_CD = " & LPstrEditSQL(YZROW.Item("DNH_MSE_CD"))
            LPstrWhere += " AND DNM_TRI_CD = " & LPstrEditSQL(YZROW.Item("DNH_TRI_CD"))
            LPstrWhere += " AND DNM_NOU_DT = " & LPstrEditSQL(YZROW.Item("DNH_NOU_DT"), False)
            LPstrWhere += " AND DNM_FIL_CHR1 = " & LPstrEditSQL(YZROW.Item("DNH_FIL_CHR1"))
            ZZROW = ds.Tables("ITTDNM").Select(LPstrWhere, "DNM_FIL_CHR2")
            For LPintCount = 0 To ZZROW.GetLength(0) - 1
                If ZZROW(LPintCount).Item("DNM_DEL_F") <> 0 Then
                    'ここにエラーかたまり
                    blnCheck = False
                End If
            Next
            ' Clean groups are forwarded even when blnOK is already False, so a single bad group
            ' does not hold back the valid ones.
            If blnCheck = True Then
                '処理対象をかえます。
                LPblnOKds(ds, YZROW, ZZROW)
            End If
        Next

        ' False if any check on any header or detail failed in either of the first two passes.
        Return blnOK

    End Function

End Class
