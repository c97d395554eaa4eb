' Sets up an inherited form for order output: the constructor fills in its display ID, display
' name and data ID, loading calls Display first, the button runs the inherited OutPutProc, and the
' combo boxes are re-sorted after the base setup.
Option Explicit On 

Public Class FrmOrderDataOutput

#Region "FORM 基本定義"

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        DISPLAY_ID = "DISP_INOUTOrderDataOutput"
        DISPLAY_NAME = "FrmOrderDataOutput"
        DataID = "ORD"

    End Sub

#End Region

    '****************************************************
    ' Form Load
    '****************************************************
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Display runs before MyBase.OnLoad, so it finishes before any Load event handlers are
        ' raised.
        Me.Display()
        MyBase.OnLoad(e)
    End Sub

    '****************************************************
    '指定ボタンクリック処理
    '****************************************************
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call Me.OutPutProc()
    End Sub

#Region "allow override memberの定義"
    Public Overrides Sub setComboData()
        ' Base setup runs first; then the six cboWhere11 to cboWhere32 combos get MySorted(1),
        ' while cboWhere41 and cboWhere51 get MySorted(0).
        MyBase.setComboData()
        cboWhere11.MySorted(1)
        cboWhere12.MySorted(1)
        cboWhere21.MySorted(1)
        cboWhere22.MySorted(1)
        cboWhere31.MySorted(1)
        cboWhere32.MySorted(1)
        cboWhere41.MySorted(0)
        cboWhere51.MySorted(0)
    End Sub

#End Region

End Class
