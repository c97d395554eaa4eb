''' <summary>
''' Output form for PTB price-tag data on FrmV7OutputBase: the constructor sets the identifiers
''' after InitializeComponent, load calls Display, and the button calls OutPutProc(True) without
''' touching InputType. The where-combo setup follows the base version.
''' </summary>
Public Class FrmV7PriceTagDataOutput
    Inherits PrivoLia.FrmV7OutputBase


#Region "初期処理"
#Region "コンストラクタ"
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)

        'この呼び出しは、Windowsフォームデザイナーで必要です。
        InitializeComponent()

        '初期処理の追加

        DISPLAY_ID = "DISP_INOUTPriceTagDataOutput"
        DISPLAY_NAME = "FrmV7PriceTagDataOutput"
        DataID = "PTB"

    End Sub
#End Region


    '************************************************************
    'フォームロード時処理
    '************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Display()
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OutPutProc(True)
    End Sub

    '************************************************************
    '	処理概要: comboBoxの調整
    '************************************************************
    Public Overrides Sub setWhereComboBox()
        ' This is the same adjustment as in the other three forms: the base setup runs, then
        ' cboWhere11 gets 1 and cboWhere21, cboWhere31 and cboWhere32 get 0.
        MyBase.setWhereComboBox()

        cboWhere11.MySorted(1)
        cboWhere21.MySorted(0)
        cboWhere31.MySorted(0)
        cboWhere32.MySorted(0)

    End Sub
End Class
