' Builds the datasets behind two delivery inspection list reports from the ITTDSH header table
' left-joined to the ITTDSM detail table. Each builder looks up an XML schema file for its report
' ID in the system configuration and loads it into a new DataSet. It then selects rows for the
' chain code, vendor code and receive time in strReceive, and fills the first table one reader row
' at a time, blanking repeated group fields and numbering groups for the layout. Both builders
' share ITZ99Z.p_ITZ09D's reader p_oleRdr, which each call opens, reads through, closes and sets
' to Nothing. The ITZ99Z globals and strReceive are read at call time, so they must already hold
' the wanted values. The two small helpers convert values that may be DBNull.
Imports ITZP

Partial Public Class ClsITA014

#Region "宣言"
#End Region

#Region "スキーマー作成(指定納品検品リストCSV用）"
    '
    ' 機能：スキーマー作成(指定納品フラグを使用）
    '
    ' 戻り： True = 成功   False = 失敗
    '
    ' 機能説明：以下の処理を行う。
    '           ・使用するテーブルのスキーマー取得
    '     備考：
    '
    Public Function CreateDSPicking_S(ByRef ds As DataSet) As Boolean

        Dim LSTR_SQL As String                                        ' SQL
        ' Key under which the system configuration stores the schema file name for this list.
        Dim LSTR_REPORT_ID As String = "RPTITA042"
        Dim LSTR_SCHEMA As String
        Dim OLEDBRet_Data() As DataRow
        Dim LSTR_VALUE As String
        Dim Row As DataRow
        ' JAN code of the last row that printed product details; a following row with the same JAN
        ' gets blank product columns.
        Dim LPTR_DSM_JAN_CD As String = ""
        ' Counts the rows added; zero after the loop means nothing matched, which makes the method
        ' fail.
        Dim INT_SEQ_NO As Integer
        ' Product group number written to RA043_GRP1_KBN; it restarts at 0 whenever the delivery
        ' date changes.
        Dim Buppin_SeqNo As Integer
        ' Delivery date group number written to RA043_GRP2_KBN; it only ever increases within one
        ' call.
        Dim Nouhin_SeqNo As Integer
        ' Delivery date of the previous row, compared as a number. Starting at 0 means the first
        ' row opens group 1 unless its date is itself 0.
        Dim dblNouDt As Double = 0
        Dim strNouDt As String = ""
        ' Not changed anywhere in the method, so RA043_SHU_KBN is always written as 0.
        Dim Shu_kbn As Integer = 0
        ' These five hold the header values last printed under the current JAN. The repeated-JAN
        ' branch compares against them to decide whether the store and slip columns are printed
        ' again.
        Dim LSTR_DSH_NOS_CD As String = ""
        Dim LSTR_DSH_HSI_CD As String = ""
        Dim LSTR_DSH_MSE_CD As String = ""
        Dim LSTR_DSH_MSG As String = ""
        Dim LSTR_DSH_NSK_MSG As String = ""

        ' Separate from LPTR_DSM_JAN_CD and used only to step Buppin_SeqNo, so product numbering
        ' does not depend on the blanking logic.
        Dim LSTR_OLD_DSM_JAN_CD As String = ""

        ' Column name kept in a variable because both the comparison and the update of dblNouDt
        ' read it.
        strNouDt = "DSH_NOU_DT"
        ds = Nothing
        ' The caller's reference is replaced before any check, so even on a False return the
        ' caller holds a new DataSet rather than the one it passed in.
        ds = New DataSet

        LSTR_SCHEMA = String.Empty

        '２．９．スキーマー取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", LSTR_REPORT_ID, "SCHEMA", _
                ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), OLEDBRet_Data) = True Then
            ' Only the first configuration row is used. A DBNull value leaves LSTR_SCHEMA empty,
            ' and the method then stops with MSG0004.
            If IsDBNull(OLEDBRet_Data(0).Item("VALUE")) = False Then
                LSTR_VALUE = OLEDBRet_Data(0).Item("VALUE")
                ' The configured value is joined onto the common schema folder, giving the full
                ' path that ReadXmlSchema opens.
                LSTR_SCHEMA = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, LSTR_VALUE)
            End If
        End If
        If LSTR_SCHEMA = String.Empty Then
            ' MSG0004 = スキーマーが見つかりません。
            ITZ99Z.p_ITZ09C.ShowMsgBox(CtITZ09C_ShowMsgBox.MSG0004, Nothing, "CLSITA014")
            Return False
        End If
        ' The schema defines the tables; the loop fills Tables(0), so the schema's first table
        ' must contain every RA043_ column written below or the Item assignments throw.
        ds.ReadXmlSchema(LSTR_SCHEMA)

        LSTR_SQL = "SELECT "
        LSTR_SQL += " FORMAT(ITTDSH.DSH_RCV_DT,'yyyyMMdd hh:mm'), " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_NOU_DT, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_SHU_DT, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_TRI_CD, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_SYA_CD, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_SYA_NM, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_GYO_NO, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_JAN_CD, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_HSH_CD, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_SHO_CD, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_KJN_CD, " & vbCrLf          '集計キー
        LSTR_SQL += " ITTDSM.DSM_SHO_KANA, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_HSI_CD, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_SEI_CD, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_MSE_CD, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_SEI_NM, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_MSE_NM, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_MSG, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_NSK_MSG, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_NOS_CD, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_NOS_NM, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_TNH_DT, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_IRISU, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_HTN_KBN, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_SSZ_DT, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_HTN_SU, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_SU, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_HTK_KBN, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_DEN_NO, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_REN_NO, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_KIK_CD, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_SHI_KBN, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_THA_KBN " & vbCrLf
        LSTR_SQL += " FROM ITTDSH " & vbCrLf
        ' The eight join keys match a detail row to exactly one header by chain, branch, store,
        ' SEI code, vendor, delivery date, slip number and sequence number.
        LSTR_SQL += " LEFT JOIN ITTDSM " & vbCrLf
        LSTR_SQL += " ON  (ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO) " & vbCrLf
        ' Doubling single quotes keeps a quote inside the chain or vendor code from ending the SQL
        ' literal early.
        LSTR_SQL += " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        LSTR_SQL += " AND ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Both sides are formatted to the same text pattern, so the receive time matches to the
        ' second, with no finer fraction involved.
        LSTR_SQL += " AND Format(ITTDSH.DSH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
        LSTR_SQL += " Format(CDATE('" & Replace(strReceive, "'", "''") & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf
        LSTR_SQL += " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        ' This condition tests a detail column in WHERE, so a header with no matching ITTDSM row
        ' yields NULL here and is dropped despite the LEFT JOIN.
        LSTR_SQL += "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf '非表示商品を印字しない
        ' The loop below only compares each row with the one before it, so this order decides
        ' which rows count as repeats and how the group numbers run.
        LSTR_SQL += " ORDER BY " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_TNH_DT " & vbCrLf
        LSTR_SQL += " ,ITTDSM.DSM_JAN_CD " & vbCrLf
        LSTR_SQL += " ,ITTDSH.DSH_HSI_CD " & vbCrLf
        LSTR_SQL += " ,ITTDSH.DSH_NOS_CD " & vbCrLf
        LSTR_SQL += " ,ITTDSH.DSH_MSE_CD " & vbCrLf
        LSTR_SQL += " ,ITTDSH.DSH_DEN_NO " & vbCrLf
        LSTR_SQL += " ,ITTDSH.DSH_REN_NO " & vbCrLf
        LSTR_SQL += " ,ITTDSM.DSM_GYO_NO " & vbCrLf

        ' Inside this block, a leading dot such as .GetString or .p_oleRdr refers to
        ' ITZ99Z.p_ITZ09D's members, not to the GetString and GetDouble functions at the end of
        ' this class.
        With ITZ99Z.p_ITZ09D
            Try
                '該当データを取得
                If .OpenReader(.p_oleRdr, LSTR_SQL) Then

                    'ワークにデータを転送(Schemaから)
                    Do While .p_oleRdr.Read

                        ' The new row takes its columns from the loaded schema; it only joins the
                        ' table when Rows.Add runs at the end of the iteration.
                        Row = ds.Tables(0).NewRow()

                        '納品日が、前レコードと異なったら、グループインデックスLOOP1の値を+1
                        If dblNouDt <> CDbl(.GetString(.p_oleRdr, strNouDt)) Then
                            dblNouDt = CDbl(.GetString(.p_oleRdr, strNouDt))
                            Nouhin_SeqNo += 1
                            Buppin_SeqNo = 0
                            LPTR_DSM_JAN_CD = ""
                            LSTR_OLD_DSM_JAN_CD = ""
                        End If


                        ' The receive time column is left blank in this list.
                        Row.Item("RA043_RCV_DT") = ""           '受信時間  
                        ' A DBNull date becomes an empty string. Otherwise the number is padded to
                        ' eight digits before editing, so a stored 1011 is passed on as
                        ' "00001011".
                        If IsDBNull(.p_oleRdr.Item("DSH_NOU_DT")) Then       '納品日付 
                            Row.Item("RA043_NOU_DT") = String.Empty
                        Else
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 ----- START -----
                            Row.Item("RA043_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr.Item("DSH_NOU_DT"), "00000000"))
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 -----  END  -----
                        End If

                        If IsDBNull(.p_oleRdr.Item("DSH_TNH_DT")) Then       '店合納品日付
                            Row.Item("RA043_TNH_DT") = String.Empty
                        Else
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 ----- START -----
                            Row.Item("RA043_TNH_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr.Item("DSH_TNH_DT"), "00000000"))
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 -----  END  -----
                        End If

                        If IsDBNull(.p_oleRdr.Item("DSH_SHU_DT")) Then       '出荷日付
                            Row.Item("RA043_SHU_DT") = String.Empty
                        Else
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 ----- START -----
                            Row.Item("RA043_SHU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr.Item("DSH_SHU_DT"), "00000000"))
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 -----  END  -----
                        End If

                        ' Vendor code and name come from the session globals rather than from the
                        ' row; the WHERE clause already limits rows to that vendor.
                        Row.Item("RA043_TRI_CD") = ITZ99Z.p_strVenderCD                    '取引先コード
                        Row.Item("RA043_TRI_NM") = ITZ99Z.p_strVenderNM                    '取引先名
                        Row.Item("RA043_SYA_CD") = .GetString(.p_oleRdr, "DSH_SYA_CD")       '社コード
                        Row.Item("RA043_SYA_NM") = .GetString(.p_oleRdr, "DSH_SYA_NM")       '社名
                        ' Product columns print only on the first row of each JAN run. Example:
                        ' JAN A, A, B prints product details on rows 1 and 3 and blanks them on
                        ' row 2.
                        If LPTR_DSM_JAN_CD <> .GetString(.p_oleRdr, "DSM_JAN_CD") Then      'JANコードが異なれば商品情報をセット
                            LPTR_DSM_JAN_CD = .GetString(.p_oleRdr, "DSM_JAN_CD")

                            Row.Item("RA043_JAN_CD") = .GetString(.p_oleRdr, "DSM_JAN_CD")      'JANCD
                            Row.Item("RA043_HSH_CD") = .GetString(.p_oleRdr, "DSM_SHO_CD")      '品種CD 
                            Row.Item("RA043_KJN_CD") = .GetString(.p_oleRdr, "DSM_KJN_CD")      '集計キー
                            Row.Item("RA043_SHO_KANA") = .GetString(.p_oleRdr, "DSM_SHO_KANA")  '商品名

                            ' Remembers the header values printed with this product so that later
                            ' rows of the same JAN can skip repeating them.
                            LSTR_DSH_NOS_CD = .GetString(.p_oleRdr, "DSH_NOS_CD")
                            LSTR_DSH_HSI_CD = .GetString(.p_oleRdr, "DSH_HSI_CD")
                            LSTR_DSH_MSE_CD = .GetString(.p_oleRdr, "DSH_MSE_CD")
                            LSTR_DSH_MSG = .GetString(.p_oleRdr, "DSH_MSG")
                            LSTR_DSH_NSK_MSG = .GetString(.p_oleRdr, "DSH_NSK_MSG")

                            Row.Item("RA043_HSI_CD") = .GetString(.p_oleRdr, "DSH_HSI_CD")  '発信コード
                            Row.Item("RA043_MSE_CD") = .GetString(.p_oleRdr, "DSH_MSE_CD")  '店コード
                            Row.Item("RA043_SEI_NM") = .GetString(.p_oleRdr, "DSH_SEI_NM")  '誓名
                            Row.Item("RA043_MSE_NM") = .GetString(.p_oleRdr, "DSH_MSE_NM")  '店名
                            Row.Item("RA043_MSG") = .GetString(.p_oleRdr, "DSH_MSG")        'ﾒｯｾｰｼﾞ
                            Row.Item("RA043_NSK_MSG") = .GetString(.p_oleRdr, "DSH_NSK_MSG")         '内報ﾒｯｾｰｼﾞ
                            Row.Item("RA043_NOS_CD") = .GetString(.p_oleRdr, "DSH_NOS_CD")         '納品書No.
                            Row.Item("RA043_NOS_NM") = .GetString(.p_oleRdr, "DSH_NOS_NM")         '納品書名

                        Else
                            Row.Item("RA043_JAN_CD") = ""      'JANCD
                            Row.Item("RA043_HSH_CD") = ""     '品種CD 
                            Row.Item("RA043_KJN_CD") = ""     '集計キー
                            Row.Item("RA043_SHO_KANA") = ""  '商品名


                            ' Within a repeated JAN, store and slip columns print again only if
                            ' the delivery note code, HSI code, store code or either message
                            ' differs from what was last printed. Example: three rows of JAN A for
                            ' stores 1, 2, 2 print the store on rows 1 and 2 and blank it on row
                            ' 3.
                            If LSTR_DSH_NOS_CD <> .GetString(.p_oleRdr, "DSH_NOS_CD") _
                                    Or LSTR_DSH_HSI_CD <> .GetString(.p_oleRdr, "DSH_HSI_CD") _
                                    Or LSTR_DSH_MSE_CD <> .GetString(.p_oleRdr, "DSH_MSE_CD") _
                                    Or LSTR_DSH_MSG <> .GetString(.p_oleRdr, "DSH_MSG") _
                                    Or LSTR_DSH_NSK_MSG <> .GetString(.p_oleRdr, "DSH_NSK_MSG") Then
                                LSTR_DSH_NOS_CD = .GetString(.p_oleRdr, "DSH_NOS_CD")
                                LSTR_DSH_HSI_CD = .GetString(.p_oleRdr, "DSH_HSI_CD")
                                LSTR_DSH_MSE_CD = .GetString(.p_oleRdr, "DSH_MSE_CD")
                                LSTR_DSH_MSG = .GetString(.p_oleRdr, "DSH_MSG")
                                LSTR_DSH_NSK_MSG = .GetString(.p_oleRdr, "DSH_NSK_MSG")

                                Row.Item("RA043_HSI_CD") = .GetString(.p_oleRdr, "DSH_HSI_CD")  '発信コード
                                Row.Item("RA043_MSE_CD") = .GetString(.p_oleRdr, "DSH_MSE_CD")  '店コード
                                Row.Item("RA043_SEI_NM") = .GetString(.p_oleRdr, "DSH_SEI_NM")  '誓名
                                Row.Item("RA043_MSE_NM") = .GetString(.p_oleRdr, "DSH_MSE_NM")  '店名
                                Row.Item("RA043_MSG") = .GetString(.p_oleRdr, "DSH_MSG")        'ﾒｯｾｰｼﾞ
                                Row.Item("RA043_NSK_MSG") = .GetString(.p_oleRdr, "DSH_NSK_MSG")         '内報ﾒｯｾｰｼﾞ
                                Row.Item("RA043_NOS_CD") = .GetString(.p_oleRdr, "DSH_NOS_CD")         '納品書No.
                                Row.Item("RA043_NOS_NM") = .GetString(.p_oleRdr, "DSH_NOS_NM")         '納品書名
                            Else
                                Row.Item("RA043_HSI_CD") = ""  '発信コード
                                Row.Item("RA043_MSE_CD") = ""  '店コード
                                Row.Item("RA043_SEI_NM") = ""  '誓名
                                Row.Item("RA043_MSE_NM") = ""  '店名
                                Row.Item("RA043_MSG") = ""        'ﾒｯｾｰｼﾞ
                                Row.Item("RA043_NSK_MSG") = ""         '内報ﾒｯｾｰｼﾞ
                                Row.Item("RA043_NOS_CD") = ""         '納品書No.
                                Row.Item("RA043_NOS_NM") = ""         '納品書名
                            End If

                        End If

                        'DSM_JAN_CD
                        If LSTR_OLD_DSM_JAN_CD <> .GetString(.p_oleRdr, "DSM_JAN_CD") Then
                            ' Buppin_SeqNo moves up once per change of JAN. Example: JAN A, A, B
                            ' under one date gives GRP1 values 1, 1, 2, and a new date starts
                            ' again at 1.
                            LSTR_OLD_DSM_JAN_CD = .GetString(.p_oleRdr, "DSM_JAN_CD")
                            Buppin_SeqNo = Buppin_SeqNo + 1
                        End If

                        ' Numeric columns go through the reader helper's typed getters rather than
                        ' GetString.
                        Row.Item("RA043_IRISU") = .GetInt(.p_oleRdr, "DSM_IRISU")                '入数
                        Row.Item("RA043_HTN_KBN") = .GetString(.p_oleRdr, "DSM_HTN_KBN")         '配分区分
                        ' DSM_SSZ_DT is handled like the header dates: empty when DBNull,
                        ' otherwise padded to eight digits and edited.
                        If IsDBNull(.p_oleRdr.Item("DSM_SSZ_DT")) Then                           '差出日付
                            Row.Item("RA043_SSZ_DT") = String.Empty
                        Else
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 ----- START -----
                            Row.Item("RA043_SSZ_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr.Item("DSM_SSZ_DT"), "00000000"))
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 -----  END  -----
                        End If
                        Row.Item("RA043_HTN_SU") = .GetInt(.p_oleRdr, "DSM_HTN_SU")              '配分数
                        Row.Item("RA043_SU") = .GetDouble(.p_oleRdr, "DSM_SU")                   '数量
                        Row.Item("RA043_HTK_KBN") = .GetString(.p_oleRdr, "DSM_HTK_KBN")         '発注区分
                        Row.Item("RA043_DEN_NO") = .GetString(.p_oleRdr, "DSH_DEN_NO")           '伝票番号
                        Row.Item("RA043_GYO_NO") = .GetString(.p_oleRdr, "DSM_GYO_NO")           '行番号
                        Row.Item("RA043_REN_NO") = .GetString(.p_oleRdr, "DSH_REN_NO")           '連番
                        Row.Item("RA043_YOBI1") = ""                                             '予備
                        Row.Item("RA043_YOBI2") = ""                                             '予備
                        Row.Item("RA043_YOBI3") = ""                                             '予備
                        ' Always 0 here, as Shu_kbn is never reassigned.
                        Row.Item("RA043_SHU_KBN") = Shu_kbn                                      '集計区分
                        ' GRP1 numbers products within a delivery date and GRP2 numbers delivery
                        ' dates. Together they let the report group rows, e.g. (1,1), (1,1),
                        ' (2,1), (1,2).
                        Row.Item("RA043_GRP1_KBN") = Buppin_SeqNo
                        Row.Item("RA043_GRP2_KBN") = Nouhin_SeqNo

                        Row.Item("RA043_KIK_CD") = .GetString(.p_oleRdr, "DSH_KIK_CD")           '取引基準CD
                        Row.Item("RA043_SHI_KBN") = .GetString(.p_oleRdr, "DSM_SHI_KBN")         '仕入区分
                        Row.Item("RA043_THA_KBN") = .GetString(.p_oleRdr, "DSM_THA_KBN")         '単品集約


                        '件数加算
                        INT_SEQ_NO += 1
                        '行追加
                        ds.Tables(0).Rows.Add(Row)
                    Loop
                    ' The shared reader is closed and cleared before anything else runs, so
                    ' another query can reuse p_oleRdr.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                    ' When no rows matched, the user sees MSG0010 and the caller gets False; the
                    ' table stays in ds, empty.
                    If INT_SEQ_NO = 0 Then
                        'MSG0010
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(CtITZ09C_ShowMsgBox.MSG0010, Nothing, "ClsITA014")
                        Return False
                    End If

                Else
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If
            Catch ex As System.Exception

                ' The full exception text is shown to the user, and only the message is logged,
                ' under the label "LPblnCreateDS".
                Call MsgBox(ex.ToString)
                Call ITZ99Z.WriteLog("ClsITA014", "LPblnCreateDS", ex.Message)
                Return False
            End Try
        End With
        ' True means the schema loaded and at least one row was added.
        Return True
    End Function
#End Region

#Region "スキーマー作成(納品検品リスト用）"
    ' 機能：スキーマー作成(納品済フラグ「１」の標準品、スポット品単位のレコード）
    '
    ' 戻り： 0 = 成功
    '       1 = データーなし
    '       2 = 例外発生
    '
    ' 機能説明：以下の処理を行う。
    '           ・使用するテーブルのスキーマー取得
    '     備考：
    '
    Public Function CreateDSNouhin_Buppin(ByRef ds As DataSet, ByVal Taisyou As String) As Integer

        Dim LSTR_SQL As String                                        ' SQL
        Dim LSTR_REPORT_ID As String
        Dim LSTR_SCHEMA As String
        Dim OLEDBRet_Data() As DataRow
        Dim LSTR_VALUE As String
        Dim Row As DataRow
        Dim INT_SEQ_NO As Integer = 0
        Dim Buppin_SeqNo As Integer = 0
        Dim LSTR_Ren As String = ""                 'VER.2 UPDATE 2009.01.07


        ' "Nouhin" picks the RPTITA092 schema; any other value, including "Buppin", picks
        ' RPTITA093.
        If Taisyou = "Nouhin" Then
            LSTR_REPORT_ID = "RPTITA092"
        Else
            LSTR_REPORT_ID = "RPTITA093"
        End If

        ' As in the other builder, the caller's DataSet is replaced up front, so a failed call
        ' still hands back a new object.
        ds = Nothing
        ds = New DataSet

        LSTR_SCHEMA = String.Empty

        '２．９．スキーマー取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", LSTR_REPORT_ID, "SCHEMA", _
                ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), OLEDBRet_Data) = True Then
            If IsDBNull(OLEDBRet_Data(0).Item("VALUE")) = False Then
                LSTR_VALUE = OLEDBRet_Data(0).Item("VALUE")
                LSTR_SCHEMA = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, LSTR_VALUE)
            End If
        End If
        ' A missing schema shows MSG0004 and returns 2, the same code used for exceptions.
        If LSTR_SCHEMA = String.Empty Then
            ' MSG0004 = スキーマーが見つかりません。
            ITZ99Z.p_ITZ09C.ShowMsgBox(CtITZ09C_ShowMsgBox.MSG0004, Nothing, "CLSITA014")
            Return 2
        End If
        ' Tables(0) of this schema must provide every RA092_ column set in the loop.
        ds.ReadXmlSchema(LSTR_SCHEMA)

        LSTR_SQL = "SELECT "
        LSTR_SQL += " ITTDSH.DSH_RCV_DT, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_TRI_CD, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_SYA_CD, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_SYA_NM, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_NOU_DT, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_TNH_DT, " & vbCrLf     '2009.09.25 UPDATE
        LSTR_SQL += " ITTDSH.DSH_SEI_NM, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_MSE_NM, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_NOS_NM, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_DEN_NO, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_REN_NO, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_BUN_CD, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_DEN_KBN, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_MSG, " & vbCrLf
        LSTR_SQL += " ITTDSH.DSH_NSK_MSG, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_GYO_NO, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_JAN_CD, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_HSH_CD, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_SHO_CD, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_SHO_KANA, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_IRISU, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_HTN_KBN, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_HTN_SU, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_TEI_SU, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_SU, " & vbCrLf
        LSTR_SQL += " ITTDSM.DSM_HTK_KBN " & vbCrLf
        LSTR_SQL += " FROM ITTDSH " & vbCrLf
        LSTR_SQL += " LEFT JOIN ITTDSM " & vbCrLf
        LSTR_SQL += " ON  (ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO) " & vbCrLf
        LSTR_SQL += " AND (ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO) " & vbCrLf
        LSTR_SQL += " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        LSTR_SQL += " AND ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Only headers whose DSH_ADD_KBN is '2' are listed.
        LSTR_SQL += " AND DSH_ADD_KBN = '2'" & vbCrLf
        ' The receive time is matched to the second, as text with no separators in the date part;
        ' only the format pattern differs from the other builder.
        LSTR_SQL += " AND Format(ITTDSH.DSH_RCV_DT ,'yyyyMMdd hh:mm:ss') = "
        LSTR_SQL += "Format(CDATE('" & Replace(strReceive, "'", "''") & "'),'yyyyMMdd hh:mm:ss')" & vbCrLf
        ' The header flag filtered on depends on Taisyou: DSH_NMH_KBN for "Nouhin", DSH_BJH_KBN
        ' for every other value.
        If Taisyou = "Nouhin" Then
            LSTR_SQL += " and ITTDSH.DSH_NMH_KBN = '0' " & vbCrLf
        Else
            LSTR_SQL += " and ITTDSH.DSH_BJH_KBN = '0' " & vbCrLf
        End If
        LSTR_SQL += " AND ITTDSH.DSH_DEL_F = 0 " & vbCrLf
        ' Hidden products are excluded only when Taisyou is exactly "Buppin". A value that is
        ' neither "Nouhin" nor "Buppin" gets the BJH filter but keeps hidden products.
        If Taisyou = "Buppin" Then
            LSTR_SQL += "AND   ITTDSM.DSM_HYM_KBN = '0'" & vbCrLf '非表示商品を印字しない
        End If
        ' Rows come grouped by store and slip; the slip-header blanking below relies on rows of
        ' one slip arriving together.
        LSTR_SQL += " ORDER BY ITTDSH.DSH_TNH_DT " & vbCrLf         '2009.07.06 UPDATE
        LSTR_SQL += " ,ITTDSH.DSH_HSI_CD " & vbCrLf
        LSTR_SQL += " ,ITTDSH.DSH_MSE_CD " & vbCrLf
        LSTR_SQL += " ,ITTDSH.DSH_NOS_CD " & vbCrLf
        LSTR_SQL += " ,ITTDSH.DSH_DEN_NO " & vbCrLf
        LSTR_SQL += " ,ITTDSH.DSH_REN_NO " & vbCrLf
        LSTR_SQL += " ,ITTDSM.DSM_GYO_NO " & vbCrLf

        With ITZ99Z.p_ITZ09D
            Try
                '該当データを取得
                If .OpenReader(.p_oleRdr, LSTR_SQL) Then

                    'ワークにデータを転送(Schemaから)
                    Do While .p_oleRdr.Read

                        Row = ds.Tables(0).NewRow()

                        ' Unlike the other builder, the receive time is printed, taken as given in
                        ' strReceive.
                        Row.Item("RA092_RCV_DT") = strReceive
                        Row.Item("RA092_TRI_CD") = ITZ99Z.p_strVenderCD                        '取引先コード
                        Row.Item("RA092_TRI_NM") = ITZ99Z.p_strVenderNM                        '取引先名
                        Row.Item("RA092_SYA_CD") = .GetString(.p_oleRdr, "DSH_SYA_CD")  '社コード
                        Row.Item("RA092_SYA_NM") = .GetString(.p_oleRdr, "DSH_SYA_NM")  '社名
                        If IsDBNull(.p_oleRdr.Item("DSH_NOU_DT")) Then                  '納品予定日
                            Row.Item("RA092_NOU_DT") = String.Empty
                        Else
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 ----- START -----
                            Row.Item("RA092_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr.Item("DSH_NOU_DT"), "00000000"))
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 -----  END  -----
                        End If

                        If IsDBNull(.p_oleRdr.Item("DSH_TNH_DT")) Then       '店合納品日付        店合納品日付に変更  2009.09.25 UPDATE
                            Row.Item("RA092_TNH_DT") = String.Empty
                        Else
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 ----- START -----
                            Row.Item("RA092_TNH_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr.Item("DSH_TNH_DT"), "00000000"))
                            '2012/01/13 表示する納品日付の編集を標準モジュールを呼ぶように修正 -----  END  -----
                        End If

                        Row.Item("RA092_SEI_NM") = .GetString(.p_oleRdr, "DSH_SEI_NM")             '誓名
                        Row.Item("RA092_MSE_NM") = .GetString(.p_oleRdr, "DSH_MSE_NM")             '店名
                        Row.Item("RA092_NOS_NM") = .GetString(.p_oleRdr, "DSH_NOS_NM")             '納品所名
                        ' Slip columns print only when DSH_REN_NO differs from the previous row,
                        ' and each change opens a new group. Only REN_NO is compared, so sequence
                        ' numbers 001, 001, 002 give GRP1 values 1, 1, 2 and blank slip columns on
                        ' the second row.
                        If LSTR_Ren <> .GetString(.p_oleRdr, "DSH_REN_NO") Then
                            LSTR_Ren = .GetString(.p_oleRdr, "DSH_REN_NO")
                            Buppin_SeqNo = Buppin_SeqNo + 1
                            Row.Item("RA092_DEN_NO") = .GetString(.p_oleRdr, "DSH_DEN_NO")         '伝票番号
                            Row.Item("RA092_REN_NO") = .GetString(.p_oleRdr, "DSH_REN_NO")         '連番
                            Row.Item("RA092_BUN_CD") = .GetString(.p_oleRdr, "DSH_BUN_CD")         '分類
                            Row.Item("RA092_DEN_KBN") = .GetString(.p_oleRdr, "DSH_DEN_KBN")       '伝区
                            Row.Item("RA092_MSG") = .GetString(.p_oleRdr, "DSH_MSG")               'ﾒｯｾｰｼﾞ
                            Row.Item("RA092_NSK_MSG") = .GetString(.p_oleRdr, "DSH_NSK_MSG")       '内報ﾒｯｾｰｼﾞ
                        Else
                            Row.Item("RA092_DEN_NO") = ""         '伝票番号
                            Row.Item("RA092_REN_NO") = ""         '連番
                            Row.Item("RA092_BUN_CD") = ""         '分類
                            Row.Item("RA092_DEN_KBN") = ""       '伝区
                            Row.Item("RA092_MSG") = ""               'ﾒｯｾｰｼﾞ
                            Row.Item("RA092_NSK_MSG") = ""       '内報ﾒｯｾｰｼﾞ
                        End If
                        ' Detail columns are printed on every row; only the slip header fields are
                        ' blanked on repeats.
                        Row.Item("RA092_GYO_NO") = .GetInt(.p_oleRdr, "DSM_GYO_NO")               '行番号
                        Row.Item("RA092_JAN_CD") = .GetString(.p_oleRdr, "DSM_JAN_CD")            'JANコード
                        Row.Item("RA092_HSH_CD") = .GetString(.p_oleRdr, "DSM_HSH_CD")            '品種コード
                        Row.Item("RA092_SHO_CD") = .GetString(.p_oleRdr, "DSM_SHO_CD")            '商品コード
                        Row.Item("RA092_SHO_KANA") = .GetString(.p_oleRdr, "DSM_SHO_KANA")        '商品名
                        Row.Item("RA092_IRISU") = .GetInt(.p_oleRdr, "DSM_IRISU")                '入数
                        Row.Item("RA092_HTN_KBN") = .GetString(.p_oleRdr, "DSM_HTN_KBN")         '配送区分
                        Row.Item("RA092_HTN_SU") = .GetInt(.p_oleRdr, "DSM_HTN_SU")              '配送数
                        Row.Item("RA092_TEI_SU") = .GetDouble(.p_oleRdr, "DSM_TEI_SU")           '定数
                        Row.Item("RA092_TEI") = ""                                               '定
                        Row.Item("RA092_HTK_KBN") = .GetString(.p_oleRdr, "DSM_HTK_KBN")         '発注区分
                        Row.Item("RA092_YOBI1") = ""                                             '予備
                        Row.Item("RA092_YOBI2") = ""                                             '予備
                        Row.Item("RA092_YOBI3") = ""                                             '予備
                        ' GRP1 numbers slips in reading order, starting at 1 for each call.
                        Row.Item("RA092_GRP1_KBN") = Buppin_SeqNo
                        ' This list has no second grouping level, so GRP2 is always 0.
                        Row.Item("RA092_GRP2_KBN") = 0

                        '行追加
                        ds.Tables(0).Rows.Add(Row)

                        '件数加算
                        INT_SEQ_NO += 1
                    Loop
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                    ' Code 1 (no data) is returned without a message box, so showing MSG0010 is
                    ' left to the caller.
                    If INT_SEQ_NO = 0 Then
                        'MSG0010
                        Return 1
                    End If

                Else
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If
            Catch ex As System.Exception
                ' On any exception, the text is shown and logged, and 2 is returned.
                Call MsgBox(ex.ToString)
                Call ITZ99Z.WriteLog("ClsITA014", "LPblnCreateDS", ex.Message)
                Return 2
            End Try
        End With
        ' 0 means the schema loaded and at least one row was added.
        Return 0

    End Function
#End Region

    '機能：DBNullの場合は0を返す
    '途中に「.」（ピリオド）が関数内に存在する場合に対応
    Public Function GetDouble(ByVal objTarget As Object) As Double

        ' DBNull becomes 0 instead of raising a conversion error.
        If IsDBNull(objTarget) = True Then
            Return 0
        Else
            ' Val reads leading numeric characters, ignoring spaces, and stops at the first
            ' character it cannot use. "12.5kg" gives 12.5, and text with no leading number gives
            ' 0.
            Return Val(objTarget)
        End If
    End Function

    '機能：DBNullの場合は空文字を返す
    Public Function GetString(ByVal objTarget As Object) As String

        ' DBNull becomes an empty string, so callers can compare or concatenate without checking
        ' for nulls.
        If IsDBNull(objTarget) = True Then
            Return String.Empty
        Else
            ' Only trailing spaces are removed, as from fixed-width columns; "AB  " becomes "AB",
            ' while leading spaces stay.
            Return RTrim(objTarget)
        End If
    End Function
End Class
