' Reads a Shift_JIS comma-separated file of center delivery details, checks it line by line, turns
' it into rows of a dataset whose columns come from an XSD schema, and sends that dataset to
' printing. Button1_Click drives everything: it opens the file, parses each line with CSV2StrAry,
' validates and zero-pads the fields, and adds rows to table 0 of ds. After the whole file has
' passed, outPint hands ds to clsPrintOutProc. Header values from the single A record and
' per-store values from each B record are kept in form fields that every output row copies. Row
' counters and box totals are also form fields and carry across B records.
Imports IT2ShareInfo
Imports SelsaRex

Partial Class Form1

    ''' <summary>
    ''' Stores the shared info object that both the schema path in Button1_Click and the print
    ''' object in outPint depend on, so it must be supplied before the form is used.
    ''' </summary>
    Public Sub New(ByRef paraInfo As clsShareInfo)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Info = paraInfo
    End Sub

    ''' <summary>
    ''' Source of DIR_CHAIN_XSD for the schema path, and passed on to clsPrintOutProc when printing.
    ''' </summary>
    Private Info As clsShareInfo

    Const DBLQUOT As String = """"
    Const SGLQUOT As String = "'"
    ''' <summary>
    ''' Separator that CSV2StrAry splits on, and also the text it puts back when it rejoins pieces
    ''' of a quoted field.
    ''' </summary>
    Const COMMA As String = ","

    'A レコード
    Dim buyer_code As String
    ''' <summary>
    ''' Header values from the A record. They are validated, zero-padded once, and then copied into
    ''' every dataset row written for every store.
    ''' </summary>
    Dim shipdate_year As String
    Dim shipdate_month As String
    Dim shipdate_date As String
    Dim seller_name As String
    Dim seller_code As String
    Dim dirct_delv_name As String
    Dim ship_system As String

    'B レコード
    Dim finl_delv_name As String
    ''' <summary>
    ''' Per-store values from the current B record. They are overwritten by each B record and
    ''' written only to that store's rows.
    ''' </summary>
    Dim finl_delv_code As String
    ''' <summary>
    ''' Kept as text but added into the integer box totals through implicit numeric conversion,
    ''' after it has passed IsNumeric and a three-character limit.
    ''' </summary>
    Dim box_quant As String
    ''' <summary>
    ''' These two totals are form fields. They return to zero at the start of every run and after
    ''' a file has been read to the end.
    ''' </summary>
    Dim box_quant_page As Integer = 0
    Dim box_quant_all As Integer = 0
    Dim startship_num As String
    Dim categ As String

    ''' <summary>
    ''' The five purchase slip numbers for one output row. They are reused for each full row in the
    ''' loop and then cleared for the store's final, possibly partial, row.
    ''' </summary>
    Dim trade_num1 As String
    Dim trade_num2 As String
    Dim trade_num3 As String
    Dim trade_num4 As String
    Dim trade_num5 As String

    ''' <summary>
    ''' Rows per page. The value 25 is also written directly in several Mod 25 tests below, so
    ''' changing the page size means changing those tests too.
    ''' </summary>
    Dim page_row As Integer = 25

    ''' <summary>
    ''' Opened at the start of Button1_Click and closed in that method's Finally block.
    ''' </summary>
    Dim hReader As System.IO.StreamReader

    ''' <summary>
    ''' This field hides the framework class name. The code only reaches the shared members
    ''' WaitCursor and Default through it and never assigns it.
    ''' </summary>
    Dim Cursors As System.Windows.Forms.Cursors

    'pd
    Dim ds As System.Data.DataSet
    ''' <summary>
    ''' Combined with Info.DIR_CHAIN_XSD to load the schema. The CDD_ column names used below must
    ''' exist in table 0 of that schema.
    ''' </summary>
    Const c_XSD_FILE As String = "CENTER_DELIVERY_DETAILS.xsd"

    ''' <summary>
    ''' Runs the whole job in one pass: path checks, opening the file, loading the schema,
    ''' validating each line, building rows, and printing. Any failed check shows a message and
    ''' returns before printing, so nothing is printed unless every line is accepted.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The empty check comes first, so File.Exists is never asked about a blank path.
        If InFilePath.Text = "" Then
            MsgBox("ファイルパスが入力されていません。", MsgBoxStyle.Exclamation, "入力ファイルパスエラー")
            Exit Sub
        End If
        If Not System.IO.File.Exists(InFilePath.Text) Then
            MsgBox("指定したファイルは存在しません。", MsgBoxStyle.Exclamation, "ファイル存在エラー")
            Exit Sub
        End If

        ' Opening is done in its own Try before the main one. If it fails, the method returns here
        ' and never reaches the main Finally, which would close hReader.
        Try
            ' Shift_JIS (ANSI) で読む。BOM のあるファイルは BOM に従う。
            hReader = New System.IO.StreamReader(InFilePath.Text, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            MsgBox("入力ファイルの読み込みに失敗しました。" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & "このファイルを閉じてください。", MsgBoxStyle.Exclamation, "ファイル読込エラー")
            Exit Sub
        End Try

        ' Every Exit Sub inside this Try still runs the Finally below. That closes the reader,
        ' re-enables the button and restores the cursor, so a validation error leaves the form
        ' ready for another attempt. Rows already added to ds are not printed.
        Try
            Dim iRecCount As Integer
            Dim strLine As String
            Dim strRecodeType As String
            Dim strTmpAry() As String
            Dim strTmpAry2() As String
            Dim strTmpAry3() As String
            ' Counts accepted A records, which allows at most one per file.
            Dim accept_count As Integer = 0
            Dim accept_conut_b As String
            ' Running number of output rows across the whole file. Each store's first row is
            ' counted when its B line is met, and each continuation row is counted as it is built.
            ' This number drives CDD_COUNT_ROW, the 25-row blocks and the page subtotal reset.
            Dim finl_delv_count As Integer = 0
            Dim reccount As Double
            Dim data_num As Integer
            Dim dsTmpRow As DataRow
            Dim trade_count2_div As Double
            Dim i As Integer

            ' Physical line number used in messages. It is raised at the end of every pass,
            ' including blank lines, and by hand before the Continue Do at 248.
            iRecCount = 1
            ' Both totals are cleared at the start of each run, so a second click does not
            ' continue from the first run's sums.
            box_quant_page = 0
            box_quant_all = 0

            ' With the button disabled, a second click cannot start another run while this one is
            ' reading. The Finally block turns it back on.
            Cursor = Cursors.WaitCursor
            Button1.Enabled = False

            '帳票データセット取得
            ds = New System.Data.DataSet
            ' A fresh DataSet gets its tables and columns only from the schema. Every row below is
            ' created with NewRow from table 0 so that it has the CDD_ columns.
            ds.ReadXmlSchema(System.IO.Path.Combine(Info.DIR_CHAIN_XSD, c_XSD_FILE))

            ' Peek returns -1 at the end of the stream, so the loop reads until the last line,
            ' including a final line that has no line break.
            Do While hReader.Peek >= 0
                strLine = hReader.ReadLine

                ' An empty line creates no row and is not checked, but it still advances the line
                ' counter.
                If strLine <> "" Then

                    ' レコードタイプチェック
                    If strLine.Length > 4 AndAlso strLine.Substring(0, 5) = "会社コード" Then

                        ' Only the first A record is taken. A second one is rejected at 219,
                        ' whatever its position in the file.
                        If accept_count < 1 Then
                            'レコードタイプAの項目分解
                            CSV2StrAry(strLine, strTmpAry)

                            ' フィールド数チェック
                            If strTmpAry.Length < 17 Then
                                ' The return value of CSV2StrAry is not checked. When it fails, it
                                ' leaves a one-element array, so this field-count check also
                                ' rejects a line whose quote was never closed.
                                MsgBox(iRecCount & "行目：Aレコードの入力項目数が足りません", MsgBoxStyle.Exclamation, "Aレコード必須項目数エラー")
                                Exit Sub
                            Else
                                ' Values are taken from indices 1, 3, 5, 7, 10, 12, 14 and 16. The
                                ' other positions are read by nothing here.
                                buyer_code = strTmpAry(1)
                                shipdate_year = strTmpAry(3)
                                shipdate_month = strTmpAry(5)
                                shipdate_date = strTmpAry(7)
                                seller_name = strTmpAry(10)
                                seller_code = strTmpAry(12)
                                dirct_delv_name = strTmpAry(14)
                                ship_system = strTmpAry(16)

                                ' Checks run in a fixed order: required, then numeric, then
                                ' length, then the allowed values. The first failure shows its
                                ' message and ends the run.
                                If buyer_code = "" Then
                                    MsgBox(iRecCount & "行目：【会社コード】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                    Exit Sub
                                End If
                                If shipdate_year = "" Then
                                    MsgBox(iRecCount & "行目：出荷日の【年】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                    Exit Sub
                                End If
                                If shipdate_month = "" Then
                                    MsgBox(iRecCount & "行目：出荷日の【月】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                    Exit Sub
                                End If
                                If shipdate_date = "" Then
                                    MsgBox(iRecCount & "行目：出荷日の【日】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                    Exit Sub
                                End If
                                If seller_name = "" Then
                                    MsgBox(iRecCount & "行目：【取引先さま名】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                    Exit Sub
                                End If
                                If seller_code = "" Then
                                    MsgBox(iRecCount & "行目：【取引先コード】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                    Exit Sub
                                End If
                                If dirct_delv_name = "" Then
                                    MsgBox(iRecCount & "行目：【納入センター】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                    Exit Sub
                                End If
                                If ship_system = "" Then
                                    MsgBox(iRecCount & "行目：【納品方法】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                    Exit Sub
                                End If

                                ' IsNumeric also accepts text such as "1.5", which passes here and
                                ' is then rounded to an integer by CInt at 212.
                                If Not IsNumeric(buyer_code) Then
                                    MsgBox("【会社コード】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(shipdate_year) Then
                                    MsgBox("出荷日の【年】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(shipdate_month) Then
                                    MsgBox("出荷日の【月】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(shipdate_date) Then
                                    MsgBox("出荷日の【日】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(seller_code) Then
                                    MsgBox("【取引先コード】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                ' Length is measured on the raw text before padding, so "7" passes
                                ' for month. A sign or a decimal point counts toward the limit.
                                If buyer_code.Length > 4 Then
                                    MsgBox(iRecCount & "行目：【会社コード】は４桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If shipdate_year.Length > 4 Then
                                    MsgBox(iRecCount & "行目：出荷日の【年】は４桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If shipdate_month.Length > 2 Then
                                    MsgBox(iRecCount & "行目：出荷日の【月】は２桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If shipdate_date.Length > 2 Then
                                    MsgBox(iRecCount & "行目：出荷日の【日】は２桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If seller_code.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【取引先コード】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                ' The value must match one of the two words exactly. Nothing is
                                ' trimmed, so surrounding spaces make it fail.
                                If Not (ship_system = "集荷" Or ship_system = "持込") Then
                                    MsgBox(iRecCount & "行目：【納品方法】は「集荷」または「持込」のいずれかを選択(入力)してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If

                                ' Padding gives fixed widths, for example buyer "12" becomes
                                ' "0012" and month "3" becomes "03". For non-negative input, the
                                ' ship date that rows get is four year digits, then two month
                                ' digits, then two day digits.
                                buyer_code = Format(CInt(buyer_code), "0000")
                                shipdate_year = Format(CInt(shipdate_year), "0000")
                                shipdate_month = Format(CInt(shipdate_month), "00")
                                shipdate_date = Format(CInt(shipdate_date), "00")
                                seller_code = Format(CInt(seller_code), "000000")
                            End If
                        Else
                            ' A second A record ends the run, even when its contents are valid.
                            MsgBox("Aレコードは１つのファイルに対して１つです。", MsgBoxStyle.Exclamation, "Aレコードエラー")
                            Exit Sub
                        End If
                        ' レコードタイプA処理()
                        strRecodeType = "A"
                        ' Counted only after every check has passed.
                        accept_count += 1

                    ElseIf strLine.Length > 1 AndAlso strLine.Substring(0, 2) = "店名" Then
                        ' This store's first row is counted before any check. A B line whose
                        ' fields are all blank removes the count again at 246.
                        finl_delv_count += 1

                        ' strRecodeType has no value until an A record is accepted, so a B line
                        ' before any A fails here. Blank and other lines do not change it, so a B
                        ' line may follow them.
                        If strRecodeType = "A" Or strRecodeType = "B" Then

                            'レコードタイプBの項目分解
                            CSV2StrAry(strLine, strTmpAry2)

                            ' フィールド数チェック
                            If strTmpAry2.Length < 11 Then
                                ' Eleven fields are needed because index 9 is the last fixed field
                                ' and purchase slip numbers start at index 11.
                                MsgBox("Bレコードの入力項目数が足りません", MsgBoxStyle.Exclamation, "Bレコード必須項目数エラー")
                                Exit Sub
                            Else
                                ' The fixed fields are at indices 1, 3, 5, 7 and 9.
                                finl_delv_name = strTmpAry2(1)
                                finl_delv_code = strTmpAry2(3)
                                box_quant = strTmpAry2(5)
                                startship_num = strTmpAry2(7)
                                categ = strTmpAry2(9)

                                ' When all five fixed fields are empty, the line is skipped
                                ' without error. The line counter is raised here because Continue
                                ' Do jumps past the increment at 695.
                                If finl_delv_name & finl_delv_code & box_quant & startship_num & categ = "" Then
                                    finl_delv_count -= 1
                                    iRecCount += 1
                                    Continue Do
                                Else
                                    ' Same order as for the A record: each field must be present,
                                    ' then numeric, then within its length.
                                    If finl_delv_name = "" Then
                                        MsgBox(iRecCount & "行目：【店名】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                        Exit Sub
                                    End If
                                    If finl_delv_code = "" Then
                                        MsgBox(iRecCount & "行目：【店コード】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                        Exit Sub
                                    End If
                                    If box_quant = "" Then
                                        MsgBox(iRecCount & "行目：【個口】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                        Exit Sub
                                    End If
                                    If startship_num = "" Then
                                        MsgBox(iRecCount & "行目：【始荷番(ｼｰｹﾝｽNo.)】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                        Exit Sub
                                    End If
                                    If categ = "" Then
                                        MsgBox(iRecCount & "行目：【部門】を入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                        Exit Sub
                                    End If

                                    If Not IsNumeric(finl_delv_code) Then
                                        MsgBox("【店コード】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                        Exit Sub
                                    End If
                                    If Not IsNumeric(box_quant) Then
                                        MsgBox("【個口】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                        Exit Sub
                                    End If
                                    If Not IsNumeric(startship_num) Then
                                        MsgBox("【始荷番(ｼｰｹﾝｽNo.)】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                        Exit Sub
                                    End If
                                    If Not IsNumeric(categ) Then
                                        MsgBox("【部門】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                        Exit Sub
                                    End If

                                    ' The limits apply to the raw text before zero padding.
                                    If finl_delv_code.Length > 5 Then
                                        MsgBox(iRecCount & "行目：【店コード】は５桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                        Exit Sub
                                    End If
                                    If box_quant.Length > 3 Then
                                        MsgBox(iRecCount & "行目：【個口は】は「999」以内で入力してください。", MsgBoxStyle.Exclamation, "入力範囲エラー")
                                        Exit Sub
                                    End If
                                    If startship_num.Length > 6 Then
                                        MsgBox(iRecCount & "行目：【始荷番(ｼｰｹﾝｽNo.)】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                        Exit Sub
                                    End If
                                    If categ.Length > 3 Then
                                        MsgBox(iRecCount & "行目：【部門】は３桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                        Exit Sub
                                    End If

                                    ' Store code is padded to five digits, start number to six and
                                    ' department to three, for example "42" becomes "00042".
                                    finl_delv_code = Format(CInt(finl_delv_code), "00000")
                                    startship_num = Format(CInt(startship_num), "000000")
                                    categ = Format(CInt(categ), "000")
                                End If
                            End If
                            'レコードタイプBのレコードの仕入個数をカウントする
                            reccount = 0
                            ' Counts purchase slip numbers from index 11 up to the first empty
                            ' field. Values after a gap are ignored, for example "1","2","","4"
                            ' counts 2.
                            For i = 11 To strTmpAry2.Length - 1
                                If strTmpAry2(i) = String.Empty Then
                                    Exit For
                                Else
                                    reccount = reccount + 1
                                End If
                            Next

                            '個口合計をカウント
                            box_quant_page = box_quant_page + box_quant
                            ' Both totals take this store's boxes once, before any of its rows is
                            ' built. Every row of the store therefore shows totals that already
                            ' include them.
                            box_quant_all = box_quant_all + box_quant

                            'レコードタイプBのデータが隙間なく入っているかチェック
                            If reccount = 0 Then
                                ' The count is checked only after the totals have been raised, but
                                ' the run stops here in any case.
                                MsgBox("【仕入伝票No.】は店名ごとに必ず1つ以上入力してください。", MsgBoxStyle.Exclamation, "必須項目未入力エラー")
                                Exit Sub
                            End If

                            'レコードタイプBの仕入データに対して商品が５個以上ある場合
                            'トレードナンバーによって出力する帳票Ａレコードの行数を算出（５個毎に１行）
                            If reccount Mod 5 = 0 Then
                                ' data_num is the number of rows the loop writes, always leaving
                                ' one more row for after the loop. For 10 numbers, data_num is 1
                                ' and the final row holds numbers 6 to 10.
                                data_num = Fix(reccount / 5) - 1
                            Else
                                ' For 12 numbers, data_num is 2: the loop writes numbers 1 to 10
                                ' and the final row holds 11 and 12. For 3 numbers, data_num is 0
                                ' and only the final row is written.
                                data_num = Fix(reccount / 5)
                            End If
                            '商品の数が６０個の場合はデータは１２行出力される。
                            'レコードタイプBの仕入個数が６０個の場合、data_numは１１
                            For i = 1 To data_num
                                ' Row i takes indices 11+5(i-1) through 15+5(i-1). Row 2, for
                                ' example, takes indices 16 to 20.
                                trade_num1 = strTmpAry2(11 + (i - 1) * 5)
                                trade_num2 = strTmpAry2(12 + (i - 1) * 5)
                                trade_num3 = strTmpAry2(13 + (i - 1) * 5)
                                trade_num4 = strTmpAry2(14 + (i - 1) * 5)
                                trade_num5 = strTmpAry2(15 + (i - 1) * 5)

                                '帳票データ出力（複数行）
                                dsTmpRow = ds.Tables(0).NewRow()
                                ' CDD_F stays empty on a store's first row and is "9" on every
                                ' continuation row.
                                If i = 1 Then
                                    dsTmpRow("CDD_F") = ""
                                Else
                                    dsTmpRow("CDD_F") = "9"
                                End If
                                dsTmpRow("CDD_BUYER_CD") = buyer_code
                                dsTmpRow("CDD_SHIP_DATE") = shipdate_year & shipdate_month & shipdate_date
                                dsTmpRow("CDD_SELLER_NAME") = seller_name
                                dsTmpRow("CDD_SELLER_CD") = seller_code
                                dsTmpRow("CDD_DIRCT_DELV_NAME") = dirct_delv_name
                                dsTmpRow("CDD_SHIP_SYSTEM") = ship_system

                                ' On continuation rows the counter has not yet been raised for
                                ' this row. A multiple of 25 here means the previous row closed a
                                ' 25-row block, so the store code, start number and department are
                                ' repeated at the top of the new block.
                                If i = 1 Or finl_delv_count Mod 25 = 0 Then
                                    dsTmpRow("CDD_FINL_DELV_CD") = finl_delv_code
                                    dsTmpRow("CDD_START_SHIP_NUM") = startship_num
                                    dsTmpRow("CDD_CATEG") = categ
                                Else
                                    dsTmpRow("CDD_FINL_DELV_CD") = ""
                                    dsTmpRow("CDD_START_SHIP_NUM") = ""
                                    dsTmpRow("CDD_CATEG") = ""
                                End If

                                ' Name, boxes and slip count appear only on the first row. Each
                                ' continuation row raises the row counter here, because the first
                                ' row was counted at 227.
                                If i = 1 Then
                                    dsTmpRow("CDD_FINL_DELV_NAME") = finl_delv_name
                                    dsTmpRow("CDD_BOX_QUANT") = box_quant
                                    dsTmpRow("CDD_TRADE_COUNT") = CStr(reccount)
                                Else
                                    dsTmpRow("CDD_FINL_DELV_NAME") = ""
                                    dsTmpRow("CDD_BOX_QUANT") = ""
                                    dsTmpRow("CDD_TRADE_COUNT") = ""
                                    finl_delv_count += 1
                                End If
                                dsTmpRow("CDD_COUNT_ROW") = finl_delv_count
                                dsTmpRow("CDD_BOX_QUANT_PAGE") = box_quant_page
                                dsTmpRow("CDD_BOX_QUANT_ALL") = box_quant_all

                                ' The page subtotal is cleared after it has been written to the
                                ' row that closes a 25-row block. Boxes are added only once per
                                ' store, so later rows of the same store in the new block show 0.
                                If finl_delv_count Mod page_row = 0 Then
                                    box_quant_page = 0
                                End If

                                ' The slip numbers are checked after the row has been filled but
                                ' before it is added. On failure the unfinished row is dropped and
                                ' the run ends.
                                If trade_num1.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num2.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num3.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num4.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num5.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If

                                If Not IsNumeric(trade_num1) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num2) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num3) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num4) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num5) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If

                                ' Each slip number becomes six digits, for example "123" becomes
                                ' "000123".
                                trade_num1 = Format(CInt(trade_num1), "000000")
                                trade_num2 = Format(CInt(trade_num2), "000000")
                                trade_num3 = Format(CInt(trade_num3), "000000")
                                trade_num4 = Format(CInt(trade_num4), "000000")
                                trade_num5 = Format(CInt(trade_num5), "000000")

                                dsTmpRow("CDD_TRADE_NUMBER1") = trade_num1
                                dsTmpRow("CDD_TRADE_NUMBER2") = trade_num2
                                dsTmpRow("CDD_TRADE_NUMBER3") = trade_num3
                                dsTmpRow("CDD_TRADE_NUMBER4") = trade_num4
                                dsTmpRow("CDD_TRADE_NUMBER5") = trade_num5

                                dsTmpRow("CDD_COUNT_ROW") = finl_delv_count
                                ' The flag is "1" on rows 26, 51, 76 and so on, which are the
                                ' first rows of every 25-row block after the first.
                                If finl_delv_count Mod 25 = 1 And finl_delv_count <> 1 Then
                                    dsTmpRow("CDD_TEWNTYFIVE_F") = "1"
                                Else
                                    dsTmpRow("CDD_TEWNTYFIVE_F") = ""
                                End If

                                ds.Tables(0).Rows.Add(dsTmpRow)
                            Next

                            '半端なデータがある場合（データ行に空きが出る場合）
                            trade_num1 = ""
                            trade_num2 = ""
                            trade_num3 = ""
                            trade_num4 = ""
                            trade_num5 = ""

                            ' The remainder decides how many slots the final row fills. Slots it
                            ' does not fill keep the empty strings set just above. With 7 numbers,
                            ' data_num is 1 and the remainder is 2, so indices 16 and 17 are read.
                            trade_count2_div = reccount Mod 5
                            If trade_count2_div = 1 Then
                                trade_num1 = strTmpAry2(11 + data_num * 5)
                                If trade_num1.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num1) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                trade_num1 = Format(CInt(trade_num1), "000000")

                            ElseIf trade_count2_div = 2 Then
                                trade_num1 = strTmpAry2(11 + data_num * 5)
                                trade_num2 = strTmpAry2(12 + data_num * 5)
                                If trade_num1.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num2.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num1) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num2) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                trade_num1 = Format(CInt(trade_num1), "000000")
                                trade_num2 = Format(CInt(trade_num2), "000000")

                            ElseIf trade_count2_div = 3 Then
                                trade_num1 = strTmpAry2(11 + data_num * 5)
                                trade_num2 = strTmpAry2(12 + data_num * 5)
                                trade_num3 = strTmpAry2(13 + data_num * 5)
                                If trade_num1.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num2.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num3.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num1) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num2) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num3) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                trade_num1 = Format(CInt(trade_num1), "000000")
                                trade_num2 = Format(CInt(trade_num2), "000000")
                                trade_num3 = Format(CInt(trade_num3), "000000")

                            ElseIf trade_count2_div = 4 Then
                                trade_num1 = strTmpAry2(11 + data_num * 5)
                                trade_num2 = strTmpAry2(12 + data_num * 5)
                                trade_num3 = strTmpAry2(13 + data_num * 5)
                                trade_num4 = strTmpAry2(14 + data_num * 5)
                                If trade_num1.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num2.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num3.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num4.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num1) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num2) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num3) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num4) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                trade_num1 = Format(CInt(trade_num1), "000000")
                                trade_num2 = Format(CInt(trade_num2), "000000")
                                trade_num3 = Format(CInt(trade_num3), "000000")
                                trade_num4 = Format(CInt(trade_num4), "000000")

                            ElseIf trade_count2_div = 0 Then
                                ' A remainder of 0 occurs only when the count is a nonzero
                                ' multiple of 5. data_num was reduced by one in that case, so this
                                ' row takes the last full group of five.
                                trade_num1 = strTmpAry2(11 + data_num * 5)
                                trade_num2 = strTmpAry2(12 + data_num * 5)
                                trade_num3 = strTmpAry2(13 + data_num * 5)
                                trade_num4 = strTmpAry2(14 + data_num * 5)
                                trade_num5 = strTmpAry2(15 + data_num * 5)
                                If trade_num1.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num2.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num3.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num4.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If trade_num5.Length > 6 Then
                                    MsgBox(iRecCount & "行目：【仕入伝票No.】は６桁以内で入力してください。", MsgBoxStyle.Exclamation, "桁数エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num1) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num2) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num3) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num4) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                If Not IsNumeric(trade_num5) Then
                                    MsgBox("【仕入伝票No.】は数値で入力してください。", MsgBoxStyle.Exclamation, "型エラー")
                                    Exit Sub
                                End If
                                trade_num1 = Format(CInt(trade_num1), "000000")
                                trade_num2 = Format(CInt(trade_num2), "000000")
                                trade_num3 = Format(CInt(trade_num3), "000000")
                                trade_num4 = Format(CInt(trade_num4), "000000")
                                trade_num5 = Format(CInt(trade_num5), "000000")
                            End If

                            ' The store's final row. It is a continuation row ("9") when the loop
                            ' already wrote rows, and the store's only row ("") when data_num is
                            ' 0.
                            dsTmpRow = ds.Tables(0).NewRow()
                            If data_num <> 0 Then
                                dsTmpRow("CDD_F") = "9"
                            Else
                                dsTmpRow("CDD_F") = ""
                            End If
                            dsTmpRow("CDD_BUYER_CD") = buyer_code
                            dsTmpRow("CDD_SHIP_DATE") = shipdate_year & shipdate_month & shipdate_date
                            dsTmpRow("CDD_SELLER_NAME") = seller_name
                            dsTmpRow("CDD_SELLER_CD") = seller_code
                            dsTmpRow("CDD_DIRCT_DELV_NAME") = dirct_delv_name
                            dsTmpRow("CDD_SHIP_SYSTEM") = ship_system

                            ' Same rule as at 360, with data_num = 0 standing for "this is the
                            ' store's first row".
                            If data_num = 0 Or finl_delv_count Mod 25 = 0 Then
                                dsTmpRow("CDD_FINL_DELV_CD") = finl_delv_code
                                dsTmpRow("CDD_START_SHIP_NUM") = startship_num
                                dsTmpRow("CDD_CATEG") = categ
                            Else
                                dsTmpRow("CDD_FINL_DELV_CD") = ""
                                dsTmpRow("CDD_START_SHIP_NUM") = ""
                                dsTmpRow("CDD_CATEG") = ""
                            End If

                            ' A store with five or fewer numbers gets name, boxes and count on
                            ' this single row. Otherwise this row is a continuation and raises the
                            ' row counter.
                            If data_num = 0 Then
                                dsTmpRow("CDD_FINL_DELV_NAME") = finl_delv_name
                                dsTmpRow("CDD_BOX_QUANT") = box_quant
                                dsTmpRow("CDD_TRADE_COUNT") = CStr(reccount)
                            Else
                                dsTmpRow("CDD_FINL_DELV_NAME") = ""
                                dsTmpRow("CDD_BOX_QUANT") = ""
                                dsTmpRow("CDD_TRADE_COUNT") = ""
                                finl_delv_count += 1
                            End If
                            dsTmpRow("CDD_BOX_QUANT_PAGE") = box_quant_page
                            dsTmpRow("CDD_BOX_QUANT_ALL") = box_quant_all

                            ' Same block-end reset as at 384, applied after the subtotal has been
                            ' written to this row.
                            If finl_delv_count Mod page_row = 0 Then
                                box_quant_page = 0
                            End If

                            dsTmpRow("CDD_TRADE_NUMBER1") = trade_num1
                            dsTmpRow("CDD_TRADE_NUMBER2") = trade_num2
                            dsTmpRow("CDD_TRADE_NUMBER3") = trade_num3
                            dsTmpRow("CDD_TRADE_NUMBER4") = trade_num4
                            dsTmpRow("CDD_TRADE_NUMBER5") = trade_num5

                            dsTmpRow("CDD_COUNT_ROW") = finl_delv_count
                            ' Same block-start flag as at 443, based on the counter after any
                            ' increment at 652.
                            If finl_delv_count Mod 25 = 1 And finl_delv_count <> 1 Then
                                dsTmpRow("CDD_TEWNTYFIVE_F") = "1"
                            Else
                                dsTmpRow("CDD_TEWNTYFIVE_F") = ""
                            End If

                            ' Only after this Add is the store's last row in ds. strRecodeType is
                            ' set to "B" only when the whole B record has succeeded.
                            ds.Tables(0).Rows.Add(dsTmpRow)


                        Else
                            ' A B line with no accepted A record before it ends the run.
                            MsgBox("Bレコードの形式が正しくありません。", MsgBoxStyle.Exclamation, "Bレコード形式エラー")
                            Exit Sub
                        End If
                        ' レコードタイプB処理()
                        strRecodeType = "B"
                    Else
                        ' Any other line is allowed only if all of its fields are blank or
                        ' whitespace, for example ",,,". Any visible content in it ends the run.
                        CSV2StrAry(strLine, strTmpAry3)
                        For i = 0 To strTmpAry3.Length - 1
                            ' accept_conut_b is not reset per line. This causes no harm because
                            ' any non-blank content stops the run at once, so it only ever holds
                            ' whitespace.
                            accept_conut_b = accept_conut_b + strTmpAry3(i)
                        Next
                        If Trim(accept_conut_b) <> "" Then
                            MsgBox(iRecCount & "行目：CSVファイルの形式が正しくありません。" & ControlChars.CrLf & _
                            "各行の開始は、【会社コード】または【店名】のいずれかでなければいけません。", MsgBoxStyle.Exclamation, "CSVファイル形式エラー")
                            Exit Sub
                        End If
                    End If
                End If
                ' Runs for blank lines and for every branch above. The only exception is the
                ' skipped B record, which raises the counter itself.
                iRecCount += 1
            Loop

            '合計個口数のリセット
            box_quant_page = 0
            ' The rows in ds already hold the totals, so clearing the fields before printing does
            ' not change the printed values. The clearing prepares the form for the next run.
            box_quant_all = 0
            '印刷処理
            outPint(ds, 1)

        Catch ex As Exception
            ' The message includes the stack trace. Exit Sub still runs the Finally block.
            MsgBox("メイン処理エラー" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                        MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        Finally
            ' hReader here is always the reader opened at 73, because this Try is reached only
            ' after that open succeeded.
            hReader.Close()
            Button1.Enabled = True
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' 行データ(カンマ区切り)を配列要素にコピーする
    ''' </summary>
    ''' <param name="strLine">行データ(カンマ区切り)文字列</param>
    ''' <param name="rtnStr">セットされる行データの配列文字列</param>
    Friend Function CSV2StrAry(ByVal strLine As String, ByRef rtnStr() As String) As Boolean
        ' Splits one line on commas and rejoins pieces that sit inside double quotes. It returns
        ' False if a quote is opened and never closed. For example, a,"x,y",b gives three fields:
        ' a, x,y and b.
        Dim flds As New ArrayList
        Dim tmpFld As String
        Dim fld As String
        Dim myQuotFlg As Boolean = False
        Dim myFlds As New ArrayList


        ' rtnStr starts with one element. On a False return it stays that way, so callers can spot
        ' a failure by the array length. The quote-aware path is used only when a quote sits next
        ' to a comma somewhere after the first character.
        ReDim rtnStr(0)

        'CSV要素にダブルクォート、カンマのいずれかが含まれているか
        If strLine.IndexOf("""" & ",") > 0 Or strLine.IndexOf("," & """") > 0 Then
            'strLine内にダブルクォートとカンマが連続する組合せがある時の処理

            flds.AddRange(strLine.Split(COMMA))

            If flds.Count = 0 Then
                Return False
            End If

            ' Trace for a,"x,y",b: "a" is added as it is, then "x opens quote mode with x, then y"
            ' closes it. That gives x,y, and b is added last.
            For idx As Integer = 0 To flds.Count - 1
                fld = CStr(flds(idx))

                ' In quote mode, each piece is joined back with the comma that the split removed,
                ' until a piece ends with a quote.
                If myQuotFlg Then
                    If Strings.Right(fld, 1) = """" Then
                        '末尾がダブルクォートの場合

                        'カンマだった部分を再セットし、文字列連結
                        tmpFld &= COMMA & Strings.Mid(fld, 1, fld.Length - 1)

                        ' After the closing piece, the joined field is added and normal handling
                        ' resumes with the next piece.
                        myQuotFlg = False

                        'Ayyayリストに追加する
                        myFlds.Add(tmpFld)
                    Else
                        'カンマだった部分を再セットし、文字列連結
                        tmpFld &= COMMA & fld
                    End If

                ElseIf Strings.Left(fld, 1) = """" Then
                    '先頭がダブルクォートの場合

                    '先頭のダブルクォート削除
                    tmpFld = Strings.Mid(fld, 2)

                    ' A piece that opens and closes in itself loses both quotes, for example "abc"
                    ' becomes abc. A piece of just two quotes leaves one quote after the first
                    ' strip, and that becomes an empty string.
                    If Strings.Right(tmpFld, 1) = """" Then
                        '末尾がダブルクォートの場合

                        '末尾のダブルクォート削除
                        If tmpFld.Length = 1 Then
                            tmpFld = ""
                        Else
                            tmpFld = Strings.Left(tmpFld, tmpFld.Length - 1)
                        End If

                        'Ayyayリストに追加する
                        myFlds.Add(tmpFld)
                    Else
                        '末尾がダブルクォートでない場合はカンマでsplit対象となっている
                        myQuotFlg = True
                    End If

                Else
                    'ダブルクォート以外の文字列で始まっている場合

                    'Ayyayリストに追加する
                    myFlds.Add(fld)
                End If

            Next

            ' A quote still open after the last piece returns False without touching rtnStr.
            ' Doubled quotes inside a field are not turned into single quotes anywhere in this
            ' function.
            If myQuotFlg Then
                '文字列の閉じダブルクォートが未設定の場合
                Return False
            Else
                'フォーマット戻り値セット
                rtnStr = CType(myFlds.ToArray(GetType(String)), String())
            End If

        Else
            'ダブルクォート、カンマの組合せがない場合、ダブルクォートを含んで無い場合

            rtnStr = strLine.Split(COMMA)
        End If

        ' The plain split path always succeeds. With no commas it returns a one-element array
        ' holding the whole line.
        Return True

    End Function

    ''' <summary>
    ''' Prepares the open-file dialog from the textbox, shows it, and copies the chosen path back.
    ''' </summary>
    Private Sub reference_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles reference.LinkClicked

        ' When the textbox is empty, the dialog's FileName is left as it was, so the previous
        ' choice is offered again.
        If Not (InFilePath.Text = String.Empty) Then
            'テキストボックスに入力があればその値をダイアログにセットする
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(InFilePath.Text)) Then
                'テキストボックスに入力された値がフォルダの場合
                'フォルダ選択を初期状態とする
                If System.IO.Path.GetFileName(InFilePath.Text) = "" Then
                    'フォルダ選択の初期値をセット()
                    Me.OpenFileDialog1.FileName = String.Empty
                Else
                    'テキストボックスのファイル名の表示をセットする
                    Me.OpenFileDialog1.FileName = InFilePath.Text
                End If
            Else
                ' The textbox's folder does not exist, so the dialog starts with no file name.
                Me.OpenFileDialog1.FileName = String.Empty
            End If
        End If

        'ダイアログを表示
        Me.OpenFileDialog1.ShowDialog()

        ' The dialog result is not checked. The textbox takes whatever FileName holds after the
        ' dialog closes, as long as it is not empty.
        If Not (Me.OpenFileDialog1.FileName = String.Empty) Then
            InFilePath.Text = Me.OpenFileDialog1.FileName
        End If

    End Sub


    ''' <summary>
    ''' 印刷処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub outPint(ByRef Pds As DataSet, ByVal intType As Integer)
        ' Creates a print object for each call from the shared info. It is released in Finally
        ' whatever the outcome.
        Dim clsPrint As New clsPrintOutProc(Info)

        Try

            '印刷用データセット作成()
            If Not clsPrint.initPrint("CENTER_DELIVERY_DETAILS") Then
                MsgBox("印刷処理に失敗しました" & ControlChars.CrLf & _
                           clsPrint.ERR_MSG)
                Exit Sub
            End If

            ' The dataset must be set after initPrint has succeeded and before startPrintOut.
            clsPrint.printDs = Pds

            ' Button1_Click passes 1. An intType other than 0 or 1 matches no case, so nothing is
            ' printed and no message is shown.
            Select Case intType
                Case 0
                    clsPrint.startPrintOut(False, False)
                Case 1
                    clsPrint.startPrintOut(True, False)
            End Select

        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & ControlChars.CrLf & _
                       ex.Message & ControlChars.CrLf & ex.StackTrace, _
                       MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        Finally
            clsPrint = Nothing
        End Try
    End Sub
End Class
