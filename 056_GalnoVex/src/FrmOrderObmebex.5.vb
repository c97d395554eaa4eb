' Exports the checked rows of the order list to a fixed-width text file and then stamps those rows
' as exported in the database. Fileout drives the flow: it validates the path, then makeOutDataSet
' re-reads each checked row from the database and makeCSVfile writes one line per row. UpdateDate
' then writes the current time into the configured column. makeOutDataSet fills the form-level
' updateWhereAryLst, and UpdateDate reads it, so makeOutDataSet must run first in the same export.
' The chosen path is saved to and read back from an XML settings file under DISPLAY_ID.
Option Strict Off
Option Explicit On
Imports WeldeVio
Imports GarleDex
Imports IT2ShareInfo.clsShareInfo
Imports ZenmeRa

Partial Public Class FrmOrderObmebex
    Inherits System.Windows.Forms.Form

    '--【ユーザ環境設定ファイル】-------------------------------
    '表示ID

    '取得DATAROWS

    '---------------------------------------------------------------------------
    '
    ' 機能：出力データ作成
    ' 引数：DataSet
    ' 戻値：Boolean True:対象あり False:対象なし
    ' 備考：
    '
    '---------------------------------------------------------------------------
    Private Function makeOutDataSet(ByRef Ds As DataSet) As Boolean
        ' Ds is ByRef, so when Fileout passes an unassigned DataSet, the new one created here is
        ' handed back to the caller. Rows from every checked list row accumulate in it through
        ' Merge.
        Try
            Dim blnExCode As Boolean = False
            If IsNothing(Ds) Then Ds = New DataSet
            Dim Ht As IT2EXHashTable

            ' The list is rebuilt on every call, so UpdateDate only stamps the rows picked up by
            ' the latest export.
            updateWhereAryLst = New ArrayList
            Dim Ds2 As DataSet

            '条件取得
            For i As Integer = 0 To ListDataDataRowAry.Length - 1
                ' A row counts as checked when its check column converts by CStr to "true" in any
                ' letter case. A DBNull in that column makes CStr throw.
                If CStr(ListDataDataRowAry(i)(scr.getExtraValue("CHECK_BOX_KEY"))).ToUpper = "TRUE" Then
                    blnExCode = True

                    Ht = New IT2EXHashTable
                    ' The first key is an SQL expression that formats the column as 'yyyy-mm-dd
                    ' hh:nn:ss', so the row's value must match that text. The same three-entry
                    ' table later becomes the WHERE condition of the update.
                    Ht.Add("format(" & scr.getExtraValue("WHERE_KEY1") & ",'yyyy-mm-dd hh:nn:ss')", ListDataDataRowAry(i)(scr.getExtraValue("WHERE_KEY1")))
                    Ht.Add(scr.getExtraValue("WHERE_KEY2"), ListDataDataRowAry(i)(scr.getExtraValue("WHERE_KEY2")))
                    Ht.Add(scr.getExtraValue("WHERE_KEY3"), ListDataDataRowAry(i)(scr.getExtraValue("WHERE_KEY3")))
                    scr.setSingleDBData("DSGET", Ht)

                    updateWhereAryLst.Add(Ht)
                    scr.getSingleDBDataSet(Ds2, "DSGET")

                    ' Only the first table of each per-row result is merged, so the output holds
                    ' one set of rows per checked list row.
                    Ds.Merge(Ds2.Tables(0))

                End If
            Next

            ' True only when at least one row was checked. This is what stops Fileout from writing
            ' an empty file.
            Return blnExCode

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    '-----------------------------------------------------------------------------------------------------------------------
    '
    ' 機能：データ更新処理
    ' 引数：String 更新項目
    ' 戻値：Boolean
    ' 備考：
    '
    '-----------------------------------------------------------------------------------------------------------------------
    Private Function UpdateDate(ByVal strType As String) As Boolean
        Dim DB As clsBaseEngine
        Dim DRCKD As DataRow
        Try
            Dim objSqlSelect As New ZenmeRa.clsSQLEdit
            Dim Query As String
            Dim Ht As IT2EXHashTable
            Dim Ht2 As New IT2EXHashTable

            ' Ht2 is the SET part for every update: the column named by strType receives one Now()
            ' value, so all rows in the batch share the same timestamp.
            Ht2.Add(strType, Now())

            '--------------- トランザクション開始 ---------------
            DB = Info.DBECTL.getEngine(scr.getMainDBEngineName_S("DSGET"))
            DB.engineStart(True)

            DB.makeDataRowUpdate(DRCKD, scr.getExtraValue("UPDATE_SQL_ID"))

            For i As Integer = 0 To updateWhereAryLst.Count - 1
                Ht = New IT2EXHashTable
                ' Each query takes its WHERE condition from one stored key table and gets a fresh,
                ' empty Ht. Each selected row therefore gets its own UPDATE.
                Query = objSqlSelect.makeSQLUpdate(DRCKD, Ht2, updateWhereAryLst(i), Ht, "")
                DB.executeSQL(Query)
            Next

            ' The commit comes only after every row is updated, so a failure on any row rolls back
            ' the whole batch.
            DB.engineTransCommit()
            Return True

        Catch ex As Exception
            Try
                ' A failure in the rollback is swallowed so that the original exception is the one
                ' rethrown.
                DB.engineTransRollBack()
            Catch ex2 As Exception
            End Try

            Throw ex
        End Try
    End Function
    '-----------------------------------------------------------------------------------------------------------------------
    '
    ' 機能：Object -> String変換
    ' 引数：Object
    ' 戻値：String
    ' 備考：
    '
    '-----------------------------------------------------------------------------------------------------------------------
    Private Function DrItem2String(ByVal obj As Object) As String
        Try
            ' Both DBNull and Nothing become "", so a missing column value reaches getFixString as
            ' an empty string.
            If IsDBNull(obj) = True Then
                Return ""
            ElseIf IsNothing(obj) = True Then
                Return ""
            Else
                Return CStr(obj)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The path is written into the FILE_PATH entry under DISPLAY_ID. When initWriteXml fails, the
    ''' method returns without a message.
    ''' </summary>
    Private Sub setFilePathRec(ByVal strFilePath As String)
        Try

            SettingGn = New clsGeneralXml(SettingGnFilePath)

            If SettingGn.initWriteXml = False Then
                Exit Sub
            End If

            SettingGn.setEditValue(DISPLAY_ID, "FILE_PATH", strFilePath)

            SettingGn.xmlFileMake()

        Catch ex As Exception
            ' A save failure is only reported as information, because the file has already been
            ' written by this point.
            MsgBox("ファイルパスの保存に失敗しました。" & vbCrLf &
                   "ファイルの出力処理には影響は有りませんので、処理を続行してください。", MsgBoxStyle.Information, Text)
        End Try
    End Sub
    ''' <summary>
    ''' When the settings file cannot be read, the GoTo jumps past the Return, so the function
    ''' yields Nothing, whereas an exception yields "". Callers should treat both as meaning no
    ''' saved path.
    ''' </summary>
    Private Function getFilePathRec() As String
        Try
            SettingGn = New clsGeneralXml(SettingGnFilePath)

            If SettingGn.initReadXml = False Then
                GoTo errproc
            End If
            Return SettingGn.getValue(DISPLAY_ID, "FILE_PATH")
        Catch ex As Exception
            Return ""
        End Try
errproc:
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Fileout()
        Catch ex As Exception
            ' Exceptions that Fileout rethrows end here and are shown with their message and stack
            ' trace.
            MsgBox("ファイル出力処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub
    Private Sub Fileout()
        Dim ds As DataSet
        Try
            ' checkFilePath shows its own message and returns False when the path is empty, the
            ' folder is missing, or the user declines to overwrite.
            If checkFilePath() = False Then Exit Sub

            Cursor = Cursors.WaitCursor

            '出力データ作成
            If makeOutDataSet(ds) = False Then
                MsgBox("対象が選択されていません", MsgBoxStyle.Exclamation, Text)
                Exit Sub
            End If
            'ファイル作成
            If makeCSVfile(ds, txtFilePath.Text) = False Then
                MsgBox("ファイル出力処理でエラーが発生しました", MsgBoxStyle.Critical, Text)
                Exit Sub
            End If

            '出力成功なら
            UpdateDate(scr.getExtraValue("UPDATE_FILE"))
            '出力先パスを保存
            setFilePathRec(txtFilePath.Text)

            '再検索
            Me.SearchButtonClick()

            MsgBox("ファイル出力処理が完了しました", vbInformation, Me.Text)
            Exit Sub
        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally also restores the cursor on the early Exit Sub paths and when an
            ' exception is thrown.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Function checkFilePath() As Boolean
        Try
            If txtFilePath.Text = String.Empty Then
                MsgBox("ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Text)
                Return False
            End If
            ' For a bare file name such as "out.txt", GetDirectoryName returns "", and
            ' Directory.Exists("") is False, so a path without a folder is rejected.
            If IO.Directory.Exists(IO.Path.GetDirectoryName(txtFilePath.Text)) = False Then
                MsgBox("入力されたファイルパスはディレクトリが存在しません", MsgBoxStyle.Exclamation, Text)
                Return False
            End If
            If IO.File.Exists(txtFilePath.Text) Then
                If MsgBox("既にファイルが存在します。上書きしますがよろしいですか", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Text) <> MsgBoxResult.Yes Then Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Despite its name, the method writes fixed-width lines, not comma-separated ones: each field
    ''' is padded by getFixString and fields are concatenated with no separator.
    ''' </summary>
    Private Function makeCSVfile(ByRef ds As DataSet, ByVal strFilePath As String) As Boolean
        Dim sw As IO.StreamWriter
        Try

            Dim StrEdit As New WeldeVio.ClsFuncStringEdit
            Dim strWriteBuf As String
            Dim DrAry() As DataRow
            ' Lines are written in order-number then order-line order, whatever order the rows
            ' were checked in.
            DrAry = ds.Tables(0).Select("", "CKOL_ORDER_NO,CKOD_ORDER_LINE_NO ")

            ' Append is False, so an existing file is overwritten, as the user agreed in
            ' checkFilePath.
            sw = New IO.StreamWriter(strFilePath, False, System.Text.Encoding.GetEncoding("Shift-JIS"))
            For i As Integer = 0 To DrAry.Length - 1
                strWriteBuf = ""
                '1.伝票種別（ARS2501）部門NO（WSSHIPORDERHEADER）		2.部門CD（LOCATION）	【空白】（初期値）3.ZERO *8 4.ZERO *0	5.入荷場所コード(CUSTOMER)
                strWriteBuf += "1011"
                strWriteBuf += "0000"
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_SHIP_PLACE_SHORT")), 1, 8, 0)
                strWriteBuf += StrEdit.getFixString("", 0, 20, 0)
                '6.伝票発行日（ARS2501）	7.納品日（ARS2501）	8.ZERO *3 9.買手心得事業所コード（大阪* 6) 10. ZERO*0（店が入る）
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_ORDER_DATE")), 0, 8, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_DELV_DATE")), 0, 8, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_BUYER_SEIKYO_CD")), 0, 3, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_BUYER_JIGYO_CD")), 1, 6, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_BUYER_JIGYO_CD")) & DrItem2String(DrAry(i)("CKOL_PRODUCT_TYPE")), 1, 8, 0)
                strWriteBuf += StrEdit.getFixString("", 0, 16, 0)
                '11. 部門（ARS2501）						12.　課（ARS2501）	13. 種類（ARS2501）	14.　ZEROで２	15．JAN-CODE			16.　ZERO 4	17. 入り数 4	18.　ZERO2	19.　入数 6
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_SECTION_CD")), 1, 4, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_SALE_TYPE")), 1, 2, 0)
                strWriteBuf += StrEdit.getFixString("", 0, 2, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_JAN_CD")), 0, 13, 0)
                strWriteBuf += StrEdit.getFixString("0", 1, 4, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_UNIT")), 1, 4, 0)
                strWriteBuf += StrEdit.getFixString("", 0, 2, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_UNIT_QUANT")), 1, 6, 0)
                '20. 伝票番号（ARS2501）	21．伝票行番号（ARS2501）	22. ZERO1	23. ZERO3
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_ORDER_NO")), 1, 10, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_ORDER_LINE_NO")), 1, 2, 0)
                strWriteBuf += StrEdit.getFixString("0", 1, 1, 0)
                strWriteBuf += StrEdit.getFixString("0", 1, 3, 0)

                '22. 納品数(ARS2501数量単位（規格）納品方法　16－29 CS部）
                If DrItem2String(DrAry(i)("CKOL_DELV_FORM_CD")) = "1" Then
                    '23. ZERO*4 24. 納品単位（ARS2501数量単位（規格）発注単位（SINの21－25CS合計)）
                    strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_UNIT_QUANT")), 1, 4, 0)
                    strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_UNIT")), 1, 4, 0)
                Else
                    '23. ZERO*4 24. 納品単位（ARS2501数量単位（規格）発注単位（SINの21－25CS合計)）
                    strWriteBuf += StrEdit.getFixString("0", 1, 4, 0)
                    strWriteBuf += StrEdit.getFixString("0", 1, 4, 0)
                End If

                '24. ZERO*0 25．ZERO*0	26. ZERO*0 27. ZERO*0
                strWriteBuf += StrEdit.getFixString("0", 1, 6, 0)
                strWriteBuf += StrEdit.getFixString("0", 1, 4, 0)
                '25. (ARS2500発注数を原単位にした発注個数)
                If DrItem2String(DrAry(i)("CKOL_DELV_FORM_CD")) = "1" Then
                    strWriteBuf += StrEdit.getFixString("0", 1, 6, 0)
                Else
                    strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_QUANT")), 1, 6, 0)
                End If
                strWriteBuf += StrEdit.getFixString("0", 1, 6, 0)

                '28. 代区分
                strWriteBuf += StrEdit.getFixString("", 0, 5, 0)
                '29. 商品名称（SINの2－31）	30. ZERO*0	31. 商品名（SINの77-105）	32. 品番（ARS2501)
                strWriteBuf += StrEdit.getFixString("", 0, 28, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_ITEM_NAME")), 10, 25, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_USER_ITEM_CD")), 0, 13, 0)
                '33. 色(SINの155-165)	34. ZERO1	35．規格（SINの166－175）	36，ZERO*2
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_COLOR")), 10, 7, 0) _
                     & StrEdit.getFixString("", 0, 1, 0) & StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_SIZE")), 10, 5, 0) _
                     & StrEdit.getFixString("", 0, 2, 0)
                strWriteBuf += StrEdit.getFixString("", 0, 10, 0)

                '37. 先方枝番・小売店コード（ARS25012)小売卸区分（SINの237）ハイフロ部署コード（ARS2501）	ライン（SINの82-84）	39. 納品日（ARS）	備考（ブランク）（ARS） 40. PK 41.仮場所 42. 仮入数 ZERO*1
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_STORE_DIST_CD")), 0, 3, 0) _
                    & StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_SECTION_CD")), 0, 1, 0) _
                    & StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_PRODUCT_TYPE")), 0, 1, 0) _
                    & StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_LINE_CD")), 0, 3, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_STORE_DELV_DATE")), 0, 8, 0)
                '梱包コードが2桁の場合
                If DrItem2String(DrAry(i)("CKOL_PACKING_CD")).Length = 2 Then
                    strWriteBuf += StrEdit.getFixString("   " & DrItem2String(DrAry(i)("CKOL_PACKING_CD")), 0, 5, 0) _
                        & StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_SHIP_PLACE")), 0, 13, 0) _
                        & StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_DELV_FORM_CD")), 0, 1, 0) _
                        & Mid(StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_SELLER_CD")), 0, 13, 0), 5, 6)
                Else
                    strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_PACKING_CD")), 0, 5, 0) _
                        & StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_SHIP_PLACE")), 0, 13, 0) _
                        & StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_DELV_FORM_CD")), 0, 1, 0) _
                        & Mid(StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_SELLER_CD")), 0, 13, 0), 5, 6)
                End If
                strWriteBuf += StrEdit.getFixString("", 0, 5, 0)
                strWriteBuf += StrEdit.getFixString("0", 1, 1, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_DELV_PLACE_CD")), 0, 3, 0)

                '43. ITEM CODE 44. 単価 45. 掛け率 46. 金額 47. 消費税
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_ITEM_CD")), 0, 6, 0)
                ' This is the only field given a last argument of 2, while every other field
                ' passes 0.
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_ORIGNL_PRICE")), 1, 11, 2)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_SELL_PRICE")), 1, 9, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_AMOUNT_ORIGNL_PRICE")), 1, 10, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_AMOUNT_SELL_PRICE")), 1, 10, 0)

                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_SALE_NO")), 0, 6, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOL_ORDER_TYPE")), 0, 2, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_KIND_CD")), 0, 2, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_SELL_PLACE")), 0, 3, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_LINE_CD")), 0, 3, 0)
                strWriteBuf += StrEdit.getFixString(DrItem2String(DrAry(i)("CKOD_FRESH_TYPE")), 0, 1, 0)
                strWriteBuf += StrEdit.getFixString("", 0, 34, 0)
                strWriteBuf += StrEdit.getFixString("", 0, 3, 0)
                strWriteBuf += StrEdit.getFixString("", 0, 10, 0)


                ' WriteLine ends each record with the writer's newline, so each selected row
                ' becomes one line.
                sw.WriteLine(strWriteBuf)
            Next
            sw.Flush()
            Return True
        Catch ex As Exception
            Throw ex
        Finally
            ' If the StreamWriter constructor failed, sw is Nothing and Close throws. That error
            ' is swallowed so the original exception still propagates.
            Try
                sw.Close()
            Catch ex As Exception

            End Try
        End Try
    End Function

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' The dialog starts in the folder of the current path when that folder exists and also
            ' preselects the current name. Otherwise it starts at C:\.
            If txtFilePath.Text <> String.Empty Then
                If IO.Directory.Exists(IO.Path.GetDirectoryName(txtFilePath.Text)) Then
                    SaveFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(txtFilePath.Text)
                    SaveFileDialog1.FileName = txtFilePath.Text
                Else
                    SaveFileDialog1.InitialDirectory = "C:\"
                End If
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If

            ' The box takes the dialog's FileName only when the user confirms the dialog.
            If SaveFileDialog1.ShowDialog() = DialogResult.OK AndAlso SaveFileDialog1.FileName <> String.Empty Then
                txtFilePath.Text = SaveFileDialog1.FileName
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

End Class
