Imports System.Resources
Imports System.text

''' <summary>
''' ClsPRISATRO011
''' </summary>
Partial Public Class ClsPRISATRO011
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "
    Public Sub New()
        MyBase.New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' These are assigned after InitializeComponent, so designer-generated code cannot use them
        ' yet.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        PRISATRO099 = New ClsPRISATRO099()

        '開始位置を中央に設定
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Unlike the parameterless constructor, this one creates nothing. It keeps whatever the caller
    ''' passed, including Nothing.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099)
        MyBase.New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099
        '開始位置を中央に設定
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. When disposing is False,
        ' only the base cleanup runs.
        If disposing Then
            ' components stays Nothing when the designer added no components, so it must be
            ' checked first.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs on both paths and must stay last.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
#End Region

#Region " 宣言部 "

    Public FLG_CTL As String = ""

    ''' <summary>
    ''' Counting starts at 1 here, while clcControl indexes from 0.
    ''' </summary>
    Public intTopRow As Integer = 1
    ''' <summary>
    ''' A VB array bound is the upper index, so this holds 16 entries, 0 through 15. The row labels'
    ''' suffixes also run up to 15.
    ''' </summary>
    Public clcControl(15) As strControl        'グリット情報


    ''' <summary>
    ''' Declared with upper bound 5, so there are six slots, 0 through 5.
    ''' </summary>
    Public strKOUMOKU(5) As String

#End Region

End Class
