' Holds the load, close and data-reading logic of a form that edits up to seven visible detail
' rows of item definitions (name, position, length, type, decimals, format, default, bound column,
' fixed value) for one record of a fixed-length or CSV layout. OnLoad reads this form's
' configuration, fills the seven bound-column combo boxes, sets the record labels, then calls
' LP_InitForm, LP_DataReadProc and LP_DataSetProc in that order. LP_DataReadProc fills the shared
' clcLine array from the XML configuration named by strXmlNM, sorted by start position, and pads
' it with blank lines up to intMAXRow. clcControl, filled by LP_SetControl, pairs each visible row
' number with its controls. OnClosed drops both loaded configurations and writes the end entry to
' the operation history.
Partial Public Class ClsITF042
    Inherits System.Windows.Forms.Form

#Region "フォーム・イベント"

    '******************************************************************************
    '　機能：フォームロード時のイベント
    '　引数：IN     e:イベントクラス
    '　戻値：
    '******************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Dim dtText() As DataRow
        Dim dtLoop As Integer
        Dim dtCol() As DataRow
        Dim strMDBDET As String
        Dim strMDBDET1 As String              'TRS
        Dim strMDBSUM As String = String.Empty
        Dim strWork() As String
        Dim blnWork() As Boolean
        Dim intCNT As Integer
        Dim intWork As Integer
        ' Resets the line buffer to slot 0 only, so LP_DataReadProc always starts from a known
        ' size; line data itself lives in slots 1 and up.
        ReDim clcLine(0)
        'Xmlフォームのコントロールに値を設定する
        '----------------------------------
        Call LP_SetControl()
        '----------------------------------
        With ITZ99Z.p_ITZ09E
            'コンフィグファイル読込
            If .GetConfFile("ITFP", "ITF04", "CLSITF042") = False Then
                ' When this form's own configuration cannot be read, the whole load stops here, so
                ' no combo, label or line data is set up.
                Exit Sub
            End If
            '固定メッセージ(テキスト)を構成プロパティに従って表示
            .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("CLSITF042"))
            If .GetConfInfo("RECORDMAX", .p_dsModConf.Tables("CLSITF042"), dtText) Then
                ' RECORDMAX sets how many lines clcLine holds and the scroll range in LP_InitForm;
                ' 200 is used when the key is absent.
                intMAXRow = CType(dtText(0)("VALUE"), Integer)
            Else
                intMAXRow = 200
            End If
        End With

        'フラグにより、レコードに複数データ項目を許可するかどうか判断する
        pb_blnMultiData = False
        With ITZ99Z.p_ITZ09E
            Dim rowcol() As DataRow = Nothing
            ' Only the first MULTIDATA row counts, and only the exact upper-case text "TRUE" turns
            ' multiple data items on; blank or any other value leaves it False.
            rowcol = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select("KUBUN='MULTIDATA'")
            If rowcol.Length > 0 Then
                Dim kakutyou As String = CStr(rowcol(0)("VALUE"))
                If Trim(kakutyou) = String.Empty Then
                    '２行目にデータがない時はデータ項目は１つ
                ElseIf kakutyou = "TRUE" Then
                    'データが存在する限りデータ項目を複数登録できるとする
                    pb_blnMultiData = True
                End If
            End If
        End With

        'バインドカラムのコンボボックスを初期化する
        '----------------------------------

        Dim objWork1(0) As Object
        objWork1(0) = New Object()
        ' Entry 0 of every bound-column list is always this fixed-value choice; every later branch
        ' appends after it and never replaces it.
        objWork1(0) = "固定値"
        If pb_blnMultiData = True Then

            Dim strFilter As String

            'テーブル定義体をサーチしデータ種別名称を取得する「INFO_DEF.mdbのkubun"DATAKIND"」
            With ITZ99Z.p_ITZ09E

                'テーブル定義体のレコード数を取得
                strFilter = "KUBUN = 'DATAKIND' and Key1 = '" & _
                        Mid(strXmlNM, 2, 2) & "'"

                'テーブル定義体検索
                dtText = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CLSITF041").Select _
                                        (strFilter, " Key2 asc ")
                ' The rows come from the CLSITF041 table of p_dsModConf, so that table must
                ' already be loaded there; rows are matched on the second and third characters of
                ' strXmlNM and taken in Key2 order.
                For i As Integer = dtText.GetLowerBound(0) To dtText.GetUpperBound(0)
                    'キー２がNAMEでない場合
                    If dtText(i)("Key2") <> "NAME" Then
                        'データがある場合
                        If dtText(i)("VALUE") <> String.Empty Then
                            ' Both arrays are grown to one more than the count, so after n
                            ' matching rows each holds n+1 slots with the last left empty; with no
                            ' matching row both stay Nothing when passed on.
                            ReDim Preserve strWork(intCNT + 1)
                            ReDim Preserve blnWork(intCNT + 1)
                            strWork(intCNT) = dtText(i)("VALUE")
                            'デフォルト値の場合
                            If Trim(dtText(i)("key3")) <> "" Then
                                ' A non-blank Key3 marks that data kind as a default entry, kept
                                ' in blnWork at the same index as its name in strWork.
                                blnWork(intCNT) = True
                            Else
                                blnWork(intCNT) = False
                            End If
                            intCNT += 1
                        End If
                    End If
                Next
            End With
            ' strWork, blnWork and the one-item objWork1 are handed over together; what objWork1
            ' holds afterwards is what the seven combos receive below.
            Call MyCreateCbo(strWork, blnWork, objWork1)
        Else
            'ヘッダー・トレーラー・明細/明Ⅱの項目をコンボに設定する
            Select Case Mid(strXmlNM, 2, 2)
                ' The second and third characters of strXmlNM pick the header and detail tables,
                ' with p_strVersion = "NSK" choosing between the two name sets; for example "JI"
                ' with version NSK gives ITTDSH and ITTDSM.
                Case "JI", "JY"
                    strMDBDET = IIf(ITZ99Z.p_strVersion = "NSK", "ITTDSH", "ITTDNH")
                    strMDBDET1 = IIf(ITZ99Z.p_strVersion = "NSK", "ITTDSM", "ITTDNM")
                Case "SI"
                    strMDBDET = IIf(ITZ99Z.p_strVersion = "NSK", "ITTDSH", "ITTDNH")
                    strMDBDET1 = IIf(ITZ99Z.p_strVersion = "NSK", "ITTDSM", "ITTDNM")
                Case "SY"
                    strMDBDET = IIf(ITZ99Z.p_strVersion = "NSK", "ITTSSH", "ITTDNH")
                    strMDBDET1 = IIf(ITZ99Z.p_strVersion = "NSK", "ITTSSM", "ITTDNM")
                Case "IY"
                    strMDBDET = "ITTKSH"
                    strMDBDET1 = "ITTKSM"
                    ' Only the IY case sets a third table name; for the others strMDBSUM stays
                    ' empty and the third block below is skipped.
                    strMDBSUM = IIf(ITZ99Z.p_strVersion = "NSK", "ITTSSH", "ITTDNH")
            End Select
            If ITZ99Z.p_ITZ09D.GetMDBTableInfo(strMDBDET, dtCol) Then
                For dtLoop = dtCol.GetLowerBound(0) To dtCol.GetUpperBound(0)
                    ' intWork is raised before each ReDim, so entry 0 stays "固定値" and columns fill
                    ' 1 upwards across all tables; two header columns and three detail columns
                    ' give entries 1 to 5, six items in all.
                    intWork += 1
                    ReDim Preserve objWork1(intWork)
                    objWork1(intWork) = New Object
                    objWork1(intWork) = dtCol(dtLoop)("column_name")
                    objWork1(intWork) += ":" & dtCol(dtLoop)("DESCRIPTION")
                Next
            End If
            ' dtCol is cleared before each lookup so a failed lookup cannot leave the previous
            ' table's rows in it.
            dtCol = Nothing
            If ITZ99Z.p_ITZ09D.GetMDBTableInfo(strMDBDET1, dtCol) Then
                For dtLoop = dtCol.GetLowerBound(0) To dtCol.GetUpperBound(0)
                    intWork += 1
                    ReDim Preserve objWork1(intWork)
                    objWork1(intWork) = New Object
                    objWork1(intWork) = dtCol(dtLoop)("column_name")
                    objWork1(intWork) += ":" & dtCol(dtLoop)("DESCRIPTION")
                Next
            End If
            If strMDBSUM <> String.Empty Then
                dtCol = Nothing
                If ITZ99Z.p_ITZ09D.GetMDBTableInfo(strMDBSUM, dtCol) Then
                    For dtLoop = dtCol.GetLowerBound(0) To dtCol.GetUpperBound(0)
                        intWork += 1
                        ReDim Preserve objWork1(intWork)
                        objWork1(intWork) = New Object
                        objWork1(intWork) = dtCol(dtLoop)("column_name")
                        objWork1(intWork) += ":" & dtCol(dtLoop)("DESCRIPTION")
                    Next
                End If
            End If


        End If
        'バインドカラムのコンボボックスを初期化する
        Me.cboBindcol1.Items.AddRange(objWork1.Clone())
        ' Each combo gets its own Clone of the array, so the seven lists are filled from separate
        ' arrays holding the same items in the same order.
        Me.cboBindcol2.Items.AddRange(objWork1.Clone())
        Me.cboBindcol3.Items.AddRange(objWork1.Clone())
        Me.cboBindcol4.Items.AddRange(objWork1.Clone())
        Me.cboBindcol5.Items.AddRange(objWork1.Clone())
        Me.cboBindcol6.Items.AddRange(objWork1.Clone())
        Me.cboBindcol7.Items.AddRange(objWork1.Clone())
        ' The identifier labels are first filled with the numeric record values; the CSV branch
        ' below then overwrites the length labels with dashes, while FIXED keeps the numbers.
        lblRdname.Text = strRecName
        'バイト長
        lblKihon.Text = intRecLen
        lblRLen.Text = intIdtLen
        lblStrPos.Text = intIdtPos
        lblIdent.Text = strIdent
        ' Any format other than CSV or FIXED leaves the format label and position caption
        ' untouched.
        If strFormat = "CSV" Then
            lblprmFmt.Text = "CSV"
            lblPos.Text = "項目位置"
            lblRLen.Text = "--"
            lblKihon.Text = "---"
        ElseIf strFormat = "FIXED" Then
            lblprmFmt.Text = "固定長"
            lblPos.Text = "開始位置"
        End If

        'フォームの共通領域設定
        Call LP_InitForm()

        'Xmlファイルの読込を行う
        Call LP_DataReadProc()

        'ファイルから読み込んだデータをコントロールに設定する
        Call LP_DataSetProc(0)

        ' LP_DataReadProc's True/False result is discarded by Call, so LP_DataSetProc(0) runs
        ' whether or not the XML lines were read completely.
        Me.Refresh()

        'ログを出力する
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(1, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub
    '******************************************************************************
    '　機能：明細行のコントロールを配列に設定する
    '　引数：
    '　戻値：
    '******************************************************************************
    Private Sub LP_SetControl()
        '項目名称行
        ReDim clcControl(7)

        ' Slot 0 of clcControl is left unset; visible rows are numbered 1 to 7, matching the seven
        ' sets of controls and the seven bound-column combos.
        clcControl(1).ctl_NameID = Me.txtNameID1
        clcControl(1).ctl_Name = Me.txtName1
        clcControl(1).ctl_Pos = Me.numPos1
        clcControl(1).ctl_LEN = Me.numLen1
        clcControl(1).ctl_TYPE = Me.cboType1
        clcControl(1).ctl_DECIMAL = Me.numDecimal1
        clcControl(1).ctl_FORMAT = Me.cboFormat1
        clcControl(1).ctl_DEFAULT = Me.cboDefault1
        clcControl(1).ctl_BINCOL = Me.cboBindcol1
        clcControl(1).ctl_STATIC = Me.txtStatic1
        clcControl(2).ctl_NameID = Me.txtNameID2
        clcControl(2).ctl_Name = Me.txtName2
        clcControl(2).ctl_Pos = Me.numPos2
        clcControl(2).ctl_LEN = Me.numLen2
        clcControl(2).ctl_TYPE = Me.cboType2
        clcControl(2).ctl_DECIMAL = Me.numDecimal2
        clcControl(2).ctl_FORMAT = Me.cboFormat2
        clcControl(2).ctl_DEFAULT = Me.cboDefault2
        clcControl(2).ctl_BINCOL = Me.cboBindcol2
        clcControl(2).ctl_STATIC = Me.txtStatic2
        clcControl(3).ctl_NameID = Me.txtNameID3
        clcControl(3).ctl_Name = Me.txtName3
        clcControl(3).ctl_Pos = Me.numPos3
        clcControl(3).ctl_LEN = Me.numLen3
        clcControl(3).ctl_TYPE = Me.cboType3
        clcControl(3).ctl_DECIMAL = Me.numDecimal3
        clcControl(3).ctl_FORMAT = Me.cboFormat3
        clcControl(3).ctl_DEFAULT = Me.cboDefault3
        clcControl(3).ctl_BINCOL = Me.cboBindcol3
        clcControl(3).ctl_STATIC = Me.txtStatic3
        clcControl(4).ctl_NameID = Me.txtNameID4
        clcControl(4).ctl_Name = Me.txtName4
        clcControl(4).ctl_Pos = Me.numPos4
        clcControl(4).ctl_LEN = Me.numLen4
        clcControl(4).ctl_TYPE = Me.cboType4
        clcControl(4).ctl_DECIMAL = Me.numDecimal4
        clcControl(4).ctl_FORMAT = Me.cboFormat4
        clcControl(4).ctl_DEFAULT = Me.cboDefault4
        clcControl(4).ctl_BINCOL = Me.cboBindcol4
        clcControl(4).ctl_STATIC = Me.txtStatic4
        clcControl(5).ctl_NameID = Me.txtNameID5
        clcControl(5).ctl_Name = Me.txtName5
        clcControl(5).ctl_Pos = Me.numPos5
        clcControl(5).ctl_LEN = Me.numLen5
        clcControl(5).ctl_TYPE = Me.cboType5
        clcControl(5).ctl_DECIMAL = Me.numDecimal5
        clcControl(5).ctl_FORMAT = Me.cboFormat5
        clcControl(5).ctl_DEFAULT = Me.cboDefault5
        clcControl(5).ctl_BINCOL = Me.cboBindcol5
        clcControl(5).ctl_STATIC = Me.txtStatic5
        clcControl(6).ctl_NameID = Me.txtNameID6
        clcControl(6).ctl_Name = Me.txtName6
        clcControl(6).ctl_Pos = Me.numPos6
        clcControl(6).ctl_LEN = Me.numLen6
        clcControl(6).ctl_TYPE = Me.cboType6
        clcControl(6).ctl_DECIMAL = Me.numDecimal6
        clcControl(6).ctl_FORMAT = Me.cboFormat6
        clcControl(6).ctl_DEFAULT = Me.cboDefault6
        clcControl(6).ctl_BINCOL = Me.cboBindcol6
        clcControl(6).ctl_STATIC = Me.txtStatic6
        clcControl(7).ctl_NameID = Me.txtNameID7
        clcControl(7).ctl_Name = Me.txtName7
        clcControl(7).ctl_Pos = Me.numPos7
        clcControl(7).ctl_LEN = Me.numLen7
        clcControl(7).ctl_TYPE = Me.cboType7
        clcControl(7).ctl_DECIMAL = Me.numDecimal7
        clcControl(7).ctl_FORMAT = Me.cboFormat7
        clcControl(7).ctl_DEFAULT = Me.cboDefault7
        clcControl(7).ctl_BINCOL = Me.cboBindcol7
        clcControl(7).ctl_STATIC = Me.txtStatic7
    End Sub

    '******************************************************************************
    '　機能：フォームクローズ時のイベント
    '　引数：IN     e:イベントクラス
    '　戻値：
    '******************************************************************************

    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        'キー情報をデータベースから削除する
        Call ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF04", "CLSITF042")
        ' The second key drops the XML-based configuration loaded by LP_DataReadProc under the
        ' strXmlNM name, alongside this form's own one.
        Call ITZ99Z.p_ITZ09E.DropConfData("", "", strXmlNM)
        'ログを出力する
        Call ITZ99Z.p_ITZ09F.WriteOPHistory(1, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    '**************************************************************************************************************************************************************
    '　機能：終了確認メッセージを表示するかしないかを制御するイベント
    '　引数：IN     e（System.ComponentModel.CancelEventArgs)        ：キャンセルイベントオブジェクト
    '　戻値：
    '**************************************************************************************************************************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

#End Region


#Region "フォーム・プロシージャ"
    '******************************************************************************
    '　機能：コントロール定義体により、コントロールを追加する
    '　引数：
    '　戻値：
    '******************************************************************************
    Private Sub LP_InitForm()
        '定義体に設定されている項目のみ使用可能とする
        Dim ctl As System.Windows.Forms.Control
        '指定パネル内のコントロールを操作

        For Each ctl In grpMeisai.Controls
            '初期化

            If Mid(ctl.Name, 1, 3) = "txt" Or Mid(ctl.Name, 1, 3) = "cbo" Then
                ' Only direct children of grpMeisai are visited; clearing is chosen by the
                ' three-letter name prefix, and controls with other prefixes are left as they are.
                ctl.Text = ""
            ElseIf Mid(ctl.Name, 1, 3) = "num" Then
                ' Assigning 0 to Text is converted to the string "0" for the numeric inputs.
                ctl.Text = 0
            End If

            ' For CSV, every numLen and numDecimal control is forced to 0 and disabled, because
            ' CSV items have no byte length or decimal setting here.
            If strFormat = "CSV" Then
                If Mid(ctl.Name, 1, 10) = "numDecimal" Or Mid(ctl.Name, 1, 6) = "numLen" Then
                    ctl.Text = 0
                    ctl.Enabled = False
                End If
            End If

        Next
        '限界スクロールバーセット
        Me.ctlScrollBar.Maximum = intMAXRow - 5
        ' The maximum is intMAXRow minus 5; with the default 200 that is 195, and with LargeChange
        ' 3 a user can scroll the value up to 193, as WinForms scroll bars stop at Maximum -
        ' LargeChange + 1.
        Me.ctlScrollBar.Minimum = 0
        Me.ctlScrollBar.LargeChange = 3
        Me.ctlScrollBar.SmallChange = 1
    End Sub

    '******************************************************************************
    '　機能：デフォルトXMLファイルを読込、コントロールにデータをセットする
    '　引数：
    '　戻値：コード（正常：true,異常：false)
    '******************************************************************************
    Private Function LP_DataReadProc() As Boolean
        ' intCNT walks the configuration rows, idx counts finished lines in clcLine, and sIdx
        ' drives the sort and the padding.
        Dim intCNT As Integer
        Dim strXmlFile As String
        ' SortedList keys are the start positions formatted as five-digit text, which orders the
        ' lines by position.
        Dim typeSortList As New Collections.SortedList   '共通ソート

        Dim typeWork As New strLine      '共通ワーク
        Dim idx As Integer
        Dim sIdx As Integer
        '入力ファイルの存在チェック
        strXmlFile = ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_ITZ09E.p_strChainID)
        ' The file is looked up as XML path / chain ID / strXmlNM.xml; when it is missing, idx
        ' stays 0 and every slot from 1 to intMAXRow becomes a blank line.
        strXmlFile = ITZ99Z.Combine(strXmlFile, strXmlNM & ".xml")
        Dim fi As New System.IO.FileInfo(strXmlFile)
        If fi.Exists = True Then
            'コンフィグファイルへの読込 
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", strXmlNM) = False Then
                ' This early return happens before padding, so clcLine keeps only slot 0 and the
                ' caller receives False.
                Return False
            End If
            Dim dtb As DataTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strXmlNM)
            ' Sorting by KEY2 puts all rows of one item next to each other, which the
            ' change-of-KEY2 test below relies on.
            Dim dtr() As DataRow = dtb.Select("", "KEY2 ASC")
            ' Slot 1 is prepared even before any row is read, so the first item always lands in
            ' clcLine(1).
            idx = 1
            ReDim Preserve clcLine(idx)
            ' The rows are processed only when there are at least two; with a single row nothing
            ' is read, idx stays 1 and clcLine(1) keeps its default values while padding starts at
            ' 2.
            If dtr.GetUpperBound(0) > 0 Then
                Dim strKEY2 As String = String.Empty
                Dim obj As Object
                For intCNT = dtr.GetLowerBound(0) To dtr.GetUpperBound(0)
                    'レコード部は無視する
                    If dtr(intCNT).Item("KEY1") = "RECORD" Then
                        ' RECORD rows describe the record itself, not an item, and take no part in
                        ' the KEY2 change detection.
                        Continue For
                    End If
                    'NULLがある場合
                    If IsDBNull(dtr(intCNT).Item("KEY3")) = True Then
                        ' A row without KEY3 ends reading with False at once, leaving clcLine only
                        ' partly filled and unpadded.
                        Return False
                    End If
                    'キー２の変わり目を取得する
                    If strKEY2 = String.Empty Then
                        ' The first item row seeds strKEY2 so it does not count as a change of
                        ' item.
                        strKEY2 = dtr(intCNT).Item("KEY2")
                    End If
                    ' A new KEY2 opens the next line; for example rows for ITEM01 (NAME, START,
                    ' LENGTH) all fill clcLine(1), and the first ITEM02 row moves to clcLine(2).
                    If dtr(intCNT).Item("KEY2") <> strKEY2 Then
                        idx = idx + 1
                        ReDim Preserve clcLine(idx)
                        strKEY2 = dtr(intCNT).Item("KEY2")
                    End If
                    '初期化
                    clcLine(idx).wk_BINCOLFLG = False
                    ' All change flags are cleared for each row read, so a line loaded from the
                    ' file starts with no field marked as changed.
                    clcLine(idx).wk_DECIMALFLG = False
                    clcLine(idx).wk_DEFAULTFLG = False
                    clcLine(idx).wk_FORMATFLG = False
                    clcLine(idx).wk_LENFLG = False
                    clcLine(idx).wk_NAMEFLG = False
                    clcLine(idx).wk_NAMEIDFLG = False
                    clcLine(idx).wk_POSFLG = False
                    clcLine(idx).wk_STATICFLG = False
                    clcLine(idx).wk_TYPEFLG = False
                    '項目
                    clcLine(idx).wk_NAMEID = dtr(intCNT).Item("KEY2")
                    'データの取得
                    obj = dtr(intCNT).Item("KEY3")
                    ' KEY3 selects which single field this row's VALUE fills; NAME and BINDCOL are
                    ' taken without a DBNull check, the other fields are skipped when VALUE is
                    ' DBNull.
                    If obj = "NAME" Then
                        clcLine(idx).wk_NAME = dtr(intCNT).Item("VALUE")
                    ElseIf obj = "START" Then
                        If IsDBNull(dtr(intCNT).Item("VALUE")) = False Then
                            clcLine(idx).wk_POS = dtr(intCNT).Item("VALUE")
                        End If
                    ElseIf obj = "LENGTH" Then
                        If IsDBNull(dtr(intCNT).Item("VALUE")) = False Then
                            clcLine(idx).wk_LEN = dtr(intCNT).Item("VALUE")
                        End If
                    ElseIf obj = "DATATYPE" Then
                        If IsDBNull(dtr(intCNT).Item("VALUE")) = False Then
                            clcLine(idx).wk_TYPE = dtr(intCNT).Item("VALUE")
                        End If
                    ElseIf obj = "DECIMAL" Then
                        If IsDBNull(dtr(intCNT).Item("VALUE")) = False Then
                            clcLine(idx).wk_DECIMAL = dtr(intCNT).Item("VALUE")
                        End If
                    ElseIf obj = "FORMAT" Then
                        If IsDBNull(dtr(intCNT).Item("VALUE")) = False Then
                            clcLine(idx).wk_FORMAT = dtr(intCNT).Item("VALUE")
                        End If
                    ElseIf obj = "DEFAULT" Then
                        If IsDBNull(dtr(intCNT).Item("VALUE")) = False Then
                            clcLine(idx).wk_DEFAULT = dtr(intCNT).Item("VALUE")
                            'MainFormからString.Emptyで
                            If IsNumeric(clcLine(idx).wk_DEFAULT) = False Then
                                clcLine(idx).wk_DEFAULT = dtr(intCNT).Item("VALUE")
                            End If
                        End If
                    ElseIf obj = "BINDCOL" Then
                        clcLine(idx).wk_BINCOL = dtr(intCNT).Item("VALUE")
                    ElseIf obj = "STATIC" Then
                        If IsDBNull(dtr(intCNT).Item("VALUE")) = False Then
                            clcLine(idx).wk_STATIC = dtr(intCNT).Item("VALUE")
                        End If
                    End If
                Next
                'ソートを行う
                For sIdx = 1 To idx
                    typeWork = Nothing
                    typeWork = clcLine(sIdx)
                    ' Positions are formatted as five digits, so 12 becomes "00012" and sorts
                    ' before "00100"; two lines with the same start position give the same key,
                    ' and SortedList.Add then throws ArgumentException.
                    typeSortList.Add(Format(typeWork.wk_POS, "00000"), typeWork)
                Next
                'ソート後の格納
                For sIdx = 1 To typeSortList.Count
                    ' Sorted lines are written back into slots 1 to Count field by field, so
                    ' clcLine(1) ends up with the smallest start position.
                    With clcLine(sIdx)
                        Dim setSortList As New strLine
                        setSortList = CType(typeSortList.GetByIndex(sIdx - 1), strLine)
                        .wk_NAME = setSortList.wk_NAME
                        .wk_NAMEFLG = setSortList.wk_NAMEFLG
                        .wk_NAMEID = setSortList.wk_NAMEID
                        .wk_NAMEIDFLG = setSortList.wk_NAMEIDFLG
                        .wk_POS = setSortList.wk_POS
                        .wk_POSFLG = setSortList.wk_POSFLG
                        .wk_LEN = setSortList.wk_LEN
                        .wk_LENFLG = setSortList.wk_LENFLG
                        .wk_TYPE = setSortList.wk_TYPE
                        .wk_TYPEFLG = setSortList.wk_TYPEFLG
                        .wk_DECIMAL = setSortList.wk_DECIMAL
                        .wk_DECIMALFLG = setSortList.wk_DECIMALFLG
                        .wk_FORMAT = setSortList.wk_FORMAT
                        .wk_FORMATFLG = setSortList.wk_FORMATFLG
                        .wk_DEFAULT = setSortList.wk_DEFAULT
                        .wk_DEFAULTFLG = setSortList.wk_DEFAULTFLG
                        .wk_BINCOL = setSortList.wk_BINCOL
                        .wk_BINCOLFLG = setSortList.wk_BINCOLFLG
                        .wk_STATIC = setSortList.wk_STATIC
                        .wk_STATICFLG = setSortList.wk_STATICFLG
                    End With
                Next
            End If
        End If
        'NULL設定
        For sIdx = idx + 1 To intMAXRow
            ' Every slot above the last read line, up to intMAXRow, gets empty text, zero numbers
            ' and cleared flags; with 12 items and intMAXRow 200, slots 13 to 200 are blank.
            ReDim Preserve clcLine(sIdx)
            clcLine(sIdx).wk_NAME = String.Empty
            clcLine(sIdx).wk_NAMEFLG = False
            clcLine(sIdx).wk_NAMEID = String.Empty
            clcLine(sIdx).wk_NAMEIDFLG = False
            clcLine(sIdx).wk_POS = 0
            clcLine(sIdx).wk_POSFLG = False
            clcLine(sIdx).wk_LEN = 0
            clcLine(sIdx).wk_LENFLG = False
            clcLine(sIdx).wk_TYPE = String.Empty
            clcLine(sIdx).wk_TYPEFLG = False
            clcLine(sIdx).wk_DECIMAL = 0
            clcLine(sIdx).wk_DECIMALFLG = False
            clcLine(sIdx).wk_FORMAT = String.Empty
            clcLine(sIdx).wk_FORMATFLG = False
            clcLine(sIdx).wk_DEFAULT = String.Empty
            clcLine(sIdx).wk_DEFAULTFLG = False
            clcLine(sIdx).wk_STATIC = String.Empty
            clcLine(sIdx).wk_STATICFLG = False
            clcLine(sIdx).wk_BINCOL = String.Empty
            clcLine(sIdx).wk_BINCOLFLG = False
        Next
        ' True is returned whether or not the file existed, so the caller cannot tell a missing
        ' file from an empty layout.
        Return True
    End Function
    '******************************************************************************
#End Region '****

End Class
