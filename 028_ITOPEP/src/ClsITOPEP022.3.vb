' Shows one slip's header and detail lines read from the database, with a vertical scroll bar over
' the detail rows. On load it collects the detail group's controls, loads its configuration and
' applies it to the form and its labels, then logs a start entry. It then runs LPblnInitSec, which
' reads data through LPblnReadDB and draws rows with LPsubDisplay; a failed or empty read closes
' the form. The query is keyed by the shared chain and vendor codes plus the form's DEN_NO and
' MSE_CD. Its result is kept as two separate table copies, dtDen and dtDenTemp, each with its own
' row collection. On close the configuration is dropped and an end entry is logged.
Partial Public Class ClsITOPEP022
    Inherits System.Windows.Forms.Form

#Region "メンバー"

    ''' <summary>
    ''' Name of the DataSet table that LPblnReadDB fills and then reads back; OpenDataSet and
    ''' dsDen.Tables both use this one constant, so the two uses stay in step.
    ''' </summary>
    Private Const c_STRSSH As String = "ITTSJHM"

#End Region

#Region " フォームイベント"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        '明細>各コントロール
        Dim objControl As Control
        ' Each control in the detail group is added to clcDetail, keyed by its own Name.
        For Each objControl In Me.grpDetail.Controls
            clcDetail.Add(objControl, objControl.Name, Nothing, Nothing)
        Next

        ' The flag is held at 99 through the whole load and set back to 0 only after
        ' initialization at the end of OnLoad.
        c_STRSCROLLFLG = 99
        With ITO99Z.p_ITZ09E
            ' If the configuration for this screen cannot be loaded, the load stops here, before
            ' any properties are applied, the history is written or data is read.
            If Not .GetConfFile("ITOPEP", "ITOPEP022", "ITOPEP022") Then
                Exit Sub
            End If

            '****** プロパティ設定 ****************************************************
            .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.grpHeader, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.grpDetail, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblKaiinNM, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblHatJigyoCD, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblSGoukei, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblKGoukei, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblDenpyoNO, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblKDenpyoNO, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblJokyo, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblSimebi, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblTokubai, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblDenpyoKBN, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblJANCD, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblNShoCD, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblSTanisu, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblSSuryo, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblSGenka, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblNouhinkekkaCD, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblShoNM, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblKTanisu, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblKSuryo, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblKGenka, .p_dsModConf.Tables("ITOPEP022"))
            .SetCtlProp(Me.Name, Me.lblFree, .p_dsModConf.Tables("ITOPEP022"))
        End With

        ' The scroll bar starts at 1, the same first row index that LPblnInitSec leaves in
        ' intStartRow.
        Me.ctlVScrollBar.Value = 1
        Me.ctlVScrollBar.Visible = True
        Me.Refresh()

        ' Records the screen's opening in the operation history with the current chain and vendor
        ' codes and names; OnClosed writes the matching end entry.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2 _
                                , ITZ99Z.p_strChainCD _
                                , ITZ99Z.p_strChainNM _
                                , ITZ99Z.p_strVenderCD _
                                , ITZ99Z.p_strVenderNM _
                                , ITZ99Z.p_ITZ09C.GetFormName(Me) _
                                , ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

        ' A failed read, including one that finds no rows, closes the form after the start entry
        ' has already been logged.
        If Not LPblnInitSec() Then
            Me.Close()
        End If

        c_STRSCROLLFLG = 0
    End Sub

    ''' <summary>
    ''' Overwrites the shared chain and vendor codes that LPblnReadDB puts in its WHERE clause, so
    ''' calling it before a read changes which slips are found.
    ''' </summary>
    Private Sub LPsubSetDebugInfo()
        '*************************************************************************************
        '   機能：テスト用のデータを設定する。
        '   備考：
        '*************************************************************************************

        ITZ99Z.p_strChainCD = "4900000000001"
        ITZ99Z.p_strVenderCD = "999999"

    End Sub


    Private Function LPblnInitSec() As Boolean
        '*************************************************************************************
        '   機能：セクション初期化
        '   返値：True:成功、False：失敗
        '   機能：
        '   備考：
        '*************************************************************************************
        '■ブロック■
        LPblnInitSec = False

        ' A read that fails or finds no rows returns False here without drawing anything.
        If Not LPblnReadDB() Then
            Exit Function
        End If

        '出力
        Call LPsubDisplay(0)
        ' The status is judged row by row as rows are drawn, so the rows past the first nine are
        ' drawn once as well before the first nine are shown again.
        For intStartRow = 2 To drcDenTemp.Count - 8
            ' intStartRow is the form's field, not a local, so the loop leaves it changed; with 12
            ' rows, for example, the loop draws starting from rows 2, 3 and 4, and with 9 or fewer
            ' rows Count - 8 is at most 1 and the body never runs.
            Call LPsubDisplay(1)
        Next
        ' Resetting to 1 after the loop makes the final draw start from the first row, in step
        ' with the scroll bar value set in OnLoad.
        intStartRow = 1
        Call LPsubDisplay(1)

        '成功
        LPblnInitSec = True

    End Function

    ''' <summary>
    ''' Each call with True adds another subscription to ValueChanged, so calls should alternate
    ''' True and False to keep the handler from running more than once per change.
    ''' </summary>
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        '*************************************************************************************
        '   機能：各イベント登録、解除
        '   パラメタ：blnON     True:登録、False:解除
        '   備考：
        '*************************************************************************************
        If blnOn Then
            AddHandler ctlVScrollBar.ValueChanged, AddressOf Me.ctlVScrollBar_ValueChanged
        Else
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf Me.ctlVScrollBar_ValueChanged
        End If
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)
        ' Releases the configuration loaded by GetConfFile in OnLoad, using the same module and
        ' screen names.
        ITZ99Z.p_ITZ09E.DropConfData("ITOPEP", "ITOPEP022")

        ITZ99Z.p_ITZ09F.WriteOPHistory(2 _
                                , ITZ99Z.p_strChainCD _
                                , ITZ99Z.p_strChainNM _
                                , ITZ99Z.p_strVenderCD _
                                , ITZ99Z.p_strVenderNM _
                                , ITZ99Z.p_ITZ09C.GetFormName(Me) _
                                , ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    Private Function LPblnReadDB() As Boolean
        '************************************************************************************
        '   機能：メインテーブル、サブテーブルを検索し表示データを取得する
        '   返値：True:取得OK、False：取得失敗
        '   機能：
        '   備考：
        '************************************************************************************
        Dim strSQL As String

        Try
            ' Clearing runs inside Try with an empty Catch, so any exception here is ignored and
            ' the read goes on; the tables and row collections are replaced below in any case.
            Me.drcDen.Clear()
            Me.drcDenTemp.Clear()
            Me.dtDen.Clear()
            Me.dtDenTemp.Clear()

            Me.dsDen.Clear()
        Catch
        End Try

        LPblnReadDB = False

        ' Starts from the slip header ITTSJH and left-joins its detail lines ITTSJM, the ITTNYH
        ' header and the ITTNYM lines, so a header row still appears when a joined table has no
        ' match, with that table's columns returned as null.
        strSQL = "SELECT " & vbCrLf
        strSQL = strSQL & "  ITTSJH.SJH_SYA_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_MSE_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_TRI_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_KEN_DT  " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_DEN_NO  " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_GEN_KEI " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_MSE_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_TEI_FLG  " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_FIL_CHR1  " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_URI_KBN  " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_BUMON_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSJH.SJH_KOU_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTSJM.SJM_SU      " & vbCrLf
        strSQL = strSQL & " ,ITTSJM.SJM_GEN_TAN " & vbCrLf
        strSQL = strSQL & " ,ITTSJM.SJM_GEN_GAK " & vbCrLf
        strSQL = strSQL & " ,ITTSJM.SJM_JAN_CD " & vbCrLf
        strSQL = strSQL & " ,ITTSJM.SJM_SHO_KBN " & vbCrLf
        strSQL = strSQL & " ,ITTSJM.SJM_GYO_NO " & vbCrLf
        strSQL = strSQL & " ,ITTNYH.NYH_SYA_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTNYH.NYH_MSE_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTNYH.NYH_TRI_CD  " & vbCrLf
        strSQL = strSQL & " ,ITTNYH.NYH_DEN_NO  " & vbCrLf
        strSQL = strSQL & " ,ITTNYH.NYH_GEN_KEI " & vbCrLf
        strSQL = strSQL & " ,ITTNYH.NYH_MSE_NM  " & vbCrLf
        strSQL = strSQL & " ,ITTNYH.NYH_FIL_CHR1  " & vbCrLf
        strSQL = strSQL & " ,ITTNYM.NYM_SU      " & vbCrLf
        strSQL = strSQL & " ,ITTNYM.NYM_GEN_TAN " & vbCrLf
        strSQL = strSQL & " ,ITTNYM.NYM_GEN_GAK " & vbCrLf
        strSQL = strSQL & " ,ITTNYM.NYM_SHO_KKK " & vbCrLf
        strSQL = strSQL & " ,ITTNYM.NYM_SHO_NM  " & vbCrLf
        strSQL = strSQL & "FROM ((ITTSJH LEFT JOIN ITTSJM" & vbCrLf
        strSQL = strSQL & "ON  ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
        strSQL = strSQL & "AND ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
        strSQL = strSQL & "AND ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
        strSQL = strSQL & "AND ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
        strSQL = strSQL & "AND ITTSJM.SJM_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
        ' ITTNYH is matched to the ITTSJH header on the same five keys as the detail join, while
        ' ITTNYM is matched to each ITTSJM line and adds the line number, pairing the lines one to
        ' one.
        strSQL = strSQL & "LEFT JOIN ITTNYH" & vbCrLf
        strSQL = strSQL & "ON  ITTNYH.NYH_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
        strSQL = strSQL & "AND ITTNYH.NYH_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
        strSQL = strSQL & "AND ITTNYH.NYH_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
        strSQL = strSQL & "AND ITTNYH.NYH_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
        strSQL = strSQL & "AND ITTNYH.NYH_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
        strSQL = strSQL & "LEFT JOIN ITTNYM" & vbCrLf
        strSQL = strSQL & "ON  ITTNYM.NYM_SYA_CD = ITTSJM.SJM_SYA_CD" & vbCrLf
        strSQL = strSQL & "AND ITTNYM.NYM_MSE_CD = ITTSJM.SJM_MSE_CD" & vbCrLf
        strSQL = strSQL & "AND ITTNYM.NYM_TRI_CD = ITTSJM.SJM_TRI_CD" & vbCrLf
        strSQL = strSQL & "AND ITTNYM.NYM_DEN_NO = ITTSJM.SJM_DEN_NO" & vbCrLf
        strSQL = strSQL & "AND ITTNYM.NYM_GYO_NO = ITTSJM.SJM_GYO_NO" & vbCrLf
        strSQL = strSQL & "AND ITTNYM.NYM_FIL_CHR1 = ITTSJM.SJM_FIL_CHR1" & vbCrLf
        ' Each value has its single quotes doubled before it goes into a literal, so O'K becomes
        ' O''K and the quote stays part of the value instead of ending the string.
        strSQL = strSQL & "WHERE  ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
        strSQL = strSQL & "AND    ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSJH.SJH_DEN_NO ='" & Replace(Me.DEN_NO, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSJH.SJH_MSE_CD ='" & Replace(Me.MSE_CD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND    ITTSJH.SJH_DEL_F  = 0   " & vbCrLf
        ' The IS NULL branch keeps rows where no ITTNYH row matched, since the left join leaves
        ' NYH_DEL_F null; only an ITTNYH row with a nonzero flag removes the row.
        strSQL = strSQL & "AND    (ITTNYH.NYH_DEL_F = 0 OR ITTNYH.NYH_DEL_F IS NULL ) " & vbCrLf
        ' Rows come back in ascending line-number order, so drcDen and drcDenTemp list the lines
        ' in that order.
        strSQL = strSQL & "ORDER BY ITTSJM.SJM_GYO_NO ASC " & vbCrLf

        ITO99Z.p_ITZ09D.OpenDataSet(dsDen, c_STRSSH, strSQL)
        ' Two separate copies of the result are kept, so changes to dtDenTemp or its rows do not
        ' reach dtDen, and each row collection below refers to its own copy.
        dtDen = dsDen.Tables(c_STRSSH).Copy()
        dtDenTemp = dsDen.Tables(c_STRSSH).Copy()
        drcDen = Me.dtDen.Rows
        drcDenTemp = Me.dtDenTemp.Rows

        ' An empty result shows message 10 and returns False, which makes OnLoad close the form.
        If drcDen.Count = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            Exit Function
        End If

        LPblnReadDB = True

    End Function

#End Region

End Class
