' Builds the in-memory data for registering OK slips, receipts, returns and payments, reads the
' text-file layout settings, and prepares proof-list report data. Each LPblnInitDS method loads
' source table schemas into a DataSet and adds empty clones named OKDNH, OKJRH, OKHPH, OKSHH and
' so on. The matching LPblnOKds method then copies rows into those clones, so an Init call must
' run on a DataSet before its OKds counterpart. LPblnGetConfigInfo fills the shared aryCol list
' and the intBaseLen, intIdtPos, intIdtLen and strIdtLine fields, then creates seven objConf
' layout objects for one file format. The CreateDSProof methods shape a report DataSet from a
' configured XSD, copy temporary data into it, and record in int_dsCHK flags whether any temporary
' data existed; Option Strict Off lets the Object values from DataRow.Item be assigned to Integer
' and String fields and compared with strings without casts.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports ITZP
Imports ITYP

Partial Public Class ClsITA016

    '================================<2009.06.01 追加開始>=================================
    '================================<2009.06.01 追加終了>=================================

    'ファイル構成情報格納用

#Region "ＯＫ伝票登録"
    ''' <summary>
    ''' DataSetにOK伝票データを格納する
    ''' </summary>
    ''' <returns>true:正常  false:異常</returns>
    ''' <remarks></remarks>
    Private Function LPblnOKds(ByRef ds As DataSet, ByVal drH As DataRow, ByVal drM() As DataRow) As Boolean

        Dim dr As DataRow

        'OK伝票ヘッダに追加
        dr = ds.Tables("OKDNH").NewRow      '伝票番号等退避
        ' Assigning ItemArray copies the header's values by position into the new row, so OKDNH
        ' must have the same column order as the source, which LPblnInitDS ensures by cloning
        ' ITTDNH.
        dr.ItemArray = drH.ItemArray
        ' Rows.Add applies any constraints the cloned schema kept, so a key already present in
        ' OKDNH raises an exception rather than producing a False result.
        ds.Tables("OKDNH").Rows.Add(dr)

        dim I_4 As Integer
        'OK伝票明細に追加
        For I_4 = 0 To drM.GetUpperBound(0)
            ' Each detail row becomes a new row in OKDNM; an empty drM array (upper bound -1)
            ' skips the loop and stores the header alone.
            dr = ds.Tables("OKDNM").NewRow      '明細情報退避
            dr.ItemArray = drM(I_4).ItemArray
            ds.Tables("OKDNM").Rows.Add(dr)
        Next

        ' No path returns False; a caller sees a failure only as an exception.
        Return True
    End Function
#End Region

#Region "ＯＫ受領登録"
    ''' <summary>
    ''' DataSetにOK受領データを格納する
    ''' </summary>
    ''' <returns>true:正常  false:異常</returns>
    ''' <remarks></remarks>
    Private Function LPblnOKds_Jyuryo(ByRef ds As DataSet, ByVal drH As DataRow) As Boolean

        Dim dr As DataRow

        'OK受領ヘッダに追加
        dr = ds.Tables("OKJRH").NewRow      '受領番号等退避
        ' One receipt header is copied with no detail rows, matching LPblnInitDS_Jyuryo, which
        ' prepares only the header clone OKJRH.
        dr.ItemArray = drH.ItemArray
        ds.Tables("OKJRH").Rows.Add(dr)

        Return True
    End Function
#End Region

