' Keeps a paged grid of record-layout column definitions in step with a key/value configuration
' table, and lists database columns for combo boxes. Seven rows of on-screen controls (clcControl)
' show a window of the clcLine array starting at intTopRow. LP_SaveToArray copies that window back
' into clcLine, and the scroll handler calls it before moving the window so typed values reach the
' array. LP_DataSaveProc turns the record settings and each non-blank clcLine entry into
' KUBUN/KEY1/KEY2/KEY3/VALUE rows, writes them out and drops the cached copy. MyCreateCbo collects
' "column:description" strings from either the output database named in the system settings or the
' main ITZ99Z database.
Option Explicit On

Imports ITZP.ClsITZ99Z
Imports ITYP.ClsITY012
Imports ITOP.ClsITO09A
Imports ITOP.ClsITO09B
Imports ITOP.ClsITO09C

Partial Public Class ClsITF042
    Inherits System.Windows.Forms.Form

#Region "  定数宣言  "

    ''' <summary>
    ''' One on-screen row of input controls; LP_SaveToArray reads it into one strLine, parsing the
    ''' ClsITY012 fields with CInt and reading the combo-like fields through LP_Cmb_ClcGetProc.
    ''' </summary>
    Public Structure strControl '項目テンプレート
        Public ctl_NameID As Control '項目ID
        Public ctl_Name As Control   '項目名
        Public ctl_Pos As ITYP.ClsITY012   '開始位置
        Public ctl_LEN As ITYP.ClsITY012   '長さ
        Public ctl_TYPE As Control   '型
        Public ctl_DECIMAL As ITYP.ClsITY012   '小数点
        Public ctl_FORMAT As Control   '書式
        Public ctl_DEFAULT As Control   '出力
        Public ctl_BINCOL As Control   '表示
        Public ctl_STATIC As Control   '固定値
    End Structure

    ''' <summary>
    ''' Working copy of one column definition held in clcLine; LP_SaveToArray fills the value fields
    ''' and LP_DataSaveProc writes them out, while the FLG members are neither set nor read by this
    ''' code.
    ''' </summary>
    Private Structure strLine
        Public wk_NAME As String
        Public wk_NAMEFLG As Boolean
        Public wk_NAMEID As String
        Public wk_NAMEIDFLG As Boolean
        Public wk_POS As Integer
        Public wk_POSFLG As Boolean
        Public wk_LEN As Integer
        Public wk_LENFLG As Boolean
        Public wk_TYPE As String
        Public wk_TYPEFLG As Boolean
        Public wk_DECIMAL As Integer
        Public wk_DECIMALFLG As Boolean
        Public wk_FORMAT As String
        Public wk_FORMATFLG As Boolean
        Public wk_DEFAULT As String
        Public wk_DEFAULTFLG As Boolean
        Public wk_BINCOL As String
        Public wk_BINCOLFLG As Boolean
        Public wk_STATIC As String
        Public wk_STATICFLG As Boolean
    End Structure

#End Region

#Region "  変数宣言  "

#End Region

#Region "  コントロール配列  "

#End Region

    '****************************************************************************************
    'PurposeText    :  ＸＭＬファイル保存処理
    '              :
    'Description   :
    'CreateDate    :  2006/04/20
    'Provision     :
    '****************************************************************************************
    Private Function LP_DataSaveProc() As Boolean

        Dim dtbData As DataTable
        Dim drowData As DataRow

        '読込時の設定データ削除
        'ITZ09E取得正常?
        If ITZ99Z.p_ITZ09E.GetConfFile(String.Empty, String.Empty, strXmlNM) = True Then
            ' When the settings are already loaded, the table is emptied so the rows built below
            ' replace its old contents instead of being appended to them.
            dtbData = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM)
            dtbData.Clear()
        Else
            '取得失敗の場合
            'テーブル定義
            dtbData = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(strXmlNM)
            ' A new table gets the five columns every row below fills; added by name only, they
            ' hold strings, so integer values such as intRecLen are stored as text.
            dtbData.Columns.Add("KUBUN")
            dtbData.Columns.Add("KEY1")
            dtbData.Columns.Add("KEY2")
            dtbData.Columns.Add("KEY3")
            dtbData.Columns.Add("VALUE")
        End If

        '設定ファイル  RECORD/NAME
        drowData = dtbData.NewRow
        ' Record-level settings use KEY1 RECORD, the setting name in KEY2 and an empty KEY3; these
        ' six rows always come before any COLUMN rows.
        drowData("KUBUN") = strXmlNM
        drowData("KEY1") = "RECORD"
        drowData("KEY2") = "NAME"
        drowData("KEY3") = String.Empty
        drowData("VALUE") = strRecName
        dtbData.Rows.Add(drowData)

        '設定ファイル  RECORD/LENGTH
        drowData = dtbData.NewRow
        drowData("KUBUN") = strXmlNM
        drowData("KEY1") = "RECORD"
        drowData("KEY2") = "LENGTH"
        drowData("KEY3") = String.Empty
        drowData("VALUE") = intRecLen
        dtbData.Rows.Add(drowData)
        '設定ファイル  RECORD/IDENT
        drowData = dtbData.NewRow
        drowData("KUBUN") = strXmlNM
        drowData("KEY1") = "RECORD"
        drowData("KEY2") = "IDENT"
        drowData("KEY3") = String.Empty
        drowData("VALUE") = strIdent
        dtbData.Rows.Add(drowData)
        '設定ファイル  RECORD/IDTPOS
        drowData = dtbData.NewRow
        drowData("KUBUN") = strXmlNM
        drowData("KEY1") = "RECORD"
        drowData("KEY2") = "IDTPOS"
        drowData("KEY3") = String.Empty
        drowData("VALUE") = intIdtPos
        dtbData.Rows.Add(drowData)
        '設定ファイル  RECORD/IDTLEN
        drowData = dtbData.NewRow
        drowData("KUBUN") = strXmlNM
        drowData("KEY1") = "RECORD"
        drowData("KEY2") = "IDTLEN"
        drowData("KEY3") = String.Empty
        drowData("VALUE") = intIdtLen
        dtbData.Rows.Add(drowData)
        '設定ファイル  RECORD/FORMAT
        drowData = dtbData.NewRow
        drowData("KUBUN") = strXmlNM
        drowData("KEY1") = "RECORD"
        drowData("KEY2") = "FORMAT"
        drowData("KEY3") = String.Empty
        drowData("VALUE") = strFormat
        dtbData.Rows.Add(drowData)

        ' clcLine is walked from index 1, so element 0 is never written to the table.
        For ii As Integer = 1 To UBound(clcLine)
            With clcLine(ii)
                ' A line counts as blank only when name, ID and type are all empty and length is
                ' 0; a line holding just a start position, decimals, format or fixed value is
                ' therefore dropped.
                If .wk_NAME = String.Empty _
                And .wk_NAMEID = String.Empty _
                And .wk_LEN = 0 _
                And .wk_TYPE = String.Empty Then
                    'データが存在しない場合
                    '処理を行わない
                    Continue For
                End If

                ''データあり

                '設定ファイル  COLUMN書き込み
                '設定ファイル  COLUMN/NAME
                drowData = dtbData.NewRow
                ' Each kept line becomes nine COLUMN rows keyed by its ID in KEY2 and the
                ' attribute in KEY3, e.g. ID CUST with length 8 gives COLUMN/CUST/LENGTH = 8; two
                ' lines with the same ID, or with an empty ID, produce rows with identical keys.
                drowData("KUBUN") = strXmlNM
                drowData("KEY1") = "COLUMN"
                drowData("KEY2") = .wk_NAMEID
                drowData("KEY3") = "NAME"
                drowData("VALUE") = .wk_NAME
                dtbData.Rows.Add(drowData)

                '設定ファイル  COLUMN/START
                drowData = dtbData.NewRow
                drowData("KUBUN") = strXmlNM
                drowData("KEY1") = "COLUMN"
                drowData("KEY2") = .wk_NAMEID
                drowData("KEY3") = "START"
                drowData("VALUE") = .wk_POS
                dtbData.Rows.Add(drowData)

                '設定ファイル  COLUMN/LENGTH
                drowData = dtbData.NewRow
                drowData("KUBUN") = strXmlNM
                drowData("KEY1") = "COLUMN"
                drowData("KEY2") = .wk_NAMEID
                drowData("KEY3") = "LENGTH"
                drowData("VALUE") = .wk_LEN
                dtbData.Rows.Add(drowData)

                '設定ファイル  COLUMN/DATATYPE
                drowData = dtbData.NewRow
                drowData("KUBUN") = strXmlNM
                drowData("KEY1") = "COLUMN"
                drowData("KEY2") = .wk_NAMEID
                drowData("KEY3") = "DATATYPE"
                drowData("VALUE") = .wk_TYPE
                dtbData.Rows.Add(drowData)

                '設定ファイル  COLUMN/DECIMAL
                drowData = dtbData.NewRow
                drowData("KUBUN") = strXmlNM
                drowData("KEY1") = "COLUMN"
                drowData("KEY2") = .wk_NAMEID
                drowData("KEY3") = "DECIMAL"
                drowData("VALUE") = .wk_DECIMAL
                dtbData.Rows.Add(drowData)

                '設定ファイル  COLUMN/BINDCOL
                drowData = dtbData.NewRow
                drowData("KUBUN") = strXmlNM
                drowData("KEY1") = "COLUMN"
                drowData("KEY2") = .wk_NAMEID
                drowData("KEY3") = "BINDCOL"
                drowData("VALUE") = .wk_BINCOL
                dtbData.Rows.Add(drowData)

                '設定ファイル  COLUMN/FORMAT
                drowData = dtbData.NewRow
                drowData("KUBUN") = strXmlNM
                drowData("KEY1") = "COLUMN"
                drowData("KEY2") = .wk_NAMEID
                drowData("KEY3") = "FORMAT"
                drowData("VALUE") = .wk_FORMAT
                dtbData.Rows.Add(drowData)

                '設定ファイル  COLUMN/DEFAULT
                drowData = dtbData.NewRow
                drowData("KUBUN") = strXmlNM
                drowData("KEY1") = "COLUMN"
                drowData("KEY2") = .wk_NAMEID
                drowData("KEY3") = "DEFAULT"
                drowData("VALUE") = .wk_DEFAULT
                dtbData.Rows.Add(drowData)

                '設定ファイル  COLUMN/STATIC
                drowData = dtbData.NewRow
                drowData("KUBUN") = strXmlNM
                drowData("KEY1") = "COLUMN"
                drowData("KEY2") = .wk_NAMEID
                drowData("KEY3") = "STATIC"
                drowData("VALUE") = .wk_STATIC
                dtbData.Rows.Add(drowData)

            End With
        Next ii
        ' AcceptChanges marks every added row as unchanged before the table is handed to
        ' PutConfFile.
        dtbData.AcceptChanges()

        'XMLファイル保存
        ITZ99Z.p_ITZ09E.PutConfFile(String.Empty, String.Empty, strXmlNM)
        '更新完了後、キャッシュされているXMLデータを削除する
        ITZ99Z.p_ITZ09E.DropConfData(String.Empty, String.Empty, strXmlNM)
        ' After writing and dropping the cache, the in-memory table is emptied as well.
        dtbData.Clear()

        ' True is returned on every path that reaches this point.
        Return True

    End Function

    ''' <summary>
    ''' Visible edits are copied into clcLine before intTopRow changes, because LP_SaveToArray
    ''' writes to the rows starting at the current intTopRow.
    ''' </summary>
    Private Sub ctlScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlScrollBar.ValueChanged

        '現在データを保存する
        LP_SaveToArray()

        '出力
        If ctlScrollBar.Value + 7 <= intMAXRow Then
            ' The window shows seven rows from intTopRow, so scroll value v shows rows v+1 to v+7;
            ' with intMAXRow = 10, value 3 shows rows 4 to 10, while value 4 would need row 11 and
            ' leaves the display as it was.
            intTopRow = ctlScrollBar.Value + 1
            LP_DataSetProc(0)
        End If

    End Sub

    ''' <summary>
    ''' Copies the visible control rows back into clcLine(intTopRow) through clcLine(intTopRow + 6);
    ''' iPt counts control rows from 1 while ii is the matching array index.
    ''' </summary>
    Private Sub LP_SaveToArray()
        '配列へ値を退避

        Dim ii As Integer
        Dim iPt As Integer

        iPt = 0
        ' With intTopRow = 8 and intMAXRow = 10, only controls 1 to 3 are read and the remaining
        ' on-screen rows are ignored.
        For ii = intTopRow To intTopRow + 6
            If ii > intMAXRow Then
                Exit For
            End If

            iPt += 1
            With clcControl(iPt)

                '項目ID
                clcLine(ii).wk_NAMEID = Trim(.ctl_NameID.Text)
                '項目名
                clcLine(ii).wk_NAME = Trim(.ctl_Name.Text)
                '開始位置
                If .ctl_Pos.Text = String.Empty Then
                    ' An empty box is set to 0 on screen as well as in the array so CInt gets a
                    ' number; any other non-numeric text makes CInt throw.
                    .ctl_Pos.Text = CStr(0)
                End If
                clcLine(ii).wk_POS = CInt(.ctl_Pos.Text)
                '長さ
                If .ctl_LEN.Text = String.Empty Then
                    .ctl_LEN.Text = CStr(0)
                End If
                clcLine(ii).wk_LEN = CInt(.ctl_LEN.Text)
                '型
                clcLine(ii).wk_TYPE = LP_Cmb_ClcGetProc(.ctl_TYPE)
                '少数点
                If .ctl_DECIMAL.Text = String.Empty Then
                    .ctl_DECIMAL.Text = CStr(0)
                End If
                clcLine(ii).wk_DECIMAL = CInt(.ctl_DECIMAL.Text)
                '書式
                clcLine(ii).wk_FORMAT = LP_Cmb_ClcGetProc(.ctl_FORMAT)
                '出力値
                clcLine(ii).wk_DEFAULT = Trim(.ctl_DEFAULT.Text)
                '表示値
                clcLine(ii).wk_BINCOL = LP_Cmb_ClcGetProc(.ctl_BINCOL)
                '固定値
                clcLine(ii).wk_STATIC = .ctl_STATIC.Text
            End With
        Next
    End Sub

    ''' <summary>
    ''' Fills cboobj from index 1 with one "column_name:DESCRIPTION" entry per column of each
    ''' non-blank table name in strTB; blnTB(ii) selects the output database when True and the main
    ''' ITZ99Z database otherwise, so blnTB must cover the same indexes as strTB.
    ''' </summary>
    Public Function MyCreateCbo(ByRef strTB() As String, ByVal blnTB() As Boolean, ByRef cboobj() As Object) As Boolean
        'データセット

        Dim dbOUT As ITOP.ClsITO99Z         '出力先DB
        Dim drowConf() As DataRow     'データロー
        Dim strWhere As String              'WHERE句

        '--------------------------------------------------
        '出力先DBのパスを取得する
        '--------------------------------------------------
        strWhere = "KUBUN='OUT_DBPATH'"
        drowConf = Nothing
        ' The output database path comes from the first system setting row with KUBUN OUT_DBPATH;
        ' no such row, or a blank value, leaves strPath_mae empty.
        drowConf = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strWhere)
        Dim strPath_mae, strPath_koko As String  'DBパス保存用
        strPath_mae = String.Empty
        If drowConf.Length > 0 Then
            strPath_koko = CStr(drowConf(0)("VALUE"))
            If Trim(strPath_koko) <> String.Empty Then
                strPath_mae = strPath_koko
            End If
        End If

        '出力先DB作成
        dbOUT = New ITOP.ClsITO99Z(True)

        '共通
        dbOUT.p_ITZ09A = ITZ99Z.p_ITZ09A
        ' These shared settings are copied before ClsITO09G is created below, since it is given
        ' dbOUT's chain and vendor codes.
        dbOUT.p_ITZ09B = ITZ99Z.p_ITZ09B
        dbOUT.p_ITZ09C = ITZ99Z.p_ITZ09C
        dbOUT.p_ITZ09E = ITZ99Z.p_ITZ09E
        dbOUT.blnDebug = ITZ99Z.blnDebug
        dbOUT.blnITTMR = ITZ99Z.blnITTMR
        dbOUT.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        dbOUT.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
        dbOUT.p_HTTPLIB = ITZ99Z.p_HTTPLIB
        dbOUT.p_intChainMod = ITZ99Z.p_intChainMod
        dbOUT.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
        dbOUT.p_strChainCD = ITZ99Z.p_strChainCD
        dbOUT.p_strChainNM = ITZ99Z.p_strChainNM
        dbOUT.p_strReportPath = ITZ99Z.p_strReportPath
        dbOUT.p_strSchemaPath = ITZ99Z.p_strSchemaPath
        dbOUT.p_strSysEnv = ITZ99Z.p_strSysEnv
        dbOUT.p_strVenderCD = ITZ99Z.p_strVenderCD
        dbOUT.p_strVenderNM = ITZ99Z.p_strVenderNM
        dbOUT.p_strVerNo = ITZ99Z.p_strVerNo
        dbOUT.p_strVersion = ITZ99Z.p_strVersion
        dbOUT.REPORTFLD = ITZ99Z.REPORTFLD
        dbOUT.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY


        'DB作成
        dbOUT.p_ITZ09D.p_oleCon.Close()
        ' The connection opened with the new object is closed and dropped; p_ITZ09D is rebuilt
        ' only when a path was found, so with no path it stays Nothing and tables flagged True in
        ' blnTB contribute no entries.
        dbOUT.p_ITZ09D = Nothing
        If strPath_mae <> String.Empty Then
            dbOUT.p_ITZ09D = New ITOP.ClsITO09D(strPath_mae, False)
            dbOUT.p_strDBPath = strPath_mae
            dbOUT.p_ITZ09G = New ITOP.ClsITO09G( _
                dbOUT.p_ITZ09D, _
                dbOUT.p_strChainCD, _
                dbOUT.p_strVenderCD)
        End If

        'リストへテーブル名を追加する
        Dim drowTB() As DataRow = Nothing       'データロー
        Dim intCnt2 As Integer                  'カウント

        '対象テーブルをCOMBOBOXへコピー
        '-------------------------------------------------------
        intCnt2 = 0
        ' intCnt2 is not reset per table, so entries from all tables accumulate in strTB order.
        For ii As Integer = strTB.GetLowerBound(0) To strTB.GetUpperBound(0)
            If Trim(strTB(ii)) <> "" Then
                If blnTB(ii) = True Then
                    '--------------------------------------------------------------
                    '中間の場合
                    '--------------------------------------------------------------
                    If Not dbOUT.p_ITZ09D Is Nothing AndAlso dbOUT.p_ITZ09D.GetMDBTableInfo(strTB(ii), drowTB) Then


                        'データが存在する場合のみ
                        For jj As Integer = drowTB.GetLowerBound(0) To drowTB.GetUpperBound(0)
                            ' Each ReDim Preserve sets the upper bound to the running count, so
                            ' tables of 2 and 3 columns leave entries 1 to 5 with index 0 unused;
                            ' if no columns are found at all, cboobj is left as passed in.
                            intCnt2 += 1
                            ReDim Preserve cboobj(intCnt2)
                            cboobj(intCnt2) = New Object
                            cboobj(intCnt2) = drowTB(jj)("column_name")
                            cboobj(intCnt2) += ":" & drowTB(jj)("DESCRIPTION")
                        Next jj

                    End If
                Else
                    ' Unflagged tables always use the main ITZ99Z database, whether or not an
                    ' output path was found.
                    drowTB = Nothing
                    If ITZ99Z.p_ITZ09D.GetMDBTableInfo(strTB(ii), drowTB) Then

                        'データが存在する場合のみ
                        For jj As Integer = drowTB.GetLowerBound(0) To drowTB.GetUpperBound(0)
                            intCnt2 += 1
                            ReDim Preserve cboobj(intCnt2)
                            cboobj(intCnt2) = New Object
                            cboobj(intCnt2) = drowTB(jj)("column_name")
                            cboobj(intCnt2) += ":" & drowTB(jj)("DESCRIPTION")
                        Next jj

                    End If
                End If
            End If
        Next ii

        '------------------------
        '出力先DBを閉じる
        If strPath_mae <> String.Empty Then
            ' Only an output connection opened here is closed; the main ITZ99Z connection used for
            ' unflagged tables stays open.
            dbOUT.p_ITZ09D.p_oleCon.Close()
        End If
        '開放
        dbOUT = Nothing

    End Function

End Class
