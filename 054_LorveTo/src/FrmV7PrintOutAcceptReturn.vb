''' <summary>
''' Sets up and runs a report print-out screen on top of FrmV7BasePrintOut and adds behaviour that
''' depends on Info.CHAIN_MODE. On load it may show a note about how an unset tax rate is printed.
''' The radio buttons rdoRpt1 to rdoRpt3 pick the report and either prefill or clear the two period
''' fields, txtWhere1 and txtWhere2. outPint checks the required inputs before handing over to the
''' base print. makePrintDataSet and makeXsdDs give three named report IDs their own dataset
''' builders and pass every other report to the base class.
''' </summary>
Public Class FrmV7PrintOutAcceptReturn

    Inherits SelsaRex.FrmV7BasePrintOut

#Region "コンストラクタ"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraInfo"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo, "DISP_RptV7PrintOutAcceptReturnList")
        '上のコードによって呼び出し先の新しいコンストラクターには
        '呼び出し元情報が渡される　※必須※です

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

#End Region

#Region "フォームロード"

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' InitDisplay runs before the chain-mode message is set, and both happen before
        ' MyBase.OnLoad, so the base load sees the label already configured.
        Call InitDisplay()

        ' Only chain modes 18001, 21001 and 14003 show the label. For any other mode its text,
        ' font and visibility stay as they were. Each message says that an unset tax rate prints
        ' as 0.0, and the doubled quotes put literal quotation marks around it.
        Select Case Info.CHAIN_MODE
            Case 18001
                Me.lblMsg.Text = "※受領／受領訂正／返品リストは[税率]が設定されていない場合、""0.0""と印字されます"
                Me.lblMsg.Font = New Font("ＭＳ ゴシック", 10, FontStyle.Bold)
                Me.lblMsg.Visible = True

            Case 21001
                Me.lblMsg.Text = "※受領受信プルーフリストは[税率]が設定されていない場合、""0.0""と印字されます"
                Me.lblMsg.Font = New Font("ＭＳ ゴシック", 10, FontStyle.Bold)
                Me.lblMsg.Visible = True

            Case 14003
                Me.lblMsg.Text = "※受領受信／返品受信プルーフリストは[税率]が設定されていない場合、""0.0""と印字されます"
                Me.lblMsg.Font = New Font("ＭＳ ゴシック", 10, FontStyle.Bold)
                Me.lblMsg.Visible = True

        End Select
        MyBase.OnLoad(e)
    End Sub

#End Region

#Region "DS作成"

    ''' <summary>
    ''' DS作成
    ''' </summary>
    ''' <param name="printProc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function makePrintDataSet(ByRef printProc As SelsaRex.clsPrintOutProc) As Boolean
        Try
            Dim addFilter As New WeldeVio.IT2EXHashTable
            ' makeSQLWhere fills addFilter with the where conditions from the screen. If it fails,
            ' no dataset is built and False goes back to the caller.
            If makeSQLWhere(addFilter) = False Then
                Return False
            End If

            ' Report IDs are compared in upper case, so the stored ID can be in any letter case.
            If SelectReportID.ToUpper = "ORDERSHIP_ACCEPT_DIFF_LIST" Then
                ' This builder is given the chain mode, chain code and user from the shared info
                ' before it builds the dataset. The CYDEVIK builder below is given none of them.
                Dim xsdDs As New SelsaRex.clsDiffPrintDataSet(printProc, Me.scr)
                With xsdDs
                    .CHAIN_MODE = Me.Info.CHAIN_MODE
                    .CHAIN_CODE = Me.Info.CHAIN_CODE
                    .USER_CODE = Me.Info.USER_CODE
                End With
                xsdDs.CreateDiffDataSet(Me.ParentDs, printProc.strXsdFile, addFilter)

            ElseIf SelectReportID.ToUpper = "CYDEVIK_DIFF_LIST" Then
                Dim xsdDs As New SelsaRex.clsCYDEVIK_DiffListmakeXsd(printProc, Me.scr)
                ' In this branch a False result from the builder stops printing and returns False.
                If xsdDs.CreateDiffDataSet(Me.ParentDs, printProc.strXsdFile, addFilter) = False Then
                    Return False
                End If

            Else
                'その他のデータセットはMyBase定義のもので作成()
                If MyBase.makePrintDataSet(printProc) = False Then Return False

            End If
            Return True

        Catch ex As Exception
            ' Any exception from the builders or from the base is shown with its message and stack
            ' trace, and the method returns False instead of rethrowing.
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                   MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Return False
        End Try
    End Function

#End Region

