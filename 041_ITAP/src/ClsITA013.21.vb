' Builds the horizontal report dataset for report RPTITA044 from slip data and supplies helper
' queries used while building it. CreateDSPicking_Yoko loads the report schema and reads the slip
' rows. It then packs consecutive records into output rows that hold a fixed number of store
' slots, and gets each item's total quantity from LPdblSUM_SU. The other routines look up
' trading-partner master values, test whether a range of slip numbers is free, fetch a product's
' unit cost into class fields, and apply a rounding mode. Every query shares the single reader
' ITZ99Z.p_ITZ09D.p_oleRdr, opening and closing it in turn, so these calls cannot overlap.
' ITZ99Z.p_intChainMod chooses the layout variant (2, 6 or any other value) throughout.
Option Strict Off
Option Explicit On
Imports System.Text
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Partial Public Class ClsITA013

#Region "構造体の定義"
    Private Structure structRec
        Public strRecID As String
        Public strIdent As String
        Public strUsage As String
        Public strMultiRec As String
        Public strMixedRec As String
        Public intRecLen As Integer
    End Structure
#End Region

#Region "変数定義"
    '伝票番号管理用
#End Region

#Region "スケジュール入力表　横型帳票　作成処理 CreateDSPicking_Yoko"
    ''' <summary>
    ''' Replaces ds with a new dataset shaped by the configured schema and fills its first table. It
    ''' returns True when at least one output row was written. It returns False when the schema is
    ''' missing, when no rows are read, or when an exception occurs.
    ''' </summary>
    Public Function CreateDSPicking_Yoko(ByRef ds As DataSet) As Boolean

        ' Report ID used to find this report's SCHEMA entry in the system configuration table.
        Const C_RPTID As String = "RPTITA044"
        'データセットエリア
        Dim drOutput As DataRow
        Dim dtRows() As DataRow
        Dim drs() As DataRow
        Dim i As Integer
        ' Counts the output rows started so far. A value above zero means a built row is waiting
        ' to be added to the table.
        Dim lngRow As Integer = 0 'DS用行数
        ' Position of the current record inside the current output row. It is reset to 1 whenever
        ' a new output row starts, so it also picks the slot column suffix.
        Dim lngRecCnt As Integer = 0
        Dim strSCHEMA As String

        Dim strDenKey As String = String.Empty
        Dim strDenKeyOld As String = String.Empty
        Dim strWork As String

        Dim dsDENPYO As New DataSet
        Dim dtDENPYO As New DataTable               '伝票一時ファイル
        Dim strCode As String
        Dim strNAME As String
        Dim strSURYO As String
        Dim strDen_ST As String
        Dim strDen_ED As String
        Dim int_LineCnt As Integer = 16


        '****************************************
        '    帳票設定制御から発注書用を取得
        '****************************************
        CreateDSPicking_Yoko = False
        ' The caller's dataset is dropped, so the caller always receives a fresh dataset, even on
        ' failure.
        ds = Nothing
        ds = New DataSet()

        strSCHEMA = String.Empty
        ' Only the first matching configuration row's VALUE is used, and it is joined to the
        ' common schema path. A DBNull value leaves strSCHEMA empty, which ends the run below.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", C_RPTID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                       dtRows) Then

            If Not IsDBNull(dtRows(0)("VALUE")) Then
                strWork = dtRows(0)("VALUE")
                strSCHEMA = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strWork)
            End If

        End If

        'スキーマ未設定の場合は終了
        If strSCHEMA = String.Empty Then
            ' Message 4 is shown and the function returns its preset False.
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            Exit Function
        End If

        'スキーマ取り込み
        ds.ReadXmlSchema(strSCHEMA)
        '一時ファイルから、データを取り出す．
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDENPYO, "DENPYO", LPstrMakeSQL_YOKO())
        ' The copy makes the working table independent of dsDENPYO.
        dtDENPYO = dsDENPYO.Tables("DENPYO").Copy

        'データの存在チェック
        With ITZ99Z.p_ITZ09D
            Try
                '読込んだデータを、1レコードづつ
                drs = dtDENPYO.Select()
                ' A record is compared only with the one before it. Records sharing a key must
                ' therefore arrive next to each other; a key that reappears later starts a new row
                ' with full product details.
                For i = 0 To drs.GetUpperBound(0)

                    lngRecCnt = lngRecCnt + 1

                    ' The previous key must be saved before the new one is built, so the
                    ' key-change test can compare them.
                    strDenKeyOld = strDenKey

                    ' The grouping key depends on the mode. Mode 2 joins group, delivery date,
                    ' name and HSH_CD. Mode 6 joins trading partner, the first four characters of
                    ' MSE_CD, date, name and product code. Other modes join date, product code,
                    ' SHO_KKK and name.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            '2:改行
                            strDenKey = GetString(drs(i)("GRP_CD")) & _
                                        GetString(drs(i)("NOU_DT")) & _
                                        GetString(drs(i)("SHO_NM")) & _
                                        GetString(drs(i)("HSH_CD"))

                        Case 6
                            strDenKey = GetString(drs(i)("TRI_CD")) & _
                                  Mid(GetString(drs(i)("MSE_CD")), 1, 4) & _
                                  GetString(drs(i)("NOU_DT")) & _
                                  GetString(drs(i)("SHO_NM")) & _
                                  GetString(drs(i)("SHO_CD"))

                        Case Else
                            strDenKey = GetString(drs(i)("NOU_DT")) & _
                                        GetString(drs(i)("SHO_CD")) & _
                                        GetString(drs(i)("SHO_KKK")) & _
                                        GetString(drs(i)("SHO_NM"))
                    End Select

                    ' Sets the slots per output row: 4 in modes 2 and 6, 16 otherwise. A new row
                    ' starts when the key changes or when lngRecCnt Mod int_LineCnt equals 1. With
                    ' 16 slots, records 1 to 16 of a group fill slots 1 to 16. Record 17 gives 17
                    ' Mod 16 = 1, so it starts a new row and lngRecCnt resets to 1.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            '2:改行
                            int_LineCnt = 4
                        Case 6
                            int_LineCnt = 4
                        Case Else
                            int_LineCnt = 16
                    End Select

                    '改ページする場合
                    If lngRecCnt Mod int_LineCnt = 1 Or strDenKey <> strDenKeyOld Then


                        '第2データ以降は、先に書き込むべきDataRowがある
                        If lngRow > 0 Then
                            ' The previous row is added only now, after all its slots are filled.
                            ' The final row is added after the loop.
                            ds.Tables(0).Rows.Add(drOutput)
                        End If
                        lngRow = lngRow + 1
                        ' Resetting the count here makes the record that opened the row go into
                        ' slot 1.
                        lngRecCnt = 1     'レコード数初期化

                        '1件目は新規作成
                        drOutput = ds.Tables(0).NewRow()
                        drOutput("RA044_SYA_CD") = GetString(drs(i)("SYA_CD"))
                        drOutput("RA044_TRI_CD") = GetString(drs(i)("TRI_CD"))
                        Select Case ITZ99Z.p_intChainMod
                            Case 6
                                ' Mode 6 takes the name from TRI_NM1 and puts TRI_NM3 into
                                ' RA044_YOBI2. The continuation-row branch below keeps that value
                                ' in mode 6.
                                drOutput("RA044_TRI_NM") = GetString(drs(i)("TRI_NM1"))
                                drOutput("RA044_YOBI2") = GetString(drs(i)("TRI_NM3"))
                            Case Else
                                drOutput("RA044_TRI_NM") = GetString(drs(i)("TRI_NM"))
                        End Select

                        ' A delivery date of 0 prints blank. Other values are formatted by
                        ' EditDateSrash.
                        If drs(i)("NOU_DT") = 0 Then
                            drOutput("RA044_NOU_DT") = String.Empty
                        Else
                            drOutput("RA044_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CType(drs(i)("NOU_DT"), String))
                        End If

                        '----------------------
                        '2:改行
                        Select Case ITZ99Z.p_intChainMod
                            Case 2
                                ' RA044_YOBI1 carries the same group part used in the key: GRP_CD
                                ' in mode 2, or the first four characters of MSE_CD in mode 6.
                                drOutput("RA044_YOBI1") = GetString(drs(i)("GRP_CD"))
                            Case 6
                                drOutput("RA044_YOBI1") = Mid(GetString(drs(i)("MSE_CD")), 1, 4)
                        End Select


                        ' Only the first row of a key group gets the product details and the
                        ' total. Rows started because slots ran out get blanks and zeros instead.
                        ' If the very first record's key is empty, it equals the empty starting
                        ' key, so that row also takes the blank branch.
                        If strDenKey <> strDenKeyOld Then

                            With ITZ99Z.p_ITZ09A

                                '2:改行
                                Select Case ITZ99Z.p_intChainMod
                                    Case 2
                                        ' Mode 2 passes HSH_CD where LPdblSUM_SU expects the
                                        ' product code and GRP_CD where it expects SHO_KKK. That
                                        ' function maps them to the HSH_CD and GRP_CD filters.
                                        drOutput("RA044_SUM_SU") = LPdblSUM_SU(CType(drs(i)("NOU_DT"), String), _
                                                                               .ReSNGL(GetString(drs(i)("HSH_CD"))), _
                                                                               .ReSNGL(GetString(drs(i)("GRP_CD"))), _
                                                                               .ReSNGL(GetString(drs(i)("SHO_NM"))))
                                    Case 6
                                        ' Mode 6 also passes the trading partner code. LPdblSUM_SU
                                        ' uses it in place of the global vendor code.
                                        drOutput("RA044_SUM_SU") = LPdblSUM_SU(CType(drs(i)("NOU_DT"), String), _
                                                                               .ReSNGL(GetString(drs(i)("SHO_CD"))), _
                                                                               Mid(.ReSNGL(GetString(drs(i)("GRP_CD"))), 1, 4), _
                                                                               .ReSNGL(GetString(drs(i)("SHO_NM"))), _
                                                                               .ReSNGL(GetString(drs(i)("TRI_CD"))))
                                    Case Else
                                        drOutput("RA044_SUM_SU") = LPdblSUM_SU(CType(drs(i)("NOU_DT"), String), _
                                                                               .ReSNGL(GetString(drs(i)("SHO_CD"))), _
                                                                               .ReSNGL(GetString(drs(i)("SHO_KKK"))), _
                                                                               .ReSNGL(GetString(drs(i)("SHO_NM"))))
                                End Select

                            End With

                            drOutput("RA044_JAN_CD") = GetString(drs(i)("JAN_CD"))
                            drOutput("RA044_SHO_CD") = GetString(drs(i)("SHO_CD"))
                            drOutput("RA044_SHO_NM") = GetString(drs(i)("SHO_NM"))
                            drOutput("RA044_SHO_KKK") = GetString(drs(i)("SHO_KKK"))
                            drOutput("RA044_SHO_SIZ") = GetString(drs(i)("SHO_SIZ"))
                            drOutput("RA044_SHO_IRO") = GetString(drs(i)("SHO_IRO"))
                            drOutput("RA044_GEN_TAN") = GetDouble(drs(i)("GEN_TAN"))
                            drOutput("RA044_GEN_GAK") = GetDouble(drs(i)("GEN_GAK"))

                            drOutput("RA044_BAI_TAN") = GetDouble(drs(i)("BAI_TAN"))
                            drOutput("RA044_BAI_GAK") = GetDouble(drs(i)("BAI_GAK"))
                            ' RA044_YOBI3 defaults to FIL_CHR3. In mode 6 the next block
                            ' overwrites it with IRISU.
                            drOutput("RA044_YOBI3") = GetString(drs(i)("FIL_CHR3"))

                            '2:改行
                            Select Case ITZ99Z.p_intChainMod
                                Case 2
                                    drOutput("RA044_YOBI2") = GetDouble(drs(i)("IRISU"))
                                    drOutput("RA044_HSH_CD") = GetString(drs(i)("HSH_CD"))
                                Case 6
                                    drOutput("RA044_YOBI3") = GetDouble(drs(i)("IRISU"))
                                Case Else
                                    drOutput("RA044_YOBI1") = GetString(drs(i)("FIL_CHR1"))
                                    drOutput("RA044_YOBI2") = GetString(drs(i)("FIL_CHR2"))

                            End Select
                        Else

                            ' Continuation rows repeat no product data. RA044_SUM_SU is not
                            ' assigned here, so it keeps whatever the new row holds by default.
                            drOutput("RA044_JAN_CD") = String.Empty
                            drOutput("RA044_SHO_CD") = String.Empty
                            drOutput("RA044_HSH_CD") = String.Empty
                            drOutput("RA044_SHO_NM") = String.Empty
                            drOutput("RA044_SHO_KKK") = String.Empty
                            drOutput("RA044_SHO_SIZ") = String.Empty
                            drOutput("RA044_SHO_IRO") = String.Empty
                            '2:改行
                            Select Case ITZ99Z.p_intChainMod
                                Case 2
                                Case 6
                                Case Else
                                    drOutput("RA044_YOBI1") = String.Empty
                            End Select


                            ' Mode 6 skips this so the TRI_NM3 value set above stays on the row.
                            If ITZ99Z.p_intChainMod <> 6 Then drOutput("RA044_YOBI2") = String.Empty
                            drOutput("RA044_YOBI3") = String.Empty
                            drOutput("RA044_GEN_TAN") = 0
                            drOutput("RA044_GEN_GAK") = 0
                            drOutput("RA044_BAI_TAN") = 0
                            drOutput("RA044_BAI_GAK") = 0
                        End If
                    End If

                    '---------ITTDNMの処理
                    strCode = "RA044_MSE_CD" & CType(lngRecCnt, String)
                    ' Column names are built from the slot number. For example, the fifth record
                    ' of a row writes RA044_MSE_CD5, RA044_MSE_NM5 and RA044_SU5, so the schema
                    ' must define slots 1 through int_LineCnt.
                    strNAME = "RA044_MSE_NM" & CType(lngRecCnt, String)
                    strSURYO = "RA044_SU" & CType(lngRecCnt, String)

                    Select Case ITZ99Z.p_intChainMod
                        Case 6
                            ' In mode 6 the first four characters of MSE_CD are part of the key
                            ' and RA044_YOBI1, so the slot stores only the characters from the
                            ' fifth onward.
                            drOutput(strCode) = Mid(GetString(drs(i)("MSE_CD")), 5)
                        Case Else
                            drOutput(strCode) = GetString(drs(i)("MSE_CD"))
                    End Select

                    drOutput(strNAME) = GetString(drs(i)("MSE_NM"))
                    drOutput(strSURYO) = GetDouble(drs(i)("DNM_SU"))

                    '----------------------
                    '2:改行
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            ' Modes 2 and 6 also fill per-slot slip number and price columns. Mode
                            ' 6 fills the RA044_TEI_HTN column from HTN_SU, not TEI_HTN.
                            strDen_ST = "RA044_DEN_NO" & CType(lngRecCnt, String)
                            strDen_ED = "RA044_TEI_HTN" & CType(lngRecCnt, String)

                            drOutput(strDen_ST) = GetString(drs(i)("DEN_NO"))
                            drOutput(strDen_ED) = GetDouble(drs(i)("TEI_HTN"))
                        Case 6
                            strDen_ST = "RA044_DEN_NO" & CType(lngRecCnt, String)
                            strDen_ED = "RA044_TEI_HTN" & CType(lngRecCnt, String)

                            drOutput(strDen_ST) = GetString(drs(i)("DEN_NO"))
                            drOutput(strDen_ED) = GetDouble(drs(i)("HTN_SU"))
                    End Select

                Next

                dtDENPYO = Nothing

                ' No input records means no row was started. Message 10 is shown and the preset
                ' False is returned.
                If lngRow = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")
                    Exit Function
                End If

                ' Adds the last row, which the loop leaves pending.
                ds.Tables(0).Rows.Add(drOutput)

            Catch ex As Exception
                ' Any exception is shown to the user and logged with its message, and the result
                ' is False.
                MsgBox(ex.ToString)
                ITZ99Z.WriteLog("CLSITA013", "CreateDSPicking_Yoko", ex.Message)
                Return False
            End Try
            Return True

        End With
    End Function
#End Region

#Region "発注依頼書　データ集計　LPdblSUM_SU"
    ''' <summary>
    ''' Returns the summed DNM_SU for one item on the current receive batch. The caller's earlier
    ''' ReSNGL calls prepare the string arguments. Empty arguments become IS NULL filters, except in
    ''' mode 6, where an empty product code matches ''. The result is 0 when the reader cannot be
    ''' opened.
    ''' </summary>
    Private Function LPdblSUM_SU(ByVal strNou As String,
                                 ByVal strSHO_CD As String, _
                                 ByVal strSHO_KKK As String,
                                 ByVal strSHO_NM As String,
                                 Optional ByVal strTri_CD As String = "") As Double

        Dim strSQL As String

        ' Detail rows are joined to their header on company, group, trading partner, store, slip
        ' number, branch number and delivery date.
        strSQL = "select "
        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) AS DNM_SU "
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM "
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) "
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) "
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) "
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) "
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) "
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) "
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) "
        '伝票ヘッダデータからのSQL文作成
        strSQL = strSQL & System.Environment.NewLine
        ' The trading-partner filter depends on the mode. Mode 2 adds none, mode 6 uses strTri_CD,
        ' and other modes use the global vendor code.
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        '2:改行
        Select Case ITZ99Z.p_intChainMod
            Case 2
                'Nothing
            Case 6
                strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & strTri_CD & "'" & vbCrLf
            Case Else
                strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        End Select
        '納品日を条件設定
        If strNou = String.Empty Then
            strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT IS NULL" & vbCrLf
        Else
            ' strNou is inserted without quotes, so it is compared as a number against DNH_TNH_DT.
            strSQL = strSQL & " AND ITTDNH.DNH_TNH_DT = " & strNou & vbCrLf
        End If
        ''商品コードを条件設定
        '2:改行
        Select Case ITZ99Z.p_intChainMod
            ' strSHO_CD filters HSH_CD in mode 2 and DNM_SHO_CD otherwise.
            Case 2
                If strSHO_CD = String.Empty Then
                    strSQL = strSQL & " AND ITTDNM.DNM_HSH_CD IS NULL" & vbCrLf
                Else
                    strSQL = strSQL & " AND ITTDNM.DNM_HSH_CD = '" & strSHO_CD & "'" & vbCrLf
                End If
            Case 6
                If strSHO_CD = String.Empty Then
                    strSQL = strSQL & " AND ITTDNM.DNM_SHO_CD = '' " & vbCrLf
                Else
                    strSQL = strSQL & " AND ITTDNM.DNM_SHO_CD = '" & strSHO_CD & "'" & vbCrLf
                End If
            Case Else
                If strSHO_CD = String.Empty Then
                    strSQL = strSQL & " AND ITTDNM.DNM_SHO_CD IS NULL" & vbCrLf
                Else
                    strSQL = strSQL & " AND ITTDNM.DNM_SHO_CD = '" & strSHO_CD & "'" & vbCrLf
                End If
        End Select
        ''商品区分を条件設定
        '2:改行
        Select Case ITZ99Z.p_intChainMod
            ' strSHO_KKK filters a different column in each mode. Mode 2 uses DNH_GRP_CD, mode 6
            ' uses the first four characters of DNH_MSE_CD, and other modes use DNM_SHO_KKK.
            Case 2
                If strSHO_KKK = String.Empty Then
                    strSQL = strSQL & " AND ITTDNH.DNH_GRP_CD IS NULL" & vbCrLf
                Else
                    strSQL = strSQL & " AND ITTDNH.DNH_GRP_CD = '" & strSHO_KKK & "'" & vbCrLf
                End If
            Case 6
                If strSHO_KKK = String.Empty Then
                    strSQL = strSQL & " AND ITTDNH.DNH_MSE_CD IS NULL" & vbCrLf
                Else
                    strSQL = strSQL & " AND mid(ITTDNH.DNH_MSE_CD,1,4) = '" & strSHO_KKK & "'" & vbCrLf
                End If
            Case Else
                If strSHO_KKK = String.Empty Then
                    strSQL = strSQL & " AND ITTDNM.DNM_SHO_KKK IS NULL" & vbCrLf
                Else
                    strSQL = strSQL & " AND ITTDNM.DNM_SHO_KKK = '" & strSHO_KKK & "'" & vbCrLf
                End If
        End Select
        ''商品名を条件設定
        If strSHO_NM = String.Empty Then
            strSQL = strSQL & " AND ITTDNM.DNM_SHO_NM IS NULL" & vbCrLf
        Else
            strSQL = strSQL & " AND ITTDNM.DNM_SHO_NM = '" & strSHO_NM & "'" & vbCrLf
        End If

        ' Both sides are formatted to the second, so only headers whose receive timestamp matches
        ' the class-level strReceive to the second are counted. Deleted headers are excluded.
        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL = strSQL & "Format(CDATE('" & strReceive & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' Each mode adds the columns it filters on to the grouping. Every filter fixes those
        ' values, so at most one group is expected.
        strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD " & vbCrLf
        '2:改行
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD " & vbCrLf
            Case 6
                strSQL = strSQL & " ,mid(ITTDNH.DNH_MSE_CD,1,4) " & vbCrLf
        End Select


        ' Preset to 0 so a failed open returns zero. Only the first group read is used, and the
        ' shared reader is closed either way.
        LPdblSUM_SU = 0
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                .p_oleRdr.Read()
                LPdblSUM_SU = CDbl(.GetDouble(.p_oleRdr, "DNM_SU"))
            End If
            .p_oleRdr.Close()
        End With

    End Function
#End Region

#Region "TRI情報読み込み処理"
    ''' <summary>
    ''' Reads the master record for the global chain and vendor codes. It returns the kana name when
    ''' i is 0 and the telephone number when i is 1. With several rows the last one wins; with no
    ''' row or any other i, strWork is returned unassigned.
    ''' </summary>
    Private Function TRI_strData(ByVal i As Integer) As String

        Dim strSQL As String
        Dim strWork As String

        strSQL = "SELECT * "
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & "FROM ITMTRI"
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & "WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & "AND TRI_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL = strSQL & "AND TRI_DEL_F = 0" & vbCrLf


        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                While .p_oleRdr.Read()

                    Select Case i
                        Case 0
                            strWork = .GetString(.p_oleRdr, "TRI_TRI_KANA")
                        Case 1
                            strWork = .GetString(.p_oleRdr, "TRI_TEL")
                    End Select
                End While
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Else
                ' Errors from closing a reader that failed to open are ignored so the lookup still
                ' returns.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception

                End Try
            End If
        End With

        Return strWork

    End Function
