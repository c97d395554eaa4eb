Partial Class ClsITOPD011
  Inherits System.Windows.Forms.Form

  Private FLG_CTL As String = ""
  Private intTopRow As Integer = 1
  Private intDispRow As Integer = 13
  Private blnNouDtSelFlg As Boolean = False
  Private clcControl(13) As strControl
  Private strKOUMOKU(7) As String
  Private GN_MSG_SET_FILE As String = "GN_MSG_SET.xml"

  Public Sub New()
    MyBase.New()
    InitializeComponent()
    ITZ99Z = New ITZP.ClsITZ99Z(False)
    ITOPD099 = New ClsITOPD099()
    StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
  End Sub

  Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099)
    MyBase.New()
    InitializeComponent()
    ITZ99Z = paraITZ99Z
    ITOPD099 = paraITOPD099
    StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
  End Sub

  Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099, ByVal paraITO99Z As ITOP.ClsITO99Z)
    MyBase.New()
    InitializeComponent()
    ITZ99Z = paraITZ99Z
    ITOPD099 = paraITOPD099
    ITO99Z = paraITO99Z
    StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
  End Sub

  'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  Friend WithEvents ctlImageList As System.Windows.Forms.ImageList                  'イメージリスト
  Friend WithEvents tbbRtn As System.Windows.Forms.ToolBarButton                    '戻る
  Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton                 '一覧
  Friend WithEvents tbbAllSelect As System.Windows.Forms.ToolBarButton              '全選択
  Friend WithEvents tbbCommit As System.Windows.Forms.ToolBarButton                 'コミット
  Friend WithEvents ctlToolBer As System.Windows.Forms.ToolBar                      'ツールバー
  Friend WithEvents optKakutei As System.Windows.Forms.RadioButton                  '確定レデオボタン
  Friend WithEvents optMikakutei As System.Windows.Forms.RadioButton                '未確定レデオボタン
  Friend WithEvents ctlGamen As System.Windows.Forms.Panel                          '画面単位の基本となるパネル
  Friend WithEvents grpKey As System.Windows.Forms.GroupBox                         'キー情報のフレームコントロール
  Friend WithEvents lblSumSyuryo13 As System.Windows.Forms.Label                    '終了自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblSumGenka13 As System.Windows.Forms.Label                     '原価自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblMseNM13 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblMseCD13 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblSyaCD13 As System.Windows.Forms.Label                        '車番(番号・名称)表示ラベル(確定・未確定)
  Friend WithEvents lblNouDT13 As System.Windows.Forms.Label                        '納車完了日表示ラベル(確定・未確定)
  Friend WithEvents lblDenNO13 As System.Windows.Forms.Label                        '伝票NO表示ラベル(確定・未確定)
  Friend WithEvents lblSumSyuryo12 As System.Windows.Forms.Label                    '終了自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblSumGenka12 As System.Windows.Forms.Label                     '原価自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblMseNM12 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblMseCD12 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblSyaCD12 As System.Windows.Forms.Label                        '車番(番号・名称)表示ラベル(確定・未確定)
  Friend WithEvents lblNouDT12 As System.Windows.Forms.Label                        '納車完了日表示ラベル(確定・未確定)
  Friend WithEvents lblDenNO12 As System.Windows.Forms.Label                        '伝票NO表示ラベル(確定・未確定)
  Friend WithEvents lblSumSyuryo11 As System.Windows.Forms.Label                    '終了自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblSumGenka11 As System.Windows.Forms.Label                     '原価自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblMseNM11 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblMseCD11 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblSyaCD11 As System.Windows.Forms.Label                        '車番(番号・名称)表示ラベル(確定・未確定)
  Friend WithEvents lblNouDT11 As System.Windows.Forms.Label                        '納車完了日表示ラベル(確定・未確定)
  Friend WithEvents lblDenNO11 As System.Windows.Forms.Label                        '伝票NO表示ラベル(確定・未確定)
  Friend WithEvents lblSumSyuryo10 As System.Windows.Forms.Label                    '終了自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblSumGenka10 As System.Windows.Forms.Label                     '原価自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblMseNM10 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblMseCD10 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblSyaCD10 As System.Windows.Forms.Label                        '車番(番号・名称)表示ラベル(確定・未確定)
  Friend WithEvents lblNouDT10 As System.Windows.Forms.Label                        '納車完了日表示ラベル(確定・未確定)
  Friend WithEvents lblDenNO10 As System.Windows.Forms.Label                        '伝票NO表示ラベル(確定・未確定)
  Friend WithEvents lblSumSyuryo9 As System.Windows.Forms.Label                    '終了自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblSumGenka9 As System.Windows.Forms.Label                     '原価自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblMseNM9 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblMseCD9 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblSyaCD9 As System.Windows.Forms.Label                        '車番(番号・名称)表示ラベル(確定・未確定)
  Friend WithEvents lblNouDT9 As System.Windows.Forms.Label                        '納車完了日表示ラベル(確定・未確定)
  Friend WithEvents lblDenNO9 As System.Windows.Forms.Label                        '伝票NO表示ラベル(確定・未確定)
  Friend WithEvents lblSumSyuryo8 As System.Windows.Forms.Label                    '終了自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblSumGenka8 As System.Windows.Forms.Label                     '原価自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblMseNM8 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblMseCD8 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblSyaCD8 As System.Windows.Forms.Label                        '車番(番号・名称)表示ラベル(確定・未確定)
  Friend WithEvents lblNouDT8 As System.Windows.Forms.Label                        '納車完了日表示ラベル(確定・未確定)
  Friend WithEvents lblDenNO8 As System.Windows.Forms.Label                        '伝票NO表示ラベル(確定・未確定)
  Friend WithEvents lblSumSyuryo7 As System.Windows.Forms.Label                    '終了自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblSumGenka7 As System.Windows.Forms.Label                     '原価自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblMseNM7 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblMseCD7 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblSyaCD7 As System.Windows.Forms.Label                        '車番(番号・名称)表示ラベル(確定・未確定)
  Friend WithEvents lblNouDT7 As System.Windows.Forms.Label                        '納車完了日表示ラベル(確定・未確定)
  Friend WithEvents lblDenNO7 As System.Windows.Forms.Label                        '伝票NO表示ラベル(確定・未確定)
  Friend WithEvents lblSumSyuryo6 As System.Windows.Forms.Label                    '終了自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblSumGenka6 As System.Windows.Forms.Label                     '原価自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblMseNM6 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblMseCD6 As System.Windows.Forms.Label                        '見出し表示ラベル(確定・未確定)
  Friend WithEvents lblSyaCD6 As System.Windows.Forms.Label                        '車番(番号・名称)表示ラベル(確定・未確定)
  Friend WithEvents lblNouDT6 As System.Windows.Forms.Label                        '納車完了日表示ラベル(確定・未確定)
  Friend WithEvents lblDenNO6 As System.Windows.Forms.Label                        '伝票NO表示ラベル(確定・未確定)
  Friend WithEvents lblSumSyuryo5 As System.Windows.Forms.Label                    '終了自車台キロ合計表示ラベル(確定・未確定)
  Friend WithEvents lblSumGenka5 As System.Windows.Forms.Label                     '原価自車台キロ合計表示ラベル(確定・未確定)
End Class
