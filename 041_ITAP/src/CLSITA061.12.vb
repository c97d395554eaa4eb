' Builds a report DataSet for one slip, with one output row per detail line. It reads MAXROWS and
' a date-format flag from configuration, uses MAXROWS to pick a report schema, and loads that
' schema into a new DataSet. In mode 0 it queries the header, the detail lines and, for chain mode
' 2, the trading-partner master into the form-level tables dtDNH, dtDNM and dtTRI. It then copies
' the first header row and every detail row into the schema's first table. A missing schema or
' zero detail rows shows a message and returns False.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

	'機能モード

    ''' <summary>
    ''' 伝票データを元に出荷報告書印刷用のデータセットを作成する
    ''' </summary>
    Public Function LPblnCreateDSDenpyo(ByRef ds As DataSet) As Boolean

        '帳票スキーマーデータ
        Const RPTIDA05A As String = "RPTITA05A"
        Const RPTIDA05B As String = "RPTITA05B"
        Dim strRpNam As String
        Dim strSHEMA As String

        Dim dr005 As DataRow
        Dim drMAXR() As DataRow
        Dim drTAR As DataRow
        Dim r As Integer = 0
        Dim strFil As String

        '一覧の初期化
        ds = Nothing

        'データセットの作成
        ds = New DataSet

        Dim MAXROWS As Integer
        Dim wblnSeirekikbn As Boolean

        '設定情報取得クラス
        With ITZ99Z.p_ITZ09E
            'MAXROWS設定取得
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drMAXR) Then
                ' Val yields 0 for non-numeric text. If the OPTION/MAXROWS setting is not found,
                ' MAXROWS keeps its default of 0. Example: a VALUE of "8" gives 8, which the
                ' Select below maps to RPTITA05B.
                MAXROWS = Val(drMAXR(0).Item("VALUE"))
            End If
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), drMAXR) Then
                ' Option Strict Off lets VALUE convert implicitly to Boolean. When True, the NOU,
                ' HAT and TNH dates are passed through GetWareki; otherwise they are copied with
                ' CStr.
                wblnSeirekikbn = drMAXR(0).Item("VALUE")
            Else
                wblnSeirekikbn = False
            End If
        End With

        ' MAXROWS 5 selects RPTITA05A and 8 selects RPTITA05B. The chosen name becomes the middle
        ' key of the REPORT/SCHEMA lookup below.
        Select Case MAXROWS
            Case 1 To 6
                ' 5行帳票
                strRpNam = RPTIDA05A

            Case 7 To 9
                ' 8行帳票
                strRpNam = RPTIDA05B

            Case Is >= 10

        End Select
        ' Loads the ITAP configuration before the REPORT lookup, which reads p_dsSysConf.
        ITZ99Z.p_ITZ09E.GetConfFile("ITAP")
        strSHEMA = String.Empty
        ' The SCHEMA value is a file name that is joined to p_strSchemaPath. A missing entry or a
        ' DBNull value leaves strSHEMA empty, which leads to the error branch.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRpNam, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drMAXR) Then
            If Not IsDBNull(drMAXR(0).Item("VALUE")) Then
                strFil = drMAXR(0).Item("VALUE")
                strSHEMA = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strFil)
            End If
        End If
        '存在チェック
        If strSHEMA = String.Empty Then
            'エラーメッセージ表示
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            ' ds was already replaced with a new, empty DataSet, so the ByRef caller receives that
            ' empty DataSet on this path.
            Return False
        End If

        'データセットスキーマ定義の読込
        ds.ReadXmlSchema(strSHEMA)

        '機能モードが「追加」の時
        Dim strSQL As String
        Dim intI As Integer
        ' When intKinouMode is not 0, no queries run here. dtDNH, dtDNM and (for mode 2) dtTRI
        ' must already be loaded, and dtDNH must hold a row, because its Rows(0) is read below.
        If intKinouMode = 0 Then
            '伝票ヘッダー情報
            strSQL = "SELECT * " & vbCrLf
            strSQL = strSQL & "FROM ITTDNH" & vbCrLf
            strSQL = strSQL & "WHERE DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
            strSQL = strSQL & "AND   DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
            ' Only the slip number from cboDen has its single quotes doubled. The chain and vendor
            ' codes are concatenated as they are.
            strSQL = strSQL & "AND   DNH_DEN_NO = '" & Replace(cboDen.Text, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNH_TEL_DT IS NOT NULL" & vbCrLf
            strSQL = strSQL & "ORDER BY DNH_NOU_DT" & vbCrLf
            ' DataTableCollection.Remove(name) throws if no table has that name, so dsDenpyo must
            ' already hold an ITTDNH table before this runs. Removing it lets OpenDataSet rebuild
            ' it from the new query.
            dsDenpyo.Tables.Remove("ITTDNH")
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNH", strSQL)
            ' Copy detaches the result from dsDenpyo, so later refills of dsDenpyo do not alter
            ' dtDNH.
            dtDNH = dsDenpyo.Tables("ITTDNH").Copy

            If dtDNH.Rows.Count = 0 Then
                'エラーメッセージ表示
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA061")
                Return False
            End If
            '伝票行情報
            dr005 = dtDNH.Rows(0)
            strSQL = "SELECT * " & vbCrLf
            strSQL = strSQL & "FROM ITTDNM" & vbCrLf
            strSQL = strSQL & "WHERE DNM_SYA_CD = '" & dr005.Item("DNH_SYA_CD") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_BST_CD = '" & dr005.Item("DNH_BST_CD") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_GRP_CD = '" & dr005.Item("DNH_GRP_CD") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_MSE_CD = '" & dr005.Item("DNH_MSE_CD") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_TRI_CD = '" & dr005.Item("DNH_TRI_CD") & "'" & vbCrLf
            ' NOU_DT and DEN_EDA are inserted without quotes, so their values must form valid
            ' numeric literals in the SQL.
            strSQL = strSQL & "AND   DNM_NOU_DT = " & dr005.Item("DNH_NOU_DT") & vbCrLf
            strSQL = strSQL & "AND   DNM_DEN_NO = '" & dr005.Item("DNH_DEN_NO") & "'" & vbCrLf
            strSQL = strSQL & "AND   DNM_DEN_EDA = " & dr005.Item("DNH_DEN_EDA") & vbCrLf
            strSQL = strSQL & "ORDER BY DNM_GYO_NO" & vbCrLf
            dsDenpyo.Tables.Remove("ITTDNM")
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNM", strSQL)
            ' An empty detail result is allowed here. The loop then adds no rows and the r = 0
            ' check reports it.
            dtDNM = dsDenpyo.Tables("ITTDNM").Copy

            '新伝区分別処理
            Select Case ITZ99Z.p_intChainMod
                Case 2 '2:新伝

                    '取引先マスタより取得
                    dr005 = dtDNH.Rows(0)
                    strSQL = "SELECT * " & vbCrLf
                    strSQL = strSQL & "FROM ITMTRI" & vbCrLf
                    strSQL = strSQL & "WHERE TRI_SYA_CD = '" & dr005.Item("DNH_SYA_CD") & "'" & vbCrLf
                    strSQL = strSQL & "AND   TRI_TRI_CD = '" & dr005.Item("DNH_TRI_CD") & "'" & vbCrLf
                    ' Only partner rows with TRI_DEL_F equal to 0 are loaded.
                    strSQL = strSQL & "AND   TRI_DEL_F = 0" & vbCrLf
                    dsDenpyo.Tables.Remove("ITMTRI")
                    ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITMTRI", strSQL)
                    dtTRI = dsDenpyo.Tables("ITMTRI").Copy

            End Select
        End If

        'データセットにデータ設定
        Dim dr002 As DataRow
        Dim drDNM() As DataRow

        ' Both modes reach this point, so dtDNH must hold at least one row and dtDNM must be
        ' loaded.
        dr005 = dtDNH.Rows(0)
        ' Select() with no filter returns every row in table order, which in mode 0 is DNM_GYO_NO
        ' order from the query.
        drDNM = dtDNM.Select()

        '新伝区分別処理
        Select Case ITZ99Z.p_intChainMod
            Case 2 '2:新伝
                ' When the master query finds nothing, drTAR stays Nothing, and the TRI_NM2 and
                ' TRI_NM3 assignments below fall back to empty strings.
                If dtTRI.Rows.Count > 0 Then drTAR = dtTRI.Rows(0)
        End Select

        ' For an empty array GetUpperBound(0) is -1, so the loop body never runs.
        For intI = 0 To drDNM.GetUpperBound(0)
            'レコード追加
            dr002 = ds.Tables(0).NewRow

            '伝票ヘッダー
            dr002.Item("RA05A_SYA_CD") = dr005.Item("DNH_SYA_CD")
            dr002.Item("RA05A_BST_CD") = dr005.Item("DNH_BST_CD")
            dr002.Item("RA05A_GRP_CD") = dr005.Item("DNH_GRP_CD")
            dr002.Item("RA05A_MSE_CD") = dr005.Item("DNH_MSE_CD")
            dr002.Item("RA05A_TRI_CD") = dr005.Item("DNH_TRI_CD")
            If IsDBNull(dr005.Item("DNH_NOU_DT")) Then
                dr002.Item("RA05A_NOU_DT") = String.Empty
            Else
                If wblnSeirekikbn Then
                    ' The same null, GetWareki or CStr pattern is applied to HAT_DT and TNH_DT
                    ' below, each using the p_dsiTeranConf table.
                    dr002.Item("RA05A_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(dr005.Item("DNH_NOU_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    dr002.Item("RA05A_NOU_DT") = CStr(dr005.Item("DNH_NOU_DT"))
                End If
            End If
            dr002.Item("RA05A_DEN_NO") = dr005.Item("DNH_DEN_NO")
            dr002.Item("RA05A_DEN_EDA") = dr005.Item("DNH_DEN_EDA")
            dr002.Item("RA05A_DAT_KBN") = dr005.Item("DNH_DAT_KBN")
            dr002.Item("RA05A_SYA_NM") = dr005.Item("DNH_SYA_NM")
            dr002.Item("RA05A_BST_NM") = dr005.Item("DNH_BST_NM")
            dr002.Item("RA05A_GRP_NM") = dr005.Item("DNH_GRP_NM")
            dr002.Item("RA05A_MSE_NM") = dr005.Item("DNH_MSE_NM")
            dr002.Item("RA05A_BUN_CD") = dr005.Item("DNH_BUN_CD")
            dr002.Item("RA05A_DEN_KBN") = dr005.Item("DNH_DEN_KBN")
            dr002.Item("RA05A_TRI_NM1") = dr005.Item("DNH_TRI_NM1")

            '新伝区分別処理
            Select Case ITZ99Z.p_intChainMod
                Case 2 '2:新伝
                    ' In chain mode 2, NM2 and NM3 come from the master's TRI_TRI_KANA and
                    ' TRI_TEL. Other modes copy the header's DNH_TRI_NM2 and DNH_TRI_NM3.
                    dr002.Item("RA05A_TRI_NM2") = If(drTAR Is Nothing, String.Empty, drTAR.Item("TRI_TRI_KANA"))
                    dr002.Item("RA05A_TRI_NM3") = If(drTAR Is Nothing, String.Empty, drTAR.Item("TRI_TEL"))
                Case Else
                    dr002.Item("RA05A_TRI_NM2") = dr005.Item("DNH_TRI_NM2")
                    dr002.Item("RA05A_TRI_NM3") = dr005.Item("DNH_TRI_NM3")
            End Select

            If IsDBNull(dr005.Item("DNH_HAT_DT")) Then
                dr002.Item("RA05A_HAT_DT") = String.Empty
            Else
                If wblnSeirekikbn Then
                    dr002.Item("RA05A_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(dr005.Item("DNH_HAT_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    dr002.Item("RA05A_HAT_DT") = CStr(dr005.Item("DNH_HAT_DT"))
                End If
            End If

            dr002.Item("RA05A_BIN") = dr005.Item("DNH_BIN")
            dr002.Item("RA05A_URI_KBN") = dr005.Item("DNH_URI_KBN")
            dr002.Item("RA05A_BIKO") = dr005.Item("DNH_BIKO")
            dr002.Item("RA05A_FIL_CHR1") = dr005.Item("DNH_FIL_CHR1")
            dr002.Item("RA05A_FIL_CHR2") = dr005.Item("DNH_FIL_CHR2")
            dr002.Item("RA05A_FIL_CHR3") = dr005.Item("DNH_FIL_CHR3")
            dr002.Item("RA05A_FIL_CHR4") = dr005.Item("DNH_FIL_CHR4")
            dr002.Item("RA05A_FIL_CHR5") = dr005.Item("DNH_FIL_CHR5")

            '新伝区分別処理
            Select Case ITZ99Z.p_intChainMod
                Case 2 '2:新伝
                    ' In chain mode 2, FIL_NUM1 is set to an empty string instead of the header
                    ' value.
                    dr002.Item("RA05A_FIL_NUM1") = ""
                Case Else
                    dr002.Item("RA05A_FIL_NUM1") = dr005.Item("DNH_FIL_NUM1")
            End Select

            dr002.Item("RA05A_FIL_NUM2") = dr005.Item("DNH_FIL_NUM2")
            dr002.Item("RA05A_FIL_NUM3") = dr005.Item("DNH_FIL_NUM3")
            dr002.Item("RA05A_FIL_NUM4") = dr005.Item("DNH_FIL_NUM4")
            dr002.Item("RA05A_FIL_NUM5") = dr005.Item("DNH_FIL_NUM5")

            If IsDBNull(dr005.Item("DNH_TNH_DT")) Then
                dr002.Item("RA05A_TNH_DT") = String.Empty
            Else
                If wblnSeirekikbn Then
                    dr002.Item("RA05A_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(dr005.Item("DNH_TNH_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    dr002.Item("RA05A_TNH_DT") = CStr(dr005.Item("DNH_TNH_DT"))
                End If
            End If

            '送信日付
            If IsDBNull(dr005.Item("DNH_JTS_DT")) Then
                dr002.Item("RA05A_JTS_DT") = String.Empty
            Else
                ' Unlike the other dates, the send date ignores wblnSeirekikbn and is always
                ' copied with CStr.
                dr002.Item("RA05A_JTS_DT") = CStr(dr005.Item("DNH_JTS_DT"))
            End If

            '伝票明細
            dr002.Item("RA05A_GYO_NO") = drDNM(intI).Item("DNM_GYO_NO")
            dr002.Item("RA05A_JAN_CD") = drDNM(intI).Item("DNM_JAN_CD")
            dr002.Item("RA05A_SHO_CD") = drDNM(intI).Item("DNM_SHO_CD")
            dr002.Item("RA05A_HSH_CD") = drDNM(intI).Item("DNM_HSH_CD")
            dr002.Item("RA05A_SHO_NM") = drDNM(intI).Item("DNM_SHO_NM")
            dr002.Item("RA05A_SHO_KKK") = drDNM(intI).Item("DNM_SHO_KKK")
            dr002.Item("RA05A_SHO_IRO") = drDNM(intI).Item("DNM_SHO_IRO")
            dr002.Item("RA05A_SHO_SIZ") = drDNM(intI).Item("DNM_SHO_SIZ")
            dr002.Item("RA05A_IRISU") = drDNM(intI).Item("DNM_IRISU")
            dr002.Item("RA05A_HTN_SU") = drDNM(intI).Item("DNM_HTN_SU")
            dr002.Item("RA05A_TANI") = drDNM(intI).Item("DNM_TANI")
            dr002.Item("RA05A_SU") = drDNM(intI).Item("DNM_SU")
            dr002.Item("RA05A_GEN_TAN") = drDNM(intI).Item("DNM_GEN_TAN")
            dr002.Item("RA05A_BAI_TAN") = drDNM(intI).Item("DNM_BAI_TAN")
            dr002.Item("RA05A_GEN_GAK") = drDNM(intI).Item("DNM_GEN_GAK")
            dr002.Item("RA05A_BAI_GAK") = drDNM(intI).Item("DNM_BAI_GAK")

            ' The TEI_ columns are filled only when MAXROWS is 7 or more, which is the range that
            ' selects RPTITA05B. For MAXROWS 1 to 6 they are left unset.
            If MAXROWS >= 7 Then
                dr002.Item("RA05A_TEI_SU") = drDNM(intI).Item("DNM_TEI_SU")
                dr002.Item("RA05A_TEI_HTN") = drDNM(intI).Item("DNM_TEI_HTN")
                dr002.Item("RA05A_TEI_GEN") = drDNM(intI).Item("DNM_TEI_GEN")
                dr002.Item("RA05A_TEI_BAI") = drDNM(intI).Item("DNM_TEI_BAI")
                dr002.Item("RA05A_TEI_GNK") = drDNM(intI).Item("DNM_TEI_GNK")
                dr002.Item("RA05A_TEI_BIK") = drDNM(intI).Item("DNM_TEI_BIK")
            End If

            ' The detail filler fields 1 to 5 go to report fields 6 to 10, because the header
            ' filler fields already occupy report fields 1 to 5.
            dr002.Item("RA05A_FIL_CHR6") = drDNM(intI).Item("DNM_FIL_CHR1")
            dr002.Item("RA05A_FIL_CHR7") = drDNM(intI).Item("DNM_FIL_CHR2")
            dr002.Item("RA05A_FIL_CHR8") = drDNM(intI).Item("DNM_FIL_CHR3")
            dr002.Item("RA05A_FIL_CHR9") = drDNM(intI).Item("DNM_FIL_CHR4")
            dr002.Item("RA05A_FIL_CHR10") = drDNM(intI).Item("DNM_FIL_CHR5")
            dr002.Item("RA05A_FIL_NUM6") = drDNM(intI).Item("DNM_FIL_NUM1")
            dr002.Item("RA05A_FIL_NUM7") = drDNM(intI).Item("DNM_FIL_NUM2")
            dr002.Item("RA05A_FIL_NUM8") = drDNM(intI).Item("DNM_FIL_NUM3")
            dr002.Item("RA05A_FIL_NUM9") = drDNM(intI).Item("DNM_FIL_NUM4")
            dr002.Item("RA05A_FIL_NUM10") = drDNM(intI).Item("DNM_FIL_NUM5")
            dr002.Item("RA05A_KPN_RYU") = drDNM(intI).Item("DNM_KPN_RYU")

            ' After the loop r equals drDNM.Length. For example, 3 detail rows give r = 3 and a
            ' True result.
            r = r + 1

            ds.Tables(0).Rows.Add(dr002)
        Next

        '該当データ無し
        If r = 0 Then
            'エラーメッセージ表示
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA061")
            ' On this path ds keeps its schema but holds no data rows.
            Return False
        Else
            Return True
        End If

    End Function

End Class
