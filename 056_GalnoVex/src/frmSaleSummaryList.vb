' Shows summary sale data on a form derived from frmSaleListBase and exports it to a Shift-JIS CSV
' file. Construction with shared info fixes the screen and report identifiers, and OnLoad runs the
' base load before MakeInitDisplay. makeCSVfile writes one line for each row in the first table of
' the DataSet it receives. Its 18 columns match, in order and formatting arguments, the first 18
' columns of the store export, ending at the special-price or service flag.
Imports WeldeVio.ClsFuncDataEdit

Public Class frmSaleSummaryList
    Inherits GalnoVex.frmSaleListBase

    ''' <summary>
    ''' Constructor for the Windows Forms designer; it leaves DISPLAY_ID, DISPLAY_NAME and REPORT_ID
    ''' unassigned.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。
    End Sub

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)

        ' The shared info reaches the base form before InitializeComponent runs.
        MyBase.New(paraInfo)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。
        DISPLAY_ID = "DISP_FrmSaleSummaryList"
        ' Set after the controls are built; REPORT_ID ties this form to the SALE_SUMMARY report.
        DISPLAY_NAME = "SaleSummaryList"
        REPORT_ID = "SALE_SUMMARY"

    End Sub


    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Runs after MyBase.OnLoad has completed.
        MakeInitDisplay()

    End Sub

    ''' <summary>
    ''' Any exception is rethrown rather than turned into False, so a returned value is always True.
    ''' </summary>
    Public Overrides Function makeCSVfile(ByRef ds As DataSet, ByVal strFilePath As String) As Boolean
        'CSV出力ファイルの作成。
        '１レコードずつstream書き込みを行う
        Dim sw As System.IO.StreamWriter
        Dim dr() As DataRow
        Dim strOutData As String
        Dim i As Integer
        Dim fes As New WeldeVio.ClsFuncStringEdit

        Try
            ' With an empty filter and sort, Select returns all rows of the first table; if the
            ' DataSet has no tables, the error propagates to the caller.
            dr = ds.Tables(0).Select("", "")

            '書き込むファイルが既に存在している場合は、上書きする
            sw = New System.IO.StreamWriter(strFilePath, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

            ' Zero rows means no lines are written, but the file has already been created or
            ' emptied.
            For i = 0 To dr.Length - 1
                ' The line has 18 fields separated by commas; the last field, the service flag, is
                ' added without a trailing comma.
                strOutData = ""
                '取得項目を出力文字列に編集する
                '【データ作成日】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_DATA_MAKE_DATE")), 0, 8, 0) + ","
                '【取引先コード】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_SELLER_CD")), 1, 13, 0) + ","
                '【取引先名】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_SELLER_NAME")), 9, 30, 0) + ","
                '【分類コード】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_BIND_NO")), 1, 4, 0) + ","
                '【売場コード】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_SALE_POST")), 1, 3, 0) + ","
                '【JANコード】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_JAN_CD")), 0, 13, 0) + ","
                '【商品ｺｰﾄﾞ】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_ITEM_CD")), 1, 6, 0) + ","
                '【規格】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_ITEM_STANDRAD")), 9, 25, 0) + ","
                '【企画区分コード】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_SALE_PLAN_NO")), 1, 6, 0) + ","
                '【企画区分名】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_SALE_PLAN_NAME")), 9, 20, 0) + ","
                '【ルートコード】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_ROUTE_CD")), 0, 1, 0) + ","
                '【納品日】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_DELV_DATE")), 0, 8, 0) + ","
                '【単位】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_UNIT")), 5, 7, 2) + ","
                '【ケ－ス入数】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_UNIT_QUANT")), 5, 6, 1) + ","
                '【納品数量】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_QUANT")), 5, 11, 2) + ","
                '【原単価】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_ORIGNL_PRICE")), 5, 10, 2) + ","
                '【原価金額】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_AMOUNT_ORIGNL_PRICE")), 5, 10, 2) + ","
                '【特価・サービス品】
                strOutData = strOutData + fes.getFixString(DrItem2String(dr(i).Item("SS_DELV_SERVICE")), 0, 1, 0)

                'データを書き込む
                sw.WriteLine(strOutData)
            Next

            ' Buffered output is flushed so the file holds every line before True is returned.
            sw.Flush()

            'CSV出力の成功を返す
            Return True

        Catch ex As Exception
            ' The exception is passed back once the Finally block has closed the writer.
            Throw ex
        Finally
            'ファイルを閉じる
            Try
                ' Any error from Close is caught here, including the case where sw was never
                ' assigned because opening the file failed, so it cannot mask the exception being
                ' thrown.
                sw.Close()
            Catch ex As Exception
            End Try
        End Try

    End Function

End Class
