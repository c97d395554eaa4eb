' Builds the print dataset for a barcode reading sheet. Each source row becomes one print row: its
' matching columns are copied, one column can be translated through a code list, and a bitmap
' barcode of the row's order item code is added. The caller sets CodeListFile and workDir before
' calling setXsd; the constructor only stores the report definition path. setXsd drives the loop,
' setColValue fills the columns, and CreateBarCodeFile configures the barcode control, whose image
' setXsd then writes as bytes into BARCODE_IMAGE.
Imports WeldeVio.ClsFuncDataSet
Imports WeldeVio.clsCodeListXml
Imports WeldeVio.clsCommon

Imports AdvanceSoftware.VBBarCode4
Imports System.IO

''' <summary>
''' バーコード読取票印字用クラス（バーコード読取票）
''' </summary>
''' <remarks></remarks>
Public Class clsBarCodeList

    '帳票定義XML
    Dim Pxml As clsPrintXml
    '帳票定義ファイル名格納
    Dim strRptDefFile As String
    '関連性記録用
    Dim chainMode As Integer
    Public Property CHAIN_MODE() As Integer
        Get
            Return chainMode
        End Get
        Set(ByVal value As Integer)
            chainMode = value
        End Set
    End Property

    'コードリスト Pxml.CodeListFileより取得
    Public CodeListFile As String

    ''' <summary>
    ''' Base directory that setXsd combines with "BarCode". Path.Combine throws on Nothing, so this
    ''' must be set before setXsd runs; otherwise setXsd shows the error and returns False.
    ''' </summary>
    Public workDir As String

    ''' <summary>
    ''' クラスコンストラクタ
    ''' </summary>
    ''' <param name="paraRptDefFile">帳票定義ファイル名格納変数</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraRptDefFile As String)

        strRptDefFile = paraRptDefFile

    End Sub



    ''' <summary>
    ''' バーコード読取り印字デーブル作成
    ''' </summary>
    ''' <param name="paraDs">出力元データセット</param>
    ''' <param name="strXsdFile">XSDファイル</param>
    ''' <param name="PrintDataSet">印字用データセット</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Function setXsd(ByVal paraDs As DataSet, _
                          ByVal strXsdFile As String, _
                          ByRef PrintDataSet As DataSet) As Boolean
        Try
            Dim outDr As DataRow = Nothing
            Dim fdsData As New WeldeVio.ClsFuncDataSet
            Dim strOldColdKey As String = String.Empty
            Dim barFileDir As String = Path.Combine(workDir, "BarCode")
            Dim imgByte() As Byte
            Dim ms As New MemoryStream

            '--印字データテーブル初期化
            PrintDataSet = New DataSet()
            '--印字データテーブル編集
            '--スキーマ読込
            PrintDataSet.ReadXmlSchema(strXsdFile)


            'DBコードマスタよりコード名称を取得するクラス
            Dim xml As clsCodeListXml
            ' Comparing Nothing with String.Empty gives True in Visual Basic, so an unset or an
            ' empty CodeListFile both skip the code list. xml then stays Nothing, and setColValue
            ' copies OL_DISP_SPACE_CD unchanged.
            If Not CodeListFile = String.Empty Then
                xml = New clsCodeListXml(CodeListFile)
                xml.initCodeList()
            End If

            ' An empty filter selects every row. The sort fixes print order: seller code, final
            ' delivery date newest first, delivery service, display space, then item code.
            Dim drsXml As DataRow() = paraDs.Tables(0).Select("", "OL_SELLER_CD,OL_FINL_DELV_DATE DESC,OL_DELV_SERVICE_CD,OL_DISP_SPACE_CD,OD_ORDER_ITEM_CD")

            For Each dataXml As DataRow In drsXml
                Dim outTBL As DataTable = PrintDataSet.Tables(0)
                outDr = outTBL.NewRow() '出力DataRow

                'nullの場合ブランク扱い
                strOldColdKey = fdsData.DB2String(dataXml("OD_ORDER_ITEM_CD"))

                ' Only columns present in both the source table and the schema-defined print table
                ' are copied. Other source columns are dropped, and print columns with no source
                ' keep their default.
                For i As Integer = 0 To paraDs.Tables(0).Columns.Count - 1
                    '印字用データテーブル存在時
                    If outTBL.Columns.Contains(paraDs.Tables(0).Columns(i).ColumnName) Then
                        setColValue(outDr, dataXml, paraDs.Tables(0).Columns(i).ColumnName, xml)
                    End If
                Next

                '商品バーコード作成
                Dim bcCtrl As New BarCodeControl
                ' Errors inside CreateBarCodeFile are shown and rethrown, so no image is taken
                ' for a rejected code.
                CreateBarCodeFile(bcCtrl, strOldColdKey)
                ' The stream is shared across iterations, so it is emptied first; otherwise each
                ' row's bytes would also carry the bitmaps of earlier rows.
                ms.SetLength(0)
                Using bcImg As System.Drawing.Image = bcCtrl.GetBarCodeImage(System.Drawing.Imaging.ImageFormat.Bmp)
                    bcImg.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
                End Using
                bcCtrl.Dispose()
                ' ToArray copies the whole BMP-encoded image, which is stored as the row's barcode
                ' column.
                imgByte = ms.ToArray
                fdsData.setObj2DrNoNull(outDr, "BARCODE_IMAGE", imgByte)

                outTBL.Rows.Add(outDr)
                outTBL = Nothing
            Next

            Return True

        Catch ex As Exception
            ' Any failure, including a rethrown barcode error, ends the build. Rows added before
            ' it remain in PrintDataSet while the caller receives False.
            MsgBox("バーコード読取り表データ取得エラー:" + ex.Message + vbCrLf + ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' バーコードファイルの作成
    ''' </summary>
    ''' <param name="barCtrl">バーコードコントロール</param>
    ''' <param name="itemCode">商品コード</param>
    ''' <remarks></remarks>
    Private Sub CreateBarCodeFile(ByRef barCtrl As BarCodeControl, ByVal itemCode As String)

        ' The control comes from setXsd, which reads its image afterwards and disposes it.
        Try
            ' Repainting is switched off while the layout properties are set and switched back on
            ' just before Value is assigned.
            barCtrl.RePaint = False
            barCtrl.Type = 1
            barCtrl.Unit = 0
            barCtrl.DpiX = 100.0
            barCtrl.DpiY = 100.0
            barCtrl.Zoom = 0
            barCtrl.Element = 1
            barCtrl.BarHeight = 83.0
            barCtrl.BarWidth = 213.0
            barCtrl.CharSize = 0.0
            barCtrl.Rotate = 0
            barCtrl.ShowMessage = True
            barCtrl.ShowBearer = False
            barCtrl.FlatHeight = True
            barCtrl.CheckCharMode = False
            barCtrl.BlackRatio = 100
            barCtrl.BarRatio = 2.0
            barCtrl.CharGap = 0.0
            barCtrl.Quiet = 0.0
            barCtrl.RePaint = True

            ' Value is assigned last, after every layout property is in place.
            barCtrl.Value = itemCode

        Catch ex As Exception
            MsgBox("バーコード読取り表出力エラー:" + ex.Message + vbCrLf + ex.StackTrace)
            Throw
        End Try
    End Sub


    ''' -----------------------------------------------------------------
    ''' Sub setColValue 一覧印字データ編集
    ''' -----------------------------------------------
    ''' <summary>
    ''' コードリストを元にTBLのカラムを操作する
    ''' </summary>
    ''' <history>
    ''' 
    ''' </history>
    ''' -----------------------------------------------------------------
    Private Sub setColValue(ByVal inputRow As DataRow, _
                            ByVal sourceRow As DataRow, _
                            ByVal colName As String, _
                            ByVal CodeList As clsCodeListXml)
        ' Errors are rewrapped with the method name, so setXsd's message shows that the column
        ' copy failed.
        Try
            Dim fdsData As New WeldeVio.ClsFuncDataSet

            '変換対象データがnullの場合何もしない
            If IsDBNull(sourceRow(colName)) Then
                ' A null source value leaves the target column at its default; nothing is written.
                Exit Sub
            Else
                ' Names are upper-cased before matching, so the code list rule applies whatever
                ' the case of the source column name.
                Dim colN As String = colName.ToUpper
                Select Case colN
                    'Nullでない場合XMLに設定必須
                    Case "OL_DISP_SPACE_CD"
                        ' With a code list, the looked-up result from the CATEGORY_CODE list is
                        ' stored; without one, the raw value is copied.
                        If Not IsNothing(CodeList) Then
                            '入力データの変換
                            fdsData.setObj2DrNoNull(inputRow, colName, CodeList.getFindCodeToNoCode("CATEGORY_CODE", _
                                                                                                    sourceRow(colName), 11, _
                                                                                                    "  "))
                        Else
                            fdsData.setObj2DrNoNull(inputRow, colName, sourceRow(colName))
                        End If

                    Case Else
                        fdsData.setObj2DrNoNull(inputRow, colName, sourceRow(colName))
                End Select
            End If

        Catch ex As Exception
            Throw New Exception("値設定処理にて予期せぬエラーが発生しました[setColValue]" & vbCrLf & ex.Message)

        End Try

    End Sub


End Class
