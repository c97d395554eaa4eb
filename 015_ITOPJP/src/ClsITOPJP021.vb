''' <summary>
''' A billing-data creation screen that copies sales transaction headers (ITTKSH) and details
''' (ITTKSM) for the current chain and vendor codes into the billing tables ITTSKH and ITTSKM for a
''' chosen year and month, then recomputes per-billing-month totals. The Make button drives a fixed
''' sequence: validate the input, confirm, CreateDS loads both source tables into DataSets, CheckCNT
''' rejects an empty header set, and AddDB inserts or updates each header with its details. AddDB
''' and CheckDB also collect the billing months of rows that already existed in Array_UpSkyDT and
''' UpCnt. Update_Kakutei_SumSkyDB then refreshes totals for headers flagged with SKY_FLG 2 in those
''' months, and Update_SumSkyDB refreshes totals for all other headers. Reads go through ITZ99Z and
''' writes through ITO99Z, and the fields carry state from one step to the next, so the steps must
''' run in this order.
''' </summary>
Public Class ClsITOPJP021

#Region "定数"
    ''' <summary>
    ''' Module name passed to GetConfFile in OnLoad. It is also used as the key of the configuration
    ''' table that SetFrmProp applies to this form.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ITOPJP02"
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITOPJP098 As ClsITOPJP098
    Private ITO99Z As ITOP.ClsITO99Z
    ''' <summary>
    ''' Header rows for the selected month. CreateDS fills this on each Make click, and CheckCNT and
    ''' AddDB read it afterwards.
    ''' </summary>
    Private dsTempH As DataSet
    ''' <summary>
    ''' All undeleted detail rows for the chain and vendor, with no date filter. AddDB matches them
    ''' to each header in memory through DataTable.Select.
    ''' </summary>
    Private dsTempM As DataSet
    Private Const dsNameH As String = "ITTKSH"
    Private Const dsNameM As String = "ITTKSM"
    ''' <summary>
    ''' Timestamp text written into the ADD_DT, UPD_DT and SKM_DT columns. Only Disp sets it, at
    ''' load and after a rejected input, so it holds the time of the last Disp call rather than the
    ''' time of the Make click.
    ''' </summary>
    Private strNow As String

    Private Sum_SKY_GAK As Double
    Private Sum_SKY_CNT As Double
    ''' <summary>
    ''' Number of header rows found by CheckCNT.
    ''' </summary>
    Private dsTempH_CNT As Double
    ''' <summary>
    ''' Distinct SKH_SKY_DT values that CheckDB read from existing billing headers. UpCnt counts how
    ''' many are filled. AddDB resets both, and Update_Kakutei_SumSkyDB reads them afterwards.
    ''' </summary>
    Private Array_UpSkyDT() As Double
    Private UpCnt As Double

    'データセット変数
    Private Const strAddKbn As Integer = 2
    ''' <summary>
    ''' Two single quotes, used as the replacement when doubling apostrophes in SQL literals. For
    ''' example, AB'C becomes 'AB''C'.
    ''' </summary>
    Private Const strSpace As String = "''"
    ''' <summary>
    ''' Bare SQL NULL keyword. LPstrEditSQL returns it for DBNull values, and the INSERT builders
    ''' use it for date columns that start empty.
    ''' </summary>
    Private Const strNULL As String = "NULL"
    ''' <summary>
    ''' Numeric literal 0, concatenated into SQL for the reset counters and filler columns.
    ''' </summary>
    Private Const strZero As Integer = 0
