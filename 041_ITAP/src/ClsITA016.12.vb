' Validates the rows of the ITTJRH table in the passed DataSet, normalises them, and hands every
' row that passes to LPblnOKds_Jyuryo. JRH_DEL_F is the per-row status: 0 means the row passed and
' 999 means it failed. Settings are read first. Then the valid TRI codes are loaded. Three loops
' run over the rows in order: field checks and defaults, then duplicate checks against the DataSet
' and the ITTJRH database table, then the hand-off of rows still at 0. The Boolean result is True
' only when no row was marked 999 by any check.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA016

#Region "ïœêîñºèî"
#End Region

    '''=========================================================================
    ''' <summary>
    ''' ÇQÅDÉoÉäÉfÅ[ÉVÉáÉìÇcÇrÇÃî€ë∂ÉìÇÈóﬂõ╫âﬂÇ™ï°ê∂ÇµÇƒÇ¢ÇÈÇ©ÅHÅHÅHÅHÅHÅHÅHÅHÅHÅHÅHÅHÅH
    ''' </summary>
    ''' <param name="ds">[IN/OUT]ÉfÅ[É^ÉZÉbÉg(ITTJRH)</param>
    ''' <returns>True:ÉmÅ[É}ÉãÅAFalse:ÉGÉâÅ[</returns>
    '''=========================================================================
    Private Function LPblnCheck_Jyuryo(ByRef ds As DataSet) As Boolean

        Dim rowDataJRH As DataRow                                   'DataSetÇÃçsèÓïÒópïœêî
        Dim UD_Param As Integer                                     'ÉVÉXÉeÉÄê›íËÇÃÉQÉiÉå [ëIëÚåèêî] ÇÃílÇïœä∑ÇµÇΩÇ‡ÇÃ
        Dim whereStr As String                                       'WHEREèåèï∂éöóÒ
        Dim UniqueKeyF As String                                    '(ê›íËãLé“îıçíj
        Dim blnOpt As DataRow()                                     '(ê›íËãLé“îıçíj
        Dim blnOKF As Boolean                                       'OKÉtÉâÉOópïœêî
        Dim idxTmp As Integer
        Dim Count As Long                                           'ÉåÉRÅ[ÉhêîÉeÅ[É|ÉâÉäÅ[
        Dim before As String                                        'àÍÉåÉRÅ[ÉhëOì˙ï\é¶óp
        Dim taisyoData() As Object                                  'ëŒè€ÉfÅ[É^óp
        Dim DownFl As Boolean

        Dim Transfer As Boolean

        ' Each setting is read only when GetConfInfo reports success, so a missing setting leaves
        ' the variable at its default (0, Nothing or False).
        With ITZ99Z.p_ITZ09E
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), blnOpt) = True Then
                UD_Param = Val(blnOpt(0)("VALUE"))
            End If
            If .GetConfInfo("ITMSHO", "UNIQUE", .p_dsSysConf.Tables(0), blnOpt) = True Then
                UniqueKeyF = blnOpt(0)("VALUE")
            End If
            ' When the WSHENKAN setting is found, Transfer becomes its VALUE converted to Boolean;
            ' otherwise it stays False and dates take the yyyyMMdd path below.
            Transfer = .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), blnOpt)
            If Transfer = True Then Transfer = blnOpt(0)("VALUE")
        End With

        'ç›å…É}ÉXÉ^é˙ìáê”
        whereStr = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbNewLine
        whereStr = whereStr & "FROM  ITMTRI" & vbNewLine
        ' Single quotes in the chain code are doubled so the value stays inside the SQL literal.
        whereStr = whereStr & "WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        whereStr = whereStr & "AND   TRI_DEL_F = 0" & vbNewLine
        ' Index 0 is only a placeholder; codes are stored from index 1, which is why the lookup
        ' loop below starts at 1.
        ReDim taisyoData(0)

        taisyoData(0) = New Object
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, whereStr) = True Then
                Do While .p_oleRdr.Read()
                    ' idxTmp starts at 0, so the first code read lands at index 1 and UBound
                    ' equals the number of codes read.
                    idxTmp = idxTmp + 1
                    ReDim Preserve taisyoData(idxTmp)
                    taisyoData(idxTmp) = New Object
                    taisyoData(idxTmp) = .GetString(.p_oleRdr, 0)
                Loop
            End If
            .p_oleRdr.Close()
        End With

        'OKÉtÉâÉOÇÃèâä˙âª
        DownFl = True

        '---------------------------------------------------------------------------
        '   ÉwÉbÉ_[í∑Ç≈ÉÅÉbÉZÅ[ÉWèoóÕ
        '---------------------------------------------------------------------------
        '---------------------------------------------------------------------------
        '   âÊñ ÇÃçÄñ⁄Ç≈ÉÅÉbÉZÅ[ÉWèoóÕ
        '---------------------------------------------------------------------------
        For Each rowDataJRH In ds.Tables("ITTJRH").Rows
            'öæê¸ÉtÉâÉOÇÃèâä˙âª
            rowDataJRH.Item("JRH_DEL_F") = 0

            '****************************
            '   JRH_TRI_CDèdï°É`ÉFÉbÉN
            '****************************
            '   ç›å…É}ÉXÉ^ÇÃÉZÉbÉg
            '   ITMSHO:"UNIQUE"=1ÇÃèÍçáÅAî‰ärÇ≈Ç´ÇÈÇÕÇ∏ÇÃÇsÌÇ¶ÇÌÇ≥ÇπÉtÉâÉOÇóßÇƒÇÈ
            '   ITMSHO:"UNIQUE"=0ÇÃèÍçáÅAç›å…É}ÉXÉ^ÇÃì˙ìáÇ´ÇÃÇΩÇÒÇ¢ÇÇ∑ÇÈ
            '   ÇQÉåÉRÅ[ÉhñﬁÇÃî‰ärÇåãâ ÇªÇÃÇŸÇ«É}ÉXÉ^Çï‘Ç∑
            '---------------------------------------------------------------------------
            If Trim(rowDataJRH.Item("JRH_TRI_CD") & String.Empty) <> String.Empty Then 'îÒS
                ' The row is assumed to fail until its code is found; if no codes were loaded,
                ' UBound is 0, the loop does not run, and every non-blank JRH_TRI_CD fails.
                rowDataJRH.Item("JRH_DEL_F") = 999
                For idxTmp = 1 To UBound(taisyoData)
                    If rowDataJRH.Item("JRH_TRI_CD") = taisyoData(idxTmp) Then
                        rowDataJRH.Item("JRH_DEL_F") = 0
                        Exit For
                    End If
                Next idxTmp
                ' Still 999 means no loaded code matched. This check runs right after the reset to
                ' 0, so the match at 89 cannot clear a failure set by a later check.
                If rowDataJRH.Item("JRH_DEL_F") = 999 Then
                    DownFl = False
                End If
            End If

            '****************************
            '   JRH_SYA_CDí«â¡éûÇÃçXêV
            '****************************
            If Trim((rowDataJRH.Item("JRH_SYA_CD") & String.Empty)) <> String.Empty Then  'îÒS
                ' A supplied company code must equal the current chain code; a blank one is not an
                ' error here and is filled in at 149.
                If rowDataJRH.Item("JRH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    rowDataJRH.Item("JRH_DEL_F") = 999
                    DownFl = False
                End If
            End If

            '****************************
            '   JRH_MSE_CDÅAWhereï∂éöóÒÇÃçÏê¨
            '****************************
            '   ÉG [ÉâÅ[ÉÅÉbÉZÅ[ÉWèoóÕ
            If Trim(rowDataJRH.Item("JRH_MSE_CD") & String.Empty) = String.Empty Then 'îÒS
                ' Store code and slip number are required; a blank or whitespace-only value marks
                ' the row as failed.
                rowDataJRH.Item("JRH_DEL_F") = 999
                DownFl = False
            End If

            '****************************
            '   JRH_DEN_NOÅAWhereï∂éöóÒÇÃçÏê¨
            '****************************
            '   ÉG [ÉâÅ[ÉÅÉbÉZÅ[ÉWèoóÕ
            If Trim(rowDataJRH.Item("JRH_DEN_NO") & String.Empty) = String.Empty Then 'îÒS
                rowDataJRH.Item("JRH_DEL_F") = 999
                DownFl = False
            End If

            '****************************
            '   JRH_NOU_DTÅAWhereï∂éöóÒÇÃçÏê¨
            '****************************
            If IsDBNull(rowDataJRH.Item("JRH_NOU_DT")) Then
                ' A missing delivery date fails the row, and the date is then left as it is.
                rowDataJRH.Item("JRH_DEL_F") = 999
                DownFl = False
            Else
                ' The stored value is padded to six digits first (50401 becomes 050401), and
                ' IsDate decides whether the edited text is a real date.
                before = ITZ99Z.p_ITZ09B.EditDateSrash(Format(rowDataJRH.Item("JRH_NOU_DT"), "000000"))
                If IsDate(before) = False Then
                    rowDataJRH.Item("JRH_DEL_F") = 999
                    DownFl = False
                Else
                    ' With Transfer set, GetSeireki converts the original column value using the
                    ' table passed as its second argument; otherwise the checked date is rewritten
                    ' as yyyyMMdd. Either way the normalised date replaces the input, and the
                    ' duplicate checks later compare against it.
                    If Transfer = True Then
                        before = ITZ99Z.p_ITZ09B.GetSeireki(CStr(rowDataJRH.Item("JRH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        rowDataJRH.Item("JRH_NOU_DT") = before
                    Else
                        before = Format(CDate(before), "yyyyMMdd")
                        rowDataJRH.Item("JRH_NOU_DT") = before
                    End If
                End If
            End If

            ' Defaults are filled only after validation, so a blank JRH_TRI_CD that receives the
            ' vendor code at 153 is never checked against the loaded code list.
            If Trim(rowDataJRH.Item("JRH_SYA_CD") & String.Empty) = String.Empty Then 'îÒS
                rowDataJRH.Item("JRH_SYA_CD") = ITZ99Z.p_strChainCD
            End If

            If Trim(rowDataJRH.Item("JRH_TRI_CD") & String.Empty) = String.Empty Then 'îÒS
                rowDataJRH.Item("JRH_TRI_CD") = ITZ99Z.p_strVenderCD
            End If

            '***********************************************************************
            '   ÉpÉâÉÅÅ[É^èÛë‘Ç™ê≥èÌÇæÇ¡ÇΩèÍçá Å¶ç›å…ÉâÉìÉNÉ}ÉXÉ^ÇµÇ©ÇﬁÇÁÇ»Ç¢ÉoÉ[ÉWÉáÉìã≠êßÉpÉ`
            '***********************************************************************
            ' ÉÅÅ[ÉJÅ[ñº
            If Trim(rowDataJRH.Item("JRH_MSE_NM") & String.Empty) = String.Empty Then 'îÒS
                ' Name columns are filled only when blank. The lookup keys use the company and
                ' customer codes after the defaults above, each with quotes doubled.
                rowDataJRH.Item("JRH_MSE_NM") = ITA099.GetTblVal(ITO99Z.p_ITZ09D, "ITMMSE", "MSE_MSE_NM", _
                                           {"MSE_DATA_KBN='1'", "MSE_SYA_CD='" & Replace(rowDataJRH.Item("JRH_SYA_CD") & String.Empty, "'", "''") & "'", "MSE_TRI_CD='" & Replace(rowDataJRH.Item("JRH_TRI_CD") & String.Empty, "'", "''") & "'", "MSE_MSE_CD='" & Replace(rowDataJRH.Item("JRH_MSE_CD") & String.Empty, "'", "''") & "'"})
            End If

            ' éÛäÔê‘
            If Trim(rowDataJRH.Item("JRH_TRI_NM") & String.Empty) = String.Empty Then 'îÒS
                ' The customer name is looked up in ITMTRI by company and customer code only.
                rowDataJRH.Item("JRH_TRI_NM") = ITA099.GetTblVal(ITO99Z.p_ITZ09D, "ITMTRI", "TRI_TRI_NM1", _
                                           {"TRI_SYA_CD='" & Replace(rowDataJRH.Item("JRH_SYA_CD") & String.Empty, "'", "''") & "'", _
                                            "TRI_TRI_CD='" & Replace(rowDataJRH.Item("JRH_TRI_CD") & String.Empty, "'", "''") & "'"})
            End If
        Next

        '--------------------------------------------------------------------------
        '   Ç`ÅDÇOçsÅ`å¬êîùKíË  
        ' í«â¡éûÇÃÇ›ÉÅÉbÉZÅ[ÉWï\é¶ÅAçsÇÃçÌèú
        '--------------------------------------------------------------------------
        For Each rowDataJRH In ds.Tables("ITTJRH").Rows
            ' The key is built from the normalised values; the second argument is True for the
            ' text columns and False for the delivery date.
            whereStr = "      JRH_SYA_CD = " & LPstrEditSQL(rowDataJRH.Item("JRH_SYA_CD"), True, False, "")
            whereStr = whereStr & " AND JRH_MSE_CD = " & LPstrEditSQL(rowDataJRH.Item("JRH_MSE_CD"), True, False, "")
            whereStr = whereStr & " AND JRH_TRI_CD = " & LPstrEditSQL(rowDataJRH.Item("JRH_TRI_CD"), True, False, "")
            whereStr = whereStr & " AND JRH_NOU_DT = " & LPstrEditSQL(rowDataJRH.Item("JRH_NOU_DT"), False, False, "")
            whereStr = whereStr & " AND JRH_DEN_NO = " & LPstrEditSQL(rowDataJRH.Item("JRH_DEN_NO"), True, False, "")
            ' The row always matches itself, so more than one match means another row in the
            ' DataSet has the same five-part key, and every such row is marked.
            If ds.Tables("ITTJRH").Select(whereStr).GetLength(0) > 1 Then
                rowDataJRH.Item("JRH_DEL_F") = 999
                DownFl = False
            End If
            whereStr = "      JRH_SYA_CD = " & LPstrEditSQL(rowDataJRH.Item("JRH_SYA_CD"), True, False, "")
            ' The database check keeps only the rightmost 3 characters of the store code and the
            ' rightmost 7 of the slip number, for example ABCDE gives CDE and 12345678 gives
            ' 2345678.
            whereStr = whereStr & " AND JRH_MSE_CD = " & LPstrEditSQL(Right(rowDataJRH.Item("JRH_MSE_CD"), 3), True, False, "")
            whereStr = whereStr & " AND JRH_TRI_CD = " & LPstrEditSQL(rowDataJRH.Item("JRH_TRI_CD"), True, False, "")
            whereStr = whereStr & " AND JRH_NOU_DT = " & LPstrEditSQL(rowDataJRH.Item("JRH_NOU_DT"), False, False, "")
            whereStr = whereStr & " AND JRH_DEN_NO = " & LPstrEditSQL(Right(rowDataJRH.Item("JRH_DEN_NO"), 7), True, False, "")

            '   îpé~çÄñ⁄è»äO
            whereStr = "SELECT COUNT(*) FROM ITTJRH WHERE" & whereStr
            ' Reads the single COUNT(*) value and closes the reader before the next row reuses it.
            With ITO99Z.p_ITZ09D
                .OpenReader(.p_oleRdr, whereStr)
                .p_oleRdr.Read()
                Count = .p_oleRdr(0)
                .p_oleRdr.Close()
            End With
            ' Any existing record in ITTJRH with this key fails the row, on top of any failure
            ' already recorded.
            If Count > 0 Then
                rowDataJRH.Item("JRH_DEL_F") = 999
                DownFl = False
            End If
        Next
        '----------------------------
        'DSÇÃçsîªíË@OKÉÅÉ\ÉbÉhÇdÇwÇdÇbÇtÇsÇÈ
        '----------------------------
        For Each rowDataJRH In ds.Tables("ITTJRH").Rows
            ' Only rows whose JRH_DEL_F is still 0 after both loops are passed on. Failed rows
            ' stay in the DataSet with 999 for the caller to inspect.
            blnOKF = True
            If rowDataJRH.Item("JRH_DEL_F") <> 0 Then
                blnOKF = False
            End If
            If blnOKF = True Then
                '   ç›å…ÉèÅ[ÉNçXêV
                '   OKÉÅÉ\ÉbÉhÇãNìÆ
                Call LPblnOKds_Jyuryo(ds, rowDataJRH)
            End If
        Next

        ' True only when no row failed any check. Rows that passed have already been handed on
        ' even when this returns False.
        Return DownFl

    End Function
End Class
