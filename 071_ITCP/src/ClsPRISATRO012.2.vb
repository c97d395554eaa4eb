' Builds a form centred on screen, which either creates its own ClsITZ99Z and ClsPRISATRO099
' instances or takes the ones passed in by the caller, and holds a detail collection, a top-row
' index and a control array.
Imports System.Windows.Forms

Partial Public Class ClsPRISATRO012
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A Visual Basic Collection, whose items are indexed from 1 rather than 0.
    ''' </summary>
    Private clcDetail As New Collection
    Private intTopRow As Integer = 1
    ''' <summary>
    ''' A Visual Basic array bound of 8 gives nine elements, indexes 0 through 8.
    ''' </summary>
    Private clcControl(8) As strControl

#Region "インスタンス生成時の処理"

    ''' --------------------------------------------------
    ''' <summary>
    ''' コンストラクタ　：　通常使用しない
    ''' </summary>
    ''' --------------------------------------------------
    Public Sub New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The parameterless path creates new instances here, so this form shares no ClsITZ99Z or
        ' ClsPRISATRO099 object with any other form.
        ITZ99Z = New ITZP.ClsITZ99Z
        PRISATRO099 = New ITCP.ClsPRISATRO099

        'フォームを画面中央で表示させる
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub


    ''' --------------------------------------------------
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' --------------------------------------------------
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraPRISATRO099 As ITCP.ClsPRISATRO099)
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'ITZ99Z受け取り
        ITZ99Z = paraITZ99Z

        'PRISATRO099
        PRISATRO099 = paraPRISATRO099

        'フォームを画面中央で表示させる
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

#End Region


End Class