#Region "ＯＫ返品登録"
    ''' <summary>
    ''' DataSetにOK返品データを格納する
    ''' </summary>
    ''' <returns>true:正常  false:異常</returns>
    ''' <remarks></remarks>
    Private Function LPblnOKds_Henpin(ByRef ds As DataSet, ByVal drH As DataRow, ByVal drM() As DataRow) As Boolean

        Dim dr As DataRow

        'OK返品ヘッダに追加
        dr = ds.Tables("OKHPH").NewRow      '返品番号等退避
        ' Same positional copy as the slip version; OKHPH is the clone of ITTHPH made by
        ' LPblnInitDS_Henpin.
        dr.ItemArray = drH.ItemArray
        ds.Tables("OKHPH").Rows.Add(dr)

        dim I_4 As Integer

        'OK返品明細に追加
        For I_4 = 0 To drM.GetUpperBound(0)
            dr = ds.Tables("OKHPM").NewRow      '明細情報退避
            ' Each return detail goes to OKHPM; an empty drM leaves only the header.
            dr.ItemArray = drM(I_4).ItemArray
            ds.Tables("OKHPM").Rows.Add(dr)
        Next

        Return True
    End Function
#End Region

#Region "ＯＫ支払登録"
    ''' <summary>
    ''' DataSetにOK支払データを格納する
    ''' </summary>
    ''' <returns>true:正常  false:異常</returns>
    ''' <remarks>親子兄弟のデータセット</remarks>
    Private Function LPblnOKds_Shiharai(ByRef ds As DataSet, _
                                        ByVal drH As DataRow, _
                                        ByVal drM() As DataRow) As Boolean

        Dim dr As DataRow

        'OK支払ヘッダに追加
        dr = ds.Tables("OKSHH").NewRow      '支払番号等退避
        ' This overload writes the header and detail level into OKSHH and OKSHM, while trailer
        ' rows go through the two-argument overload.
        dr.ItemArray = drH.ItemArray
        ds.Tables("OKSHH").Rows.Add(dr)

        dim I_4 As Integer

        'OK支払明細に追加
        For I_4 = 0 To drM.GetUpperBound(0)
            dr = ds.Tables("OKSHM").NewRow      '明細情報退避
            ' Detail rows are copied in array order, one new OKSHM row each.
            dr.ItemArray = drM(I_4).ItemArray
            ds.Tables("OKSHM").Rows.Add(dr)
        Next

        Return True
    End Function

    ''' <summary>
    ''' DataSetにOK支払データを格納する
    ''' </summary>
    ''' <returns>true:正常  false:異常</returns>
    ''' <remarks>親子兄弟孫のデータセット</remarks>
    Private Function LPblnOKds_Shiharai(ByRef ds As DataSet, _
                                        ByVal drT() As DataRow) As Boolean

        Dim dr As DataRow

        ' This overload writes no header, so OKSHT rows are stored without a matching OKSHH row
        ' unless the other overload is also called for the same payment.
        dim I_4 As Integer

        'OK支払トレーラに追加
        For I_4 = 0 To drT.GetUpperBound(0)
            dr = ds.Tables("OKSHT").NewRow   '支払いトレーラ情報退避
            ' As with the other copies, trailer values land by position in the columns cloned from
            ' ITTSHT.
            dr.ItemArray = drT(I_4).ItemArray
            ds.Tables("OKSHT").Rows.Add(dr)
        Next

        Return True
    End Function
#End Region

#Region "データセット初期化"
    ''' <summary>
    ''' OK伝票用データセットを初期化する
    ''' </summary>
    ''' <returns>true:正常</returns>
    ''' <remarks></remarks>
    Private Function LPblnInitDS(ByRef ds As DataSet) As Boolean

        'ITTDNHスキーマ格納
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNH", ds)

        'ITTDNMスキーマ格納
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNM", ds)

        '伝票ヘッダ・明細のリレーションシップ設定
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNM", "ITTDNH", "ITTDNHM", ds)


        'OK伝票ヘッダスキーマ格納
        Dim dt As DataTable = ds.Tables("ITTDNH").Clone
        ' Clone copies the table structure without rows, and the ITTDNHM relation stays on the
        ' source tables, so OKDNH starts empty and is not linked to OKDNM.
        dt.TableName = "OKDNH"
        ' Tables.Add throws DuplicateNameException if OKDNH is already present, so this
        ' initialization can run only once per DataSet.
        ds.Tables.Add(dt)

        'OK伝票明細スキーマ格納
        dt = ds.Tables("ITTDNM").Clone
        ' The renamed clone keeps ITTDNM's column order, which LPblnOKds relies on when it assigns
        ' ItemArray.
        dt.TableName = "OKDNM"
        ds.Tables.Add(dt)

         ' Always True; a failure in schema loading or Tables.Add surfaces as an exception.
         Return True
    End Function
