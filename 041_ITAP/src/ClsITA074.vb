' A form that lets the user choose an input file and a fixed-length or CSV layout, then processes
' it in two stages. OnLoad reads the "ITAP"/"ITA07" screen settings, applies them to the form and
' its controls, hides the toolbar and writes a start entry to the operation history. OnClosed
' releases those settings and writes an end entry. btnStart_Click validates the path, has
' ClsITA012 split the file, and only then calls LPblnImportData, which has ClsITA014 import
' ClsITA012's output file. LPblnImportData depends on the file ID, format and ClsITA012 instance
' that the start handler stores in fields, so it must run after that handler.
Imports ITZP

Public Class ClsITA074

    Inherits ClsITZ013
#Region "Members"
    Private ITZ99Z As ClsITZ99Z
    Private ITA099 As ClsITA099

    Private dsTempProof As DataSet
    Private dsTempPicking As DataSet

    Private dsTempDenpyo As DataSet

    Private ITA012 As ClsITA012
    Private ITA013 As ClsITA013
    Private ITA031 As ClsITA031
    Private ITA041 As ClsITA041
    Private ITA051 As ClsITA051

    ''' <summary>
    ''' Set on each start click and read again by LPblnImportData, so the import always uses the
    ''' layout chosen for the split just done.
    ''' </summary>
    Private strFileID As String
    Private strFormat As String

#End Region

#Region "Sub New"
    ''' <summary>
    ''' システムのためのオーバーロードコンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        'コンポーネント デザイナーで必要です。
        InitializeComponent()
        ' Declared without assignment, so it holds False when passed to the ClsITZ99Z constructor.
        Dim blnBackGroundRestart As Boolean
        ITZ99Z = New ClsITZ99Z(blnBackGroundRestart)
        ITA099 = New ClsITA099
    End Sub

    ''' <summary>
    ''' ユーザー処理のためのオーバーロードコンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraITA099 As ClsITA099)

        'コンポーネント デザイナーで必要です。
        InitializeComponent()

        ' The form uses the objects supplied by the caller instead of building its own.
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099

    End Sub

#End Region

#Region "Method"
#Region "OnLoad"
    ''' <summary>
    '''Onloadメソッド
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        Dim ITZ09E As ClsITZ09E
        ' If GetConfFile returns False, the Else block is skipped: the designer defaults stay, the
        ' toolbar stays visible and no start history entry is written.
        ITZ09E = ITZ99Z.p_ITZ09E

        '設定ファイルより画面情報を取得する
        If Not ITZ09E.GetConfFile("ITAP", "ITA07") Then
        Else
            'フォームおよび項目のプロパティを設定する
            ITZ09E.SetFrmProp(Me.Name, Me, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, grpPath, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, txtPath, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, lklRef, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, rdoFixed, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, rdoCSV, ITZ09E.p_dsFuncConf.Tables(0))
            ITZ09E.SetCtlProp(Me.Name, btnStart, ITZ09E.p_dsFuncConf.Tables(0))

            '破棄
            ITZ09E = Nothing
            'ツールバー操作スタイルに対応する
            Me.ctlToolBar.Visible = False
            ' Repaints at once so the hidden toolbar is gone before the history write below runs.
            Me.Refresh()

            '操作履歴の書き込み
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End If

    End Sub
#End Region

#Region "OnClosing"
    ''' <summary>
    ''' 終了処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub
#End Region

#Region "OnClosed"
    ''' <summary>
    ''' 終了済み処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '画面設定情報をクローズする
        '※プロパティ機能の開放※
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA07")
        '操作履歴の書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub
#End Region

#Region "ツールバーボタン制御"
    ''' <summary>
    ''' デフォルトツールバーボタン クリックイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        ' Only the first button (index 0) has an action; clicks on any other button are ignored.
        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)

            Case 0  'Exit
                Me.Close()

        End Select

    End Sub
#End Region

