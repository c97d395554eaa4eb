''' <summary>
''' CYDEVIK の差異リスト（注残一覧表、CYDEVIK_DIFF_LIST）の帳票データ作成：帳票定義の SQL で
''' 画面の条件のデータを取得する。写しは画面側の makeXsdDs（clsPrintOutProc.setXsdDsFromSimgleDs）が行う。
''' </summary>
Public Class clsCYDEVIK_DiffListmakeXsd

    ''' <summary>
    ''' Holds the print processor whose getDBdata runs the definition's SQL.
    ''' </summary>
    Private printProc As clsPrintOutProc
    Private scr As GarleDex.clsScreenCtl

    Public Sub New(ByRef paraPrintProc As clsPrintOutProc, ByRef paraScr As GarleDex.clsScreenCtl)
        printProc = paraPrintProc
        scr = paraScr
    End Sub

    ''' <summary>
    ''' 差異データの取得（失敗時は False、理由は clsPrintOutProc.ERR_MSG）
    ''' </summary>
    Public Function CreateDiffDataSet(ByRef ds As DataSet, ByVal strXsdFile As String, ByVal addFilter As IT2EXHashTable) As Boolean
        ' The ByRef data set, both True flags and the filter go straight to getDBdata, whose
        ' result is returned unchanged.
        Return printProc.getDBdata(ds, True, True, addFilter)
    End Function

End Class
