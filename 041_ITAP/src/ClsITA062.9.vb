' Handles one slip made of a header row and its detail rows: it checks whether a slip number is
' already taken, totals the detail amounts, writes the slip to the database as an insert, update
' or delete, turns row values into SQL literals, and prints. Data moves from the on-screen
' collections drcDSHTemp/drcDSMTemp, compared against the as-loaded drcDSH/drcDSM, through the
' LPstrEdit helpers into SQL strings that ITZ99Z.p_ITZ09D runs inside one transaction.
' intKinouMode picks new or update behaviour. The DB methods read row 0 of the header collections,
' so those collections must already be filled. Printing builds a dataset, hands it to ClsITA052,
' and calls LPblnUpdDSH only after a successful print.
Imports System.Data.OleDb
Imports ITYP

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

#Region "変数定義  --------------------------------------------------------"

    '---------------------------------------------------------------------------------------
    '   変数定義
    '---------------------------------------------------------------------------------------
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITA099 As ClsITA099
    ''' <summary>
    ''' Read by LPblnIsExistDenNo: 0 is treated as new entry, 1 as update, and any other value makes
    ''' the check pass.
    ''' </summary>
    Private intKinouMode As Integer

    ''' <summary>
    ''' Start row of the visible area, 1-origin; LPintGetDataIndex subtracts 1 from it to convert a
    ''' screen position into a data row index.
    ''' </summary>
    Private intStartRow As Integer '表示上の先頭行

    ''' <summary>
    ''' Written to ITMSAI.SAI_DEN_NO in the same transaction as the slip insert, but only when
    ''' blnAutoNumber is True.
    ''' </summary>
    Private lngAutoNumber As Long '請求データテーブルの実際のmax(si_no)＋1
    Private blnAutoNumber As Boolean '請求データ数のmax(si_no)＋1をセットするために使用する

    'データセットテーブルの行コレクション
    Private drcDSH As DataRowCollection        'ITThtk   サーバー読込時の伝票ヘッダーデータコレクション
    ''' <summary>
    ''' LPblnUpdateDB pairs these rows with drcDSMTemp by position, so rows past this collection's
    ''' count count as newly added details.
    ''' </summary>
    Private drcDSM As DataRowCollection        'ITThtm   サーバー読込時の伝票明細データコレクション
    Private drcDSHTemp As DataRowCollection    'ITThtk_T 画面上の伝票ヘッダーデータコレクション
    Private drcDSMTemp As DataRowCollection    'ITThtm_T 画面上の伝票明細データコレクション


#End Region

    '----------- 画面項目

    Friend WithEvents numSuryoSum As ITYP.ClsITY012     '数量   合計
    ''' <summary>
    ''' The three total controls get their values from LPsubSum.
    ''' </summary>
    Friend WithEvents numGenkinSum As ITYP.ClsITY012     '現金   合計
    Friend WithEvents numBaikinSum As ITYP.ClsITY012     '売上金 合計
    ''' <summary>
    ''' Disabled while printing; the Finally block in LPsubPrint turns it back on.
    ''' </summary>
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar

#Region "封印済-------"

