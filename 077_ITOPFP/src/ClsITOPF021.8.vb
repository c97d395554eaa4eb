' Validates a shop and billing period and then turns selected purchase records into billing rows,
' taxing each one from a per-chain tax settings XML file. LP_StartCheck parses the shop combo and
' the period pickers into the shared fields strMSECD, strMSENM, strKikanS and strKikanE, and
' returns a status code from database counts. btnAddSei_Click later reads those same fields. It
' first calls LPblnPrintCheck, then CheckAddData for each candidate row, then builds rows into
' drcWork and calls MakeSKDenNo. The tax for each row comes from getTaxRate, which reads the
' dsTaxInfo dataset that CheckTaxSetFile loads, so the file check must run before any rows are
' added.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class ClsITOPF021
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups the chain, department, shop, bill-to, date, slip and flag values of one line, as
    ''' labelled by each field's trailing comment.
    ''' </summary>
    Structure strLine
        Dim wk_strSyaCD As String           '車輌
        Dim wk_strBstCD As String           '部署
        Dim wk_strMseCD As String           '店舗
        Dim wk_strSeiCD As String           '請求先
        Dim wk_strTriCD As String           '伝種区分
        Dim wk_intNouDT As Int32            '納品日
        Dim wk_strDenNO As String           '伝票番号
        Dim wk_strRenNO As String           '連番
        Dim wk_strSiire As String           '仕入
        Dim wk_blnPrint As Boolean          '出力エリア
        Dim wk_blnShounin As Boolean        '承認エリア
        Dim wk_blnchkShounin As Boolean     '承認チェック
        Dim wk_strSaiFLG As String          '再出フラグ
    End Structure

#Region " Windows フォーム デザイナーで生成されたコード "

    'この呼び出しは Windows フォーム デザイナーで必要です。

