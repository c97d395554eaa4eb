''' <summary>
''' 差異リスト（ORDERSHIP_ACCEPT_DIFF_LIST）の帳票データ作成：帳票定義の SQL で取得したプラス/マイナス式の
''' データ（返品・訂正はマイナスの数値）を、プラスだけの表に作り変える。写しは画面側の makeXsdDs
''' （clsPrintOutProc.setXsdDsFromSimgleDs）が行う。
''' </summary>
Public Class clsDiffPrintDataSet

    Private printProc As clsPrintOutProc
    Private scr As GarleDex.clsScreenCtl

    Public CHAIN_MODE As Integer
    Public CHAIN_CODE As String
    Public USER_CODE As String

    Public Sub New(ByRef paraPrintProc As clsPrintOutProc, ByRef paraScr As GarleDex.clsScreenCtl)
        printProc = paraPrintProc
        scr = paraScr
    End Sub

    ''' <summary>
    ''' 差異データの取得とプラスだけの表への作り変え（ds は取得した表で置き換わる）
    ''' </summary>
    Public Function CreateDiffDataSet(ByRef ds As DataSet, ByVal strXsdFile As String, ByVal addFilter As IT2EXHashTable) As Boolean
        ' On failure this returns before any value is touched, and the reason is left in the print
        ' processor.
        If printProc.getDBdata(ds, True, True, addFilter) = False Then
            Return False
        End If
        '数値の列のマイナスをプラスにする
        For Each dr As DataRow In ds.Tables(0).Rows
            For Each col As DataColumn In ds.Tables(0).Columns
                ' Only the listed numeric types are changed; text, date and other columns stay as
                ' read.
                Select Case Type.GetTypeCode(col.DataType)
                    Case TypeCode.Decimal, TypeCode.Double, TypeCode.Single, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64
                        ' Only table 0 is processed: -5 becomes 5, while nulls, 0 and positive
                        ' values are left unchanged.
                        If Not IsDBNull(dr(col)) AndAlso CDec(dr(col)) < 0 Then
                            dr(col) = Math.Abs(CDec(dr(col)))
                        End If
                End Select
            Next
        Next
        Return True
    End Function

End Class
