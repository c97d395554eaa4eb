' Declares the state and controls of a Windows Forms form: helper object references, position and
' edit-state fields, a DataSet with three DataTables and three Temp tables plus their row
' collections, and the WithEvents controls. The controls form header inputs, two toolbars, and
' repeated detail control sets whose numeric suffix groups one set of text, numeric, combo and
' button controls. Because the class is Partial, every field here is shared with any other
' declaration of ClsITA025 in the assembly. Option Strict Off allows late binding and implicit
' narrowing conversions in this file.
Option Strict Off
Option Explicit On 
Imports ITBP
Imports ITYP
Imports ITOP
Imports ITZP
Partial Public Class ClsITA025
	Inherits System.Windows.Forms.Form
	'
	' 機能      : 要求納品更新(電文DATA)クラス
	'

	Const c_INTMAXDETAIL As Integer = 6 'デフォルト行数(USERDEP0001-10043 20010717 INSERT 追加開始)

	'カレントモジュールID定数
	Const c_strSep As String = ":"

	'主キー
	Private Const c_INTKEY As Integer = 0
	''' <summary>
	''' These Private Const values are fixed at compile time, so changing them changes every use at
	''' once; c_INTKEY and c_INTKEY2 differ, so code that reads them selects different positions.
	''' </summary>
	Private Const c_INTKEY2 As Integer = 2

	'フィールド数
	Private Const c_INTDATA As Integer = 1

	''' <summary>
	''' ITZ99Z and ITA099 have no initializer, so they stay Nothing until assigned, and any member
	''' access before then throws NullReferenceException.
	''' </summary>
	Private ITZ99Z As ClsITZ99Z
	Private ITA099 As ClsITA099
	''' <summary>
	''' An Integer field starts at 0, so until it is assigned the form is in mode 0.
	''' </summary>
	Private intGamenMode As Integer '(USERDEP0001-20011030 INSERT 追加開始)

	'ColumnIndex
	Private intStartRow As Integer
	''' <summary>
	''' intDataPos, intDataPos_T and intDataMax all start at 0 and keep their values for the life of
	''' the form instance.
	''' </summary>
	Private intDataPos As Integer
	Private intDataPos_T As Integer
	Private intDataMax As Integer
	''' <summary>
	''' Both flags start as False on a new form, so a fresh instance reports no change and no edit
	''' until some code sets them.
	''' </summary>
	Private blnChange As Boolean
	Private blnEdit As Boolean

	'***********************************************************
	'COBOLプログラムパラメータ定義
	'***********************************************************
	Dim dsDenpyo As DataSet
	''' <summary>
	''' One As clause applies to every name in the list, so all six are DataTable, not only the
	''' last, and each is Nothing until assigned; the Temp names pair by name with dtDSH, dtDSM and
	''' dtDSS.
	''' </summary>
	Dim dtDSH, dtDSM, dtDSS, dtDSHTemp, dtDSMTemp, dtDSSTemp As DataTable
	''' <summary>
	''' As with the tables, all six names are DataRowCollection; a DataRowCollection is obtained
	''' from a DataTable's Rows property, so each must be taken from its table before rows can be
	''' read.
	''' </summary>
	Dim drcDSH, drcDSM, drcDSS, drcDSHTemp, drcDSMTemp, drcDSSTemp As DataRowCollection

	''' <summary>
	''' Class-level Dim is Private in a class, so strNow and strNowYMD are visible to every member
	''' of ClsITA025 but not outside it.
	''' </summary>
	Dim strNow As String
	Dim strNowYMD As String

	''' <summary>
	''' All three names are String because they share one As clause.
	''' </summary>
	Dim strDSH_TRI_NM1, strDSH_TRI_NM2, strDSH_TRI_NM3 As String

	''' <summary>
	''' As a field rather than a local, intIdx keeps its value between calls, so any member that
	''' loops with it also changes it for every other member that reads it.
	''' </summary>
	Dim intIdx As Integer
#Region "メンバー変数"
	''' <summary>
	''' Friend WithEvents lets event handlers bind with Handles clauses and lets code in the same
	''' assembly reach these labels.
	''' </summary>
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label

#End Region

