' Data output screen built on PrivoLia.FrmV7OutputBase. The constructor sets the display ID,
' display name and the data ID RTN. Display runs before the base load, and Button1 starts output
' through the base OutPutProc. After the base has set up the where combos, setWhereComboBox
' chooses their sort modes.
Imports WeldeVio
Imports WeldeVio.subDBMethod



Public Class FrmV7ReturnDataOutput
    Inherits PrivoLia.FrmV7OutputBase

#Region " constructor "

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' These values are assigned after the base constructor and InitializeComponent, so any
        ' value set earlier for them is replaced.
        Me.DISPLAY_ID = "DISP_INOUTReturnDataOutput"
        Me.DISPLAY_NAME = "FrmV7ReturnDataOutput"
        Me.DataID = "RTN"

    End Sub

#End Region

#Region " load "

    ''' <summary>
    ''' load時処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        Me.Display()
        MyBase.OnLoad(e)

    End Sub

#End Region
#Region "出荷取消データ作成"
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' The True argument is passed straight to the base OutPutProc.
        Me.OutPutProc(True)
    End Sub
#End Region

#Region "where条件用コンボボックス初期値代入処理"

    ''' <summary>
    ''' where条件用コンボボックス初期値代入処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub setWhereComboBox()
        MyBase.setWhereComboBox()

        '分類からの作成のため、テーブルが異なっても
        'あらかじめソートしておく(フィールド名はBase側用に次に代入)
        Me.cboWhere11.MySorted(1)
        Me.cboWhere12.MySorted(1)

        ' Each pair from cboWhere21/22 to cboWhere51/52 follows the TextMode of its first combo.
        ' TextMode 2 sorts both combos with mode 1, and any other TextMode sorts both with mode 0.
        If Me.cboWhere21.TextMode = 2 Then
            Me.cboWhere21.MySorted(1)
            Me.cboWhere22.MySorted(1)
        Else
            Me.cboWhere21.MySorted(0)
            Me.cboWhere22.MySorted(0)
        End If

        If Me.cboWhere31.TextMode = 2 Then
            Me.cboWhere31.MySorted(1)
            Me.cboWhere32.MySorted(1)
        Else
            Me.cboWhere31.MySorted(0)
            Me.cboWhere32.MySorted(0)
        End If

        If Me.cboWhere41.TextMode = 2 Then
            Me.cboWhere41.MySorted(1)
            Me.cboWhere42.MySorted(1)
        Else
            Me.cboWhere41.MySorted(0)
            Me.cboWhere42.MySorted(0)
        End If

        If Me.cboWhere51.TextMode = 2 Then
            Me.cboWhere51.MySorted(1)
            Me.cboWhere52.MySorted(1)
        Else
            Me.cboWhere51.MySorted(0)
            Me.cboWhere52.MySorted(0)
        End If

    End Sub

#End Region

End Class
