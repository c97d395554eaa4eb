' Reads an import stream line by line, works out each record's kind (FH, DH, HO, DM, MO, DT, FT)
' and fills the ITTDSH and ITTDSM tables of a DataSet. LPblnConvert drives the loop. LPblnConvData
' parses a line into a scratch row using the definition object for that kind, LPblnSetWork turns
' the accumulated scratch row into a found-or-new DSH row plus a new DSM row, and LPblnUpdWork
' copies trailer values onto rows already written. Rows are tied to their group by the DH counter
' stored in the ADD_KBN columns and by the FH/FT counter stored in the UPD_KBN columns. strFormat,
' aryCol, the identifier position fields and the objConf definitions are all read by LPblnConvert,
' so they must be set before it runs.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsPRISATRO053
    Inherits ClsITZ013

    '==========================================================================================
    '   クラス変数宣言
    '==========================================================================================
    '   領域クラス
    '------------------------------------------------------------------------------------------
    Private ITZ99Z As ITZP.ClsITZ99Z                       '   共通部品
    '------------------------------------------------------------------------------------------
    '   データ定義
    '------------------------------------------------------------------------------------------
    Public strFormat As String                              '   ファイルフォーマット種別
    ''' <summary>
    ''' 1-based start column of the record identifier in fixed-format lines; LPblnConvert subtracts
    ''' 1 before calling Substring.
    ''' </summary>
    Private intIdtPos As Integer                            '   識別区分開始位置
    ''' <summary>
    ''' Number of characters taken as the identifier; a fixed-format line shorter than intIdtPos - 1
    ''' + intIdtLen makes Substring throw.
    ''' </summary>
    Private intIdtLen As Integer                            '   識別区分文字長
    ''' <summary>
    ''' Record definitions, one per record kind; the Select Case in LPblnConvert picks which one
    ''' LPblnConvData uses to parse a line.
    ''' </summary>
    Private objConfFH As ClsITZ09H                          '   FH用CSV定義クラス
    Private objConfDH As ClsITZ09H                          '   DH用CSV定義クラス
    Private objConfHO As ClsITZ09H                          '   HO用CSV定義クラス
    Private objConfDM As ClsITZ09H                          '   DM用CSV定義クラス
    Private objConfMO As ClsITZ09H                          '   MO用CSV定義クラス
    Private objConfDT As ClsITZ09H                          '   DT用CSV定義クラス
    Private objConfFT As ClsITZ09H                          '   FT用CSV定義クラス
    ''' <summary>
    ''' Keyed by record kind code "FH" to "FT". Each entry supplies wk_Ident, the identifier
    ''' compared with a line, and wk_Usage, whose YES/NO value switches how that kind is handled.
    ''' All seven keys are read on entry to LPblnConvert.
    ''' </summary>
    Private aryCol As SortedList                            '   項目格納情報

    '==========================================================================================
    '   機能      :レコード部の項目を各データテーブルに振り分ける
    '------------------------------------------------------------------------------------------
    '   返り値    :TRUE=正常終了 FALSE=異常終了
    '------------------------------------------------------------------------------------------
    '   機能説明  :
    '   引数過程  :ARG1 - InputStream/
    '             :ARG2 - Dataset/
    '------------------------------------------------------------------------------------------
    '   備考      :
    '==========================================================================================
    Private Function LPblnConvert(ByRef rd As IO.StreamReader, _
                                  ByRef ds As DataSet) As Boolean
        Dim strRec As String = ""
        Dim strIdt As String = ""
        ' Identifier of the previous record, set at the end of each pass of the loop.
        Dim strFixedIdt As String = ""
        ' Count of lines read, used only in the invalid-identifier message.
        Dim lngLine As Long = 0
        ' File-group counter written into the UPD_KBN columns and matched later by FT records.
        Dim lngFD As Long = 0
        ' Count of DH records seen, written into the ADD_KBN columns and matched later by DT
        ' records.
        Dim lngD As Long = 0
        '
        '   各データテーブルに新規DataRowオブジェクトの作成指示
        '       (ds.Tables["TABLENAME"].DefaultView.AddNew()でも可)
        '------------------------------------------------------------------------------------------
        With aryCol
            ' Identifiers and usages are read once, before the loop, so changes to aryCol during
            ' the import have no effect.
            Dim strDSH_FH As String = CType(.Item("FH"), strRec).wk_Ident
            Dim strDSH_DH As String = CType(.Item("DH"), strRec).wk_Ident
            Dim strDSM_HO As String = CType(.Item("HO"), strRec).wk_Ident
            Dim strDSM_DM As String = CType(.Item("DM"), strRec).wk_Ident
            Dim strDSH_MO As String = CType(.Item("MO"), strRec).wk_Ident
            Dim strDSH_DT As String = CType(.Item("DT"), strRec).wk_Ident
            Dim strDSH_FT As String = CType(.Item("FT"), strRec).wk_Ident
            '
            Dim strFH_Usage As String = CType(.Item("FH"), strRec).wk_Usage.Trim
            Dim strDH_Usage As String = CType(.Item("DH"), strRec).wk_Usage.Trim
            Dim strHO_Usage As String = CType(.Item("HO"), strRec).wk_Usage.Trim
            Dim strDM_Usage As String = CType(.Item("DM"), strRec).wk_Usage.Trim
            Dim strMO_Usage As String = CType(.Item("MO"), strRec).wk_Usage.Trim
            Dim strDT_Usage As String = CType(.Item("DT"), strRec).wk_Usage.Trim
            Dim strFT_Usage As String = CType(.Item("FT"), strRec).wk_Usage.Trim
            '
            Dim DRdsh_FH As DataRow = ds.Tables("ITTDSHM").NewRow 'DataRow・・・DataRow作成（列数）
            Dim DRdsh_DT As DataRow = ds.Tables("ITTDSHM").NewRow
            Dim DRdsh_FT As DataRow = ds.Tables("ITTDSHM").NewRow
            ' Key columns are preset so the filter built in LPblnSetWork has values even if no FH
            ' or DH record fills them. DRdsh_FH is reused for every FH, DH, HO, DM and MO record,
            ' so a column that a later record does not rewrite keeps its earlier value.
            DRdsh_FH("DSH_SYA_CD") = String.Empty
            DRdsh_FH("DSH_BST_CD") = String.Empty
            DRdsh_FH("DSH_SEI_CD") = String.Empty
            DRdsh_FH("DSH_MSE_CD") = String.Empty
            DRdsh_FH("DSH_TRI_CD") = String.Empty
            DRdsh_FH("DSH_NOU_DT") = 0
            DRdsh_FH("DSH_DEN_NO") = String.Empty
            DRdsh_FH("DSH_REN_NO") = String.Empty
            '
            '   レコード部の取り込み
            '------------------------------------------------------------------------------------------
            While rd.Peek > -1
                strRec = rd.ReadLine
                ' A blank line ends the import: any later lines are ignored and the function still
                ' returns True.
                If strRec = String.Empty Then Exit While
                lngLine += + 1
                '
                '   取り込んだレコードをCSV定義に従い項目に分割
                '------------------------------------------------------------------------------------------
                If strFormat = "FIXED" Then
                    strIdt = strRec.Substring(intIdtPos - 1, intIdtLen)
                    If strIdt = strDSH_DT And strFixedIdt = String.Empty Then
                    End If
                    If strIdt = strDSH_DH And strFixedIdt = strDSH_DH Then
                    End If
                Else
                    ' In non-FIXED formats every line is handled as a DM record, unless an earlier
                    ' Case in the Select holds the same identifier value.
                    strIdt = strDSM_DM
                End If
                '
                Select Case strIdt
                    Case strDSH_FH                 ' FH
                        ' FH is parsed only when its usage is YES. lngFD is incremented after
                        ' parsing, so the details that follow are stamped with the new value: the
                        ' first FH moves lngFD from 0 to 1.
                        If String.Compare(strFH_Usage, "YES", True) = 0 Then
                            If LPblnConvData(strRec, objConfFH, DRdsh_FH) = False Then
                                Return False
                            End If
                            lngFD = lngFD + 1
                        End If
                    Case strDSH_DH                 ' DH
                        ' DH is parsed whatever its usage says. Incrementing lngD starts a new
                        ' group, which DT records later find through ADD_KBN.
                        If LPblnConvData(strRec, objConfDH, DRdsh_FH) = False Then
                            Return False
                        End If
                        lngD = lngD + 1
                    Case strDSM_HO                 ' HO
                        ' HO is parsed only when its usage is YES and changes no counters.
                        If String.Compare(strHO_Usage, "YES", True) <> 0 Then
                        ElseIf LPblnConvData(strRec, objConfHO, DRdsh_FH) = False Then
                            Return False
                        End If
                    Case strDSM_DM                 ' DM
                        ' DM is always parsed. When MO usage is NO, the DM line completes a detail
                        ' and is written at once; otherwise writing waits for the MO record.
                        If LPblnConvData(strRec, objConfDM, DRdsh_FH) = False Then
                            Return False
                        End If
                        If String.Compare(strMO_Usage, "NO", True) = 0 Then
                            If LPblnSetWork(DRdsh_FH, _
                                            ds.Tables("ITTDSH"), _
                                            ds.Tables("ITTDSM"), _
                                            lngD, _
                                            lngFD) = False Then
                                Return False
                            End If
                        End If
                    Case strDSH_MO                 ' MO
                        ' MO adds its fields to the same scratch row and then writes the
                        ' header/detail pair with the current counters.
                        If String.Compare(strMO_Usage, "YES", True) = 0 Then
                            If LPblnConvData(strRec, objConfMO, DRdsh_FH) = False Then
                                Return False
                            End If
                            If LPblnSetWork(DRdsh_FH, _
                                            ds.Tables("ITTDSH"), _
                                            ds.Tables("ITTDSM"), _
                                            lngD, _
                                            lngFD) = False Then
                                Return False
                            End If
                        End If
                    Case strDSH_DT                 ' DT
                        ' DT uses its own scratch row and updates every row whose ADD_KBN equals
                        ' the current lngD, that is, the rows written since the last DH.
                        If String.Compare(strDT_Usage, "YES", True) = 0 Then
                            If LPblnConvData(strRec, objConfDT, DRdsh_DT) = False Then
                                Return False
                            End If
                            If LPblnUpdWork(DRdsh_DT, _
                                            ds.Tables("ITTDSH"), _
                                            ds.Tables("ITTDSM"), _
                                            lngD, _
                                            True) = False Then
                                Return False
                            End If
                        End If
                    Case strDSH_FT                 ' FT
                        ' FT updates the rows whose UPD_KBN equals lngFD. When FH usage is NO,
                        ' lngFD moves forward here instead: details before the first FT carry 0,
                        ' that FT matches 0, and the next group carries 1.
                        If String.Compare(strFT_Usage, "YES", True) = 0 Then
                            If LPblnConvData(strRec, objConfFT, DRdsh_FT) = False Then
                                Return False
                            End If
                            If LPblnUpdWork(DRdsh_FT, _
                                            ds.Tables("ITTDSH"), _
                                            ds.Tables("ITTDSM"), _
                                            lngFD, _
                                            False) = False Then
                                Return False
                            Else
                                If String.Compare(strFH_Usage, "NO", True) = 0 Then
                                    lngFD += 1
                                End If
                            End If
                        End If
                    Case Else
                        '   レコード識別名の用途がYESであるレコードに付与された
                        '   レコード識別と一致しない場合
                        '------------------------------------------------------------------------------------------
                        Dim strMsg As String = "不正なレコード識別区分が設定されています。" & vbNewLine
                        strMsg += "レコード番号 = " & lngLine.ToString & vbNewLine
                        strMsg += "レコード識別 = " & strIdt
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMsg, Me.Text)
                        Return False
                End Select
                ' Remembered so the next pass can compare against the previous record's
                ' identifier.
                strFixedIdt = strIdt
            End While
        End With
        ' Reached when the stream is exhausted or a blank line is read.
        Return True
    End Function

    '==========================================================================================
    '   機能      :CSVファイルから読み込んだレコードをデータテーブルセットの項目に振り分ける
    '------------------------------------------------------------------------------------------
    '   返り値    :TRUE=正常終了 FALSE=異常終了
    '------------------------------------------------------------------------------------------
    '   機能説明  :
    '   引数過程  :ARG1 - Input-Stream/
    '             :ARG2 - Output-Dataset/
    '------------------------------------------------------------------------------------------
    '   備考      :
    '==========================================================================================
    Private Function LPblnConvData(ByVal strRec As String, ByRef ITZ09H As ClsITZ09H, ByRef dr As DataRow) As Boolean
        Dim blnRtn As Boolean = True            '   リターンVALUE

        ' FIXED lines are parsed by position with ConvData; any other format goes through
        ' ConvDataCSV. The definition object's result is returned unchanged.
        If strFormat = "FIXED" Then
            blnRtn = ITZ09H.ConvData(strRec, dr)
        Else
            blnRtn = ITZ09H.ConvDataCSV(strRec, dr)
        End If
        Return blnRtn
    End Function

    '==========================================================================================
    '   機能      :DSH,DSM作業ファイルのSET(DT,FT)
    '------------------------------------------------------------------------------------------
    '   返り値    :TRUE=正常終了 FALSE=異常終了
    '------------------------------------------------------------------------------------------
    '   機能説明  :
    '   引数      :ARG1 - DataRow/
    '             :ARG2 - DataTable/
    '             :ARG3 - Long/
    '             :ARG4 - Boolean/
    '------------------------------------------------------------------------------------------
    '   備考      :
    '==========================================================================================
    Private Function LPblnUpdWork(ByRef drInput As DataRow, _
                                  ByRef dtDSH As DataTable, _
                                  ByRef dtDSM As DataTable, _
                                  ByVal lngCount As Long, _
                                  ByVal blnD As Boolean) As Boolean
        ' The trailer is matched by counter rather than by key. With blnD True and lngCount 2, the
        ' filter is DSH_ADD_KBN = '2', which selects the rows LPblnSetWork stamped while lngD was
        ' 2.
        Dim strWhere As String
        '
        If blnD = True Then
            strWhere = "DSH_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            strWhere = "DSH_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        '
        Dim DrwDSH() As DataRow = dtDSH.Select(strWhere)
        '
        If DrwDSH.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", Me.Text)
            Return False
        Else
            For I As Integer = 0 To DrwDSH.GetUpperBound(0)
                Dim dr As DataRow = DrwDSH(I)
                ' Only non-null columns of the trailer row are copied, so DBNull fields leave the
                ' existing values on every matched row.
                For Each col As DataColumn In dtDSH.Columns
                    If IsDBNull(drInput(col.ColumnName)) = False Then
                        dr(col.ColumnName) = drInput(col.ColumnName)
                    End If
                Next
            Next
        End If
        '
        '
        If blnD = True Then
            ' The DSH rows have already been updated at this point, so a failure in the DSM step
            ' leaves those changes in place.
            strWhere = "DSM_ADD_KBN = '" & lngCount.ToString & "'"
        Else
            strWhere = "DSM_UPD_KBN = '" & lngCount.ToString & "'"
        End If
        '
        DrwDSH = dtDSM.Select(strWhere)
        '
        If DrwDSH.GetLength(0) = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "トレーラーの取込で異常が発生しました", Me.Text)
            Return False
        Else
            For I As Integer = 0 To DrwDSH.GetUpperBound(0)
                Dim dr As DataRow = DrwDSH(I)
                For Each col As DataColumn In dtDSM.Columns
                    If IsDBNull(drInput(col.ColumnName)) = False Then
                        dr(col.ColumnName) = drInput(col.ColumnName)
                    End If
                Next
            Next
        End If
        '
        Return True
        '
    End Function

    '==========================================================================================
    '   機能      :DSH,DSM作業ファイルのSET(FD)
    '------------------------------------------------------------------------------------------
    '   返り値    :TRUE=正常終了 FALSE=異常終了
    '------------------------------------------------------------------------------------------
    '   機能説明  :
    '   引数      :ARG1 - DataRow/
    '             :ARG2 - DataTable/
    '             :ARG3 - Long/
    '------------------------------------------------------------------------------------------
    '   備考      :
    '==========================================================================================
    Private Function LPblnSetWork(ByRef drInput As DataRow, _
                                  ByRef dtDSH As DataTable, _
                                  ByRef dtDSM As DataTable, _
                                  ByVal lngD As Long, _
                                  ByVal lngF As Long) As Boolean
        ' Filter on the eight header key columns, each formatted by LPstrEditSQL; DSH_NOU_DT is
        ' the only one passed False as the second argument.
        Dim strSelect As String = "      " & "DSH_SYA_CD = " & LPstrEditSQL(drInput("DSH_SYA_CD"), True, False, "") & _
                                  " AND DSH_BST_CD = " & LPstrEditSQL(drInput("DSH_BST_CD"), True, False, "") & _
                                  " AND DSH_SEI_CD = " & LPstrEditSQL(drInput("DSH_SEI_CD"), True, False, "") & _
                                  " AND DSH_MSE_CD = " & LPstrEditSQL(drInput("DSH_MSE_CD"), True, False, "") & _
                                  " AND DSH_TRI_CD = " & LPstrEditSQL(drInput("DSH_TRI_CD"), True, False, "") & _
                                  " AND DSH_NOU_DT = " & LPstrEditSQL(drInput("DSH_NOU_DT"), False, False, "") & _
                                  " AND DSH_DEN_NO = " & LPstrEditSQL(drInput("DSH_DEN_NO"), True, False, "") & _
                                  " AND DSH_REN_NO = " & LPstrEditSQL(drInput("DSH_REN_NO"), True, False, "")
        ' Searches the header table for an existing row with the same key values.
        Dim drwDSH() As DataRow = dtDSH.Select(strSelect)
        Dim dr As DataRow
        Dim drm As DataRow
        '
        If drwDSH.GetLength(0) = 0 Then
            dr = dtDSH.NewRow
            dtDSH.Rows.Add(dr)
        Else
            dr = drwDSH(0)
        End If
        '   データ移送
        '------------------------------------------------------------------------------------------
        For Each col As DataColumn In dtDSH.Columns
            If Not IsDBNull(drInput.Item(col.ColumnName)) Then
                dr.Item(col.ColumnName) = drInput.Item(col.ColumnName)
            End If
        Next
        '
        If IsDBNull(dr("DSH_SYA_CD")) Then dr("DSH_SYA_CD") = String.Empty
        If IsDBNull(dr("DSH_BST_CD")) Then dr("DSH_BST_CD") = String.Empty
        If IsDBNull(dr("DSH_SEI_CD")) Then dr("DSH_SEI_CD") = String.Empty
        If IsDBNull(dr("DSH_MSE_CD")) Then dr("DSH_MSE_CD") = String.Empty
        If IsDBNull(dr("DSH_TRI_CD")) Then dr("DSH_TRI_CD") = String.Empty
        If IsDBNull(dr("DSH_NOU_DT")) Then dr("DSH_NOU_DT") = String.Empty
        If IsDBNull(dr("DSH_DEN_NO")) Then dr("DSH_DEN_NO") = String.Empty
        If IsDBNull(dr("DSH_REN_NO")) Then dr("DSH_REN_NO") = String.Empty
        ' The counters are stamped on every call, so a reused header takes the latest lngD and
        ' lngF, and later DT/FT updates match on those.
        dr("DSH_ADD_KBN") = lngD
        dr("DSH_UPD_KBN") = lngF
        ' Every call adds exactly one new detail row; detail rows are never looked up or merged.
        drm = dtDSM.NewRow
        dtDSM.Rows.Add(drm)
        '
        For Each col As DataColumn In dtDSM.Columns
            If IsDBNull(drInput(col.ColumnName)) = False Then
                drm(col.ColumnName) = drInput(col.ColumnName)
            End If
        Next
        '
        drm("DSM_SYA_CD") = dr("DSH_SYA_CD")
        drm("DSM_BST_CD") = dr("DSH_BST_CD")
        drm("DSM_SEI_CD") = dr("DSH_SEI_CD")
        drm("DSM_MSE_CD") = dr("DSH_MSE_CD")
        drm("DSM_TRI_CD") = dr("DSH_TRI_CD")
        drm("DSM_NOU_DT") = dr("DSH_NOU_DT")
        drm("DSM_DEN_NO") = dr("DSH_DEN_NO")
        drm("DSM_REN_NO") = dr("DSH_REN_NO")
        ' These are the same counter values as the header, so DT/FT updates reach the header and
        ' its details together.
        drm("DSM_ADD_KBN") = lngD
        drm("DSM_UPD_KBN") = lngF
        '
        Return True
        '
    End Function
End Class
