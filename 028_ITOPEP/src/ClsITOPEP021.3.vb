' Drives a search form over the ITTSJH header table for the chain and vendor codes held on ITZ99Z.
' On load it lays out controls from a configuration table and fills the search combo boxes, and it
' writes an operation-history entry on both open and close. LPblnReadDB2 reads joined
' ITTSJH/ITTSJM/ITTNYH/ITTNYM rows into two copies; dtDenTemp is the working copy. MK_DS_Display2
' stamps each working row with a status of 1, 2 or 3 in SJH_FIL_NUM4, and editDs merges the rows
' of each slip into one. MK_SAI_Display then keeps only the status chosen in cboJoukyo.
' G_intSQLCount must track the working row count, because MK_SAI_Display loops on it.
Imports System.ComponentModel

Partial Public Class ClsITOPEP021
    Inherits System.Windows.Forms.Form

#Region "定数宣言"

#End Region

    'DTテーブル作成

    'ローカル変数

#Region "デバッグ処理"
    ''' <summary>
    ''' Overwrites the shared chain and vendor codes with fixed values; every query in this form
    ''' filters on these two codes.
    ''' </summary>
    Private Sub LPsubSetDebugInfo()
        'デバッグ用の情報をセットする
        ITZ99Z.p_strChainCD = "4902220000005"       'デバッグ用
        ITZ99Z.p_strVenderCD = "777777"         'デバッグ用
    End Sub
#End Region

#Region "画面開始時処理"
    ''' <summary>welcome時に走る
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Calling the base first raises the Load event before the control setup below.
        MyBase.OnLoad(e)

        ' Registers every control in grpDetail in clcDetail under its Name; a second control with
        ' the same Name would make Collection.Add throw.
        Dim objCtl As Control
        Dim objCtlEnum As IEnumerator
        objCtlEnum = grpDetail.Controls.GetEnumerator
        'アクティブコントロールコレクションを作りなおす準備
        While objCtlEnum.MoveNext
            '明細行のコントロール追加 Start
            objCtl = objCtlEnum.Current
            clcDetail.Add(objCtl, objCtl.Name)
            '明細行のコントロール追加 End

        End While


        With ITZ99Z.p_ITZ09E
            ' If the configuration cannot be read, the form is left without layout, filled combo
            ' boxes or a start-history entry.
            If (.GetConfFile(c_STRITOPEP, c_STRMODCONF, c_STRMODCONF) = False) Then
                Exit Sub                                            'データが読めない時は終了
            End If

            'フォームのプロパティのセット
            Call .SetFrmProp(Name, Me, .p_dsModConf.Tables(c_STRMODCONF))

            ' Group boxes and labels are styled through SetCtlProp with the same configuration
            ' table.
            Call .SetCtlProp(Name, grpCriteria, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Name, grpDetail, .p_dsModConf.Tables(c_STRMODCONF))

            Call .SetCtlProp(Name, lblKaiin, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Name, lblSimeDT, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Name, lblJoukyo, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Name, lblDenpyoNO, .p_dsModConf.Tables(c_STRMODCONF))

            ' The four search combo boxes go through ITOPEP098.SetHeaderProp instead of
            ' SetCtlProp.
            Call ITOPEP098.SetHeaderProp(Name, cboKaiin, .p_dsModConf.Tables(c_STRMODCONF))
            Call ITOPEP098.SetHeaderProp(Name, cboSimeDT, .p_dsModConf.Tables(c_STRMODCONF))
            Call ITOPEP098.SetHeaderProp(Name, cboJoukyo, .p_dsModConf.Tables(c_STRMODCONF))
            Call ITOPEP098.SetHeaderProp(Name, cboSimeDT_TO, .p_dsModConf.Tables(c_STRMODCONF))

            Call .SetCtlProp(Name, lblMeisai, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Name, lblMSimeDT, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Name, lblSDenTotal, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Name, lblDenNO, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Name, lblKaiinNM, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Name, lblJokyo, .p_dsModConf.Tables(c_STRMODCONF))
            Call .SetCtlProp(Name, lblKDenTotal, .p_dsModConf.Tables(c_STRMODCONF))

            Call .SetCtlProp(Name, lblFree, .p_dsModConf.Tables(c_STRMODCONF))

        End With

        'コントロール集団
        LPblnChangeMode(0, 0)

        'コンボボックスの設定
        Call LpsubComboBoxShori()

        ' Repaints once the combo boxes are filled. The history entry after it logs the form name
        ' followed by "開始" as the start marker, with the same code 2 used at close.
        Me.Refresh()

        '処理履歴Write OP用
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                ITZ99Z.p_strChainCD, _
                                ITZ99Z.p_strChainNM, _
                                ITZ99Z.p_strVenderCD, _
                                ITZ99Z.p_strVenderNM, _
                                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub
#End Region

#Region "クロージング処理"


    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        ' Only passes the event on, so closing is never cancelled here.
        MyBase.OnClosing(e)

    End Sub

    ''' <summary>終了時に走る
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' The base close runs first; configuration data is then dropped and the finish marker
        ' c_STRFINISH is logged.
        MyBase.OnClosed(e)
        'ユーザ情報のドロップ
        ITZ99Z.p_ITZ09E.DropConfData(c_STRITOPEP, c_STRITOPEP02, c_STRMODCONF)

        '処理履歴Write OP用
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                ITZ99Z.p_strChainCD, _
                                ITZ99Z.p_strChainNM, _
                                ITZ99Z.p_strVenderCD, _
                                ITZ99Z.p_strVenderNM, _
                                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                ITZ99Z.p_ITZ09C.GetFormName(Me) & c_STRFINISH)

    End Sub
