' Defines the constructors and disposal for a Windows form, plus a few protected settings. The
' parameterless constructor builds its own ClsITZ99Z and ClsITI099 instances, while the other
' constructor takes both from the caller together with a DataRow kept in drcSiire, so the form
' shares the caller's objects.
Imports ITYP.ClsITY011
Imports ITZP.ClsITZ021
Imports System.Math
Imports ITZP.ClsITZ02Z

Partial Public Class ClsITI022
    Inherits System.Windows.Forms.Form

#Region "開発支援"

#Region "コンストラクタ（外部）"
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim pblnDebugMode As Boolean

        ITZ99Z = New ITZP.ClsITZ99Z(pblnDebugMode)
        ' Runs only after ITZ99Z has been assigned; the caller-supplied constructor never makes
        ' this call.
        Call LPsubSetDebugInfo()
        ITI099 = New ClsITI099
    End Sub

#End Region

#Region "コンストラクタ（呼出し）"
    '　汎用サブシステムから呼ばれる場合
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraITI099 As ClsITI099, _
                   ByVal paradrcSiire As DataRow)
        MyBase.New()

        InitializeComponent()
        ' Keeps the caller's instances rather than creating new ones.
        ITZ99Z = paraITZ99Z
        ITI099 = paraITI099
        drcSiire = paradrcSiire
    End Sub

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更可能です。  
    'コード エディタを使って変更しないでください。
#End Region

#Region "変数宣言"

#End Region

#Region "コントロール名宣言"
    Protected clcDetail As New Collection
    Protected intMaxRows As Integer = 20
#End Region

#Region "定数宣言"
    Protected intBunruiCheck As Integer = 1

    '-***データ区分名称***-
    Protected strDNH_DAT_KBN As String = "01"
#End Region

#Region "入力チェック"

#End Region

End Class