#Region "伝票番号の存在チェック "

    '---------------------------------------------------------------------------------------
    '   機能         : 伝票番号の存在チェック   Public Method
    '
    '   機能説明     : 
    '                 
    '                 
    '   備考         : 
    '                  
    '
    '   パラメータ   :  
    '
    '   戻り値       : True - OK / False - NG
    '---------------------------------------------------------------------------------------
    Private Function LPblnIsExistDenNo(ByVal strDenNo As String, _
            Optional ByVal strSei As String = "", _
            Optional ByVal strRenNo As String = "") As Boolean

        Dim strSQL As String        'SQL文字列
        Dim lngCount As Long        '判定用カウンタ
        Dim intMode As Integer      '動作モード  0->新規 1->更新
        Dim intStdCount As Integer  '基準値  0->新規 1->更新

        ' The blank branch number is replaced before it is put into the WHERE clause, so the
        ' DSH_REN_NO condition always has a value.
        If Trim(strRenNo) = "" Then
            'そのままmax(ren_no)をセットするとnumericオーバーフローする
            strRenNo = "0000000000"
        End If

        '条件を満たすデータの件数を得る
        strSQL = "SELECT COUNT(*)" & vbCrLf
        ' Counts ITTDSH rows for the current chain and vendor codes with the given slip and branch
        ' numbers; values from the arguments pass through ReSNGL before they are quoted, while the
        ' chain and vendor codes are inserted as they are.
        strSQL = strSQL & "FROM  ITTDSH" & vbCrLf
        strSQL = strSQL & "WHERE DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL = strSQL & "AND   DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL = strSQL & "AND   DSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(strDenNo) & "'" & vbCrLf
        strSQL = strSQL & "AND   DSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(strRenNo) & "'" & vbCrLf
        ' strRenNo was defaulted above, so this condition holds on every call and the DSH_SEI_CD
        ' filter is always added.
        If Trim(strRenNo) <> "" Then
            strSQL = strSQL & "AND   DSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strSei) & "'" & vbCrLf
        End If

        '伝票の件数を取得
        With ITZ99Z.p_ITZ09D
            ' The shared reader is opened, moved to the single COUNT row, read as column 0, and
            ' closed before any branch returns, so the next caller can reuse it.
            .OpenReader(.p_oleRdr, strSQL)
            .p_oleRdr.Read()
            lngCount = .p_oleRdr.GetValue(0)
            .p_oleRdr.Close()
        End With

        '判定キー
        If intKinouMode = 0 Then
            '「新規」の場合
            intStdCount = 0

            '対象件数が０であればOK
            If lngCount = 0 Then
                ' New entry: any existing match rejects the number, for example a count of 1
                ' returns False.
                Return True
            Else
                Return False
            End If
        ElseIf intKinouMode = 1 Then
            '「更新」の場合
            intStdCount = 1

            ' Update: a match is accepted only if the screen header still has the loaded
            ' DSH_REN_NO and DSH_SEI_CD, meaning the match is the slip being edited. For example,
            ' loaded branch 1 and screen branch 2 with a count of 1 returns False.
            If lngCount > 0 Then
                '対象件数が１以上の場合
                With drcDSHTemp(0)
                    ' Reads row 0 of both drcDSHTemp and drcDSH, so in update mode both must
                    ' already hold the header.
                    If .Item("DSH_REN_NO") <> drcDSH(0).Item("DSH_REN_NO") Or _
                            .Item("DSH_SEI_CD") <> drcDSH(0).Item("DSH_SEI_CD") Then
                        '伝票番号と請求予定日以外が異なっている場合は対象件数が1でもNGとする
                        Return False
                    Else
                        Return True
                    End If
                End With
            Else
                ' No matching row, so the number is free.
                Return True
            End If
        Else
            ' Any other mode skips the check and always accepts.
            intStdCount = 1

            Return True
        End If

    End Function

#End Region

#Region "金額の自動合計"

    '---------------------------------------------------------------------------------------
    '   機能         : 金額の自動合計   Private Sub
    '
    '   機能説明     : 
    '                 
    '                 
    '   備考         : 
    '                  
    '
    '   パラメータ   : 
    '
    '   戻り値       : 
    '---------------------------------------------------------------------------------------
    Private Sub LPsubSum()

        Dim drTemp As DataRow       'データ行オブジェクト
        Dim decSuryoSum As Decimal  '数量    合計
        Dim decGenkinSum As Decimal '現金    合計
        Dim decBaikinSum As Decimal '売上金  合計

        ' Covers every screen detail row, blank ones included; DBNull cells are skipped and so
        ' count as zero. For example, DSM_SU values 2, null and 3.5 total 5.5, and with no rows
        ' every total is 0.
        For Each drTemp In drcDSMTemp
            If Not IsDBNull(drTemp.Item("DSM_SU")) Then decSuryoSum = decSuryoSum + drTemp.Item("DSM_SU")
            If Not IsDBNull(drTemp.Item("DSM_SEI_GNK")) Then decGenkinSum = decGenkinSum + drTemp.Item("DSM_SEI_GNK")
            If Not IsDBNull(drTemp.Item("DSM_BAI_GAK")) Then decBaikinSum = decBaikinSum + drTemp.Item("DSM_BAI_GAK")
        Next

        ' Each Decimal total is assigned to ValueText, and VB converts it implicitly to the
        ' property's type.
        numSuryoSum.ValueText = decSuryoSum
        numGenkinSum.ValueText = decGenkinSum
        numBaikinSum.ValueText = decBaikinSum
    End Sub