#Region "データスタート処理"
    ''' <summary>
    '''スタート処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        ' The form is disabled while it validates, splits and imports, so the user cannot start a
        ' second run meanwhile.
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False

        ' If validation fails, nothing is split or imported, and the error is shown on the path
        ' box.
        If LP_DataCheckProc() Then

            ' A checked fixed-length radio button selects FJIFMT/FIXED. Otherwise the CSV pair
            ' CJIFMT/CSV is used.
            If rdoFixed.Checked Then
                strFileID = "FJIFMT"
                strFormat = "FIXED"
            Else
                strFileID = "CJIFMT"
                strFormat = "CSV"
            End If

            ' A new instance is made on each click and kept in a field, because LPblnImportData
            ' later reads its strOutfileName.
            ITA012 = New ClsITA012(ITZ99Z, ITA099)

            ITA012.strFileID = strFileID
            ITA012.strInFileName = Trim(txtPath.Text)
            ITA012.strFormat = strFormat

            ' The import runs only when SplitData returns True. LPblnImportData's result is not
            ' used here.
            If ITA012.SplitData(True) Then
                '連携データ取込 
                LPblnImportData()
            End If

        End If

        ' Reached whether or not the split or import succeeded.
        Me.Cursor = Cursors.Default
        Me.Enabled = True

    End Sub

#End Region

#Region "入力チェック処理"

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LP_DataCheckProc() As Boolean

        Dim strPath As String = String.Empty
        ' Each failing control goes into this collection with its message in Tag. SetCtlError then
        ' shows them.
        Dim colErrCtls As New Collection
        Dim ctlControl As Control = Nothing

        '前処理
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtPath)

        '入力チェック
        strPath = Trim(txtPath.Text)
        ' Example: a path of "   " trims to an empty string, which gives the "specify an input
        ' file" message.
        If strPath = String.Empty Then
            ctlControl = txtPath
            ctlControl.Tag = "入力ファイルを指定して下さい。"
            colErrCtls.Add(ctlControl)
        Else
            Try
                ' The FileInfo constructor throws for malformed paths, such as ones with invalid
                ' characters. The Catch turns that into a third message instead of letting the
                ' exception reach the click handler.
                Dim flInfo As New System.IO.FileInfo(strPath)
                If Not flInfo.Exists Then
                    ctlControl = txtPath
                    ctlControl.Tag = "指定したファイルは実在しません。"
                    colErrCtls.Add(ctlControl)
                End If
            Catch ex As Exception
                ctlControl = txtPath
                ctlControl.Tag = "不正なファイル名が指定されました。"
                colErrCtls.Add(ctlControl)
            End Try
        End If
        ' Called even when the collection is empty. Only txtPath is checked, so there is at most
        ' one error.
        ITZ99Z.p_ITZ09C.SetCtlError(colErrCtls)

        If colErrCtls.Count = 0 Then LP_DataCheckProc = True Else LP_DataCheckProc = False

    End Function

#End Region

    ''' <summary>
    ''' ファイル名参照処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lklRef_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklRef.LinkClicked
        Dim ITZ09E As ClsITZ09E
        Dim strDirPath As String
        Dim DRsConfTmps() As DataRow = Nothing

        ITZ09E = ITZ99Z.p_ITZ09E
        ' Uses the VALUE of the first WKPATH row from the system settings as the dialog's starting
        ' folder. If the lookup returns False, it uses c:\.
        If ITZ09E.GetConfInfo("WKPATH", ITZ09E.p_dsSysConf.Tables(0), DRsConfTmps) Then
            strDirPath = CType(DRsConfTmps(0).Item("VALUE"), String)
        Else
            strDirPath = "c:\"
        End If
        ITZ09E = Nothing

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strDirPath, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 preselects the "all files" filter instead of .txt.
        ctlDlg.FilterIndex = 2
        ctlDlg.RestoreDirectory = True

        ' txtPath changes only when the user confirms with OK. Cancelling keeps the previous text.
        If ctlDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then txtPath.Text = ctlDlg.FileName

    End Sub

    ''' <summary>
    ''' 連携データインポート
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnImportData() As Boolean
        Dim ITA014 As New ClsITA014(ITZ99Z, ITA099)

        '変換後ファイル名
        ITA014.p_strFileID = strFileID
        ITA014.p_strFormat = strFormat
        ' Imports the file produced by the preceding SplitData call, not the file the user chose.
        ITA014.p_strFilePath = ITA012.strOutfileName

        '倉庫センターコード
        ITA014.p_intCMHNO = 0

        ' p_intCMHNO is set to 0 before this call. The method returns False when the import fails
        ' or when p_blnContainsData reports no data, and True only when both checks pass.
        If Not ITA014.ImportData(True) Then
            Return False
        End If
        If Not ITA014.p_blnContainsData Then
            Return False
        End If

        Return True

    End Function

#End Region

End Class
