' Loads the order lines that match the form's search combo boxes from the database into in-memory
' tables. LPblnReadDB first empties the class's shared tables and row collections, then builds one
' WHERE clause from the combo boxes and uses it for two queries. The first query fills the
' header/detail tables, and the second fills the attached-information tables. Each result is kept
' as two separate copies along with their row collections. The method returns False and
' reinitialises the form when no header/detail rows match.
Partial Public Class ClsPRISATRO071
    Inherits System.Windows.Forms.Form

#Region "プロパティ定義 ＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝"

#End Region

#Region "読込関数 ＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝"

    '------------------------------------------------------------------------------------
    '　機能：DBからデータを読み込む関数
    '　引数：なし
    '　戻値：True  = 読込成功
    '　　　：False = 読込失敗
    '------------------------------------------------------------------------------------
    Private Function LPblnReadDB() As Boolean

        ' Holds the SELECT and JOIN part that is shared by the first query; the WHERE text goes
        ' into the class field strWhere, so it is still set after the call.
        Dim LNGstrSQL As String
        Dim LNGstrSQL2 As String
        Dim StatusItem As String
        Dim lngNum As Long
        ' CR+LF used to break the generated SQL into readable lines.
        Const ND As String = Chr(13) & Chr(10)

        ' Any exception thrown while clearing is discarded, so the queries still run.
        Try
            'データテーブル（伝票ヘッダー及び明細）へデータをコピー（全行クリア）
            drcDen.Clear()
            drcDenTemp.Clear()
            dtDen.Clear()
            dtDenTemp.Clear()
            dsDen.Clear()

            'データテーブル（付随情報）へデータをコピー（全行クリア）
            dtSSS.Clear()
            dtSSSTemp.Clear()
            drcSSS.Clear()
            drcSSSTemp.Clear()
        Catch
        End Try

        '----- 伝票発注ただし書き

        '----- SELECT句及びJOIN句 SQLを変更する場合、伝票訂正と必ず一致させること -----
        LNGstrSQL = "SELECT ITTSSH.SSH_SEI_NM"
        LNGstrSQL = LNGstrSQL & ND & "     , ITTSSH.SSH_HSI_CD"
        LNGstrSQL = LNGstrSQL & ND & "     , ITTSSH.SSH_NOS_NM"
        LNGstrSQL = LNGstrSQL & ND & "     , ITTSSH.SSH_NOS_CD"
        LNGstrSQL = LNGstrSQL & ND & "     , ITTSSH.SSH_TNH_DT"
        LNGstrSQL = LNGstrSQL & ND & "     , ITTSSH.SSH_SEI_CD"
        LNGstrSQL = LNGstrSQL & ND & "     , ITTSSH.SSH_ROT_KBN"
        LNGstrSQL = LNGstrSQL & ND & "     , ITTSSH.SSH_ADD_KBN"

        ' Takes every detail column, next to the chosen header columns.
        LNGstrSQL = LNGstrSQL & ND & "     , ITTSSM.*"

        '----- 納入日 DB取得追加 013030 -----
        LNGstrSQL = LNGstrSQL & ND & "     , ITTDSM.DSM_UGS_DT"

        ' The parentheses group the header/detail join, so the second LEFT JOIN attaches to its
        ' result.
        LNGstrSQL = LNGstrSQL & ND & "FROM   (ITTSSH LEFT JOIN ITTSSM"
        LNGstrSQL = LNGstrSQL & ND & "ON     ITTSSH.SSH_DEN_NO  = ITTSSM.SSM_DEN_NO"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSH.SSH_REN_NO  = ITTSSM.SSM_REN_NO"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSH.SSH_NOU_DT  = ITTSSM.SSM_NOU_DT"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSH.SSH_TRI_CD  = ITTSSM.SSM_TRI_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSH.SSH_MSE_CD  = ITTSSM.SSM_MSE_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSH.SSH_SEI_CD  = ITTSSM.SSM_SEI_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSH.SSH_BST_CD  = ITTSSM.SSM_BST_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSH.SSH_SYA_CD  = ITTSSM.SSM_SYA_CD"

        '----- 納入日 DB取得追加 013030 -----
        LNGstrSQL = LNGstrSQL & ND & ") LEFT JOIN ITTDSM"
        LNGstrSQL = LNGstrSQL & ND & "ON     ITTSSM.SSM_DEN_NO  = ITTDSM.DSM_DEN_NO"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSM.SSM_REN_NO  = ITTDSM.DSM_REN_NO"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSM.SSM_NOU_DT  = ITTDSM.DSM_NOU_DT"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSM.SSM_TRI_CD  = ITTDSM.DSM_TRI_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSM.SSM_MSE_CD  = ITTDSM.DSM_MSE_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSM.SSM_SEI_CD  = ITTDSM.DSM_SEI_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSM.SSM_BST_CD  = ITTDSM.DSM_BST_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSM.SSM_SYA_CD  = ITTDSM.DSM_SYA_CD"
        ' The line number is matched as well, so each detail line picks up only its own ITTDSM row
        ' and never one per line of the slip.
        LNGstrSQL = LNGstrSQL & ND & "AND    ITTSSM.SSM_GYO_NO  = ITTDSM.DSM_GYO_NO"

        '----- WHERE句製造 -----
        strWhere = " WHERE  ITTSSH.SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strWhere = strWhere & ND & "AND    ITTSSH.SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strWhere = strWhere & ND & "AND    ITTSSH.SSH_DEL_F = 0 "
        strWhere = strWhere & "AND   ITTSSH.SSH_SHU_DT <> 0       "
        ' Testing detail columns here also drops header rows that had no detail match in the LEFT
        ' JOIN, because their SSM_SHO_CD is NULL.
        strWhere = strWhere & " AND   (ITTSSM.SSM_SHO_CD <> '' AND NOT ITTSSM.SSM_SHO_CD IS NULL) " & ND
        strWhere = strWhere & " AND   (ITTSSM.SSM_JAN_CD <> '' AND NOT ITTSSM.SSM_JAN_CD IS NULL) " & ND

        '納品日
        If cboNouhin.Text.Trim <> String.Empty Then
            ' When parsing fails, TryParse sets lngNum to 0, so text that is not a number filters
            ' on 0.
            Long.TryParse(cboNouhin.Text, lngNum)
            strWhere = strWhere & "AND   ITTSSH.SSH_TNH_DT = " & lngNum
        End If

        '出荷日
        If cboSyukabiJ.Text.Trim <> String.Empty Then
            ' lngNum is reused, but TryParse always overwrites it, so the delivery-date value
            ' never carries over into this test.
            Long.TryParse(cboSyukabiJ.Text, lngNum)
            strWhere = strWhere & "AND   ITTSSH.SSH_SHU_DT = " & lngNum
        End If

        'JANコード
        If cboJanCDJ.Text.Trim <> String.Empty Then
            ' Only the part before the first colon is used as the code, e.g. "A01:Name" gives
            ' "A01"; text with no colon is used whole.
            strWhere = strWhere & "AND   ITTSSM.SSM_JAN_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboJanCDJ.Text.Split(":"c)(0)) & "'"
        End If

        ''商品コード
        If cboShoCDJ.Text.Trim <> String.Empty Then
            strWhere = strWhere & "AND   ITTSSM.SSM_SHO_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboShoCDJ.Text.Split(":"c)(0)) & "'"
        End If

        'ITSCMの規格コード
        If cboKJigyou.Text.Trim <> String.Empty Then
            strWhere = strWhere & "AND   ITTSSH.SSH_SEI_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKJigyou.Text.Split(":"c)(0)) & "'"
        End If

        'ITSCMのサプライヤーコード
        If cboKSeikyo.Text.Trim <> String.Empty Then
            ' This text must contain a colon. Index 1 of the split is read on the next line, and
            ' nothing in this method catches the exception raised when it is missing.
            strWhere = strWhere & "AND   ITTSSH.SSH_HSI_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKSeikyo.Text.Split(":"c)(0)) & "'"
            strWhere = strWhere & "AND   ITTSSH.SSH_SEI_NM  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKSeikyo.Text.Split(":"c)(1)) & "'"
        End If

        'センター
        If cboNounyu.Text.Trim <> String.Empty Then
            strWhere = strWhere & "AND   ITTSSH.SSH_NOS_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboNounyu.Text.Split(":"c)(0)) & "'"
        End If

        ''処理状況(Wherel句に追加→素早く絞込み)
        If cboJyoukyo.Text.Trim <> String.Empty Then
            ' If the chosen text matches neither list entry, no status condition is added.
            StatusItem = Trim(cboJyoukyo.Text)
            Select Case StatusItem
                Case StatusList.GetByIndex(1)
                    ' True when either of two detail fields is nonzero or SSM_HDK_KBN is '0'.
                    strWhere = strWhere & "AND ( ((ITTSSM.SSM_SEI_DT <> 0) OR (ITTSSM.SSM_SEI_GYO <> 0 )) OR " & _
                                "(ITTSSM.SSM_HDK_KBN = '0') ) "
                Case StatusList.GetByIndex(0)
                    ' The logical opposite of the condition above for non-NULL values: both fields
                    ' zero and SSM_HDK_KBN not '0'.
                    strWhere = strWhere & "AND (ITTSSM.SSM_SEI_DT = 0 AND ITTSSM.SSM_HDK_KBN <> '0' AND ITTSSM.SSM_SEI_GYO = 0)  "
            End Select
        End If
        '----- 発注データ(here,Orderも忘れずに) -----
        LNGstrSQL2 = LNGstrSQL & strWhere & ND & "ORDER BY ITTSSM.SSM_SHO_CD,ITTSSH.SSH_TNH_DT,ITTSSH.SSH_NOS_CD"


        'DataBaseからDataTableに読込
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDen, "DEN", LNGstrSQL2)
        ' DataTable.Copy gives two independent tables, so edits to dtDen do not show in dtDenTemp.
        dtDen = dsDen.Tables("DEN").Copy
        dtDenTemp = dsDen.Tables("DEN").Copy
        ' The row collections are taken from the copies, not from the table inside dsDen.
        drcDen = dtDen.Rows()
        drcDenTemp = dtDenTemp.Rows()

        '-----　付随情報シートデータ
        '----- SELECT句及びJOIN句 SQLを変更する場合、伝票訂正と必ず一致させること -----
        LNGstrSQL = "SELECT ITTSSS.*"
        ' INNER JOIN here, so only detail lines that have attached rows return anything.
        LNGstrSQL = LNGstrSQL & ND & "FROM (ITTSSH INNER JOIN ITTSSM ON "
        LNGstrSQL = LNGstrSQL & ND & "    ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO"
        LNGstrSQL = LNGstrSQL & ND & "AND ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO"
        LNGstrSQL = LNGstrSQL & ND & "AND ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT"
        LNGstrSQL = LNGstrSQL & ND & "AND ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD"
        LNGstrSQL = LNGstrSQL & ND & "AND ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD)"
        ' Attached rows are tied to one detail line by its line number plus the same eight key
        ' columns.
        LNGstrSQL = LNGstrSQL & ND & "INNER JOIN ITTSSS ON (ITTSSM.SSM_GYO_NO = ITTSSS.SSS_GYO_NO)"
        LNGstrSQL = LNGstrSQL & ND & "AND (ITTSSM.SSM_DEN_NO = ITTSSS.SSS_DEN_NO)"
        LNGstrSQL = LNGstrSQL & ND & "AND (ITTSSM.SSM_REN_NO = ITTSSS.SSS_REN_NO)"
        LNGstrSQL = LNGstrSQL & ND & "AND (ITTSSM.SSM_NOU_DT = ITTSSS.SSS_NOU_DT)"
        LNGstrSQL = LNGstrSQL & ND & "AND (ITTSSM.SSM_TRI_CD = ITTSSS.SSS_TRI_CD)"
        LNGstrSQL = LNGstrSQL & ND & "AND (ITTSSM.SSM_SEI_CD = ITTSSS.SSS_SEI_CD)"
        LNGstrSQL = LNGstrSQL & ND & "AND (ITTSSM.SSM_MSE_CD = ITTSSS.SSS_MSE_CD)"
        LNGstrSQL = LNGstrSQL & ND & "AND (ITTSSM.SSM_BST_CD = ITTSSS.SSS_BST_CD)"
        LNGstrSQL = LNGstrSQL & ND & "AND (ITTSSM.SSM_SYA_CD = ITTSSS.SSS_SYA_CD)"
        ' The same filter is reused, so attached rows come only from the header/detail lines
        ' picked by the first query.
        LNGstrSQL = LNGstrSQL & strWhere
        ' Sorted so that rows of one slip and line sit together, in SSS_SEI_GYO order.
        LNGstrSQL = LNGstrSQL & ND & "ORDER BY ITTSSS.SSS_REN_NO,ITTSSS.SSS_GYO_NO,ITTSSS.SSS_SEI_GYO"

        'DataBaseからDataTableに読込
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDen, "ITTSSS", LNGstrSQL)
        ' Kept as two independent copies, just like the header/detail data.
        dtSSS = dsDen.Tables("ITTSSS").Copy
        dtSSSTemp = dsDen.Tables("ITTSSS").Copy
        drcSSS = dtSSS.Rows()
        drcSSSTemp = dtSSSTemp.Rows()


        ' Only the header/detail result is checked; an empty attached-information result still
        ' counts as a successful read.
        If drcDen.Count = 0 Then
            '対象データがありません
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            '初期処理
            LPsubInitForm()
            ' The form has already been reset and a message shown, so the caller needs only to
            ' stop.
            LPblnReadDB = False
            Exit Function
        End If

        ' Any exception raised by the queries is not caught in this method.
        LPblnReadDB = True
    End Function

#End Region

End Class
