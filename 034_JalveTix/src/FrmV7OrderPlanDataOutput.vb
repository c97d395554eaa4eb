''' <summary>
''' Sets up the order-plan data output screen. The constructor hands the shared info to the base
''' form, then fixes the display ID, the display name and the data ID "OPL". Loading the form calls
''' Display, and the button runs OutPutProc(True). setWhereComboBox lets the base fill the condition
''' boxes first, then sets the sort of each x1/x2 pair from the TextMode of its first box.
''' </summary>
Public Class FrmV7OrderPlanDataOutput

    Inherits PrivoLia.FrmV7OutputBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)

        MyBase.New(paraInfo)

        'Windows フォーム デザイナでサポートされているため、この呼び出しが必要です。
        InitializeComponent()

        'ディスプレイ初期値の設定
        DISPLAY_ID = "DISP_INOUTOrderPlanDataOutput"
        DISPLAY_NAME = "FrmV7OrderPlanDataOutput"
        DataID = "OPL"

    End Sub
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Call Display()

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OutPutProc(True)
    End Sub


    Overrides Sub setWhereComboBox()
        MyBase.setWhereComboBox()

        cboWhere11.MySorted(1)
        cboWhere12.MySorted(1)

        If cboWhere21.TextMode = 2 Then
            cboWhere21.MySorted(1)
            cboWhere22.MySorted(1)
        Else
            cboWhere21.MySorted(0)
            cboWhere22.MySorted(0)
        End If

        If cboWhere31.TextMode = 2 Then
            cboWhere31.MySorted(1)
            cboWhere32.MySorted(1)
        Else
            cboWhere31.MySorted(0)
            cboWhere32.MySorted(0)
        End If

        If cboWhere41.TextMode = 2 Then
            cboWhere41.MySorted(1)
            cboWhere42.MySorted(1)
        Else
            cboWhere41.MySorted(0)
            cboWhere42.MySorted(0)
        End If

        If cboWhere51.TextMode = 2 Then
            cboWhere51.MySorted(1)
            cboWhere52.MySorted(1)
        Else
            cboWhere51.MySorted(0)
            cboWhere52.MySorted(0)
        End If


    End Sub
End Class
