''' <summary>
''' Output form for PTB price-tag data on frmOutputBase: construction sets the identifiers, load
''' calls Display, the button calls OutPutProc(True), and the base combo setup is adjusted
''' afterwards.
''' </summary>
Public Class frmPriceTagDataOutPut
    Inherits PrivoLia.frmOutputBase

#Region "Windows フォーム デザイナ で生成されたコード "

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Same DISPLAY_ID and DataID as FrmV7PriceTagDataOutput, which differs in DISPLAY_NAME and
        ' base class.
        DISPLAY_ID = "DISP_INOUTPriceTagDataOutput"
        DISPLAY_NAME = "frmPriceTagDataOutPut"
        DataID = "PTB"
    End Sub

#End Region

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Display()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Unlike the PTS forms, this one leaves InputType as it is.
        OutPutProc(True)
    End Sub

    '************************************************************
    '	処理概要: comboBoxの調整
    '************************************************************
    Public Overrides Sub setWhereComboBox()
        MyBase.setWhereComboBox()

        cboWhere11.MySorted(1)
        cboWhere21.MySorted(0)
        cboWhere31.MySorted(0)
        cboWhere32.MySorted(0)

    End Sub

End Class
