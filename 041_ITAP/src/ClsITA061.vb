' Declares the state and controls of a Windows Forms data-entry screen; this part holds fields
' only, with no methods. Header and detail records sit in paired DataTables, one for stored rows
' and one for rows still being entered, and each table has its own DataRowCollection field. The
' trading-partner tables follow the same pairing. A mode value chosen from three constants, a
' change flag and an auto-number flag are kept as fields for the rest of the class to read. Detail
' input is six numbered rows of controls that share one set of column labels, with three total
' fields and a vertical scroll bar beside them, and actions come through three separate toolbars.
Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used together with c_strSep when reading configuration. Changing either value changes which
    ''' configuration entries the form looks up.
    ''' </summary>
    Private Const c_STRFUNCCONF As String = "ITA06"             'コンフグレーション設定で使用する機能キー
    Private Const c_strSep As String = ":"                      'コンフグレーション設定の区切り文字

    ''' <summary>
    ''' The values 0 and 1 are adjacent, so any code that uses them as positions needs a collection
    ''' with at least two items.
    ''' </summary>
    Private Const c_INTKEY As Integer = 0                       'キー情報
    Private Const c_INTDATA As Integer = 1                      '表示データ

    ''' <summary>
    ''' The three mode values must stay distinct from one another.
    ''' </summary>
    Private Const c_INTSINKI As Integer = 0                     '新規処理
    ''' <summary>
    ''' Together with c_INTSINKI (0), these give the three modes 0, 1 and 2 that intGamenMode is
    ''' meant to hold.
    ''' </summary>
    Private Const c_INTSYUSEI As Integer = 1                    '修正処理
    Private Const c_INTSAKUJYO As Integer = 2                   '削除処理

    ''' <summary>
    ''' This is not a full path. It starts with a separator, so it has to be appended to a folder
    ''' path that does not end in one.
    ''' </summary>
    Private Const strCheckCenter As String = "\conf\CenterCorrespond.xml"

    Private ITZ99Z As ITZP.ClsITZ99Z

    Private ITA099 As ClsITA099

    ''' <summary>
    ''' An Integer field starts at 0, which equals c_INTSINKI, so until it is assigned the form
    ''' reads as being in the first mode.
    ''' </summary>
    Private intGamenMode As Integer                 ' モード(新規、更新、削除)を保持する。
    ''' <summary>
    ''' This field is separate from intGamenMode and also starts at 0, so the two can hold different
    ''' values at the same time.
    ''' </summary>
    Private intKinouMode As Integer                 ' 処理パタンを管理する
                                                    '0:新規　1：更新　
    Private intStartRow As Integer                  ' ページの開始行を示す

    ''' <summary>
    ''' Both flags start as False, so auto-numbering is off and no change is recorded until code
    ''' sets them.
    ''' </summary>
    Private blnAutoNumber As Boolean            '伝票番号自動採番のフラグ
    Private blnChange As Boolean                '変更フラグ

    ''' <summary>
    ''' All four tables start as Nothing. Each one must be assigned before its matching
    ''' DataRowCollection field below is taken from it.
    ''' </summary>
    Private dtDNH As System.Data.DataTable          '伝票ヘッダマスタ格納用データテーブル
    Private dtDNM As System.Data.DataTable          '伝票明細マスタ格納用データテーブル
    ''' <summary>
    ''' The Temp tables hold rows still being entered, apart from dtDNH and dtDNM. Rows can be built
    ''' here without touching the stored-data tables.
    ''' </summary>
    Private dtDNHTemp As System.Data.DataTable      '伝票ヘッダマスタ格納用テーブル(入力中データ)
    Private dtDNMTemp As System.Data.DataTable      '伝票明細マスタ格納用テーブル(入力中データ)

    ''' <summary>
    ''' Each DataRowCollection belongs to the DataTable it came from. When a table field above is
    ''' given a new table, reassign the matching collection here, or it keeps reading the old
    ''' table's rows.
    ''' </summary>
    Private drcDNH As System.Data.DataRowCollection
    ''' <summary>
    ''' The same rule applies to each collection here: it must be taken again whenever its table
    ''' field is replaced.
    ''' </summary>
    Private drcDNM As System.Data.DataRowCollection
    Private drcDNHTemp As System.Data.DataRowCollection
    Private drcDNMTemp As System.Data.DataRowCollection

    ''' <summary>
    ''' These name and kana strings start as Nothing, not as empty strings, so code that reads them
    ''' before assigning them must allow for Nothing.
    ''' </summary>
    Private strDNH_TRI_NM1 As String
    Private strDNH_TRI_NM2 As String
    Private strDNH_TRI_NM3 As String
    Private strDNH_TRI_KANA As String
    Private strBST_NM As String
    Private strBST_KANA As String
    ''' <summary>
    ''' Kept as a String, so its format is set wherever it is assigned. Any comparison or date
    ''' arithmetic must first parse it back into a date.
    ''' </summary>
    Private strNow As String                        '現在時刻保持用
    Private strNowYMD As String                     '現在日付
    ''' <summary>
    ''' Follows the same stored and in-progress pairing as the DNH and DNM tables. drcTRI and
    ''' drcTRITemp must be taken again whenever these tables are replaced.
    ''' </summary>
    Private dtTRI As DataTable                      '取引先コードマスタ用データテーブル
    Private dtTRITemp As DataTable                  '取引先コードマスタ用データテーブル(入力中データ)
    Private drcTRI As DataRowCollection
    Private drcTRITemp As DataRowCollection
    Private strTA_KBN As String                     'マスタ参照区分

    ''' <summary>
    ''' The flag and the code go together: strBunCD is meaningful only while blnBunCD is True, and
    ''' both start unset (False and Nothing).
    ''' </summary>
    Private blnBunCD As Boolean                     '得意先マスタに分類のデータがあるか
    Private strBunCD As String                      '売上分類コード

    ''' <summary>
    ''' As a Private field, this container is reachable only from inside the class.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ctlPanel As Panel
    Friend WithEvents tbbMaster As ToolBarButton
    Friend WithEvents grpHeader As GroupBox
    Friend WithEvents grpDetail As GroupBox
    Friend WithEvents grpDen As GroupBox
    Friend WithEvents cboDen As ComboBox
    Friend WithEvents lblDen As Label
    ''' <summary>
    ''' The digit at the end of each detail control name is its on-screen row, 1 to 6. Each of the
    ''' six rows has its own item, unit, pack size, quantity, cost, price and free A to G controls.
    ''' </summary>
    Friend WithEvents cboShoCD1 As ComboBox
    ''' <summary>
    ''' Each column label is declared once and shared by all six detail rows, so renaming a column
    ''' means editing one label, not six.
    ''' </summary>
    Friend WithEvents lblTani As Label
    Friend WithEvents lblIrisu As Label
    Friend WithEvents lblFreeA As Label
    Friend WithEvents lblShoCD As Label
    Friend WithEvents lblBaikin As Label
    Friend WithEvents lblBaitan As Label
    Friend WithEvents lblGenkin As Label
    Friend WithEvents lblGentan As Label
    Friend WithEvents lblSuryo As Label
    Friend WithEvents lblTanisu As Label
    Friend WithEvents lblLine As Label
    ''' <summary>
    ''' Only three columns have a Sum label and a matching numSum control: Suryo, Genkin and Baikin.
    ''' Gentan, Baitan, Irisu and Tanisu have none.
    ''' </summary>
    Friend WithEvents lblSuryoSum As Label
    Friend WithEvents lblGenkinSum As Label
    Friend WithEvents lblBaikinSum As Label
    ''' <summary>
    ''' The row controls are not declared in row order, so search by the digit suffix rather than by
    ''' position in this list.
    ''' </summary>
    Friend WithEvents cboShoCD5 As ComboBox
    ''' <summary>
    ''' Fields named txt are declared as ClsITY011 and fields named num as ClsITY012. The declared
    ''' type, not the prefix, decides which members code can call on them.
    ''' </summary>
    Friend WithEvents txtFreeA5 As ITYP.ClsITY011
    Friend WithEvents cboShoCD6 As ComboBox
    Friend WithEvents txtFreeA6 As ITYP.ClsITY011
    Friend WithEvents txtTani4 As ITYP.ClsITY011
    Friend WithEvents cboShoCD4 As ComboBox
    Friend WithEvents txtFreeA4 As ITYP.ClsITY011
    Friend WithEvents txtTani3 As ITYP.ClsITY011
    Friend WithEvents cboShoCD3 As ComboBox
    Friend WithEvents txtFreeA3 As ITYP.ClsITY011
    Friend WithEvents txtTani2 As ITYP.ClsITY011
    Friend WithEvents cboShoCD2 As ComboBox
    Friend WithEvents txtFreeA2 As ITYP.ClsITY011
    Friend WithEvents txtTani1 As ITYP.ClsITY011
    Friend WithEvents txtFreeA1 As ITYP.ClsITY011
    Friend WithEvents numIrisu1 As ITYP.ClsITY012
    Friend WithEvents numIrisu2 As ITYP.ClsITY012
    Friend WithEvents numIrisu3 As ITYP.ClsITY012
    Friend WithEvents numIrisu4 As ITYP.ClsITY012
    Friend WithEvents numIrisu5 As ITYP.ClsITY012
    Friend WithEvents numIrisu6 As ITYP.ClsITY012
    Friend WithEvents numBaikin5 As ITYP.ClsITY012
    Friend WithEvents numGenkin5 As ITYP.ClsITY012
    Friend WithEvents numBaitan5 As ITYP.ClsITY012
    Friend WithEvents numGentan5 As ITYP.ClsITY012
    Friend WithEvents numSuryo5 As ITYP.ClsITY012
    Friend WithEvents numTanisu5 As ITYP.ClsITY012
    Friend WithEvents txtTani5 As ITYP.ClsITY011
    Friend WithEvents numGenkin6 As ITYP.ClsITY012
    Friend WithEvents numBaitan6 As ITYP.ClsITY012
    Friend WithEvents numGentan6 As ITYP.ClsITY012
    Friend WithEvents numSuryo6 As ITYP.ClsITY012
    Friend WithEvents numTanisu6 As ITYP.ClsITY012
    Friend WithEvents txtTani6 As ITYP.ClsITY011
    Friend WithEvents numBaikin4 As ITYP.ClsITY012
    Friend WithEvents numGenkin4 As ITYP.ClsITY012
    Friend WithEvents numBaitan4 As ITYP.ClsITY012
    Friend WithEvents numGentan4 As ITYP.ClsITY012
    Friend WithEvents numSuryo4 As ITYP.ClsITY012
    Friend WithEvents numTanisu4 As ITYP.ClsITY012
    Friend WithEvents numBaikin3 As ITYP.ClsITY012
    Friend WithEvents numGenkin3 As ITYP.ClsITY012
    Friend WithEvents numBaitan3 As ITYP.ClsITY012
    Friend WithEvents numGentan3 As ITYP.ClsITY012
    Friend WithEvents numSuryo3 As ITYP.ClsITY012
    Friend WithEvents numTanisu3 As ITYP.ClsITY012
    Friend WithEvents numBaikin2 As ITYP.ClsITY012
    Friend WithEvents numGenkin2 As ITYP.ClsITY012
    Friend WithEvents numBaitan2 As ITYP.ClsITY012
    Friend WithEvents numGentan2 As ITYP.ClsITY012
    Friend WithEvents numSuryo2 As ITYP.ClsITY012
    Friend WithEvents numTanisu2 As ITYP.ClsITY012
    Friend WithEvents numBaikin1 As ITYP.ClsITY012
    Friend WithEvents numGenkin1 As ITYP.ClsITY012
    Friend WithEvents numBaitan1 As ITYP.ClsITY012
    Friend WithEvents numGentan1 As ITYP.ClsITY012
    Friend WithEvents numSuryo1 As ITYP.ClsITY012
    Friend WithEvents numTanisu1 As ITYP.ClsITY012
    ''' <summary>
    ''' These three totals are separate controls. Any code that changes a row value must also update
    ''' them to keep them in step with rows 1 to 6.
    ''' </summary>
    Friend WithEvents numSuryoSum As ITYP.ClsITY012
    Friend WithEvents numGenkinSum As ITYP.ClsITY012
    Friend WithEvents numBaikinSum As ITYP.ClsITY012
    Friend WithEvents txtLine5 As ITYP.ClsITY011
    Friend WithEvents numBaikin6 As ITYP.ClsITY012
    Friend WithEvents txtLine6 As ITYP.ClsITY011
    Friend WithEvents txtLine4 As ITYP.ClsITY011
    Friend WithEvents txtLine3 As ITYP.ClsITY011
    Friend WithEvents txtLine2 As ITYP.ClsITY011
    Friend WithEvents txtLine1 As ITYP.ClsITY011
    Friend WithEvents cboMise As ComboBox
    Friend WithEvents cboDenKbn As ComboBox
    Friend WithEvents cboBin As ComboBox
    ''' <summary>
    ''' DateTimePicker.Value is a DateTime, so this date comes in as a Date, unlike the header
    ''' values held in text and combo controls.
    ''' </summary>
    Friend WithEvents dtpNouhinbi As DateTimePicker
    Friend WithEvents lblMise As Label
    Friend WithEvents lblDenKbn As Label
    Friend WithEvents lblBunCD As Label
    Friend WithEvents lblBin As Label
    Friend WithEvents lblHattyubi As Label
    Friend WithEvents lblFree2 As Label
    Friend WithEvents lblNouhinbi As Label
    Friend WithEvents lblFree4 As Label
    Friend WithEvents lblFree3 As Label
    Friend WithEvents lblFree1 As Label
    Friend WithEvents txtFree1 As ITYP.ClsITY011
    Friend WithEvents txtFree2 As ITYP.ClsITY011
    Friend WithEvents txtFree3 As ITYP.ClsITY011
    Friend WithEvents txtFree4 As ITYP.ClsITY011
    Friend WithEvents lblFreeF As Label
    Friend WithEvents lblFreeE As Label
    Friend WithEvents lblFreeD As Label
    Friend WithEvents lblFreeC As Label
    Friend WithEvents lblFreeB As Label
    ''' <summary>
    ''' Free columns F and G are ClsITY012 in every row, while columns A to E are ClsITY011, so F
    ''' and G expose a different set of members from the other free columns.
    ''' </summary>
    Friend WithEvents numFreeF1 As ITYP.ClsITY012
    Friend WithEvents numFreeG1 As ITYP.ClsITY012
    Friend WithEvents numFreeG2 As ITYP.ClsITY012
    Friend WithEvents numFreeF2 As ITYP.ClsITY012
    Friend WithEvents numFreeG3 As ITYP.ClsITY012
    Friend WithEvents numFreeF3 As ITYP.ClsITY012
    Friend WithEvents numFreeG4 As ITYP.ClsITY012
    Friend WithEvents numFreeF4 As ITYP.ClsITY012
    Friend WithEvents numFreeG5 As ITYP.ClsITY012
    Friend WithEvents numFreeF5 As ITYP.ClsITY012
    Friend WithEvents numFreeG6 As ITYP.ClsITY012
    Friend WithEvents numFreeF6 As ITYP.ClsITY012
    Friend WithEvents lblFreeG As Label
    Friend WithEvents txtFreeC5 As ITYP.ClsITY011
    Friend WithEvents txtFreeB5 As ITYP.ClsITY011
    Friend WithEvents txtFreeE5 As ITYP.ClsITY011
    Friend WithEvents txtFreeD5 As ITYP.ClsITY011
    Friend WithEvents txtFreeC6 As ITYP.ClsITY011
    Friend WithEvents txtFreeB6 As ITYP.ClsITY011
    Friend WithEvents txtFreeE6 As ITYP.ClsITY011
    Friend WithEvents txtFreeD6 As ITYP.ClsITY011
    Friend WithEvents txtFreeC4 As ITYP.ClsITY011
    Friend WithEvents txtFreeB4 As ITYP.ClsITY011
    Friend WithEvents txtFreeE4 As ITYP.ClsITY011
    Friend WithEvents txtFreeD4 As ITYP.ClsITY011
    Friend WithEvents txtFreeC3 As ITYP.ClsITY011
    Friend WithEvents txtFreeB3 As ITYP.ClsITY011
    Friend WithEvents txtFreeE3 As ITYP.ClsITY011
    Friend WithEvents txtFreeD3 As ITYP.ClsITY011
    Friend WithEvents txtFreeC2 As ITYP.ClsITY011
    Friend WithEvents txtFreeB2 As ITYP.ClsITY011
    Friend WithEvents txtFreeE2 As ITYP.ClsITY011
    Friend WithEvents txtFreeD2 As ITYP.ClsITY011
    Friend WithEvents txtFreeC1 As ITYP.ClsITY011
    Friend WithEvents txtFreeB1 As ITYP.ClsITY011
    Friend WithEvents txtFreeE1 As ITYP.ClsITY011
    Friend WithEvents txtFreeD1 As ITYP.ClsITY011
    Friend WithEvents ctlPictureBox As PictureBox
    Friend WithEvents tbbDenhakkou As ToolBarButton
    Friend WithEvents cboGroup As ComboBox
    Friend WithEvents cboBusiten As ComboBox
    Friend WithEvents lblGroup As Label
    Friend WithEvents lblBusiten As Label
    ''' <summary>
    ''' This scroll bar sits alongside intStartRow, the field that marks where the page starts, next
    ''' to only six on-screen detail rows.
    ''' </summary>
    Friend WithEvents ctlVScrollBar As VScrollBar
    Friend WithEvents ctlImageList As ImageList
    ''' <summary>
    ''' A ToolBarButton click is raised as the owning ToolBar's ButtonClick event, whose arguments
    ''' name the button. Handlers therefore tell buttons apart by comparing them with these button
    ''' fields.
    ''' </summary>
    Friend WithEvents ctlToolBar As ToolBar
    Friend WithEvents lblMode As Label
    ''' <summary>
    ''' Exit and Proof each have their own ToolBar, so each raises ButtonClick separately from
    ''' ctlToolBar and needs its own handling.
    ''' </summary>
    Friend WithEvents ctlToolBar_Exit As ToolBar
    Friend WithEvents tbbExit As ToolBarButton
    ''' <summary>
    ''' Only header free fields 1, 3, 5 and 6 have a combo box. Fields 2 and 4 are declared only as
    ''' text boxes, and no text box is declared for 5 or 6.
    ''' </summary>
    Friend WithEvents cboFree1 As ComboBox
    Friend WithEvents cboFree3 As ComboBox
    Friend WithEvents cboFree5 As ComboBox
    Friend WithEvents cboFree6 As ComboBox
    ''' <summary>
    ''' Declared next to the blnBunCD and strBunCD fields and labelled by lblBunCD, this is the only
    ''' header selector for that code.
    ''' </summary>
    Friend WithEvents cboBunCD As ComboBox
    ''' <summary>
    ''' Free fields D and E have both a text box and a combo box in each detail row.
    ''' </summary>
    Friend WithEvents cboFreeD1 As ComboBox
    Friend WithEvents cboFreeD2 As ComboBox
    Friend WithEvents cboFreeD3 As ComboBox
    Friend WithEvents cboFreeD4 As ComboBox
    Friend WithEvents cboFreeD5 As ComboBox
    Friend WithEvents cboFreeD6 As ComboBox
    ''' <summary>
    ''' Columns D and E both pair a text box with a combo box in every row, so both controls of a
    ''' pair must be handled when a D or E value is set or read.
    ''' </summary>
    Friend WithEvents cboFreeE1 As ComboBox
    Friend WithEvents cboFreeE2 As ComboBox
    Friend WithEvents cboFreeE3 As ComboBox
    Friend WithEvents cboFreeE4 As ComboBox
    Friend WithEvents cboFreeE5 As ComboBox
    Friend WithEvents cboFreeE6 As ComboBox
    ''' <summary>
    ''' Named with a different pattern from the tbb buttons, yet it is still a ToolBarButton, so its
    ''' clicks also arrive through ButtonClick.
    ''' </summary>
    Friend WithEvents btn_Proof As ToolBarButton
    Friend WithEvents ctlToolBar_Proof As ToolBar

End Class
