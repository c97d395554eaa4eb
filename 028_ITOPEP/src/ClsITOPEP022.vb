' Defines the fields, on-screen controls and constructors of a Windows Forms screen. Both
' constructors call InitializeComponent before anything else and then create a fresh ClsITOPEP098.
' The parameterless constructor builds its own ClsITZ99Z and sets debug info. The other reuses the
' ClsITZ99Z and ClsITO99Z objects the caller passes in and keeps the supplied DataRow in drcSiire.
Imports ITOP.ClsITO99Z


Partial Public Class ClsITOPEP022
    Inherits System.Windows.Forms.Form

    '※グローバル変数

    '処理モード
    Const c_INTKEY As Integer = 0         'キー入力モード
    Const c_INTDATA As Integer = 1        'データ処理モード

    '呼出元
    Const c_INTONLOAD As Integer = 0      'オンロード
    ''' <summary>
    ''' The caller constants use the same values, 0 and 1, as the processing-mode constants, so a
    ''' stored number alone cannot show which set it came from.
    ''' </summary>
    Const c_INTSCROLL As Integer = 1      'スクロール

    'モジュール構成
    Const c_STRMODCONF As String = "ITOPEP022"

    'メッセージ

    'クラス定義
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Only the parameterized constructor assigns ITO99Z; after the parameterless constructor it
    ''' remains Nothing.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITOPEP098 As ClsITOPEP098
    ''' <summary>
    ''' Despite its c_ prefix, this is a mutable instance field rather than a constant, and it
    ''' starts as Nothing.
    ''' </summary>
    Dim c_STRSCROLLFLG As String

#Region "定数宣言"

    '定数宣言 
    Const c_INTMAXDETAIL As Integer = 9   '画面明細行商品数
    Const c_STRFUNCCONF As String = "ITOPEP022" '機能名
    Const c_strSep As String = ":"

#End Region
#Region "変数宣言"
    ''' <summary>
    ''' Created together with the form, so clcDetail is never Nothing, even before any rows are
    ''' added.
    ''' </summary>
    Dim clcDetail As New Collection
    ''' <summary>
    ''' With no initializer, the screen mode starts at 0.
    ''' </summary>
    Dim intGamenMode As Integer     ' 画面モード　０：条件画面　１：明細画面
    Dim intStartRow As Integer      ' 一覧表示時開始行

    Dim G_intDataCount As Integer ' 読込件数           
    Dim intMaxRows As Integer = 20   ' 最大読込件数

    Dim intBunruiCheck As Integer = 1 '分類チェックボックス
#End Region

    ''' <summary>
    ''' The value is compared as text, so "1" or "001" would not match "01".
    ''' </summary>
    Dim strDNH_DAT_KBN As String = "01"

    ''' <summary>
    ''' dsDen, dtDen, dtDenTemp and their row collections start as Nothing; the constructors shown
    ''' here assign none of them.
    ''' </summary>
    Dim dsDen As DataSet

    Dim dtDen As DataTable
    Dim dtDenTemp As DataTable

    Dim drcDen As DataRowCollection
    Dim drcDenTemp As DataRowCollection

    ''' <summary>
    ''' Holds the single row passed to the parameterized constructor and stays Nothing on the
    ''' parameterless path.
    ''' </summary>
    Dim drcSiire As DataRow   '仕入

    Dim DEN_NO As String
    Dim MSE_CD As String

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpHeader As System.Windows.Forms.GroupBox
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblKaiinNM As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoKBN As System.Windows.Forms.Label
    Friend WithEvents lblSGoukei As System.Windows.Forms.Label
    Friend WithEvents lblTokubai As System.Windows.Forms.Label
    Friend WithEvents lblSimebi As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoNO As System.Windows.Forms.Label
    Friend WithEvents lblKDenpyoNO As System.Windows.Forms.Label
    Friend WithEvents lblJokyo As System.Windows.Forms.Label
    Friend WithEvents lblHatJigyoCD As System.Windows.Forms.Label
    Friend WithEvents lblKGoukei As System.Windows.Forms.Label
    ''' <summary>
    ''' The text fields use the ITYP.ClsITY011 control type, not a standard TextBox.
    ''' </summary>
    Friend WithEvents txtKaiinNM As ITYP.ClsITY011
    Friend WithEvents txtSimebi As ITYP.ClsITY011
    Friend WithEvents txtHatJigyoCD As ITYP.ClsITY011
    Friend WithEvents txtDenpyoNO As ITYP.ClsITY011
    Friend WithEvents txtKDenpyoNO As ITYP.ClsITY011
    Friend WithEvents txtJokyo As ITYP.ClsITY011
    Friend WithEvents txtTokubai As ITYP.ClsITY011
    Friend WithEvents txtDenpyoKBN As ITYP.ClsITY011
    Friend WithEvents lblSGoukei1 As System.Windows.Forms.Label
    Friend WithEvents lblKGoukei1 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka9 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo9 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu9 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka9 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo9 As System.Windows.Forms.Label
    Friend WithEvents lblSTanisu9 As System.Windows.Forms.Label
    Friend WithEvents txtNShoCD9 As ITYP.ClsITY011
    Friend WithEvents txtShoNM9 As ITYP.ClsITY011
    Friend WithEvents txtJANCD9 As ITYP.ClsITY011
    Friend WithEvents lblKGenka8 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo8 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu8 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka7 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo7 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu7 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka6 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo6 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu6 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka5 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo5 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu5 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka4 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo4 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu4 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka3 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo3 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu3 As System.Windows.Forms.Label
    Friend WithEvents lblKGenka2 As System.Windows.Forms.Label
    Friend WithEvents lblKSuryo2 As System.Windows.Forms.Label
    Friend WithEvents lblKTanisu2 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka5 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka8 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka7 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka6 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka4 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka3 As System.Windows.Forms.Label
    Friend WithEvents lblSGenka2 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo6 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo8 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo7 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo5 As System.Windows.Forms.Label
    Friend WithEvents lblSSuryo4 As System.Windows.Forms.Label

    ''' <summary>
    ''' Standalone path: the form creates its own ClsITZ99Z (constructed with False) and receives no
    ''' ClsITO99Z and no row.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ''Windowsフォーム デザイナ サポートに必要です。
        Call InitializeComponent()
        ''ご使用クラス初期処理

        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ' Debug info is set only on this path, and only after ITZ99Z has been created.
        LPsubSetDebugInfo()
        ITOPEP098 = New ClsITOPEP098

    End Sub

    ''' <summary>
    ''' The parameters are ByRef, so assigning to them would replace the caller's variables. This
    ''' constructor only reads them, so the form and the caller end up sharing the same objects.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z,
               ByRef paraITO99Z As ITOP.ClsITO99Z,
               paradrcSiire As DataRow)
        MyBase.New()

        ''Windowsフォーム デザイナ サポートに必要です。
        Call InitializeComponent()
        ' The form holds the caller's instances rather than new ones, so any state changed through
        ' them is seen on both sides.
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        ITOPEP098 = New ClsITOPEP098

        ' A DataRow is a reference type, so drcSiire points at the caller's row itself, and
        ' changes made through it show up in that row's table.
        drcSiire = paradrcSiire

    End Sub

End Class
