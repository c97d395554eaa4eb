' A scrollable editor for a record layout. Seven rows of on-screen controls (clcControl 1 to 7)
' show a window of the clcLine array starting at intTopRow, and each scroll copies the visible
' controls back into clcLine before it moves the window and redraws. Saving turns the record
' header fields and every non-blank clcLine entry into KUBUN/KEY1/KEY2/KEY3/VALUE rows of the
' config table named strXmlNM, writes that table through PutConfFile and then releases it.
' MyCreateCbo builds "column:description" strings from table metadata, reading each table either
' from the main database or from a user database opened from the OUT_DBPATH setting.
Option Strict Off
Option Explicit On
Imports ITFP.ITFPMainModule

Partial Public Class ClsITF042
    Inherits System.Windows.Forms.Form

    '***テーブル情報関連のローカル変数定義（クラスモジュールスコープ変数定義）

    '画面情報保持USER型（クラスモジュールスコープ既定値指定付き変数定義）
    Private Structure strLine
        ''' <summary>
        ''' Values for one layout line, indexed by row number from 1. LP_SaveToArray fills them from
        ''' the controls and LP_DataSaveProc writes them out. Numeric members are plain Integer, so
        ''' a blank box reaches them as 0.
        ''' </summary>
        Dim wk_NAME As String               '項目名
        Dim wk_NAMEFLG As Boolean           '項目名属性フラグ
        Dim wk_NAMEID As String             '項目ID
        Dim wk_NAMEIDFLG As Boolean         '項目ID属性フラグ
        Dim wk_POS As Integer               '開始位置
        Dim wk_POSFLG As Boolean            '開始位置属性フラグ
        Dim wk_LEN As Integer               '項目長さ
        Dim wk_LENFLG As Boolean            '項目長さ属性フラグ
        Dim wk_TYPE As String               '項目編集タイプ
        Dim wk_TYPEFLG As Boolean           '項目編集タイプ属性フラグ
        Dim wk_DECIMAL As Integer           '小数点以下桁数
        Dim wk_DECIMALFLG As Boolean        '小数点以下桁数属性フラグ
        Dim wk_FORMAT As String             '書式
        Dim wk_FORMATFLG As Boolean         '書式属性フラグ
        Dim wk_DEFAULT As String            'デフォルト値
        Dim wk_DEFAULTFLG As Boolean        'デフォルト値属性フラグ
        Dim wk_BINCOL As String             '抽出条件カラム
        Dim wk_BINCOLFLG As Boolean         '抽出条件カラム属性フラグ
        Dim wk_STATIC As String             'STATIC
        Dim wk_STATICFLG As Boolean         'STATICフラグ
    End Structure

    '画面設定保持USER型
    Public Structure strControl
        ''' <summary>
        ''' Controls of one visible row. The type, format and bind-column members are cast to
        ''' ComboBox when read, so they must hold ComboBoxes or LP_SaveToArray throws
        ''' InvalidCastException. Position, length and decimals are ITYP.ClsITY012 objects read
        ''' through Text.
        ''' </summary>
        Public ctl_NameID As Control        '【画面設定】項目ID
        Public ctl_Name As Control          '【画面設定】項目名
        Public ctl_Pos As ITYP.ClsITY012    '【画面設定】開始位置
        Public ctl_LEN As ITYP.ClsITY012    '【画面設定】項目長さ
        Public ctl_TYPE As Control          '【画面設定】項目編集タイプ
        Public ctl_DECIMAL As ITYP.ClsITY012    '【画面設定】小数点以下桁数
        Public ctl_FORMAT As Control        '【画面設定】書式
        Public ctl_DEFAULT As Control       '【画面設定】デフォルト値
        Public ctl_BINCOL As Control        '【画面設定】抽出条件カラム
        Public ctl_STATIC As Control        '【画面設定】STATIC
    End Structure

    '画面設定保持USER型ローカル配列変数定義


    Private Function LP_DataSaveProc() As Boolean

        ' Rebuilds the whole config table from current values. Whether the table was cleared or
        ' newly created with the five key/value columns, it ends with six RECORD rows followed by
        ' nine COLUMN rows per kept line. Only clcLine is read here, so edits still sitting in the
        ' visible controls are not saved unless LP_SaveToArray has run.
        Dim dtModConf As DataTable  'コンフィグテーブル
        Dim wkDataRow As DataRow
        Dim i As Integer

        '***テーブル全項目クリア
        If ITZ99Z.p_ITZ09E.GetConfFile("", "", strXmlNM) Then
            ' Existing rows are discarded, not updated, so anything not re-added below disappears
            ' from the table.
            dtModConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM)
            dtModConf.Clear()
        Else
            'テーブルに存在してない場合テーブルを追加する
            dtModConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables.Add(strXmlNM)
            dtModConf.Columns.Add("KUBUN")
            dtModConf.Columns.Add("KEY1")
            dtModConf.Columns.Add("KEY2")
            dtModConf.Columns.Add("KEY3")
            dtModConf.Columns.Add("VALUE")
        End If

        'Recordセット
        wkDataRow = dtModConf.NewRow()
        ' RECORD rows leave KEY3 empty. KEY2 names the header attribute, and VALUE takes the
        ' matching form-level variable.
        wkDataRow("KUBUN") = strXmlNM
        wkDataRow("KEY1") = "RECORD"
        wkDataRow("KEY2") = "NAME"
        wkDataRow("KEY3") = String.Empty
        wkDataRow("VALUE") = strRecName
        dtModConf.Rows.Add(wkDataRow)

        wkDataRow = dtModConf.NewRow()
        wkDataRow("KUBUN") = strXmlNM
        wkDataRow("KEY1") = "RECORD"
        wkDataRow("KEY2") = "LENGTH"
        wkDataRow("KEY3") = String.Empty
        wkDataRow("VALUE") = intRecLen
        dtModConf.Rows.Add(wkDataRow)

        wkDataRow = dtModConf.NewRow()
        wkDataRow("KUBUN") = strXmlNM
        wkDataRow("KEY1") = "RECORD"
        wkDataRow("KEY2") = "IDENT"
        wkDataRow("KEY3") = String.Empty
        wkDataRow("VALUE") = strIdent
        dtModConf.Rows.Add(wkDataRow)

        wkDataRow = dtModConf.NewRow()
        wkDataRow("KUBUN") = strXmlNM
        wkDataRow("KEY1") = "RECORD"
        wkDataRow("KEY2") = "IDTPOS"
        wkDataRow("KEY3") = String.Empty
        wkDataRow("VALUE") = intIdtPos
        dtModConf.Rows.Add(wkDataRow)

        wkDataRow = dtModConf.NewRow()
        wkDataRow("KUBUN") = strXmlNM
        wkDataRow("KEY1") = "RECORD"
        wkDataRow("KEY2") = "IDTLEN"
        wkDataRow("KEY3") = String.Empty
        wkDataRow("VALUE") = intIdtLen
        dtModConf.Rows.Add(wkDataRow)

        wkDataRow = dtModConf.NewRow()
        wkDataRow("KUBUN") = strXmlNM
        wkDataRow("KEY1") = "RECORD"
        wkDataRow("KEY2") = "FORMAT"
        wkDataRow("KEY3") = String.Empty
        wkDataRow("VALUE") = strFormat
        dtModConf.Rows.Add(wkDataRow)


        '条件フィールドはコンフィグテーブルにＰＵＴしない
        For i = 1 To UBound(clcLine)
            ' The loop starts at 1, so clcLine(0) is never written. A line is skipped only when
            ' name, ID, length and type are all blank or zero. A line with just a default or
            ' format set, or with only a length of 5, is still written, with an empty KEY2 if it
            ' has no ID.
            With clcLine(i)
                If .wk_NAME = String.Empty AndAlso _
                   .wk_NAMEID = String.Empty Then '名称がブランクの場合
                    If .wk_LEN = 0 Then
                        If .wk_TYPE = String.Empty Then
                            Continue For
                        End If
                    End If
                End If
            End With

            ' Each kept line becomes nine rows that share KEY2 = its item ID and differ by KEY3
            ' (NAME, START, LENGTH, DATATYPE, DECIMAL, BINDCOL, FORMAT, DEFAULT, STATIC). Two
            ' lines with the same ID therefore produce rows with identical keys.
            wkDataRow = dtModConf.NewRow()
            wkDataRow("KUBUN") = strXmlNM
            wkDataRow("KEY1") = "COLUMN"
            wkDataRow("KEY2") = clcLine(i).wk_NAMEID
            wkDataRow("KEY3") = "NAME"
            wkDataRow("VALUE") = clcLine(i).wk_NAME
            dtModConf.Rows.Add(wkDataRow)

            wkDataRow = dtModConf.NewRow()
            wkDataRow("KUBUN") = strXmlNM
            wkDataRow("KEY1") = "COLUMN"
            wkDataRow("KEY2") = clcLine(i).wk_NAMEID
            wkDataRow("KEY3") = "START"
            wkDataRow("VALUE") = clcLine(i).wk_POS
            dtModConf.Rows.Add(wkDataRow)

            wkDataRow = dtModConf.NewRow()
            wkDataRow("KUBUN") = strXmlNM
            wkDataRow("KEY1") = "COLUMN"
            wkDataRow("KEY2") = clcLine(i).wk_NAMEID
            wkDataRow("KEY3") = "LENGTH"
            wkDataRow("VALUE") = clcLine(i).wk_LEN
            dtModConf.Rows.Add(wkDataRow)

            wkDataRow = dtModConf.NewRow()
            wkDataRow("KUBUN") = strXmlNM
            wkDataRow("KEY1") = "COLUMN"
            wkDataRow("KEY2") = clcLine(i).wk_NAMEID
            wkDataRow("KEY3") = "DATATYPE"
            wkDataRow("VALUE") = clcLine(i).wk_TYPE
            dtModConf.Rows.Add(wkDataRow)

            wkDataRow = dtModConf.NewRow()
            wkDataRow("KUBUN") = strXmlNM
            wkDataRow("KEY1") = "COLUMN"
            wkDataRow("KEY2") = clcLine(i).wk_NAMEID
            wkDataRow("KEY3") = "DECIMAL"
            wkDataRow("VALUE") = clcLine(i).wk_DECIMAL
            dtModConf.Rows.Add(wkDataRow)

            wkDataRow = dtModConf.NewRow()
            wkDataRow("KUBUN") = strXmlNM
            wkDataRow("KEY1") = "COLUMN"
            wkDataRow("KEY2") = clcLine(i).wk_NAMEID
            wkDataRow("KEY3") = "BINDCOL"
            wkDataRow("VALUE") = clcLine(i).wk_BINCOL
            dtModConf.Rows.Add(wkDataRow)

            wkDataRow = dtModConf.NewRow()
            wkDataRow("KUBUN") = strXmlNM
            wkDataRow("KEY1") = "COLUMN"
            wkDataRow("KEY2") = clcLine(i).wk_NAMEID
            wkDataRow("KEY3") = "FORMAT"
            wkDataRow("VALUE") = clcLine(i).wk_FORMAT
            dtModConf.Rows.Add(wkDataRow)

            wkDataRow = dtModConf.NewRow()
            wkDataRow("KUBUN") = strXmlNM
            wkDataRow("KEY1") = "COLUMN"
            wkDataRow("KEY2") = clcLine(i).wk_NAMEID
            wkDataRow("KEY3") = "DEFAULT"
            wkDataRow("VALUE") = clcLine(i).wk_DEFAULT
            dtModConf.Rows.Add(wkDataRow)
            'ADD start 20110824
            wkDataRow = dtModConf.NewRow()
            wkDataRow("KUBUN") = strXmlNM
            wkDataRow("KEY1") = "COLUMN"
            wkDataRow("KEY2") = clcLine(i).wk_NAMEID
            wkDataRow("KEY3") = "STATIC"
            wkDataRow("VALUE") = clcLine(i).wk_STATIC
            dtModConf.Rows.Add(wkDataRow)
            'ADD end 20110824
        Next i

        ' Marks every added row Unchanged before the table is handed to PutConfFile.
        dtModConf.AcceptChanges()

        'ＸＭＬファイル書き込み
        ITZ99Z.p_ITZ09E.PutConfFile("", "", strXmlNM)

        'シフトアウト処理はCloseイベント時に行う
        ITZ99Z.p_ITZ09E.DropConfData("", "", strXmlNM)

        ' The local table is emptied after DropConfData. The function returns True whatever
        ' PutConfFile or DropConfData reported, since neither result is checked.
        dtModConf.Clear()

        Return True

    End Function


    ''' <summary>
    ''' Keeps the seven-row window in step with the scroll bar. intTopRow is one more than the
    ''' scroll value.
    ''' </summary>
    Private Sub ctlScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlScrollBar.ValueChanged

        ' Must run before intTopRow changes. Otherwise the edits of the old window would be stored
        ' under the new window's row numbers.
        Call LP_SaveToArray()
        ' With intMAXRow = 20, values up to 13 move the top row to 14 and show rows 14 to 20. A
        ' value of 14 or more gives 21 > 20 and exits after saving, leaving the window where it
        ' was, so the window never runs past intMAXRow.
        If ctlScrollBar.Value + 7 > intMAXRow Then Exit Sub
        intTopRow = ctlScrollBar.Value + 1
        Call LP_DataSetProc(0)

    End Sub

    ''' <summary>
    ''' Copies the visible rows back into clcLine(intTopRow) through clcLine(intTopRow + 6), with
    ''' control 1 going to row intTopRow. When the window reaches past intMAXRow the loop stops at
    ''' the first row beyond it, so only existing rows are read.
    ''' </summary>
    Private Sub LP_SaveToArray()

        Dim wkCtlIndex As Integer   'CONTROLオブジェクト配列用インデックス
        Dim RowCnt As Integer       '配列用行カウンター
        Dim i As Integer            'ループインデックス
        Dim setctl As Boolean

        setctl = True
        '現在表示している内容を配列へ移し変える
        wkCtlIndex = 0
        For RowCnt = intTopRow To intTopRow + 6
            If RowCnt > intMAXRow Then
                Exit Sub
            End If
            wkCtlIndex = wkCtlIndex + 1

            With clcControl(wkCtlIndex)
                If Trim(.ctl_NameID.Text) = "" Then
                    setctl = False
                End If

                ' ID, name and default are trimmed. The STATIC text further down is stored exactly
                ' as typed.
                clcLine(RowCnt).wk_NAMEID = Trim(.ctl_NameID.Text)
                clcLine(RowCnt).wk_NAME = Trim(.ctl_Name.Text)
                ' A blank numeric box is also set to "0" on screen, because CInt on an empty
                ' string throws. Non-numeric text still makes CInt throw.
                If .ctl_Pos.Text = String.Empty Then
                    .ctl_Pos.Text = CStr(0)
                End If
                clcLine(RowCnt).wk_POS = CInt(.ctl_Pos.Text)

                If .ctl_LEN.Text = String.Empty Then
                    .ctl_LEN.Text = CStr(0)
                End If
                clcLine(RowCnt).wk_LEN = CInt(CStr(.ctl_LEN.Text))

                ' Combo values come from LP_Cmb_ClcGetProc rather than from the box's Text.
                clcLine(RowCnt).wk_TYPE = LP_Cmb_ClcGetProc(DirectCast(.ctl_TYPE, ComboBox))

                If .ctl_DECIMAL.Text = String.Empty Then
                    .ctl_DECIMAL.Text = CStr(0)
                End If
                clcLine(RowCnt).wk_DECIMAL = CInt(.ctl_DECIMAL.Text)

                clcLine(RowCnt).wk_FORMAT = LP_Cmb_ClcGetProc(DirectCast(.ctl_FORMAT, ComboBox))  'CInt（）を使用するとエラーになる為使用せず

                clcLine(RowCnt).wk_DEFAULT = Trim(.ctl_DEFAULT.Text)
                clcLine(RowCnt).wk_BINCOL = LP_Cmb_ClcGetProc(DirectCast(.ctl_BINCOL, ComboBox))
                'ADD start 20110824
                clcLine(RowCnt).wk_STATIC = .ctl_STATIC.Text
                'ADD end 20110824

            End With
        Next

    End Sub
    ''' <summary>
    ''' Fills cboobj with one "column_name:DESCRIPTION" string per column of each named table. For
    ''' example, column CUST_CD with description "Customer code" gives "CUST_CD:Customer code".
    ''' strTB and blnTB are read at the same indexes, so blnTB needs at least strTB's upper bound.
    ''' Blank table names are skipped.
    ''' </summary>
    Public Function MyCreateCbo(ByRef strTB() As String, ByVal blnTB() As Boolean, ByRef cboobj() As Object) As Boolean
        Dim strCurrDir As String                           'USERDB用カレントパス
        Dim cITZ99Z As ITOP.ClsITO99Z
        Dim udtMDBTabl() As DataRow
        Dim ret As Boolean, curSearchStr As String

        Dim udtSysConf() As DataRow

        Dim strUSERDBPath As String         'ADDed IT.NET Ver3.0 2015.10.02

        curSearchStr = "KUBUN='OUT_DBPATH'"
        ' OUT_DBPATH is looked up in the first table of the system config, and only the first
        ' matching row's VALUE is used.
        udtSysConf = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(curSearchStr)
        Dim strVALUE As String
        '追加 Ver1.3 2011.06.16
        If udtSysConf.Length > 0 Then
            'データ有り
            strVALUE = udtSysConf(0)("VALUE")
            If Trim(strVALUE) = String.Empty Then
                ' Cuts the executable directory at the first "ITFP.EXE" or, failing that, at
                ' "BIN\DEBUG". For "D:\WORK\ITFP\BIN\DEBUG", InStr gives 14 and Substring(0, 13)
                ' yields "D:\WORK\ITFP\", keeping the trailing backslash.
                strCurrDir = My.Application.Info.DirectoryPath
                Dim intPos As Integer
                intPos = InStr(strCurrDir, "ITFP.EXE")
                If intPos > 0 Then
                    strCurrDir = strCurrDir.Substring(0, intPos - 1)
                Else
                    'DEBUG実行の場合
                    intPos = InStr(strCurrDir, "BIN\DEBUG")
                    If intPos > 0 Then
                        strCurrDir = strCurrDir.Substring(0, intPos - 1)
                    End If
                End If
            Else
                strCurrDir = strVALUE
            End If
        Else
            '該当データ無しの場合
            strCurrDir = My.Application.Info.DirectoryPath
            Dim intPos As Integer
            intPos = InStr(strCurrDir, "ITFP.EXE")
            If intPos > 0 Then
                strCurrDir = strCurrDir.Substring(0, intPos - 1)
            Else
                'DEBUG実行の場合
                intPos = InStr(strCurrDir, "BIN\DEBUG")
                If intPos > 0 Then
                    strCurrDir = strCurrDir.Substring(0, intPos - 1)
                End If
            End If
            '追加 Ver1.3 2011.06.16
        End If

        ' A separate ClsITO99Z instance is set up from the module-level ITZ99Z. This lets the user
        ' database be attached to it without replacing ITZ99Z.p_ITZ09D, which the blnTB = False
        ' branch still reads.
        cITZ99Z = New ITOP.ClsITO99Z(ret)

        '================================共通
        '60.04削除:メッセージマスタ
        cITZ99Z.p_ITZ09A = ITZ99Z.p_ITZ09A
        '60.03削除:ユーザー
        cITZ99Z.p_ITZ09B = ITZ99Z.p_ITZ09B
        'ADD START FOR CHAIN 2010.06.17 Temporary Version 1.0.1
        cITZ99Z.p_ITZ09C = ITZ99Z.p_ITZ09C
        'ADD END
        cITZ99Z.p_ITZ09E = ITZ99Z.p_ITZ09E

        cITZ99Z.blnDebug = ITZ99Z.blnDebug
        cITZ99Z.blnITTMR = ITZ99Z.blnITTMR
        '二重処理チェックフラグ
        cITZ99Z.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        '二重処理チェックフラグ
        cITZ99Z.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
        cITZ99Z.p_HTTPLIB = ITZ99Z.p_HTTPLIB
        'Ver1.3 ADD START FOR CHAIN 2011.03.01
        cITZ99Z.p_intChainMod = ITZ99Z.p_intChainMod        'チェーン元モジュールコード
        'Ver1.3 ADD END

        cITZ99Z.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted

        'ADD START FOR CHAIN 2010.06.17 Temporary Version 1.0.1
        cITZ99Z.p_strChainCD = ITZ99Z.p_strChainCD
        cITZ99Z.p_strChainNM = ITZ99Z.p_strChainNM
        'ADD END
        cITZ99Z.p_strReportPath = ITZ99Z.p_strReportPath
        cITZ99Z.p_strSchemaPath = ITZ99Z.p_strSchemaPath
        cITZ99Z.p_strSysEnv = ITZ99Z.p_strSysEnv
        cITZ99Z.p_strVenderCD = ITZ99Z.p_strVenderCD
        cITZ99Z.p_strVenderNM = ITZ99Z.p_strVenderNM
        cITZ99Z.p_strVerNo = ITZ99Z.p_strVerNo
        cITZ99Z.p_strVersion = ITZ99Z.p_strVersion
        cITZ99Z.REPORTFLD = ITZ99Z.REPORTFLD
        cITZ99Z.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY

        '---20101127
        'ユーザーＤＢ（ｏｕｔｄｂ）をオープンする
        'ADD start IT.NET Ver3.0 2015.10.02
        Call GP_ConGetOut_General(strUSERDBPath)
        '---20101127
        cITZ99Z.p_ITZ09D.p_oleCon.Close()
        ' Whatever connection the new instance holds is closed and cleared here, before any user
        ' database is attached.
        cITZ99Z.p_ITZ09D = Nothing
        ' With OUT_DBPATH blank or missing, cITZ99Z.p_ITZ09D stays Nothing: there is no user DB,
        ' and entries with blnTB(i) = True are skipped.
        If Trim(strVALUE) = String.Empty Then
        Else
            'ユーザーＤＢ（ｏｕｔｄｂ）をオープンする
            cITZ99Z.p_ITZ09D = New ITOP.ClsITO09D(strVALUE, False)
            ' The user database path and the ClsITO09G built on it are stored on the local
            ' instance only.
            cITZ99Z.p_strDBPath = strVALUE

            cITZ99Z.p_ITZ09G = New ITOP.ClsITO09G(cITZ99Z.p_ITZ09D, cITZ99Z.p_strChainCD, cITZ99Z.p_strVenderCD)
        End If

        Dim intSetIndex As Integer
        Dim i As Integer
        Dim j As Integer

        For i = strTB.GetLowerBound(0) To strTB.GetUpperBound(0)
            'ADD 2011.08.31 テーブルが指定されていない場合は何もしない
            If Trim(strTB(i)) <> "" Then
                'ADD 2011.08.31 テーブルが指定されていない場合は何もしない
                If blnTB(i) Then
                    ' The Nothing check comes first, so AndAlso never calls GetMDBTableInfo when
                    ' no user database was opened.
                    If Not cITZ99Z.p_ITZ09D Is Nothing AndAlso cITZ99Z.p_ITZ09D.GetMDBTableInfo(strTB(i), udtMDBTabl) Then
                        For j = udtMDBTabl.GetLowerBound(0) To udtMDBTabl.GetUpperBound(0)
                            ' Items from each table are appended after those of earlier tables.
                            ' intSetIndex rises before use, so the first item lands at index 1 and
                            ' cboobj(0) is left as it was. ReDim Preserve resizes cboobj to
                            ' exactly the item count, so a longer array passed in loses its tail.
                            ' If no columns are found, cboobj is not resized.
                            intSetIndex = intSetIndex + 1
                            ReDim Preserve cboobj(intSetIndex)
                            cboobj(intSetIndex) = New Object
                            cboobj(intSetIndex) = udtMDBTabl(j).Item("column_name")
                            cboobj(intSetIndex) += ":" & udtMDBTabl(j).Item("DESCRIPTION")
                        Next
                    End If
                    udtMDBTabl = Nothing
                Else
                    ' Tables flagged False are read from the main database held by ITZ99Z, which
                    ' this method does not close.
                    If ITZ99Z.p_ITZ09D.GetMDBTableInfo(strTB(i), udtMDBTabl) Then
                        For j = udtMDBTabl.GetLowerBound(0) To udtMDBTabl.GetUpperBound(0)
                            intSetIndex = intSetIndex + 1
                            ReDim Preserve cboobj(intSetIndex)
                            cboobj(intSetIndex) = New Object
                            cboobj(intSetIndex) = udtMDBTabl(j).Item("column_name")
                            cboobj(intSetIndex) += ":" & udtMDBTabl(j).Item("DESCRIPTION")
                        Next
                    End If
                    udtMDBTabl = Nothing
                End If
            End If
        Next i
        ' Closes only the connection opened from OUT_DBPATH, under the same condition that created
        ' it.
        If Trim(strVALUE) <> String.Empty Then
            cITZ99Z.p_ITZ09D.p_oleCon.Close()
        End If
        cITZ99Z = Nothing
    End Function
End Class
