' CLSITA064 の定数。値は使い方から:
' 画面モードは LPsubChangeMode の 0 初期画面 / 1 新規・変更・削除画面、機能モードは 0 新規 / 1 変更 / 2 削除、
' ファンクションは ctlToolBar のボタン順 (戻る 新規 変更 削除 確定 印刷 マスタ)、TCMTnn はチェーンモード nn、
' 入力区分 A / G は strTA_KBN の値。
Partial Class CLSITA064

    Private Const constModeRef As Integer = 0
    Private Const constModeAdd As Integer = 0
    Private Const constModeUpd As Integer = 1
    Private Const constModeDel As Integer = 2

    Private Const constFunctionTerminate As Integer = 0
    Private Const constFunctionAdd As Integer = 1
    Private Const constFunctionUpd As Integer = 2
    Private Const constFunctionDel As Integer = 3
    Private Const constFunctionDesition As Integer = 4
    Private Const constFunctionPrtSet As Integer = 5
    Private Const constFunctionSize As Integer = 6

    Private Const constTCMT02 As Integer = 2
    Private Const constTCMT03 As Integer = 3
    Private Const constTCMT05 As Integer = 5
    Private Const constTCMT33 As Integer = 33
    Private Const constTCMT40 As Integer = 40

    Private Const constINPUTA As String = "A"
    Private Const constINPUTG As String = "G"

End Class