#Region "Windows フォーム デザイナにより生成されたコード "

	'Windows フォーム デザイナで必要です.
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' The panel and three group boxes hold the other controls, and the combo boxes and ClsITY011
	''' text controls among them make up the header inputs.
	''' </summary>
	Friend WithEvents ctlPanel As System.Windows.Forms.Panel
	Friend WithEvents grpHeader As System.Windows.Forms.GroupBox
	Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
	Friend WithEvents grpDen As System.Windows.Forms.GroupBox
	Friend WithEvents lblTani As System.Windows.Forms.Label
	Friend WithEvents lblIrisu As System.Windows.Forms.Label
	Friend WithEvents lblGentan As System.Windows.Forms.Label
	Friend WithEvents lblSuryo As System.Windows.Forms.Label
	Friend WithEvents lblLine As System.Windows.Forms.Label
	''' <summary>
	''' Controls with suffix 1 make up one detail set; each Suryo, Genkin and Tanisu control in a
	''' set has a matching BF control in the same set.
	''' </summary>
	Friend WithEvents txtTani1 As ClsITY011
	Friend WithEvents numIrisu1 As ClsITY012
	Friend WithEvents numGentan1 As ClsITY012
	Friend WithEvents numSuryo1 As ClsITY012
	Friend WithEvents txtLine1 As ClsITY011
	Friend WithEvents numSuryoBF1 As ClsITY012
	''' <summary>
	''' The vertical scroll bar sits beside the picture box, and both are declared WithEvents so
	''' their events can drive handlers.
	''' </summary>
	Friend WithEvents ctlPictureBox As System.Windows.Forms.PictureBox
	Friend WithEvents ctlVScrollBar As System.Windows.Forms.VScrollBar
	''' <summary>
	''' ctlToolBar takes its button images from ctlImageList; a ToolBar raises ButtonClick with the
	''' pressed ToolBarButton.
	''' </summary>
	Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
	Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
	Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
	Friend WithEvents lblNouhin As System.Windows.Forms.Label
	Friend WithEvents cboDen As System.Windows.Forms.ComboBox
	Friend WithEvents lblDen As System.Windows.Forms.Label
	Friend WithEvents lblReason As System.Windows.Forms.Label
	Friend WithEvents cboReason1 As System.Windows.Forms.ComboBox
	Friend WithEvents lblSuryoBF As System.Windows.Forms.Label
	''' <summary>
	''' The exit button sits on its own toolbar, so a click on it arrives through ctlToolBar_Exit's
	''' ButtonClick, not through ctlToolBar's.
	''' </summary>
	Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
	Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
	Friend WithEvents cboRenDen As System.Windows.Forms.ComboBox
	Friend WithEvents cboKJigyou As System.Windows.Forms.ComboBox
	Friend WithEvents lblKJigyou As System.Windows.Forms.Label
	Friend WithEvents cboNounyu As System.Windows.Forms.ComboBox
	Friend WithEvents lblNounyu As System.Windows.Forms.Label
	Friend WithEvents txtRenDen As ClsITY011
	Friend WithEvents lblFree1 As System.Windows.Forms.Label
	Friend WithEvents lblRenrakusaki As System.Windows.Forms.Label
	Friend WithEvents cboUnsoten As System.Windows.Forms.ComboBox
	Friend WithEvents lblKaiinjigyo As System.Windows.Forms.Label
	Friend WithEvents lblStatus As System.Windows.Forms.Label
	Friend WithEvents lblOkurijyo As System.Windows.Forms.Label
	Friend WithEvents lblUnsoten As System.Windows.Forms.Label
	Friend WithEvents lblBMessage As System.Windows.Forms.Label
	Friend WithEvents txtNounyuCD As ClsITY011
	Friend WithEvents txtMise As ClsITY011
	Friend WithEvents txtFree1 As ClsITY011
	Friend WithEvents txtRenrakusaki As ClsITY011
	Friend WithEvents txtNounyuNM As ClsITY011
	Friend WithEvents txtKSeikyoNM As ClsITY011
	Friend WithEvents txtKSeikyoCD As ClsITY011
	Friend WithEvents txtHattyubi As ClsITY011
	Friend WithEvents lblMise As System.Windows.Forms.Label
	Friend WithEvents lblNounyuCD As System.Windows.Forms.Label
	Friend WithEvents txtOkurijyo As ClsITY011
	Friend WithEvents txtKaiinjigyo As ClsITY011
	Friend WithEvents lblSyukabi As System.Windows.Forms.Label
	Friend WithEvents lblHattyubi As System.Windows.Forms.Label
	Friend WithEvents lblNouhinbi As System.Windows.Forms.Label
	Friend WithEvents lblSNouhinbi As System.Windows.Forms.Label
	Friend WithEvents lblKSeikyoCD As System.Windows.Forms.Label
	Friend WithEvents lblNounyuNM As System.Windows.Forms.Label
	Friend WithEvents lblKSeikyoNM As System.Windows.Forms.Label
	Friend WithEvents txtSNouhinbi As ClsITY011
	Friend WithEvents txtStatus As ClsITY011
	Friend WithEvents txtBMessage As ClsITY011
	Friend WithEvents btnSeizoubi1 As System.Windows.Forms.Button
	Friend WithEvents txtShoCD1 As ClsITY011
	Friend WithEvents txtNaibuCD1 As ClsITY011
	Friend WithEvents lblTanisu As System.Windows.Forms.Label
	Friend WithEvents numTanisu1 As ClsITY012
	Friend WithEvents lblShoCD As System.Windows.Forms.Label
	Friend WithEvents lblNaibuCD As System.Windows.Forms.Label
	Friend WithEvents numFreeB1 As ClsITY011
	''' <summary>
	''' These two ClsITY012 controls follow the same plain and BF pairing as the per-set Genkin
	''' controls, but at the level of the whole form.
	''' </summary>
	Friend WithEvents numGenkinSumBF As ClsITY012
	Friend WithEvents numGenkinSum As ClsITY012
	Friend WithEvents lblGenkinSumBF As System.Windows.Forms.Label
	Friend WithEvents lblGenkinSum As System.Windows.Forms.Label
	Friend WithEvents numGenkin1 As ClsITY012
	Friend WithEvents numGenkinBF1 As ClsITY012
	Friend WithEvents numFreeA1 As ClsITY011
	Friend WithEvents numTanisuBF1 As ClsITY012
	Friend WithEvents lblGenkin As System.Windows.Forms.Label
	Friend WithEvents lblGenkinBF As System.Windows.Forms.Label
	Friend WithEvents lblTanisuBF As System.Windows.Forms.Label
	Friend WithEvents lblBandor As System.Windows.Forms.Label
	Friend WithEvents lblShoNM As System.Windows.Forms.Label
	Friend WithEvents txtShoNM1 As ClsITY011
	Friend WithEvents lblJanCD As System.Windows.Forms.Label
	Friend WithEvents numBandor1 As ClsITY012
	Friend WithEvents lblSeizoubi1 As System.Windows.Forms.Label
	''' <summary>
	''' Controls with suffix 2 repeat the suffix 1 set.
	''' </summary>
	Friend WithEvents numBandor2 As ClsITY012
	Friend WithEvents numTanisu2 As ClsITY012
	Friend WithEvents txtShoCD2 As ClsITY011
	Friend WithEvents txtNaibuCD2 As ClsITY011
	Friend WithEvents btnSeizoubi2 As System.Windows.Forms.Button
	Friend WithEvents numFreeB2 As ClsITY011
	Friend WithEvents cboReason2 As System.Windows.Forms.ComboBox
	Friend WithEvents numSuryo2 As ClsITY012
	Friend WithEvents numSuryoBF2 As ClsITY012
	Friend WithEvents numIrisu2 As ClsITY012
	Friend WithEvents numGenkin2 As ClsITY012
	Friend WithEvents numGenkinBF2 As ClsITY012
	Friend WithEvents numFreeA2 As ClsITY011
	Friend WithEvents numGentan2 As ClsITY012
	Friend WithEvents numTanisuBF2 As ClsITY012
	Friend WithEvents txtLine2 As ClsITY011
	Friend WithEvents txtTani2 As ClsITY011
	Friend WithEvents txtShoNM2 As ClsITY011
	''' <summary>
	''' Controls with suffix 4 repeat the same set; the suffix order here does not follow the set
	''' number.
	''' </summary>
	Friend WithEvents numBandor4 As ClsITY012
	Friend WithEvents numTanisu4 As ClsITY012
	Friend WithEvents txtShoCD4 As ClsITY011
	Friend WithEvents txtNaibuCD4 As ClsITY011
	Friend WithEvents btnSeizoubi4 As System.Windows.Forms.Button
	Friend WithEvents numFreeB4 As ClsITY011
	Friend WithEvents cboReason4 As System.Windows.Forms.ComboBox
	Friend WithEvents numSuryo4 As ClsITY012
	Friend WithEvents numSuryoBF4 As ClsITY012
	Friend WithEvents numIrisu4 As ClsITY012
	Friend WithEvents numGenkin4 As ClsITY012
	Friend WithEvents numGenkinBF4 As ClsITY012
	Friend WithEvents numFreeA4 As ClsITY011
	Friend WithEvents numGentan4 As ClsITY012
	Friend WithEvents numTanisuBF4 As ClsITY012
	Friend WithEvents txtLine4 As ClsITY011
	Friend WithEvents txtTani4 As ClsITY011
	Friend WithEvents txtShoNM4 As ClsITY011
	''' <summary>
	''' Controls with suffix 3 repeat the same set.
	''' </summary>
	Friend WithEvents numBandor3 As ClsITY012
	Friend WithEvents numTanisu3 As ClsITY012
	Friend WithEvents txtShoCD3 As ClsITY011
	Friend WithEvents txtNaibuCD3 As ClsITY011
	Friend WithEvents btnSeizoubi3 As System.Windows.Forms.Button
	Friend WithEvents numFreeB3 As ClsITY011
	Friend WithEvents cboReason3 As System.Windows.Forms.ComboBox
	Friend WithEvents numSuryo3 As ClsITY012
	Friend WithEvents numSuryoBF3 As ClsITY012
	Friend WithEvents numIrisu3 As ClsITY012
	Friend WithEvents numGenkin3 As ClsITY012
	Friend WithEvents numGenkinBF3 As ClsITY012
	Friend WithEvents numFreeA3 As ClsITY011
	Friend WithEvents numGentan3 As ClsITY012
	Friend WithEvents numTanisuBF3 As ClsITY012
	''' <summary>
	''' The txtHTKKbn controls run from suffix 2 to 6, outside the 1 to 4 range of the detail sets.
	''' </summary>
	Friend WithEvents txtHTKKbn2 As ClsITY011
	Friend WithEvents txtHTKKbn3 As ClsITY011
	Friend WithEvents txtHTKKbn4 As ClsITY011
	Friend WithEvents txtHTKKbn5 As ClsITY011
	Friend WithEvents txtHTKKbn6 As ClsITY011


#End Region 
End Class
