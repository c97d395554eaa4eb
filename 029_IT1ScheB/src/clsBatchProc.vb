' Runs one scheduled batch job for a chain and vendor pair. JobProc builds a ClsITZ99Z context,
' loads configuration and reads the DTD path, the chain mode flag and the version from the system
' configuration table. It then hands off to LPblnElapsed_NSD when the version is NSK, or to
' LPblnElapsed_STD otherwise, and each of these picks its work by jobID. On the NSK path every
' step of a run shares the single strNow string: data is downloaded and imported, and proof,
' picking, slip and delivery reports are printed with their issue times recorded, stopping with
' False at the first failing step. Every private method reads ITZ99Z, which JobProc creates before
' the hand-off and releases in its Finally.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITCP
Imports ITAP
Imports ITEP
Imports ITIP
Imports ITOPCP

Public Class clsBatchProc

    ''' <summary>
    ''' Shared context for one JobProc call. It carries the chain and vendor codes, configuration
    ''' (p_ITZ09E), database access (p_ITZ09D), date helpers (p_ITZ09B) and message boxes
    ''' (p_ITZ09C), and JobProc's Finally sets it back to Nothing.
    ''' </summary>
    Private ITZ99Z As ClsITZ99Z
    ''' <summary>
    ''' Class-level DataSet reused across steps. LP_CreateDataSet_NSK fills it for shipment sending,
    ''' and the TJYFMT and TIYFMT report steps replace it with a new DataSet before each report they
    ''' build.
    ''' </summary>
    Private dsTemp As DataSet
    Private strDB_Path As String    'データベースのディレクトリパス  
    Private strXML_Path As String   'XMLファイルを取得するディレクトリパス
    Private datFrom As DateTime = Now   '処理開始時間
    Private blnSuccess As Boolean = False   '処理結果
    ''' <summary>
    ''' Timestamp string for one NSK run. It is set at the start of LPblnElapsed_NSD and handed to
    ''' every step there that writes or searches rows by time; the standard path never sets it.
    ''' </summary>
    Private strNow As String

    ''=====================================================================================
    '''   処理名: JOB起動処理
    '''   機能  : 
    '''   返り値: True,False
    '''===================================================================================== 
    Public Function JobProc() As Boolean
        ' An exception from here on, including one raised deep inside a job branch, is absorbed by
        ' the empty Catch. Because JobProc never assigns its own name, it then returns False.
        Try
            ' A fresh context is built on every call, so no configuration or connection state
            ' carries over from an earlier job run by the same instance.
            ITZ99Z = New ClsITZ99Z(False)
            ''------スケジュールモード設定
            ITZ99Z.p_intScheduleMode = 1

            ''------チェーンコード,仕入先コード設定
            ITZ99Z.p_strChainCD = chainCode
            ' chainCode and userCode come from outside this class. LPstrErr_Msg and
            ' LP_CreateDataSet_NSK later double their single quotes and paste them into SQL, so
            ' they limit every query to this chain and vendor pair.
            ITZ99Z.p_strVenderCD = userCode

            ''------環境設定ファイル読込処理
            ITZ99Z.p_ITZ09E.p_strChainID = chainCode
            ' The configuration must be loaded first, because the three lookups below read
            ' p_dsSysConf.Tables(0).
            ITZ99Z.p_ITZ09E.GetConfFile()

            '***上代厚さしきい値***Start
            ''------帳票出力パス設定
            ITZ99Z.p_strReportPath = ITZ99Z.Combine("..\" & ITZ99Z.REPORTFLD, ITZ99Z.p_strChainCD)

            ''------事前処理スキーマ出力パス設定
            ITZ99Z.p_strSchemaPath = String.Empty
            ' strSchemaPath is used as a scratch holder for each configuration value below, not
            ' only for the DTD path.
            Dim strSchemaPath As String
            ' After a successful GetConfInfo call only dataRows(0) is read; the same array
            ' variable serves all three lookups.
            Dim dataRows() As DataRow = Nothing
            'DTD出力パスを上代厚さしきい値用ＤＢより取得
            If ITZ99Z.p_ITZ09E.GetConfInfo("DTDPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dataRows) = True Then
                ' A DBNull value leaves p_strSchemaPath empty, the same as a missing DTDPATH
                ' entry. The TIYFMT reports on the NSK path later combine this base with their own
                ' schema file names.
                If IsDBNull(dataRows(0)("VALUE")) = False Then
                    strSchemaPath = dataRows(0)("VALUE")
                    ' The configured path is taken relative to the parent directory, so a DTDPATH
                    ' value of SCHEMA becomes ..\SCHEMA.
                    ITZ99Z.p_strSchemaPath = "..\" & strSchemaPath
                End If
            End If
            'チェーン別モード制御区分を取得
            If ITZ99Z.p_ITZ09E.GetConfInfo("CHAIN_MOD_FLG", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dataRows) = True Then
                If IsDBNull(dataRows(0)("VALUE")) = False Then
                    strSchemaPath = dataRows(0)("VALUE")
                    ' CInt converts the stored text, so a value of "6" gives mode 6. Text that
                    ' CInt cannot convert raises an exception, which ends JobProc through its
                    ' Catch with False.
                    ITZ99Z.p_intChainMod = CInt(strSchemaPath)
                Else
                    ' A null value and a missing entry both fall back to mode 0, which matches
                    ' neither the mode 1 branch nor the mode 6 branch in LPblnElapsed_STD.
                    ITZ99Z.p_intChainMod = 0
                End If
            Else
                ITZ99Z.p_intChainMod = 0
            End If

            'バージョン情報取得
            If ITZ99Z.p_ITZ09E.GetConfInfo("VERSION", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dataRows) = True Then
                If IsDBNull(dataRows(0)("VALUE")) = False Then
                    strSchemaPath = dataRows(0)("VALUE")
                    ' The stored text is kept as it is. Only the exact string NSK selects the NSK
                    ' path, so any other stored value behaves like STD.
                    ITZ99Z.p_strVersion = strSchemaPath
                Else
                    'しきい値データ取得なし
                    ITZ99Z.p_strVersion = "STD"
                End If
            Else
                'しきい値データ取得なし
                ITZ99Z.p_strVersion = "STD"
            End If

            '***上代厚さしきい値***End

            If ITZ99Z.p_strVersion = "NSK" Then
                ' Returning from inside Try still runs the Finally block, so the connection is
                ' closed after the chosen path finishes and before the caller sees the result.
                Return LPblnElapsed_NSD()
            End If

            ' Any version other than NSK, including the STD fallback set above, reaches the
            ' standard path.
            Return LPblnElapsed_STD()

        Catch oExcept As Exception

        Finally
            ' Close is called only when the connection is not already closed, so a job that never
            ' opened it does not close it a second time.
            If ITZ99Z.p_ITZ09D.p_oleCon.State <> ConnectionState.Closed Then
                ITZ99Z.p_ITZ09D.p_oleCon.Close()
            End If
            ' Clearing the context here means a second JobProc call on the same instance starts
            ' from a new ClsITZ99Z.
            ITZ99Z = Nothing
        End Try
    End Function

    ''=====================================================================================
    '''   処理名: エラーメセージを生成する
    '''   機能  : 
    '''   返り値: エラーメセージ
    '''   備考  : 
    '''===================================================================================== 
    Private Function LPstrErr_Msg(ByVal paraProtocol As String) As String

        ' Finds the company code of the newest ITCCMH row for this chain and vendor pair. The
        ' subquery takes the largest CMH_ADD_DT for the pair across all CMH_SR_KBN values, and the
        ' outer query keeps that row only when it also has CMH_SR_KBN '1'; otherwise no row comes
        ' back.
        Dim strSQL As String
        strSQL = "SELECT ITCCMH.CMH_CMP_CD FROM ITCCMH "
        ' Doubling each single quote keeps a code such as O'K inside its SQL literal as 'O''K'.
        strSQL &= " WHERE ITCCMH.CMH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITCCMH.CMH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= " AND ITCCMH.CMH_SR_KBN = '1'" & vbCrLf
        strSQL &= " AND ITCCMH.CMH_ADD_DT = "
        strSQL &= " (SELECT MAX(ITCCMH.CMH_ADD_DT) FROM ITCCMH WHERE ITCCMH.CMH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strSQL &= " AND ITCCMH.CMH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "')"

        Dim strCMP_CD As String
        ' Only the first row is read. If OpenReader fails or no row matches, strCMP_CD stays
        ' Nothing.
        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) = True Then
            If ITZ99Z.p_ITZ09D.p_oleRdr.Read() Then
                strCMP_CD = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, "CMH_CMP_CD")
            End If
        End If
        ' The reader is closed on every path, including when OpenReader returned False.
        ITZ99Z.p_ITZ09D.p_oleRdr.Close()

        ' The key joins the protocol and the company code, so a protocol of JCA with code 03 gives
        ' JCA03. When no company code is found, the key is the protocol alone.
        Dim strKey As String = paraProtocol & strCMP_CD

        ' Only the three listed keys map to the "no received data" message; every other key gets
        ' the "communication error" message. The TMSFMT and TSHFMT branches append this text after
        ' a master-name label.
        Select Case strKey
            Case "HTTPS2011", "ZTCP0117", "JCA03"
                LPstrErr_Msg = "受信データがありません。"
            Case Else
                LPstrErr_Msg = "通信エラーです。"
        End Select

    End Function


    ''=====================================================================================
    '''   処理名: 標準版データ展開処理
    '''   機能  : 
    '''   返り値: True,False
    '''===================================================================================== 
    Private Function LPblnElapsed_STD() As Boolean

        Dim strSQL As String
        Dim dsTemp As DataSet = New DataSet
        Dim datNow As Date = Now

        ' Each jobID runs its own branch. An unknown jobID falls to Case Else and the method still
        ' returns True, and this path never sets strNow.
        Select Case jobID
            Case "TSYFMT"

                '商品マスターダウンロード & 展開処理
                Dim objFrm As ITCP.ClsPRISATRO099 = New ITCP.ClsPRISATRO099(ITZ99Z)
                ' The ITCP configuration is loaded after objFrm is built, and the branch goes
                ' ahead whatever GetConfFile returns.
                ITZ99Z.p_ITZ09E.GetConfFile("ITCP")

                Dim oPRISATRO021 As ClsPRISATRO021 = New ClsPRISATRO021(ITZ99Z, objFrm)
                ' This must run before oPRISATRO022 is given oPRISATRO021.dsTemp. Both then refer to the
                ' same DataSet.
                oPRISATRO021.LP_CreateDataSet()

                Dim oPRISATRO022 As ClsPRISATRO022 = New ClsPRISATRO022(ITZ99Z, objFrm)
                oPRISATRO022.dsTemp = oPRISATRO021.dsTemp
                ' strFileID receives the jobID itself, which in this branch is TSYFMT, and the
                ' format is the literal FIXED, the same as on the NSK path.
                oPRISATRO022.strFileID = jobID
                oPRISATRO022.strFormat = "FIXED"
                oPRISATRO022.strReRunMode = String.Empty
                ' 送る伝票があったときは送信の結果を返す（伝票なしでも ControlProc は False: 正常終了のまま）
                If Not oPRISATRO022.ControlProc() AndAlso oPRISATRO022.dsTemp.Tables(0).Rows.Count > 0 Then Return False
                ' Only PRISATRO021 is released here; the DataSet it created stays referenced by
                ' PRISATRO022.
                oPRISATRO021 = Nothing

            Case "TJYFMT"

                'CEOのデータ展開処理
                Dim oITA099 As New ClsITA099

                ' Only chain mode 1 changes the display number. Every other mode, including the
                ' fallback 0, keeps the value ClsITA099 starts with.
                Select Case ITZ99Z.p_intChainMod

                    Case Is = 1

                        oITA099.p_intDISP_Num = 1

                End Select

                ' When the ITA01 section of the ITAP configuration fails to load, ClsITA011 is
                ' never created and the branch still ends with True.
                If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA01") = True Then

                    ' CEOのデータ展開処理クラスをコール
                    Dim objFrm As ITAP.ClsITA011 = New ITAP.ClsITA011(ITZ99Z, oITA099)
                    ' No result from outsideButtonClk is examined, so this branch does not change
                    ' the method's True result. An exception raised here skips Dispose and ends
                    ' JobProc through its Catch.
                    objFrm.outsideButtonClk()
                    objFrm.Dispose()
                End If

                oITA099 = Nothing

            Case "TIYFMT"

                '*>日付マスタ更新処理
                Select Case ITZ99Z.p_intChainMod

                    ' The date master update runs only in chain mode 6. In every other mode TIYFMT
                    ' does nothing on the standard path.
                    Case Is = 6

                        Dim oITO099 As ClsITOPCP011 = New ClsITOPCP011(ITZ99Z)

                        oITO099.sche_dateGet()

                        oITO099.Dispose()

                End Select
            Case "TMSFMT"

                'ダウンロード & 更新処理
                Dim clsITE099 As New ClsITE099

                ITZ99Z.p_ITZ09E.GetConfFile("ITEP")

                Dim objITE042 As ClsITE042 = New ClsITE042(ITZ99Z, clsITE099)
                ' Both objects receive the same clsITE099 instance. After a failed download,
                ' strProtocol is read from that instance to build the error message.
                Dim objITE043 As ITEP.ClsITE043 = New ITEP.ClsITE043(ITZ99Z, clsITE099)

                ' ControlProc is given the jobID, so TMSFMT and TSHFMT share this download class
                ' and differ only in the ID passed and in whether UpdateMSE or UpdateSHO follows.
                If objITE042.ControlProc(jobID) = True Then

                    If objITE043.UpdateMSE = False Then

                        ' A failed update is reported only through a message box labelled as the
                        ' store master; the method still returns True afterwards.
                        ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "店マスタ：" & "更新に失敗しました。", c_MSG_T)

                    End If

                Else

                    ' The message text depends on the protocol and on the company code looked up
                    ' in ITCCMH, as worked out in LPstrErr_Msg.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "店マスタ：" & LPstrErr_Msg(clsITE099.strProtocol), c_MSG_T)

                End If

                objITE043 = Nothing

            ' Same flow as TMSFMT, but it calls UpdateSHO and labels its messages as the product
            ' master.
            Case "TSHFMT"
                'ダウンロード & 更新処理
                Dim clsITE099 As New ClsITE099

                ITZ99Z.p_ITZ09E.GetConfFile("ITEP")

                Dim objITE042 As ClsITE042 = New ClsITE042(ITZ99Z, clsITE099)
                Dim objITE043 As ITEP.ClsITE043 = New ITEP.ClsITE043(ITZ99Z, clsITE099)

                If objITE042.ControlProc(jobID) = True Then

                    If objITE043.UpdateSHO = False Then

                        ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "商品マスタ：" & "更新に失敗しました。", c_MSG_T)

                    End If

                Else

                    ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "商品マスタ：" & LPstrErr_Msg(clsITE099.strProtocol), c_MSG_T)

                End If

                objITE043 = Nothing

            Case Else
                'nop
        End Select

        ' NSD と同じく、選んだ処理を終えたら True (出荷の送信失敗は上で False)
        Return True

    End Function


    ''=====================================================================================
    '''   処理名: データ展開処理
    '''   機能  : 
    '''   返り値: True,False
    '''===================================================================================== 
    Private Function LPblnElapsed_NSD() As Boolean
        Dim strSQL As String
        Dim dsWork As DataSet = New DataSet
        Dim datNow As Date = Now
        Dim chkSql As String = ""

        ' When the yyyy pattern gives fewer than four characters, the time is rebuilt another way.
        ' The yyMMdd form goes through GetSeireki with the p_dsiTeranConf table, six characters
        ' from the third position of that result are formatted by EditDateSrash, and the current
        ' HH:mm:ss is appended. Otherwise the plain yyyy/MM/dd HH:mm:ss form is used.
        If Format(DateTime.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(DateTime.Now, "HH:mm:ss")
        Else
            strNow = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' Only TSYFMT, TJYFMT and TIYFMT have work here. TMSFMT, TSHFMT and any other ID fall to
        ' Case Else and return True.
        Select Case jobID

            Case "TSYFMT"

                '出荷データダウンロード & 展開処理
                Dim objFrm As ITCP.ClsPRISATRO099 = New ITCP.ClsPRISATRO099(ITZ99Z)
                Dim objPRISATRO023 As ITCP.ClsPRISATRO023
                Dim objPRISATRO024 As ITCP.ClsPRISATRO024

                ' If the ITCP configuration fails to load, or LP_DataCheckProc returns False, the
                ' whole branch is skipped and the method returns True.
                If ITZ99Z.p_ITZ09E.GetConfFile("ITCP") = True Then

                    objPRISATRO023 = New ITCP.ClsPRISATRO023(ITZ99Z, objFrm)

                    If objPRISATRO023.LP_DataCheckProc() = True Then

                        ' strNow is the single timestamp for this run. It goes to PRISATRO023 before
                        ' the insert and later to PRISATRO024 and the dataset query. All three must see
                        ' the identical string, or the inserted rows are not found again.
                        objPRISATRO023.p_STRUpdateTime = strNow
                        ' LPblnInsertDB runs after p_STRUpdateTime is set, so the inserted rows
                        ' carry strNow. A failed insert ends the job with False before any DataSet
                        ' is built.
                        If objPRISATRO023.LPblnInsertDB() = False Then

                            ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "データの更新に失敗しました", c_MSG_T)
                            Return False

                        End If

                        ' Only rows for this chain and vendor whose SSH_SHS_DT formats to this
                        ' time and whose SSH_DEL_F is 0 are read back. The result goes into the
                        ' class field dsTemp.
                        LP_CreateDataSet_NSK(objPRISATRO023.p_STRUpdateTime)

                        ' PRISATRO024 receives the same time string through its constructor.
                        objPRISATRO024 = New ITCP.ClsPRISATRO024(ITZ99Z, objFrm, objPRISATRO023.p_STRUpdateTime)

                        ' PRISATRO024 works on the DataSet just built by LP_CreateDataSet_NSK, so that
                        ' call must come first.
                        objPRISATRO024.dsTemp = Me.dsTemp
                        objPRISATRO024.strFileID = jobID
                        objPRISATRO024.strFormat = "FIXED"
                        objPRISATRO024.strReRunMode = String.Empty

                        ' 出荷データ用展開処理クラスのコントロールメソッドをコール
                        If objPRISATRO024.ControlProc = False Then
                            ' When ControlProc fails, the rows inserted for this run are removed
                            ' inside a transaction. A successful delete is committed and
                            ' processing goes on to the proof list; a failed delete is rolled back
                            ' and ends the job with False.
                            ITZ99Z.p_ITZ09D.BeginTrans()
                            If objPRISATRO023.LPblnDeleteDB = True Then
                                ITZ99Z.p_ITZ09D.CommitTrans()
                            Else
                                ITZ99Z.p_ITZ09D.RollbackTrans()
                                Return False
                            End If
                        Else

                            ' On success LPblnUpdCMH is given PRISATRO024, and then LP_UpdJYO_KBN
                            ' runs. The first one to return False ends the job with False, so a
                            ' failure in LPblnUpdCMH skips LP_UpdJYO_KBN.
                            If objPRISATRO023.LPblnUpdCMH(objPRISATRO024) = False Then

                                Return False

                            End If

                            If objPRISATRO023.LP_UpdJYO_KBN() = False Then

                                Return False

                            End If
                        End If

                        Dim clsPRISATRO081 As ClsPRISATRO081 = New ClsPRISATRO081(ITZ99Z, objFrm)
                        ' The proof SQL from LP_CreateSQLProof is passed straight to
                        ' LP_CreateDataSetProof. Whatever that call leaves in dsTempProof is
                        ' handed to the report object before blnProof is checked.
                        Dim blnProof As Boolean = objPRISATRO023.LP_CreateDataSetProof(objPRISATRO023.LP_CreateSQLProof())
                        clsPRISATRO081.dsTemp = objPRISATRO023.dsTempProof

                        ' When blnProof is False, execution falls through to the Dispose below and
                        ' the branch ends with True.
                        If Not blnProof Then
                            ' A proof whose rows could not be read is neither printed nor stamped.
                        ElseIf clsPRISATRO081.PrintReport = True Then

                            ' LPblnUpdSSH records the proof issue time only after a successful
                            ' print. Its failure message uses its own title instead of c_MSG_T.
                            If objPRISATRO023.LPblnUpdSSH() = False Then

                                ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "帳票発行日時の更新に失敗しました。", "出荷送信")
                                clsPRISATRO081.Dispose()
                                Return False
                            End If

                        Else
                            ' A failed print ends the job with False; earlier database changes
                            ' made in this branch are not undone here.
                            clsPRISATRO081.Dispose()
                            Return False
                        End If

                        clsPRISATRO081.Dispose()
                        clsPRISATRO081 = Nothing

                    End If

                End If

                objPRISATRO023 = Nothing
                objPRISATRO024 = Nothing

            Case "TJYFMT"

                'CEOのデータ展開処理
                Dim oITA099 As New ClsITA099
                ' paraDr is reused by every configuration lookup in this branch, and each check
                ' reads only paraDr(0) after its lookup succeeds.
                Dim paraDr() As DataRow = Nothing
                Dim objITA012 As ITAP.ClsITA012
                Dim clsITA014 As ITAP.ClsITA014
                Dim clsITA091 As ITAP.ClsITA091 = Nothing

                ' Without the ITAP configuration the branch does nothing and the method returns
                ' True.
                If ITZ99Z.p_ITZ09E.GetConfFile("ITAP") = True Then

                    objITA012 = New ITAP.ClsITA012(ITZ99Z, oITA099)
                    objITA012.strFileID = jobID
                    objITA012.p_blnSaiJyushin = False

                    'ダウンロード処理起動
                    If objITA012.BiginDownload = False Then

                        'ダウンロードに失敗した場合

                        Return False

                    End If

                    'データ展開処理クラス
                    clsITA014 = New ITAP.ClsITA014(ITZ99Z, oITA099)
                    clsITA014.p_strFileID = jobID
                    clsITA014.p_strFormat = "FIXED"
                    ' The importer reads the file that BiginDownload produced, found through
                    ' objITA012.strOutfileName, and takes the CMH number from the same download.
                    clsITA014.p_strFilePath = objITA012.strOutfileName
                    ' CInt narrows the Long CMH number. A value outside the Integer range raises
                    ' an OverflowException, which JobProc's Catch turns into a False result.
                    clsITA014.p_intCMHNO = CInt(objITA012.lngCMHNO)

                    '展開処理実行
                    If clsITA014.ImportData(False) = False Then

                        'データ展開に失敗した場合

                        Return False

                    End If

                    'データ展開成功

                    'ピッキングリスト出力確認

                    If clsITA014.p_blnContainsData = True Then

                        ' Reports are considered only when the import found data and the ITA01
                        ' section loads. Each report is gated by its own CLSITA011 setting, whose
                        ' VALUE may be anything except FALSE, and each builds a fresh class-field
                        ' dsTemp. The proof list also prints whenever p_blnContainError is True,
                        ' even when chkProof is FALSE.
                        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", "ITA01") = True Then

                            'プルーフリスト出力
                            If clsITA014.p_blnContainError = True OrElse _
                                (ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkProof", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), paraDr) = True AndAlso paraDr(0)("VALUE") <> "FALSE") Then
                                ''クリア
                                dsTemp = Nothing

                                ''クリアしてからインスタンス
                                dsTemp = New DataSet

                                'DataSet生成処理→プルーフリスト
                                If clsITA014.CreateDSProof(dsTemp) = False Then Return True

                                ''プルーフリスト発行処理
                                clsITA091 = New ITAP.ClsITA091(ITZ99Z, oITA099)
                                ' If CreateDSProof returns False, the whole job ends with True
                                ' just above, so none of the later picking, slip, delivery or
                                ' receipt reports are produced.
                                clsITA091.dsTemp = dsTemp    ''dsTempをパラメータでセット

                                '***上代厚さしきい値***Start
                                If clsITA091.PrintReport(1) = False Then

                                    ''終了前処理
                                    clsITA091.Dispose()
                                    ' The proof list is printed with code 1. The reports below use
                                    ' 3 for picking by store, 2 for picking by product, 4 for the
                                    ' delivery statement and 5 for the goods receipt.
                                    Return False

                                End If
                                '***上代厚さしきい値***End

                                'プルーフリスト発行日時セット

                                If clsITA014.LPblnUpdDSH("PROOF") = False Then

                                    ' LPblnUpdDSH stamps the issue time for the report kind named
                                    ' by its argument: PROOF here, then MSE, SHO, DEN, NOUHIN and
                                    ' BUPPIN below. It runs only after a successful print, so when
                                    ' it fails the report has already been printed.
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "プルーフリスト発行日時の更新に失敗しました。", c_MSG_T)

                                    clsITA091.Dispose()
                                    Return False

                                End If
                                ''終了前処理
                                clsITA091.Dispose()

                            End If

                            '店別ピッキングリスト出力
                            If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkPicking_M", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), paraDr) = True AndAlso paraDr(0)("VALUE") <> "FALSE" Then

                                ''DataSetのクリア
                                dsTemp = Nothing

                                ''クリアしてからインスタンス化
                                dsTemp = New DataSet

                                'DataSet生成処理→ピッキングリスト
                                If clsITA014.CreateDSPicking_M(dsTemp) = True Then
                                    ' A picking DataSet that cannot be built skips only this
                                    ' report, and processing goes on with the next setting.
                                    clsITA091 = New ITAP.ClsITA091(ITZ99Z, oITA099)
                                    'dsTemp値のセット
                                    clsITA091.dsTemp = dsTemp
                                    '***上代厚さしきい値***Start
                                    If clsITA091.PrintReport(3) = False Then

                                        ''終了前処理
                                        clsITA091.Dispose()
                                        Return False

                                    End If
                                    '***上代厚さしきい値***End
                                    'ピッキングリスト発行日時セット

                                    If clsITA014.LPblnUpdDSH("MSE") = False Then

                                        ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "店別ピッキング発行日時の更新に失敗しました。", c_MSG_T)

                                        clsITA091.Dispose()
                                        Return False

                                    End If

                                    ''終了前処理
                                    clsITA091.Dispose()

                                End If

                            End If

                            '商品別ピッキングリスト出力
                            If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkPicking_S", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), paraDr) = True AndAlso paraDr(0)("VALUE") <> "FALSE" Then

                                ''DataSetのクリア
                                dsTemp = Nothing

                                ''クリアしてからインスタンス化
                                dsTemp = New DataSet

                                'DataSet生成処理→ピッキングリスト
                                If clsITA014.CreateDSPicking_S(dsTemp) = True Then
                                    ' As with the store list, a False from CreateDSPicking_S skips
                                    ' just this report.
                                    clsITA091 = New ITAP.ClsITA091(ITZ99Z, oITA099)
                                    'dsTemp値のセット
                                    clsITA091.dsTemp = dsTemp

                                    If clsITA091.PrintReport(2) = False Then

                                        ''終了前処理
                                        clsITA091.Dispose()
                                        Return False

                                    End If

                                    'ピッキングリスト発行日時セット

                                    If clsITA014.LPblnUpdDSH("SHO") = False Then

                                        ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "商品別ピッキング発行日時の更新に失敗しました。", c_MSG_T)

                                        clsITA091.Dispose()
                                        Return False

                                    End If

                                    ''終了前処理
                                    clsITA091.Dispose()

                                End If

                            End If

                            '伝票出力
                            If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkDenpyo", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), paraDr) = True AndAlso paraDr(0)("VALUE") <> "FALSE" Then

                                ''クリア

                                dsTemp = Nothing


                                ''クリアしてからインスタンス化

                                dsTemp = New DataSet

                                'DataSet生成処理→伝票
                                If clsITA014.CreateDSDenpyo(dsTemp) = True Then

                                    ''伝票発行クラス


                                    Dim objITA052 As ClsITA052 = New ClsITA052(ITZ99Z, oITA099)


                                    ''dsTemp値のセット



                                    objITA052.dsTemp = dsTemp

                                    ''伝票発行処理
                                    If objITA052.PrintReport() = False Then
                                        objITA052.Dispose()
                                        Return False
                                    End If

                                    ' The DEN stamp follows a successful slip print from
                                    ' ClsITA052, the only report in this branch not printed
                                    ' through ClsITA091.
                                    If clsITA014.LPblnUpdDSH("DEN") = False Then

                                        ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "伝票発行日時の更新に失敗しました。", c_MSG_T)

                                        objITA052.Dispose()
                                        Return False

                                    End If

                                    ''終了前処理
                                    objITA052.Dispose()

                                End If

                            End If
                            '納品明細書発行
                            If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkNouhin", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), paraDr) = True AndAlso paraDr(0)("VALUE") <> "FALSE" Then
                                dsTemp = Nothing
                                dsTemp = New DataSet
                                ' CreateDSNouhin_Buppin is called twice with the same arguments. A
                                ' first result of 2 ends the job with False; the report prints
                                ' only when the second result is not 1, so a second result of 1
                                ' skips the report without an error.
                                If clsITA014.CreateDSNouhin_Buppin(dsTemp, "Nouhin") = 2 Then
                                    Return False
                                End If
                                If clsITA014.CreateDSNouhin_Buppin(dsTemp, "Nouhin") <> 1 Then

                                    clsITA091 = New ITAP.ClsITA091(ITZ99Z, oITA099)
                                    clsITA091.dsTemp = dsTemp

                                    'Invoice Print                   
                                    If clsITA091.PrintReport(4) = False Then
                                        clsITA091.Dispose()
                                        Return False
                                    End If

                                    '発行日時を更新
                                    If clsITA014.LPblnUpdDSH("NOUHIN") = False Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "納品明細書発行日時の更新に失敗しました。", c_MSG_T)
                                        clsITA091.Dispose()
                                        Return False
                                    Else
                                        clsITA091.Dispose()
                                    End If
                                End If

                            End If

                            '物品受領書発行
                            If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITA011", "chkBuppin", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITA01"), paraDr) = True AndAlso paraDr(0)("VALUE") <> "FALSE" Then
                                dsTemp = Nothing
                                dsTemp = New DataSet
                                ' Same result codes as the delivery statement, with Buppin as the
                                ' kind and report code 5.
                                If clsITA014.CreateDSNouhin_Buppin(dsTemp, "Buppin") = 2 Then
                                    Return False
                                End If
                                If clsITA014.CreateDSNouhin_Buppin(dsTemp, "Buppin") <> 1 Then

                                    clsITA091 = New ITAP.ClsITA091(ITZ99Z, oITA099)
                                    clsITA091.dsTemp = dsTemp

                                    'Invoice Print                   
                                    If clsITA091.PrintReport(5) = False Then
                                        clsITA091.Dispose()
                                        Return False
                                    End If

                                    '発行日時を更新
                                    If clsITA014.LPblnUpdDSH("BUPPIN") = False Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(treaty30, "物品受領書発行日時の更新に失敗しました。", c_MSG_T)
                                        clsITA091.Dispose()
                                        Return False

                                    Else
                                        clsITA091.Dispose()
                                    End If

                                End If

                            End If

                        End If
                    End If
                End If

                ' Only the downloader and importer references are cleared here; every ClsITA091
                ' and ClsITA052 object was disposed where it was used.
                objITA012 = Nothing
                clsITA014 = Nothing

            Case "TIYFMT"

                '個別在庫データダウンロードと展開処理

                '*>個別在庫データ受信
                Dim oITI099 As New ITIP.ClsITI099

                Dim oITI011 As ClsITI011
                Dim objITI012 As ITIP.ClsITI012
                Dim objITI013 As ITIP.ClsITI013
                Dim paraDr() As DataRow = Nothing
                Dim strSchemaPath As String

                ' Both the ITIP configuration and its ITI01 section must load. If either fails,
                ' nothing runs and the method returns True.
                If ITZ99Z.p_ITZ09E.GetConfFile("ITIP") = True AndAlso ITZ99Z.p_ITZ09E.GetConfFile("ITIP", "ITI01") = True Then

                    oITI011 = New ClsITI011(ITZ99Z, oITI099)

                    ' oITI011, objITI012 and objITI013 all share oITI099 and the context.
                    objITI012 = New ClsITI012(ITZ99Z, oITI099)


                    ''個別在庫データダウンロード処理クラスをコール

                    objITI012.strFileID = jobID
                    objITI012.p_blnSaiJyushin = False


                    ''ダウンロード処理以降の処理でテーブル更新時刻を利用する為、インスタンス内変数に値を保持しておく
                    ''使用テーブルは品揃指定ヘッダー(ITTSSH)

                    ''処理の都度、メモリ上の時刻を更新後、ヘッダーテーブルに更新日時を設定する事が重要。
                    ''呼出元ロジックの細かい仕組みを熟知してないと設定されないので注意すること。

                    ''このクラスのメソッドを後で呼出しているので、クラスモジュールレベルで変数宣言し値取得
                    ''サーバー日時取得
                    oITI011.p_STRUpdateYMD = strNow


                    ''ダウンロード処理起動
                    If objITI012.BiginDownload = False Then

                        ''ダウンロードに失敗した場合

                        Return False

                    End If


                    ''データ展開処理クラス
                    objITI013 = New ITIP.ClsITI013(ITZ99Z, oITI099)


                    ''業務日付は処理開始時(プログラム起動時)のシステムより取得した日付であることが大原則
                    ''よって、このメソッドを後で呼出しているので、クラスモジュールレベルで変数宣言し値取得
                    ''本来は全ての展開処理クラスにインスタンス変数展開処理実行日時があるべき

                    objITI013.p_STRUpdateTime = strNow

                    objITI013.p_strFileID = jobID

                    ''フォーマット設定
                    objITI013.p_strFormat = "FIXED"

                    ''ファイルパスを直接設定

                    objITI013.p_strFilePath = objITI012.strOutfileName
                    ' As in TJYFMT, CInt narrows lngCMHNO, so an out-of-range value ends JobProc
                    ' through its Catch with False.
                    objITI013.p_intCMHNO = CInt(objITI012.lngCMHNO)


                    ''展開処理実行
                    If objITI013.ImportData = False Then

                        ''データ展開に失敗した場合

                        Return False

                    End If

                    ' Both reports below are gated by CLSITI011 settings in the ITI01 table, and
                    ' both are skipped when the import found no data.
                    If objITI013.p_blnContainsData = True Then

                        'プルーフリスト出力確認


                        If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITI011", "chkProof", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITI01"), paraDr) = True AndAlso paraDr(0)("VALUE") <> "FALSE" Then
                            ''クリア

                            dsTemp = Nothing

                            ''クリアしてからインスタンス

                            dsTemp = New DataSet

                            ''SQL文作成処理
                            oITI011.LPstrMakeSQL()
                            ''DataSet生成処理→プルーフリスト
                            oITI011.strSchemaPath = String.Empty
                            ' This dataRows is local to the proof block; the consignment block
                            ' below declares its own.
                            Dim dataRows() As DataRow = Nothing
                            'DTD出力パスをマスタ情報より取得
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITI012", "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dataRows) = True Then
                                If IsDBNull(dataRows(0)("VALUE")) = False Then
                                    strSchemaPath = dataRows(0)("VALUE")
                                    ' The configured schema file name is combined with the base
                                    ' schema path that JobProc derived from DTDPATH.
                                    oITI011.strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchemaPath)
                                End If
                            End If

                            ''スキーマパスのチェック
                            If oITI011.strSchemaPath = String.Empty Then
                                ' An empty schema path, caused by a missing or null REPORT entry,
                                ' shows the fileAccess40 message and ends with False. An empty
                                ' report path later shows fileAccess50 in the same way.
                                ITZ99Z.p_ITZ09C.ShowMsgBox(fileAccess40, Nothing, c_MSG_T)
                                Return False
                            End If

                            ''DataSet作成処理
                            If oITI011.LPblnCreateDS(oITI011.strSQL) = False Then Exit Function

                            ''プルーフリスト発行処理
                            ''帳票パスを設定
                            oITI011.strReportPath = String.Empty
                            ' The Exit Function above, taken when LPblnCreateDS fails, also
                            ' returns False, because the method never assigns its own name.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITI012", "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dataRows) = True Then
                                If IsDBNull(dataRows(0)("VALUE")) = False Then
                                    strSchemaPath = dataRows(0)("VALUE")
                                    ' The report file name is resolved against p_strReportPath,
                                    ' which JobProc built from REPORTFLD one directory up followed
                                    ' by the chain code.
                                    oITI011.strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strSchemaPath)
                                End If
                            End If
                            ''帳票パスのチェック
                            If oITI011.strReportPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(fileAccess50, Nothing, c_MSG_T)
                                Return False
                            End If

                            Dim rptClass As ITZP.ClsITZ014 = New ITZP.ClsITZ014(ITZ99Z)

                            ' PrepareReport is given oITI011.dsTemp, the DataSet filled by
                            ' LPblnCreateDS, not the class field dsTemp that was reset at the top
                            ' of this block.
                            rptClass.PrepareReport(oITI011.strReportPath, "RPTITI012", oITI011.dsTemp)

                            'PrintReportメソッドの戻り値がＦａｌｓｅならば
                            If rptClass.PrintReport = False Then Return False

                        End If

                        '委託在庫出力確認


                        If ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", "CLSITI011", "chkIsan", "CHECKED", ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ITI01"), paraDr) = True AndAlso paraDr(0)("VALUE") <> "FALSE" Then
                            ''クリア

                            dsTemp = Nothing


                            ''クリアしてからインスタンス

                            dsTemp = New DataSet


                            ''SQL文作成処理
                            oITI011.LPstrMakeIsanSQL()


                            ''DataSet生成処理→委託在庫リスト
                            oITI011.strSchemaPath = String.Empty
                            Dim dataRows() As DataRow = Nothing
                            'DTD出力パスをマスタ情報より取得
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITI013", "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dataRows) = True Then
                                If IsDBNull(dataRows(0)("VALUE")) = False Then
                                    strSchemaPath = dataRows(0)("VALUE")
                                    oITI011.strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchemaPath)
                                End If
                            End If

                            ''スキーマパスのチェック
                            If oITI011.strSchemaPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(fileAccess40, Nothing, c_MSG_T)
                                Return False
                            End If

                            ''DataSet作成処理

                            If oITI011.LPblnCreateIsanDS(oITI011.strSQL) = False Then Exit Function


                            ''委託在庫リスト発行処理
                            ''帳票パスを設定
                            oITI011.strReportPath = String.Empty
                            ' A failed LPblnCreateIsanDS leaves through the same Exit Function
                            ' route and so also returns False.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", "RPTITI013", "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dataRows) = True Then
                                If IsDBNull(dataRows(0)("VALUE")) = False Then
                                    strSchemaPath = dataRows(0)("VALUE")
                                    oITI011.strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strSchemaPath)
                                End If
                            End If
                            ''帳票パスのチェック
                            If oITI011.strReportPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(fileAccess50, Nothing, c_MSG_T)
                                Return False
                            End If
                            Dim rptClass As ITZP.ClsITZ014 = New ITZP.ClsITZ014(ITZ99Z)

                            ' The consignment list uses the RPTITI013 entries for both its schema
                            ' and its report file, just as the proof list uses RPTITI012.
                            rptClass.PrepareReport(oITI011.strReportPath, "RPTITI013", oITI011.dsTemp)

                            ''PrintReportメソッドの戻り値がＦａｌｓｅならば
                            If rptClass.PrintReport = False Then Return False

                        End If

                    End If

                End If

                objITI012 = Nothing
                objITI013 = Nothing

            Case Else
                'nop

        End Select

        ' Reached by every branch that did not return early, including branches whose
        ' configuration failed to load.
        Return True

    End Function

    ''' <summary>
    ''' Loads the shipment header, detail and sub-detail rows stored at strDate into the class field
    ''' dsTemp. ITTSSH is left-joined to ITTSSM on eight key columns, and ITTSSM to ITTSSS on those
    ''' plus the line number, so a header with no details still yields one row with null detail
    ''' columns. Two aliases differ from their source columns: SSM_HTK_KBN comes back as SSM_HUT_KBN
    ''' and SSM_HDK_KBN as SSM_HID_KBN.
    ''' </summary>
    Private Function LP_CreateDataSet_NSK(ByVal strDate As String) As String

        'DataSet内容クリア
        Me.dsTemp = Nothing

        'DataSetのメモリ消費を抑えるため、毎回クリア後インスタンス
        Me.dsTemp = New DataSet

        '対象データ取得
        Dim strSQL As String

        ''SQL文設定
        strSQL = "SELECT " & _
            " ITTSSH.SSH_SYA_CD   AS SSH_SYA_CD   " & vbCrLf & _
            ",ITTSSH.SSH_BST_CD   AS SSH_BST_CD   " & vbCrLf & _
            ",ITTSSH.SSH_MSE_CD   AS SSH_MSE_CD   " & vbCrLf & _
            ",ITTSSH.SSH_SEI_CD   AS SSH_SEI_CD   " & vbCrLf & _
            ",ITTSSH.SSH_TRI_CD   AS SSH_TRI_CD   " & vbCrLf & _
            ",ITTSSH.SSH_NOU_DT   AS SSH_NOU_DT   " & vbCrLf & _
            ",ITTSSH.SSH_DEN_NO   AS SSH_DEN_NO   " & vbCrLf & _
            ",ITTSSH.SSH_REN_NO   AS SSH_REN_NO   " & vbCrLf & _
            ",ITTSSH.SSH_CMH_NO   AS SSH_CMH_NO   " & vbCrLf & _
            ",ITTSSH.SSH_DAT_KBN  AS SSH_DAT_KBN  " & vbCrLf & _
            ",ITTSSH.SSH_SOU_CD   AS SSH_SOU_CD   " & vbCrLf & _
            ",ITTSSH.SSH_NYT_NO   AS SSH_NYT_NO   " & vbCrLf & _
            ",ITTSSH.SSH_GYO_MSG  AS SSH_GYO_MSG  " & vbCrLf & _
            ",ITTSSH.SSH_DAT_DT   AS SSH_DAT_DT   " & vbCrLf & _
            ",ITTSSH.SSH_TCY_DT   AS SSH_TCY_DT   " & vbCrLf & _
            ",ITTSSH.SSH_SHU_DT   AS SSH_SHU_DT   " & vbCrLf & _
            ",ITTSSH.SSH_BUN_CD   AS SSH_BUN_CD   " & vbCrLf & _
            ",ITTSSH.SSH_DEN_KBN  AS SSH_DEN_KBN  " & vbCrLf & _
            ",ITTSSH.SSH_KTO_CD   AS SSH_KTO_CD   " & vbCrLf & _
            ",ITTSSH.SSH_URI_CD   AS SSH_URI_CD   " & vbCrLf & _
            ",ITTSSH.SSH_NBA_CD   AS SSH_NBA_CD   " & vbCrLf & _
            ",ITTSSH.SSH_MSG      AS SSH_MSG      " & vbCrLf & _
            ",ITTSSH.SSH_TOK_KBN  AS SSH_TOK_KBN  " & vbCrLf & _
            ",ITTSSH.SSH_KIK_CD   AS SSH_KIK_CD   " & vbCrLf & _
            ",ITTSSH.SSH_HAT_DT   AS SSH_HAT_DT   " & vbCrLf & _
            ",ITTSSH.SSH_SYA_KANA AS SSH_SYA_KANA " & vbCrLf & _
            ",ITTSSH.SSH_SYA_NM   AS SSH_SYA_NM   " & vbCrLf & _
            ",ITTSSH.SSH_MSE_KANA AS SSH_MSE_KANA " & vbCrLf & _
            ",ITTSSH.SSH_MSE_NM   AS SSH_MSE_NM   " & vbCrLf & _
            ",ITTSSH.SSH_HSI_CD   AS SSH_HSI_CD   " & vbCrLf & _
            ",ITTSSH.SSH_NOS_CD   AS SSH_NOS_CD   " & vbCrLf & _
            ",ITTSSH.SSH_SEI_KANA AS SSH_SEI_KANA " & vbCrLf & _
            ",ITTSSH.SSH_SEI_NM   AS SSH_SEI_NM   " & vbCrLf & _
            ",ITTSSH.SSH_NOS_KANA AS SSH_NOS_KANA " & vbCrLf & _
            ",ITTSSH.SSH_NOS_NM   AS SSH_NOS_NM   " & vbCrLf & _
            ",ITTSSH.SSH_JCK_CD   AS SSH_JCK_CD   " & vbCrLf & _
            ",ITTSSH.SSH_SSB_CD   AS SSH_SSB_CD   " & vbCrLf & _
            ",ITTSSH.SSH_NTS_CD   AS SSH_NTS_CD   " & vbCrLf & _
            ",ITTSSH.SSH_KAG_NO   AS SSH_KAG_NO   " & vbCrLf & _
            ",ITTSSH.SSH_OKR_NO   AS SSH_OKR_NO   " & vbCrLf & _
            ",ITTSSH.SSH_USO_NM   AS SSH_USO_NM   " & vbCrLf & _
            ",ITTSSH.SSH_USO_REN  AS SSH_USO_REN  " & vbCrLf & _
            ",ITTSSH.SSH_BUT_MSG  AS SSH_BUT_MSG  " & vbCrLf & _
            ",ITTSSH.SSH_NDN_KBN  AS SSH_NDN_KBN  " & vbCrLf & _
            ",ITTSSH.SSH_ROT_KBN  AS SSH_ROT_KBN  " & vbCrLf & _
            ",ITTSSH.SSH_NGK_GOU  AS SSH_NGK_GOU  " & vbCrLf & _
            ",ITTSSH.SSH_TNH_DT   AS SSH_TNH_DT   " & vbCrLf & _
            ",ITTSSH.SSH_FIL_CHR1 AS SSH_FIL_CHR1 " & vbCrLf & _
            ",ITTSSH.SSH_FIL_CHR2 AS SSH_FIL_CHR2 " & vbCrLf & _
            ",ITTSSH.SSH_FIL_CHR3 AS SSH_FIL_CHR3 " & vbCrLf & _
            ",ITTSSH.SSH_FIL_CHR4 AS SSH_FIL_CHR4 " & vbCrLf & _
            ",ITTSSH.SSH_FIL_CHR5 AS SSH_FIL_CHR5 " & vbCrLf & _
            ",ITTSSH.SSH_FIL_NUM1 AS SSH_FIL_NUM1 " & vbCrLf & _
            ",ITTSSH.SSH_FIL_NUM2 AS SSH_FIL_NUM2 " & vbCrLf & _
            ",ITTSSH.SSH_FIL_NUM3 AS SSH_FIL_NUM3 " & vbCrLf & _
            ",ITTSSH.SSH_FIL_NUM4 AS SSH_FIL_NUM4 " & vbCrLf & _
            ",ITTSSH.SSH_FIL_NUM5 AS SSH_FIL_NUM5 " & vbCrLf & _
            ",ITTSSH.SSH_STS_DT   AS SSH_STS_DT   " & vbCrLf & _
            ",ITTSSH.SSH_PRF_DT   AS SSH_PRF_DT   " & vbCrLf & _
            ",ITTSSH.SSH_SHH_DT   AS SSH_SHH_DT   " & vbCrLf & _
            ",ITTSSH.SSH_SJN_DT   AS SSH_SJN_DT   " & vbCrLf & _
            ",ITTSSH.SSH_SHO_KBN  AS SSH_SHO_KBN  " & vbCrLf & _
            ",ITTSSH.SSH_SHS_DT   AS SSH_SHS_DT   " & vbCrLf & _
            ",ITTSSM.SSM_GYO_NO   AS SSM_GYO_NO   " & vbCrLf & _
            ",ITTSSM.SSM_CMH_NO   AS SSM_CMH_NO   " & vbCrLf & _
            ",ITTSSM.SSM_MHD_NO   AS SSM_MHD_NO   " & vbCrLf & _
            ",ITTSSM.SSM_ITF_CD   AS SSM_ITF_CD   " & vbCrLf & _
            ",ITTSSM.SSM_JAN_CD   AS SSM_JAN_CD   " & vbCrLf & _
            ",ITTSSM.SSM_KJN_CD   AS SSM_KJN_CD   " & vbCrLf & _
            ",ITTSSM.SSM_HSH_CD   AS SSM_HSH_CD   " & vbCrLf & _
            ",ITTSSM.SSM_SHO_CD   AS SSM_SHO_CD   " & vbCrLf & _
            ",ITTSSM.SSM_SHO_KANA AS SSM_SHO_KANA " & vbCrLf & _
            ",ITTSSM.SSM_SHO_NM   AS SSM_SHO_NM   " & vbCrLf & _
            ",ITTSSM.SSM_SIZ_CD   AS SSM_SIZ_CD   " & vbCrLf & _
            ",ITTSSM.SSM_IRO_CD   AS SSM_IRO_CD   " & vbCrLf & _
            ",ITTSSM.SSM_SIZ_KANA AS SSM_SIZ_KANA " & vbCrLf & _
            ",ITTSSM.SSM_IRO_KANA AS SSM_IRO_KANA " & vbCrLf & _
            ",ITTSSM.SSM_SU       AS SSM_SU       " & vbCrLf & _
            ",ITTSSM.SSM_HTN_SU   AS SSM_HTN_SU   " & vbCrLf & _
            ",ITTSSM.SSM_HTN_KBN  AS SSM_HTN_KBN  " & vbCrLf & _
            ",ITTSSM.SSM_IRISU    AS SSM_IRISU    " & vbCrLf & _
            ",ITTSSM.SSM_TEI_SU   AS SSM_TEI_SU   " & vbCrLf & _
            ",ITTSSM.SSM_TEI_TAN  AS SSM_TEI_TAN  " & vbCrLf & _
            ",ITTSSM.SSM_TEI_GNK  AS SSM_TEI_GNK  " & vbCrLf & _
            ",ITTSSM.SSM_TEI_BIK  AS SSM_TEI_BIK  " & vbCrLf & _
            ",ITTSSM.SSM_BAN_SU   AS SSM_BAN_SU   " & vbCrLf & _
            ",ITTSSM.SSM_SEI_GEN  AS SSM_SEI_GEN  " & vbCrLf & _
            ",ITTSSM.SSM_GEN_TAN  AS SSM_GEN_TAN  " & vbCrLf & _
            ",ITTSSM.SSM_BAI_TAN  AS SSM_BAI_TAN  " & vbCrLf & _
            ",ITTSSM.SSM_SEI_GAK  AS SSM_SEI_GAK  " & vbCrLf & _
            ",ITTSSM.SSM_GEN_GAK  AS SSM_GEN_GAK  " & vbCrLf & _
            ",ITTSSM.SSM_BAI_GAK  AS SSM_BAI_GAK  " & vbCrLf & _
            ",ITTSSM.SSM_LOT_NO   AS SSM_LOT_NO   " & vbCrLf & _
            ",ITTSSM.SSM_SBR_CD   AS SSM_SBR_CD   " & vbCrLf & _
            ",ITTSSM.SSM_PAR_MSU  AS SSM_PAR_MSU  " & vbCrLf & _
            ",ITTSSM.SSM_PAR_DSU  AS SSM_PAR_DSU  " & vbCrLf & _
            ",ITTSSM.SSM_KPN_SU   AS SSM_KPN_SU   " & vbCrLf & _
            ",ITTSSM.SSM_KPN_RYU  AS SSM_KPN_RYU  " & vbCrLf & _
            ",ITTSSM.SSM_FIL_CHR1 AS SSM_FIL_CHR1 " & vbCrLf & _
            ",ITTSSM.SSM_FIL_CHR2 AS SSM_FIL_CHR2 " & vbCrLf & _
            ",ITTSSM.SSM_FIL_CHR3 AS SSM_FIL_CHR3 " & vbCrLf & _
            ",ITTSSM.SSM_FIL_CHR4 AS SSM_FIL_CHR4 " & vbCrLf & _
            ",ITTSSM.SSM_FIL_CHR5 AS SSM_FIL_CHR5 " & vbCrLf & _
            ",ITTSSM.SSM_FIL_NUM1 AS SSM_FIL_NUM1 " & vbCrLf & _
            ",ITTSSM.SSM_FIL_NUM2 AS SSM_FIL_NUM2 " & vbCrLf & _
            ",ITTSSM.SSM_FIL_NUM3 AS SSM_FIL_NUM3 " & vbCrLf & _
            ",ITTSSM.SSM_FIL_NUM4 AS SSM_FIL_NUM4 " & vbCrLf & _
            ",ITTSSM.SSM_FIL_NUM5 AS SSM_FIL_NUM5 " & vbCrLf & _
            ",ITTSSM.SSM_STS_DT   AS SSM_STS_DT   " & vbCrLf & _
            ",ITTSSM.SSM_SEI_DT   AS SSM_SEI_DT   " & vbCrLf & _
            ",ITTSSM.SSM_SHO_DT   AS SSM_SHO_DT   " & vbCrLf & _
            ",ITTSSM.SSM_HTK_KBN  AS SSM_HUT_KBN  " & vbCrLf & _
            ",ITTSSM.SSM_HDK_KBN  AS SSM_HID_KBN  " & vbCrLf & _
            ",ITTSSM.SSM_USE_DT   AS SSM_USE_DT   " & vbCrLf & _
            ",ITTSSM.SSM_SEI_GYO  AS SSM_SEI_GYO  " & vbCrLf & _
            ",ITTSSS.SSS_SEI_GYO  AS SSS_SEI_GYO  " & vbCrLf & _
            ",ITTSSS.SSS_SEI_DT   AS SSS_SEI_DT   " & vbCrLf & _
            ",ITTSSS.SSS_SHO_DT   AS SSS_SHO_DT   " & vbCrLf & _
            ",ITTSSS.SSS_STN_SU   AS SSS_STN_SU   " & vbCrLf & _
            ",ITTSSS.SSS_SU       AS SSS_SU       " & vbCrLf & _
            ",ITTSSS.SSS_FIL_CHR1 AS SSS_FIL_CHR1 " & vbCrLf & _
            ",ITTSSS.SSS_FIL_CHR2 AS SSS_FIL_CHR2 " & vbCrLf & _
            ",ITTSSS.SSS_FIL_CHR3 AS SSS_FIL_CHR3 " & vbCrLf & _
            ",ITTSSS.SSS_FIL_CHR4 AS SSS_FIL_CHR4 " & vbCrLf & _
            ",ITTSSS.SSS_FIL_CHR5 AS SSS_FIL_CHR5 " & vbCrLf & _
            ",ITTSSS.SSS_FIL_NUM1 AS SSS_FIL_NUM1 " & vbCrLf & _
            ",ITTSSS.SSS_FIL_NUM2 AS SSS_FIL_NUM2 " & vbCrLf & _
            ",ITTSSS.SSS_FIL_NUM3 AS SSS_FIL_NUM3 " & vbCrLf & _
            ",ITTSSS.SSS_FIL_NUM4 AS SSS_FIL_NUM4 " & vbCrLf & _
            ",ITTSSS.SSS_FIL_NUM5 AS SSS_FIL_NUM5 " & vbCrLf & _
            " FROM ( ITTSSH " & vbCrLf & _
            " LEFT JOIN ITTSSM " & vbCrLf & _
            "     ON  (ITTSSM.SSM_SYA_CD = ITTSSH.SSH_SYA_CD)  " & vbCrLf & _
            "     AND (ITTSSM.SSM_BST_CD = ITTSSH.SSH_BST_CD)  " & vbCrLf & _
            "     AND (ITTSSM.SSM_MSE_CD = ITTSSH.SSH_MSE_CD)  " & vbCrLf & _
            "     AND (ITTSSM.SSM_SEI_CD = ITTSSH.SSH_SEI_CD)  " & vbCrLf & _
            "     AND (ITTSSM.SSM_TRI_CD = ITTSSH.SSH_TRI_CD)  " & vbCrLf & _
            "     AND (ITTSSM.SSM_NOU_DT = ITTSSH.SSH_NOU_DT)  " & vbCrLf & _
            "     AND (ITTSSM.SSM_DEN_NO = ITTSSH.SSH_DEN_NO)  " & vbCrLf & _
            "     AND (ITTSSM.SSM_REN_NO = ITTSSH.SSH_REN_NO)) " & vbCrLf & _
            " LEFT JOIN ITTSSS " & vbCrLf & _
            "     ON  (ITTSSS.SSS_SYA_CD = ITTSSM.SSM_SYA_CD)  " & vbCrLf & _
            "     AND (ITTSSS.SSS_BST_CD = ITTSSM.SSM_BST_CD)  " & vbCrLf & _
            "     AND (ITTSSS.SSS_MSE_CD = ITTSSM.SSM_MSE_CD)  " & vbCrLf & _
            "     AND (ITTSSS.SSS_SEI_CD = ITTSSM.SSM_SEI_CD)  " & vbCrLf & _
            "     AND (ITTSSS.SSS_TRI_CD = ITTSSM.SSM_TRI_CD)  " & vbCrLf & _
            "     AND (ITTSSS.SSS_NOU_DT = ITTSSM.SSM_NOU_DT)  " & vbCrLf & _
            "     AND (ITTSSS.SSS_DEN_NO = ITTSSM.SSM_DEN_NO)  " & vbCrLf & _
            "     AND (ITTSSS.SSS_REN_NO = ITTSSM.SSM_REN_NO)  " & vbCrLf & _
            "     AND (ITTSSS.SSS_GYO_NO = ITTSSM.SSM_GYO_NO)  " & vbCrLf

        ' Rows are limited to this chain and vendor, to SSH_DEL_F equal to 0, and to SSH_SHS_DT
        ' equal to strDate down to the second. strDate is parsed by CDate, which raises an
        ' exception for text that is not a date, and is re-formatted so it matches the FORMAT
        ' output on the SQL side. Ordering by the full key, then the line and sub-line, keeps each
        ' slip's rows together.
        strSQL = strSQL _
            & " WHERE ITTSSH.SSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf _
            & " AND   ITTSSH.SSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf _
            & " AND   FORMAT(ITTSSH.SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & (Format(CDate(strDate), "yyyy/MM/dd HH:mm:ss")) & "'" & vbCrLf _
            & " AND   ITTSSH.SSH_DEL_F  = 0 " & vbCrLf _
            & " ORDER BY ITTSSH.SSH_SYA_CD " _
            & "         ,ITTSSH.SSH_BST_CD" _
            & "         ,ITTSSH.SSH_MSE_CD" _
            & "         ,ITTSSH.SSH_SEI_CD" _
            & "         ,ITTSSH.SSH_TRI_CD" _
            & "         ,ITTSSH.SSH_NOU_DT" _
            & "         ,ITTSSH.SSH_DEN_NO" _
            & "         ,ITTSSH.SSH_REN_NO" _
            & "         ,ITTSSM.SSM_GYO_NO" _
            & "         ,ITTSSS.SSS_SEI_GYO"

        ' Me.dsTemp is set to Nothing again right before OpenDataSet, so the DataSet created at
        ' the top of this method is dropped and the field holds whatever OpenDataSet leaves in it.
        Me.dsTemp = Nothing

        ' The table is named ITTSSHMS, and LPblnElapsed_NSD hands this DataSet to PRISATRO024
        ' through Me.dsTemp.
        ITZ99Z.p_ITZ09D.OpenDataSet(Me.dsTemp, "ITTSSHMS", strSQL)

    End Function

End Class