#End Region

    '　　———————————————————————————————
    '　　｜変数定義　　　　　　　　　　｜
    '　　———————————————————————————————

    '　　———————————————————————ｔ————————
    '　　｜スタートチェック
    '　　———————————————————————————————
    Private Function LP_StartCheck() As Integer
        ' Returns a status code: 999 when no shop is chosen, 900 when the shop has neither
        ' purchase history nor a master row, 100 when the period was already sent, 1 when the user
        ' declines to edit existing billing data, and 0 to continue. As a side effect it sets the
        ' shop and period fields that btnAddSei_Click later uses.
        Dim intRecCnt As Integer

        Dim objCtlWork As Object
        Dim tblControl As New Collection

        Dim strSql As String
        Dim strCheck As String
        Dim intCheck As Integer
        Dim intCnt As Integer

        intCheck = 0

        ' Clears error marks from an earlier run so that only problems found in this pass stay
        ' flagged.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboMse)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(DTPsime)

        'チェックメソッド
        '未入力チェック
        If Trim(cboMse.Text) = String.Empty Then
            ' The message is stored in Tag and the control is passed to SetCtlError inside a
            ' collection. The Count test below is always true because an item was just added.
            cboMse.Tag = "店舗を選択して下さい"
            tblControl.Add(Item:=cboMse)

            If tblControl.Count > 0 Then
                ITZ99Z.p_ITZ09C.SetCtlError(tblControl)
                Return 999
            End If
        End If

        ' A value such as "0123:Main" gives code "0123" and name "Main". When there is no colon,
        ' or the colon is the first character, the name stays empty. Only the segment after the
        ' first colon is kept.
        If Not (cboMse.Text.IndexOf(":") > 0) Then
            strMSECD = cboMse.Text.Split(CChar(":"))(0)
            strMSENM = ""
        Else
            strMSECD = cboMse.Text.Split(CChar(":"))(0)
            strMSENM = cboMse.Text.Split(CChar(":"))(1)
        End If

        ' A picker text like "yyyy/mm/dd" becomes eight digits, which go into the SQL below
        ' unquoted, as numbers.
        strKikanS = DTPKikanS.Text.Replace("/", "")
        strKikanE = DTPKikanE.Text.Replace("/", "")

        '入力された店舗が仕入実績データ、または店舗マスタに存在するかチェック
        strSql = ""

        strSql = "  SELECT count(*) AS CNT  " & vbCrLf
        strSql += " FROM  ITTSJH      " & vbCrLf
        strSql += " WHERE ITTSJH.SJH_SYA_CD  = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSql += " AND   ITTSJH.SJH_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        ' Doubling single quotes keeps the shop code inside its SQL string literal.
        strSql += " AND   ITTSJH.SJH_MSE_CD   = '" & strMSECD.Replace("'", "''") & "'" & vbCrLf
        strSql += " AND   ITTSJH.SJH_DEL_F   = 0 " & vbCrLf

        With ITO99Z.p_ITZ09D
            ' COUNT(*) gives one row, so the loop leaves that count in intCheck. If the reader
            ' does not open, intCheck keeps its earlier value.
            If .OpenReader(.p_oleRdr, strSql) Then
                While .p_oleRdr.Read()
                    intCheck = .GetInt(.p_oleRdr, 0)
                End While
            End If
            .p_oleRdr.Close()
        End With

        ' The shop master is consulted only when the shop has no purchase records, so one match in
        ' either table is enough.
        If intCheck = 0 Then
            strSql = " SELECT COUNT(*) AS CNT "
            strSql += " FROM  ITMMSE "
            strSql += " WHERE MSE_DATA_KBN = '1'"
            strSql += "  AND MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSql += "  AND MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            strSql += "  AND MSE_MSE_CD = '" & strMSECD.Replace("'", "''") & "'" & vbCrLf
            strSql += "  AND MSE_DEL_F = 0"

            With ITZ99Z.p_ITZ09D
                If .OpenReader(.p_oleRdr, strSql) Then
                    While .p_oleRdr.Read()
                        intCheck = .GetInt(.p_oleRdr, 0)
                    End While
                End If
                .p_oleRdr.Close()
            End With
        End If

        If intCheck = 0 Then
            cboMse.Tag = "入力した店舗は、仕入実績データ、または店舗マスタに存在しません。"
            tblControl.Add(Item:=cboMse)

            If tblControl.Count > 0 Then
                ITZ99Z.p_ITZ09C.SetCtlError(tblControl)
                Return 900
            End If

        End If

        '選択した対象期間の請求データは既に送信済かチェック
        strSql = " SELECT COUNT(*) AS CNT FROM ITTSKT " & vbCrLf
        ' This test is not limited to the shop: a sent period blocks every shop for the same chain
        ' and vendor.
        strSql += " WHERE ITTSKT.SKT_SYA_CD  = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSql += " AND   ITTSKT.SKT_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSql += " AND   ITTSKT.SKT_KIKAN_ST  = " & strKikanS & vbCrLf
        strSql += " AND   ITTSKT.SKT_KIKAN_ED  = " & strKikanE & vbCrLf

        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSql) Then
                While .p_oleRdr.Read()
                    intCheck = .GetInt(.p_oleRdr, 0)
                End While
            End If
            .p_oleRdr.Close()
        End With

        If intCheck > 0 Then
            DTPsime.Tag = "選択した対象期間の請求データは既に送信済です。追加、変更することはできません"
            tblControl.Add(Item:=DTPsime)

            If tblControl.Count > 0 Then
                ITZ99Z.p_ITZ09C.SetCtlError(tblControl)
                Return 100
            End If

        End If

        '選択した店舗・締年月日が請求データに作成されているかチェック
        strSql = ""

        ' Counts billing rows for this shop and period whose SKH_SKS_DT is null. The null
        ' condition is kept in strCheck and appended when the query is run.
        strSql = "  SELECT COUNT(*) AS CNT FROM ITTSKH " & vbCrLf
        strSql += " WHERE ITTSKH.SKH_SYA_CD  = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSql += " AND   ITTSKH.SKH_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSql += " AND   ITTSKH.SKH_MSE_CD  = '" & strMSECD.Replace("'", "''") & "'" & vbCrLf
        strSql += " AND   ITTSKH.SKH_KIKAN_ST  = " & strKikanS & vbCrLf
        strSql += " AND   ITTSKH.SKH_KIKAN_ED  = " & strKikanE & vbCrLf
        strSql += " AND   ITTSKH.SKH_KIKAN_ED  = " & strKikanE & vbCrLf
        strCheck = " AND  ITTSKH.SKH_SKS_DT IS NULL "

        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSql & strCheck) Then
                While .p_oleRdr.Read()
                    intCheck = .GetInt(.p_oleRdr, 0)
                End While
            End If
            .p_oleRdr.Close()
        End With

        If intCheck > 0 Then
            ' intCheck now holds the dialog result. Answering Yes falls through to return 0.
            intCheck = MsgBox("選択した店舗・締年月日の請求データは既に作成済です。追加、削除を行いますか？", MsgBoxStyle.YesNo, "請求データ作成")
            If intCheck = MsgBoxResult.No Then
                Return 1
            End If

        End If

        Return 0

    End Function

    '　　———————————————————————————————
    '　　｜チェック処理
    '　　————————————————————————————————
    Private Function LPblnPrintCheck() As Boolean

        ' Returns True only when drcSJWork exists, at least one of its rows has SJH_FIL_NUM4 = 0,
        ' and none of those rows has a negative SJH_GEN_KEI. Rows with any other SJH_FIL_NUM4 are
        ' ignored throughout.
        Dim i As Integer
        Dim intCnt As Integer

        intCnt = 0

        '**選択項目チェック

        If IsNothing(drcSJWork) Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "追加対象データが選択されていません", Me.Text)
            Return False
        Else
            For i = 0 To drcSJWork.Count - 1
                If drcSJWork(i)("SJH_FIL_NUM4") = 0 Then
                    intCnt = intCnt + 1
                End If
            Next

            ' The negative-amount pass runs before the count is tested, so a negative row stops
            ' the add even when it is the only candidate.
            For i = 0 To drcSJWork.Count - 1
                If (drcSJWork(i)("SJH_FIL_NUM4") = 0) AndAlso _
                    (drcSJWork(i)("SJH_GEN_KEI") < 0) Then

                    MsgBox("請求への追加処理を中止しました" & vbCrLf & vbCrLf _
                           & "追加対象の仕入実績に請求金額がマイナスとなっているデータがあります" & vbCrLf _
                           & "請求金額がマイナスとなっている仕入実績は請求へ追加を行うことができません" & vbCrLf _
                           & "該当の仕入実績を請求への追加対象から外すか、請求金額の訂正を行ってください" _
                           , MsgBoxStyle.Exclamation, Me.Text)

                    Return False
                End If
            Next

        End If

        If intCnt = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, "追加対象データが選択されていません", Me.Text)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Nothing is added unless the whole selection passes validation and the duplicate check, so a
    ''' failure leaves drcWork unchanged.
    ''' </summary>
    Private Sub btnAddSei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSei.Click
        '********************************
        '** ボタンクリック
        '********************************
        If LPblnPrintCheck() = False Then
            'チェック処理
            Exit Sub
        End If

        Dim wkRow As DataRow
        Dim i As Integer
        Dim intCnt As Integer

        intCnt = 0
        ' The array starts with two slots, and each ReDim Preserve grows it to one more than the
        ' number of duplicates found. For example, two duplicates give size 3, with slots 0 and 1
        ' filled.
        Dim dupExistsDen(1) As String
        dupExistsDen(0) = ""
        Dim msgBuf As String
        For i = 0 To drcSJWork.Count - 1

            If drcSJWork(i)("SJH_FIL_NUM4") = 0 Then
                '既に追加済みの伝票NO行か否かを判定
                If Not CheckAddData(drcSJWork(i)("SJH_DEN_NO")) Then
                    intCnt += 1
                    ReDim Preserve dupExistsDen(intCnt)
                    dupExistsDen(intCnt - 1) = drcSJWork(i)("SJH_DEN_NO")
                End If

            End If

        Next

        '既存伝票があれば処理中止
        If Not (dupExistsDen(0) = String.Empty) Then
            ' A single duplicate aborts the whole add, and every duplicate slip number is listed
            ' in the message.
            msgBuf = "追加処理に失敗しました。" & vbCrLf & vbCrLf
            msgBuf += "既に追加済の仕入伝票番号が含まれています。"

            For i = 0 To dupExistsDen.Length - 1
                msgBuf += vbCrLf & "    " & dupExistsDen(i)
            Next

            MsgBox(msgBuf, MsgBoxStyle.Exclamation, "請求データ作成処理（追加）")

            Exit Sub
        End If

        ' intCnt is reused here to count the slips actually added, which the final message
        ' reports.
        intCnt = 0 '新たな追加伝票枚数を抽出するため0クリア

        '今回追加する仕入伝票枚数の抽出
        For i = 0 To drcSJWork.Count - 1
            If drcSJWork(i)("SJH_FIL_NUM4") = 0 Then
                'ＤＢへの追加はdtWorkテーブルに行ごと追加するときに行われる
                wkRow = dtWork.NewRow
                wkRow("SKH_SYA_CD") = ITZ99Z.p_strChainCD
                wkRow("SKH_TRI_CD") = ITZ99Z.p_strVenderCD
                ' The period and closing date are stored as numbers, which assumes the eight-digit
                ' strings set by LP_StartCheck.
                wkRow("SKH_KIKAN_ST") = CLng(strKikanS)
                wkRow("SKH_KIKAN_ED") = CLng(strKikanE)
                wkRow("SKH_MSE_CD") = strMSECD
                wkRow("SKH_SIME_DT") = CLng(strSIMEDT.Replace("/", ""))
                wkRow("SKH_DEN_NO") = drcSJWork(i)("SJH_DEN_NO")
                wkRow("SKH_SK_GAK") = drcSJWork(i)("SJH_GEN_KEI")
                wkRow("SKH_SEQ_NO") = 0
                wkRow("SKH_MSE_NM") = strMSENM
                wkRow("SKH_DEN_KBN") = drcSJWork(i)("SJH_DEN_KBN")
                wkRow("SKH_URI_KBN") = drcSJWork(i)("SJH_URI_KBN")
                wkRow("SKH_HAT_DT") = drcSJWork(i)("SJH_HAT_DT")
                wkRow("SKH_BUMON_CD") = drcSJWork(i)("SJH_BUMON_CD")
                wkRow("SKH_KOU_CD") = drcSJWork(i)("SJH_KOU_CD")
                wkRow("SKH_SK_KBN") = drcSJWork(i)("SJH_FIL_CHR6")
                ' Tax is the amount times the rate for the record's SJH_KEN_DT, truncated toward
                ' zero by Fix. For example, 1234 at 0.08 gives 98.72, stored as 98.
                wkRow("SKH_SHO_GAK") = _
                    Fix(drcSJWork(i)("SJH_GEN_KEI") * getTaxRate(drcSJWork(i)("SJH_KEN_DT")))
                wkRow("SKH_KEN_DT") = drcSJWork(i)("SJH_KEN_DT")
                wkRow("SKH_SYA_NM") = strSyaNm
                ' The new row is put into drcWork and carries the shop name and chain name held by
                ' the form.
                drcWork.Add(wkRow)
                wkRow = Nothing
                intCnt += 1
            End If
        Next

        ' Marks the form's data as changed before slip numbers are assigned by MakeSKDenNo.
        blnChange = True

        Call MakeSKDenNo()

        MsgBox("追加処理が完了しました" & vbCrLf & vbCrLf & _
            "   追加伝票枚数 " & intCnt.ToString & "件", MsgBoxStyle.OkOnly, "請求データ作成処理（追加）")

    End Sub

    ''' <summary>
    ''' Scans cboDenList from the top and returns False on the first item equal to paraDenNo, or
    ''' True if none matches, meaning the slip may be added. With Option Strict Off, the comparison
    ''' is late-bound.
    ''' </summary>
    Private Function CheckAddData(ByVal paraDenNo As String) As Boolean

        Dim intCnt As Integer
        'ComboBoxの頭から探索し、paraDenNoと一致する伝票NOがあればうち切り
        For intCnt = 0 To cboDenList.Items.Count - 1

            If cboDenList.Items(intCnt) = paraDenNo Then
                Return False

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' The file path is the XML folder, then a subfolder named by the chain code, then
    ''' TaxSettings.xml. A missing file is first created with default rates. It returns False when
    ''' the XML cannot be read or holds fewer than two rows. Other errors are rethrown with a
    ''' prefixed message.
    ''' </summary>
    Private Function CheckTaxSetFile() As Boolean
        Try
            Dim dataFilenameStr As String = _
                "TaxSettings.xml"
            Dim xmlFileFullPath As String
            xmlFileFullPath = System.IO.Path.Combine(ITO99Z.p_ITZ09E.p_strXMLPath, ITO99Z.p_strChainCD)
            xmlFileFullPath = System.IO.Path.Combine(xmlFileFullPath, dataFilenameStr)

            If System.IO.File.Exists(xmlFileFullPath) = False Then
                '消費税設定ファイルがない場合は製作する。
                CreateTaxSetFile(xmlFileFullPath)
            End If

            dsTaxInfo = New DataSet
            Try
                '保存されている消費税設定ファイルを読み込む
                dsTaxInfo.ReadXml(xmlFileFullPath)
            Catch ex As System.Exception
                MsgBox("消費税設定ファイルが破損しています。" & vbCrLf & _
                    "設定ファイルの読み込みに失敗しました。", MsgBoxStyle.Critical, _
                    "消費税率設定ファイル読込")

                Return False
            End Try

            ' The same two-row minimum is used in getTaxRate, and the default file holds exactly
            ' two rows.
            If dsTaxInfo.Tables.Count = 0 OrElse _
               dsTaxInfo.Tables(0).Rows.Count < 2 Then

                MsgBox("消費税設定ファイルが破損しています。", _
                       MsgBoxStyle.Exclamation, _
                       "消費税率設定ファイル検査")

                Return False
            End If

            Return True

        Catch ex As System.Exception
            Throw New Exception("消費税率設定ファイルチェック処理にてエラー" & vbCrLf _
                                & ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Builds a dataset named TaxData with a TaxSetting table of untyped, string columns, and
    ''' writes it as XML. One row holds rate 5 and one holds rate 8, each with its own changeDate.
    ''' It returns True on success and rethrows failures with a prefixed message.
    ''' </summary>
    Private Function CreateTaxSetFile(ByVal filepath As String) As Boolean
        Try

            Dim NewDs As New DataSet
            Dim NewDr As DataRow = Nothing

            Dim myTable As New DataTable
            myTable.TableName = "TaxSetting"
            myTable.Columns.Add("listNo")
            myTable.Columns.Add("taxRate")
            myTable.Columns.Add("changeDate")
            myTable.Columns.Add("VisibleFlag")

            Dim myDataSet As New DataSet()
            With myDataSet
                .DataSetName = "TaxData"
                .Tables.Add(myTable)
            End With

            '5%設定行追加
            NewDr = myDataSet.Tables(0).NewRow()
            NewDr.Item("listNo") = "1"
            NewDr.Item("taxRate") = "5"
            NewDr.Item("changeDate") = "00000000"
            NewDr.Item("VisibleFlag") = "FALSE"

            myDataSet.Tables(0).Rows.Add(NewDr)

            '8%設定行追加
            NewDr = myDataSet.Tables(0).NewRow()
            NewDr.Item("listNo") = "2"
            NewDr.Item("taxRate") = "8"
            NewDr.Item("changeDate") = "20140401"
            NewDr.Item("VisibleFlag") = "FALSE"

            myDataSet.Tables(0).Rows.Add(NewDr)

            'XMLで出力
            myDataSet.WriteXml(filepath)

            Return True
        Catch ex As System.Exception
            Throw New Exception("消費税率設定ファイル作成処理にてエラー" & vbCrLf _
                                & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns a fractional rate for checkDate, or 0 when fewer than two settings are loaded or no
    ''' changeDate is at or before checkDate.
    ''' </summary>
    Private Function getTaxRate(ByVal checkDate As String) As Decimal
        Try
            Dim chkDate As String = String.Empty
            Dim TaxRate As Decimal = 0

            If dsTaxInfo.Tables.Count = 0 OrElse _
               dsTaxInfo.Tables(0).Rows.Count < 2 Then

                Return 0

            End If

            ' Rows are walked from the newest changeDate down. The first one not later than
            ' checkDate wins, so each rate applies from its changeDate until the next one. Since
            ' the columns hold strings, both the sort and the comparison are textual, which orders
            ' eight-digit dates correctly.
            For Each dRow As DataRow In _
                     dsTaxInfo.Tables(0).Select("", "changeDate DESC")

                chkDate = GetStringItem(dRow("changeDate"))

                If checkDate >= chkDate Then
                    '適用消費税率取得
                    TaxRate = GetDecimalItem(dRow("taxRate"))

                    Exit For
                End If
            Next

            ' Converts the percentage to a multiplier, so 8 becomes 0.08.
            TaxRate = TaxRate / 100

            Return TaxRate

        Catch ex As System.Exception
            Throw New Exception("消費税率取得処理にてエラー" & vbCrLf _
                                & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string for DBNull or when ToString throws, so callers never receive Nothing
    ''' from a null cell.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
        Try

            If IsDBNull(obj) Then
                Return String.Empty
            End If

            Return obj.ToString

        Catch ex As System.Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 for DBNull or an exception, the parsed value when the text is a valid Decimal, and
    ''' OverFlowDec (default 0) when it is not.
    ''' </summary>
    Private Function GetDecimalItem(ByVal obj As Object, _
                                    Optional ByVal OverFlowDec As Decimal = 0) As Decimal
        Try
            Dim outDecimal As Decimal = 0
            If IsDBNull(obj) Then
                Return 0
            End If

            If Decimal.TryParse(obj, outDecimal) = True Then
                Return outDecimal
            Else
                Return OverFlowDec
            End If

        Catch ex As System.Exception
            Return 0
        End Try
    End Function

End Class