#End Region

#Region "取引先指定TRI読み込み処理"
    ''' <summary>
    ''' Works like TRI_strData but for the given trading partner code. It returns the name when i is
    ''' 0 and the kana name when i is 1, under the same rules for no row or other i.
    ''' </summary>
    Private Function TRI_Get_MST(ByVal Tri_cd As String, ByVal i As Integer) As String

        Dim strSQL As String
        Dim strWork As String

        strSQL = "SELECT * "
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & "FROM ITMTRI"
        strSQL = strSQL & System.Environment.NewLine
        strSQL = strSQL & "WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & "AND TRI_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(Tri_cd) & "'" & vbCrLf
        strSQL = strSQL & "AND TRI_DEL_F = 0" & vbCrLf


        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                While .p_oleRdr.Read()

                    Select Case i
                        Case 0
                            strWork = .GetString(.p_oleRdr, "TRI_TRI_NM")
                        Case 1
                            strWork = .GetString(.p_oleRdr, "TRI_TRI_KANA")
                    End Select
                End While
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Else
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception

                End Try
            End If
        End With

        Return strWork

    End Function
#End Region

#Region "伝票枚数チェック"
    '見込伝票番号の使用可能かチェック
    Private Function Check_DenCnt_Joyful(ByVal DCnt As Long) As Boolean

        Dim strSQL As String
        Dim strDen As String

        ' The proposed range starts after the current number p_lngDenNo and covers DCnt numbers.
        ' For example, current 100 with DCnt 5 gives 101 to 105.
        p_lngDenNEXTNo = p_lngDenNo + 1
        p_lngDenENDNo = p_lngDenNo + DCnt

        ' Wraps only when the start passes p_lngDenMAX. With MIN 1, MAX 103, current 103 and DCnt
        ' 5, the start 104 wraps to 1 and the end becomes 1 + 5 - 1 = 5. An end past MAX with a
        ' start inside the limit is not wrapped.
        If p_lngDenNEXTNo > p_lngDenMAX Then
            p_lngDenNEXTNo = p_lngDenMIN
            p_lngDenENDNo = p_lngDenMIN + DCnt - 1
        End If
        ' Raises only the start to p_lngDenMIN. The end keeps its computed value.
        If p_lngDenNEXTNo < p_lngDenMIN Then
            p_lngDenNEXTNo = p_lngDenMIN
        End If
        ' strDen_ST and strDen_ED are class-level fields, so the chosen range stays visible to the
        ' caller after this check.
        strDen_ST = Format(p_lngDenNEXTNo, p_strDenFmt)
        strDen_ED = Format(p_lngDenENDNo, p_strDenFmt)
        '伝票データの条件設定
        strSQL = "SELECT COUNT(*) FROM ITTDNH "
        strSQL = strSQL & " WHERE DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        ' BETWEEN compares the formatted strings. It matches numeric order only while p_strDenFmt
        ' gives every number the same width.
        strSQL = strSQL & " AND DNH_DEN_NO BETWEEN '" & strDen_ST & "' AND '" & strDen_ED & "'" & vbCrLf

        With ITZ99Z.p_ITZ09D
            .OpenReader(.p_oleRdr, strSQL)
            .p_oleRdr.Read()
            strDen = CStr(.p_oleRdr(0))
            .p_oleRdr.Close()
        End With
        ' Returns True only when no header for this chain and vendor already uses a number in the
        ' range.
        If CDbl(strDen) > 0 Then
            Check_DenCnt_Joyful = False
        Else
            Check_DenCnt_Joyful = True
        End If

    End Function
