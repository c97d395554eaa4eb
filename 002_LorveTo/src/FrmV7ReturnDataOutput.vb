''' <summary>
''' Sets up a data-output screen on a shared base, fixing its display ID, display name and data code
''' in the constructor after the designer controls are built. OnLoad runs the base load and then
''' Display, Button1 starts OutPutProc with True, and setWhereComboBox adjusts sorting after the
''' base combo setup.
''' </summary>
Public Class FrmV7ReturnDataOutput

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後に初期化を追加します。

        DISPLAY_ID = "DISP_INOUTReturnDataOutput"
        DISPLAY_NAME = "FrmV7ReturnDataOutput"

        DataID = InOutCodes.ReturnDataCode

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Display()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        OutPutProc(True)
    End Sub

    Public Overrides Sub setWhereComboBox()
        MyBase.setWhereComboBox()

        Me.cboWhere11.MySorted(1)
        Me.cboWhere12.MySorted(1)

        ' From the second pair on, both combos in a pair get MySorted(1) when the first combo's
        ' TextMode is Number and MySorted(0) otherwise, and the first pair always gets 1.
        If Me.cboWhere21.TextMode = System.Windows.Forms.TextBoxMode.Number Then
            Me.cboWhere21.MySorted(1)
            Me.cboWhere22.MySorted(1)
        Else
            Me.cboWhere21.MySorted(0)
            Me.cboWhere22.MySorted(0)
        End If

        If Me.cboWhere31.TextMode = System.Windows.Forms.TextBoxMode.Number Then
            Me.cboWhere31.MySorted(1)
            Me.cboWhere32.MySorted(1)
        Else
            Me.cboWhere31.MySorted(0)
            Me.cboWhere32.MySorted(0)
        End If

        If Me.cboWhere41.TextMode = System.Windows.Forms.TextBoxMode.Number Then
            Me.cboWhere41.MySorted(1)
            Me.cboWhere42.MySorted(1)
        Else
            Me.cboWhere41.MySorted(0)
            Me.cboWhere42.MySorted(0)
        End If

        If Me.cboWhere51.TextMode = System.Windows.Forms.TextBoxMode.Number Then
            Me.cboWhere51.MySorted(1)
            Me.cboWhere52.MySorted(1)
        Else
            Me.cboWhere51.MySorted(0)
            Me.cboWhere52.MySorted(0)
        End If

    End Sub

End Class