#End Region


#Region "コンボボックス基本機能"
    '------------------------------------------------------------------------------------------------------------------------------------
    '   コンボボックス関連
    '------------------------------------------------------------------------------------------------------------------------------------
    'コンビネーションボックスの設定関連処理************************************************************************************
    Private Sub LpsubComboBoxShori()

        ' Only the member-name list passes 1 as intCDNM to GetCboString; the others pass 0.
        Call LpsubComboBoxset(c_STRKAIINSEIKYO, 1)              '会員名
        Call LpsubComboBoxset(c_STRSIMEDT, 0)              '締日付
        Call LpsubComboBoxset(c_STRJOKYO, 0)              '状況
        Call LpsubComboBoxset(c_STRDENNO, 0)              '伝票No
        Call LpsubComboBoxset(c_STRSIMEDT_TO, 0)              '締日付
        'コンボボックスの初期値
        cboJoukyo.Text = c_STRJOUKYO2

    End Sub
    'コンビネーションボックスの設定************************************************************************************
    Private Sub LpsubComboBoxset(ByVal strcboNM As String, ByVal intCDNM As Integer)
        ' Only the status branch sizes strComboArray here; for the other lists it must be filled
        ' by GetCboString before GetLength is read.
        Dim strComboArray() As Object               'コンボボックス値取得用配列
        Dim strSQL1 As String = ""                   'SQL文字列格納用
        Dim rowEnum As DataRow()                    '一致条件に当てはまる行のデータが格納される
        Dim knsCnt As Integer = 0                   '条件数を格納するカウンタ変数
        Dim strSelect As String                     'コンボ選択用用SQL文
        Dim strKetugou As String                    'SQL文結合機能
        Dim strDistinct As String                   'Distuncyon

        strSQL1 = ""
        strSelect = ""
        strDistinct = ""

        'コンビネーションボックスのアイテムに設定するものを選択
        strSQL1 = "  SELECT DISTINCT   " & vbCrLf
        ' The date branches write a complete statement with FROM, WHERE and ORDER BY. The member
        ' and slip-number branches write only their columns and get FROM/WHERE appended below.
        Select Case strcboNM
            Case c_STRKAIINSEIKYO

                strSQL1 = strSQL1 & " ITTSJH.SJH_MSE_CD AS SJH_MSE_CD " & vbCrLf
                strSQL1 = strSQL1 & ",ITTSJH.SJH_MSE_NM " & vbCrLf
                strDistinct = "True"

            Case c_STRSIMEDT, c_STRSIMEDT_TO

                ' Rebuilds the stored eight-character KEN_DT as YYYY/MM/DD with Mid and '&'
                ' concatenation in the SQL. Sorting that fixed-width text descending puts the
                ' latest date first.
                strSQL1 = strSQL1 & " Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
                strSQL1 = strSQL1 & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
                strSQL1 = strSQL1 & " Mid(ITTSJH.SJH_KEN_DT,7,2) AS KEN_DT " & vbCrLf
                strSQL1 = strSQL1 & " FROM ITTSJH " & vbCrLf
                ' Single quotes in the codes are doubled so they cannot end the SQL string
                ' literal.
                strSQL1 = strSQL1 & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strSQL1 = strSQL1 & " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strSQL1 = strSQL1 & " AND ITTSJH.SJH_DEL_F = 0 " & vbCrLf
                ' Only the date lists also exclude rows whose SJH_ADD_DT or SJH_KEN_DT is null.
                strSQL1 = strSQL1 & " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbCrLf
                strSQL1 = strSQL1 & " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbCrLf
                strSQL1 = strSQL1 & " ORDER BY Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
                strSQL1 = strSQL1 & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
                strSQL1 = strSQL1 & " Mid(ITTSJH.SJH_KEN_DT,7,2) DESC"
                strDistinct = "True"

            Case c_STRDENNO
                strSQL1 = strSQL1 & " ITTSJH.SJH_DEN_NO AS SJH_DEN_NO" & vbCrLf
                strDistinct = "True"

            Case c_STRJOKYO
                ' The status list runs no SQL; its first item is a seven-space blank entry, and
                ' configured values are appended after it further down.
                ReDim strComboArray(0)

                strComboArray(0) = Space(7)
                strDistinct = "True"

        End Select

        ' True only for the member and slip-number lists, which still need their FROM/WHERE
        ' clause.
        If strcboNM <> c_STRSIMEDT And strcboNM <> c_STRSIMEDT_TO And strcboNM <> c_STRJOKYO Then
            '後半部のウインドウ条件設定****************************************************************************
            strSQL1 = strSQL1 & " FROM  ITTSJH      " & vbCrLf
            strSQL1 = strSQL1 & " WHERE ITTSJH.SJH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL1 = strSQL1 & " AND   ITTSJH.SJH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSQL1 = strSQL1 & " AND   ITTSJH.SJH_DEL_F   = " & 0 & vbCrLf

            ' strSelect is never assigned in this method, so it adds nothing to the statement.
            strSQL1 = strSQL1 & strSelect
        End If

        ' The status list is built from configuration instead of the database.
        If strcboNM <> c_STRJOKYO Then
            Call ITO99Z.p_ITZ09G.GetCboString(strComboArray, intCDNM, strSQL1, strDistinct)         'コンボボックス値取得
        End If

        ' For the status list the length is already 1 from the blank entry, so its branch below
        ' always runs.
        If strComboArray.GetLength(0) <> 0 Then
            Select Case strcboNM
                Case c_STRKAIINSEIKYO

                    cboKaiin.Items.Clear()
                    cboKaiin.Items.AddRange(strComboArray.Clone())

                Case c_STRSIMEDT

                    cboSimeDT.Items.Clear()
                    cboSimeDT.Items.AddRange(strComboArray.Clone())

                Case c_STRJOKYO
                    Dim arTBL() As DataRow
                    Dim intCnt As Integer = 0
                    Dim strWork As String = ""

                    ' Reads the status values from the sub-configuration rows where Kubun is
                    ' COMBSET and Key1 is JOUKYO, ordered by key2. For example, two such rows give
                    ' three items: the blank entry and then the two Values in key2 order.
                    arTBL = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'JOUKYO'", "key2 ASC")
                    For intCnt = arTBL.GetLowerBound(0) To arTBL.GetUpperBound(0)

                        'データの取り出し
                        strWork = CType(arTBL(intCnt)("Value"), String)

                        'データがあればストックしておく
                        ReDim Preserve strComboArray(UBound(strComboArray) + 1)
                        ' The new Object is replaced at once by the string on the next line.
                        strComboArray(UBound(strComboArray)) = New Object
                        strComboArray(UBound(strComboArray)) = strWork

                    Next intCnt

                    cboJoukyo.Items.Clear()
                    cboJoukyo.Items.AddRange(strComboArray.Clone())

                Case c_STRSIMEDT_TO

                    cboSimeDT_TO.Items.Clear()
                    cboSimeDT_TO.Items.AddRange(strComboArray.Clone())


            End Select
        End If

    End Sub
