''' <summary>
''' Output form for PTS price-tag data on FrmV7OutputBase: the constructor sets the display and data
''' identifiers, loading calls Display, and the button calls OutPutProc. The where-combo setup runs
''' the base version before its own adjustments.
''' </summary>
Public Class PriceTagPtsDataOutput
    Inherits PrivoLia.FrmV7OutputBase

#Region "初期処理"
#Region "コンストラクタ"
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)

        'この呼び出しは、Windowsフォームデザイナーで必要です。
        InitializeComponent()

        '初期処理の追加

        DISPLAY_ID = "DISP_INOUTPriceTagPtsDataOutput"
        ' DISPLAY_ID and DataID match frmPriceTagPtsDataOutput; only DISPLAY_NAME and the base
        ' class differ.
        DISPLAY_NAME = "FrmV7PriceTagPtsDataOutput"
        DataID = "PTS"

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
        ' CSV when no output type is checked; OutPutProc takes the checked one.
        InputType = 1
        OutPutProc(True)
    End Sub

    '************************************************************
    '	処理概要: comboBoxの調整
    '************************************************************
    Public Overrides Sub setWhereComboBox()
        ' The base setup runs first, and the four MySorted calls then act on its result:
        ' cboWhere11 gets 1 and the others get 0.
        MyBase.setWhereComboBox()

        cboWhere11.MySorted(1)
        cboWhere21.MySorted(0)
        cboWhere31.MySorted(0)
        cboWhere32.MySorted(0)

    End Sub
End Class
