' Keeps a scrolling record view in step with the row count of the first table in psDs, and reloads
' the view from a start offset whenever the scroll bar moves. setScrollBar sizes the bar with its
' ValueChanged handler detached, so the settings themselves do not trigger read_xml, and then
' reattaches it. The form also answers the end-session query with a nonzero result. setOEMDisp
' switches the icon, background and toolbar images when the system XML marks OEM type 1.
Imports WeldeVio

Partial Public Class Frmschsc
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------
    ' 変数定義
    '------------------------------------------------------------------------------
    ' XMLファイル定数

    ''' <summary>
    '''　スクロールバー設定
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub setScrollBar()
        Try
            setScrollBarVisibleEvent(False)

            '----------個別区分処理--------------'

            If 10 < psDs.Tables(0).Select.Length Then
                ScrollBar.Visible = True      'スクロールバー表示
                ScrollBar.Value = 1
                ' With 25 records, Maximum is 16, so Value runs from 1 to 16 and read_xml gets
                ' offsets 0 to 15. The last offset leaves ten records.
                ScrollBar.Maximum = psDs.Tables(0).Select.Length - 9   'データ数が10以上の場合lMax＝レコード数－9
                ScrollBar.Minimum = 1
                ScrollBar.LargeChange = 1
                ScrollBar.SmallChange = 1
            Else
                ' Value is reset while the handler is still detached, so hiding the bar does not
                ' call read_xml.
                ScrollBar.Value = 1        'レコード数が10以下の場合スクロールバー非表示
                ScrollBar.Visible = False
            End If
            ' The handler is reattached only after every property is set. Only later user
            ' scrolling reloads data.
            setScrollBarVisibleEvent(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(スクロールバー操作)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    ''' <summary>
    '''　スクロールバーValueChangedイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ScrollBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Value starts at 1, so subtracting 1 gives a zero-based start offset.
        Try
            '------ VScrollBar位置 Value返し -------------------------------

            read_xml(ScrollBar.Value - 1)               'データグリッドへデータセット

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(スクロールバー操作)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    ''' <summary>
    '''　スクロールバーイベント
    ''' </summary>
    ''' <param name="blnOn"></param>
    ''' <remarks></remarks>
    Public Sub setScrollBarVisibleEvent(ByVal blnOn As Boolean)
        If blnOn Then
            AddHandler ScrollBar.ValueChanged, AddressOf ScrollBar_ValueChanged
        Else
            RemoveHandler ScrollBar.ValueChanged, AddressOf ScrollBar_ValueChanged
        End If
    End Sub

    ''' <summary>
    '''　シャットダウン・ログオフの問い合わせに応答する
    ''' </summary>
    ''' <param name="m">ウィンドウメッセージ</param>
    ''' <remarks></remarks>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_QUERYENDSESSION As Integer = &H11  'シャットダウン・ログオフの問い合わせ
        Select Case m.Msg
            Case WM_QUERYENDSESSION
                'True(1)を返します。
                m.Result = New IntPtr(1)
        End Select

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' OEMセットアップ内容実行 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setOEMDisp()

        Try
            Dim dsOeminit As New DataSet            'XMLファイル読込(OEM区分)

            ' OEM区分（XML）
            Dim strOEMData As String = 0

            Dim uSysXml As New GarleDex.clsScreenCtl

            dsOeminit.ReadXml(System.IO.Path.Combine(strXML_Path, SystemXml))       'OEM区分（XML)
            ' A missing table or row throws here, and the handler at the end of this method
            ' reports it.
            strOEMData = dsOeminit.Tables(c_OEM_SYSTEM).Rows(0).Item(c_TYPE)
            uSysXml.initOEM(strWK_Path)            'OEM情報初期処理(テキストファイル⇒XML)

            'OEMデータはスケジューラのみセットする
            'OEM区分が1の場合、設定情報を変更
            If strOEMData = 1 Then
                uSysXml.setOEMProperty(Icon, BackgroundImage, Panel1)  'OEM用設定データセット
                ToolBar2.ImageList = oemImageList
                ' Index 0 is the first image of oemImageList, which replaced the toolbar's list on
                ' the line above.
                ToolBarButton3.ImageIndex = 0
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
