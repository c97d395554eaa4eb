' Output screen for the data set with DataID "REC", built on FrmV7OutputBase. The constructor sets
' the screen identity. OnLoad calls Display before the base load handler, and Button1 runs
' OutPutProc(True). setWhereComboBox adds per-pair MySorted choices on top of the base combo
' setup.
Imports System.Data.SqlClient
Imports WeldeVio
Imports ZenmeRa
Imports PrivoLia
Imports SelsaRex
Imports IT2ShareInfo
Imports TelteVik
Imports GarleDex
Imports GarleDex.clsScreenCtl

Public Class FrmV7AcceptDataOutput
    Inherits FrmV7OutputBase

    Public Sub New(ByRef paraInfo As clsShareInfo)
        MyBase.New(paraInfo)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ' イベントIDをセットする
        Me.DISPLAY_ID = "DISP_INOUTAcceptDataOutput"
        Me.DISPLAY_NAME = "FrmV7AcceptDataOutput"
        ' DataID picks the data this output screen handles; the correction form uses "RCC"
        ' instead.
        DataID = "REC"
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '初期処理
        Call Display()
        ' The base load handler runs only after Display has completed.
        MyBase.OnLoad(e)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call OutPutProc(True)
    End Sub

    Overrides Sub setWhereComboBox()
        Call MyBase.setWhereComboBox()
        '========================================================
        'where部の連動コンボ
        cboWhere11.MySorted(1)
        cboWhere12.MySorted(1)
        ' Both boxes of a pair share one mode taken from the first box's TextMode: 2 gives 1, and
        ' anything else gives 0. Pair 11/12 is fixed at 1.
        If cboWhere21.TextMode = 2 Then
            cboWhere21.MySorted(1)
            cboWhere22.MySorted(1)
        Else
            cboWhere21.MySorted(0)
            cboWhere22.MySorted(0)
        End If
        ' This comes after the TextMode test, so for CHAIN_MODE 22001 it overrides whatever that
        ' test chose for pair 21/22.
        If Info.CHAIN_MODE = 22001 Then
            cboWhere21.MySorted(1)
            cboWhere22.MySorted(1)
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