#End Region

    ''' <summary>
    ''' Standalone constructor. It creates its own ITZ99Z and never receives an ITO99Z.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = New ITZP.ClsITZ99Z
        ITOPJP098 = New ClsITOPJP098

    End Sub
    ''' <summary>
    ''' Constructor for callers that share their ITZ99Z (configuration, session codes, reads) and
    ''' ITO99Z (database reader and Execute) with this screen. The screen keeps references to both
    ''' objects and does not create its own.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPJP098 = New ClsITOPJP098
    End Sub

    ''' <summary>
    ''' Applies the screen settings from the ITOPJP configuration before the first display. If
    ''' GetConfFile fails, neither SetFrmProp nor Disp runs, so the year and month boxes and strNow
    ''' stay unset.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        Call MyBase.OnLoad(e)
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPJP", c_STRMODCONF, c_STRMODCONF) = True Then
            Call ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))
            Call Disp()
        End If

    End Sub

    '-----------------------------------------------------------------------
    '機能：イベント発生（ﾂｰﾙﾊﾞｰの選択で発生するイベント）
    '　　　閉じる（×）ボタンでﾌｫｰﾑを閉じる
    '引数：sender：発生元、e:イベントの詳細（ボタンのID情報）
    '戻値：無し
    '機能説明：閉じる（×）ボタンでﾌｫｰﾑを閉じる
    '-----------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        Dim IntIndex As Integer

        ' The button's position within the toolbar selects the action. Only position 0, the close
        ' button, has a handler.
        IntIndex = ctlToolBar_Exit.Buttons.IndexOf(e.Button)
        Select Case IntIndex

            Case 0
                Me.Close()

        End Select

    End Sub

    ''' <summary>
    ''' Sets strNow and fills the year and month boxes with today's values. btnMake_Click also calls
    ''' it to restore both boxes after a validation failure.
    ''' </summary>
    Private Sub Disp()
        ' A four-character year takes the plain Gregorian format below. A shorter year is
        ' converted through ITZ09B: a yyMMdd string is passed to GetSeireki together with the
        ' first iTeran configuration table, six characters are taken from position 3 of the
        ' result, and EditDateSrash formats them before the time is appended.
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")
        Else
            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        txtYear.Text = Format(System.DateTime.Now, "yyyy")
        ' Drops the leading zero of the month so the box passes CheckInput. For example, "05"
        ' becomes "5", while "11" stays as it is.
        If Mid(Format(System.DateTime.Now, "MM"), 1, 1) = "0" Then
            txtMonth.Text = Mid(Format(System.DateTime.Now, "MM"), 2, 1)
        Else
            txtMonth.Text = Format(System.DateTime.Now, "MM")
        End If

    End Sub

    ''' <summary>
    ''' Runs the whole creation sequence and stops at the first failing step with its own message.
    ''' The steps are not wrapped in one transaction, so a failure part way through leaves earlier
    ''' writes in place.
    ''' </summary>
    Private Sub btnMake_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMake.Click

        If CheckInput(txtYear.Text, "Y") = False Then
            Call Disp()
            Exit Sub
        End If
        If CheckInput(txtMonth.Text, "M") = False Then
            Call Disp()
            Exit Sub
        End If

        If MsgBox("・請求データ作成対象年月度は『" & txtYear.Text & "年" & txtMonth.Text & "月度』で間違いありませんか？" & vbCrLf & _
                  "・送信済請求データは確定済みですか？" & _
                  vbCrLf & vbCrLf & "※送信済請求データの確定を行っていない場合、『" & txtYear.Text & "年" & txtMonth.Text & "月度』" & _
                  "請求データの中に送信済請求データが含まれてしまいます。" & vbCrLf & _
                  "送信済請求データが残っている場合は、必ず請求データ確定画面にて請求データ確定を行ってから請求データ作成を行ってください。" & _
                  vbCrLf & vbCrLf & "上記内容でよろしければ、「はい」ボタンを押してください。請データ求作成処理を開始します。" & vbCrLf & _
                  "請求データ作成を中止する場合は、「いいえ」ボタンを押してください。", _
                  MsgBoxStyle.Question + MsgBoxStyle.YesNo, "請求データ作成確認") <> MsgBoxResult.Yes Then Exit Sub

        ' The source data must be loaded before CheckCNT and AddDB, because both read dsTempH and
        ' dsTempM.
        If CreateDS() = False Then
            MsgBox("データセットが正常に作成されませんでした")
            Exit Sub
        End If

        If CheckCNT() = False Then
            MsgBox("作成対象のデータがありません" & vbCrLf & "請求年月度を確認して下さい")
            Exit Sub
        End If

        If AddDB() = False Then
            MsgBox("請求データが正常に作成されませんでした1")
            Exit Sub
        End If

        ' UpCnt is nonzero only when CheckDB found billing headers that already existed for at
        ' least one source header. Only then are there recorded months whose flagged totals need a
        ' refresh.
        If UpCnt <> 0 Then
            If Update_Kakutei_SumSkyDB() = False Then
                MsgBox("請求データが正常に作成されませんでした2")
                Exit Sub
            End If
        End If

        ' This runs even when there were no existing headers, because every header that AddDB
        ' wrote is recounted here.
        If Update_SumSkyDB() = False Then
            MsgBox("請求データが正常に作成されませんでした3")
            Exit Sub
        End If

        MsgBox(txtYear.Text & "年" & txtMonth.Text & "月度の請求データを作成しました")

    End Sub

    ''' <summary>
    ''' Validates the year or month text. YorM is "Y" or "M". Every character must be a digit. The
    ''' year must be exactly four digits. The month must be 1 to 9, or exactly 10, 11 or 12. For
    ''' example, "0" and "05" are rejected, while "5" passes. Any other YorM value is accepted once
    ''' the digit check passes.
    ''' </summary>
    Private Function CheckInput(ByVal InTxt As String, ByVal YorM As String) As Boolean
        Dim i As Double
        Dim Cn As Double

        Cn = InTxt.Length

        If Cn = 0 Then
            MsgBox("請求年月度を入力して下さい")
            Return False
        End If

        ' Mid is 1-based, so i runs from 1 to the length. Any non-digit character, such as a sign,
        ' space or full-width digit, fails the Like test.
        For i = 1 To Cn
            If Mid(InTxt, i, 1) Like "[0-9]" = False Then
                MsgBox("数字を入力して下さい")
                Return False
            End If
        Next

        If YorM = "Y" Then
            If Cn = 4 Then

            Else
                MsgBox("請求年度は西暦４桁で入力して下さい")
                Return False
            End If
        ElseIf YorM = "M" Then
            If Cn = 1 Then
                If InTxt Like "[1-9]" Then

                Else
                    MsgBox("請求月度は１～１２月で入力して下さい")
                    Return False
                End If
            ElseIf Cn = 2 Then
                If InTxt = "10" Or InTxt = "11" Or InTxt = "12" Then

                Else
                    MsgBox("請求月度は１～１２月で入力して下さい")
                    Return False
                End If
            ElseIf Cn > 2 Then
                MsgBox("請求月度は２桁以内で入力して下さい")
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Counts the header rows in dsTempH and stores the count in dsTempH_CNT. It returns False when
    ''' there are none, so the caller stops before any writes.
    ''' </summary>
    Private Function CheckCNT() As Boolean

        Dim r() As DataRow

        r = dsTempH.Tables(dsNameH).Select
        dsTempH_CNT = r.Length
        If r.Length = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Loads the source headers and details for the session's chain and vendor codes into fresh
    ''' DataSets. Any exception is shown in a message box and reported as False.
    ''' </summary>
    Private Function CreateDS() As Boolean
        Dim SEL_SQL As String
        Dim SkyDate As Integer

        ' Edit_SkyDate returns the year and month as text, and concatenating "31" makes an
        ' eight-digit cut-off. For example, 2024 and 5 give "202405" & 31 = 20240531. The Integer
        ' conversion then allows every KSH_JUR_DT up to the end of that month, and earlier ones as
        ' well.
        SkyDate = Edit_SkyDate & 31

        Try
            '売上取引ヘッダテーブル取得(作成対象全件)
            dsTempH = Nothing : dsTempH = New DataSet
            SEL_SQL = "  SELECT * FROM ITTKSH " & vbCrLf
            ' Apostrophes in the session codes are doubled before they are quoted, so the literal
            ' stays one string.
            SEL_SQL = SEL_SQL & " WHERE ITTKSH.KSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", strSpace) & "'" & vbCrLf
            SEL_SQL = SEL_SQL & " AND   ITTKSH.KSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", strSpace) & "'" & vbCrLf
            SEL_SQL = SEL_SQL & " AND   ITTKSH.KSH_DEL_F = 0" & vbCrLf
            ' Headers whose KSH_FIL_NUM1 equals strAddKbn (2) are excluded here. AddDB checks the
            ' same condition again.
            SEL_SQL = SEL_SQL & " AND   ITTKSH.KSH_FIL_NUM1 <> " & strAddKbn & vbCrLf   '対象外の物
            SEL_SQL = SEL_SQL & " AND   ITTKSH.KSH_JUR_DT <= " & SkyDate & vbCrLf
            SEL_SQL = SEL_SQL & " ORDER BY KSH_SYA_CD" & vbCrLf
            SEL_SQL = SEL_SQL & "         ,KSH_MSE_CD" & vbCrLf
            SEL_SQL = SEL_SQL & "         ,KSH_TRI_CD" & vbCrLf
            SEL_SQL = SEL_SQL & "         ,KSH_DEN_NO" & vbCrLf

            Call ITZ99Z.p_ITZ09D.OpenDataSet(dsTempH, dsNameH, SEL_SQL)

            '売上取引明細テーブル取得
            dsTempM = Nothing : dsTempM = New DataSet
            ' Details are not limited by date. AddDB selects the rows of each header from this
            ' full set, by key, in memory.
            SEL_SQL = "  SELECT * FROM ITTKSM " & vbCrLf
            SEL_SQL = SEL_SQL & " WHERE ITTKSM.KSM_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", strSpace) & "'" & vbCrLf
            SEL_SQL = SEL_SQL & " AND   ITTKSM.KSM_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", strSpace) & "'" & vbCrLf
            SEL_SQL = SEL_SQL & " AND   ITTKSM.KSM_DEL_F = 0" & vbCrLf
            SEL_SQL = SEL_SQL & " ORDER BY KSM_SYA_CD" & vbCrLf
            SEL_SQL = SEL_SQL & "         ,KSM_MSE_CD" & vbCrLf
            SEL_SQL = SEL_SQL & "         ,KSM_TRI_CD" & vbCrLf
            SEL_SQL = SEL_SQL & "         ,KSM_DEN_NO" & vbCrLf
            SEL_SQL = SEL_SQL & "         ,KSM_GYO_NO" & vbCrLf

            Call ITZ99Z.p_ITZ09D.OpenDataSet(dsTempM, dsNameM, SEL_SQL)

            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies each eligible header to ITTSKH and its details to ITTSKM. For each header, CheckDB
    ''' decides between INSERT ("0") and UPDATE ("1"), then each detail statement is executed, and
    ''' finally the header statement is executed with the summed detail amount. It returns False on
    ''' the first failed Execute or on a CheckDB error. Statements already executed stay in place.
    ''' </summary>
    Private Function AddDB() As Boolean
        Dim drMsG() As DataRow
        Dim drH() As DataRow
        Dim SqlMsg As String
        Dim i As Integer
        Dim Y As Integer
        Dim TranCode As String
        Dim Sum_DenGak As Double = 0


        ' Clears the list of existing billing months before CheckDB adds to it. ReDim with UpCnt +
        ' 1 = 1 allocates indices 0 and 1, so one spare slot is always ready for the next entry.
        UpCnt = 0
        ReDim Array_UpSkyDT(UpCnt + 1)
        Try

            drH = dsTempH.Tables(dsNameH).Select

            For i = 0 To drH.GetUpperBound(0)
                If drH(i)("KSH_FIL_NUM1") <> strAddKbn Then

                    ' Queried once per header. The result applies to the header and to every one
                    ' of its details, because existence is judged only on the ITTSKH key.
                    TranCode = CheckDB(drH(i)("KSH_SYA_CD"), drH(i)("KSH_BST_CD"), drH(i)("KSH_MSE_CD"), drH(i)("KSH_SEI_CD"), _
                                       drH(i)("KSH_TRI_CD"), drH(i)("KSH_NOU_DT"), drH(i)("KSH_DEN_NO"), drH(i)("KSH_REN_NO"))


                    If TranCode = "FALSE" Then
                        'DBエラー
                        Return False

                    End If

                    ' Filter for DataTable.Select that uses the header's eight key values. Text
                    ' keys are quoted with doubled apostrophes. The date is left as a number, and
                    ' a DBNull key value becomes NULL.
                    SqlMsg = "      KSM_TRI_CD = " & LPstrEditSQL(drH(i)("KSH_TRI_CD"), True) & _
                         " AND KSM_MSE_CD = " & LPstrEditSQL(drH(i)("KSH_MSE_CD"), True) & _
                         " AND KSM_SYA_CD = " & LPstrEditSQL(drH(i)("KSH_SYA_CD"), True) & _
                         " AND KSM_BST_CD = " & LPstrEditSQL(drH(i)("KSH_BST_CD"), True) & _
                         " AND KSM_REN_NO = " & LPstrEditSQL(drH(i)("KSH_REN_NO"), True) & _
                         " AND KSM_DEN_NO = " & LPstrEditSQL(drH(i)("KSH_DEN_NO"), True) & _
                         " AND KSM_NOU_DT = " & LPstrEditSQL(drH(i)("KSH_NOU_DT"), False) & _
                         " AND KSM_SEI_CD = " & LPstrEditSQL(drH(i)("KSH_SEI_CD"), True)

                    ' The matching details are sorted by KSM_GYO_NO. This ordering makes drMsG(0)
                    ' the lowest line, which supplies the tax fields for the header.
                    drMsG = dsTempM.Tables(dsNameM).Select(SqlMsg, "KSM_GYO_NO")

                    ' A header with no details writes nothing, not even its header row. Sum_DenGak
                    ' is still 0 at this point, so the next header starts clean.
                    If drMsG.Length = 0 Then
                        '明細が存在しない場合
                        Continue For
                    End If

                    For Y = 0 To drMsG.GetUpperBound(0)

                        If TranCode = "0" Then      'データが存在しない場合
                            SqlMsg = strSQLInsM(drH(i), drMsG(Y))
                        ElseIf TranCode = "1" Then    '修正・削除が存在する場合
                            SqlMsg = strSQLUpdM(drH(i), drMsG(Y))
                        Else
                            'DBエラー
                            Return False
                        End If

                        If ITO99Z.p_ITZ09D.Execute(SqlMsg) = False Then '失敗した場合
                            Return False
                        End If

                        ' Fix truncates toward zero before adding. For example, amounts 100.9 and
                        ' 50.2 add 100 + 50 = 150 to the header's SKH_DEN_GAK.
                        Sum_DenGak = Sum_DenGak + Fix(drMsG(Y)("KSM_FIL_NUM5"))

                    Next

                    ' The header is written after all of its details, so it can carry the finished
                    ' amount total.
                    If TranCode = "0" Then      'データが存在しない場合
                        SqlMsg = strSQLInsH(drH(i), Sum_DenGak, drMsG(0))
                    ElseIf TranCode = "1" Then    '修正・削除が存在する場合
                        SqlMsg = strSQLUpdH(drH(i), Sum_DenGak, drMsG(0))
                    Else
                        'DBエラー
                        Return False
                    End If

                    If ITO99Z.p_ITZ09D.Execute(SqlMsg) = False Then '失敗した場合
                        Return False
                    End If

                    ' Resets the running total so it does not carry over into the next header.
                    Sum_DenGak = 0

                ElseIf drH(i)("KSH_FIL_NUM1") = strAddKbn Then

                    '事後
                    Continue For

                Else

                    '対象外

                End If

            Next
            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reports whether ITTSKH already holds a header with these eight key values: "1" if at least
    ''' one row is read, "0" if none, and "FALSE" if an exception occurs. As a side effect, it
    ''' appends each SKH_SKY_DT it reads to Array_UpSkyDT unless that value is already recorded
    ''' there.
    ''' </summary>
    Private Function CheckDB(ByVal SYA_CD As String, ByVal BST_CD As String, ByVal MSE_CD As String, ByVal SEI_CD As String, _
                               ByVal TRI_CD As String, ByVal NOU_DT As Integer, ByVal DEN_NO As String, ByVal REN_NO As String) As String

        Dim SQLtxt As String
        Dim CMN_STR As String = vbCrLf
        Dim i As Double = 0
        Dim TranCode As String = ""
        Dim AddKbn As Double = 0

        SQLtxt = ""
        '売上仕訳データを取得するSQL作成
        SQLtxt = "      SELECT DISTINCT SKH_SKY_DT FROM ITTSKH"              '取引データを検索するためのSelect文

        '条件式
        SQLtxt = SQLtxt & CMN_STR & " WHERE SKH_SYA_CD = '" & Replace(SYA_CD, "'", strSpace) & "'"
        SQLtxt = SQLtxt & CMN_STR & " AND   SKH_BST_CD = '" & Replace(BST_CD, "'", strSpace) & "'"
        SQLtxt = SQLtxt & CMN_STR & " AND   SKH_MSE_CD = '" & Replace(MSE_CD, "'", strSpace) & "'"
        SQLtxt = SQLtxt & CMN_STR & " AND   SKH_SEI_CD = '" & Replace(SEI_CD, "'", strSpace) & "'"
        SQLtxt = SQLtxt & CMN_STR & " AND   SKH_TRI_CD = '" & Replace(TRI_CD, "'", strSpace) & "'"
        ' The delivery date is compared as a number, so it is appended without quotes.
        SQLtxt = SQLtxt & CMN_STR & " AND   SKH_NOU_DT =  " & NOU_DT
        SQLtxt = SQLtxt & CMN_STR & " AND   SKH_DEN_NO = '" & Replace(DEN_NO, "'", strSpace) & "'"
        SQLtxt = SQLtxt & CMN_STR & " AND   SKH_REN_NO = '" & Replace(REN_NO, "'", strSpace) & "'"

        Try
            With ITO99Z.p_ITZ09D
                If .OpenReader(.p_oleRdr, SQLtxt) Then
                    Do While .p_oleRdr.Read()

                        ' Linear scan of the months recorded so far. A match jumps past the
                        ' append, which keeps Array_UpSkyDT free of duplicates across all headers.
                        For Y As Double = 0 To UpCnt - 1
                            If Array_UpSkyDT(Y) = .GetDouble(.p_oleRdr, "SKH_SKY_DT") Then
                                GoTo SKIP
                            End If
                        Next

                        ' Stores the value in the spare slot, then grows the array by one while
                        ' keeping its contents. This restores a spare slot at index UpCnt + 1 for
                        ' the next append.
                        Array_UpSkyDT(UpCnt) = .GetDouble(.p_oleRdr, "SKH_SKY_DT")
                        UpCnt += 1
                        ReDim Preserve Array_UpSkyDT(UpCnt + 1)

SKIP:
                        ' Any row read, whether new or already recorded, marks the key as
                        ' existing.
                        AddKbn = 1

                    Loop
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Else
                    ' Closed on both branches so that the shared reader on ITO99Z is released
                    ' before the next query reuses it.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If

            End With

            If AddKbn = 0 Then
                TranCode = "0"
            Else
                TranCode = "1"
            End If

            Return TranCode

        Catch ex As Exception
            MsgBox(ex.ToString)
            TranCode = "FALSE"
            Return TranCode
        End Try
    End Function

    ''' <summary>
    ''' Builds an UPDATE of one ITTSKM row from a source detail row. The row is matched on the nine
    ''' key values, and its key, quantities, prices and codes are overwritten. The filler columns
    ''' are blanked, ADD_KBN is set to 2, and UPD_DT is set to strNow. The drH parameter is not
    ''' read.
    ''' </summary>
    Private Function strSQLUpdM(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
        Dim strSQL As String
        Dim CMN_STR As String = vbCrLf
        Dim SkyDate As Integer = 0
        Dim ShoCD As String = ""
        Dim Irisu As Double = 0

        SkyDate = Edit_SkyDate()
        ' Appends the computed check digit to the product code. The result is written into the SQL
        ' without quotes.
        ShoCD = EDIT_ShoCD(drUpdated("KSM_SHO_CD"))

        '画面表示用
        If drUpdated("KSM_IRISU") = 0 Then
            Irisu = 0
        Else
            Irisu = Fix(drUpdated("KSM_FIL_NUM3") / drUpdated("KSM_IRISU"))
        End If

        strSQL = ""
        '売上仕訳データを更新する文書作成
        strSQL = "UPDATE ITTSKM" & " SET "
        strSQL = strSQL & CMN_STR & " SKM_SYA_CD = " & LPstrEditSQL(drUpdated("KSM_SYA_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKM_BST_CD = " & LPstrEditSQL(drUpdated("KSM_BST_CD"), True)                 '部門コード
        strSQL = strSQL & CMN_STR & ",SKM_MSE_CD = " & LPstrEditSQL(drUpdated("KSM_MSE_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKM_SEI_CD = " & LPstrEditSQL(drUpdated("KSM_SEI_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKM_TRI_CD = " & LPstrEditSQL(drUpdated("KSM_TRI_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKM_NOU_DT = " & LPstrEditSQL(drUpdated("KSM_NOU_DT"), False)
        strSQL = strSQL & CMN_STR & ",SKM_DEN_NO = " & LPstrEditSQL(drUpdated("KSM_DEN_NO"), True)
        strSQL = strSQL & CMN_STR & ",SKM_REN_NO = " & LPstrEditSQL(drUpdated("KSM_REN_NO"), True)
        strSQL = strSQL & CMN_STR & ",SKM_GYO_NO = " & LPstrEditSQL(drUpdated("KSM_GYO_NO"), False)
        strSQL = strSQL & CMN_STR & ",SKM_CMH_NO = " & strZero
        strSQL = strSQL & CMN_STR & ",SKM_TNH_DT = " & LPstrEditSQL(drUpdated("KSM_FIL_NUM2"), False)
        strSQL = strSQL & CMN_STR & ",SKM_SKY_DT = " & SkyDate
        strSQL = strSQL & CMN_STR & ",SKM_JAN_CD = " & LPstrEditSQL(drUpdated("KSM_JAN_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKM_SHO_CD = " & ShoCD
        strSQL = strSQL & CMN_STR & ",SKM_SHO_KANA = " & LPstrEditSQL(drUpdated("KSM_SHO_KANA"), True)
        ' LPstrEditSQL returns the number as text, and Fix truncates it. For example, "1234.6"
        ' becomes 1234.
        strSQL = strSQL & CMN_STR & ",SKM_SKY_GAK = " & Fix(LPstrEditSQL(drUpdated("KSM_FIL_NUM5"), False))
        strSQL = strSQL & CMN_STR & ",SKM_SKY_SU = " & LPstrEditSQL(drUpdated("KSM_FIL_NUM3"), False)
        strSQL = strSQL & CMN_STR & ",SKM_SKY_TAN = " & LPstrEditSQL(drUpdated("KSM_FIL_NUM4"), False)
        strSQL = strSQL & CMN_STR & ",SKM_IRISU = " & LPstrEditSQL(drUpdated("KSM_IRISU"), False)
        strSQL = strSQL & CMN_STR & ",SKM_HTN_SU = " & Irisu
        strSQL = strSQL & CMN_STR & ",SKM_HTN_KBN = " & LPstrEditSQL(drUpdated("KSM_HTN_KBN"), True)
        strSQL = strSQL & CMN_STR & ",SKM_BIKO = ''"
        strSQL = strSQL & CMN_STR & ",SKM_FIL_CHR1 = ''"
        strSQL = strSQL & CMN_STR & ",SKM_FIL_CHR2 = ''"
        strSQL = strSQL & CMN_STR & ",SKM_FIL_CHR3 = ''"
        strSQL = strSQL & CMN_STR & ",SKM_FIL_CHR4 = ''"
        strSQL = strSQL & CMN_STR & ",SKM_FIL_CHR5 = ''"
        strSQL = strSQL & CMN_STR & ",SKM_FIL_NUM1 = " & strZero
        strSQL = strSQL & CMN_STR & ",SKM_FIL_NUM2 = " & strZero
        strSQL = strSQL & CMN_STR & ",SKM_FIL_NUM3 = " & strZero
        strSQL = strSQL & CMN_STR & ",SKM_FIL_NUM4 = " & strZero
        strSQL = strSQL & CMN_STR & ",SKM_FIL_NUM5 = " & strZero
        strSQL = strSQL & CMN_STR & ",SKM_ADD_KBN = " & strAddKbn
        strSQL = strSQL & CMN_STR & ",SKM_UPD_KBN = ''"
        strSQL = strSQL & CMN_STR & ",SKM_UPD_DT =  '" & strNow & "'"
        strSQL = strSQL & CMN_STR & ",SKM_DEL_F = " & strZero

        'Where条件指定
        strSQL = strSQL & CMN_STR & " WHERE SKM_SYA_CD   = " & LPstrEditSQL(drUpdated("KSM_SYA_CD"), True)
        strSQL = strSQL & CMN_STR & " AND   SKM_BST_CD   = " & LPstrEditSQL(drUpdated("KSM_BST_CD"), True)
        strSQL = strSQL & CMN_STR & " AND   SKM_MSE_CD   = " & LPstrEditSQL(drUpdated("KSM_MSE_CD"), True)
        strSQL = strSQL & CMN_STR & " AND   SKM_TRI_CD   = " & LPstrEditSQL(drUpdated("KSM_TRI_CD"), True)
        strSQL = strSQL & CMN_STR & " AND   SKM_SEI_CD   = " & LPstrEditSQL(drUpdated("KSM_SEI_CD"), True)
        strSQL = strSQL & CMN_STR & " AND   SKM_NOU_DT   = " & LPstrEditSQL(drUpdated("KSM_NOU_DT"), False)
        strSQL = strSQL & CMN_STR & " AND   SKM_DEN_NO   = " & LPstrEditSQL(drUpdated("KSM_DEN_NO"), True)
        strSQL = strSQL & CMN_STR & " AND   SKM_REN_NO   = " & LPstrEditSQL(drUpdated("KSM_REN_NO"), True)
        strSQL = strSQL & CMN_STR & " AND   SKM_GYO_NO   = " & LPstrEditSQL(drUpdated("KSM_GYO_NO"), False)

        Return strSQL

    End Function

    ''' <summary>
    ''' Builds an UPDATE of one ITTSKH row for the header key. It rewrites the descriptive columns,
    ''' puts Sum_DenGak in SKH_DEN_GAK, resets SKH_SKY_CNT, SKH_SKY_GAK and SKH_SKY_FLG to 0, stamps
    ''' SKM_DT and UPD_DT, and clears the SKS, SKK and SKL dates. drM supplies the tax fields.
    ''' </summary>
    Private Function strSQLUpdH(ByRef drUpdated As DataRow, ByVal Sum_DenGak As Double, ByVal drM As DataRow) As String
        Dim strSQL As String
        Dim CMN_STR As String = vbCrLf
        Dim SkyDate As Integer = 0

        SkyDate = Edit_SkyDate()


        strSQL = ""
        '売上仕訳データを更新する文書作成
        strSQL = "UPDATE ITTSKH" & " SET "
        strSQL = strSQL & CMN_STR & " SKH_SYA_CD = " & LPstrEditSQL(drUpdated("KSH_SYA_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKH_BST_CD = " & LPstrEditSQL(drUpdated("KSH_BST_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKH_MSE_CD = " & LPstrEditSQL(drUpdated("KSH_MSE_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKH_SEI_CD = " & LPstrEditSQL(drUpdated("KSH_SEI_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKH_TRI_CD = " & LPstrEditSQL(drUpdated("KSH_TRI_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKH_NOU_DT = " & LPstrEditSQL(drUpdated("KSH_NOU_DT"), False)
        strSQL = strSQL & CMN_STR & ",SKH_DEN_NO = " & LPstrEditSQL(drUpdated("KSH_DEN_NO"), True)
        strSQL = strSQL & CMN_STR & ",SKH_REN_NO = " & LPstrEditSQL(drUpdated("KSH_REN_NO"), True)
        strSQL = strSQL & CMN_STR & ",SKH_CMH_NO = " & strZero
        strSQL = strSQL & CMN_STR & ",SKH_SHU_CD = 80"
        strSQL = strSQL & CMN_STR & ",SKH_CD_KBN = 1"
        strSQL = strSQL & CMN_STR & ",SKH_HSI_CD = " & LPstrEditSQL(drUpdated("KSH_HSI_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKH_TRI_NM = " & LPstrEditSQL(drUpdated("KSH_JKN_KANA"), True)
        strSQL = strSQL & CMN_STR & ",SKH_SEI_NM = " & LPstrEditSQL(drUpdated("KSH_SEI_KANA"), True)
        strSQL = strSQL & CMN_STR & ",SKH_MSE_NM = " & LPstrEditSQL(drUpdated("KSH_MSE_KANA"), True)
        strSQL = strSQL & CMN_STR & ",SKH_SKY_DT = " & SkyDate
        strSQL = strSQL & CMN_STR & ",SKH_TNH_DT = " & LPstrEditSQL(drUpdated("KSH_FIL_NUM2"), False)
        ' The totals start at 0 here. Update_SumSkyDB or Update_Kakutei_SumSkyDB fills them in
        ' after all rows are written.
        strSQL = strSQL & CMN_STR & ",SKH_SKY_CNT = " & strZero
        strSQL = strSQL & CMN_STR & ",SKH_SKY_GAK = " & strZero
        strSQL = strSQL & CMN_STR & ",SKH_DEN_GAK = " & Sum_DenGak
        strSQL = strSQL & CMN_STR & ",SKH_ROT_KBN = " & LPstrEditSQL(drUpdated("KSH_ROT_KBN"), True)
        strSQL = strSQL & CMN_STR & ",SKH_NTS_CD = " & LPstrEditSQL(drUpdated("KSH_NTS_CD"), True)
        strSQL = strSQL & CMN_STR & ",SKH_SKY_FLG = " & strZero
        strSQL = strSQL & CMN_STR & ",SKH_BIKO = ''"

        ' This is a string comparison. For eight-digit yyyymmdd values it matches date order, so
        ' deliveries on or after 20191001 take KSM_ZEI_KBN from the first detail line, and earlier
        ' deliveries keep the column blank.
        If drUpdated("KSH_NOU_DT").ToString >= "20191001" Then
            strSQL = strSQL & CMN_STR & ",SKH_FIL_CHR1 = " & LPstrEditSQL(drM("KSM_ZEI_KBN"), True)       '20191001の消費増税にできる項目
        Else
            strSQL = strSQL & CMN_STR & ",SKH_FIL_CHR1 = ''"        '消費税10%対応では使用しなかったので、その項目も空欄にして2019年以前のままとする
        End If
        strSQL = strSQL & CMN_STR & ",SKH_FIL_CHR2 = ''"
        strSQL = strSQL & CMN_STR & ",SKH_FIL_CHR3 = ''"
        strSQL = strSQL & CMN_STR & ",SKH_FIL_CHR4 = ''"
        strSQL = strSQL & CMN_STR & ",SKH_FIL_CHR5 = ''"

        ' Uses the same date test as SKH_FIL_CHR1. It selects either the first detail line's
        ' KSM_ZEI_RIT or 0.
        If drUpdated("KSH_NOU_DT").ToString >= "20191001" Then
            strSQL = strSQL & CMN_STR & ",SKH_FIL_NUM1 = " & LPstrEditSQL(drM("KSM_ZEI_RIT"), False)       '20191001の消費増税にできる項目
        Else
            strSQL = strSQL & CMN_STR & ",SKH_FIL_NUM1 = " & strZero        '消費税10%対応では使用しなかったので、その項目も空欄にして2019年以前のままとする
        End If

        strSQL = strSQL & CMN_STR & ",SKH_FIL_NUM2 = " & strZero
        strSQL = strSQL & CMN_STR & ",SKH_FIL_NUM3 = " & strZero
        strSQL = strSQL & CMN_STR & ",SKH_FIL_NUM4 = " & strZero
        strSQL = strSQL & CMN_STR & ",SKH_FIL_NUM5 = " & strZero
        strSQL = strSQL & CMN_STR & ",SKH_SKM_DT = '" & strNow & "'"
        strSQL = strSQL & CMN_STR & ",SKH_SKS_DT = NULL"
        strSQL = strSQL & CMN_STR & ",SKH_SKK_DT = NULL"
        strSQL = strSQL & CMN_STR & ",SKH_SKL_DT = NULL"
        strSQL = strSQL & CMN_STR & ",SKH_ADD_KBN = " & strAddKbn
        strSQL = strSQL & CMN_STR & ",SKH_UPD_KBN = ''"
        strSQL = strSQL & CMN_STR & ",SKH_UPD_DT = '" & strNow & "'"
        strSQL = strSQL & CMN_STR & ",SKH_DEL_F = " & strZero

        '↑UPDATE分

        'Where条件指定
        strSQL = strSQL & CMN_STR & " WHERE SKH_SYA_CD   = " & LPstrEditSQL(drUpdated("KSH_SYA_CD"), True)
        strSQL = strSQL & CMN_STR & " AND   SKH_BST_CD   = " & LPstrEditSQL(drUpdated("KSH_BST_CD"), True)
        strSQL = strSQL & CMN_STR & " AND   SKH_MSE_CD   = " & LPstrEditSQL(drUpdated("KSH_MSE_CD"), True)
        strSQL = strSQL & CMN_STR & " AND   SKH_TRI_CD   = " & LPstrEditSQL(drUpdated("KSH_TRI_CD"), True)
        strSQL = strSQL & CMN_STR & " AND   SKH_SEI_CD   = " & LPstrEditSQL(drUpdated("KSH_SEI_CD"), True)
        strSQL = strSQL & CMN_STR & " AND   SKH_NOU_DT   = " & LPstrEditSQL(drUpdated("KSH_NOU_DT"), False)
        strSQL = strSQL & CMN_STR & " AND   SKH_DEN_NO   = " & LPstrEditSQL(drUpdated("KSH_DEN_NO"), True)
        strSQL = strSQL & CMN_STR & " AND   SKH_REN_NO   = " & LPstrEditSQL(drUpdated("KSH_REN_NO"), True)

        Return strSQL

    End Function

    ''' <summary>
    ''' Builds an INSERT of one ITTSKM row with the same values as strSQLUpdM, plus ADD_DT = strNow
    ''' and UPD_DT = NULL. The column list and the VALUES list must stay in the same order and have
    ''' the same count. The drH parameter is not read.
    ''' </summary>
    Private Function strSQLInsM(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
        Dim strSQL As String
        Dim CMN_STR As String = vbCrLf
        Dim SkyDate As Integer = 0
        Dim ShoCD As String = ""
        Dim Irisu As Double = 0


        SkyDate = Edit_SkyDate()
        ShoCD = EDIT_ShoCD(drUpdated("KSM_SHO_CD"))

        '画面表示用
        If drUpdated("KSM_IRISU") = 0 Then
            Irisu = 0
        Else
            Irisu = Fix(drUpdated("KSM_FIL_NUM3") / drUpdated("KSM_IRISU"))
        End If

        strSQL = ""
        '売上仕訳データを追加する文書作成
        strSQL = "INSERT INTO ITTSKM ("
        strSQL = strSQL & CMN_STR & "SKM_SYA_CD, "
        strSQL = strSQL & CMN_STR & "SKM_BST_CD, "
        strSQL = strSQL & CMN_STR & "SKM_MSE_CD, "
        strSQL = strSQL & CMN_STR & "SKM_SEI_CD, "
        strSQL = strSQL & CMN_STR & "SKM_TRI_CD, "
        strSQL = strSQL & CMN_STR & "SKM_NOU_DT, "
        strSQL = strSQL & CMN_STR & "SKM_DEN_NO, "
        strSQL = strSQL & CMN_STR & "SKM_REN_NO, "
        strSQL = strSQL & CMN_STR & "SKM_GYO_NO, "
        strSQL = strSQL & CMN_STR & "SKM_CMH_NO, "
        strSQL = strSQL & CMN_STR & "SKM_TNH_DT, "
        strSQL = strSQL & CMN_STR & "SKM_SKY_DT, "
        strSQL = strSQL & CMN_STR & "SKM_JAN_CD, "
        strSQL = strSQL & CMN_STR & "SKM_SHO_CD, "
        strSQL = strSQL & CMN_STR & "SKM_SHO_KANA, "
        strSQL = strSQL & CMN_STR & "SKM_SKY_GAK, "
        strSQL = strSQL & CMN_STR & "SKM_SKY_SU, "
        strSQL = strSQL & CMN_STR & "SKM_SKY_TAN, "
        strSQL = strSQL & CMN_STR & "SKM_IRISU, "
        strSQL = strSQL & CMN_STR & "SKM_HTN_SU, "
        strSQL = strSQL & CMN_STR & "SKM_HTN_KBN, "
        strSQL = strSQL & CMN_STR & "SKM_BIKO, "
        strSQL = strSQL & CMN_STR & "SKM_FIL_CHR1, "
        strSQL = strSQL & CMN_STR & "SKM_FIL_CHR2, "
        strSQL = strSQL & CMN_STR & "SKM_FIL_CHR3, "
        strSQL = strSQL & CMN_STR & "SKM_FIL_CHR4, "
        strSQL = strSQL & CMN_STR & "SKM_FIL_CHR5, "
        strSQL = strSQL & CMN_STR & "SKM_FIL_NUM1, "
        strSQL = strSQL & CMN_STR & "SKM_FIL_NUM2, "
        strSQL = strSQL & CMN_STR & "SKM_FIL_NUM3, "
        strSQL = strSQL & CMN_STR & "SKM_FIL_NUM4, "
        strSQL = strSQL & CMN_STR & "SKM_FIL_NUM5, "
        strSQL = strSQL & CMN_STR & "SKM_ADD_KBN, "
        strSQL = strSQL & CMN_STR & "SKM_ADD_DT, "
        strSQL = strSQL & CMN_STR & "SKM_UPD_KBN, "
        strSQL = strSQL & CMN_STR & "SKM_UPD_DT, "
        strSQL = strSQL & CMN_STR & "SKM_DEL_F "
        ' Each value below lines up by position with a column name above. Adding or removing a
        ' column means editing both lists at the same position.
        strSQL = strSQL & CMN_STR & ") VALUES ("
        strSQL = strSQL & CMN_STR & "  " & LPstrEditSQL(drUpdated("KSM_SYA_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_BST_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_MSE_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_SEI_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_TRI_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_NOU_DT"), False)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_DEN_NO"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_REN_NO"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_GYO_NO"), False)
        strSQL = strSQL & CMN_STR & ", " & strZero                               '新しい証憑番号
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_FIL_NUM2"), False)
        strSQL = strSQL & CMN_STR & ", " & SkyDate
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_JAN_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & ShoCD
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_SHO_KANA"), True)
        strSQL = strSQL & CMN_STR & ", " & Fix(LPstrEditSQL(drUpdated("KSM_FIL_NUM5"), False))
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_FIL_NUM3"), False)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_FIL_NUM4"), False)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_IRISU"), False)
        strSQL = strSQL & CMN_STR & ", " & Irisu
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSM_HTN_KBN"), True)
        strSQL = strSQL & CMN_STR & ", ''"
        strSQL = strSQL & CMN_STR & ", ''"
        strSQL = strSQL & CMN_STR & ", ''"
        strSQL = strSQL & CMN_STR & ", ''"
        strSQL = strSQL & CMN_STR & ", ''"
        strSQL = strSQL & CMN_STR & ", ''"
        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ", " & strAddKbn            '追加可・不可区分
        strSQL = strSQL & CMN_STR & ",'" & strNow & "'"             '追加日付
        strSQL = strSQL & CMN_STR & ", ''"                      '更新可・不可区分
        strSQL = strSQL & CMN_STR & ", " & strNULL              '更新日付
        strSQL = strSQL & CMN_STR & ", " & strZero              '削除されたデータか
        strSQL = strSQL & CMN_STR & ") "

        Return strSQL

    End Function

    ''' <summary>
    ''' Builds an INSERT of one ITTSKH row with the same values as strSQLUpdH. ADD_DT is set to
    ''' strNow, and UPD_DT, SKS_DT, SKK_DT and SKL_DT are set to NULL. Column names and values are
    ''' matched by position, so the two lists must change together.
    ''' </summary>
    Private Function strSQLInsH(ByRef drUpdated As DataRow, ByVal Sum_DenGak As Double, ByVal drM As DataRow) As String
        Dim strSQL As String
        Dim CMN_STR As String = vbCrLf
        Dim SkyDate As Integer = 0


        SkyDate = Edit_SkyDate()

        strSQL = ""
        '売上仕訳データを追加する文書作成
        strSQL = "INSERT INTO ITTSKH ("
        strSQL = strSQL & CMN_STR & "SKH_SYA_CD, "
        strSQL = strSQL & CMN_STR & "SKH_BST_CD, "
        strSQL = strSQL & CMN_STR & "SKH_MSE_CD, "
        strSQL = strSQL & CMN_STR & "SKH_SEI_CD, "
        strSQL = strSQL & CMN_STR & "SKH_TRI_CD, "
        strSQL = strSQL & CMN_STR & "SKH_NOU_DT, "
        strSQL = strSQL & CMN_STR & "SKH_DEN_NO, "
        strSQL = strSQL & CMN_STR & "SKH_REN_NO, "
        strSQL = strSQL & CMN_STR & "SKH_CMH_NO, "
        strSQL = strSQL & CMN_STR & "SKH_SHU_CD, "
        strSQL = strSQL & CMN_STR & "SKH_CD_KBN, "
        strSQL = strSQL & CMN_STR & "SKH_HSI_CD, "
        strSQL = strSQL & CMN_STR & "SKH_TRI_NM, "
        strSQL = strSQL & CMN_STR & "SKH_SEI_NM, "
        strSQL = strSQL & CMN_STR & "SKH_MSE_NM, "
        strSQL = strSQL & CMN_STR & "SKH_SKY_DT, "
        strSQL = strSQL & CMN_STR & "SKH_TNH_DT, "
        strSQL = strSQL & CMN_STR & "SKH_SKY_CNT, "
        strSQL = strSQL & CMN_STR & "SKH_SKY_GAK, "
        strSQL = strSQL & CMN_STR & "SKH_DEN_GAK, "
        strSQL = strSQL & CMN_STR & "SKH_ROT_KBN, "
        strSQL = strSQL & CMN_STR & "SKH_NTS_CD, "
        strSQL = strSQL & CMN_STR & "SKH_SKY_FLG, "
        strSQL = strSQL & CMN_STR & "SKH_BIKO, "
        strSQL = strSQL & CMN_STR & "SKH_FIL_CHR1, "
        strSQL = strSQL & CMN_STR & "SKH_FIL_CHR2, "
        strSQL = strSQL & CMN_STR & "SKH_FIL_CHR3, "
        strSQL = strSQL & CMN_STR & "SKH_FIL_CHR4, "
        strSQL = strSQL & CMN_STR & "SKH_FIL_CHR5, "
        strSQL = strSQL & CMN_STR & "SKH_FIL_NUM1, "
        strSQL = strSQL & CMN_STR & "SKH_FIL_NUM2, "
        strSQL = strSQL & CMN_STR & "SKH_FIL_NUM3, "
        strSQL = strSQL & CMN_STR & "SKH_FIL_NUM4, "
        strSQL = strSQL & CMN_STR & "SKH_FIL_NUM5, "
        strSQL = strSQL & CMN_STR & "SKH_SKM_DT, "
        strSQL = strSQL & CMN_STR & "SKH_SKS_DT, "
        strSQL = strSQL & CMN_STR & "SKH_SKK_DT, "
        strSQL = strSQL & CMN_STR & "SKH_SKL_DT, "
        strSQL = strSQL & CMN_STR & "SKH_ADD_KBN, "
        strSQL = strSQL & CMN_STR & "SKH_ADD_DT, "
        strSQL = strSQL & CMN_STR & "SKH_UPD_KBN, "
        strSQL = strSQL & CMN_STR & "SKH_UPD_DT, "
        strSQL = strSQL & CMN_STR & "SKH_DEL_F "
        strSQL = strSQL & CMN_STR & ") VALUES ("
        strSQL = strSQL & CMN_STR & "  " & LPstrEditSQL(drUpdated("KSH_SYA_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_BST_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_MSE_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_SEI_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_TRI_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_NOU_DT"), False)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_DEN_NO"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_REN_NO"), True)
        strSQL = strSQL & CMN_STR & ", " & strZero                          'SKH_CMH_NO新しい証憑番号
        strSQL = strSQL & CMN_STR & ", " & "80"                             'SKH_SHU_CD
        strSQL = strSQL & CMN_STR & ", " & "1"                              'SKH_CD_KBN
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_HSI_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_JKN_KANA"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_SEI_KANA"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_MSE_KANA"), True)
        strSQL = strSQL & CMN_STR & ", " & SkyDate
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_FIL_NUM2"), False)
        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ", " & strZero
        ' Sum of the truncated detail amounts that AddDB accumulated for this header.
        strSQL = strSQL & CMN_STR & ", " & Sum_DenGak
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_ROT_KBN"), True)
        strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drUpdated("KSH_NTS_CD"), True)
        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ", ''"

        ' String comparison on the delivery date. From 20191001 onward, the first detail line's
        ' KSM_ZEI_KBN fills SKH_FIL_CHR1.
        If drUpdated("KSH_NOU_DT").ToString >= "20191001" Then
            strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drM("KSM_ZEI_KBN"), True)       '20191001の消費増税にできる項目
        Else
            strSQL = strSQL & CMN_STR & ", ''"        '消費税10%対応では使用しなかったので、その項目も空欄にして2019年以前のままとする
        End If

        strSQL = strSQL & CMN_STR & ", ''"
        strSQL = strSQL & CMN_STR & ", ''"
        strSQL = strSQL & CMN_STR & ", ''"
        strSQL = strSQL & CMN_STR & ", ''"

        ' Uses the same cut-off for SKH_FIL_NUM1, which takes either KSM_ZEI_RIT or 0.
        If drUpdated("KSH_NOU_DT").ToString >= "20191001" Then
            strSQL = strSQL & CMN_STR & ", " & LPstrEditSQL(drM("KSM_ZEI_RIT"), False)       '20191001の消費増税にできる項目
        Else
            strSQL = strSQL & CMN_STR & ", " & strZero        '消費税10%対応では使用しなかったので、その項目も空欄にして2019年以前のままとする
        End If

        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ", " & strZero
        strSQL = strSQL & CMN_STR & ",'" & strNow & "'"             '売上計上日付
        strSQL = strSQL & CMN_STR & ", " & strNULL                  '売上精算日付
        strSQL = strSQL & CMN_STR & ", " & strNULL                  '売上回収日付
        strSQL = strSQL & CMN_STR & ", " & strNULL                  '売上完了日付
        strSQL = strSQL & CMN_STR & ", " & strAddKbn                '追加可・不可区分
        strSQL = strSQL & CMN_STR & ",'" & strNow & "'"             '追加日付
        strSQL = strSQL & CMN_STR & ", ''"                          '更新可・不可区分
        strSQL = strSQL & CMN_STR & ", " & strNULL                  '更新日付
        strSQL = strSQL & CMN_STR & ", " & strZero                  '削除されたデータか
        strSQL = strSQL & CMN_STR & ") "

        Return strSQL

    End Function

    ''' <summary>
    ''' Builds the billing month as yyyyMM from the input boxes, adding a zero to a one-digit month.
    ''' For example, "2024" and "5" give "202405", and "2024" and "11" give "202411". The callers
    ''' convert this text to Integer.
    ''' </summary>
    Private Function EDIT_SkyDate() As String

        If txtMonth.Text.Length = 1 Then
            EDIT_SkyDate = txtYear.Text & "0" & txtMonth.Text
        Else
            EDIT_SkyDate = txtYear.Text & txtMonth.Text
        End If

    End Function

    ''' <summary>
    ''' Appends a check digit to a string of digits. Weights of 1 and 3 alternate so that the last
    ''' character always gets weight 3. The digit is 10 minus the last decimal digit of the weighted
    ''' sum, and a result of 10 becomes 0. For example, "4901" gives 4×1 + 9×3 + 0×1 + 1×3 = 34, so
    ''' the digit is 10 − 4 = 6 and the result is "49016".
    ''' </summary>
    Private Function EDIT_ShoCD(ByVal SHO_CD As String) As String
        Dim i As Integer
        Dim j As Integer
        Dim Zan As Integer
        Dim CheckDigit As Integer
        Dim RsltCD As Integer

        j = SHO_CD.Length

        ' The starting weight depends on the length so that the rightmost character gets weight 3
        ' in both cases. An even length starts at 1, and an odd length starts at 3.
        If j Mod 2 = 0 Then
            RsltCD = 1
        Else
            RsltCD = 3
        End If

        For i = 1 To j
            ' Each character is converted to a number implicitly, so the code expects digits only.
            ' A non-digit character raises a conversion error.
            Zan = Zan + Mid(SHO_CD, i, 1) * RsltCD

            If RsltCD = 1 Then
                RsltCD = 3
            Else
                RsltCD = 1
            End If

        Next

        ' Subtracting the sum rounded down to a multiple of ten keeps the digit within 1 to 10.
        ' For example, 34 gives 10 − 34 + 30 = 6, and 20 gives 10 − 20 + 20 = 10, which is then
        ' changed to 0.
        If Zan > 10 Then
            CheckDigit = 10 - Zan + (Int(Zan / 10) * 10)
        Else
            CheckDigit = 10 - Zan
        End If

        If CheckDigit = 10 Then
            CheckDigit = 0
        End If

        EDIT_ShoCD = SHO_CD & CheckDigit

    End Function

    '機能　データベースに入れる文字列の編集
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String
        Dim strValue As Object

        If IsDBNull(objCol) Then
            If blnReplace Then
                If blnString Then
                    LPstrEditSQL = "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then
                        LPstrEditSQL = "0"
                    Else
                        LPstrEditSQL = txtDefault
                    End If
                End If
            Else
                LPstrEditSQL = strNULL
            End If
        Else
            ' CStr gives the value's own text form, so numbers are inserted exactly as they
            ' format, for example 12.5 gives 12.5.
            strValue = CStr(objCol)
            If blnString Then
                strValue = Replace(strValue, "'", strSpace)
                LPstrEditSQL = "'" & strValue & "'"
            Else
                LPstrEditSQL = strValue
            End If
        End If
    End Function

    ''' <summary>
    ''' Recomputes the billing totals for every header whose SKY_FLG is not 2. For each SKH_SKY_DT
    ''' it sums SKH_DEN_GAK and counts the joined detail rows, then writes both numbers into
    ''' SKH_SKY_GAK and SKH_SKY_CNT on every such header with that date. Execute results are not
    ''' checked. Only exceptions turn into False.
    ''' </summary>
    Public Function Update_SumSkyDB() As Boolean
        Dim strSQL As String
        Dim StackSkyDT() As Double
        Dim StackSumGak() As Double
        Dim StackSkyCnt() As Double
        Dim StackW As Double = 0
        Dim W As Double = 0

        Try

            '通常の売上取引の金額と日付とってくるだけ
            strSQL = ""
            strSQL = "  SELECT SKH_SKY_DT, SUM(SKH_DEN_GAK) AS SUM_GAK " & vbCrLf
            strSQL = strSQL & " FROM ITTSKH " & vbCrLf
            strSQL = strSQL & " WHERE SKH_DEL_F = 0 " & vbCrLf
            strSQL = strSQL & " AND SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", strSpace) & "'" & vbCrLf
            strSQL = strSQL & " AND SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", strSpace) & "'" & vbCrLf
            strSQL = strSQL & " AND SKH_SKY_FLG <> " & strAddKbn & vbCrLf
            strSQL = strSQL & " GROUP BY SKH_SKY_DT "

            With ITO99Z.p_ITZ09D
                If .OpenReader(.p_oleRdr, strSQL) Then
                    Do While .p_oleRdr.Read()

                        ' The arrays grow by one entry per grouped row, so that index StackW is
                        ' always allocated before it is written.
                        ReDim Preserve StackSkyDT(StackW + 1)
                        ReDim Preserve StackSumGak(StackW + 1)
                        StackSkyDT(StackW) = .GetDouble(.p_oleRdr, "SKH_SKY_DT")
                        StackSumGak(StackW) = .GetDouble(.p_oleRdr, "SUM_GAK")
                        StackW += 1
                    Loop
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Else
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If

            End With

            ' One count slot for each collected month, filled by the query loop below.
            ReDim StackSkyCnt(StackSkyDT.Length)
            For W = 0 To StackSkyDT.Length - 1
                strSQL = ""
                strSQL = " SELECT COUNT(*) AS CNT " & vbCrLf
                ' The LEFT JOIN keeps headers that have no matching details as a single row. As a
                ' result, COUNT(*) counts detail lines, and a header without details counts as 1.
                strSQL = strSQL & "FROM ITTSKH LEFT JOIN ITTSKM ON (" & vbCrLf
                strSQL = strSQL & " ITTSKH.SKH_SYA_CD = ITTSKM.SKM_SYA_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_BST_CD = ITTSKM.SKM_BST_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_MSE_CD = ITTSKM.SKM_MSE_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_SEI_CD = ITTSKM.SKM_SEI_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_TRI_CD = ITTSKM.SKM_TRI_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_NOU_DT = ITTSKM.SKM_NOU_DT) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_DEN_NO = ITTSKM.SKM_DEN_NO) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_REN_NO = ITTSKM.SKM_REN_NO) " & vbCrLf
                strSQL = strSQL & " WHERE ITTSKH.SKH_DEL_F = 0 " & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", strSpace) & "'" & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", strSpace) & "'" & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SKY_FLG <> " & strAddKbn & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SKY_DT = " & StackSkyDT(W) & vbCrLf
                With ITO99Z.p_ITZ09D
                    If .OpenReader(.p_oleRdr, strSQL) Then
                        Do While .p_oleRdr.Read()
                            StackSkyCnt(W) = .GetDouble(.p_oleRdr, "CNT")
                        Loop
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    Else
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    End If

                End With
            Next

            ' Every header with this date gets the same month total and count, not a figure of its
            ' own.
            For W = 0 To StackSkyDT.Length - 1

                strSQL = ""
                strSQL = "   UPDATE ITTSKH SET " & vbCrLf
                strSQL = strSQL & "  SKH_SKY_GAK = " & StackSumGak(W) & vbCrLf
                strSQL = strSQL & " ,SKH_SKY_CNT = " & StackSkyCnt(W) & vbCrLf
                strSQL = strSQL & " WHERE SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", strSpace) & "'" & vbCrLf
                strSQL = strSQL & " AND   SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", strSpace) & "'" & vbCrLf
                strSQL = strSQL & " AND   SKH_SKY_FLG <> " & strAddKbn & vbCrLf
                strSQL = strSQL & " AND   SKH_SKY_DT = " & StackSkyDT(W) & vbCrLf

                ITO99Z.p_ITZ09D.Execute(strSQL)

            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Recomputes billing totals only for headers with SKY_FLG 2 in the months that CheckDB
    ''' recorded. For each month it sums SKH_DEN_GAK, counts header and detail rows with the same
    ''' LEFT JOIN rule, and writes both figures onto those headers. btnMake_Click calls it only when
    ''' UpCnt is nonzero.
    ''' </summary>
    Public Function Update_Kakutei_SumSkyDB() As Boolean
        Dim strSQL As String
        Dim StackSumGak As Double
        Dim StackSumCnt As Double
        Dim W As Double = 0

        Try
            For W = 0 To Array_UpSkyDT.Length - 1
                '通常の売上取引の金額と日付とってくるだけ
                strSQL = ""
                strSQL = "  SELECT SKH_SKY_DT, SUM(SKH_DEN_GAK) AS SUM_GAK " & vbCrLf
                strSQL = strSQL & " FROM ITTSKH " & vbCrLf
                strSQL = strSQL & " WHERE SKH_DEL_F = 0 " & vbCrLf
                strSQL = strSQL & " AND SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", strSpace) & "'" & vbCrLf
                strSQL = strSQL & " AND SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", strSpace) & "'" & vbCrLf
                ' This is the opposite filter to Update_SumSkyDB, so the two procedures update
                ' separate sets of headers.
                strSQL = strSQL & " AND SKH_SKY_FLG = " & strAddKbn & vbCrLf
                strSQL = strSQL & " AND SKH_SKY_DT = " & Array_UpSkyDT(W) & vbCrLf
                strSQL = strSQL & " GROUP BY SKH_SKY_DT "

                With ITO99Z.p_ITZ09D
                    If .OpenReader(.p_oleRdr, strSQL) Then
                        Do While .p_oleRdr.Read()
                            StackSumGak = .GetDouble(.p_oleRdr, "SUM_GAK")
                        Loop
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    Else
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    End If

                End With

                strSQL = ""
                strSQL = " SELECT COUNT(*) AS CNT " & vbCrLf
                strSQL = strSQL & "FROM ITTSKH LEFT JOIN ITTSKM ON (" & vbCrLf
                strSQL = strSQL & " ITTSKH.SKH_SYA_CD = ITTSKM.SKM_SYA_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_BST_CD = ITTSKM.SKM_BST_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_MSE_CD = ITTSKM.SKM_MSE_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_SEI_CD = ITTSKM.SKM_SEI_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_TRI_CD = ITTSKM.SKM_TRI_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_NOU_DT = ITTSKM.SKM_NOU_DT) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_DEN_NO = ITTSKM.SKM_DEN_NO) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_REN_NO = ITTSKM.SKM_REN_NO) " & vbCrLf
                strSQL = strSQL & " WHERE ITTSKH.SKH_DEL_F = 0 " & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", strSpace) & "'" & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", strSpace) & "'" & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SKY_FLG = " & strAddKbn & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SKY_DT = " & Array_UpSkyDT(W) & vbCrLf
                With ITO99Z.p_ITZ09D
                    If .OpenReader(.p_oleRdr, strSQL) Then
                        Do While .p_oleRdr.Read()
                            StackSumCnt = .GetDouble(.p_oleRdr, "CNT")
                        Loop
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    Else
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    End If
                End With

                strSQL = ""
                strSQL = "   UPDATE ITTSKH SET " & vbCrLf
                ' When a month has no flagged headers, the SELECT reads nothing, and the figures
                ' still hold the 0 from the reset at the end of the previous pass. The UPDATE then
                ' matches no rows either.
                strSQL = strSQL & "  SKH_SKY_GAK = " & StackSumGak & vbCrLf
                strSQL = strSQL & " ,SKH_SKY_CNT = " & StackSumCnt & vbCrLf
                strSQL = strSQL & " WHERE SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", strSpace) & "'" & vbCrLf
                strSQL = strSQL & " AND   SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", strSpace) & "'" & vbCrLf
                strSQL = strSQL & " AND   SKH_SKY_FLG = " & strAddKbn & vbCrLf
                strSQL = strSQL & " AND   SKH_SKY_DT = " & Array_UpSkyDT(W) & vbCrLf

                ITO99Z.p_ITZ09D.Execute(strSQL)

                ' Clears the figures so that a month with no matching rows does not reuse the
                ' previous month's total and count.
                StackSumGak = 0
                StackSumCnt = 0
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function

End Class
