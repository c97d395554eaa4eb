' Reads a file-layout configuration and prepares the DataSet tables that a general-purpose
' financial data import fills. The configuration load groups config rows by KEY2 into record
' definitions kept in aryCol. It also sets file-wide values such as the base length and identifier
' position, and then builds the seven layout objects for the file ID in p_strFileID. On the data
' side, ITTDSH and ITTDSM are loaded and then cloned as empty OKDSH and OKDSM tables, which must
' exist before header and detail rows are copied into them. A report DataSet is built separately
' from a configured XML schema and filled from dsTemp. Option Strict Off lets VALUE cells be
' assigned straight to Integer and String fields through implicit conversion.
Option Strict Off
Option Explicit On

Imports ITZP
Partial Public Class ClsITA014

	'=========================================================================================
	' システム名    : ITAP（引当システム）
	' サブシステム名: ITA0（連携予定ファイル取込）
	' コンポーネット: ClsITA014（汎用財務データ取込処理）
	'
    ' 作成          : 2006.06
    '
	' 機能          : 汎用財務データ取込処理を行う
    '=========================================================================================

    '=========================================================================================
    '   変数の宣言
    '=========================================================================================

    ' 作業用

    '   ＤＳ宣言
	
	' 設定ファイル情報

	' レコード構成オブジェクト

	' レコード情報収納用コレクション

    Private Function LPblnOKds(ByRef ds As DataSet, _
                               ByVal drH As DataRow, _
                               ByVal drM As DataRow()) As Boolean

        '-----------------------------------------------------------------------------------------
        ' ヘッダー情報の設定
        Dim drOK As DataRow = ds.Tables("OKDSH").NewRow
        ' Copying ItemArray needs OKDSH to have the same column order as the table of drH, which
        ' LPblnInitDS ensures by cloning ITTDSH. LPblnInitDS must therefore run first, or
        ' ds.Tables("OKDSH") is Nothing. The function returns only True, so any failure shows up
        ' as an exception.
        drOK.ItemArray = drH.ItemArray
        ds.Tables("OKDSH").Rows.Add(drOK)

        ' 明細情報の設定
        Dim intRow As Int32
        Dim drOKM As DataRow
        ' An empty detail array has an upper bound of -1, so it adds no rows. A drM of Nothing
        ' throws when GetUpperBound is called.
        For intRow = 0 To drM.GetUpperBound(0)
            drOKM = ds.Tables("OKDSM").NewRow
            drOKM.ItemArray = drM(intRow).ItemArray
            ds.Tables("OKDSM").Rows.Add(drOKM)
        Next intRow

        '-----------------------------------------------------------------------------------------
        Return True

    End Function

    ''' <summary>
    ''' Loads the source tables through the shared helper, then adds empty work tables with the same
    ''' structure to the same DataSet. It returns only True.
    ''' </summary>
    Private Function LPblnInitDS(ByRef ds As DataSet) As Boolean

        'データテーブル
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDSH", ds)
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDSM", ds)
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDSM", "ITTDSH", "ITTDSHM", ds)

        '-----------------------------------------------------------------------------------------
        ' 取込データ一時格納Table
        Dim dtNew As DataTable = ds.Tables("ITTDSH").Clone()
        ' The clone keeps the name ITTDSH, which already exists in ds, so it must be renamed
        ' before Add. Adding OKDSH a second time to the same ds throws, so this runs once per
        ' DataSet.
        dtNew.TableName = "OKDSH"
        ds.Tables.Add(dtNew)

        ' 取込データ一時格納 伝票明細Table
        dtNew = ds.Tables("ITTDSM").Clone()
        dtNew.TableName = "OKDSM"
        ds.Tables.Add(dtNew)

        '-----------------------------------------------------------------------------------------
        Return True

    End Function

    '=========================================================================================
	' 関　数: LPblnGetConfigInfo()
	' 機　能: 設定ファイル情報取得
	' 戻り値: True  - 正常
	'        False - エラー
	'=========================================================================================
	Private Function LPblnGetConfigInfo( ) As Boolean
		
		'-----------------------------------------------------------------------------------------
		' レコード情報取得
		Dim drArray() As DataRow				' データーロウ配列
		Dim strKey As String					' キー退避用
		Dim i As Integer
		
		'-----------------------------------------------------------------------------------------
		' コレクションオブジェクトの設定
		aryCol = Nothing
		' A fresh SortedList drops definitions from an earlier call. Its Add throws on a duplicate
		' key.
		aryCol = New SortedList
		
		' 格納データの設定
        If (ITZ99Z.p_ITZ09E.GetConfFile("", "", p_strFileID) = False) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "CLSITA014")
            GoTo ErrExit
		End If

		'-----------------------------------------------------------------------------------------
        ' 設定ファイル情報取得
        Dim select_str As String = ""
        ' An empty filter selects every row. Sorting by KEY1 and then KEY2 puts the rows that
        ' share a KEY2 next to each other, and the group-break logic below depends on that.
        drArray = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(p_strFileID).Select(select_str, "KEY1 ASC,KEY2 ASC")
        ' An upper bound of -1 (no rows) and one of 0 (a single row) are both rejected, so at
        ' least two configuration rows are required.
        If drArray.GetUpperBound(0) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", "CLSITA014")
            GoTo ErrExit
        End If

        '-----------------------------------------------------------------------------------------
        ' 初期設定
        strKey = String.Empty
        ' These class-level file settings are cleared before the loop, so values from an earlier
        ' configuration do not carry over.
        intBaseLen = 0                          ' 基本データレングス
        intIdtPos = 0                           ' IDT位置
        intIdtLen = 0                           ' IDT長さ
        strIdtLine = String.Empty               ' IDT行

        '-----------------------------------------------------------------------------------------
        ' 初期設定
        Dim lngItemCnt As Integer = 0           ' 処理中データーカウンタ
        ' Holds one record definition while consecutive rows with the same KEY2 fill it in.
        ' MultiRec and MixedRec default to "NO" when no row sets them.
        Dim udtRecordInf As structRec = Nothing ' レコード情報

        udtRecordInf.strIdent = String.Empty
        udtRecordInf.strUsage = String.Empty
        udtRecordInf.strMultiRec = "NO"
        udtRecordInf.strMixedRec = "NO"
        udtRecordInf.intRecLen = 0
        udtRecordInf.strRecID = String.Empty

        '-----------------------------------------------------------------------------------------
        '   レコード情報の取得

        For i = drArray.GetLowerBound(0) To drArray.GetUpperBound(0)

            ' KUBUN, KEY1 and KEY2 are checked on every row, and a DBNull in any of them aborts
            ' the whole load.
            If IsDBNull(drArray(i).Item("KUBUN")) = True Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", "CLSITA014")
                GoTo ErrExit
            End If

            If IsDBNull(drArray(i).Item("KEY1")) = True Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", "CLSITA014")
                GoTo ErrExit
            End If

            If IsDBNull(drArray(i).Item("KEY2")) = True Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", "CLSITA014")
                GoTo ErrExit
            End If

            ' Rows whose KEY1 is "FILE" set file-wide values from VALUE, and other KEY2 values
            ' under FILE are ignored. A DBNull or non-numeric VALUE for BASELEN, IDTPOS or IDTLEN
            ' fails the implicit Integer conversion and throws.
            If drArray(i).Item("KEY1") = "FILE" Then
                Select Case drArray(i).Item("KEY2")
                    Case "BASELEN"
                        intBaseLen = drArray(i).Item("VALUE")
                    Case "IDTPOS"
                        intIdtPos = drArray(i).Item("VALUE")
                    Case "IDTLEN"
                        intIdtLen = drArray(i).Item("VALUE")
                    Case "IDTLINE"
                        strIdtLine = drArray(i).Item("VALUE")
                End Select
            Else

                ' Record rows without KEY3 end the load through ErrExit with no message.
                If (IsDBNull(drArray(i).Item("KEY3"))) Then
                    GoTo ErrExit
                End If

                '-----------------------------------------------------------------------------------------
                ' キー情報の設定
                If (strKey = string.Empty) Then

                    '-----------------------------------------------------------------------------------------
                    ' 新レコードグループ処理

                    strKey = drArray(i).Item("KEY2")

                End If

                '-----------------------------------------------------------------------------------------
                ' レコード情報ブレイク処理
                If (drArray(i).Item("KEY2") <> strKey) Then

                    '-----------------------------------------------------------------------------------------
                    '   レコード使用チェック( Con_How = xxx ）
                    If udtRecordInf.strUsage = string.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "CLSITA014")
                        GoTo ErrExit
                    End If
                    If udtRecordInf.strUsage = "YES" Then
                        '   レコード識別子のチェック
                        If udtRecordInf.strIdent = string.Empty Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "CLSITA014")
                            GoTo ErrExit
                        End If

                        '   レコード長チェック( DataLength > 0 )
                        If p_strFormat = "FIXED" And udtRecordInf.intRecLen = 0 Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "CLSITA014")
                            GoTo ErrExit
                        End If
                    End If

                    ' The definition is keyed by its KEY2. A KEY2 group that reappears after being
                    ' interrupted, for example under another KEY1, would be added twice, and the
                    ' Add would throw.
                    aryCol.Add(udtRecordInf.strRecID, udtRecordInf)
                    lngItemCnt += 1
                    ' Setting the structure to Nothing resets every field to its default. The
                    ' defaults used at the start of the load are then reapplied explicitly.
                    udtRecordInf = Nothing
                    udtRecordInf.strIdent = String.Empty
                    udtRecordInf.strUsage = String.Empty
                    udtRecordInf.strMultiRec = "NO"
                    udtRecordInf.strMixedRec = "NO"
                    udtRecordInf.intRecLen = 0
                    udtRecordInf.strRecID = String.Empty
                    strKey = drArray(i).Item("KEY2")

                End If

                ' Every row of a group sets the same KEY2 here, so strRecID always matches strKey.
                udtRecordInf.strRecID = drArray(i).Item("KEY2")

                ' KEY3 selects which field VALUE fills, and KEY3 values not listed are ignored.
                Select Case drArray(i).Item("KEY3")
                    Case "IDENT"        ' レコード識別子
                        If (IsDBNull(drArray(i).Item("VALUE"))) Then
                            udtRecordInf.strIdent = string.Empty
                        Else
                            udtRecordInf.strIdent = drArray(i).Item("VALUE")
                        End If
                    Case "USAGE"
                        If (IsDBNull(drArray(i).Item("VALUE"))) Then
                            udtRecordInf.strIdent = string.Empty
                        Else
                            udtRecordInf.strUsage = drArray(i).Item("VALUE")
                        End If
                    ' A null VALUE leaves MULTIREC or MIXEDREC at its default of "NO".
                    Case "MULTIREC"     ' レコード複数有無
                        If IsDBNull(drArray(i).Item("VALUE")) = False Then
                            udtRecordInf.strMultiRec = drArray(i).Item("VALUE")
                        End If
                    Case "MIXEDREC"     ' レコード混在有無
                        If IsDBNull(drArray(i).Item("VALUE")) = False Then
                            udtRecordInf.strMixedRec = drArray(i).Item("VALUE")
                        End If
                    Case "RECLEN"       ' レコード長( Con_FixedLenがTrueの場合有効 )
                        ' A non-numeric RECLEN is stored as 0, so the group check then reports a
                        ' missing record length in FIXED format.
                        If Not IsNumeric(drArray(i).Item("VALUE")) Then
                            udtRecordInf.intRecLen = 0
                        Else
                            udtRecordInf.intRecLen = drArray(i).Item("VALUE")
                        End If
                End Select

            End If
        Next i
		
		
		'-----------------------------------------------------------------------------------------
		' 終了処理

		' 最終データ登録
		
		'   レコード使用チェック( Con_How = xxx ）
		If udtRecordInf.strUsage = string.Empty Then
            ' The last group never meets a break, so it is checked and stored after the loop. This
            ' message also appears when the configuration has only FILE rows, because udtRecordInf
            ' then still holds its initial empty values.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", "CLSITA014")
            GoTo ErrExit
        End If
		If udtRecordInf.strUsage = "YES" Then
			'   レコード識別子のチェック
            If udtRecordInf.strIdent = string.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", "CLSITA014")
                GoTo ErrExit
            End If
			
			'   レコード長チェック( DataLength > 0 )
            If p_strFormat = "FIXED" And udtRecordInf.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", "CLSITA014")
                GoTo ErrExit
            End If
			
        End If

		aryCol.Add(udtRecordInf.strRecID, udtRecordInf)
		lngItemCnt = lngItemCnt + 1
		
		' ファイル構成情報のチェック
        If (p_strFormat = "FIXED" And intBaseLen = 0) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", "CLSITA014")
            GoTo ErrExit
        End If
        ' IDTPOS is required for every format, while BASELEN and IDTLEN are required only for
        ' FIXED.
        If (intIdtPos = 0) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", "CLSITA014")
            GoTo ErrExit
        End If

		If p_strFormat = "FIXED" And intIdtLen = 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", "CLSITA014")
            GoTo ErrExit
        End If

        '-----------------------------------------------------------------------------------------
        ' レコード構成定義情報の設定
        udtRecordInf = Nothing

        ' 登録レコード確認
        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", "CLSITA014")
            GoTo ErrExit
        Else
            ' The file ID selects the prefix of the seven layout names. Any other ID creates no
            ' objects here and leaves the objConf fields as they were.
            Select Case p_strFileID
                Case "FJYFMT"
                    '   ファイル情報
                    objConfFH = New ClsITZ09H(ITZ99Z, "FJYRLFH")            ' ファイルヘッダ
                    objConfDH = New ClsITZ09H(ITZ99Z, "FJYRLDH")            ' 伝票ヘッダレコード情報取得
                    objConfHO = New ClsITZ09H(ITZ99Z, "FJYRLHO")            ' 伝票ヘッダオプション情報レコード情報取得
                    objConfDM = New ClsITZ09H(ITZ99Z, "FJYRLDM")            ' 伝票明細レコード情報取得
                    objConfMO = New ClsITZ09H(ITZ99Z, "FJYRLMO")            ' 伝票明細オプション情報レコード情報取得
                    objConfDT = New ClsITZ09H(ITZ99Z, "FJYRLDT")            ' 伝票トレーラレコード情報取得
                    objConfFT = New ClsITZ09H(ITZ99Z, "FJYRLFT")            ' ファイルトレーラ
                Case "TJYFMT"
                    objConfFH = New ClsITZ09H(ITZ99Z, "TJYRLFH")            ' ファイルヘッダ
                    objConfDH = New ClsITZ09H(ITZ99Z, "TJYRLDH")            ' 伝票ヘッダレコード情報取得
                    objConfHO = New ClsITZ09H(ITZ99Z, "TJYRLHO")            ' 伝票ヘッダオプション情報レコード情報取得
                    objConfDM = New ClsITZ09H(ITZ99Z, "TJYRLDM")            ' 伝票明細レコード情報取得
                    objConfMO = New ClsITZ09H(ITZ99Z, "TJYRLMO")            ' 伝票明細オプション情報レコード情報取得
                    objConfDT = New ClsITZ09H(ITZ99Z, "TJYRLDT")            ' 伝票トレーラレコード情報取得
                    objConfFT = New ClsITZ09H(ITZ99Z, "TJYRLFT")            ' ファイルトレーラ
                Case "CJYFMT"
                    objConfFH = New ClsITZ09H(ITZ99Z, "CJYRLFH")            ' ファイルヘッダ
                    objConfDH = New ClsITZ09H(ITZ99Z, "CJYRLDH")            ' 伝票ヘッダレコード情報取得
                    objConfHO = New ClsITZ09H(ITZ99Z, "CJYRLHO")            ' 伝票ヘッダオプション情報レコード情報取得
                    objConfDM = New ClsITZ09H(ITZ99Z, "CJYRLDM")            ' 伝票明細レコード情報取得
                    objConfMO = New ClsITZ09H(ITZ99Z, "CJYRLMO")            ' 伝票明細オプション情報レコード情報取得
                    objConfDT = New ClsITZ09H(ITZ99Z, "CJYRLDT")            ' 伝票トレーラレコード情報取得
                    objConfFT = New ClsITZ09H(ITZ99Z, "CJYRLFT")            ' ファイルトレーラ
                Case "FJIFMT"
                    '   ファイル情報
                    objConfFH = New ClsITZ09H(ITZ99Z, "FJIRLFH")            ' ファイルヘッダ
                    objConfDH = New ClsITZ09H(ITZ99Z, "FJIRLDH")            ' 伝票ヘッダレコード情報取得
                    objConfHO = New ClsITZ09H(ITZ99Z, "FJIRLHO")            ' 伝票ヘッダオプション情報レコード情報取得
                    objConfDM = New ClsITZ09H(ITZ99Z, "FJIRLDM")            ' 伝票明細レコード情報取得
                    objConfMO = New ClsITZ09H(ITZ99Z, "FJIRLMO")            ' 伝票明細オプション情報レコード情報取得
                    objConfDT = New ClsITZ09H(ITZ99Z, "FJIRLDT")            ' 伝票トレーラレコード情報取得
                    objConfFT = New ClsITZ09H(ITZ99Z, "FJIRLFT")            ' ファイルトレーラ
                Case "CJIFMT"
                    objConfFH = New ClsITZ09H(ITZ99Z, "CJIRLFH")            ' ファイルヘッダ
                    objConfDH = New ClsITZ09H(ITZ99Z, "CJIRLDH")            ' 伝票ヘッダレコード情報取得
                    objConfHO = New ClsITZ09H(ITZ99Z, "CJIRLHO")            ' 伝票ヘッダオプション情報レコード情報取得
                    objConfDM = New ClsITZ09H(ITZ99Z, "CJIRLDM")            ' 伝票明細レコード情報取得
                    objConfMO = New ClsITZ09H(ITZ99Z, "CJIRLMO")            ' 伝票明細オプション情報レコード情報取得
                    objConfDT = New ClsITZ09H(ITZ99Z, "CJIRLDT")            ' 伝票トレーラレコード情報取得
                    objConfFT = New ClsITZ09H(ITZ99Z, "CJIRLFT")            ' ファイルトレーラ
            End Select

            ' ファイルヘッダー情報のレコードチェック(伝票関連情報なし)
            udtRecordInf = aryCol("FH")
            If udtRecordInf.strUsage = "YES" Then
                If objConfFH.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルヘッダ情報を構成できません", "CLSITA014")
                    GoTo ErrExit
                End If
            End If

            ' 伝票ヘッダー識別子外のレコード情報のチェック
            udtRecordInf = aryCol("DH")
            ' The layouts are built in file order: file header, then document header and its
            ' option, then detail and its option, then document trailer and file trailer. The
            ' first GetRecordInf that fails stops the load.
            If udtRecordInf.strUsage = "YES" Then
                If objConfDH.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダ情報を構成できません", "CLSITA014")
                    GoTo ErrExit
                End If
            End If

            udtRecordInf = aryCol("HO")
            If udtRecordInf.strUsage = "YES" Then
                If objConfHO.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダオプション情報を構成できません", "CLSITA014")
                    GoTo ErrExit
                End If
            End If

            ' 伝票明細識別子外のレコード情報のチェック
            udtRecordInf = aryCol("DM")
            If udtRecordInf.strUsage = "YES" Then
                If objConfDM.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", "CLSITA014")
                    GoTo ErrExit
                End If
            End If

            udtRecordInf = aryCol("MO")
            If udtRecordInf.strUsage = "YES" Then
                If objConfMO.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細オプション情報を構成できません", "CLSITA014")
                    GoTo ErrExit
                End If
            End If

            udtRecordInf = aryCol("DT")
            If udtRecordInf.strUsage = "YES" Then
                If objConfDT.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票トレーラ情報を構成できません", "CLSITA014")
                    GoTo ErrExit
                End If
            End If

            '   ファイルトレーラー情報のレコードチェック(伝票関連情報なし)
            udtRecordInf = aryCol("FT")
            If udtRecordInf.strUsage = "YES" Then
                If objConfFT.GetRecordInf = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルトレーラ情報を構成できません", "CLSITA014")
                    GoTo ErrExit
                End If
            End If

        End If

        '-----------------------------------------------------------------------------------------
        Return True

