' Lets the user search slip headers joined with their detail lines, mark slips, and then set or
' clear their shipping confirmation. LPsubGetDispData saves the trimmed search inputs into shared
' fields. LPblnReadDB adds a SQL condition for each saved field that is non-empty, taking the
' value from the matching combo box, so both must come from the same input. It then folds detail
' rows into one display entry per slip key in clcWKLine, indexed from 1, which the eight-row grid
' shows starting at intTopRow. Check boxes write back into wk_Chk, and LP_UpdateProc updates every
' checked entry inside one transaction.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsPRISATRO012
    Inherits System.Windows.Forms.Form

    '************************************************************************************************
    '* クラス名        ：PRISATRO012
    '* 
    '* 作成日時        ：2009/05/05
    '* 
    '* 修正履歴        ：2010/03/24:伝票入力 - 受領処理対応
    '************************************************************************************************

    '共通クラス

    '画面編集領域用

    '伝票入力更新時間

    '検索条件一時保存用

    ' データセットのインスタンスを生成

    '画面表示行
    Structure strControl
        ''' <summary>
        ''' Controls of one visible grid row; clcControl holds these at indexes 1 to 8, and index n
        ''' shows entry intTopRow + n - 1 of clcWKLine.
        ''' </summary>
        Dim ctl_UPD As CheckBox     '更新クリック
        Dim ctl_SHU_DT As Label     '集荷日
        Dim ctl_NOU_DT As Label     '納品日
        Dim ctl_DEN_NO As Label     '伝票番号 
        Dim ctl_REN_NO As Label     '連番
        Dim ctl_SEI_NM As Label     '加盟店名
        Dim ctl_NOU_NM As Label     '納入先名
        Dim ctl_SEI_CD As Label     '加盟店CD
        Dim ctl_NOU_CD As Label     '納入先CD
        Dim ctl_HAT_CD As Label     '発注先コード
        Dim ctl_KJI_CD As Label     '会員事業所コード
        ''' <summary>
        ''' Receives wk_ShkDT, which holds the status constant c_strMikakutei or c_strKakutei rather
        ''' than a date.
        ''' </summary>
        Dim ctl_JOUKYO As Label     '状況 
        Dim ctl_WAM_FLG As Label    'ワーニングフラグ
    End Structure

    '取得データ構造体
    Structure strLine
        ''' <summary>
        ''' Serves both clcLine (one element per fetched detail row) and clcWKLine (one element per
        ''' slip key); wk_Chk is read and written only on clcWKLine.
        ''' </summary>
        Dim wk_Chk As Boolean
        Dim wk_SyaCD As String      '社コード
        Dim wk_BstCD As String      'ボックスコード
        Dim wk_MseCD As String      '発注先コード
        Dim wk_SeiCD As String      '請求先コード
        Dim wk_TriCD As String      '取引先コード
        ''' <summary>
        ''' Filled from DSH_TNH_DT, not DSH_NOU_DT, and the update WHERE clause matches it against
        ''' DSH_TNH_DT again.
        ''' </summary>
        Dim wk_NouDT As String      '納品日
        Dim wk_DenNO As String      '伝票番号
        Dim wk_RenNO As String      '連番
        Dim wk_ShuDT As String      '集荷日
        Dim wk_SeiNM As String      '請求先名称
        Dim wk_NouNM As String      '納入先名称
        Dim wk_NouCD As String      '納入先CD
        Dim wk_KjiCD As String      '会員事業所
        Dim wk_JOUKYO As String     '状況
        Dim wk_HdkKBN As String     '変動区分
        Dim wk_SeiDT As String      '請求日
        Dim wk_SU As String         '数量
        Dim wk_ShkDT As String      '出荷確定日
        ''' <summary>
        ''' Set only to "1"; an entry with no warning leaves it unassigned.
        ''' </summary>
        Dim wk_WarningFLG As String '警告フラグ
    End Structure

    '************************************************************************************************
    '* メソッド名     : LPblnReadDB
    '* 
    '* 構文           : Private Function LPblnReadDB() As Boolean
    '* 
    '* 機能           : データベース読み込み 
    '* 
    '* 引数           : なし
    '* 
    '* 戻り値         : True         ： データを取得成功
    '*                  False        ： データを取得失敗
    '* 
    '************************************************************************************************
    Private Function LPblnReadDB() As Boolean

        '　文字列変数
        Dim strSQL As String
        Dim strSQLOrder As String

        'データクリア
        Try
            ' Any exception while clearing, for example from an object not yet assigned, is
            ' swallowed so a new search still proceeds.
            drcDen.Clear()
            drcDenTemp.Clear()
            dtDen.Clear()
            dtDenTemp.Clear()
            dsDen.Clear()
        Catch ex As Exception
        End Try

        ' Element 0 of each array stays blank as a sentinel: the first row is compared against it,
        ' so it always differs and opens display entry 1.
        ReDim clcLine(0)
        ReDim clcWKLine(0)

        ' Counts display entries and is also the highest used index of clcWKLine.
        G_intDispCount = 0

        'SQL文の作成
        strSQL = ""
        ' The join covers all eight key columns, so each header comes back once per detail line; a
        ' slip with three details yields three rows.
        strSQL = "   SELECT             " & vbNewLine
        strSQL += "  ITTDSH.DSH_SYA_CD  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_BST_CD  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_MSE_CD  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_SEI_CD  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_TRI_CD  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_NOU_DT  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_DEN_NO  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_REN_NO  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_SHU_DT  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_TNH_DT  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_SEI_NM  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_NOS_NM  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_MSE_NM  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_NOS_CD  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_HSI_CD  " & vbNewLine
        strSQL += " ,ITTDSH.DSH_SHK_DT  " & vbNewLine
        strSQL += " ,ITTDSM.DSM_HDK_KBN " & vbNewLine
        strSQL += " ,ITTDSM.DSM_SEI_DT  " & vbNewLine
        strSQL += " ,ITTDSM.DSM_SU      " & vbNewLine
        strSQL += "FROM   ITTDSH " & vbNewLine

        strSQL += "INNER JOIN ITTDSM " & vbNewLine
        strSQL += "    ON   ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD  " & vbNewLine
        strSQL += "    AND  ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD  " & vbNewLine
        strSQL += "    AND  ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD  " & vbNewLine
        strSQL += "    AND  ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD  " & vbNewLine
        strSQL += "    AND  ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD  " & vbNewLine
        strSQL += "    AND  ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT  " & vbNewLine
        strSQL += "    AND  ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO  " & vbNewLine
        strSQL += "    AND  ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO  " & vbNewLine
        'WHERE条件
        strSQL += "WHERE  ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "' " & vbNewLine

        ' --- ADD 2010/03/24 伝票入力 - 受領処理対応 ---------------- BEGIN
        strSQL += "AND    ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        ' --- ADD 2010/03/24 伝票入力 - 受領処理対応 ---------------- END

        strSQL += "AND    ITTDSH.DSH_DEL_F   = 0       " & vbNewLine
        ' Only undeleted headers with a pickup date, no DSH_SHS_DT, and details whose DSM_SKH_KBN
        ' and DSM_HYM_KBN are '0' are read.
        strSQL += "AND    ITTDSH.DSH_SHU_DT  <> 0      " & vbNewLine
        strSQL += "AND    ITTDSH.DSH_SHS_DT IS  NULL   " & vbNewLine
        strSQL += "AND    ITTDSM.DSM_SKH_KBN = '0'     " & vbNewLine

        ' --- ADD 2010/03/24 伝票入力 - 受領処理対応 ---------------- START
        '変非区分条件追加（0:通常、2:取消を設定）
        strSQL += "    AND  ITTDSM.DSM_HYM_KBN = '0'                " & vbNewLine
        ' --- ADD 2010/03/24 伝票入力 - 受領処理対応 ---------------- END

        '集荷日存在時
        If (Not G_strShukaDT = String.Empty) Then
            '検索付2:集荷日
            strSQL = strSQL & "AND   ITTDSH.DSH_SHU_DT = " & Val(cboShukaDT.Text) & vbNewLine
        Else
            ' With no pickup date chosen, any non-zero pickup date is accepted.
            strSQL += "AND   ITTDSH.DSH_SHU_DT <> 0 " & vbNewLine
        End If

        ' The text must have the form code:name; the part before the first colon matches
        ' DSH_HSI_CD and the second part matches DSH_SEI_NM. For "12:AB", '12' and 'AB' are used.
        ' Text with no colon has no index 1, so Split raises an exception.
        If (Not G_strKaiinSeikyo = String.Empty) Then
            '検索項目3：会員請求先
            strSQL = strSQL & "AND   ITTDSH.DSH_HSI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKaiinSeikyo.Text.Split(":"c)(0)) & "'" & vbNewLine
            strSQL = strSQL & "AND   ITTDSH.DSH_SEI_NM = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKaiinSeikyo.Text.Split(":"c)(1)) & "'" & vbNewLine
        End If

        ' Val reads leading digits only: "20090505" gives 20090505, while a text with slashes
        ' stops at the first slash.
        If (Not G_strNouhinDT = String.Empty) Then
            '検索項目4：納品日
            strSQL = strSQL & "AND   ITTDSH.DSH_TNH_DT = " & Val(cboNouhinDT.Text) & vbNewLine
        End If

        If (Not G_strDenNO = String.Empty) Then
            '検索項目5：伝票番号
            strSQL = strSQL & " AND ITTDSH.DSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboDenNO.Text) & "'" & vbNewLine
        End If

        '状況
        Select Case G_strJoukyo

            ' Any other status value, including empty, adds no condition, so confirmed and
            ' unconfirmed slips both appear.
            Case c_strMikakutei
                strSQL += " AND ITTDSH.DSH_SHK_DT IS NULL" & vbNewLine

            Case c_strKakutei
                strSQL += " AND ITTDSH.DSH_SHK_DT IS NOT NULL" & vbNewLine

        End Select

        ' Only the code before the first colon is used; text without a colon is used whole.
        If (Not G_strNounyusaki = String.Empty) Then
            '検索項目6：納入先
            strSQL = strSQL & " AND ITTDSH.DSH_NOS_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboNounyusaki.Text.Split(":"c)(0)) & "'" & vbNewLine
        End If

        If (Not G_strKaiinJigCD = String.Empty) Then
            '検索項目7：加盟店事業所CD
            strSQL = strSQL & "AND   ITTDSH.DSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKaiinJigCD.Text) & "'" & vbNewLine
        End If

        If (Not G_strRenDenNO = String.Empty) Then
            '検索項目8：連番
            strSQL = strSQL & "AND   ITTDSH.DSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboRenDenNO.Text) & "'" & vbNewLine
        End If

        ' 並び替え
        ' --- UPD 2010/03/24 伝票入力 - 受領処理対応 ------ BEGIN
        strSQLOrder = " ORDER BY ITTDSH.DSH_SYA_CD ASC " & vbNewLine
        ' Ordering by the full key keeps the rows of one slip next to each other. The grouping in
        ' the reader loop depends on this: unordered rows would split one slip into several
        ' display entries.
        strSQLOrder += "         ,ITTDSH.DSH_BST_CD ASC " & vbNewLine
        strSQLOrder += "         ,ITTDSH.DSH_MSE_CD ASC " & vbNewLine
        strSQLOrder += "         ,ITTDSH.DSH_SEI_CD ASC " & vbNewLine
        strSQLOrder += "         ,ITTDSH.DSH_TRI_CD ASC " & vbNewLine
        strSQLOrder += "         ,ITTDSH.DSH_NOU_DT ASC " & vbNewLine
        strSQLOrder += "         ,ITTDSH.DSH_DEN_NO ASC " & vbNewLine
        strSQLOrder += "         ,ITTDSH.DSH_REN_NO ASC " & vbNewLine
        ' --- UPD 2010/03/24 伝票入力 - 受領処理対応 ------ END

        strSQL = strSQL & strSQLOrder

        'データアダプタ、データセットテーブルの生成
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDen, c_STRDSH, strSQL)

        'テーブル作成
        dtDen = dsDen.Tables(c_STRDSH).Copy
        ' DataTable.Copy gives tables detached from dsDen, so clearing dsDen on the next search
        ' leaves these two tables' rows intact until they are cleared themselves.
        dtDenTemp = dsDen.Tables(c_STRDSH).Copy

        'テーブルコレクション生成
        drcDen = dtDen.Rows
        drcDenTemp = dtDenTemp.Rows

        '検索件数ゼロの場合
        If drcDen.Count = 0 Then
            ' With no rows, message 10 is shown with the form caption and False is returned;
            ' clcWKLine then holds only the sentinel and G_intDispCount stays 0.
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)

            Return False
        Else
            ' Counts detail rows, not slips; G_intDispCount holds the slip count.
            G_intSQLCount = drcDen.Count
        End If

        'リーダー生成
        With ITZ99Z.p_ITZ09D

            'DB オープン
            If .OpenReader(.p_oleRdr, strSQL) = False Then
                ' The same query runs a second time through a reader; the dataset result above is
                ' used only for the row count.
                Return False
            End If

            Dim i As Integer = 0

            Do While .p_oleRdr.Read
                'データが存在する場合
                i += 1
                ' clcLine grows by one per row, so its index equals the row number counted from 1.
                ReDim Preserve clcLine(i)

                clcLine(i).wk_SyaCD = .GetString(.p_oleRdr, "DSH_SYA_CD")        '社コード
                clcLine(i).wk_BstCD = .GetString(.p_oleRdr, "DSH_BST_CD")        'ボックスコード
                clcLine(i).wk_MseCD = .GetString(.p_oleRdr, "DSH_MSE_CD")        '発注先コード
                clcLine(i).wk_SeiCD = .GetString(.p_oleRdr, "DSH_SEI_CD")        '請求先コード
                clcLine(i).wk_TriCD = .GetString(.p_oleRdr, "DSH_TRI_CD")        '取引先コード
                clcLine(i).wk_NouDT = .GetInt(.p_oleRdr, "DSH_TNH_DT")           '納品日
                clcLine(i).wk_DenNO = .GetString(.p_oleRdr, "DSH_DEN_NO")        '伝票番号
                clcLine(i).wk_RenNO = .GetString(.p_oleRdr, "DSH_REN_NO")        '連番
                clcLine(i).wk_ShuDT = .GetString(.p_oleRdr, "DSH_SHU_DT")        '集荷日
                clcLine(i).wk_SeiNM = .GetString(.p_oleRdr, "DSH_SEI_NM")        '請求先名称

                ' When the destination name is empty, the ordering-party name is shown instead;
                ' the code at 269 applies the same fallback to the code.
                If (.GetString(.p_oleRdr, "DSH_NOS_NM") = "") Then       '納入先名称
                    clcLine(i).wk_NouNM = .GetString(.p_oleRdr, "DSH_MSE_NM")    '発注先名称　納入先名称がNULLの場合
                Else
                    clcLine(i).wk_NouNM = .GetString(.p_oleRdr, "DSH_NOS_NM")
                End If

                If (.GetString(.p_oleRdr, "DSH_NOS_CD") = "") Then       '納入先CD
                    clcLine(i).wk_NouCD = .GetString(.p_oleRdr, "DSH_MSE_CD")    '発注先CD　納入先CDがNULLの場合
                Else
                    clcLine(i).wk_NouCD = .GetString(.p_oleRdr, "DSH_NOS_CD")
                End If

                clcLine(i).wk_KjiCD = .GetString(.p_oleRdr, "DSH_HSI_CD")        '会員事業所CD
                clcLine(i).wk_HdkKBN = .GetString(.p_oleRdr, "DSM_HDK_KBN")      '変動区分
                clcLine(i).wk_SeiDT = .GetString(.p_oleRdr, "DSM_SEI_DT")       '請求日
                clcLine(i).wk_SU = .GetString(.p_oleRdr, "DSM_SU")                    '数量

                ' An empty confirmation date maps to c_strMikakutei and any other value to
                ' c_strKakutei; the grid status column shows this constant.
                If (.GetString(.p_oleRdr, "DSH_SHK_DT") = String.Empty) Then
                    clcLine(i).wk_ShkDT = c_strMikakutei        '出荷確定日(0:未確定)
                Else
                    clcLine(i).wk_ShkDT = c_strKakutei          '出荷確定日(1:確定)
                End If

                'ワーニングフラグセット
                If .GetString(.p_oleRdr, "DSH_SHU_DT") = 0 Then
                    ' Under Option Strict Off the text is compared with 0 numerically.
                    clcLine(i).wk_WarningFLG = "1"
                End If

                ' A detail with change category "1", billing date 0 and a non-zero quantity raises
                ' the warning: for example "1", 0, "5" sets it, while "1", 0, "0" does not. And
                ' evaluates both sides.
                If .GetString(.p_oleRdr, "DSM_HDK_KBN") = "1" And .GetDouble(.p_oleRdr, "DSM_SEI_DT") = 0 Then
                    If Not .GetString(.p_oleRdr, "DSM_SU") = 0 Then
                        clcLine(i).wk_WarningFLG = "1"
                    End If
                End If

                'ソートキーがかわった場合
                If (clcLine(i - 1).wk_SyaCD & clcLine(i - 1).wk_BstCD & clcLine(i - 1).wk_MseCD & clcLine(i - 1).wk_SeiCD _
                & clcLine(i - 1).wk_TriCD & clcLine(i - 1).wk_NouDT & clcLine(i - 1).wk_DenNO _
                & clcLine(i - 1).wk_RenNO) <> (clcLine(i).wk_SyaCD & clcLine(i).wk_BstCD & clcLine(i).wk_MseCD _
                & clcLine(i).wk_SeiCD & clcLine(i).wk_TriCD _
                & clcLine(i).wk_NouDT & clcLine(i).wk_DenNO & clcLine(i).wk_RenNO) Then

                    ' The eight key fields of this row and of the previous row are joined and
                    ' compared; when they differ, a new display entry starts. Rows keyed A, A, B
                    ' give two entries.
                    G_intDispCount += 1

                    ' Only header fields are copied; the detail values wk_HdkKBN, wk_SeiDT and
                    ' wk_SU stay in clcLine only.
                    ReDim Preserve clcWKLine(G_intDispCount)

                    clcWKLine(G_intDispCount).wk_SyaCD = clcLine(i).wk_SyaCD     '社コード
                    clcWKLine(G_intDispCount).wk_BstCD = clcLine(i).wk_BstCD     'ボックスコード
                    clcWKLine(G_intDispCount).wk_MseCD = clcLine(i).wk_MseCD     '発注先コード
                    clcWKLine(G_intDispCount).wk_SeiCD = clcLine(i).wk_SeiCD     '請求先コード
                    clcWKLine(G_intDispCount).wk_TriCD = clcLine(i).wk_TriCD     '取引先コード
                    clcWKLine(G_intDispCount).wk_NouDT = clcLine(i).wk_NouDT     '納品日
                    clcWKLine(G_intDispCount).wk_DenNO = clcLine(i).wk_DenNO     '伝票番号
                    clcWKLine(G_intDispCount).wk_RenNO = clcLine(i).wk_RenNO     '連番
                    clcWKLine(G_intDispCount).wk_ShuDT = clcLine(i).wk_ShuDT     '集荷日
                    clcWKLine(G_intDispCount).wk_SeiNM = clcLine(i).wk_SeiNM     '請求先名称
                    clcWKLine(G_intDispCount).wk_NouNM = clcLine(i).wk_NouNM     '納入先名称
                    clcWKLine(G_intDispCount).wk_NouCD = clcLine(i).wk_NouCD     '納入先CD
                    clcWKLine(G_intDispCount).wk_KjiCD = clcLine(i).wk_KjiCD     '会員事業所CD
                    clcWKLine(G_intDispCount).wk_ShkDT = clcLine(i).wk_ShkDT     '出荷確定日(0:未確定 1:確定)

                End If

                '警告フラグ（伝票内のいずれかの明細が該当する場合）
                If clcLine(i).wk_WarningFLG = "1" Then
                    ' Because only "1" is ever written, one flagged detail marks its whole slip,
                    ' and later details cannot clear it.
                    clcWKLine(G_intDispCount).wk_WarningFLG = "1"
                End If

            Loop

            'DB クローズ
            .p_oleRdr.Close()
            ' The reader is released so the shared reader can be opened again by the next call.
            .p_oleRdr = Nothing

        End With

        Return True

    End Function

    '************************************************************************************************
    '* メソッド名     : LPsubGetDispData
    '* 
    '* 構文           : Private Sub LPsubGetDispData()
    '* 
    '* 機能           : 検索条件の一時保存を行う
    '* 
    '* 引数           : なし
    '* 
    '* 戻り値         : なし
    '* 
    '************************************************************************************************
    Private Sub LPsubGetDispData()

        ' Trimmed values are saved, so a combo box holding only spaces counts as empty and adds no
        ' condition.
        G_strShukaDT = cboShukaDT.Text.Trim
        G_strKaiinSeikyo = cboKaiinSeikyo.Text.Trim
        G_strNouhinDT = cboNouhinDT.Text.Trim
        G_strDenNO = cboDenNO.Text.Trim
        G_strJoukyo = cboJoukyo.Text.Trim
        G_strNounyusaki = cboNounyusaki.Text.Trim
        G_strKaiinJigCD = cboKaiinJigCD.Text.Trim
        G_strRenDenNO = cboRenDenNO.Text.Trim

        ' Concatenation of all eight saved conditions with no separator.
        G_strNEWKEY = G_strShukaDT & G_strKaiinSeikyo & G_strNouhinDT _
         & G_strDenNO & G_strJoukyo & G_strNounyusaki & G_strKaiinJigCD & G_strRenDenNO

    End Sub

    ''' <summary>
    ''' No checks run: the result is always True, typed Object because no return type is declared.
    ''' </summary>
    Private Function LP_DataCheckProc()
        Return True
    End Function

    Private Function LP_DataReadProc() As Boolean
    End Function

    ''' <summary>
    ''' With intIdex 7, every display entry takes the state of row 1's check box. Otherwise the
    ''' visible boxes are copied back to entries intTopRow onward, stopping after G_intDispCount;
    ''' with intTopRow 5 and 9 entries, boxes 1 to 5 fill entries 5 to 9.
    ''' </summary>
    Private Sub LP_SaveToArray(Optional ByVal intIdex As Integer = 0)

        Dim lngScreenLine As Integer
        Dim i As Long, j As Long

        If intIdex = 7 Then
            For i = 1 To G_intDispCount
                clcWKLine(i).wk_Chk = clcControl(1).ctl_UPD.Checked
            Next

            Exit Sub
        End If

        lngScreenLine = 0

        For i = intTopRow To intTopRow + 7

            If (i > G_intDispCount) Then
                Exit For
            End If

            lngScreenLine += 1
            clcWKLine(i).wk_Chk = clcControl(lngScreenLine).ctl_UPD.Checked

        Next

    End Sub

    Private Sub LP_SetDataFrm()

        Dim lngScreenLine As Integer
        Dim i As Long

        ' While this flag is "1", ChkUPD_CheckedChanged returns at once, so setting Checked here
        ' does not write back into clcWKLine; it is cleared at the end.
        G_strFLGUNCHANGE = "1"

        ' Grid rows past G_intDispCount are not touched by this loop.
        For i = intTopRow To intTopRow + 7

            If (i > G_intDispCount) Then
                Exit For
            End If

            lngScreenLine += 1

            With clcControl(lngScreenLine)

                .ctl_UPD.Checked = clcWKLine(i).wk_Chk
                .ctl_SHU_DT.Text = clcWKLine(i).wk_ShuDT
                .ctl_NOU_DT.Text = clcWKLine(i).wk_NouDT
                .ctl_DEN_NO.Text = clcWKLine(i).wk_DenNO
                .ctl_REN_NO.Text = clcWKLine(i).wk_RenNO
                .ctl_SEI_NM.Text = clcWKLine(i).wk_SeiNM
                .ctl_NOU_NM.Text = clcWKLine(i).wk_NouNM
                .ctl_SEI_CD.Text = clcWKLine(i).wk_SeiCD
                .ctl_NOU_CD.Text = clcWKLine(i).wk_NouCD
                .ctl_HAT_CD.Text = clcWKLine(i).wk_MseCD
                .ctl_KJI_CD.Text = clcWKLine(i).wk_KjiCD
                .ctl_JOUKYO.Text = clcWKLine(i).wk_ShkDT
                .ctl_WAM_FLG.Text = clcWKLine(i).wk_WarningFLG

            End With

        Next

        G_strFLGUNCHANGE = String.Empty

    End Sub

    ''' <summary>
    ''' strSHORI c_strOK stamps the confirmation and update date and sets DSH_JYO_FLG to '1';
    ''' c_strCANCEL clears the confirmation date and sets it to '0'. Any failed statement rolls back
    ''' all updates and returns False; True comes only after commit.
    ''' </summary>
    Private Function LP_UpdateProc(ByVal strSHORI As String) As Boolean

        Dim blnRtn As Boolean = False

        Dim strSQL As String
        Dim j As Long
        Dim strUpdDT As String

        ' --- ADD START 2010/06/07
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            strUpdDT = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) + " " + Format(System.DateTime.Now, "HH:mm:ss")
        Else
            ' One timestamp in yyyy/MM/dd HH:mm:ss form is shared by every row of this run.
            strUpdDT = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        ' --- ADD END 2010/06/07 

        p_STRUpdateTime = strUpdDT

        ' All updates share one transaction, so either every checked slip changes or none does.
        ITZ99Z.p_ITZ09D.BeginTrans()

        '更新処理
        For j = 1 To UBound(clcWKLine)

            ' The loop starts at 1, skipping the sentinel, and skips unchecked entries.
            If Not clcWKLine(j).wk_Chk = True Then
                Continue For
            End If

            strSQL = "  UPDATE ITTDSH SET " & vbNewLine

            'ＯＫボタン押下時
            Select Case strSHORI
                Case c_strOK
                    strSQL += " DSH_SHK_DT  = '" & p_STRUpdateTime & "'" & vbNewLine
                    ' --- ADD 2010/03/24 伝票入力 - 受領処理対応 ---------------- START
                    strSQL += ",DSH_JYO_FLG = '1' " & vbNewLine
                    ' --- ADD 2010/03/24 伝票入力 - 受領処理対応 ---------------- END
                    strSQL += ",DSH_UPD_DT  = '" & p_STRUpdateTime & "'" & vbNewLine
                ' ＣＡＮＣＥＬボタン押下時
                Case c_strCANCEL
                    strSQL += " DSH_SHK_DT = NULL " & vbNewLine
                    ' --- ADD 2010/03/24 伝票入力 - 受領処理対応 ---------------- START
                    strSQL += ",DSH_JYO_FLG = '0' " & vbNewLine
                    ' --- ADD 2010/03/24 伝票入力 - 受領処理対応 ---------------- END
                    strSQL += ",DSH_UPD_DT = '" & p_STRUpdateTime & "'" & vbNewLine
            End Select

            ' Company and vendor come from the shared login values, which match those the search
            ' filtered on; the rest of the key comes from the entry.
            strSQL += " WHERE DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
            strSQL += " AND   DSH_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcWKLine(j).wk_BstCD) & "'" & vbNewLine
            strSQL += " AND   DSH_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcWKLine(j).wk_MseCD) & "'" & vbNewLine
            strSQL += " AND   DSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcWKLine(j).wk_SeiCD) & "'" & vbNewLine

            ' --- ADD 2010/03/24 伝票入力 - 受領処理対応 ---------------- START
            strSQL += " AND   DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
            ' --- ADD 2010/03/24 伝票入力 - 受領処理対応 ---------------- END

            strSQL += " AND   DSH_TNH_DT =  " & ITZ99Z.p_ITZ09A.ReSNGL(clcWKLine(j).wk_NouDT) & "" & vbNewLine
            strSQL += " AND   DSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcWKLine(j).wk_DenNO) & "'" & vbNewLine
            strSQL += " AND   DSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcWKLine(j).wk_RenNO) & "'" & vbNewLine

            ' Exit Function leaves blnRtn at False, so the caller sees a failure after the
            ' rollback.
            If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Exit Function
            End If

        Next

        ITZ99Z.p_ITZ09D.CommitTrans()
        blnRtn = True

        Return blnRtn

    End Function

    Private Sub ctlScrollBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlScrollBar.ValueChanged

        ' Visible check states are saved before scrolling so they are not lost when rows are
        ' redrawn.
        LP_SaveToArray()

        ' When fewer than eight entries would follow the new top, the grid is not redrawn: with 20
        ' entries, Value 13 shows 13 to 20, while Value 14 exits here.
        If Me.ctlScrollBar.Value + 7 > G_intDispCount Then
            Exit Sub
        End If

        intTopRow = Me.ctlScrollBar.Value

        LP_SetDataFrm()

    End Sub

    Private Sub ChkUPD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUPD1.CheckedChanged, chkUPD2.CheckedChanged, chkUPD3.CheckedChanged, chkUPD4.CheckedChanged, chkUPD5.CheckedChanged, chkUPD6.CheckedChanged, chkUPD7.CheckedChanged, chkUPD8.CheckedChanged

        ' Ignored while LP_SetDataFrm fills the grid, so only user clicks update the array.
        If G_strFLGUNCHANGE = "1" Then Exit Sub

        ' Box n maps to entry intTopRow + n - 1; with intTopRow 4, chkUPD3 sets entry 6.
        Select Case DirectCast(sender, Control).Name
            Case "chkUPD1"
                If chkUPD1.Checked Then
                    clcWKLine(intTopRow).wk_Chk = True
                Else
                    clcWKLine(intTopRow).wk_Chk = False
                End If

            Case "chkUPD2"
                If chkUPD2.Checked Then
                    clcWKLine(intTopRow + 1).wk_Chk = True
                Else
                    clcWKLine(intTopRow + 1).wk_Chk = False
                End If

            Case "chkUPD3"
                If chkUPD3.Checked Then
                    clcWKLine(intTopRow + 2).wk_Chk = True
                Else
                    clcWKLine(intTopRow + 2).wk_Chk = False
                End If

            Case "chkUPD4"
                If chkUPD4.Checked Then
                    clcWKLine(intTopRow + 3).wk_Chk = True
                Else
                    clcWKLine(intTopRow + 3).wk_Chk = False
                End If

            Case "chkUPD5"
                If chkUPD5.Checked Then
                    clcWKLine(intTopRow + 4).wk_Chk = True
                Else
                    clcWKLine(intTopRow + 4).wk_Chk = False
                End If

            Case "chkUPD6"
                If chkUPD6.Checked Then
                    clcWKLine(intTopRow + 5).wk_Chk = True
                Else
                    clcWKLine(intTopRow + 5).wk_Chk = False
                End If

            Case "chkUPD7"
                If chkUPD7.Checked Then
                    clcWKLine(intTopRow + 6).wk_Chk = True
                Else
                    clcWKLine(intTopRow + 6).wk_Chk = False
                End If

            Case "chkUPD8"
                If chkUPD8.Checked Then
                    clcWKLine(intTopRow + 7).wk_Chk = True
                Else
                    clcWKLine(intTopRow + 7).wk_Chk = False
                End If

        End Select

    End Sub

End Class
