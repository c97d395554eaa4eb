' Declares the fields, layout identifier constants and designer controls of a Windows Forms screen
' for entering a data-exchange layout definition. `Option Strict Off` allows late binding and
' implicit narrowing conversions in this class. The layout identifiers follow one fixed scheme. A
' three-letter prefix picks fixed length (F) or CSV (C), then receive (J), send (S) or transfer
' (I), then normal (Y) or inline (I). The prefix is followed by "FMT" for a whole layout, or by
' "RL" and one of seven two-letter record kinds (FH, DH, HO, DM, MO, DT, FT). Each of those record
' kinds also has its own string array and its own row of input controls.
Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Imports ITZP.ClsITZ99Z
Imports System.Windows.Forms
Imports ITYP
Imports ITBP.ClsITB065
Imports ITBP.ClsITB067
Imports ITBP.ClsITB103

Partial Public Class ClsITF041
	Inherits System.Windows.Forms.Form
	'機能  : 受渡レイアウト入力情報定義
	'定数定義------------------------------------------------------------------------------
	Private ITZ99Z As ITZP.ClsITZ99Z
	Private ITF099 As ClsITF099
    Private FLG_CTL As String
	Private strXmlNM As String

    ''' <summary>
    ''' There is one array per record kind, declared in the same FH, DH, HO, DM, MO, DT, FT order
    ''' and with the same two-letter tags used by the c_MLT_* suffixes and the per-format constants
    ''' below.
    ''' </summary>
    Private strFH() As String
    Private strDH() As String
    Private strHO() As String
    Private strDM() As String
    Private strMO() As String
    Private strDT() As String
    Private strFT() As String

    ''' <summary>
    ''' Each whole-layout identifier is its prefix followed by the c_MLT value "FMT". For example,
    ''' "FJY" plus "FMT" gives "FJYFMT": fixed length, receive, normal.
    ''' </summary>
    Private Const c_RCV_FIX As String = "FJYFMT"       '通常受データレイアウト固定長
    Private Const c_RCV_CSV As String = "CJYFMT"       '通常受データレイアウトＣＳＶ
    Private Const c_SND_FIX As String = "FSYFMT"       '通常送データレイアウト固定長
    Private Const c_SND_CSV As String = "CSYFMT"       '通常送データレイアウトＣＳＶ
    Private Const c_RCV_FIX_IN As String = "FJIFMT"       'インラインデータレイアウト固定長
    Private Const c_RCV_CSV_IN As String = "CJIFMT"       'インラインデータレイアウトＣＳＶ
    Private Const c_SND_FIX_IN As String = "FSIFMT"       'インラインデータレイアウト固定長
    Private Const c_SND_CSV_IN As String = "CSIFMT"       'インラインデータレイアウトＣＳＶ
    Private Const c_BUY_FIX As String = "FIYFMT"       '移管データレイアウト固定長
    Private Const c_BUY_CSV As String = "CIYFMT"       '移管データレイアウトＣＳＶ
    Private Const c_MLT As String = "FMT"
    ''' <summary>
    ''' Each c_MLT_* value is "RL" followed by a record-kind tag, and every per-kind constant below
    ''' ends with one of them. For example, the prefix "FJY" followed by "RLFH" equals c_RCV_FIX_FH,
    ''' "FJYRLFH".
    ''' </summary>
    Private Const c_MLT_FH As String = "RLFH"
    Private Const c_MLT_DH As String = "RLDH"
    Private Const c_MLT_HO As String = "RLHO"
    Private Const c_MLT_DM As String = "RLDM"
    Private Const c_MLT_MO As String = "RLMO"
    Private Const c_MLT_DT As String = "RLDT"
    Private Const c_MLT_FT As String = "RLFT"
    ''' <summary>
    ''' This holds the same "RLDM" as c_MLT_DM, so CSV and fixed detail identifiers differ only in
    ''' the first prefix letter. For example, "CJYRLDM" and "FJYRLDM".
    ''' </summary>
    Private Const c_MLT_CSV_DM As String = "RLDM"
    Private pr_blnMultiData As Boolean   'データ複数判定

    Private strFileID As String

    ''' <summary>
    ''' Fixed-length receive layouts define all seven record kinds, while the CSV receive layout
    ''' that follows defines only DM.
    ''' </summary>
    Private Const c_RCV_FIX_FH As String = "FJYRLFH"   '通常受データレイアウト固定長頭
    Private Const c_RCV_FIX_DH As String = "FJYRLDH"
    Private Const c_RCV_FIX_HO As String = "FJYRLHO"
    Private Const c_RCV_FIX_DM As String = "FJYRLDM"
    Private Const c_RCV_FIX_MO As String = "FJYRLMO"
    Private Const c_RCV_FIX_DT As String = "FJYRLDT"
    Private Const c_RCV_FIX_FT As String = "FJYRLFT"
    Private Const c_RCV_CSV_DM As String = "CJYRLDM"       '通常受データレイアウトＣＳＶ明細部

    ''' <summary>
    ''' Fixed-length send layouts again define all seven kinds. The send CSV form defines DM and FT,
    ''' one kind more than receive CSV.
    ''' </summary>
    Private Const c_SND_FIX_FH As String = "FSYRLFH"    '通常送データレイアウト固定長頭
    Private Const c_SND_FIX_DH As String = "FSYRLDH"
    Private Const c_SND_FIX_HO As String = "FSYRLHO"
    Private Const c_SND_FIX_DM As String = "FSYRLDM"
    Private Const c_SND_FIX_MO As String = "FSYRLMO"
    Private Const c_SND_FIX_DT As String = "FSYRLDT"
    Private Const c_SND_FIX_FT As String = "FSYRLFT"
    Private Const c_SND_CSV_DM As String = "CSYRLDM"         '通常送データレイアウトＣＳＶ明細部
    Private Const c_SND_CSV_FT As String = "CSYRLFT"         '通常送データレイアウトＣＳＶ末尾部

    Private Const c_RCV_FIX_FH_IN As String = "FJIRLFH"   'インラインデータレイアウト固定長頭
    Private Const c_RCV_FIX_DH_IN As String = "FJIRLDH"
    Private Const c_RCV_FIX_HO_IN As String = "FJIRLHO"
    Private Const c_RCV_FIX_DM_IN As String = "FJIRLDM"
    Private Const c_RCV_FIX_MO_IN As String = "FJIRLMO"
    Private Const c_RCV_FIX_DT_IN As String = "FJIRLDT"
    Private Const c_RCV_FIX_FT_IN As String = "FJIRLFT"
    Private Const c_RCV_CSV_DM_IN As String = "CJIRLDM"       'インラインデータレイアウトＣＳＶ明細部

    ''' <summary>
    ''' The inline send constants mirror the normal send set: seven fixed kinds plus CSV DM and FT,
    ''' all with the "FSI" or "CSI" prefix.
    ''' </summary>
    Private Const c_SND_FIX_FH_IN As String = "FSIRLFH"    'インラインデータレイアウト固定長頭
    Private Const c_SND_FIX_DH_IN As String = "FSIRLDH"
    Private Const c_SND_FIX_HO_IN As String = "FSIRLHO"
    Private Const c_SND_FIX_DM_IN As String = "FSIRLDM"
    Private Const c_SND_FIX_MO_IN As String = "FSIRLMO"
    Private Const c_SND_FIX_DT_IN As String = "FSIRLDT"
    Private Const c_SND_FIX_FT_IN As String = "FSIRLFT"
    Private Const c_SND_CSV_DM_IN As String = "CSIRLDM"         'インラインデータレイアウトＣＳＶ明細部
    Private Const c_SND_CSV_FT_IN As String = "CSIRLFT"         'インラインデータレイアウトＣＳＶ末尾部

    ''' <summary>
    ''' Transfer layouts have the same shape as send layouts: seven fixed kinds, plus CSV DM and FT
    ''' under the "CIY" prefix.
    ''' </summary>
    Private Const c_BUY_FIX_FH As String = "FIYRLFH"      '移管データレイアウト固定長頭
    Private Const c_BUY_FIX_DH As String = "FIYRLDH"
    Private Const c_BUY_FIX_HO As String = "FIYRLHO"
    Private Const c_BUY_FIX_DM As String = "FIYRLDM"
    Private Const c_BUY_FIX_MO As String = "FIYRLMO"
    Private Const c_BUY_FIX_DT As String = "FIYRLDT"      '移管データレイアウト固定長尾
    Private Const c_BUY_FIX_FT As String = "FIYRLFT"      '移管データレイアウト固定長末尾
    Private Const c_BUY_CSV_DM As String = "CIYRLDM"      '移管データレイアウトＣＳＶ明細部
    Private Const c_BUY_CSV_FT As String = "CIYRLFT"      '移管データレイアウトＣＳＶ末尾部
