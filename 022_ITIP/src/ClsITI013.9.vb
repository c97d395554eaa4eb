' Validates an imported DataSet's header rows and detail rows, writes an error code into each
' rejected row's DEL_F column, and then prepares and forwards the rows that passed. Control makes
' three passes over the header table. The first pass resets the flags, checks required fields,
' dates and the TRI code against codes read from ITMTRI, and copies header keys onto the matching
' detail rows. The second pass looks for duplicates within the DataSet and against existing ITTKSH
' rows. The third pass fills derived columns and sign markers and hands each clean header, with
' its details, to LPblnOKds; it depends on the first pass having aligned the detail keys.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports ITZ99Z
Imports ITZP.ClsITZ09A
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E

Partial Public Class ClsITI013

#Region "DSの初期化"
    ''' <summary>
    ''' Changes ds in place: error codes, defaulted dates and codes, and sign markers. Every row is
    ''' still processed after a failure, and rows that passed are still forwarded.
    ''' </summary>
    Private Function LPblnCheck(ByRef ds As DataSet) As Boolean
        Dim strDateW As String
        Dim dr As DataRow
        Dim drKSM() As DataRow
        Dim lngCNT As Long
        Dim lngI As Integer
        Dim strSQLW As String
        Dim strWRK As String
        Dim blnCHK As Boolean = True
        Dim OKflag As Boolean '正常フラグ :2004.04.13

        Dim objClsITZ09E As ITZP.ClsITZ09E
        Dim rowsKSH_SYA_CD() As DataRow
        Dim aryTRI_TRI_CD() As Object  '編集後TRI在線コード(配列)
        Dim TRIMAXROWS As Integer

        '削除チェック
        objClsITZ09E = ITZ99Z.p_ITZ09E
        ' When the lookup returns True, the first returned row's VALUE goes through Val, so a
        ' non-numeric value yields 0; if the lookup fails, TRIMAXROWS stays 0.
        If objClsITZ09E.GetConfInfo("OPTION", "MAXROWS", objClsITZ09E.p_dsSubConf.Tables(0), rowsKSH_SYA_CD) = True Then
            TRIMAXROWS = Val(rowsKSH_SYA_CD(0)("VALUE"))
        End If
        objClsITZ09E = Nothing

        '在線コードを取得
        strSQLW = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbCrLf
        strSQLW = strSQLW & "FROM  ITMTRI" & vbCrLf
        ' Only undeleted rows for the current chain code are read. Single quotes in the chain code
        ' are doubled so that the SQL literal stays well formed.
        strSQLW = strSQLW & "WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQLW = strSQLW & "AND   TRI_DEL_F = 0" & vbCrLf
        ' Slot 0 holds a placeholder and codes start at index 1, so the membership loop starts at
        ' 1. If no rows come back, UBound is 0 and that loop never runs.
        ReDim aryTRI_TRI_CD(0)
        aryTRI_TRI_CD(0) = New Object
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQLW) = True Then
                Do While .p_oleRdr.Read
                    lngI = lngI + 1
                    ReDim Preserve aryTRI_TRI_CD(lngI)
                    aryTRI_TRI_CD(lngI) = New Object
                    aryTRI_TRI_CD(lngI) = .GetString(.p_oleRdr, cPOS00)
                Loop
            End If
            .p_oleRdr.Close()
        End With
        lngCNT = 0

        ' First pass. Several checks below write to the same KSH_DEL_F, so a row that fails more
        ' than one keeps the code of the last failing check; a blank KSH_BST_CD together with a
        ' null KSH_NOU_DT leaves 907.
        For Each dr In ds.Tables(c_STRITTKSH).Rows
            dr("KSH_DEL_F") = 0
            '検索キーの生成

            strSQLW = "      KSM_SYA_CD = " & LPstrEditSQL(dr("KSH_SYA_CD"), True)
            strSQLW = strSQLW & " AND KSM_BST_CD = " & LPstrEditSQL(dr("KSH_BST_CD"), True)
            strSQLW = strSQLW & " AND KSM_MSE_CD = " & LPstrEditSQL(dr("KSH_MSE_CD"), True)
            strSQLW = strSQLW & " AND KSM_TRI_CD = " & LPstrEditSQL(dr("KSH_TRI_CD"), True)
            strSQLW = strSQLW & " AND KSM_SEI_CD = " & LPstrEditSQL(dr("KSH_SEI_CD"), True)
            strSQLW = strSQLW & " AND KSM_NOU_DT = " & LPstrEditSQL(dr("KSH_NOU_DT"))
            strSQLW = strSQLW & " AND KSM_DEN_NO = " & LPstrEditSQL(dr("KSH_DEN_NO"), True)
            strSQLW = strSQLW & " AND KSM_REN_NO = " & LPstrEditSQL(dr("KSH_REN_NO"), True)
            strSQLW = strSQLW & " AND KSM_DAT_KBN = " & LPstrEditSQL(dr("KSH_DAT_KBN"), True)

            ' Details are matched on the header's nine key values as read, ordered by line number.
            ' This happens before a blank KSH_SYA_CD is defaulted, so such a header matches
            ' details whose SYA code is also blank.
            drKSM = ds.Tables(c_STRITTKSM).Select(strSQLW, "KSM_GYO_NO")
            ' Only a non-blank TRI code is looked up; a blank one is caught later by the
            ' required-field check. The flag is set to c_DEL_TRKERR first and cleared on the first
            ' matching code.
            If Trim(dr("KSH_TRI_CD") & String.Empty) <> String.Empty Then  '2004.09.16
                dr("KSH_DEL_F") = c_DEL_TRKERR

                For lngI = 1 To UBound(aryTRI_TRI_CD)
                    If dr("KSH_TRI_CD") = aryTRI_TRI_CD(lngI) Then
                        dr("KSH_DEL_F") = 0
                        Exit For
                    End If
                Next

                If dr("KSH_DEL_F") = c_DEL_TRKERR Then
                    blnCHK = False
                End If

            End If
            ' A header with no matching detail rows is rejected.
            If drKSM.GetLength(0) = 0 Then
                dr("KSH_DEL_F") = c_DEL_EDTERR
                blnCHK = False
            End If

            If Trim(dr("KSH_SYA_CD") & String.Empty) <> String.Empty Then
                If dr("KSH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    dr("KSH_DEL_F") = c_DEL_KSHSYAERR
                    blnCHK = False
                End If
            End If

            ' A blank SYA code takes the current chain code, so the next check fails only when the
            ' chain code itself is blank.
            If Trim(dr("KSH_SYA_CD") & String.Empty) = String.Empty Then
                dr("KSH_SYA_CD") = ITZ99Z.p_strChainCD
            End If
            If Trim(dr("KSH_SYA_CD") & String.Empty) = String.Empty Then
                dr("KSH_DEL_F") = c_DEL_SYAERR
                blnCHK = False
            End If

            If Trim(dr("KSH_BST_CD") & String.Empty) = String.Empty Then
                dr("KSH_DEL_F") = c_DEL_BSTERR
                blnCHK = False
            End If

            If Trim(dr("KSH_TRI_CD") & String.Empty) = String.Empty Then
                dr("KSH_DEL_F") = c_DEL_TRIERR
                blnCHK = False
            End If

            If Trim(dr("KSH_SEI_CD") & String.Empty) = String.Empty Then
                dr("KSH_DEL_F") = c_DEL_SEIERR
                blnCHK = False
            End If

            ' The literal codes separate a missing date (907) from a value that does not form a
            ' valid date (908).
            If IsDBNull(dr("KSH_NOU_DT")) = True Then
                dr("KSH_DEL_F") = 907
                blnCHK = False
            Else
                ' The "000000" format left-pads a numeric value to six digits, so 40416 becomes
                ' "040416", before EditDateSrash builds the string that IsDate tests.
                strDateW = ITZ99Z.p_ITZ09B.EditDateSrash(Format(dr("KSH_NOU_DT"), "000000"))
                If IsDate(strDateW) = False Then
                    dr("KSH_DEL_F") = 908
                    blnCHK = False
                End If
            End If

            If Trim(dr("KSH_DEN_NO") & String.Empty) = String.Empty Then
                dr("KSH_DEL_F") = c_DEL_DENERR
                blnCHK = False
            End If
            '3/16 Add Start.
            If IsDBNull(dr("KSH_DAT_DT")) = True Then
                ' A missing KSH_DAT_DT is filled with today's date as an eight-character yyyyMMdd
                ' string instead of being rejected. Only a value that is present but invalid
                ' fails.
                strDateW = Format(System.DateTime.Today, "yyyyMMdd")
                dr("KSH_DAT_DT") = strDateW
            Else
                strDateW = ITZ99Z.p_ITZ09B.EditDateSrash(Format(dr("KSH_DAT_DT"), "000000"))
                If IsDate(strDateW) = False Then
                    dr("KSH_DEL_F") = c_DEL_DATERR
                    blnCHK = False
                Else
                End If
            End If
            'Add End
            If IsDBNull(dr("KSH_HAT_DT")) = True Then
                ' KSH_HAT_DT is defaulted and checked the same way, failing with c_DEL_HATERR.
                strDateW = Format(System.DateTime.Today, "yyyyMMdd")
                dr("KSH_HAT_DT") = strDateW
            Else
                strDateW = ITZ99Z.p_ITZ09B.EditDateSrash(Format(dr("KSH_HAT_DT"), "000000"))
                If IsDate(strDateW) = False Then
                    dr("KSH_DEL_F") = c_DEL_HATERR
                    blnCHK = False
                Else
                End If
            End If

            ' Each matched detail's flag is reset and checked again. With no matches,
            ' GetUpperBound is -1 and the loop is skipped.
            For lngI = 0 To drKSM.GetUpperBound(0)
                drKSM(lngI)("KSM_DEL_F") = 0

                If Trim(drKSM(lngI)("KSM_GYO_NO") & String.Empty) = String.Empty Then
                    drKSM(lngI)("KSM_DEL_F") = c_DEL_GYOERR
                    blnCHK = False
                End If

                If Trim(drKSM(lngI)("KSM_SHO_CD") & String.Empty) = String.Empty Then
                    drKSM(lngI)("KSM_DEL_F") = c_DEL_SHOERR
                    blnCHK = False
                End If
                ' Copying the header keys, including a defaulted SYA code, lets the third pass
                ' find these details by the header's final key values.
                drKSM(lngI)("KSM_SYA_CD") = dr("KSH_SYA_CD")
                drKSM(lngI)("KSM_BST_CD") = dr("KSH_BST_CD")
                drKSM(lngI)("KSM_MSE_CD") = dr("KSH_MSE_CD")
                drKSM(lngI)("KSM_TRI_CD") = dr("KSH_TRI_CD")
                drKSM(lngI)("KSM_SEI_CD") = dr("KSH_SEI_CD")
                drKSM(lngI)("KSM_NOU_DT") = dr("KSH_NOU_DT")
                drKSM(lngI)("KSM_DEN_NO") = dr("KSH_DEN_NO")
                drKSM(lngI)("KSM_REN_NO") = dr("KSH_REN_NO")
                ' Line numbers are normalised to two characters: "5" becomes "05", "123" becomes
                ' "23", and a blank becomes "00", after the blank check above has already flagged
                ' it.
                drKSM(lngI)("KSM_GYO_NO") = Right("00" & drKSM(lngI)("KSM_GYO_NO"), 2)

            Next
        Next

        ' Second pass. Details here are selected only by a KSM_ADD_KBN equal to the header's
        ' KSH_ADD_KBN, so the detail duplicate check covers every detail sharing that value.
        For Each dr In ds.Tables(c_STRITTKSH).Rows
            strSQLW = "KSM_ADD_KBN = " & LPstrEditSQL(dr("KSH_ADD_KBN"), True)
            drKSM = ds.Tables(c_STRITTKSM).Select(strSQLW, "KSM_GYO_NO")
            strSQLW = "      KSH_SYA_CD = " & LPstrEditSQL(dr("KSH_SYA_CD"), True)
            strSQLW = strSQLW & " AND KSH_BST_CD = " & LPstrEditSQL(dr("KSH_BST_CD"), True)
            strSQLW = strSQLW & " AND KSH_MSE_CD = " & LPstrEditSQL(dr("KSH_MSE_CD"), True)
            strSQLW = strSQLW & " AND KSH_TRI_CD = " & LPstrEditSQL(dr("KSH_TRI_CD"), True)
            strSQLW = strSQLW & " AND KSH_SEI_CD = " & LPstrEditSQL(dr("KSH_SEI_CD"), True)
            strSQLW = strSQLW & " AND KSH_NOU_DT = " & LPstrEditSQL(dr("KSH_NOU_DT"))
            strSQLW = strSQLW & " AND KSH_DEN_NO = " & LPstrEditSQL(dr("KSH_DEN_NO"), True)
            ' DAT_KBN is held separately so that the database counts below use the key without it.
            strWRK = " AND KSH_DAT_KBN = " & LPstrEditSQL(dr("KSH_DAT_KBN"), True)

            ' Two or more headers in the DataSet with the same key and DAT_KBN count as a
            ' duplicate; KSH_REN_NO is not part of this key.
            If ds.Tables(c_STRITTKSH).Select(strSQLW & strWRK).GetLength(0) > 1 Then
                dr("KSH_DEL_F") = c_DEL_RENERR
                blnCHK = False
            End If

            ' A c_STR2ND header needs an existing header with the same key, either in ITTKSH or as
            ' a DAT_KBN 71 row in this DataSet; otherwise it gets c_DEL_HASEQERR.
            If dr("KSH_DAT_KBN") = c_STR2ND Then

                ' The key string begins with spaces, which separate WHERE from the first
                ' condition. The DataSet column names serve directly as ITTKSH column names.
                strSQLW = "SELECT COUNT(*) FROM ITTKSH WHERE" & strSQLW
                With ITZ99Z.p_ITZ09D
                    .OpenReader(.p_oleRdr, strSQLW)
                    .p_oleRdr.Read()
                    lngCNT = .p_oleRdr(cPOS00)
                    .p_oleRdr.Close()
                End With

                If lngCNT = 0 Then

                    strSQLW = "      KSH_SYA_CD = " & LPstrEditSQL(dr("KSH_SYA_CD"), True)
                    strSQLW = strSQLW & " AND KSH_BST_CD = " & LPstrEditSQL(dr("KSH_BST_CD"), True)
                    strSQLW = strSQLW & " AND KSH_MSE_CD = " & LPstrEditSQL(dr("KSH_MSE_CD"), True)
                    strSQLW = strSQLW & " AND KSH_TRI_CD = " & LPstrEditSQL(dr("KSH_TRI_CD"), True)
                    strSQLW = strSQLW & " AND KSH_SEI_CD = " & LPstrEditSQL(dr("KSH_SEI_CD"), True)
                    strSQLW = strSQLW & " AND KSH_NOU_DT = " & LPstrEditSQL(dr("KSH_NOU_DT"))
                    strSQLW = strSQLW & " AND KSH_DEN_NO = " & LPstrEditSQL(dr("KSH_DEN_NO"), True)
                    strSQLW = strSQLW & " AND KSH_DAT_KBN = 71"

                    If ds.Tables(c_STRITTKSH).Select(strSQLW).GetLength(0) = 0 Then
                        dr("KSH_DEL_F") = c_DEL_HASEQERR
                        blnCHK = False
                    End If
                End If

            Else
                strSQLW = "SELECT COUNT(*) FROM ITTKSH WHERE" & strSQLW  '2004.04.22
                With ITZ99Z.p_ITZ09D
                    .OpenReader(.p_oleRdr, strSQLW)
                    .p_oleRdr.Read()
                    lngCNT = .p_oleRdr(cPOS00)
                    .p_oleRdr.Close()
                End With
                ' Any other DAT_KBN is rejected when ITTKSH already holds a header with the same
                ' key, whatever that row's DAT_KBN.
                If lngCNT > 0 Then
                    dr("KSH_DEL_F") = c_DEL_RENSEQ1ERR
                    blnCHK = False
                End If
            End If

            For lngI = 0 To drKSM.GetUpperBound(0)

                'DELIVERY番号
                strSQLW = "      KSM_SYA_CD = " & LPstrEditSQL(drKSM(lngI)("KSM_SYA_CD"), True)
                strSQLW = strSQLW & " AND KSM_BST_CD = " & LPstrEditSQL(drKSM(lngI)("KSM_BST_CD"), True)
                strSQLW = strSQLW & " AND KSM_MSE_CD = " & LPstrEditSQL(drKSM(lngI)("KSM_MSE_CD"), True)
                strSQLW = strSQLW & " AND KSM_TRI_CD = " & LPstrEditSQL(drKSM(lngI)("KSM_TRI_CD"), True)
                strSQLW = strSQLW & " AND KSM_SEI_CD = " & LPstrEditSQL(drKSM(lngI)("KSM_SEI_CD"), True)
                strSQLW = strSQLW & " AND KSM_NOU_DT = " & LPstrEditSQL(drKSM(lngI)("KSM_NOU_DT"))
                strSQLW = strSQLW & " AND KSM_DEN_NO = " & LPstrEditSQL(drKSM(lngI)("KSM_DEN_NO"), True)
                strSQLW = strSQLW & " AND KSM_GYO_NO = " & LPstrEditSQL(drKSM(lngI)("KSM_GYO_NO"))
                strSQLW = strSQLW & " AND KSM_REN_NO = " & LPstrEditSQL(drKSM(lngI)("KSM_REN_NO"), True)
                strSQLW = strSQLW & " AND KSM_DAT_KBN = " & LPstrEditSQL(drKSM(lngI)("KSM_DAT_KBN"), True)   'Add 2004/05/09


                ' A detail whose full key, including line number and DAT_KBN, occurs more than
                ' once is flagged only when its DAT_KBN is c_STR1ST.
                If ds.Tables(c_STRITTKSM).Select(strSQLW).GetLength(0) > 1 Then
                    If drKSM(lngI)("KSM_DAT_KBN") = c_STR1ST Then
                        drKSM(lngI)("KSM_DEL_F") = c_DEL_RENERR
                        blnCHK = False
                    End If
                End If
            Next
        Next

        ' Third pass. It runs for every header even when blnCHK is already False.
        For Each dr In ds.Tables(c_STRITTKSH).Rows
            OKflag = True

            If dr("KSH_DEL_F") <> 0 Then
                OKflag = False
            End If

            '変換後コードへ
            dr("KSH_FIL_CHR2") = dr("KSH_NNS_CD")
            dr("KSH_FIL_CHR3") = dr("KSH_NOS_NM")

            If Trim(dr("KSH_NNS_CD") & String.Empty) = "" Then
                dr("KSH_NNS_CD") = dr("KSH_SEI_CD")
            End If
            If Trim(dr("KSH_NOS_NM") & String.Empty) = "" Then
                dr("KSH_NOS_NM") = dr("KSH_MSE_NM")
            End If

            ' A zero amount is marked "+".
            If dr("KSH_NGK_GOU") < 0 Then
                dr("KSH_FIL_CHR4") = "-"
            Else
                dr("KSH_FIL_CHR4") = "+"
            End If

            strSQLW = "      KSM_SYA_CD = " & LPstrEditSQL(dr("KSH_SYA_CD"), True)
            strSQLW = strSQLW & " AND KSM_BST_CD = " & LPstrEditSQL(dr("KSH_BST_CD"), True)
            strSQLW = strSQLW & " AND KSM_MSE_CD = " & LPstrEditSQL(dr("KSH_MSE_CD"), True)
            strSQLW = strSQLW & " AND KSM_TRI_CD = " & LPstrEditSQL(dr("KSH_TRI_CD"), True)
            strSQLW = strSQLW & " AND KSM_SEI_CD = " & LPstrEditSQL(dr("KSH_SEI_CD"), True)
            strSQLW = strSQLW & " AND KSM_NOU_DT = " & LPstrEditSQL(dr("KSH_NOU_DT"))
            strSQLW = strSQLW & " AND KSM_DEN_NO = " & LPstrEditSQL(dr("KSH_DEN_NO"), True)
            strSQLW = strSQLW & " AND KSM_REN_NO = " & LPstrEditSQL(dr("KSH_REN_NO"), True)
            strSQLW = strSQLW & " AND KSM_DAT_KBN = " & LPstrEditSQL(dr("KSH_DAT_KBN"), True)   'Add 2004/05/09

            ' Details are selected again by the header key, which now matches because the first
            ' pass copied the header keys onto them.
            drKSM = ds.Tables(c_STRITTKSM).Select(strSQLW, "KSM_GYO_NO")

            For lngI = 0 To drKSM.GetLength(0) - 1

                If drKSM(lngI)("KSM_DEL_F") <> 0 Then
                    OKflag = False
                End If

                ' A negative KSM_SU flips the sign of KSM_JTN_SU, not of KSM_SU. For example,
                ' KSM_SU -2 with KSM_JTN_SU -100 gives 100 and the marker "-".
                If drKSM(lngI)("KSM_SU") < 0 Then
                    drKSM(lngI)("KSM_JTN_SU") = drKSM(lngI)("KSM_JTN_SU") * -1
                    drKSM(lngI)("KSM_FIL_CHR1") = "-"
                Else
                    drKSM(lngI)("KSM_FIL_CHR1") = "+"
                End If

                If drKSM(lngI)("KSM_NSK_GAK") < 0 Then
                    drKSM(lngI)("KSM_FIL_CHR2") = "-"
                Else
                    drKSM(lngI)("KSM_FIL_CHR2") = "+"
                End If

            Next

            ' A header is forwarded with its details only when its own flag and every detail flag
            ' are zero.
            If OKflag Then
                LPblnOKds(ds, dr, drKSM)
            End If

        Next

        ' True only if no row failed any check in any pass.
        Return blnCHK

    End Function
#End Region

End Class