#End Region

#Region "受領データセット初期化"
    ''' <summary>
    ''' OK受領用データセットを初期化する
    ''' </summary>
    ''' <returns>true:正常</returns>
    ''' <remarks></remarks>
    Private Function LPblnInitDS_Jyuryo(ByRef ds As DataSet) As Boolean

        'ITTJRHスキーマ格納
        ITO99Z.p_ITZ09D.GetMDBTableDataSet("ITTJRH", ds)

        'OK受領ヘッダスキーマ格納
        Dim dt As DataTable = ds.Tables("ITTJRH").Clone
        ' Only the receipt header is cloned; no detail table or relation is loaded for receipts.
        dt.TableName = "OKJRH"
        ds.Tables.Add(dt)


        Return True
    End Function
#End Region

#Region "返品データセット初期化"
    ''' <summary>
    ''' OK返品用データセットを初期化する
    ''' </summary>
    ''' <returns>true:正常</returns>
    ''' <remarks></remarks>
    Private Function LPblnInitDS_Henpin(ByRef ds As DataSet) As Boolean

        'ITTHPHスキーマ格納
        ITO99Z.p_ITZ09D.GetMDBTableDataSet("ITTHPH", ds)

        'ITTHPMスキーマ格納
        ITO99Z.p_ITZ09D.GetMDBTableDataSet("ITTHPM", ds)

        '返品ヘッダ・明細のリレーションシップ設定
        ITO99Z.p_ITZ09D.GetMDBTableDataSet("ITTHPM", "ITTHPH", "ITTHPHM", ds)

        'OK返品ヘッダスキーマ格納
        Dim dt As DataTable = ds.Tables("ITTHPH").Clone
        ' Must follow the ITTHPH load above, because Tables("ITTHPH") would otherwise be Nothing
        ' and Clone would fail.
        dt.TableName = "OKHPH"
        ds.Tables.Add(dt)

        'OK返品明細スキーマ格納
        dt = ds.Tables("ITTHPM").Clone
        ' OKHPM mirrors ITTHPM for the detail copies made by LPblnOKds_Henpin.
        dt.TableName = "OKHPM"
        ds.Tables.Add(dt)


        
        Return True
    End Function
#End Region

