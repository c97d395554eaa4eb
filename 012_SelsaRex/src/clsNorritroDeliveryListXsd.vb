' Builds the print table for a delivery list from a report schema, copying each sorted order line
' into it and then repeating the whole set once per requested copy. setXsd fills a schema-only
' clone of the print dataset, then imports those rows into the real print table, with NO_OF_COPY
' numbering each set. The class also carries the same GetDecimalItem as clsNonPackingSendProofXSD.
' It adds a routine that configures a barcode control for Code39 and a check-digit routine with
' weights 1 and 3.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.IO
Imports WeldeVio.ClsFuncDataSet
Imports AdvanceSoftware.VBBarCode4
Imports System.Windows.Forms

Public Class clsNorritroDeliveryListXsd

    Private Pxml As clsPrintXml
    Private strRptDefFile As String

    ''' <summary>
    ''' Keeps the definition path; setXsd returns False if that file cannot be loaded.
    ''' </summary>
    Public Sub New(ByRef paraRptDefFile As String)

        strRptDefFile = paraRptDefFile
    End Sub

    ''' <summary>
    ''' Returns True once PrintDataSet holds the lines of paraDs.Tables(0) repeated copies times, at
    ''' least once. Returns False if the definition or its data map cannot be read, or after an
    ''' exception has been shown in a message box.
    ''' </summary>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet, copies As Integer) As Boolean

        Try
            Dim row As DataRow = Nothing
            Dim dataAry As DataRow() = Nothing
            Dim func As New WeldeVio.ClsFuncDataSet
            Dim memStream As New MemoryStream
            'ＸＳＤに渡すテーブル
            Dim DsTable As New DataSet
            Dim strColumn As String = String.Empty
            Dim strWork As String = String.Empty
            Dim requiredCopies As Integer = 0

            '定義ファイルを読込む
            Pxml = New clsPrintXml
            If Pxml.initReadXml(strRptDefFile) = False Then
                Return False
            End If
            'ＸＳＤインスタンス生成
            PrintDataSet = New DataSet
            '対象ＸＳＤファイル読込み
            PrintDataSet.ReadXmlSchema(strXsdFile)

            ' DsTable shares the print schema but none of its rows, and is the source for every
            ' copy imported below.
            DsTable = PrintDataSet.Clone()
            ' A definition without a readable data map ends the run with False.
            If Pxml.getDataMapDataRowAry(dataAry) = False Then
                Return False
            End If

            ' Rows are sorted by buyer, seller, delivery destinations, dates and category codes
            ' down to trade number and line number, and that order is the print order within each
            ' copy.
            For Each outRow As DataRow In paraDs.Tables(0).Select("", "OL_BUYER_CD, " & _
                                                                               "OL_SELLER_CD, " & _
                                                                               "OL_DIRCT_DELV_CD, " & _
                                                                               "OL_FINL_DELV_CD, " & _
                                                                               "OL_CORRECT_DIRCT_DELV_DATE, " & _
                                                                               "OL_FINL_DELV_DATE, " & _
                                                                               "OL_ORDER_DATE, " & _
                                                                               "OL_MAJOR_CATEG, " & _
                                                                               "OL_TRADETYPE_CD, " & _
                                                                               "OL_GOODS_CATEG_CD, " & _
                                                                               "OL_ORDER_CATEG_CD, " & _
                                                                               "OL_EOS_CD, " & _
                                                                               "OL_DELV_SERVICE_CD, " & _
                                                                               "OL_TAXTYPE_CD, " & _
                                                                               "OL_TRADE_NUMBER, " & _
                                                                               "OD_LINE_NO")
                ' Select with an empty filter returns every row, so this test holds whenever the
                ' loop body runs. requiredCopies becomes copies as soon as paraDs has a line, and
                ' stays 0 when it has none.
                If paraDs.Tables(0).Select("", "OL_BUYER_CD, " & _
                                                                               "OL_SELLER_CD, " & _
                                                                               "OL_DIRCT_DELV_CD, " & _
                                                                               "OL_FINL_DELV_CD, " & _
                                                                               "OL_CORRECT_DIRCT_DELV_DATE, " & _
                                                                               "OL_FINL_DELV_DATE, " & _
                                                                               "OL_ORDER_DATE, " & _
                                                                               "OL_MAJOR_CATEG, " & _
                                                                               "OL_TRADETYPE_CD, " & _
                                                                               "OL_GOODS_CATEG_CD, " & _
                                                                               "OL_ORDER_CATEG_CD, " & _
                                                                               "OL_EOS_CD, " & _
                                                                               "OL_DELV_SERVICE_CD, " & _
                                                                               "OL_TAXTYPE_CD, " & _
                                                                               "OL_TRADE_NUMBER, " & _
                                                                               "OD_LINE_NO").Length > 0 Then
                    requiredCopies = copies
                End If

                Call func.DB2String(outRow("OL_TRADE_NUMBER"))

                '行追加
                row = DsTable.Tables(0).NewRow
                For i As Integer = 0 To paraDs.Tables(0).Columns.Count - 1
                    strColumn = paraDs.Tables(0).Columns(i).ColumnName
                    If DsTable.Tables(0).Columns.Contains(strColumn) = True Then
                        ' The order category, delivery service and tax type codes print as "0"
                        ' when null; every other column is copied as is.
                        If strColumn = "OL_ORDER_CATEG_CD" _
                            Or strColumn = "OL_DELV_SERVICE_CD" _
                            Or strColumn = "OL_TAXTYPE_CD" Then
                            If IsDBNull(outRow(strColumn)) = True Then
                                Call func.setObj2DrNoNull(row, strColumn, "0")
                            Else
                                Call func.setObj2DrNoNull(row, strColumn, outRow(strColumn))
                            End If
                        Else
                            Call func.setObj2DrNoNull(row, strColumn, outRow(strColumn))
                        End If
                    End If
                Next
                ' Each staged row starts as copy 1.
                Call func.setObj2DrNoNull(row, "NO_OF_COPY", 1)
                DsTable.Tables(0).Rows.Add(row)
                ' Commits each staged row right after it is added.
                DsTable.AcceptChanges()
            Next

            Dim wkTbl As DataTable
            wkTbl = PrintDataSet.Tables(0)

            ' The first copy goes straight into the print table.
            For Each workRow As DataRow In DsTable.Tables(0).Rows
                wkTbl.ImportRow(workRow)
            Next

            ''専用納品明細書が有る場合
            If requiredCopies > 1 Then
                'ユーザー希望部数分繰り返し
                For i As Integer = 2 To requiredCopies
                    '行追加
                    For Each workRow As DataRow In DsTable.Tables(0).Rows
                        ' With copies = 3 and 4 staged rows, copies 2 and 3 are appended as whole
                        ' sets, giving 12 rows numbered 1,1,1,1,2,2,2,2,3,3,3,3. ImportRow copies
                        ' the row, so renumbering the staged row leaves rows already imported
                        ' unchanged. Copies of 1 or less print one set.
                        Call func.setObj2DrNoNull(workRow, "NO_OF_COPY", i)
                        wkTbl.ImportRow(workRow)
                    Next
                Next
            End If

            wkTbl = Nothing

            Return True
        Catch ex As Exception
            MsgBox("得意先専用納品明細書出力エラー:" + ex.Message + vbCrLf + ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same conversion as in clsNonPackingSendProofXSD: null gives 0, unparsable text gives
    ''' OverFlowDec, and an exception gives 0.
    ''' </summary>
    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = 0) As Decimal
        Dim SetValue As Decimal
        Try
            SetValue = 0D
            If IsDBNull(obj) = True Then
                Return 0D
            Else
                If Decimal.TryParse(obj, SetValue) = True Then
                    Return SetValue
                Else
                    Return OverFlowDec
                End If
            End If
        Catch ex As Exception

        End Try
        Return 0D
    End Function

    ''' <summary>
    ''' Sets up the caller's barcode control for Code39 in centimetres at 100 dpi, with no text,
    ''' bearer bars or check character, then assigns itemCode. Errors appear in a message box and
    ''' are not passed on.
    ''' </summary>
    Private Sub CreateBarCodeFile(ByRef barCtrl As AdvanceSoftware.VBBarCode4.BarCodeControl, ByVal itemCode As String)

        Try
            With barCtrl
                ' Repainting is off while the properties change and is turned back on before the
                ' value is assigned.
                .RePaint = False

                '作成するバーコードのタイプ設定
                '   Code39
                '   Code128
                '   EAN13
                '   など
                .Type = AdvanceSoftware.VBBarCode4.BarCodeType.Code39

                '長さの単位設定
                '   CM = 0
                '   Inchi = 1
                .Unit = AdvanceSoftware.VBBarCode4.Unit.CM

                .DpiX = 100
                .DpiY = 100

                'ズームレート設定
                '   0 = 100%
                '   1 = 90%
                '   2 = 75%
                .Zoom = 0

                '元の因子の初期値　(による)
                .Element = 1

                'バーコードの高さ
                .BarHeight = 50

                'バーコードの幅
                .BarWidth = 300

                '文字の大きさ
                .CharSize = 6

                '向き設定
                '   0 = 0°
                '   1 = 90°
                '   2 = 180°
                '   3 = 270°
                .Rotate = AdvanceSoftware.VBBarCode4.Rotate.Rotate0

                'メッセージの表示
                '   True  = 表示する
                '   False = 表示しない
                .ShowMessage = False

                'ベアラーバー
                '   True  = 表示する
                '   False = 表示しない
                .ShowBearer = False

                'フラットバーの高さ
                '   True  = 最大
                '   False = 最小
                .FlatHeight = True

                '（Code39にて）チェックデジット
                '   True  = 1桁加算する
                '   False = 加算しない
                .CheckCharMode = False

                '黒バーの領域比率
                .BlackRatio = 100

                '縦横のバーコード比率
                .BarRatio = 2.0

                'キャラクタギャップ（(Code39,Code128にて）文字間隔
                .CharGap = 0

                'クワイエットゾーン
                .Quiet = 0

                .RePaint = True

                '値を設定する
                .Value = itemCode
            End With
        Catch ex As Exception
            MsgBox("納品明細書 バーコード取得エラー:" + ex.Message + vbCrLf + ex.StackTrace)
        End Try

    End Sub

  ''' <summary>
  ''' Computes a mod-10 check digit. Digits at odd positions counted from the left weigh 1 and even
  ''' positions weigh 3, and the result is ten minus the last digit of the weighted sum, reduced to
  ''' its last digit. For "12" the sum is 1 + 2×3 = 7 and the result is 3. For "123" the sum is 1 +
  ''' 3 + 2×3 = 10 and the result is 0. An empty string gives 0.
  ''' </summary>
  Public Function CheckDidit_Calculation(ByVal prmnum As String) As Long

    Dim intCount As Long

    Dim tmpOdd As Long
    Dim tmpEven As Long
    Dim tmpTotal As Long

    Try

      For intCount = 1 To Len(prmnum)
        If intCount Mod 2 = 0 Then
            ' A character CLng cannot convert raises an exception, which is rethrown to the
            ' caller.
            tmpEven = tmpEven + CLng(Mid(prmnum, intCount, 1))
        Else
            tmpOdd = tmpOdd + CLng(Mid(prmnum, intCount, 1))
        End If
      Next intCount

      tmpTotal = tmpEven * 3 + tmpOdd


      ' Right keeps only a last digit twice: once of the total, and once of ten minus it, so a
      ' last digit of 0 yields 0 instead of 10. The string results are converted back to numbers
      ' implicitly.
      CheckDidit_Calculation = Right(CLng(10 - Right(CStr(tmpTotal), 1)), 1)

    Catch exc As Exception
      Throw exc
    End Try

  End Function
End Class