#End Region

#Region "商品マスター読み込み処理"
    ''' <summary>
    ''' Looks up a product's unit cost and sets the class fields dbl_Gentan and dbl_GenKin.
    ''' dbl_GenKin is the unit cost times dbl_su. Both stay 0 when no product matches.
    ''' </summary>
    Private Sub Slct_SHOmst_JoyFul(ByVal tri_cd As String, ByVal jan_cd As String, _
                                   ByVal dbl_su As Double, ByVal uni As String)

        Dim int_fage As Integer
        Dim strSQL As String

        ' The results are reset first, so a miss never leaves values from an earlier call.
        int_fage = 0
        dbl_Gentan = 0
        dbl_GenKin = 0

        strSQL = "SELECT * "
        strSQL = strSQL & " FROM ITMSHO"
        strSQL = strSQL & " WHERE SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & " AND SHO_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(tri_cd) & "'" & vbCrLf
        ' The column compared with jan_cd is built from uni. For example, uni "JAN_CD" produces
        ' SHO_JAN_CD.
        strSQL = strSQL & " AND SHO_" & uni & " = '" & ITZ99Z.p_ITZ09A.ReSNGL(jan_cd) & "'" & vbCrLf
        strSQL = strSQL & " AND SHO_DEL_F = 0"

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                ' Only the first matching product is used.
                If .p_oleRdr.Read() Then
                    int_fage = 1
                    dbl_Gentan = CDbl(.GetDouble(.p_oleRdr, "SHO_GEN_TAN"))
                Else
                    .p_oleRdr.Close()
                End If
                .p_oleRdr.Close()
            Else
                .p_oleRdr.Close()
            End If

        End With

        ' The amount is computed only when a product was found. For example, unit cost 120 with
        ' quantity 3 gives 360.
        If int_fage = 1 Then
            dbl_GenKin = CDbl(dbl_Gentan) * CDbl(dbl_su)
        End If

    End Sub
