''' <summary>
''' PTS counterpart of frmPriceTagDataOutPut on frmOutputBase. It sets DataID "PTS" and forces
''' InputType to 1 before output, while the load, button and combo handling keep the same order.
''' </summary>
Public Class frmPriceTagPtsDataOutput
    Inherits PrivoLia.frmOutputBase

#Region "Windows フォーム デザイナ で生成されたコード "

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' Shares DISPLAY_ID and DataID with PriceTagPtsDataOutput.
        DISPLAY_ID = "DISP_INOUTPriceTagPtsDataOutput"
        DISPLAY_NAME = "frmPriceTagPtsDataOutPut"
        DataID = "PTS"
    End Sub

#End Region

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Display()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' CSV when no output type is checked; OutPutProc takes the checked one.
        InputType = 1
        OutPutProc(True)
    End Sub

    '************************************************************
    '	処理概要: comboBoxの調整
    '************************************************************
    Public Overrides Sub setWhereComboBox()
        ' The base combo setup comes first. The MySorted calls follow, passing 1 for cboWhere11
        ' and 0 for the other three.
        MyBase.setWhereComboBox()

        cboWhere11.MySorted(1)
        cboWhere21.MySorted(0)
        cboWhere31.MySorted(0)
        cboWhere32.MySorted(0)

    End Sub

End Class