#End Region

#Region "DB更新処理"

    '---------------------------------------------------------------------------------------
    '   機能         : DBに追加   Private Function
    '
    '   機能説明     : 
    '                 
    '                 
    '   備考         : 
    '                  
    '
    '   パラメータ   : 
    '
    '   戻り値       : True - 成功 / False - 失敗
    '---------------------------------------------------------------------------------------
    Private Function LPblnInsertDB() As Boolean

        Dim drMeisai As DataRow                '伝票明細データ行オブジェクト
        Dim strSQL As String        'SQL文
        Dim strText As String       '表示行位置に対応したテキストボックスのテキスト要素
        Dim i As Integer            'Forカウンタ
        Dim intGyoNo As Integer     '行項目番号
        Dim txtTemp As TextBox      'テキストボックスオブジェクト

        'トランザクション開始
        ITZ99Z.p_ITZ09D.BeginTrans()

        '伝票ヘッダー追加
        strSQL = LPstrSQLDSHIns(drcDSHTemp(0))
        ' The header insert runs first inside the transaction; if it fails, the rollback and
        ' return False happen before any detail is written.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
            ITZ99Z.p_ITZ09D.RollbackTrans()

            Return False
        End If

        '納品日範囲を更新
        NouDateCangeAutoCalc(drcDSHTemp(0).Item("DSH_NOU_DT"))

        '伝票明細追加（数量・現金・売上金額のいずれかに数値が入っていればOK）
        For i = 0 To drcDSMTemp.Count - 1
            drMeisai = drcDSMTemp(i)
            With drMeisai
                ' With blnString and blnReplace True and an empty default, a DBNull product code
                ' comes back as a bare pair of quotes, so that row is treated as blank and not
                ' inserted.
                strText = LPstrEditSQL(.Item("DSM_SHO_CD"), True, True, "")
                If strText <> "''" Then
                    '明細が空白の行は追加しない
                    '行項目番号生成
                    intGyoNo = intGyoNo + 1
                    ' Line numbers count only the kept rows, so skipped rows leave no gaps: if row
                    ' 0 is blank and rows 1 and 2 are filled, they get 1 and 2. The number is
                    ' written into the screen row before its SQL is built.
                    .Item("DSM_GYO_NO") = intGyoNo.ToString

                    ' When the flag is set, strHTK_KBN is chosen per row before the row's insert
                    ' is built: "0" if quantity and fixed count are each null or whole, "1"
                    ' otherwise. For example, DSM_SU 2.5 gives 2.5 - Fix(2.5) = 0.5, so "1".
                    ' OrElse keeps Fix from being called on DBNull.
                    If bln128a_0020 Then
                        '仕入変換区分追加処理
                        '掛商品相殺処理を実行した場合、仕入変換区分を設定する

                        If ((IsDBNull(.Item("DSM_SU")) = True) OrElse _
                            (.Item("DSM_SU") - Fix(.Item("DSM_SU")) = 0)) And _
                            ((IsDBNull(.Item("DSM_TEI_SU")) = True) OrElse _
                            (.Item("DSM_TEI_SU") - Fix(.Item("DSM_TEI_SU")) = 0)) Then
                            '個数と定数が空欄または整数の場合はnormal扱いとする
                            strHTK_KBN = "0"
                        Else
                            '個数または定数に小数部がある場合はreserve扱いとする
                            strHTK_KBN = "1"
                        End If
                    End If

                    ' Each detail insert is built from both the header row and the detail row.
                    strSQL = LPstrSQLDSMIns(drcDSHTemp(0), drMeisai)
                    If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                        ITZ99Z.p_ITZ09D.RollbackTrans()

                        Return False
                    End If
                End If
            End With
        Next i

        '明細件数０の場合はキャンセル
        If intGyoNo = 0 Then
            ' The header insert is rolled back too, so a slip is never committed without at least
            ' one detail.
            ITZ99Z.p_ITZ09D.RollbackTrans()

            '空行以外の行がありません。
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票明細を最低１件入力して下さい", Me.Text)

            Return False
        End If

        '#13130  請求番号採番区分チェック
        If blnAutoNumber = True Then
            '汎用マスタの請求番号を採番したNoに更新
            If IsNumeric(lngAutoNumber) = True Then
                ' Sets the ITMSAI counter for this chain and vendor inside the same transaction,
                ' so the counter and the slip commit or roll back together.
                strSQL = "UPDATE ITMSAI SET" & vbCrLf
                strSQL = strSQL & "SAI_DEN_NO = " & lngAutoNumber & vbCrLf
                strSQL = strSQL & "WHERE SAI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strSQL = strSQL & "AND   SAI_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf

                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    ITZ99Z.p_ITZ09D.RollbackTrans()

                    Return False
                End If
            End If
        End If

        ' Commits only after the header, every kept detail and the counter update have all
        ' succeeded; message 12 is shown after that.
        ITZ99Z.p_ITZ09D.CommitTrans() 'コミット

        Call ITZ99Z.p_ITZ09C.ShowMsgBox(12, "", Me.Text)

        Return True

    End Function

    '---------------------------------------------------------------------------------------
    '   機能         : DBに更新   Private Function
    '
    '   機能説明     : 
    '                 
    '                 
    '   備考         : 
    '                  
    '
    '   パラメータ   : 
    '
    '   戻り値       : True - 成功 / False - 失敗
    '---------------------------------------------------------------------------------------
    Private Function LPblnUpdateDB() As Boolean

        Dim drMeisai As DataRow                    '伝票明細データ行オブジェクト
        Dim drOrigin As DataRow                    'データ行オブジェクト
        Dim drUpdated As DataRow                   'データ行オブジェクト

        ' Statements are collected first and run later, so the early returns and the confirmation
        ' below can cancel without touching the database and without opening a transaction.
        Dim clSQLs As New Collection               'SQL文コレクション
        Dim strSQL As String        'SQL文
        Dim strText As String       '表示行位置に対応したテキストボックスのテキスト要素
        Dim strBuff As String       'テキストボックスのテキスト要素
        Dim i As Integer            'Forカウンタ
        Dim intGyoNo As Integer     '行項目番号
        Dim txtTemp As TextBox      'テキストボックスオブジェクト
        Dim blnUpdated As Boolean    '戻り値用


        'レスポンス短縮のため、DB更新前にキーブレイクで納品日を一括更新

        'START @060218---
        NouDateCangeAutoCalc(drcDSHTemp(0).Item("DSH_NOU_DT"))
        'END  @060218---

        '伝票明細更新
        For i = 0 To drcDSMTemp.Count - 1
            ' Screen row i is matched to loaded row i purely by position.
            drMeisai = drcDSMTemp(i)
            With drMeisai
                strText = LPstrEditSQL(.Item("DSM_SHO_CD"), True, True, "")
                If strText <> "''" Then
                    '商品コードが空白の場合はIF処理をスキップ
                    '行項目番号生成
                    intGyoNo = intGyoNo + 1
                    .Item("DSM_GYO_NO") = intGyoNo.ToString

