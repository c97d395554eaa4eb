' A Windows form whose constructors each run the designer's InitializeComponent first and then set
' ITZ99Z, either to a new instance or to one passed in by the caller, with ITO99Z also set when it
' is supplied.
Option Explicit On 

Imports System.Windows.Forms

Partial Public Class ClsITOPIP011

    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Creates its own ClsITZ99Z instead of taking one from a caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Windows フォーム デザイナで必要です。
        InitializeComponent()
        'ITZP
        ITZ99Z = New ITZP.ClsITZ99Z
    End Sub
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()

        'Windows フォーム デザイナで必要です。
        InitializeComponent()
        'ITZP
        ITZ99Z = paraITZ99Z
    End Sub
    ''' <summary>
    ''' Stores both caller-supplied objects, whereas the one-argument constructor sets only ITZ99Z.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'Windows フォーム デザイナで必要です。
        InitializeComponent()
        'ITZP
        ITZ99Z = paraITZ99Z
        'ITOP
        ITO99Z = paraITO99Z
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only during explicit disposal, while the base form's
        ' Dispose always runs.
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

#Region "クラス宣言"


    '自クラスのクラスを宣言           
    Dim ITOPIP777 As New ITOPIP.ClsITOPIP777

#End Region

#Region "共通変数の宣言(Form内全て)"

    Dim intSyoriMode As Integer = 0
    Dim clcSyori As New Collection
    Dim clcDetail As New Collection

#End Region

End Class
