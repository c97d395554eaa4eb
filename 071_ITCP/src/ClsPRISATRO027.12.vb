' Builds the rows of a returns report from a header table and a detail table. LPblnCreateDS loads
' the output table layout from an XSD schema named in the system configuration into the shared
' dtTemp DataSet. It then walks the header rows in print order and matches each one's detail
' lines. It outputs only slips that are deleted or have a deleted line, one row per detail line.
' Repeated header values are blanked, and three group counters are stamped on each row.
' GetRoundValue is a separate helper that rounds a value down, half away from zero, or up
' according to a one-character code.
Option Strict Off
Option Explicit On

Partial Public Class ClsPRISATRO027

    '########################################################################
    ' File     :ClsPRISATRO027.cls
    ' Function :REPORTｻｰﾊﾞｰ コンポーネントクラス
    ' Remarks  :REPORTｻｰﾊﾞｰとの通信機能をﾗｯﾌﾟする
    '########################################################################

    'ﾒｯｾｰｼﾞID文字(8)

    '共通クラス

    '========================================================================================
    '機      能 : 仕入先取引表－返品帳票
    '関      数 : Public Function LPblnCreateDS（REPORTテーブル）
    '戻  り  値 : True  = 開始処理OK , False = 開始処理NG
    '引          数 :ByRef dt As DataTable                 ： RPTテーブルデータセット
    '機      能 : 処理実行
    '備      考 : 
    '========================================================================================
    Public Function LPblnCreateDS(ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean
        ' Report ID used as the key when looking up this report's schema file in the system
        ' configuration table.
        Const C_RPT_ID As String = "RPTITC032"
        Dim Rec As Integer = 0

        ' intGrp1Cnt is not changed anywhere in this method, so RC033_GRP1_KBN is 0 on every row;
        ' intGrp2Cnt counts slip breaks and intGrp3Cnt counts line-number breaks.
        Dim intGrp1Cnt As Integer = 0
        Dim intGrp2Cnt As Integer = 0
        Dim intGrp3Cnt As Integer = 0

        '----------------------------------------------
        '-- 変数初期化
        '----------------------------------------------
        Dim strWrkUpdTime As String = ""    'データ基準日
        ' The saved slip number and serial are updated after every output row and are not reset
        ' between header rows, so a slip break is detected whenever two consecutive output rows
        ' differ in either value.
        Dim strWrkDenNo As String = ""      '伝票番号
        Dim StrWrkRenNo As String = ""      '連番

        Dim intWrkNohinD As Integer = 0             '納品日
        Dim strWrkOKRNO As String = ""             'OKR伝票番号
        Dim strWrkUSORen As String = ""       '売上連番
        Dim intWrkSHUDT As Integer = 0      '出荷日
        Dim strWrkHSICD As String = ""       '伝票発生区分        
        Dim strWrkMSECD As String = ""        '店舗コード
        Dim strWrkNOSCD As String = ""        '納品場所コード
        Dim strWrkSEINM As String = ""        
        Dim strWrkMSENM As String = ""    
        Dim strWrkNOSNM As String = ""        
        ' Holds the SSM_GYO_NO of the previous output row for the line-number break check.
        Dim intLastRenNo As Integer = 0     '連番正順ソート対応

        Dim strFileP As String = String.Empty
        Dim strFile As String

        Dim drSchema() As DataRow = Nothing
        ' Only the first matching configuration row is read; if the lookup returns False or VALUE
        ' is null, strFileP stays String.Empty and that is what ReadXmlSchema receives.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", C_RPT_ID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSchema) Then
            If Not IsDBNull(drSchema(0).Item("VALUE")) Then
                strFile = CType(drSchema(0).Item("VALUE"), String)
                strFileP = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strFile)
            End If
        End If

        ' dtTemp is a class-level field and is replaced on each call, so rows from an earlier call
        ' are dropped; its Tables(0) from the loaded schema receives every output row.
        dtTemp = Nothing
        dtTemp = New DataSet

        ' This runs before the Try, so an exception while reading the schema propagates to the
        ' caller instead of producing a False return.
        dtTemp.ReadXmlSchema(strFileP)

        '------------------------------------
        '   データの格納
        '-------------------------------------

        Dim dv1() As DataRow
        '文字列
        Dim sqlText As String

        '並び順 
        Dim sortText As String = "SSH_TNH_DT,SSH_SHU_DT,SSH_HSI_CD,SSH_MSE_CD,SSH_NOS_CD,SSH_DEN_NO,SSH_REN_NO"

        '抽出条件と並び順でデータ行を取得します。
        sqlText = "SSH_SYA_CD <> ''"
        ' DataTable.Select returns the table's own rows, so the later null replacements on dv1(i)
        ' also change the caller's dt. The sort order puts rows with equal header values next to
        ' each other, which the header break check further down depends on.
        dv1 = dt.Select(sqlText, sortText)

        Try

            For i As Integer = 0 To dv1.GetUpperBound(0)
                ' Matches detail rows to the current header on seven keys; each value goes through
                ' LPstrEditSQL, with NOU_DT passed False as the second argument where the other
                ' keys pass True.
                sqlText = "      SSM_SYA_CD = " & LPstrEditSQL(dv1(i).Item("SSH_SYA_CD"), True, False, "") & " AND SSM_BST_CD = " & LPstrEditSQL(dv1(i).Item("SSH_BST_CD"), True, False, "") & " AND SSM_MSE_CD = " & LPstrEditSQL(dv1(i).Item("SSH_MSE_CD"), True, False, "") & " AND SSM_TRI_CD = " & LPstrEditSQL(dv1(i).Item("SSH_TRI_CD"), True, False, "") & " AND SSM_NOU_DT = " & LPstrEditSQL(dv1(i).Item("SSH_NOU_DT"), False, False, "") & " AND SSM_DEN_NO = " & LPstrEditSQL(dv1(i).Item("SSH_DEN_NO"), True, False, "") & " AND SSM_REN_NO = " & LPstrEditSQL(dv1(i).Item("SSH_REN_NO"), True, False, "")

                ' Narrows the match to deleted detail lines; this result is used only to decide
                ' whether the slip is output at all.
                sqlText = sqlText & " AND SSM_DEL_F <> 0"
                Dim dv2() As DataRow = dtt.Select(sqlText, "SSM_GYO_NO")

                ' The slip is skipped only when it has no deleted line and its own SSH_DEL_F is 0.
                ' For example, an undeleted header with one deleted line is output, and a deleted
                ' header is output even if none of its lines is deleted. And evaluates both sides.
                If Not (dv2.GetUpperBound(0) < 0 And dv1(i).Item("SSH_DEL_F") = 0) Then

                    sqlText = "      SSM_SYA_CD = " & LPstrEditSQL(dv1(i).Item("SSH_SYA_CD"), True, False, "") & " AND SSM_BST_CD = " & LPstrEditSQL(dv1(i).Item("SSH_BST_CD"), True, False, "") & " AND SSM_MSE_CD = " & LPstrEditSQL(dv1(i).Item("SSH_MSE_CD"), True, False, "") & " AND SSM_TRI_CD = " & LPstrEditSQL(dv1(i).Item("SSH_TRI_CD"), True, False, "") & " AND SSM_NOU_DT = " & LPstrEditSQL(dv1(i).Item("SSH_NOU_DT"), False, False, "") & " AND SSM_DEN_NO = " & LPstrEditSQL(dv1(i).Item("SSH_DEN_NO"), True, False, "") & " AND SSM_REN_NO = " & LPstrEditSQL(dv1(i).Item("SSH_REN_NO"), True, False, "")

                    ' Reselects all of the slip's detail lines without the deletion filter,
                    ' ordered by SSM_GYO_NO, so the whole slip is printed, not only its deleted
                    ' lines.
                    dv2 = dtt.Select(sqlText, "SSM_GYO_NO")

                    ' A missing TNH_DT takes the value of TCY_DT. The sort has already run, so the
                    ' row keeps the position its null TNH_DT gave it.
                    If IsDBNull(dv1(i).Item("SSH_TNH_DT")) = True Then
                        dv1(i).Item("SSH_TNH_DT") = dv1(i).Item("SSH_TCY_DT")
                    End If

                    ' When the slip has no detail lines at all, for example a deleted header with
                    ' none, this loop does not run and the slip produces no output row.
                    For l As Integer = 0 To dv2.GetUpperBound(0)

                        ' tempDR is a class-level field; a fresh row is created for every detail
                        ' line and added to Tables(0) at the end of the iteration.
                        tempDR = dtTemp.Tables(0).NewRow

                        tempDR("RC033_SHS_DT") = p_STRUpdateTime
                        tempDR("RC033_TRI_CD") = ITZ99Z.p_strVenderCD
                        tempDR("RC033_TRI_NM") = ITZ99Z.p_strVenderNM
                        tempDR("RC033_SYA_CD") = dv1(i).Item("SSH_SYA_CD")
                        tempDR("RC033_SYA_NM") = dv1(i).Item("SSH_SYA_NM")

                        ' On the first output row the saved values are empty, so this branch sets
                        ' strWrkUpdTime. After that it clears the saved header, slip and line
                        ' values only if p_STRUpdateTime changes, which no code in this method
                        ' does.
                        If strWrkUpdTime <> p_STRUpdateTime Then
                            '退避値を初期化
                            strWrkUpdTime = p_STRUpdateTime
                            intWrkNohinD = 0
                            strWrkOKRNO = ""
                            strWrkUSORen = ""
                            intWrkSHUDT = 0
                            strWrkHSICD = ""
                            strWrkMSECD = ""
                            strWrkNOSCD = ""
                            strWrkSEINM = ""
                            strWrkMSENM = ""
                            strWrkNOSNM = ""
                            strWrkDenNo = ""
                            StrWrkRenNo = ""
                            intLastRenNo = 0
                        End If

                        ' Nulls become 0 or empty here so the CType comparisons below cannot fail
                        ' on DBNull. After this, a null TNH_DT or SHU_DT is seen further down as 0
                        ' and printed blank.
                        If IsDBNull(dv1(i).Item("SSH_TNH_DT")) = True Then
                            dv1(i).Item("SSH_TNH_DT") = 0
                        End If
                        '納品日 

                        If IsDBNull(dv1(i).Item("SSH_OKR_NO")) = True Then
                            dv1(i).Item("SSH_OKR_NO") = String.Empty
                        End If

                        If IsDBNull(dv1(i).Item("SSH_USO_REN")) = True Then
                            dv1(i).Item("SSH_USO_REN") = String.Empty
                        End If

                        If IsDBNull(dv1(i).Item("SSH_SHU_DT")) = True Then
                            dv1(i).Item("SSH_SHU_DT") = 0
                        End If

                        If IsDBNull(dv1(i).Item("SSH_HSI_CD")) = True Then
                            dv1(i).Item("SSH_HSI_CD") = String.Empty
                        End If

                        If IsDBNull(dv1(i).Item("SSH_MSE_CD")) = True Then
                            dv1(i).Item("SSH_MSE_CD") = String.Empty
                        End If

                        If IsDBNull(dv1(i).Item("SSH_NOS_CD")) = True Then
                            dv1(i).Item("SSH_NOS_CD") = String.Empty
                        End If
                        If IsDBNull(dv1(i).Item("SSH_SEI_NM")) = True Then
                            dv1(i).Item("SSH_SEI_NM") = String.Empty
                        End If

                        If IsDBNull(dv1(i).Item("SSH_MSE_NM")) = True Then
                            dv1(i).Item("SSH_MSE_NM") = String.Empty
                        End If
                        If IsDBNull(dv1(i).Item("SSH_NOS_NM")) = True Then
                            dv1(i).Item("SSH_NOS_NM") = String.Empty
                        End If

                        ' Header break: if any of the ten header values differs from the previous
                        ' output row, the new values are saved and printed. Otherwise all ten
                        ' RC033 header columns are left blank, so each header block shows only on
                        ' its first row.
                        If intWrkNohinD <> CType(dv1(i).Item("SSH_TNH_DT"), Integer) Or strWrkOKRNO <> CType(dv1(i).Item("SSH_OKR_NO"), String) Or strWrkUSORen <> CType(dv1(i).Item("SSH_USO_REN"), String) Or intWrkSHUDT <> CType(dv1(i).Item("SSH_SHU_DT"), Integer) Or strWrkHSICD <> CType(dv1(i).Item("SSH_HSI_CD"), String) Or strWrkMSECD <> CType(dv1(i).Item("SSH_MSE_CD"), String) Or strWrkNOSCD <> CType(dv1(i).Item("SSH_NOS_CD"), String) Or strWrkSEINM <> CType(dv1(i).Item("SSH_SEI_NM"), String) Or strWrkMSENM <> CType(dv1(i).Item("SSH_MSE_NM"), String) Or strWrkNOSNM <> CType(dv1(i).Item("SSH_NOS_NM"), String) Then

                            intWrkNohinD = CType(dv1(i).Item("SSH_TNH_DT"), Integer)
                            '納品日
                            strWrkOKRNO = CType(dv1(i).Item("SSH_OKR_NO"), String)
                            'OKR伝票No 
                            strWrkUSORen = CType(dv1(i).Item("SSH_USO_REN"), String)
                            '売上連番  
                            intWrkSHUDT = CType(dv1(i).Item("SSH_SHU_DT"), Integer)
                            '出荷日   
                            strWrkHSICD = CType(dv1(i).Item("SSH_HSI_CD"), String)
                            '伝票発生区分
                            strWrkMSECD = CType(dv1(i).Item("SSH_MSE_CD"), String)
                            '店舗コード
                            strWrkNOSCD = CType(dv1(i).Item("SSH_NOS_CD"), String)
                            '納品場所コード
                            strWrkSEINM = CType(dv1(i).Item("SSH_SEI_NM"), String)
                            '請求先名称
                            strWrkMSENM = CType(dv1(i).Item("SSH_MSE_NM"), String)
                            '店舗名称
                            strWrkNOSNM = CType(dv1(i).Item("SSH_NOS_NM"), String)
                            '納品場所名称


                            If CType(dv1(i).Item("SSH_TNH_DT"), Integer) = 0 Then
                                ' A TNH_DT of 0, including one that was null above, prints as
                                ' blank rather than being formatted as a date.
                                tempDR("RC033_NOU_DT") = String.Empty   '納品日
                            Else
                                ' Format pads the integer to eight digits, for example 1234567
                                ' becomes "01234567", before the string is passed to
                                ' EditDateSrash.
                                tempDR("RC033_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(dv1(i).Item("SSH_TNH_DT"), "00000000"))
                                '納品日
                            End If
                            tempDR("RC033_OKR_NO") = dv1(i).Item("SSH_OKR_NO")
                            'OKR伝票No
                            tempDR("RC033_USO_REN") = dv1(i).Item("SSH_USO_REN")
                            '売上連番   
                            If CType(dv1(i).Item("SSH_SHU_DT"), Integer) = 0 Then
                                tempDR("RC033_SHU_DT") = String.Empty   '出荷日
                            Else
                                tempDR("RC033_SHU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(dv1(i).Item("SSH_SHU_DT"), "00000000"))   '出荷日     
                            End If
                            tempDR("RC033_HSI_CD") = dv1(i).Item("SSH_HSI_CD")
                            '伝票発生区分
                            tempDR("RC033_MSE_CD") = dv1(i).Item("SSH_MSE_CD")
                            '店舗コード
                            If dv1(i).Item("SSH_NOS_CD") = "" Then
                                tempDR("RC033_NOS_CD") = dv1(i).Item("SSH_SEI_CD")
                            Else
                                tempDR("RC033_NOS_CD") = dv1(i).Item("SSH_NOS_CD")
                            End If
                            '納品場所コード
                            tempDR("RC033_SEI_NM") = dv1(i).Item("SSH_SEI_NM")
                            '請求先名称        
                            tempDR("RC033_MSE_NM") = dv1(i).Item("SSH_MSE_NM")
                            '店舗名称      
                            If dv1(i).Item("SSH_NOS_CD") = "" Then
                                tempDR("RC033_NOS_NM") = dv1(i).Item("SSH_MSE_NM")
                            Else
                                tempDR("RC033_NOS_NM") = dv1(i).Item("SSH_NOS_NM")
                                '納品場所名称
                            End If
                        Else
                            ' Repeat rows blank the header columns. For example, if two
                            ' consecutive slips share all ten header values, the second slip shows
                            ' no header columns, although its slip number still prints through the
                            ' slip break below.
                            tempDR("RC033_NOU_DT") = ""     '納品日
                            tempDR("RC033_OKR_NO") = ""     'OKR伝票No
                            tempDR("RC033_USO_REN") = ""    '売上連番
                            tempDR("RC033_SHU_DT") = ""     '出荷日  
                            tempDR("RC033_HSI_CD") = ""     '伝票発生区分
                            tempDR("RC033_MSE_CD") = ""     '店舗コード
                            tempDR("RC033_NOS_CD") = ""     '納品場所コード
                            tempDR("RC033_SEI_NM") = ""     '請求先名称
                            tempDR("RC033_MSE_NM") = ""     '店舗名称
                            tempDR("RC033_NOS_NM") = ""     '納品場所名称

                        End If

                        'グループ１のブレイクチェック
                        If StrWrkRenNo <> dv1(i).Item("SSH_REN_NO") Or strWrkDenNo <> dv1(i).Item("SSH_DEN_NO") Then
                            ' Slip break: intGrp2Cnt goes up once per change of DEN_NO or REN_NO,
                            ' and only the first row of each slip shows the slip number, serial
                            ' and DNK_KBN, which is taken from SSH_DNH_KBN.
                            intGrp2Cnt = intGrp2Cnt + 1
                            tempDR("RC033_DEN_NO") = dv1(i).Item("SSH_DEN_NO")                     '伝票番号 
                            tempDR("RC033_REN_NO") = dv1(i).Item("SSH_REN_NO")                     '連番    
                            tempDR("RC033_DNK_KBN") = dv1(i).Item("SSH_DNH_KBN")                   '伝区     
                        Else
                            tempDR("RC033_DEN_NO") = ""     '伝票番号 
                            tempDR("RC033_REN_NO") = ""     '連番
                            tempDR("RC033_DNK_KBN") = ""     '伝区  
                        End If

                        'グループ２のブレイクチェック
                        If StrWrkRenNo <> dv1(i).Item("SSH_REN_NO") Or strWrkDenNo <> dv1(i).Item("SSH_DEN_NO") Or intLastRenNo <> dv2(l).Item("SSM_GYO_NO") Then
                            intLastRenNo = dv2(l).Item("SSM_GYO_NO")
                            intGrp3Cnt = intGrp3Cnt + 1
                            tempDR("RC033_GYO_NO") = dv2(l).Item("SSM_GYO_NO")                         '行番号   
                        Else
                            tempDR("RC033_GYO_NO") = ""     '行番号
                        End If

                        tempDR("RC033_JAN_CD") = dv2(l).Item("SSM_JAN_CD")                    'JANコード
                        tempDR("RC033_HSH_CD") = dv2(l).Item("SSM_HSH_CD")                    '商品コード
                        tempDR("RC033_SHO_CD") = dv2(l).Item("SSM_SHO_CD")                    '正規化コード
                        tempDR("RC033_SHO_KANA") = dv2(l).Item("SSM_SHO_KANA")                '商品名称
                        tempDR("RC033_IRISU") = dv2(l).Item("SSM_IRISU")                      '入数
                        tempDR("RC033_HTN_KBN") = dv2(l).Item("SSM_HTN_KBN")                  '発注単位区分
                        tempDR("RC033_HTN_SU") = dv2(l).Item("SSM_HTN_SU")                    '発注数量
                        tempDR("RC033_SU") = dv2(l).Item("SSM_SU")                        '数量   
                        ' The two dates are formatted without a zero check, so a 0 value is
                        ' written as "00000000", not blank.
                        tempDR("RC033_SEI_DT") = Format(dv2(l).Item("SSM_SEI_DT"), "00000000")   '製造年月日
                        tempDR("RC033_SHO_DT") = Format(dv2(l).Item("SSM_SHO_DT"), "00000000")   '賞味期限
                        tempDR("RC033_HUT_KBN") = dv2(l).Item("SSM_HTK_KBN")                  '不達区分
                        tempDR("RC033_KPN_RYU") = dv2(l).Item("SSM_KPN_RYU")                  '基本取千率
                        tempDR("RC033_GEN_TAN") = dv2(l).Item("SSM_GEN_TAN")                  '原単価
                        tempDR("RC033_GEN_GAK") = dv2(l).Item("SSM_GEN_GAK")                  '原価金額
                        ' A deleted header's flag is printed on every one of its lines; otherwise
                        ' each line shows its own deletion flag.
                        If dv1(i).Item("SSH_DEL_F") <> 0 Then
                            tempDR("RC033_YOBI1") = dv1(i).Item("SSH_DEL_F")                  '削除フラグ
                        Else
                            tempDR("RC033_YOBI1") = dv2(l).Item("SSM_DEL_F")                  '削除フラグ
                        End If
                        tempDR("RC033_YOBI2") = ""                                            '予備2
                        tempDR("RC033_YOBI3") = ""                                            '予備3
                        tempDR("RC033_GRP1_KBN") = intGrp1Cnt                                      'グループ識別区分
                        tempDR("RC033_GRP2_KBN") = intGrp2Cnt                                      'グループ識別区分
                        tempDR("RC033_GRP3_KBN") = intGrp3Cnt                                      'グループ識別区分

                        ' Saved after the row is filled so that the next output row, even one from
                        ' the next header, is compared with this one.
                        StrWrkRenNo = dv1(i).Item("SSH_REN_NO")
                        strWrkDenNo = dv1(i).Item("SSH_DEN_NO")
                        'ｶｳﾝﾄ
                        Rec = Rec + 1
                        dtTemp.Tables(0).Rows.Add(tempDR)

                    Next

                End If

            Next

        Catch ex As Exception
            ' The full exception text is shown in a message box before the message is logged under
            ' this class's name.
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog(c_STRClsPRISATRO027, "LPblnCreateDS", ex.Message)
            ' Rows added to dtTemp before the failure remain in it when False is returned.
            Return False
        End Try

        Return True

    End Function
    '========================================================================================
    '機      能 : 端数処理
    '関      数 :Private Function GetRoundValue(ByVal strSsg_kbn As String, ByVal dblValue As Double) As Double
    '戻  り  値 : 端数処理後の値
    '引          数 : strSsg_kbn ： 端数処理区分 , dblValue ： 対象値
    '備      考 : 
    '========================================================================================
    Private Function GetRoundValue(ByVal strSsg_kbn As String, ByVal dblValue As Double) As Double

        ' Every Select branch overwrites this initial value, so it never reaches the caller.
        GetRoundValue = 0

        Select Case strSsg_kbn
            Case "0"
                ' Code "0" rounds toward negative infinity, so -2.5 becomes -3 and 2.5 becomes 2.
                GetRoundValue = Math.Floor(dblValue)
            Case "1"
                ' Code "1" rounds half away from zero. For 2.5, Fix(2.5+0.5)=3; for -2.5,
                ' Fix(-2.5-0.5)=-3; for 2.4, Fix(2.9)=2.
                GetRoundValue = CType(Fix(dblValue + 0.5 * (Math.Sign(dblValue))), Double)
            Case "2"
                GetRoundValue = Math.Ceiling(dblValue)
            ' Any code other than "0", "1" or "2", including Nothing, is handled exactly like "0".
            Case Else
                '「切り捨て」を適用
                GetRoundValue = Math.Floor(dblValue)
        End Select


    End Function

#Region " テーブルレイアウト構造体"
    '------------------------------------
    '   取込ファイルレイアウト構造体
    '------------------------------------
    Private Structure structRec
        ''' <summary>
        ''' As a Structure, assigning one structRec to another copies all six fields, so changing
        ''' the copy leaves the original unchanged.
        ''' </summary>
        Public strRecID As String
        Public strIdent As String
        Public strUsage As String
        Public strMultiRec As String
        Public strMixedRec As String
        Public intRecLen As Integer
    End Structure

#End Region

End Class
