' Drives the pick-accept list print screen on top of a shared print-screen base. The constructor
' passes the display ID to the base, and OnLoad runs the base load before InitDisplay. makeXsdDs
' keeps the base data-set build but turns any exception into a message and a False result.
' setWhereComboBox picks the sort argument for the third and fourth combos by which report radio
' is checked, then clears the search fields, and hovering over the toolbar pads six-character
' dates.
Imports SelsaRex
Imports WeldeVio
Imports System.Windows.Forms

Public Class FrmV7PrintOutPickAcceptList

    '''--------------------------------------------------------------------------------------------------------------
    '''　機能： コンストラクタ
    '''--------------------------------------------------------------------------------------------------------------
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo, "DISP_RptV7PrintOutPickAcceptList")
        InitializeComponent()
    End Sub

    '''--------------------------------------------------------------------------------------------------------------
    '''　機能： 起動時処理
    '''--------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '基本クラスの呼び出し
        MyBase.OnLoad(e)

        '共通情報の設定
        InitDisplay()

    End Sub

    Public Overrides Function makeXsdDs(ByRef printProc As clsPrintOutProc) As Boolean
        Try

            ' A failed base build is passed straight back as False without a message of its own.
            If Not MyBase.makeXsdDs(printProc) Then
                Return False
            End If


            Return True

        Catch ex As Exception
            MsgBox("帳票出力に失敗しました:データセット作成失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, MyBase.Text)
            Return False
        End Try

    End Function

    '''------------------------------------------------------
    '''　機能： WhereのComboBoxの設定
    '''　引数： strRadioName：ラジオボタンの名称
    '''　戻値： なし
    '''------------------------------------------------------
    Overrides Sub setWhereComboBox(ByVal strRadioName As String)

        MyBase.setWhereComboBox(strRadioName)

        cboWhere1.MySorted(1)
        cboWhere2.MySorted(1)
        ' cboWhere3 and cboWhere4 get MySorted(0) only while rdoRpt2 is checked and MySorted(1)
        ' otherwise, while cboWhere1 and cboWhere2 always get 1.
        If rdoRpt2.Checked = True Then
            cboWhere3.MySorted(0)
            cboWhere4.MySorted(0)
        Else
            cboWhere3.MySorted(1)
            cboWhere4.MySorted(1)
        End If

        ' The clearing comes after the base call, so any defaults it set in these fields are
        ' discarded, and cboWhere1 and cboWhere2 are not cleared.
        txtWhere1.Text = ""
        txtWhere2.Text = ""
        cboWhere3.Text = ""
        cboWhere4.Text = ""
        cboWhere5.Text = ""
        cboWhere6.Text = ""

    End Sub

    '''--------------------------------------------------------------------------------------------------------------
    '''　機能： ツールバーにマウスが入った時に、6桁の日付の先頭に"20"を付けて8桁にする
    '''--------------------------------------------------------------------------------------------------------------
    Private Sub ctlToolBar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlToolBar.MouseEnter
        ' A six-character entry gets 20 put in front, giving eight characters before a toolbar
        ' button is clicked, and other lengths are unchanged.
        If (txtWhere1.TextLength = 6) Then
            txtWhere1.Text = "20" & txtWhere1.Text
        End If
        If (txtWhere2.TextLength = 6) Then
            txtWhere2.Text = "20" & txtWhere2.Text
        End If
    End Sub
End Class
