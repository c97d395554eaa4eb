' Drives a print screen whose output depends on the selected report ID and, in places, on the
' chain mode. Printing enters through outPint, which checks required inputs before calling the
' base print flow. makePrintDataSet and makeXsdDs send a few report IDs to dedicated builder
' classes and leave every other ID to the base. The radio-button handler, ReportChange and
' setWhereComboBox reset or prefill the search fields when the report choice changes. Hovering
' over the toolbar pads six-character dates before a toolbar button can be clicked.
Imports SelsaRex
Imports WeldeVio
Imports System.Windows.Forms
Imports GrapeCity.Win.MultiRow

Public Class FrmV7PrintOutAcceptReturn

    '''--------------------------------------------------------------------------------------------------------------
    '''　機能： コンストラクタ
    '''--------------------------------------------------------------------------------------------------------------
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo, "DISP_RptV7PrintOutAcceptReturnList")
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

    '''--------------------------------------------------------------------------------------------------------------
    '''　機能： 印刷処理用データセットの作成
    '''　引数： printProc：印刷処理制御クラス
    '''    戻： True:正常　False:エラー
    '''--------------------------------------------------------------------------------------------------------------
    Public Overrides Function makePrintDataSet(ByRef printProc As clsPrintOutProc) As Boolean
        Try

            '検索条件のSQL文を作る
            Dim searchSTR As New IT2EXHashTable

            ' The WHERE conditions are built first, even for reports that fall through to the
            ' base, so a failure here stops every report before any data set is made.
            If makeSQLWhere(searchSTR) = False Then
                Return False
            End If

            ' Report IDs are compared after upper-casing, so a lowercase or mixed-case ID selects
            ' the same branch.
            If SelectReportID.ToUpper = "ORDERSHIP_ACCEPT_DIFF_LIST" Then
                'ORDERSHIP_ACCEPT_DIFF_LIST はプラス/マイナス式のデータを、プラスだけの表に作り変える処理が入る
                Dim dd As New clsDiffPrintDataSet(printProc, scr)
                dd.CHAIN_MODE = Info.CHAIN_MODE
                dd.CHAIN_CODE = Info.CHAIN_CODE
                dd.USER_CODE = Info.USER_CODE
                ' This call's result is not tested, so this branch goes on to Return True unless
                ' it throws.
                dd.CreateDiffDataSet(ParentDs, printProc.strXsdFile, searchSTR)
            ElseIf SelectReportID.ToUpper = "CYDEVIK_DIFF_LIST" Then
                '注残一覧表は別クラスを使用
                Dim diff As New clsCYDEVIK_DiffListmakeXsd(printProc, scr)
                ' A failed CYDEVIK difference build stops printing by returning False.
                If diff.CreateDiffDataSet(ParentDs, printProc.strXsdFile, searchSTR) = False Then
                    Return False
                End If
            Else
                ' Any other report ID uses the base data-set build, and the searchSTR built above
                ' is not passed on from this branch.
                If MyBase.makePrintDataSet(printProc) = False Then Return False
            End If

            Return True

        Catch ex As Exception
            ' An exception from any branch above is shown with its message and stack trace and
            ' turned into False, so the caller sees a failed build rather than the exception.
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Return False
        End Try
    End Function
    Public Overrides Function makeXsdDs(ByRef printProc As clsPrintOutProc) As Boolean
        Try
            Dim retDs As DataSet

            ' Only this report ID takes the custom XSD path, and every other ID uses the base
            ' build.
            If SelectReportID.ToUpper = "TALNEZA_RECEIPT_LIST" Then
                '回収明細はヘッダー取得があるので専用処理
                Dim make As New clsTALNEZA_ReceiptList_makeXSD(printProc.strRptDefFile)
                ' The builder is created from the report definition file, not the XSD file; retDs
                ' starts unassigned, is passed to setXsd with the XSD path, and after a True
                ' result is handed to printProc.
                If make.setXsd(ParentDs, printProc.strXsdFile, retDs) = False Then Return False
                printProc.setXsdDsFromXsdDs(retDs)
            Else
                If MyBase.makeXsdDs(printProc) = False Then Return False
            End If


            Return True

        Catch ex As Exception
            ' As in makePrintDataSet, an exception becomes a message box and a False result, here
            ' titled with the form text.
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

        ' The base setup runs first so that the sorting and clearing below override whatever it
        ' put into these controls.
        MyBase.setWhereComboBox(strRadioName)

        cboWhere1.MySorted(1)
        cboWhere2.MySorted(1)

        cboWhere3.MySorted(1)
        cboWhere4.MySorted(1)
        ' Only the two text boxes and cboWhere3 to cboWhere6 are blanked, and cboWhere1 and
        ' cboWhere2 keep what the base left in them.
        txtWhere1.Text = ""
        txtWhere2.Text = ""
        cboWhere3.Text = ""
        cboWhere4.Text = ""
        cboWhere5.Text = ""
        cboWhere6.Text = ""

    End Sub

    '''--------------------------------------------------------------------------
    '''　機能： 印刷ボタンのクリック時処理
    '''　引数： none
    '''　戻値： none
    '''--------------------------------------------------------------------------
    Public Overrides Sub outPint(ByVal intType As Integer)
        Dim ary As New ArrayList

        Try
            '入力チェック
            ary = scr.checkInputMustBe(grpWhere.Controls)
            If ary.Count <> 0 Then
                MsgBox(ary(0), MsgBoxStyle.Exclamation, MyBase.Text)
                Return

            End If

            MyBase.outPint(intType)

        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try

    End Sub
    '''--------------------------------------------------------------------------------------------------------------
    '''　機能： ツールバーにマウスが入った時に、6桁の日付の先頭に"20"を付けて8桁にする
    '''--------------------------------------------------------------------------------------------------------------
    Private Sub ctlToolBar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlToolBar.MouseEnter
        ' This runs when the pointer enters the toolbar, so a six-character entry such as abcdef
        ' is sent as 20abcdef; entries of any other length, including empty ones, are left as they
        ' are.
        If (txtWhere1.TextLength = 6) Then
            txtWhere1.Text = "20" & txtWhere1.Text
        End If
        If (txtWhere2.TextLength = 6) Then
            txtWhere2.Text = "20" & txtWhere2.Text
        End If
    End Sub
    Private Sub rdb_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoRpt1.CheckedChanged, rdoRpt2.CheckedChanged, rdoRpt3.CheckedChanged

        Try
            Dim rdb As RadioButton = DirectCast(sender, RadioButton)

            Dim currentTime As System.DateTime = System.DateTime.Now

            Dim strDay As String = currentTime.ToString("yyyyMMdd")
            ' CheckedChanged fires for the button being cleared as well as the one being set, and
            ' this test makes only the newly checked button change the date fields.
            If rdb.Checked = True Then
                If rdb.Name = "rdoRpt2" Then
                    ' Choosing rdoRpt2 fills both range fields with today's date as eight digits
                    ' in yyyyMMdd form, and the other buttons clear both fields.
                    txtWhere1.Text = strDay
                    txtWhere2.Text = strDay
                Else
                    txtWhere1.Text = String.Empty
                    txtWhere2.Text = String.Empty
                End If
                ' In CYDEVIK mode this block overrides the one above: only rdoRpt3 gets today's date,
                ' and rdoRpt2 is cleared.
                If Info.CHAIN_MODE = WeldeVio.CommonConst.CHAIN_MODE_CYDEVIK Then
                    '20170117 default value
                    If rdb.Name = "rdoRpt3" Then
                        txtWhere1.Text = strDay
                        txtWhere2.Text = strDay
                    Else
                        txtWhere1.Text = String.Empty
                        txtWhere2.Text = String.Empty
                    End If
                End If
            End If
        Catch ex As Exception


        End Try
    End Sub
    ''' <summary>
    ''' The base runs first. The CYDEVIK default status is set after it, because the base handling can
    ''' leave it unset.
    ''' </summary>
    Public Overrides Sub ReportChange()
        Try
            Call MyBase.ReportChange()
            'ReportChange で何かやっているが、上書きでイベントが無効になる条件があるので、無理やり再設定する
            If Info.CHAIN_MODE = WeldeVio.CommonConst.CHAIN_MODE_CYDEVIK Then
                'ステータスを初期値
                If rdoRpt3.Checked = True Then
                    ' The status combo is set to this item only while rdoRpt3 is checked, and with
                    ' the other buttons the base result stands.
                    cboWhere9.SelectedItem = "9:差異あり"
                End If
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
        End Try
    End Sub
End Class