#Region " Windows フォーム デザイナで生成されたコード "

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents grpKey As System.Windows.Forms.GroupBox
	Friend WithEvents grpGyoumu As System.Windows.Forms.GroupBox
	Friend WithEvents grpKeisiki As System.Windows.Forms.GroupBox
	Friend WithEvents grpData As System.Windows.Forms.GroupBox
	Friend WithEvents tbbHome As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
	''' <summary>
	''' rdoRcv, rdoSnd and rdoBuy carry the same RCV, SND and BUY tags as the constant groups above,
	''' just as rdoFix and rdoCsv carry the FIX and CSV tags.
	''' </summary>
	Friend WithEvents rdoSnd As System.Windows.Forms.RadioButton
	Friend WithEvents rdoCsv As System.Windows.Forms.RadioButton
	Friend WithEvents numStrtPos As ITYP.ClsITY012
	Friend WithEvents lblStrtPos As System.Windows.Forms.Label
	Friend WithEvents lblFilTr As System.Windows.Forms.Label
	Friend WithEvents lblDenTr As System.Windows.Forms.Label
	Friend WithEvents lblMeisai As System.Windows.Forms.Label
	Friend WithEvents lblDenHed As System.Windows.Forms.Label
	Friend WithEvents lblFilHed As System.Windows.Forms.Label
	Friend WithEvents lblMeisaiOpt As System.Windows.Forms.Label
	Friend WithEvents numRLen As ITYP.ClsITY012
	Friend WithEvents lblRLen As System.Windows.Forms.Label
	Friend WithEvents numKihonRLen As ITYP.ClsITY012
	Friend WithEvents lblKihonRdLen As System.Windows.Forms.Label
	Friend WithEvents rdoRcv As System.Windows.Forms.RadioButton
	''' <summary>
	''' Each of the seven record kinds has a full row of controls named with its two-letter tag: a
	''' length box (num..RLen), a usage check box (chk..Usg), an identifier box (txt..Idt) and a
	''' link (lnk..Recset). These line up with the strFH to strFT arrays and the per-kind constants.
	''' </summary>
	Friend WithEvents numFTRLen As ITYP.ClsITY012
	Friend WithEvents numDTRLen As ITYP.ClsITY012
	Friend WithEvents numMORLen As ITYP.ClsITY012
	Friend WithEvents numDMRLen As ITYP.ClsITY012
	Friend WithEvents numHORLen As ITYP.ClsITY012
	Friend WithEvents numDHRLen As ITYP.ClsITY012
	Friend WithEvents numFHRLen As ITYP.ClsITY012
	Friend WithEvents chkFTUsg As System.Windows.Forms.CheckBox
	Friend WithEvents chkDTUsg As System.Windows.Forms.CheckBox
	Friend WithEvents chkMOUsg As System.Windows.Forms.CheckBox
	Friend WithEvents chkHOUsg As System.Windows.Forms.CheckBox
	Friend WithEvents chkDHUsg As System.Windows.Forms.CheckBox
	Friend WithEvents chkFHUsg As System.Windows.Forms.CheckBox
	Friend WithEvents lblUsage As System.Windows.Forms.Label
	Friend WithEvents txtFTIdt As ITYP.ClsITY011
	Friend WithEvents txtDTIdt As ITYP.ClsITY011
	Friend WithEvents txtMOIdt As ITYP.ClsITY011
	Friend WithEvents txtDMIdt As ITYP.ClsITY011
	Friend WithEvents txtHOIdt As ITYP.ClsITY011
	Friend WithEvents txtDHIdt As ITYP.ClsITY011
	Friend WithEvents txtFHIdt As ITYP.ClsITY011
	Friend WithEvents lnkFTRecset As System.Windows.Forms.LinkLabel
	Friend WithEvents lnkDTRecset As System.Windows.Forms.LinkLabel
	Friend WithEvents lnkMORecset As System.Windows.Forms.LinkLabel
	Friend WithEvents lnkDMRecset As System.Windows.Forms.LinkLabel
	Friend WithEvents lnkHORecset As System.Windows.Forms.LinkLabel
	Friend WithEvents lnkDHRecset As System.Windows.Forms.LinkLabel
	Friend WithEvents lnkFHRecset As System.Windows.Forms.LinkLabel
	Friend WithEvents lblRecset As System.Windows.Forms.Label
	Friend WithEvents lblMixRec As System.Windows.Forms.Label
	Friend WithEvents lblMulti As System.Windows.Forms.Label
	Friend WithEvents lblRecLen As System.Windows.Forms.Label
	Friend WithEvents lblIdent As System.Windows.Forms.Label
	Friend WithEvents lblHedOpt As System.Windows.Forms.Label
	Friend WithEvents rdoFix As System.Windows.Forms.RadioButton
	''' <summary>
	''' For the multi column, only DM gets a check box (chkDMMlt). The FH, DH, HO, MO, DT and FT
	''' kinds get only labels (lbl..Mlt) in that position.
	''' </summary>
	Friend WithEvents lblHOMlt As System.Windows.Forms.Label
	Friend WithEvents lblDHMlt As System.Windows.Forms.Label
	Friend WithEvents lblFHMlt As System.Windows.Forms.Label
	Friend WithEvents chkDMMlt As System.Windows.Forms.CheckBox
	''' <summary>
	''' For the mixed column, only DM and DH get check boxes (chkDMMix, chkDHMix). No other record
	''' kind has a control named for it there.
	''' </summary>
	Friend WithEvents chkDMMix As System.Windows.Forms.CheckBox
	Friend WithEvents chkDHMix As System.Windows.Forms.CheckBox
	Friend WithEvents lblFTMlt As System.Windows.Forms.Label
	Friend WithEvents lblDTMlt As System.Windows.Forms.Label
	Friend WithEvents lblMOMlt As System.Windows.Forms.Label
	Friend WithEvents lblLine As System.Windows.Forms.Label
	Friend WithEvents cboLine As System.Windows.Forms.ComboBox
	Friend WithEvents tbbReset As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' The exit button sits on its own toolbar, ctlToolBar_Exit, apart from ctlToolBar. The two
    ''' toolbars are declared as separate WithEvents fields, so their events are handled separately.
    ''' </summary>
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents rdoBuy As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' rdoIn and rdoOut form a second pair of direction-named radio buttons, alongside rdoRcv and
    ''' rdoSnd. CboDataKind is a separate combo box from cboLine.
    ''' </summary>
    Friend WithEvents rdoIn As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOut As System.Windows.Forms.RadioButton
    Friend WithEvents CboDataKind As System.Windows.Forms.ComboBox
#End Region 
End Class