' Every failure path clears all seven layout objects, including any built earlier in this call, so
' none stay usable afterwards. aryCol and the file-level values keep whatever was loaded before
' the failure.
ErrExit:
        ' エラー時はレコード構成オブジェクトを解放
        objConfFH = Nothing
        objConfDH = Nothing
        objConfHO = Nothing
        objConfDM = Nothing
        objConfMO = Nothing
        objConfDT = Nothing
        objConfFT = Nothing
        Return False

    End Function

    ''' <summary>
    ''' Replaces the caller's DataSet with one built from the report schema, then leaves the filling
    ''' to LP_blnDataSet using the ITTDSH and ITTDSM tables of dsTemp. dsTemp must already hold
    ''' those tables.
    ''' </summary>
    Public Function CreateDSProof(ByRef ds As DataSet) As Boolean

        ' Report Schema
        Dim RPTNAME_COLUMNLIST As String = "RPTITA032"
        Dim RPTITA003SCHEMA As String
        Dim drSchema() As DataRow = Nothing

        ' Because ds is ByRef, the caller's variable points to the new DataSet even when the
        ' function returns False.
        ds = Nothing
        ds = New DataSet

        RPTITA003SCHEMA = String.Empty

        ' Reportのｽｷｰﾏ取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", RPTNAME_COLUMNLIST, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSchema) = True Then
            ' Only the first matching configuration row is used. A null VALUE leaves the schema
            ' path empty.
            If IsDBNull(drSchema(0).Item("VALUE")) = False Then
                Dim strSchema As String = drSchema(0).Item("VALUE")
                ' The configured schema file name is joined with the shared schema directory to
                ' form the full path.
                RPTITA003SCHEMA = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchema)
            End If
        End If

        ' The path is still empty when the REPORT entry is missing or its VALUE is null. In that
        ' case message 4 is shown and ds stays an empty DataSet.
        If RPTITA003SCHEMA = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA014")
            Return False
        End If

        ' スキーマ設定
        ds.ReadXmlSchema(RPTITA003SCHEMA)

        ' ReadXmlSchema above defines tables and columns but loads no rows, so all data comes from
        ' this call.
        If LP_blnDataSet(ds, dsTemp.Tables("ITTDSH"), dsTemp.Tables("ITTDSM")) <> True Then
            Return (False)
        End If

        Return (True)

    End Function

End Class