#Region "支払データセット初期化"
    ''' <summary>
    ''' OK支払用データセットを初期化する
    ''' </summary>
    ''' <returns>true:正常</returns>
    ''' <remarks></remarks>
    Private Function LPblnInitDS_Shiharai(ByRef ds As DataSet) As Boolean

        'ITTSHHスキーマ格納
        ITO99Z.p_ITZ09D.GetMDBTableDataSet("ITTSHH", ds)

        'ITTSHMスキーマ格納
        ITO99Z.p_ITZ09D.GetMDBTableDataSet("ITTSHM", ds)

        'ITTSHTスキーマ格納
        ITO99Z.p_ITZ09D.GetMDBTableDataSet("ITTSHT", ds)

        '支払ヘッダ・明細のリレーションシップ設定
        ITO99Z.p_ITZ09D.GetMDBTableDataSet("ITTSHH", "ITTSHM", "ITTSHHM", ds)

        '支払ヘッダ・トレーラのリレーションシップ設定
        ITO99Z.p_ITZ09D.GetMDBTableDataSet("ITTSHH", "ITTSHT", "ITTSHHT", ds)


        'OK支払ヘッダスキーマ格納
        Dim dt As DataTable = ds.Tables("ITTSHH").Clone
        ' Header, detail and trailer each get an OK clone, giving the three tables that the two
        ' LPblnOKds_Shiharai overloads fill.
        dt.TableName = "OKSHH"
        ds.Tables.Add(dt)

        'OK支払明細スキーマ格納
        dt = ds.Tables("ITTSHM").Clone
        dt.TableName = "OKSHM"
        ds.Tables.Add(dt)

        'OK支払トレーラスキーマ格納
        dt = ds.Tables("ITTSHT").Clone
        ' OKSHT is filled only by the two-argument overload.
        dt.TableName = "OKSHT"
        ds.Tables.Add(dt)


        
        Return True
    End Function
#End Region

#Region "設定情報取得"
    ''' <summary>
    ''' テキストファイル構成ファイルよりファイル構成情報を取得する
    ''' </summary>
    ''' <param name="FILE_ID">ファイル種別ID</param>
    ''' <returns>true:正常  false:異常</returns>
    ''' <remarks></remarks>
    Private Function LPblnGetConfigInfo(ByVal FILE_ID As String) As Boolean

        ' Stays False unless every check passes; the LP_END block reads it to decide whether to
        ' discard the objConf objects.
        Dim blnRetCode As Boolean = False

        aryCol = Nothing
        ' aryCol is replaced on every call, so layout entries from an earlier FILE_ID do not carry
        ' over; it is keyed by record ID such as FH, DH or DM.
        aryCol = New SortedList

        ' If the configuration for FILE_ID cannot be read, message 91 is shown with the file ID as
        ' context and the method returns False.
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", FILE_ID) = False Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITA016_" & FILE_ID)
            GoTo LP_END
        End If

        '---設定情報を取得---
        Dim drSend() As DataRow = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(FILE_ID).Select("", "KEY1 ASC,KEY2 ASC")
        ' Rows are sorted by KEY1 then KEY2, so every row of one record ID is adjacent, which the
        ' grouping loop depends on; a result with fewer than two rows (upper bound 0 or -1) is
        ' treated as having no entries.
        If drSend.GetUpperBound(0) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", "ClsITA016_" & FILE_ID)
            GoTo LP_END
        End If

        Dim I As Integer                    '汎用カウンター
        Dim strRecID As String = String.Empty
        '1.5.2 Add Start
        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty
        '1.5.2 Add End
        Dim rec As structRec = Nothing                  'レコード情報構造体
        Dim Count As Integer = 0                        '構成情報件数

        ' rec starts with an empty usage and identifier and both multi-record flags at NO; a
        ' record whose rows omit MULTIREC or MIXEDREC keeps these defaults.
        With rec
            .strIdent = String.Empty
            .strUsage = String.Empty
            .strMultiRec = "NO"
            .strMixedRec = "NO"
            .intRecLen = 0
            .strRecID = String.Empty
        End With

        '---設定情報を抽出して構成情報として格納---
        For I = drSend.GetLowerBound(0) To drSend.GetUpperBound(0)

            ' Every row needs KUBUN, KEY1 and KEY2, and the first null among them stops the load
            ' with its own message; a non-FILE row without KEY3 also ends the load with False, but
            ' shows no message.
            If IsDBNull(drSend(I).Item("KUBUN")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", "ClsITA016_" & FILE_ID)
                GoTo LP_END
            ElseIf IsDBNull(drSend(I).Item("KEY1")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", "ClsITA016_" & FILE_ID)
                GoTo LP_END
            ElseIf IsDBNull(drSend(I).Item("KEY2")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", "ClsITA016_" & FILE_ID)
                GoTo LP_END

            ElseIf drSend(I).Item("KEY1") = "FILE" Then

                ' KEY1 FILE rows hold file-level settings rather than a record. For example, KEY2
                ' BASELEN with VALUE 128 sets intBaseLen to 128 through implicit conversion;
                ' unknown KEY2 values are ignored.
                Select Case drSend(I).Item("KEY2")

                    Case "BASELEN"
                        intBaseLen = drSend(I).Item("VALUE")
                    Case "IDTPOS"
                        intIdtPos = drSend(I).Item("VALUE")
                    Case "IDTLEN"
                        intIdtLen = drSend(I).Item("VALUE")
                    Case "IDTLINE"
                        strIdtLine = drSend(I).Item("VALUE")

                End Select
                ' Continue For keeps FILE rows out of the record grouping, so they never store or
                ' change rec.
                Continue For

                '---レコード情報設定処理---
            ElseIf Not IsDBNull(drSend(I).Item("KEY3")) Then

                ' The first record row seeds strRecID, so the group-change test below does not
                ' fire until a different KEY2 appears.
                If strRecID = String.Empty Then
                    strRecID = drSend(I).Item("KEY2")
                End If

                '前レコード異なる場合、構成情報格納
                If drSend(I).Item("KEY2") <> strRecID Then

                    'レコード使用有無未設定チェック
                    If rec.strUsage = String.Empty Then
                        ' A record whose group had no USAGE value still has an empty strUsage and
                        ' stops the load; this is checked only when the next record starts.
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITA016_" & FILE_ID)
                        GoTo LP_END
                    End If

                    'レコード使用有の場合
                    If rec.strUsage = "YES" Then

                        'レコード識別子
                        If rec.strIdent = String.Empty Then
                            ' A record with USAGE YES needs an IDENT value; records not in use may
                            ' leave it empty.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITA016_" & FILE_ID)
                            GoTo LP_END
                        End If

                        'レコード長チェック（レコード長が必須の場合）
                        '========================2010.02.04 MOD START================================
                        If p_strFormat = "FIXED" And rec.intRecLen = 0 Then
                            ' A record length is required only when p_strFormat is FIXED; other
                            ' formats accept 0.
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITA016_" & FILE_ID)
                            GoTo LP_END
                        End If
                        '========================2010.02.04 MOD END================================
                    End If

                    'レコード構成をキーを指定して追加
                    aryCol.Add(rec.strRecID, rec)

                    ' Example: rows DH/USAGE YES, DH/IDENT D and DH/RECLEN 120, followed by
                    ' DM/USAGE YES. Reaching the DM row validates the DH structure, stores it
                    ' under key DH, counts it, resets rec and switches strRecID to DM.
                    ' SortedList.Add throws if that record ID is already a key.
                    Count = Count + 1

                    'レコード情報クリア
                    rec = Nothing

                    ' rec gets the same defaults as before the loop, so values from the previous
                    ' record never leak into the next.
                    With rec
                        .strIdent = String.Empty
                        .strUsage = String.Empty
                        .strMultiRec = "NO"
                        .strMixedRec = "NO"
                        .intRecLen = 0
                        .strRecID = String.Empty
                    End With

                    'レコード情報初期化

                    '現在のレコードをレコードIDに設定
                    strRecID = drSend(I).Item("KEY2")

                End If

                'レコードＩＤ
                rec.strRecID = drSend(I).Item("KEY2")

                ' KEY3 names the property that the row sets. Rows of one record may come in any
                ' KEY3 order, because only a KEY2 change triggers storage, and unknown KEY3 values
                ' are ignored.
                Select Case drSend(I).Item("KEY3")

                    Case "IDENT"
                        ' A null IDENT leaves the identifier empty, which the USAGE YES check
                        ' later rejects.
                        If IsDBNull(drSend(I).Item("VALUE")) Then
                            rec.strIdent = String.Empty
                        Else
                            rec.strIdent = drSend(I).Item("VALUE")
                        End If

                    Case "USAGE"
                        If IsDBNull(drSend(I).Item("VALUE")) Then
                            rec.strIdent = String.Empty
                        Else
                            rec.strUsage = drSend(I).Item("VALUE")
                        End If

                    Case "MULTIREC"
                        ' A null MULTIREC or MIXEDREC keeps the NO default.
                        If Not IsDBNull(drSend(I).Item("VALUE")) Then
                            rec.strMultiRec = drSend(I).Item("VALUE")
                        End If

                    Case "MIXEDREC"
                        If Not IsDBNull(drSend(I).Item("VALUE")) Then
                            rec.strMixedRec = drSend(I).Item("VALUE")
                        End If

                    Case "RECLEN"
                        '========================2010.02.04 MOD START================================
                        If Not IsNumeric(drSend(I).Item("VALUE")) Then
                            rec.intRecLen = 0
                        Else
                            rec.intRecLen = drSend(I).Item("VALUE")
                        End If
                        '========================2010.02.04 MOD END================================
                End Select

            Else
                'キー３未設定
                GoTo LP_END
            End If

        Next

        '---最終レコード情報設定処理---
        'レコード使用有無未設定チェック
        If rec.strUsage = String.Empty Then
            ' The loop leaves the last record unstored, so it gets the same usage, identifier and
            ' length checks here before it is added; with no record rows at all, rec still has an
            ' empty usage and this check fails.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "ClsITA016_" & FILE_ID)
            GoTo LP_END
        End If

        'レコード使用有の場合
        If rec.strUsage = "YES" Then

            'レコード識別子
            If rec.strIdent = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "ClsITA016_" & FILE_ID)
                GoTo LP_END
            End If

            'レコード長チェック（レコード長が必須の場合）
            '========================2010.02.04 MOD START================================
            If p_strFormat = "FIXED" And rec.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "ClsITA016_" & FILE_ID)
                GoTo LP_END
            End If
            '========================2010.02.04 MOD END================================
        End If

        '構成情報構造体に追加
        aryCol.Add(rec.strRecID, rec)

        Count = Count + 1

        '基本レコード長チェック（基本レコード長が必須の場合）
        '========================2010.02.04 MOD START================================
        If p_strFormat = "FIXED" And intBaseLen = 0 Then
            ' File-level checks run after all records: base length and identifier length are
            ' required only for FIXED, while the identifier position must be nonzero for every
            ' format.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", "ClsITA016_" & FILE_ID)
            GoTo LP_END
        End If
        '========================2010.02.04 MOD END================================

        '識別子位置未指定チェック
        If intIdtPos = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", "ClsITA016_" & FILE_ID)
            GoTo LP_END
        End If

        '識別子項目長未指定チェック（識別子項目長が必須の場合）
        '========================2010.02.04 MOD START================================
        If p_strFormat = "FIXED" And intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", "ClsITA016_" & FILE_ID)
            GoTo LP_END
        End If
        '========================2010.02.04 MOD END================================

        'レコード情報クリア
        rec = Nothing

        'ファイル構成情報取得チェック
        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", "ClsITA016_" & FILE_ID)
            GoTo LP_END
        End If

        With Me

            ' Each supported FILE_ID selects its own set of seven layout names, one for each of
            ' FH, DH, HO, DM, MO, DT and FT; any other FILE_ID leaves the objConf fields as they
            ' were.
            Select Case FILE_ID

                Case "TJYFMT"
                    .objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLFH")
                    .objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLDH")
                    .objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLHO")
                    .objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLDM")
                    .objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLMO")
                    .objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLDT")
                    .objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "TJYRLFT")

                Case "TJRFMT"
                    .objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "TJRRLFH")
                    .objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "TJRRLDH")
                    .objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "TJRRLHO")
                    .objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "TJRRLDM")
                    .objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "TJRRLMO")
                    .objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "TJRRLDT")
                    .objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "TJRRLFT")

                Case "THPFMT"
                    .objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "THPRLFH")
                    .objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "THPRLDH")
                    .objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "THPRLHO")
                    .objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "THPRLDM")
                    .objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "THPRLMO")
                    .objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "THPRLDT")
                    .objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "THPRLFT")

                Case "TSHFMT"
                    .objConfFH = New ITZP.ClsITZ09H(ITZ99Z, "TSHRLFH")
                    .objConfDH = New ITZP.ClsITZ09H(ITZ99Z, "TSHRLDH")
                    .objConfHO = New ITZP.ClsITZ09H(ITZ99Z, "TSHRLHO")
                    .objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "TSHRLDM")
                    .objConfMO = New ITZP.ClsITZ09H(ITZ99Z, "TSHRLMO")
                    .objConfDT = New ITZP.ClsITZ09H(ITZ99Z, "TSHRLDT")
                    .objConfFT = New ITZP.ClsITZ09H(ITZ99Z, "TSHRLFT")

            End Select

            ' aryCol.Item returns Nothing for a missing key, which converts to an empty rec, so a
            ' record type absent from the configuration is skipped like one whose usage is not
            ' YES.
            rec = .aryCol.Item("FH")
            If rec.strUsage = "YES" Then
                ' GetRecordInf is called only for records in use; the checks run in the fixed
                ' order FH, DH, HO, DM, MO, DT, FT, and the first failure stops the rest.
                If objConfFH.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", "ClsITA016_" & FILE_ID)
                    GoTo LP_END
                End If
            End If

            rec = .aryCol.Item("DH")
            If rec.strUsage = "YES" Then
                If objConfDH.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", "ClsITA016_" & FILE_ID)
                    GoTo LP_END
                End If
            End If

            rec = .aryCol.Item("HO")
            If rec.strUsage = "YES" Then
                If objConfHO.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", "ClsITA016_" & FILE_ID)
                    GoTo LP_END
                End If
            End If

            rec = .aryCol.Item("DM")
            If rec.strUsage = "YES" Then
                If objConfDM.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", "ClsITA016_" & FILE_ID)
                    GoTo LP_END
                End If
            End If

            rec = .aryCol.Item("MO")
            If rec.strUsage = "YES" Then
                If objConfMO.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", "ClsITA016_" & FILE_ID)
                    GoTo LP_END
                End If
            End If

            rec = .aryCol.Item("DT")
            If rec.strUsage = "YES" Then
                If objConfDT.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", "ClsITA016_" & FILE_ID)
                    GoTo LP_END
                End If
            End If

            rec = .aryCol.Item("FT")
            If rec.strUsage = "YES" Then
                If objConfFT.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", "ClsITA016_" & FILE_ID)
                    GoTo LP_END
                End If
            End If
            
            ' Reached only after every layout in use has loaded.
            blnRetCode = True

        End With

LP_END:
        '異常時は構成情報クラスを破棄
        If blnRetCode = False Then
            ' On any failure all seven layout objects are cleared, so a caller never gets a partly
            ' built set; aryCol and the file-level fields keep whatever was read before the
            ' failure.
            objConfFH = Nothing
            objConfDH = Nothing
            objConfHO = Nothing
            objConfDM = Nothing
            objConfMO = Nothing
            objConfDT = Nothing
            objConfFT = Nothing
        End If

        Return blnRetCode

    End Function
#End Region

#Region "プルーフリストデータセット作成"
    ''' <summary>
    ''' プルーフリスト帳票用データセットを作成する
    ''' </summary>
    ''' <param name="ds">取得データセット</param>
    ''' <returns>True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Public Function CreateDSProof(ByRef ds As DataSet) As Boolean

        Dim strSchema As String         'スキーマファイル名
        Dim drSysInf() As DataRow

        Const conReportID As String = "RPTITA032"   'プルーフリスト帳票情報取得用

        ' ds is ByRef and is replaced by a new DataSet even when the method later returns False,
        ' so the caller's earlier DataSet reference is replaced in every case.
        ds = Nothing
        ds = New DataSet

        '検索用スキーマファイル設定
        strSchema = String.Empty

        'プルーフリスト帳票情報取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", conReportID, "SCHEMA", _
                               ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSysInf) = True Then

            '取得情報がＤＢ値の場合は、格納
            If IsDBNull(drSysInf(0).Item("VALUE")) = False Then
                'スキーマファイル設定
                strSchema = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, drSysInf(0).Item("VALUE"))
            End If
        End If

        'スキーマファイル取得チェック
        If strSchema = String.Empty Then
            ' A failed settings lookup or a null VALUE leaves strSchema empty and gives message 4
            ' and False; after this point a missing or invalid schema file makes ReadXmlSchema
            ' raise an exception rather than return False.
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "ClsITA016")
            Return False
        End If

        'スキーマファイルから構造取得
        ds.ReadXmlSchema(strSchema)

        '操作で作成した仮伝票データが存在する場合は、データ格納
        If Not dsTemp Is Nothing Then

            ' The flag is set to 0 before copying, so it stays 0 even when LP_blnDataSet fails; 1
            ' records that no temporary slip data existed.
            int_dsCHK_HAT = 0
            ' The result of LP_blnDataSet, given the ITTDNH and ITTDNM tables of dsTemp, decides
            ' the return value.
            If LP_blnDataSet(ds, dsTemp.Tables("ITTDNH"), dsTemp.Tables("ITTDNM")) = False Then
                '失敗の場合
                Return False
            End If
        Else
            '仮伝票なし
            int_dsCHK_HAT = 1
        End If

        '正常
        Return True

    End Function