#Region "引き継がれてきたデータからのXSDデータセットを作成"

    ''' <summary>
    ''' 引き継がれてきたデータからのXSDデータセットを作成
    ''' </summary>
    ''' <param name="printProc"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function makeXsdDs(ByRef printProc As SelsaRex.clsPrintOutProc) As Boolean
        Try
            ' Only TALNEZA_RECEIPT_LIST gets its own builder. That builder is made from the report
            ' definition file and fills XsdDS, passed by reference, from ParentDs and the XSD
            ' file.
            If SelectReportID.ToUpper = "TALNEZA_RECEIPT_LIST" Then
                Dim makeXSD As New SelsaRex.clsTALNEZA_ReceiptList_makeXSD(printProc.strRptDefFile)
                Dim XsdDS As DataSet = Nothing
                If makeXSD.setXsd(Me.ParentDs, printProc.strXsdFile, XsdDS) = False Then
                    Return False
                End If
                ' The built dataset is stored on printProc only after setXsd has succeeded.
                printProc.setXsdDsFromXsdDs(XsdDS)
            Else
                'その他のデータセットはMyBase定義のもので作成()
                If MyBase.makeXsdDs(printProc) = False Then Return False
            End If

            Return True

        Catch ex As Exception
            MsgBox("帳票出力に失敗しました:データセット作成失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

#End Region

#Region " Where区コンボボックスの設定処理 "

    ''' <summary>
    ''' Where区コンボボックスの設定処理
    ''' </summary>
    ''' <param name="strRadioName"></param>
    ''' <remarks></remarks>
    Public Overrides Sub setWhereComboBox(ByVal strRadioName As String)
        ' The base setup runs first. The first four where combos are then re-sorted with mode 1
        ' and the where fields are cleared, so each call leaves the conditions empty.
        Call MyBase.setWhereComboBox(strRadioName)

        '選択できる項目を調整
        Me.cboWhere1.MySorted(1)
        Me.cboWhere2.MySorted(1)
        Me.cboWhere3.MySorted(1)
        Me.cboWhere4.MySorted(1)

        '選択欄の値を初期化
        'Where区
        Me.txtWhere1.Text = ""
        Me.txtWhere2.Text = ""
        Me.cboWhere3.Text = ""
        Me.cboWhere4.Text = ""
        Me.cboWhere5.Text = ""
        Me.cboWhere6.Text = ""


    End Sub

#End Region
#Region " 検索実行処理 "

    ''' <summary>
    ''' 検索実行処理
    ''' </summary>
    ''' <param name="intType"></param>
    ''' <remarks></remarks>
    Public Overrides Sub outPint(ByVal intType As Integer)
        Try
            Dim arr As New ArrayList
            ' checkInputMustBe returns a list of messages for the grpWhere controls. Only the
            ' first message is shown, and nothing is printed until the list is empty.
            arr = Me.scr.checkInputMustBe(Me.grpWhere.Controls)
            If arr.Count <> 0 Then
                MsgBox(arr(0), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, Me.Text)
                Exit Sub
            End If

            ' The base print runs only after the required-input check has passed.
            MyBase.outPint(intType)

        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, Me.DISPLAY_NAME)
        End Try

    End Sub

#End Region

#Region "子クラスで変更点の多いイベント処理"
    ''' <summary>
    ''' 検索ボタン押下時に、発注日・対象・出荷確定年月が6桁の入力された場合、
    ''' "20"とは異なるので、そこを埋めるための処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlToolBar_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ctlToolBar.MouseEnter
        ' Runs when the mouse enters the toolbar, so it happens before any button there can be
        ' clicked. A six-character entry gets "20" in front and becomes eight characters, so on
        ' later passes it is left alone and is not padded twice.
        If Me.txtWhere1.TextLength = 6 Then '１廻目の対象
            Me.txtWhere1.Text = "20" & Me.txtWhere1.Text
        End If
        If Me.txtWhere2.TextLength = 6 Then '２廻目の対象
            Me.txtWhere2.Text = "20" & Me.txtWhere2.Text
        End If


    End Sub

#End Region

#Region " 画面　抽出条件有効制御処理 "

    ''' <summary>
    ''' 画面　抽出条件有効制御処理()
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdb_Changed(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles rdoRpt1.CheckedChanged, rdoRpt2.CheckedChanged, rdoRpt3.CheckedChanged
        Try
            Dim rdb As RadioButton = CType(sender, RadioButton)
            Dim val As String
            Dim dtNow As DateTime = System.DateTime.Now()

            ' Today's date in yyyyMMdd form is the default for both period fields.
            val = dtNow.ToString("yyyyMMdd")

            ' CheckedChanged fires for the button being unchecked as well as the one being
            ' checked, so only the newly checked button acts.
            If rdb.Checked Then
                '対象(発注日)は、専用グループ「発注日」できっちりと指定するので、
                'ここで期間指定をデフォルト表示する必要はないと思うが
                'とりあえずしておく
                '　ただし、受領差異訂正リスト(返品)の場合は、期間指定不可のため、
                '　ORDER_DIRECTはチェックボックスでの指定のため表示しない

                '発注日の期間指定には、現在日付をデフォルトで表示
                If rdb.Name = "rdoRpt2" Then
                    '発注日
                    Me.txtWhere1.Text = val
                    Me.txtWhere2.Text = val
                    '対象
                Else
                    Me.txtWhere1.Text = String.Empty
                    Me.txtWhere2.Text = String.Empty
                End If
                '受領差異訂正リスト（受領）_22001の場合はMODE=対象なので、printpickと同じ処理
                If Info.CHAIN_MODE = 22001 Then
                    '出荷確定年月の期間指定には、現在日付をデフォルトで表示
                    If rdb.Name = "rdoRpt3" Then
                        '対象
                        Me.txtWhere1.Text = val
                        Me.txtWhere2.Text = val
                    Else
                        Me.txtWhere1.Text = String.Empty
                        Me.txtWhere2.Text = String.Empty
                    End If
                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "呼び出し先にデータを渡す（リスト選択時に該当者を検索可能にする)"
    Public Overrides Sub ReportChange()
        'レポート区分変更時の処理（上書き)
        Try
            'MyBaseの処理をコール
            Call MyBase.ReportChange()
            '受領差異訂正返品の場合はDISABLEしているので、
            '「差異あり」を初期表示する必要がある
            If Info.CHAIN_MODE = 22001 Then
                ' Runs after MyBase.ReportChange, and only when rdoRpt3 is checked under chain
                ' mode 22001, so that the difference filter cboWhere9 starts at 9:差異あり. The cast
                ' to ComboBox is what gives access to SelectedItem.
                If rdoRpt3.Checked = True Then
                    '受領差異訂正返品
                    CType(Me.cboWhere9, System.Windows.Forms.ComboBox).SelectedItem = "9:差異あり"

                End If
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, Me.DISPLAY_NAME)
        End Try

    End Sub

#End Region
End Class