#End Region


#Region "データの読込み(検索処理)"
    ''' <summary>
    ''' Returns True when at least one row is read. On zero rows it shows MSG0010, returns False and
    ''' leaves G_intSQLCount unchanged. The filters come from the G_str* fields and the current
    ''' combo texts.
    ''' </summary>
    Private Function LPblnReadDB2() As Boolean
        '-----------------------------------------------------------------------
        'ファンクション名    : LPblnReadDB2
        '機能                : データの読込み処理
        'リターン値          : True:成功 False:失敗
        '-----------------------------------------------------------------------
        Dim strSQLString As String = ""

        '検索条件用のSQL文字列をクリア
        strWhereSQL = ""
        ' Any exception raised while clearing the previous results is ignored, so the read goes
        ' ahead regardless.
        Try
            drcDen.Clear()
            drcDenTemp.Clear()
            dtDen.Clear()
            dtDenTemp.Clear()
            dsDen.Clear()
        Catch

        End Try


        Dim strSelect As String
        strSelect = ""
        '-------------------------------------------------------------------------
        ' SQL生成
        '-------------------------------------------------------------------------
        strSelect = "   SELECT DISTINCT    " & vbCrLf
        strSelect = strSelect & "  ITTSJH.SJH_SYA_CD  " & vbCrLf
        strSelect = strSelect & " ,ITTSJH.SJH_MSE_CD  " & vbCrLf
        strSelect = strSelect & " ,ITTSJH.SJH_TRI_CD  " & vbCrLf
        strSelect = strSelect & " ,ITTSJH.SJH_KEN_DT  " & vbCrLf
        strSelect = strSelect & " ,ITTSJH.SJH_DEN_NO  " & vbCrLf
        strSelect = strSelect & " ,ITTSJH.SJH_GEN_KEI " & vbCrLf        '単価推定区分
        strSelect = strSelect & " ,ITTSJH.SJH_MSE_NM  " & vbCrLf
        strSelect = strSelect & " ,ITTSJH.SJH_TEI_FLG  " & vbCrLf       '訂正フラグ
        strSelect = strSelect & " ,ITTSJH.SJH_FIL_CHR1  " & vbCrLf       '一時ファイル
        strSelect = strSelect & " ,ITTSJH.SJH_FIL_NUM4  " & vbCrLf       '差異内容
        strSelect = strSelect & " ,ITTNYH.NYH_SYA_CD  " & vbCrLf
        strSelect = strSelect & " ,ITTNYH.NYH_MSE_CD  " & vbCrLf
        strSelect = strSelect & " ,ITTNYH.NYH_TRI_CD  " & vbCrLf
        strSelect = strSelect & " ,ITTNYH.NYH_DEN_NO  " & vbCrLf
        strSelect = strSelect & " ,ITTNYH.NYH_GEN_KEI " & vbCrLf        '単価推定区分
        strSelect = strSelect & " ,ITTNYH.NYH_MSE_NM  " & vbCrLf
        strSelect = strSelect & " ,ITTNYH.NYH_FIL_CHR1 " & vbCrLf       '一時ファイル
        strSelect = strSelect & " ,ITTSJM.SJM_SU      " & vbCrLf
        strSelect = strSelect & " ,ITTSJM.SJM_GEN_TAN " & vbCrLf
        strSelect = strSelect & " ,ITTSJM.SJM_GEN_GAK " & vbCrLf
        strSelect = strSelect & " ,ITTNYM.NYM_SU      " & vbCrLf
        strSelect = strSelect & " ,ITTNYM.NYM_GEN_TAN " & vbCrLf
        strSelect = strSelect & " ,ITTNYM.NYM_GEN_GAK " & vbCrLf
        ' ITTSJH left-joins its ITTSJM lines; ITTNYH joins on the header keys; ITTNYM joins each
        ' ITTSJM line by GYO_NO. Headers and lines without counterparts stay in the result with
        ' null ITTNY* columns, which MK_DS_Display2 reads as status 3 or 2.
        strSelect = strSelect & "FROM ((ITTSJH LEFT JOIN ITTSJM" & vbCrLf
        strSelect = strSelect & "ON  ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
        strSelect = strSelect & "AND ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
        strSelect = strSelect & "AND ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
        strSelect = strSelect & "AND ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
        strSelect = strSelect & "AND ITTSJM.SJM_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
        strSelect = strSelect & "LEFT JOIN ITTNYH" & vbCrLf
        strSelect = strSelect & "ON  ITTNYH.NYH_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
        strSelect = strSelect & "AND ITTNYH.NYH_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
        strSelect = strSelect & "AND ITTNYH.NYH_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
        strSelect = strSelect & "AND ITTNYH.NYH_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
        strSelect = strSelect & "AND ITTNYH.NYH_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
        strSelect = strSelect & "LEFT JOIN ITTNYM" & vbCrLf
        strSelect = strSelect & "ON  ITTNYM.NYM_SYA_CD = ITTSJM.SJM_SYA_CD" & vbCrLf
        strSelect = strSelect & "AND ITTNYM.NYM_MSE_CD = ITTSJM.SJM_MSE_CD" & vbCrLf
        strSelect = strSelect & "AND ITTNYM.NYM_TRI_CD = ITTSJM.SJM_TRI_CD" & vbCrLf
        strSelect = strSelect & "AND ITTNYM.NYM_DEN_NO = ITTSJM.SJM_DEN_NO" & vbCrLf
        strSelect = strSelect & "AND ITTNYM.NYM_GYO_NO = ITTSJM.SJM_GYO_NO" & vbCrLf
        strSelect = strSelect & "AND ITTNYM.NYM_FIL_CHR1 = ITTSJM.SJM_FIL_CHR1" & vbCrLf
        strSelect = strSelect & "WHERE  ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
        strSelect = strSelect & "AND    ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSelect = strSelect & "AND    ITTSJH.SJH_DEL_F = 0 " & vbCrLf
        ' A null NYH_DEL_F is allowed so that headers with no ITTNYH row are still returned.
        strSelect = strSelect & "AND    (ITTNYH.NYH_DEL_F = 0 OR ITTNYH.NYH_DEL_F IS NULL ) " & vbCrLf
        If G_strKaiin <> String.Empty Then

            ' cboKaiin text is split on ':' into code and name; text without ':' makes index 1
            ' throw IndexOutOfRangeException.
            strWhereSQL = strWhereSQL & "AND   ITTSJH.SJH_MSE_CD = '" & Replace(cboKaiin.Text.Split(":")(0), "'", "''") & "'" & vbCrLf
            strWhereSQL = strWhereSQL & "AND   ITTSJH.SJH_MSE_NM = '" & Replace(cboKaiin.Text.Split(":")(1), "'", "''") & "'" & vbCrLf

        End If

        ' Handles a from-and-to range, a from-only bound and a to-only bound. Each combo text goes
        ' through CDate and is written unquoted as yyyyMMdd, so text that is not a date throws.
        If G_strSimeDT <> String.Empty And G_strSimeDT_TO <> String.Empty Then
            strWhereSQL = strWhereSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(cboSimeDT.Text), "yyyyMMdd") & vbCrLf
            strWhereSQL = strWhereSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(cboSimeDT_TO.Text), "yyyyMMdd") & vbCrLf

        ElseIf G_strSimeDT <> String.Empty And G_strSimeDT_TO = String.Empty Then

            strWhereSQL = strWhereSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(cboSimeDT.Text), "yyyyMMdd") & vbCrLf
        ElseIf G_strSimeDT = String.Empty And G_strSimeDT_TO <> String.Empty Then
            strWhereSQL = strWhereSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(cboSimeDT_TO.Text), "yyyyMMdd") & vbCrLf

        End If

        '状況判定
        Select Case G_strJoukyo
            ' A status text outside the three constants leaves c_STRJOUKYO_HANTEI at its previous
            ' value.
            Case c_STRJOUKYO1
                c_STRJOUKYO_HANTEI = 1
            Case c_STRJOUKYO2
                c_STRJOUKYO_HANTEI = 2
            Case c_STRJOUKYO3
                c_STRJOUKYO_HANTEI = 3
        End Select

        If G_strDenpyoNO <> String.Empty Then
            ' The slip number is passed through ReSNGL rather than the Replace used for the other
            ' quoted values.
            strWhereSQL = strWhereSQL & "AND   ITTSJH.SJH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strDenpyoNO) & "'" & vbCrLf
        End If
        strSelect = strSelect & strWhereSQL
        ' editDs compares each row only with the one before it. It therefore relies on rows of one
        ' slip being adjacent, which this date and slip-number order gives for rows sharing both
        ' values.
        strSelect = strSelect & " ORDER BY ITTSJH.SJH_KEN_DT ASC" & vbCrLf
        strSelect = strSelect & "         ,ITTSJH.SJH_DEN_NO ASC" & vbCrLf

        '読込実行
        Call ITO99Z.p_ITZ09D.OpenDataSet(dsDen, c_STRSSH, strSelect)

        ' Two separate copies are kept: dtDen holds the rows as read, while dtDenTemp is stamped
        ' with statuses and trimmed by the later steps.
        dtDen = dsDen.Tables(c_STRSSH).Copy()
        dtDenTemp = dsDen.Tables(c_STRSSH).Copy()
        drcDen = dtDen.Rows
        drcDenTemp = dtDenTemp.Rows

        '抽出件数が0件の場合
        If drcDen.Count = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(eMsgNumber.MSG0010, Nothing, Text)
            LPblnReadDB2 = False
            Exit Function
        End If

        'データ件数の取得
        G_intSQLCount = drcDen.Count

        LPblnReadDB2 = True

    End Function
#End Region

#Region "ＤＳの再セット処理"

    ''' <summary>
    ''' Two passes over the rows. The first folds every row's status into the first row of its key
    ''' group through editsai. The second removes each row whose key equals the previous row's and
    ''' lowers G_intSQLCount once per removal. For example, a slip whose rows carry 1 then 3 keeps
    ''' one row with editsai(1,0)=1, then editsai(3,1)=2, so status 2.
    ''' </summary>
    Private Function editDs() As Boolean
        Try
            Dim strOldKey As String = String.Empty

            Dim strNewKey As String = String.Empty

            '差異内容
            Dim dblKazu As Double = 0

            Dim intOldSai As Integer = 0
            Dim intNewSai As Integer = 0

            Dim dlbStartIndex As Long = 0


            For i As Integer = 0 To drcDenTemp.Count - 1
                strNewKey = drcDenTemp(i).Item("SJH_SYA_CD").ToString _
                        & drcDenTemp(i).Item("SJH_TRI_CD").ToString _
                        & drcDenTemp(i).Item("SJH_MSE_CD").ToString _
                        & drcDenTemp(i).Item("SJH_DEN_NO").ToString _
                        & drcDenTemp(i).Item("SJH_FIL_CHR1").ToString

                ' Every row already holds 1, 2 or 3 here, because MK_DS_Display2 stamps each row
                ' before calling this.
                intNewSai = drcDenTemp(i).Item("SJH_FIL_NUM4")

                ' The key is the concatenated SYA, TRI, MSE, DEN_NO and FIL_CHR1 values; a change
                ' of key starts a new group with no prior status.
                If strNewKey <> strOldKey Then
                    dlbStartIndex = i
                    intOldSai = 0
                End If

                ' At a group start intOldSai is 0, so the first row keeps its own status:
                ' editsai(x,0) is x for 1, 2 and 3.
                drcDenTemp(dlbStartIndex).Item("SJH_FIL_NUM4") = editsai(intNewSai, intOldSai)

                intOldSai = drcDenTemp(dlbStartIndex).Item("SJH_FIL_NUM4")
                strOldKey = strNewKey

            Next

            strOldKey = String.Empty

            strNewKey = String.Empty
            ' The loop runs once per original row. dblKazu advances only when a row is kept,
            ' because a removal shifts the next row into the same index. Keys A, A, B: A kept
            ' (index 1), A removed (B moves to 1), B kept.
            For i As Integer = 0 To drcDenTemp.Count - 1

                strNewKey = drcDenTemp(dblKazu).Item("SJH_SYA_CD").ToString _
                            & drcDenTemp(dblKazu).Item("SJH_TRI_CD").ToString _
                            & drcDenTemp(dblKazu).Item("SJH_MSE_CD").ToString _
                            & drcDenTemp(dblKazu).Item("SJH_DEN_NO").ToString _
                            & drcDenTemp(dblKazu).Item("SJH_FIL_CHR1").ToString

                If strNewKey = strOldKey Then
                    drcDenTemp.RemoveAt(dblKazu)
                    G_intSQLCount -= 1
                Else
                    dblKazu = dblKazu + 1
                End If
                strOldKey = strNewKey
            Next
            Return True
        Catch ex As Exception
            ' Rethrows to the caller, where MK_DS_Display2 shows the message and returns False.
            Throw ex
        End Try

    End Function
#End Region

#Region "差異内容関連処理"

    ''' <summary>
    ''' Merges two statuses: 1 with 0 or 1 stays 1, 3 with 0 or 3 stays 3, and any mix or a 2 gives
    ''' 2. An unknown saiNew gives 2. With saiNew 1 or 3, a saiOld outside 0 to 3 matches no case
    ''' and 0 is returned.
    ''' </summary>
    Private Function editsai(ByVal saiNew As Integer, ByVal saiOld As Integer) As Integer
        '差異内容を編集する

        Select Case saiNew
            Case 1
                Select Case saiOld
                    Case 0, 1
                        editSai = 1
                    Case 2, 3
                        editSai = 2
                End Select

            Case 2
                editSai = 2

            Case 3

                Select Case saiOld
                    Case 0, 3
                        editSai = 3
                    Case 1, 2
                        editSai = 2
                End Select
            Case Else
                editSai = 2
        End Select

        Return editSai

    End Function

    ''' <summary>
    ''' Status per row: 3 when the SJH_DEN_NO or NYH_DEN_NO column is null; 2 when any of the four
    ''' ITTNY* comparison columns is null; 1 when all four equal their ITTSJ* counterparts;
    ''' otherwise 2. editDs then merges each slip's rows. Any exception is shown with its stack
    ''' trace and gives False.
    ''' </summary>
    Private Function MK_DS_Display2() As Boolean


        Dim i As Integer

        Try

            '状況判定
            For i = 0 To drcDenTemp.Count - 1
                If drcDenTemp(i).Item("SJH_DEN_NO") IsNot Global.System.DBNull.Value Then

                    If drcDenTemp(i).Item("NYH_DEN_NO") Is Global.System.DBNull.Value Then

                        drcDenTemp(i).Item("SJH_FIL_NUM4") = 3
                    ElseIf IsDBNull(drcDenTemp(i).Item("NYH_GEN_KEI")) _
                    Or IsDBNull(drcDenTemp(i).Item("NYM_SU")) _
                    Or IsDBNull(drcDenTemp(i).Item("NYM_GEN_TAN")) _
                    Or IsDBNull(drcDenTemp(i).Item("NYM_GEN_GAK")) Then

                        drcDenTemp(i).Item("SJH_FIL_NUM4") = 2
                    Else

                        ' And, not AndAlso, is used, so all four comparisons are always evaluated.
                        If drcDenTemp(i).Item("NYH_GEN_KEI") = _
                            drcDenTemp(i).Item("SJH_GEN_KEI") _
                            And drcDenTemp(i).Item("NYM_SU") = _
                            drcDenTemp(i).Item("SJM_SU") _
                            And drcDenTemp(i).Item("NYM_GEN_TAN") = _
                            drcDenTemp(i).Item("SJM_GEN_TAN") _
                            And drcDenTemp(i).Item("NYM_GEN_GAK") = _
                            drcDenTemp(i).Item("SJM_GEN_GAK") Then

                            drcDenTemp(i).Item("SJH_FIL_NUM4") = 1
                        Else
                            drcDenTemp(i).Item("SJH_FIL_NUM4") = 2
                        End If
                    End If
                Else
                    drcDenTemp(i).Item("SJH_FIL_NUM4") = 3
                End If
            Next

            If editDs() = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Maps the status text to 1, 2 or 3. Any other text, including the blank item, returns True
    ''' with every row kept. If no row matches, it shows MSG0010 and returns False.
    ''' </summary>
    Private Function MK_SAI_Display() As Boolean
        '差異内容の判断後、条件に会っているデータだけをDisplayデータとする

        '該当データ評価
        Dim intCnt As Integer
        Dim intCnt2 As Integer
        Dim intSAI As Integer
        Dim intJKC As Integer

        Select Case G_strJoukyo
            Case c_STRJOUKYO1
                intJKC = 1
            Case c_STRJOUKYO2
                intJKC = 2
            Case c_STRJOUKYO3
                intJKC = 3
            Case Else
                Return True

        End Select

        ' intStartRow is reset to 1 on every filtered display.
        intStartRow = 1             '初期化

        ' Uses the same removal pattern as editDs: intCnt2 advances only past kept rows. The loop
        ' bound G_intSQLCount must equal drcDenTemp.Count, or indexing runs past the end.
        intCnt2 = 0

        '該当データ以外を削除
        For intCnt = 1 To G_intSQLCount
            ' Not applies after the comparison, so a row is removed when its status differs from
            ' intJKC.
            If Not drcDenTemp(intCnt2).Item("SJH_FIL_NUM4") = intJKC Then
                drcDenTemp.RemoveAt(intCnt2)
            Else
                intCnt2 += 1
            End If
        Next

        If drcDenTemp.Count = 0 Then

            Call ITZ99Z.p_ITZ09C.ShowMsgBox(eMsgNumber.MSG0010, Nothing, Me.Text)

            Return False
        Else
            ' Keeps G_intSQLCount equal to the rows left after filtering.
            G_intSQLCount = drcDenTemp.Count
        End If

        Return True

    End Function
#End Region

End Class