#End Region

#Region "プルーフリストデータセット作成（受領）"
    ''' <summary>
    ''' プルーフリスト帳票用データセットを作成する（受領）
    ''' </summary>
    ''' <param name="ds">取得データセット</param>
    ''' <returns>True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Public Function CreateDSProof_Jyuryo(ByRef ds As DataSet) As Boolean

        Dim strSchema As String         'スキーマファイル名
        Dim drSysInf() As DataRow

        Const conReportID As String = "RPTITA033"   'プルーフリスト帳票情報取得用

        ds = Nothing
        ds = New DataSet

        '検索用スキーマファイル設定
        strSchema = String.Empty

        'プルーフリスト帳票情報取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", conReportID, "SCHEMA", _
                               ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSysInf) = True Then

            '取得情報がＤＢ値の場合は、格納
            If IsDBNull(drSysInf(0).Item("VALUE")) = False Then
                'スキーマファイル設定
                strSchema = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, drSysInf(0).Item("VALUE"))
            End If
        End If

        'スキーマファイル取得チェック
        If strSchema = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "ClsITA016")
            Return False
        End If

        'スキーマファイルから構造取得
        ds.ReadXmlSchema(strSchema)

        '操作で作成した仮伝票データが存在する場合は、データ格納
        If Not dsTemp_jyu Is Nothing Then

            ' Same pattern using dsTemp_jyu and int_dsCHK_JRY; receipts pass only the ITTJRH
            ' header table.
            int_dsCHK_JRY = 0
            If LP_blnDataSet_Jyuryo(ds, dsTemp_jyu.Tables("ITTJRH")) = False Then
                '失敗の場合
                Return False
            End If
        Else
            '仮伝票なし
            int_dsCHK_JRY = 1
        End If

        '正常
        Return True

    End Function
#End Region

#Region "プルーフリストデータセット作成（返品）"
    ''' <summary>
    ''' プルーフリスト帳票用データセットを作成する（返品）
    ''' </summary>
    ''' <param name="ds">取得データセット</param>
    ''' <returns>True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Public Function CreateDSProof_Henpin(ByRef ds As DataSet) As Boolean

        Dim strSchema As String         'スキーマファイル名
        Dim drSysInf() As DataRow

        Const conReportID As String = "RPTITA034"   'プルーフリスト帳票情報取得用

        ds = Nothing
        ds = New DataSet

        '検索用スキーマファイル設定
        strSchema = String.Empty

        'プルーフリスト帳票情報取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", conReportID, "SCHEMA", _
                               ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSysInf) = True Then

            '取得情報がＤＢ値の場合は、格納
            If IsDBNull(drSysInf(0).Item("VALUE")) = False Then
                'スキーマファイル設定
                strSchema = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, drSysInf(0).Item("VALUE"))
            End If
        End If

        'スキーマファイル取得チェック
        If strSchema = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "ClsITA016")
            Return False
        End If

        'スキーマファイルから構造取得
        ds.ReadXmlSchema(strSchema)

        '操作で作成した仮伝票データが存在する場合は、データ格納
        If Not dsTemp_hen Is Nothing Then

            ' Uses dsTemp_hen and int_dsCHK_HEN and passes both ITTHPH and ITTHPM, as the slip
            ' version does with its two tables.
            int_dsCHK_HEN = 0
            If LP_blnDataSet_Henpin(ds, dsTemp_hen.Tables("ITTHPH"), dsTemp_hen.Tables("ITTHPM")) = False Then
                '失敗の場合
                Return False
            End If
        Else
            '仮伝票なし
            int_dsCHK_HEN = 1
        End If


        '正常
        Return True

    End Function
#End Region

End Class
