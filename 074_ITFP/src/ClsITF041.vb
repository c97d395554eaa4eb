' Holds the fields, constructors and control declarations of a Windows Forms dialog whose class is
' split across partial files. Each constructor first runs InitializeComponent, then sets the two
' helpers ITZ99Z and ITF099 and centres the form. The parameterless constructor builds new
' helpers, and the other takes the ones the caller passes in. A table of string constants pairs a
' three-letter prefix for each direction and format with either a format suffix or a record-layout
' suffix, so each ID is simply prefix plus suffix. Dispose releases the designer's components
' container before disposing the base form.
Partial Public Class ClsITF041
    Inherits System.Windows.Forms.Form
#Region "Member"
	'****************************************************************
	'* Class Memberの宣言                                           *
	'****************************************************************
	Private ITZ99Z As ITZP.ClsITZ99Z
	Private ITF099 As ClsITF099
	Dim FLG_CTL As String
	Dim strXmlNM As String
	''' <summary>
	''' Each of these seven arrays is declared with upper bound 10, so it holds 11 elements, indexes
	''' 0 through 10. Their name endings (FH, DH, HO, DM, MO, DT, FT) match the seven record-layout
	''' suffixes declared below.
	''' </summary>
	Dim strFH(10) As String
	Dim strDH(10) As String
	Dim strHO(10) As String
	Dim strDM(10) As String
	Dim strMO(10) As String
	Dim strDT(10) As String
	Dim strFT(10) As String
	Private Const c_RCV_FIX As String = "FJYFMT"
	Private Const c_RCV_CSV As String = "CJYFMT"
	Private Const c_SND_FIX As String = "FSYFMT"
	Private Const c_SND_CSV As String = "CSYFMT"
	Private Const c_RCV_FIX_IN As String = "FJIFMT"
	Private Const c_RCV_CSV_IN As String = "CJIFMT"
	Private Const c_SND_FIX_IN As String = "FSIFMT"
	Private Const c_SND_CSV_IN As String = "CSIFMT"
	Private Const c_BUY_FIX As String = "FIYFMT"
	Private Const c_BUY_CSV As String = "CIYFMT"
	Private Const c_MLT As String = "FMT"
	'****************************************************************
	'RecordLayout定数MULTI=1(レコード分離明細定型)の宣言           *
	'****************************************************************
	Private Const c_MLT_FH As String = "RLFH"
	Private Const c_MLT_DH As String = "RLDH"
	Private Const c_MLT_HO As String = "RLHO"
	Private Const c_MLT_DM As String = "RLDM"
	Private Const c_MLT_MO As String = "RLMO"
	Private Const c_MLT_DT As String = "RLDT"
	Private Const c_MLT_FT As String = "RLFT"
	'****************************************************************
	'ファイルIDに代入する明細(CSV)の値                             *
	'****************************************************************
	Private Const c_MLT_CSV_DM As String = "RLDM"
    Private pr_blnMultiData As Boolean
	Dim strFileID As String
	'****************************************************************
	'ファイルIDに代入する基本(RecordLayout定数MULTI=1)のオール(FIX)値 *
	'****************************************************************
	Private Const c_RCV_FIX_FH As String = "FJYRLFH"
	Private Const c_RCV_FIX_DH As String = "FJYRLDH"
	Private Const c_RCV_FIX_HO As String = "FJYRLHO"
	Private Const c_RCV_FIX_DM As String = "FJYRLDM"
	Private Const c_RCV_FIX_MO As String = "FJYRLMO"
	Private Const c_RCV_FIX_DT As String = "FJYRLDT"
	Private Const c_RCV_FIX_FT As String = "FJYRLFT"
	'****************************************************************
	'ファイルIDに代入する基本(RecordLayout定数MULTI=1)のオール(CSV)の値 *
	'****************************************************************
	Private Const c_RCV_CSV_DM As String = "CJYRLDM"
	'****************************************************************
	'ファイルIDに代入する基本(RecordLayout定数MULTI=1)のオール(FIX)の値 *
	'****************************************************************
	Private Const c_SND_FIX_FH As String = "FSYRLFH"
	Private Const c_SND_FIX_DH As String = "FSYRLDH"
	Private Const c_SND_FIX_HO As String = "FSYRLHO"
	Private Const c_SND_FIX_DM As String = "FSYRLDM"
	Private Const c_SND_FIX_MO As String = "FSYRLMO"
	Private Const c_SND_FIX_DT As String = "FSYRLDT"
	Private Const c_SND_FIX_FT As String = "FSYRLFT"
	'****************************************************************
	'ファイルIDに代入する基本(RecordLayout定数MULTI=1)のオール(CSV)の値 *
	'****************************************************************
	Private Const c_SND_CSV_DM As String = "CSYRLDM"
	''' <summary>
	''' Each fixed-length group carries all seven layouts. The send and buy CSV groups carry only
	''' the DM and FT layouts, and both receive CSV groups carry only DM. The CSV detail suffix
	''' c_MLT_CSV_DM has the same value as c_MLT_DM, so a CSV DM ID is built exactly like a fixed DM
	''' ID apart from its prefix.
	''' </summary>
	Private Const c_SND_CSV_FT As String = "CSYRLFT"
	'****************************************************************
	'ファイルIDに代入する基本(RecordLayout定数MULTI=1)のオール(FIX)の値 *
	'*内⇔外                                                *
	'****************************************************************
	Private Const c_RCV_FIX_FH_IN As String = "FJIRLFH"
	Private Const c_RCV_FIX_DH_IN As String = "FJIRLDH"
	Private Const c_RCV_FIX_HO_IN As String = "FJIRLHO"
	Private Const c_RCV_FIX_DM_IN As String = "FJIRLDM"
	Private Const c_RCV_FIX_MO_IN As String = "FJIRLMO"
	Private Const c_RCV_FIX_DT_IN As String = "FJIRLDT"
	Private Const c_RCV_FIX_FT_IN As String = "FJIRLFT"
	'****************************************************************
	'ファイルIDに代入する基本(RecordLayout定数MULTI=1)のオール(CSV)の値 *
	'*内⇔外                                                *
	'****************************************************************
	Private Const c_RCV_CSV_DM_IN As String = "CJIRLDM"
	'****************************************************************
	'ファイルIDに代入する基本(RecordLayout定数MULTI=1)のオール(FIX)の値 *
	'*内⇔外                                                *
	'****************************************************************
	Private Const c_SND_FIX_FH_IN As String = "FSIRLFH"
	Private Const c_SND_FIX_DH_IN As String = "FSIRLDH"
	Private Const c_SND_FIX_HO_IN As String = "FSIRLHO"
	Private Const c_SND_FIX_DM_IN As String = "FSIRLDM"
	Private Const c_SND_FIX_MO_IN As String = "FSIRLMO"
	Private Const c_SND_FIX_DT_IN As String = "FSIRLDT"
	Private Const c_SND_FIX_FT_IN As String = "FSIRLFT"
	'****************************************************************
	'ファイルIDに代入する基本(RecordLayout定数MULTI=1)のオール(CSV)の値 *
	'*内⇔外                                                *
	'****************************************************************
	Private Const c_SND_CSV_DM_IN As String = "CSIRLDM"
	Private Const c_SND_CSV_FT_IN As String = "CSIRLFT"
	'****************************************************************
	'ファイルIDに代入する基本(RecordLayout定数MULTI=1)のオール(FIX)の値 *
	'****************************************************************
	Private Const c_BUY_FIX_FH As String = "FIYRLFH"
	''' <summary>
	''' Buy IDs use the prefix FIY, so FIY plus RLDH gives FIYRLDH. No separate _IN set is declared
	''' for this prefix.
	''' </summary>
	Private Const c_BUY_FIX_DH As String = "FIYRLDH"
	Private Const c_BUY_FIX_HO As String = "FIYRLHO"
	Private Const c_BUY_FIX_DM As String = "FIYRLDM"
	Private Const c_BUY_FIX_MO As String = "FIYRLMO"
	Private Const c_BUY_FIX_DT As String = "FIYRLDT"
	Private Const c_BUY_FIX_FT As String = "FIYRLFT"
	'****************************************************************
	'ファイルIDに代入する基本(RecordLayout定数MULTI=1)のオール(CSV)の値 *
	'****************************************************************
	Private Const c_BUY_CSV_DM As String = "CIYRLDM"
	Private Const c_BUY_CSV_FT As String = "CIYRLFT"
#End Region

    ''' <summary>
    ''' Builds its own helper objects, for the case where no caller supplies them. StartPosition is
    ''' assigned after InitializeComponent, so it takes precedence over any start position the
    ''' designer code sets.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITF099 = New ClsITF099()
        StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Stores the helper objects the caller passes instead of creating new ones, so this form works
    ''' with whatever the caller supplies. The ByRef parameters are only read here and never
    ''' reassigned.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
        StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' The designer components are released only when disposing is True, that is, on an explicit
    ''' Dispose call. On the finalizer path, with disposing False, they are left alone. The base
    ''' form's Dispose runs in both cases and must stay last.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents, so event handlers in other parts of the partial class
    ''' can attach through Handles clauses. Both constructors call InitializeComponent before
    ''' assigning any field of their own.
    ''' </summary>
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents grpGyoumu As System.Windows.Forms.GroupBox
    Friend WithEvents grpKeisiki As System.Windows.Forms.GroupBox
    Friend WithEvents grpData As System.Windows.Forms.GroupBox
    Friend WithEvents tbbHome As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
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
    Friend WithEvents lblFTMlt As System.Windows.Forms.Label
    Friend WithEvents lblDTMlt As System.Windows.Forms.Label
    Friend WithEvents lblMOMlt As System.Windows.Forms.Label
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents cboLine As System.Windows.Forms.ComboBox
    Friend WithEvents tbbReset As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents rdoBuy As System.Windows.Forms.RadioButton
    Friend WithEvents rdoIn As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOut As System.Windows.Forms.RadioButton
    Friend WithEvents CboDataKind As System.Windows.Forms.ComboBox
End Class
