' Opens a modal dialog picked by an integer menu code and hands it the two access-class instances
' this object holds. Those instances are either created by the parameterless constructor or taken
' from the caller, so several screens can share the same objects.
Option Strict Off
Option Explicit On 
Public Class ClsITOPJP099

    'ITシステムアクセスクラス用
    Private ITZ99Z As ITZP.ClsITZ99Z        'メイン処理用クラス
    Private ITO99Z As ITOP.ClsITO99Z

    '****************************************
    'コンストラクタ
    '****************************************
    Public Sub New()

        MyBase.New()

        'クラスのインスタンス作成
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITO99Z = New ITOP.ClsITO99Z(False)

    End Sub

    '****************************************
    'コンストラクタ　両クラスを引き継ぐ版
    '　引数　ITZ99Z=ITZPのインラインメソッドを呼ぶため
    '****************************************
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)

        MyBase.New()

        ' Only references are stored, so work done through these fields acts on the caller's own
        ' instances.
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z

    End Sub

    '***********************************
    'メニューから呼ばれる
    '　引数は形のクラス番号意外でも可
    '　オプションがなかったらメッセージを表示
    '***********************************
    Public Sub MyClsFormShow(ByVal disForm As Integer)

        ' Only 0 has its own screen; every other value, 999 included, shows ClsITOPJP999.
        Select Case disForm

            Case 0

                Dim ClsITOPJP000 As New ClsITOPJP000(ITZ99Z, ITO99Z)
                ClsITOPJP000.ShowDialog()
                ClsITOPJP000.Dispose()

            Case 999
                Dim objForm As New ClsITOPJP999
                objForm.ShowDialog()
                objForm.Dispose()

            Case Else
                Dim objForm As New ClsITOPJP999
                objForm.ShowDialog()
                objForm.Dispose()

        End Select

    End Sub

End Class