#If 1 Then
                    '   Ver.2.4  ０行目対応 -------------------------------------------->
                    If bln128a_0020 Then
                        '仕入変換区分追加処理
                        '掛商品相殺処理を実行した場合、仕入変換区分を設定する

                        If ((IsDBNull(.Item("DSM_SU")) = True) OrElse _
                            (.Item("DSM_SU") - Fix(.Item("DSM_SU")) = 0)) And _
                            ((IsDBNull(.Item("DSM_TEI_SU")) = True) OrElse _
                            (.Item("DSM_TEI_SU") - Fix(.Item("DSM_TEI_SU")) = 0)) Then
                            '個数と定数が空欄または整数の場合はnormal扱いとする
                            strHTK_KBN = "0"
                        Else
                            '個数または定数に小数部がある場合はreserve扱いとする
                            strHTK_KBN = "1"
                        End If
                    End If
#End If
                    '[UPD] 明細追加に対応
                    If i > drcDSM.Count - 1 Then
                        ' A filled row past the loaded count is new and gets an insert.
                        strSQL = LPstrSQLDSMIns(drcDSHTemp(0), drMeisai)
                        clSQLs.Add(strSQL)
                    Else
                        drOrigin = drcDSM(i)
                        ' A filled row that existed before gets its update queued only when
                        ' LPstrSQLDSMUpd sets blnUpdated through its ByRef argument.
                        strSQL = LPstrSQLDSMUpd(blnUpdated, drOrigin, drMeisai)
                        If blnUpdated = True Then clSQLs.Add(strSQL)
                    End If
                Else
                    '商品コード空白
                    If i <= drcDSM.Count - 1 Then
                        '[UPD] 明細追加に対応
                        drOrigin = drcDSM(i)
                        ' A loaded row whose product code is now blank gets a delete; blank rows
                        ' past the loaded count are ignored.
                        strSQL = LPstrSQLDSMDel(drOrigin, False)
                        clSQLs.Add(strSQL)
                    End If
                End If
            End With
        Next i

        ' With no filled rows, only a message is shown; nothing has been executed and no
        ' transaction is open.
        If intGyoNo = 0 Then

            '商品コード空白
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票明細を最低１件入力して下さい", Me.Text)
            Return False
        Else

            '伝票ヘッダー更新
            '明細がある場合は常にヘッダーのUpdate文生成
            drOrigin = drcDSH(0)
            drUpdated = drcDSHTemp(0)
            ' The header change is found by comparing the loaded header with the screen header.
            strSQL = LPstrSQLDSHUpd(blnUpdated, drOrigin, drUpdated)
            ' Returns False with a message only when no detail statement was queued and the header
            ' call did not set blnUpdated.
            If clSQLs.Count = 0 And blnUpdated = False Then
                '変更がない場合

                Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません。", Me.Text)
                Return False
            Else
                ' The header statement is queued after all detail statements, so it runs last.
                clSQLs.Add(strSQL)

                ' If the loaded header has DSH_SHK_DT set, the user must confirm; Cancel returns
                ' False before anything runs. The dialog title is the form caption up to the first
                ' "(".
                If IsDBNull(drcDSH(0).Item("DSH_SHK_DT")) = False Then
                    If MsgBox("出荷確定済の伝票データが変更されています。" & vbCrLf & _
                            "更新すると出荷確定は解除されます。", _
                            MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, _
                            Me.Text.Split(CChar("("))(0)) = MsgBoxResult.Cancel Then

                        Return False
                    End If
                End If

                'トランザクション開始
                ITZ99Z.p_ITZ09D.BeginTrans()

                'まとめてコミット
                For i = 1 To clSQLs.Count
                    ' Collection indexes start at 1; statements run in the order they were queued,
                    ' and the first failure rolls back all of them.
                    strSQL = clSQLs.Item(i)
                    If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                        ITZ99Z.p_ITZ09D.RollbackTrans()

                        Return False
                    End If
                Next

                ' The commit and message 12 are reached only when every queued statement
                ' succeeded.
                ITZ99Z.p_ITZ09D.CommitTrans() 'コミット

                Call ITZ99Z.p_ITZ09C.ShowMsgBox(12, "", Me.Text)
                Return True

            End If
        End If

    End Function

    '---------------------------------------------------------------------------------------
    '   機能         : DBから削除   Private Function
    '
    '   機能説明     : 
    '                 
    '                 
    '   備考         : 
    '                  
    '
    '   パラメータ   : 
    '
    '   戻り値       : True - 成功 / False - 失敗
    '---------------------------------------------------------------------------------------
    Private Function LPblnDeleteDB() As Boolean
        ' Unlike insert and update, this method shows no message on success or failure.
        Dim strSQL As String    'SQL文

        'トランザクション開始
        ITZ99Z.p_ITZ09D.BeginTrans()

        '伝票ヘッダーの削除SQL
        strSQL = LPstrSQLDSHDel(drcDSH(0))

        '伝票ヘッダーを削除する
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
            ' Header and details are removed in one transaction, both keyed from the loaded header
            ' drcDSH(0); if either delete fails, both are rolled back.
            ITZ99Z.p_ITZ09D.RollbackTrans()

            Return False
        Else

            '伝票明細削除
            strSQL = LPstrSQLDSMDel(drcDSH(0), True)
            ' The True flag passed here selects the header-keyed delete, while LPblnUpdateDB
            ' passes False with a single detail row.
            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                ITZ99Z.p_ITZ09D.RollbackTrans()

                Return False
            Else

                ITZ99Z.p_ITZ09D.CommitTrans() 'コミット

                Return True
            End If
        End If

    End Function

