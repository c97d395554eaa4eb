' A return-correction detail form built on frmBaseDetails. Both constructors hand the shared info,
' and optionally a key number, to the base, then set the display id and name. OnLoad only runs
' MakeInitDisplay. getListData fills one where-hash, binds the list group with it, keeps it in
' ListWHash and loads the first row into ListDr, closing the form on any error. OnClosing switches
' off the key combo's leave event.
Imports System.Runtime.InteropServices

Imports ZenmeRa.clsDBEngine
Imports TelteVik.dbUtil
Imports TelteVik.dbUtil.clsSQLbld
Imports WeldeVio.IT2Common
Imports PrivoLia.clsDataIo
Imports PrivoLia.clsDataIo.IT2DataIO
Imports GarleDex.clsScreenCtl
Imports GarleDex.clsScreenCtl.IT2Screen
Imports GarleDex.clsBtnMtx
Imports GarleDex.clsBtnMtx.IT2BtnMtx
Imports WeldeVio

''' <summary>
''' 返品訂正　クラス
''' </summary>
''' <remarks></remarks>
Public Class FrmReturnCorrect '返品訂正：画面共通クラス
    Inherits GarleDex.frmBaseDetails

#Region "メソッド"
    Public Sub New(ByRef info As IT2ShareInfo.clsShareInfo)
        MyBase.New(info)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.DISPLAY_ID = "DISP_FrmReturnCorrect"
        Me.DISPLAY_NAME = "ReturnCorrect"
    End Sub

    Public Sub New(ByRef info As IT2ShareInfo.clsShareInfo, ByVal strKeyNo As String)
        MyBase.New(info, strKeyNo)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.DISPLAY_ID = "DISP_FrmReturnCorrect"
        Me.DISPLAY_NAME = "ReturnCorrect"
    End Sub

    ''' <summary>
    ''' フォームロード処理
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '初期化共通処理(オーバーライド)
        MakeInitDisplay()

    End Sub

    ''' <summary>
    ''' 一覧情報取得
    ''' </summary>
    Public Overrides Sub getListData()
        Try
            ' This one hash collects conditions from the where group and then the key combo before
            ' the list is bound with it, so these calls must keep this order.
            Dim WHash As New IT2EXHashTable

            '一覧情報取得時のdbWhereデータ取得
            scr.setSingleBindDBWhere(Me.grpWhere.Name, Me.KeyNo, WHash)

            '一覧情報取得時のデータ有無確認(一覧表示確認へ)
            scr.setDBWhereHashWithComboBox(Me.cboKeyNo, WHash, "")

            '一覧情報バインドデータ
            scr.setSingleDBData(grpList.Name, WHash)
            '一覧情報取得時のデータ設定
            ListWHash = WHash

            ' Only row 0 of the bound list is read into ListDr.
            scr.getSingleDBDataRow(ListDr, Me.grpList.Name, 0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LISTデータ取得失敗)" & vbNewLine & ex.Message _
                    & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Me.cboKeyNo.setLeaveEvent(False)   'フォーム終了時のリーブイベントは発生させない。バグ対策
    End Sub
#End Region

End Class
