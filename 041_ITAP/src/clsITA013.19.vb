' Flattens delivery slip data into one output row per detail line. For every header row in dt it
' picks the matching detail rows from dtt, sorted by line number, and appends a row to the first
' table of ds that combines header fields with that line's fields. LP_blnDataSet shapes each row
' according to ITZ99Z.p_intChainMod, while LP_blnDataSet_V2 writes one fixed layout with no mode
' branching. Both take the receive date from strReceive and build the detail filter with
' LPstrEditSQL. Both show message 10 and return False when the call added no rows, so callers must
' check the result before using ds.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports ITOP.clsITO00A.OP_SetDate
Imports ITOP.clsITO00A.OP_SqlKey
Imports ITOP.clsITO00A.OP_IOFile

Partial Public Class ClsITA013

    '----------------------------------------------------------------------
    '   処理       ：出力データをセット（送品CSVデータ）
    '   説明       ：
    '   備考       ：
    ' ----------------------------------------------------------------------
    Public Function LP_blnDataSet(ByRef ds As DataSet, _
                                  ByRef dt As DataTable, _
                                  ByRef dtt As DataTable) As Boolean

        ' Header rows are read from dt, detail rows from dtt, and output rows go to ds.Tables(0).
        ' None of the three parameters is reassigned, so ByRef does not change the caller's
        ' references. The result is True as soon as at least one detail line has been written.
        Dim dr As DataRow    '伝票データテーブルのデータロウクラス
        Dim drs() As DataRow    '納品明細テーブルのデータロウクラス

        Dim mstrWHERE As String
        Dim lngLp As Integer
        Dim intCnt As Integer = 0 'データ件数カウント

        Dim drout As DataRow    '出力データテーブルのデータロウクラス

        For Each dr In dt.Rows

            ' The filter joins a header to its details on seven key columns. The delivery date is
            ' the only key passed to LPstrEditSQL with False as its second argument; every other
            ' key passes True.
            mstrWHERE = "      DNM_SYA_CD = " & LPstrEditSQL(dr.Item("DNH_SYA_CD"), True, False, "") & _
                       " AND DNM_BST_CD = " & LPstrEditSQL(dr.Item("DNH_BST_CD"), True, False, "") & _
                       " AND DNM_GRP_CD = " & LPstrEditSQL(dr.Item("DNH_GRP_CD"), True, False, "") & _
                       " AND DNM_MSE_CD = " & LPstrEditSQL(dr.Item("DNH_MSE_CD"), True, False, "") & _
                       " AND DNM_TRI_CD = " & LPstrEditSQL(dr.Item("DNH_TRI_CD"), True, False, "") & _
                       " AND DNM_NOU_DT = " & LPstrEditSQL(dr.Item("DNH_NOU_DT"), False, False, "") & _
                       " AND DNM_DEN_NO = " & LPstrEditSQL(dr.Item("DNH_DEN_NO"), True, False, "")

            ' Sorting by DNM_GYO_NO keeps output lines in line-number order within each slip. When
            ' no detail matches, Select returns an empty array whose upper bound is -1, so the
            ' inner loop is skipped and that header adds no row and no count.
            drs = dtt.Select(mstrWHERE, "DNM_GYO_NO")

            For lngLp = 0 To drs.GetUpperBound(0)

                ' Each matched detail line becomes its own output row, so header values such as
                ' the slip number and store are repeated on every line of the same slip.
                drout = ds.Tables(0).NewRow()

                drout.Item("RA032_RCV_DT") = strReceive
                drout.Item("RA032_TRI_CD") = dr.Item("DNH_TRI_CD")

                ' Modes 6 and 8 keep only the first name part. Every other mode joins the three
                ' parts with single spaces, so "A", "B" and "C" give "A B C".
                Select Case ITZ99Z.p_intChainMod
                    Case 6
                        drout.Item("RA032_TRI_NM") = dr.Item("DNH_TRI_NM1")
                    Case 8
                        drout.Item("RA032_TRI_NM") = dr.Item("DNH_TRI_NM1")
                    Case Else
                        drout.Item("RA032_TRI_NM") = dr.Item("DNH_TRI_NM1") & " " & dr.Item("DNH_TRI_NM2") & " " & dr.Item("DNH_TRI_NM3")
                End Select

                drout.Item("RA032_SYA_CD") = dr.Item("DNH_SYA_CD")
                drout.Item("RA032_SYA_NM") = dr.Item("DNH_SYA_NM")
                drout.Item("RA032_DEN_JH") = String.Empty

                ' A null date becomes an empty string instead of being passed to CStr; otherwise
                ' the stored value is reformatted by EditDateSrash. The order date below follows
                ' the same rule.
                If IsDBNull(dr.Item("DNH_NOU_DT")) Then
                    drout.Item("RA032_NOU_DT") = String.Empty
                Else
                    drout.Item("RA032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(dr.Item("DNH_NOU_DT"))) & String.Empty
                End If

                If IsDBNull(dr.Item("DNH_HAT_DT")) Then
                    drout.Item("RA032_HAT_DT") = String.Empty
                Else
                    drout.Item("RA032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(dr.Item("DNH_HAT_DT"))) & String.Empty
                End If

                ' Mode 3 keeps only the last three characters of the store code, so "00123"
                ' becomes "123". A code shorter than three characters is kept whole because Right
                ' never pads.
                Select Case ITZ99Z.p_intChainMod
                    Case 3 'Mod Start 2017/08/29
                        drout.Item("RA032_MSE_CD") = Right(dr.Item("DNH_MSE_CD"), 3)
                    Case Else
                        drout.Item("RA032_MSE_CD") = dr.Item("DNH_MSE_CD")
                End Select
                drout.Item("RA032_BIN") = String.Empty
                drout.Item("RA032_MSE_NM") = dr.Item("DNH_MSE_NM")
                drout.Item("RA032_DEN_KBN") = dr.Item("DNH_DEN_KBN")

                ' The class code is filled only in mode 8; every other mode writes an empty
                ' string.
                Select Case ITZ99Z.p_intChainMod
                    Case 8
                        drout.Item("RA032_BUN_CD") = dr.Item("DNH_BUN_CD")
                    Case Else
                        drout.Item("RA032_BUN_CD") = String.Empty
                End Select

                ' Mode 3 likewise trims the slip number to its last seven characters, so
                ' "0001234567" becomes "1234567".
                Select Case ITZ99Z.p_intChainMod
                    Case 3 'Mod Start 2017/08/29
                        drout.Item("RA032_DEN_NO") = Right(dr.Item("DNH_DEN_NO"), 7)
                    Case Else
                        drout.Item("RA032_DEN_NO") = dr.Item("DNH_DEN_NO")
                End Select
                drout.Item("RA032_GYO_NO") = drs(lngLp).Item("DNM_GYO_NO")
                drout.Item("RA032_JAN_CD") = drs(lngLp).Item("DNM_JAN_CD")
                drout.Item("RA032_SHO_CD") = drs(lngLp).Item("DNM_SHO_CD")
                drout.Item("RA032_SHO_NM") = drs(lngLp).Item("DNM_SHO_NM")
                drout.Item("RA032_SHO_KKK") = drs(lngLp).Item("DNM_SHO_KKK")
                drout.Item("RA032_SHO_IRO") = drs(lngLp).Item("DNM_SHO_IRO")
                drout.Item("RA032_SHO_SIZ") = drs(lngLp).Item("DNM_SHO_SIZ")
                drout.Item("RA032_IRISU") = drs(lngLp).Item("DNM_IRISU")
                drout.Item("RA032_TANI") = drs(lngLp).Item("DNM_TANI")
                drout.Item("RA032_SU") = drs(lngLp).Item("DNM_SU")
                drout.Item("RA032_GEN_TAN") = drs(lngLp).Item("DNM_GEN_TAN")
                drout.Item("RA032_GEN_GAK") = drs(lngLp).Item("DNM_GEN_GAK")
                ' The main/sub class is always written as 0 in this method.
                drout.Item("RA032_SHU_KBN") = 0 '2コスト改行による主副区分追加 2018.02.23

                ' These are the mode-specific columns. A column that a mode does not assign keeps
                ' whatever NewRow gave it, so modes 6, 7, 8 and 9 leave some of HSH_CD, SHO_HIN
                ' and YOBI1 to YOBI3 unset, while mode 3 and the default case blank them
                ' explicitly. Mode 8 overwrites RA032_GYO_NO with DNM_FIL_CHR2, and mode 7
                ' overwrites RA032_BIN with DNH_BIN. Those overrides take effect only because this
                ' block runs after the generic assignments.
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        drout.Item("RA032_HSH_CD") = drs(lngLp).Item("DNM_HSH_CD")
                        drout.Item("RA032_SHO_HIN") = drs(lngLp).Item("DNM_FIL_NUM1")
                        drout.Item("RA032_YOBI1") = dr.Item("DNH_GRP_CD")
                        drout.Item("RA032_YOBI2") = dr.Item("DNH_FIL_CHR1")
                        drout.Item("RA032_YOBI3") = drs(lngLp).Item("DNM_TEI_HTN")
                    Case 3
                        drout.Item("RA032_TA_KBN") = dr.Item("DNH_FIL_CHR4")
                        drout.Item("RA032_HTN_SU") = drs(lngLp).Item("DNM_HTN_SU")
                        drout.Item("RA032_HSH_CD") = String.Empty
                        drout.Item("RA032_SHO_HIN") = String.Empty
                        drout.Item("RA032_YOBI1") = String.Empty
                        drout.Item("RA032_YOBI2") = String.Empty
                        drout.Item("RA032_YOBI3") = String.Empty
                    Case 6
                        drout.Item("RA032_YOBI1") = dr.Item("DNH_TRI_NM3")
                        drout.Item("RA032_YOBI2") = dr.Item("DNH_GRP_NM")
                        drout.Item("RA032_HTN_SU") = drs(lngLp).Item("DNM_HTN_SU")
                        drout.Item("RA032_FIL_NUM1") = drs(lngLp).Item("DNM_OPT_TAN")
                        drout.Item("RA032_FIL_NUM2") = drs(lngLp).Item("DNM_FIL_NUM1")
                    Case 8
                        drout.Item("RA032_YOBI2") = dr.Item("DNH_FIL_CHR5")
                        drout.Item("RA032_FIL_CHR1") = dr.Item("DNH_FIL_CHR1")
                        drout.Item("RA032_URI_KBN") = dr.Item("DNH_URI_KBN")
                        drout.Item("RA032_GYO_NO") = drs(lngLp).Item("DNM_FIL_CHR2")
                        drout.Item("RA032_HTN_SU") = drs(lngLp).Item("DNM_HTN_SU")
                        drout.Item("RA032_BAI_TAN") = drs(lngLp).Item("DNM_BAI_TAN")
                        drout.Item("RA032_BAI_GAK") = drs(lngLp).Item("DNM_BAI_GAK")
                    Case 7
                        drout.Item("RA032_BIN") = dr.Item("DNH_BIN")
                        drout.Item("RA032_URI_KBN") = dr.Item("DNH_FIL_CHR1")
                        drout.Item("RA032_DAT_KBN") = dr.Item("DNH_DAT_KBN")
                    Case 9
                        drout.Item("RA032_HSH_CD") = drs(lngLp).Item("DNM_HSH_CD")
                        drout.Item("RA032_HTN_SU") = drs(lngLp).Item("DNM_HTN_SU")
                        drout.Item("RA032_YOBI1") = dr.Item("DNH_FIL_NUM5")

                    Case Else
                        drout.Item("RA032_HSH_CD") = String.Empty
                        drout.Item("RA032_SHO_HIN") = String.Empty
                        drout.Item("RA032_YOBI1") = String.Empty
                        drout.Item("RA032_YOBI2") = String.Empty
                        drout.Item("RA032_YOBI3") = String.Empty
                End Select

                ' Mode 9 passes the raw delete flag through, and the header flag takes precedence.
                ' A header flag of 0 with a detail flag of 2 gives 2; a header flag of 3 with a
                ' detail flag of 2 gives 3. Every other mode reduces the two flags to 1 when
                ' either is non-zero and to 0 otherwise.
                Select Case ITZ99Z.p_intChainMod
                    Case 9 'レイアウト変更に対するエラー区分処理対応 2017.01.16
                        If dr.Item("DNH_DEL_F") <> 0 Then
                            drout.Item("RA032_ERR_KBN") = dr.Item("DNH_DEL_F")
                        ElseIf drs(lngLp).Item("DNM_DEL_F") <> 0 Then
                            drout.Item("RA032_ERR_KBN") = drs(lngLp).Item("DNM_DEL_F")
                        Else
                            drout.Item("RA032_ERR_KBN") = 0
                        End If
                    Case Else
                        If dr.Item("DNH_DEL_F") <> 0 _
                            Or drs(lngLp).Item("DNM_DEL_F") <> 0 Then
                            drout.Item("RA032_ERR_KBN") = 1
                        Else
                            drout.Item("RA032_ERR_KBN") = 0
                        End If
                End Select

                '件数カウント
                intCnt = intCnt + 1

                ' The row is added only after every column is set. intCnt therefore always equals
                ' the number of rows this call has added to the table.
                ds.Tables(0).Rows.Add(drout)

            Next lngLp

        Next dr

        ' A zero count means that dt was empty or that no header had a matching detail line, so
        ' nothing was added. The message is shown here, and the caller only sees False.
        If intCnt = 0 Then
            '該当するデータがありません！
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")                                 '印刷中止
            LP_blnDataSet = False
        Else
            LP_blnDataSet = True
        End If


    End Function

    ''' <summary>
    ''' Uses the same join and loop as LP_blnDataSet but one fixed layout whatever the chain mode.
    ''' The company name comes from ITZ99Z.p_strChainNM instead of the header. Only the first name
    ''' part goes to RA032_TRI_NM, and the third part goes to RA032_TRI_NM2. DNM_FIL_CHR1 fills
    ''' RA032_SHO_KIKAKU. The store code and slip number are never trimmed.
    ''' </summary>
    Public Function LP_blnDataSet_V2(ByRef ds As DataSet, _
                                  ByRef dt As DataTable, _
                                  ByRef dtt As DataTable) As Boolean

        Dim dr As DataRow    '伝票データテーブルのデータロウクラス
        Dim drs() As DataRow    '納品明細テーブルのデータロウクラス

        Dim mstrWHERE As String
        Dim lngLp As Integer
        Dim intCnt As Integer = 0 'データ件数カウント

        Dim drout As DataRow    '出力データテーブルのデータロウクラス

        For Each dr In dt.Rows

            mstrWHERE = "      DNM_SYA_CD = " & LPstrEditSQL(dr.Item("DNH_SYA_CD"), True, False, "") & _
                       " AND DNM_BST_CD = " & LPstrEditSQL(dr.Item("DNH_BST_CD"), True, False, "") & _
                       " AND DNM_GRP_CD = " & LPstrEditSQL(dr.Item("DNH_GRP_CD"), True, False, "") & _
                       " AND DNM_MSE_CD = " & LPstrEditSQL(dr.Item("DNH_MSE_CD"), True, False, "") & _
                       " AND DNM_TRI_CD = " & LPstrEditSQL(dr.Item("DNH_TRI_CD"), True, False, "") & _
                       " AND DNM_NOU_DT = " & LPstrEditSQL(dr.Item("DNH_NOU_DT"), False, False, "") & _
                       " AND DNM_DEN_NO = " & LPstrEditSQL(dr.Item("DNH_DEN_NO"), True, False, "")

            ' As in LP_blnDataSet, an empty match array skips the inner loop, so headers without
            ' details produce nothing.
            drs = dtt.Select(mstrWHERE, "DNM_GYO_NO")

            For lngLp = 0 To drs.GetUpperBound(0)

                drout = ds.Tables(0).NewRow()

                drout.Item("RA032_RCV_DT") = strReceive                                  '受信年月日
                drout.Item("RA032_TRI_CD") = dr.Item("DNH_TRI_CD")                       '取引先CD　2009/10/28
                drout.Item("RA032_TRI_NM") = dr.Item("DNH_TRI_NM1")                      '取引先名　2009/10/28

                drout.Item("RA032_SYA_CD") = dr.Item("DNH_SYA_CD")                       '社内CD　2009/10/28
                drout.Item("RA032_SYA_NM") = ITZ99Z.p_strChainNM                         '社内名　2009/10/28
                drout.Item("RA032_DEN_JH") = String.Empty                                '伝票情報　2008/09/12

                If IsDBNull(dr.Item("DNH_NOU_DT")) Then
                    drout.Item("RA032_NOU_DT") = String.Empty
                Else
                    drout.Item("RA032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(dr.Item("DNH_NOU_DT"))) & String.Empty
                End If

                If IsDBNull(dr.Item("DNH_HAT_DT")) Then                                  '2015/02/17 追加
                    drout.Item("RA032_HAT_DT") = String.Empty
                Else
                    drout.Item("RA032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(dr.Item("DNH_HAT_DT"))) & String.Empty
                End If
                drout.Item("RA032_MSE_CD") = dr.Item("DNH_MSE_CD")
                ' This empty value is replaced a few lines below by DNH_BIN, so the header's value
                ' is what ends up in the row.
                drout.Item("RA032_BIN") = String.Empty                                   '店便名追加　2010/10/18
                drout.Item("RA032_MSE_NM") = dr.Item("DNH_MSE_NM")
                drout.Item("RA032_DEN_KBN") = dr.Item("DNH_DEN_KBN")
                drout.Item("RA032_BUN_CD") = String.Empty
                drout.Item("RA032_DEN_NO") = dr.Item("DNH_DEN_NO")
                drout.Item("RA032_TRI_NM2") = dr.Item("DNH_TRI_NM3")                     '取引先名(２)　2010/10/18

                drout.Item("RA032_DAT_KBN") = dr.Item("DNH_DAT_KBN")                     '初回・ＤＡＴ区分格納　2010/02/07
                drout.Item("RA032_URI_KBN") = dr.Item("DNH_URI_KBN")                     '売上区分格納　2010/02/07
                ' The order class is read from the header's DNH_FIL_NUM1 rather than from a
                ' dedicated column.
                drout.Item("RA032_HAT_KBN") = dr.Item("DNH_FIL_NUM1")                    '発注区分格納　2010/10/20

                drout.Item("RA032_BIN") = dr.Item("DNH_BIN")                             '便名箇所置き換え　2010/10/20

                drout.Item("RA032_GYO_NO") = drs(lngLp).Item("DNM_GYO_NO")
                drout.Item("RA032_JAN_CD") = drs(lngLp).Item("DNM_JAN_CD")
                drout.Item("RA032_SHO_CD") = drs(lngLp).Item("DNM_SHO_CD")
                drout.Item("RA032_HSH_CD") = drs(lngLp).Item("DNM_HSH_CD")
                drout.Item("RA032_SHO_NM") = drs(lngLp).Item("DNM_SHO_NM")
                drout.Item("RA032_SHO_KKK") = drs(lngLp).Item("DNM_SHO_KKK")
                ' SHO_HIN and YOBI1 to YOBI3 are always blank in this layout.
                drout.Item("RA032_SHO_HIN") = String.Empty
                drout.Item("RA032_SHO_IRO") = drs(lngLp).Item("DNM_SHO_IRO")
                drout.Item("RA032_SHO_SIZ") = drs(lngLp).Item("DNM_SHO_SIZ")

                drout.Item("RA032_IRISU") = drs(lngLp).Item("DNM_IRISU")
                drout.Item("RA032_TANI") = drs(lngLp).Item("DNM_TANI")
                drout.Item("RA032_SU") = drs(lngLp).Item("DNM_SU")
                drout.Item("RA032_GEN_TAN") = drs(lngLp).Item("DNM_GEN_TAN")
                drout.Item("RA032_GEN_GAK") = drs(lngLp).Item("DNM_GEN_GAK")
                drout.Item("RA032_SHO_KIKAKU") = drs(lngLp).Item("DNM_FIL_CHR1")

                drout.Item("RA032_YOBI1") = String.Empty
                drout.Item("RA032_YOBI2") = String.Empty
                drout.Item("RA032_YOBI3") = String.Empty

                drout.Item("RA032_SHU_KBN") = 0 '2コスト改行による主副区分追加 2018.02.23

                ' Unlike mode 9 of LP_blnDataSet, this method always reduces the two delete flags
                ' to 1 or 0. A header flag of 0 with a detail flag of 2 gives 1.
                If dr.Item("DNH_DEL_F") <> 0 _
                    Or drs(lngLp).Item("DNM_DEL_F") <> 0 Then
                    drout.Item("RA032_ERR_KBN") = 1
                Else
                    drout.Item("RA032_ERR_KBN") = 0
                End If

                '件数カウント
                intCnt = intCnt + 1

                ds.Tables(0).Rows.Add(drout)

            Next lngLp

        Next dr

        ' The same rule applies as in LP_blnDataSet: when no rows were added, message 10 is shown
        ' and the result is False.
        If intCnt = 0 Then
            '該当するデータがありません！
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")                                 '印刷中止
            LP_blnDataSet_V2 = False
        Else
            LP_blnDataSet_V2 = True
        End If


    End Function

End Class