#End Region

#Region "SQL生成処理 -----------------------------------------------------"

    '---------------------------------------------------------------------------------------
    '   機能         : SQL文用文字列書式変換   Private Function
    '
    '   機能説明     : データ行引数をSQL文用文字列に書式変換する
    '                 
    '                 
    '   備考         : 
    '                  
    '
    '   パラメータ   : objCol - データ行オブジェクト
    '                : blnString - True -> アポストロフィ付加
    '                :             False -> アポストロフィ無し
    '                : blnReplace - True -> NULL項目を引数に置換されたストリングを返す
    '                :              False -> オブジェクトがNULLの場合はNULLというストリングを返す
    '                : txtDefault - 置換の場合の引数
    '
    '   戻り値       : 文字列
    '---------------------------------------------------------------------------------------
    Private Function LPstrEditSQL(ByRef objCol As Object, _
            ByVal blnString As Boolean, _
            Optional ByVal blnReplace As Boolean = False, _
            Optional ByVal txtDefault As String = "") As String

        ' Cases traced: null with replace, string and default "x" gives "'x'"; null with replace,
        ' numeric and no default gives "0"; null without replace gives "NULL"; the non-null value
        ' 12 with blnString False gives "12".
        If IsDBNull(objCol) Then
            If blnReplace = True Then
                If blnString Then
                    Return "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then
                        Return "0"
                    Else
                        Return txtDefault
                    End If
                End If
            Else
                Return "NULL"
            End If
        Else
            ' CStr formats numbers and dates using the current culture, so a non-string value is
            ' rendered in that culture's format.
            Dim strVal As String = CStr(objCol)

            If blnString Then
                Return "'" & ITZ99Z.p_ITZ09A.ReSNGL(strVal) & "'"
            Else
                Return strVal
            End If
        End If

    End Function

    ''' <summary>
    ''' The single-argument overload quotes only when the runtime value is a String; DBNull is not a
    ''' String, so a null gives "NULL" because replace defaults to False.
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object) As String
        '引数1つの呼び出し: 文字列の値は引用符で囲み、数値・日付はそのまま
        Return LPstrEditSQL(objCol, TypeOf objCol Is String)
    End Function

    '---------------------------------------------------------------------------------------
    '   機能         : 更新SQL文用文字列書式変換   Private Function
    '
    '   機能説明     : データ行引数をUPDATE文用文字列に書式変換する
    '                 
    '                 
    '   備考         : 文字列引数は内部的にLPstrEditSQL関数に渡される
    '                  
    '
    '   パラメータ   : blnUpdated - 戻り値
    '                : strColName - データ行オブジェクトのカラム名称
    '                : drOrigin   - データ行オブジェクト（更新前）
    '                : drUpdated  - データ行オブジェクト（更新後）
    '                : blnString  - TRUE  -> 文字列型
    '                :              FALSE -> 数値型 
    '                : blnReplace - TRUE  -> コントロールからの入力が無い場合に
    '                :                       任意文字列と置換
    '                :              FALSE -> コントロールからの入力がない場合にnVLを返す
    '                : blnComma - TRUE  -> ","を付加してUpdate文を生成する
    '                             FALSE -> Funcの戻り文字列に","を付加しない （SET句最終項目）
    '                : txtDefault - 任意文字列（char）
    '
    '   戻り値       : 文字列
    '---------------------------------------------------------------------------------------
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
            ByVal strColName As String, _
            ByRef drOrigin As DataRow, _
            ByRef drUpdated As DataRow, _
            ByVal blnString As Boolean, _
            Optional ByVal blnReplace As Boolean = False, _
            Optional ByVal blnComma As Boolean = True, _
            Optional ByVal txtDefault As String = "") As String

        '-> popupモードから更新モードに遷移する都合でちょっと複雑化

        If IsDBNull(drOrigin.Item(strColName)) And _
                IsDBNull(drUpdated.Item(strColName)) Then
            '両方nullはSQLならびにカンマを生成しない
            Return String.Empty

        ElseIf Not IsDBNull(drOrigin.Item(strColName)) And _
                Not IsDBNull(drUpdated.Item(strColName)) AndAlso _
                drOrigin.Item(strColName) = drUpdated.Item(strColName) Then

            ' Because And binds tighter than AndAlso, the values are compared only when neither is
            ' DBNull; equal values produce no fragment and leave blnUpdated unchanged.
            Return String.Empty
        Else
            'アップデートSQL生成
            Dim strBuff As String = vbCrLf
            ' A fragment starts with a line break and, unless blnComma is False, a leading comma,
            ' for example a line break then ",DSM_SU = 3". blnUpdated is only ever set to True
            ' here, so the caller must reset it before each statement.
            If blnComma = True Then strBuff = strBuff & ","
            strBuff = strBuff & strColName & " = " & LPstrEditSQL(drUpdated.Item(strColName), blnString, _
                    blnReplace, txtDefault)

            'アップデートフラグON
            blnUpdated = True

            Return strBuff
        End If

    End Function

    '---------------------------------------------------------------------------------------
    '   機能         : スプレッドディスプレイインデックス取得   Private Function
    '
    '   機能説明     : コントロールプロパティ「Name」からスプレッドディスプレイインデックス抽出
    '                  
    '                 
    '   備考         : 
    '                   
    '
    '   パラメータ   : strName - Nameプロパティ
    '                : 
    '
    '   戻り値       : 数字（「1」オリジン）
    '---------------------------------------------------------------------------------------
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
        Dim strBuff As String
        Dim i As Integer
        ' Every digit character anywhere in the name is collected in order, so "txtSho12" gives 12
        ' and "a1b2" also gives 12; a name with no digits gives 0 through Val.
        For i = 0 To strName.Length - 1
            If IsNumeric(strName.Chars(i)) Then
                'プロパティネームから数字部分のみ抽出

                strBuff = strBuff & strName.Chars(i)
            End If
        Next

        'プロパティネームの数字部を返す
        Return Val(strBuff)
    End Function

    '---------------------------------------------------------------------------------------
    '   機能         : スプレッドデータインデックス取得   Private Function
    '
    '   機能説明     : スプレッドインデックスとデータセットテーブルインデックスとのずれを吸収した
    '                  データインデックスを返す
    '                 
    '   備考         : 
    '                  
    '
    '   パラメータ   : 
    '
    '   戻り値       : 数字（「0」オリジン）
    '---------------------------------------------------------------------------------------
    Private Function LPintGetDataIndex(ByVal strName As String) As Integer
        ' Converts the 1-origin display number into a 0-origin data index that accounts for
        ' scrolling. Example: name digit 3 with intStartRow 5 gives (3-1)+(5-1) = 6.
        Return (LPintGetDisplayIndex(strName) - 1) + (intStartRow - 1)
    End Function

#End Region

#Region "印刷処理"

    '---------------------------------------------------------------------------------------
    '   機能         : 印刷   Private Sub
    '
    '   機能説明     : 
    '                 
    '                 
    '   備考         : 
    '                  
    '
    '   パラメータ   : 
    '
    '   戻り値       : 
    '---------------------------------------------------------------------------------------
    Private Sub LPsubPrint()
        Dim dsPrint As DataSet
        Dim itxPrint As ClsITA052 = Nothing

        '印刷用伝票データセット生成
        If LPblnCreateDSDenpyo(dsPrint) = False Then
            Exit Sub
        End If

        '印刷処理
        ctlToolBar.Enabled = False

        Try
            itxPrint = New ClsITA052(ITZ99Z, ITA099)

            itxPrint.dsTemp = dsPrint

            ' If printing fails, the print object is disposed and the slip header is not updated.
            If itxPrint.PrintReport = False Then
                itxPrint.Dispose()

                Exit Sub
            End If

            ' The header update runs only after a successful print; if it fails, message 91 is
            ' shown.
            If LPblnUpdDSH() = False Then
                '印刷終了フラグONに失敗した場合
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票発行日時の更新に失敗しました。", Me.Text)

                itxPrint.Dispose()

                Exit Sub
            End If

            itxPrint.Dispose()

        Catch ex As Exception
            ' Exceptions are logged with the form caption and method name and are not rethrown;
            ' the print object is disposed if it was created, and Finally re-enables the toolbar
            ' on every exit path, including Exit Sub.
            ITZ99Z.WriteLog(Me.Text, "LPsubPrint", ex.Message)
            If itxPrint IsNot Nothing Then itxPrint.Dispose()
        Finally
            ctlToolBar.Enabled = True
        End Try

    End Sub
#End Region

#End Region '封印変数

End Class
