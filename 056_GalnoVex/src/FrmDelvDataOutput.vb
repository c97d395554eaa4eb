''' <summary>
''' Sets up an output screen based on FrmOutputBase. The constructor passes the shared info to the
''' base, builds the designer controls and sets the screen ID, screen name and DataID "DEL". OnLoad
''' runs Display before base load processing, and Button1 runs OutPutProc. After the base
''' setComboData runs, setComboData applies MySorted to eight combos.
''' </summary>
Public Class FrmDelvDataOutput
    Inherits FrmOutputBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化処理をここに追加します。
        Me.DISPLAY_ID = "DISP_INOUTDelvDataOutput"
        Me.DISPLAY_NAME = "FrmDelvDataOutput"
        DataID = "DEL"
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Me.Display()
        MyBase.OnLoad(e)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.OutPutProc()
    End Sub

    Public Overrides Sub setComboData()
        MyBase.setComboData()

        cboWhere11.MySorted(True)
        cboWhere12.MySorted(True)
        cboWhere21.MySorted(True)
        cboWhere22.MySorted(True)
        cboWhere31.MySorted(True)
        cboWhere32.MySorted(True)
        cboWhere41.MySorted(False)
        cboWhere51.MySorted(False)

    End Sub

End Class