#End Region

#Region "金額計算時の端数処理"
    ''' <summary>
    ''' Rounds decPara to intDec places using the mode in intDefault. Mode 1 rounds down, 2 calls
    ''' ITA099.Round, 3 rounds up, and 10 drops all decimals. Any other code falls back to rounding
    ''' down.
    ''' </summary>
    Private Function LPdecOpeRound(ByVal decPara As Decimal, ByVal intDec As Integer, ByVal intDefault As Integer) As Decimal
        Dim intFncRtn As Integer = 1
        '端数処理
        intFncRtn = intDefault

        '端数処理振り分け
        Select Case intFncRtn
            Case 1  '切捨て
                LPdecOpeRound = ITA099.RoundDown(decPara, intDec)
            Case 2  '四捨五入
                LPdecOpeRound = ITA099.Round(decPara, intDec)
            Case 3  '切り上げ
                LPdecOpeRound = ITA099.RoundUp(decPara, intDec)
            ' Fix truncates toward zero and ignores intDec. For example, 12.7 gives 12 and -12.7
            ' gives -12.
            Case 10 '小数点以下切り捨て
                LPdecOpeRound = Fix(decPara)
            Case Else '端数処理コードが不明な場合
                '切捨て
                LPdecOpeRound = ITA099.RoundDown(decPara, intDec)
        End Select
    End Function
#End Region
End Class
