' Drives an inspection-result output screen built on a base form that receives the shared info
' object. The constructor passes that object to the base form, builds the controls, then sets the
' screen ID, name and data ID. Loading the form draws the screen before the base load runs, and
' the output button hands off to OutPutProc. setComboData refills the five pairs of condition
' combo boxes, where each second box mirrors its first.
Imports WeldeVio.Common
Imports Microsoft.VisualBasic.ControlChars
Imports GarleDex

Public Class FrmInspectDataOutput

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
        '
        'この呼び出しは、Windows フォーム デザイナで必要です。
        '
        InitializeComponent()
        '起動画面ID
        DISPLAY_ID = "DISP_FrmInspectDataOutputList"
        DISPLAY_NAME = "FrmInspectDataOutput"

        '検査結果テーブルなのでINS
        DataID = "INS"

    End Sub


    ''
    '' 機能　　：本処理における初期処理
    ''
    '' 返り値　：なし
    ''
    '' 機能説明：フォームの初期処理
    ''
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' Display runs before MyBase.OnLoad, which raises the Load event, so any Load handlers see
        ' the screen already drawn.
        Call Display()
        MyBase.OnLoad(e)

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '
        '出力ボタンをクリックした場合
        '

        Call OutPutProc()

    End Sub

#Region " Public "

    ''
    '' 機能　　：プルダウン設定処理
    ''
    '' 返り値　：なし
    ''
    '' 機能説明：プルダウン設定処理（場所を移動）
    ''
    Public Overrides Sub setComboData()

        Try

            ' The refill is bracketed by setcboWhereEvent(False) here and setcboWhereEvent(True)
            ' below; if an exception occurs between them, the True call is skipped.
            Call setcboWhereEvent(False)

            '初期化
            cboWhere11.Items.Clear()
            cboWhere12.Items.Clear()
            cboWhere21.Items.Clear()
            cboWhere22.Items.Clear()
            cboWhere31.Items.Clear()
            cboWhere32.Items.Clear()
            cboWhere41.Items.Clear()
            cboWhere42.Items.Clear()
            cboWhere51.Items.Clear()
            cboWhere52.Items.Clear()

            '　キーコンボボックス
            '　表示されているコンボのみセットする
            If cboWhere11.Visible = True Then
                ' A hidden first box leaves both boxes in its pair empty, even when the second box
                ' is visible.
                Call scr.setComboBoxItem(cboWhere11.Name, cboWhere11, Nothing)

                'cboWhere11にセットされている値と同じ値を12にもセットする
                If cboWhere12.Visible = True Then
                    ' Items are copied one at a time from the first box, so the second box holds
                    ' the same list in the same order; an empty first box leaves the second empty.
                    For i As Integer = 0 To cboWhere11.Items.Count - 1
                        cboWhere12.Items.Add(cboWhere11.Items.Item(i))
                    Next
                End If
            End If

            If cboWhere21.Visible = True Then
                Call scr.setComboBoxItem(cboWhere21.Name, cboWhere21, Nothing)

                'cboWhere21にセットされている値と同じ値を22にもセットする
                If cboWhere22.Visible = True Then
                    For i As Integer = 0 To cboWhere21.Items.Count - 1
                        cboWhere22.Items.Add(cboWhere21.Items.Item(i))
                    Next
                End If
            End If

            If cboWhere31.Visible = True Then
                Call scr.setComboBoxItem(cboWhere31.Name, cboWhere31, Nothing)

                'cboWhere31にセットされている値と同じ値を32にもセットする
                If cboWhere32.Visible = True Then
                    For i As Integer = 0 To cboWhere31.Items.Count - 1
                        cboWhere32.Items.Add(cboWhere31.Items.Item(i))
                    Next
                End If
            End If

            If cboWhere41.Visible = True Then
                Call scr.setComboBoxItem(cboWhere41.Name, cboWhere41, Nothing)

                'cboWhere41にセットされている値と同じ値を42にもセットする
                If cboWhere42.Visible = True Then
                    For i As Integer = 0 To cboWhere41.Items.Count - 1
                        cboWhere42.Items.Add(cboWhere41.Items.Item(i))
                    Next
                End If
            End If

            If cboWhere51.Visible = True Then
                Call scr.setComboBoxItem(cboWhere51.Name, cboWhere51, Nothing)

                'cboWhere51にセットされている値と同じ値を52にもセットする
                If cboWhere52.Visible = True Then
                    For i As Integer = 0 To cboWhere51.Items.Count - 1
                        cboWhere52.Items.Add(cboWhere51.Items.Item(i))
                    Next
                End If
            End If

            Call setcboWhereEvent(True)

            ' 整列
            cboWhere11.MySorted(1)
            cboWhere12.MySorted(1)
            cboWhere21.MySorted(0)
            cboWhere22.MySorted(0)
            cboWhere31.MySorted(0)
            cboWhere32.MySorted(0)
            cboWhere41.MySorted(0)
            cboWhere51.MySorted(0)

        Catch ex As Exception
            '画面の作成に失敗しました
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, DISPLAY_NAME)
        End Try

    End Sub

#End Region

End Class
