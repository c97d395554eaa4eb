' Partial form class holding a detail collection, an index array, two constructors and disposal.
' The parameterless constructor creates its own ITZ99Z and ITA099 objects, while the other stores
' the instances the caller passes, so both sides share them.
Option Strict Off
Option Explicit On

Imports ITAP.ClsITA099
Imports System.Windows.Forms

Partial Public Class ClsITA024
	Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------
    '   ITA024 実行管理画面クラス
	'
	'///////////////////////////////////////////////////////////////////
	'   変更履歴
	'
	'   変更日      内容
	'   ----------  ------------------------------------------
    '   2000/10/21  新規作成（ITA020の複写）
	'
    '///////////////////////////////////////////////////////////////////

    '----------------------------------------------------------------------
	'   システムクラス宣言
	'----------------------------------------------------------------------

    '----------------------------------------------------------------------
    '   内部変数宣言
    '----------------------------------------------------------------------
    Dim clcDetail As New Microsoft.VisualBasic.Collection       '明細コレクション
    ''' <summary>
    ''' VB arrays declare the upper bound, so this holds eight elements, indexes 0 through 7.
    ''' </summary>
    Dim intIdx(7) As Integer                           '詳細内訳規格採用インデックス

#Region " Windows フォーム デザイナで生成されたコード "

    'この呼び出しは Windows フォーム デザイナで必要です。
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化（テスト用）
		ITZ99Z = New ITZP.ClsITZ99Z(False)
        ' Runs after ITZ99Z is assigned, so it can use that object.
        Call LPsubSetDebugInfo()

		ITA099 = New ClsITA099
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Only references are stored, so changes made through these fields are visible to the
        ' caller.
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only when disposing is True; the base call runs in
        ' every case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。

    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
#End Region

End Class
