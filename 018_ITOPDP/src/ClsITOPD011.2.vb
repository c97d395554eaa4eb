' Form whose constructors differ only in where the helper objects come from: the parameterless one
' builds new ITZ99Z and ITOPD099 instances, the others store those passed in, and only the
' three-argument one sets ITO99Z. Every constructor runs InitializeComponent first, then centres
' the form on screen.
Partial Public Class ClsITOPD011
    Inherits System.Windows.Forms.Form

#Region "キーボード入力制限"
    Private FLG_CTL As String = ""
#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.ITZ99Z = New ITZP.ClsITZ99Z(False)
        Me.ITOPD099 = New ClsITOPD099

        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.ITZ99Z = paraITZ99Z
        Me.ITOPD099 = paraITOPD099

        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099, ByVal paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.ITZ99Z = paraITZ99Z
        Me.ITOPD099 = paraITOPD099
        Me.ITO99Z = paraITO99Z

        Me.StartPosition = FormStartPosition.CenterScreen

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose; the base form is disposed in both
        ' cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
#End Region

#Region "メンバー変数等の宣言"

    'ローカル変数
    Private intTopRow As Integer = 1
    Private intDispRow As Integer = 13
    Private blnNouDtSelFlg As Boolean = False

    ''' <summary>
    ''' VB array sizes are upper indices, so this holds 14 entries (0 to 13) and the next holds 8.
    ''' </summary>
    Private clcControl(13) As strControl
    Private strKOUMOKU(7) As String

    Private GN_MSG_SET_FILE As String = "GN_MSG_SET.xml"      'メッセージ設定ファイル

#End Region

End Class
