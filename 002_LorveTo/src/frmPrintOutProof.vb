' Condition-entry form built on the same base pattern as the accept/return list form, but passing
' its own report key. OnLoad sets up the display before the base load. setWhereComboBox applies
' MySorted(1) to the first two combo boxes after the base setup. makeSQLWhere hands the hash table
' straight to the base builder and returns its result.
Imports SelsaRex


Public Class frmPrintOutProof

    '******************************************************************************
    'クラス名      ：frmPrintOutProof
    '
    '処理概要      ：条件入力フォーム(司令PROGから呼ばれる)
    '
    '**************************************** 変更履歴 *****************************
    '* 日付      | Ver. |担当者              | 変更内容
    '* 
    '* 
    '******************************************************************************
#Region "コンストラクタ"

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        ' Same constructor shape as the list form; only this key string differs.
        MyBase.New(paraInfo, "DISP_RptPrintOutAcceptReturnProof")

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub 'New

#End Region

#Region "オーバーロード"

    '******************************************************************************
    'メソッド名     ：Form_Load
    '
    '処理概要       ：フォームロード
    '
    '******************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '初期表示に関する各機能を呼ぶ箇所
        InitDisplay()
        ' InitDisplay runs first, so the base load sees the display already set up.
        MyBase.OnLoad(e)

    End Sub

    '****************************************************************************
    'メソッド名     ：setWhereComboBox
    '
    '処理概要       ：Where項目のコンボボックスの中身をソートする
    '
    '処理説明       ：Where項目のコンボボックスの中身をソートする
    '
    'オーバーライド　　　：する
    '****************************************************************************
    Public Overrides Sub setWhereComboBox(ByVal strRadioName As String)

        ' The base setup runs first, and the MySorted(1) calls then act on what it leaves. No
        ' radio button is checked and no input is cleared here.
        MyBase.setWhereComboBox(strRadioName)


        Me.cboWhere1.MySorted(1)
        Me.cboWhere2.MySorted(1)

    End Sub

    '******************************************************************************
    'メソッド名     ：makeSQLWhere
    '
    '解説           ：Ｗｈｅｒｅ句を動的作成する
    '
    'オーバーライド　　　：不要
    '******************************************************************************
    Public Overrides Function makeSQLWhere(ByRef WHash As WeldeVio.IT2EXHashTable) As Boolean

        ' WHash is passed ByRef, so entries the base adds reach the caller. Both branches return
        ' the base's Boolean unchanged.
        makeSQLWhere = MyBase.makeSQLWhere(WHash)

        If makeSQLWhere = False Then
            Exit Function
        Else
            'OK
            Return makeSQLWhere
        End If

    End Function

#End Region

End Class
