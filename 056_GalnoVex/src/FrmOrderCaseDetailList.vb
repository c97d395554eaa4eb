' Shows the detail lines of one order case, identified by the key passed to the constructor, and
' lets the user edit quantity, reason and two date columns in eight row slots per page before
' saving them back. dispList loads the grpList group through the inherited scr object, filtered on
' CKOD_INDEX, and copies the rows into ListDataDataRowAry. It then pages the rows and attaches
' change handlers to the eight slots. inputCheck validates only the slots shown on the current
' page, and it returns True when it finds an error. updateData clears two date columns on the
' ORDER_LIST header and then updates each modified row in ORDER_DETAILS. DETAIL_KEY_NO and
' ListDataDataRowAry are the state shared by loading, checking and saving.
Imports WeldeVio.CommonConst
Imports WeldeVio.CommonConvert
Imports WeldeVio.CommonMethod


''' <summary>
''' All database access goes through the inherited scr object and the engine passed into updateData.
''' Rows stay in ListDataDataRowAry between dispList and updateData.
''' </summary>
Public Class FrmOrderCaseDetailList

#Region " 初期処理 "
#Region " コンストラクタ "

    ''' <summary>
    ''' コンストラクタ 
    ''' </summary>
    ''' <param name="paraInfo">共通情報クラス</param>
    ''' <param name="strDetailKeyNo">詳細キー番号</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal strDetailKeyNo As String)

        ' DETAIL_KEY_NO, set just below, is the only record key this screen uses. dispList filters
        ' on it, and updateData uses it as CKOL_INDEX.
        MyBase.New(paraInfo)

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '詳細情報設定
        Me.DETAIL_KEY_NO = strDetailKeyNo

        ' 起動時定義体設定
        Me.DISPLAY_ID = "DISP_FrmOrderCaseDetailList"  ' 伝票情報詳細画面内部ＩＤ
        Me.DISPLAY_NAME = "FrmOrderCaseDetailList"    ' 伝票情報詳細画面名称（表示用）

    End Sub

#End Region
#End Region


#Region "　画面制御処理　"
#Region "　イベント処理　"

    ''' <summary>
    ''' MyBase.OnLoad is not called, so handlers attached to this form's Load event do not run. The
    ''' initial display comes only from MakeInitDisplay.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.MakeInitDisplay()
    End Sub

    ''' <summary>
    ''' display List
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub dispList()
        ' If any step fails, the form disposes itself after the message, so the caller is left
        ' holding a disposed form.
        Try

            '------------------------------------------------------------------------------------
            ' 変数準備
            '------------------------------------------------------------------------------------
            ' Listの検索条件の項目データをセット
            Me.AddWHash = New WeldeVio.IT2EXHashTable

            ' A new hash is built on every call so that conditions do not pile up across reloads.
            ' CKOD_INDEX is the only filter.
            Me.AddWHash.Add("CKOD_INDEX", Me.DETAIL_KEY_NO)


            ' Listのデータをセットする
            scr.setGroupDBData(Me.grpList.Name, AddWHash)


            '------------------------------------------------------------------------------------
            ' GCを実行する
            '------------------------------------------------------------------------------------
            System.GC.Collect()

            ' Listのデータをデリゲートに設定する
            scr.getGroupDBDataRowArray(Me.ListDataDataRowAry, Me.grpList.Name)
            ' The row array must be filled before paging is worked out, and page index 0 is shown
            ' first. Handlers are attached only after that, so filling the controls does not fire
            ' txtColN_TextChanged and the other handlers.
            Me.setPaging()
            Me.setListShow(0)

            ' Listのイベントをセットする(コントロール数分設定する)
            Me.setEditTextHandle(True)

            ' TextChangedイベントのコントロール用にTagプロパティにコントロールに
            ' TextChangedイベント紐付け前のテキストを保持する
            Call Me.setTmpTxtColN()

        Catch ee As Exception

            ' The stack trace is shown to the user together with the message.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ee.Message & vbCrLf & ee.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

            ' 失敗時はここで強制終了
            Me.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Attaches the four handlers to the eight slots of each column when setMode is True, and
    ''' detaches them when it is False. Calling it with True twice attaches each handler twice, so
    ''' the handlers would then fire twice, so calls must alternate.
    ''' </summary>
    Public Overrides Sub setEditTextHandle(ByVal setMode As Boolean)
        Try
            ' TEXTバージョンのイベントセット制御
            If setMode = True Then
                ' コントロール数分設定する

                '発注数量 txtColN
                AddHandler txtColN1.TextChanged, AddressOf txtColN_TextChanged
                AddHandler txtColN2.TextChanged, AddressOf txtColN_TextChanged
                AddHandler txtColN3.TextChanged, AddressOf txtColN_TextChanged
                AddHandler txtColN4.TextChanged, AddressOf txtColN_TextChanged
                AddHandler txtColN5.TextChanged, AddressOf txtColN_TextChanged
                AddHandler txtColN6.TextChanged, AddressOf txtColN_TextChanged
                AddHandler txtColN7.TextChanged, AddressOf txtColN_TextChanged
                AddHandler txtColN8.TextChanged, AddressOf txtColN_TextChanged

                '変更理由 cboColR
                AddHandler cboColR1.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                ' The reason combos react to SelectedIndexChanged, not TextChanged, so typing in
                ' them does not trigger cboColR_SelectedIndexChanged.
                AddHandler cboColR2.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR3.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR4.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR5.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR6.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR7.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR8.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged

                '賞味期限 txtColS
                AddHandler txtColS1.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS2.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS3.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS4.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS5.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS6.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS7.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS8.TextChanged, AddressOf txtColS_TextChanged

                '製造年月日 txtColT
                AddHandler txtColT1.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT2.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT3.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT4.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT5.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT6.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT7.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT8.TextChanged, AddressOf txtColT_TextChanged

            Else

                '発注数量 txtColN
                RemoveHandler txtColN1.TextChanged, AddressOf txtColN_TextChanged
                ' This branch mirrors the True branch line for line. A slot added there but not
                ' here keeps its handler after detaching.
                RemoveHandler txtColN2.TextChanged, AddressOf txtColN_TextChanged
                RemoveHandler txtColN3.TextChanged, AddressOf txtColN_TextChanged
                RemoveHandler txtColN4.TextChanged, AddressOf txtColN_TextChanged
                RemoveHandler txtColN5.TextChanged, AddressOf txtColN_TextChanged
                RemoveHandler txtColN6.TextChanged, AddressOf txtColN_TextChanged
                RemoveHandler txtColN7.TextChanged, AddressOf txtColN_TextChanged
                RemoveHandler txtColN8.TextChanged, AddressOf txtColN_TextChanged

                '変更理由 cboColR
                RemoveHandler cboColR1.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR2.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR3.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR4.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR5.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR6.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR7.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR8.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged

                '賞味期限 txtColS
                RemoveHandler txtColS1.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS2.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS3.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS4.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS5.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS6.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS7.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS8.TextChanged, AddressOf txtColS_TextChanged

                '製造年月日 txtColT
                RemoveHandler txtColT1.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT2.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT3.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT4.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT5.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT6.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT7.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT8.TextChanged, AddressOf txtColT_TextChanged

            End If
        Catch ee As Exception
            ' Handlers attached before the exception stay attached, because nothing is undone
            ' here.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ee.Message & vbCrLf & ee.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try
    End Sub


    ''' <summary>
    ''' データ更新処理
    ''' </summary>
    ''' <param name="MyEngine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function updateData( _
                        ByRef MyEngine As ZenmeRa.clsBaseEngine) As Boolean

        ' Returns True only when the header statement and every modified-row statement report
        ' success. Exceptions from building or running SQL call engineTransRollBack, and beginning
        ' or committing the transaction is not done in this method.
        Try
            ' The array is Nothing when dispList never filled it, for example after a failed load.
            If IsNothing(Me.ListDataDataRowAry) = True Then
                ' Listのデータしょう失
                MsgBox("データが正しく取得できていません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' Edits on screen must reach the DataRows before RowState is checked below. Otherwise
            ' edited rows would still look unmodified and be skipped.
            Call Me.saveInputData()

            ' テーブルの状態更新
            '------------------------------------------------------------------------------------
            ' ORDER_LIST 更新
            '------------------------------------------------------------------------------------
            Dim myWValuetable As New WeldeVio.IT2EXHashTable
            ' These objects are reused for the detail statements, which replace them row by row.
            Dim myWSQLEdit As New ZenmeRa.clsSQLEdit
            Dim myDataRow As DataRow 'System.Data.DataRow
            Dim mySQLStr As String

            ' 更新処理：UPDATE(修正) 
            Dim myValueTable2 As New WeldeVio.IT2EXHashTable
            Dim myWhereTable2 As New WeldeVio.IT2EXHashTable
            ' The header always gets CKOL_SHIPFIX_DATE and CKOL_SHIPSEND_DATE set to DBNull on
            ' save, even when no detail row changed.
            myWValuetable.Add("CKOL_SHIPFIX_DATE", DBNull.Value)
            myWValuetable.Add("CKOL_SHIPSEND_DATE", DBNull.Value)

            ' ＤＢ更新キー条件設定
            Call scr.setDBWhereHashChainCode("ORDER_LIST", myWhereTable2)
            Call scr.setDBWhereHashUserCode("ORDER_LIST", myWhereTable2)
            ' The header is matched by chain code, user code and CKOL_INDEX equal to
            ' DETAIL_KEY_NO. The fourth table, myValueTable2, stays empty here.
            scr.setDBWhereHash("CKOL_INDEX", 0, Me.DETAIL_KEY_NO, myWhereTable2, "")
            Try
                '更新用 DataRow の取得
                MyEngine.makeDataRowUpdate(myDataRow, "ORDER_LIST_UPDATE")

                ' SQL文の取得
                mySQLStr = myWSQLEdit.makeSQLUpdate(myDataRow, myWValuetable, myWhereTable2, myValueTable2, "")

                ' Going by the comments below, 0 means normal completion. A result above zero
                ' returns False at once, and this path does not call engineTransRollBack.
                If MyEngine.executeSQL(mySQLStr) > 0 Then
                    ' 更新処理の実行
                    '   -戻り値 = 0:正常終了
                    '   -戻り値 = 1:正常終了以外
                    Return False
                End If
            Catch ee As Exception
                ' Any exception while making the DataRow, building the SQL or executing it rolls
                ' back, shows the message and returns False.
                MyEngine.engineTransRollBack()
                MsgBox(ee.Message.ToString & vbCrLf & ee.StackTrace.ToString, MsgBoxStyle.OkOnly)
                Return False
            End Try

            '------------------------------------------------------------------------------------
            ' 明細：ORDER_DETAILS 更新
            '------------------------------------------------------------------------------------
            For i = 0 To Me.ListDataDataRowAry.Length - 1
                '行のステータスを判断する。2:modify(変更)
                If Me.ListDataDataRowAry(i).RowState = DataRowState.Modified Then
                    ' New hash, SQL builder and empty SQL text are made for each modified row, so
                    ' values from the previous row never leak into this statement.
                    myWValuetable = New WeldeVio.IT2EXHashTable
                    myWSQLEdit = New ZenmeRa.clsSQLEdit
                    myDataRow = Nothing
                    ' The values written are: the txtColN quantity; the txtColP amount, computed
                    ' as txtColL times txtColN with CLng (for example 120 × 5 = 600); and cboColR,
                    ' txtColS and txtColT as held in the row. Column names come from the group
                    ' binding. A blank or non-whole amount input throws before the inner Try, so
                    ' the outer Catch returns False without rollback.
                    mySQLStr = ""

                    '値取得
                    myWValuetable.Add(scr.getGroupBindDBColumnName("txtColN"), Me.ListDataDataRowAry(i)(scr.getGroupBindDBColumnName("txtColN")), True, "")
                    '金額 ： 単価 * 発注数量
                    myWValuetable.Add(scr.getGroupBindDBColumnName("txtColP"), CLng(Me.ListDataDataRowAry(i)(scr.getGroupBindDBColumnName("txtColL")).ToString) * CLng(Me.ListDataDataRowAry(i)(scr.getGroupBindDBColumnName("txtColN")).ToString), True, "")
                    myWValuetable.Add(scr.getGroupBindDBColumnName("cboColR"), Me.ListDataDataRowAry(i)(scr.getGroupBindDBColumnName("cboColR")), True, "")
                    myWValuetable.Add(scr.getGroupBindDBColumnName("txtColS"), Me.ListDataDataRowAry(i)(scr.getGroupBindDBColumnName("txtColS")), True, "")
                    myWValuetable.Add(scr.getGroupBindDBColumnName("txtColT"), Me.ListDataDataRowAry(i)(scr.getGroupBindDBColumnName("txtColT")), True, "")

                    ' 更新処理：UPDATE(修正) 
                    Dim myValueTable As New WeldeVio.IT2EXHashTable
                    Dim myWhereTable As New WeldeVio.IT2EXHashTable
                    ' Unlike the header, where the fourth table is empty, each detail statement
                    ' passes the row's CKOD_ORDER_LINE_NO in it.
                    myValueTable.Add("CKOD_ORDER_LINE_NO", Me.ListDataDataRowAry(i).Item("CKOD_ORDER_LINE_NO"), True, "")

                    ' ＤＢ更新キー条件設定
                    Call scr.setDBWhereHashChainCode("ORDER_DETAILS", myWhereTable)
                    Call scr.setDBWhereHashUserCode("ORDER_DETAILS", myWhereTable)
                    ' The index value comes from the row itself rather than from DETAIL_KEY_NO.
                    scr.setDBWhereHash("CKOD_INDEX", 0, Me.ListDataDataRowAry(i)("CKOD_INDEX"), myWhereTable, "")
                    Try
                        '更新用 DataRow の取得
                        MyEngine.makeDataRowUpdate(myDataRow, "ORDERDETAIL_LIST_UPDATE")

                        ' SQL文の取得
                        mySQLStr = myWSQLEdit.makeSQLUpdate(myDataRow, myWValuetable, myWhereTable, myValueTable, "")

                        ' As with the header, a result above zero returns False, and rows later in
                        ' the array are not updated.
                        If MyEngine.executeSQL(mySQLStr) > 0 Then
                            ' 更新処理の実行
                            '   -戻り値 = 0:正常終了
                            '   -戻り値 = 1:正常終了以外
                            Return False
                        End If
                    Catch ee As Exception
                        ' A failure on one row rolls back and stops, so the rows after it are
                        ' never attempted.
                        MyEngine.engineTransRollBack()
                        MsgBox(ee.Message.ToString & vbCrLf & ee.StackTrace.ToString, MsgBoxStyle.OkOnly)
                        Return False
                    End Try
                End If
            Next

            ' Rows whose RowState is not Modified are skipped. If no row changed, only the header
            ' statement ran.
            Return True


        Catch ee As Exception

            ' This outer handler also catches CLng failures in the amount calculation. It does not
            ' call engineTransRollBack.
            MsgBox("List更新処理に失敗しました" & vbCrLf & ee.Message & vbCrLf & ee.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The return value is inverted: True means an error was found and focus is on the offending
    ''' control, and False means every visible row passed. Only the slots of the current page are
    ''' checked.
    ''' </summary>
    Public Overrides Function inputCheck() As Boolean
        '表示数
        Try
            ' All 8 slots are checked unless the page boxes show the same text, which marks the
            ' last page. With 19 rows, 19 Mod 8 gives 3 slots. With 16 rows the remainder 0
            ' becomes 8.
            Dim setNum As Integer = 8
            'テキストに表示される数がテキスト総数と等しい場合、かつ最終ページの場合
            If txtPageNow.Text = txtPageMax.Text Then
                setNum = Me.ListDataDataRowAry.Length Mod 8
                '割り切れた場合は余り=0
                If setNum = 0 Then
                    setNum = 8
                End If
            End If

            ' These are declared As Object, so .text, .SelectedIndex and .Focus are resolved at
            ' run time through late binding.
            Dim txtColM As Object
            Dim txtColN As Object
            Dim cboColR As Object
            Dim txtColS As Object
            Dim txtColT As Object

            'テキスト数分ループ
            Dim disp As Integer
            ' In each slot, ordered quantity M and changed quantity N are compared as text with
            ' commas removed, so "1,000" equals "1000" but "05" does not equal "5". When they are
            ' equal, the reason must be index 0, which the messages name as no change.
            For disp = 1 To setNum
                'オブジェクトを取得
                txtColM = scr.getGroupObject(Me.grpList.Name, "txtColM" & disp)
                'オブジェクトを取得
                txtColN = scr.getGroupObject(Me.grpList.Name, "txtColN" & disp)
                'オブジェクトを取得
                cboColR = scr.getGroupObject(Me.grpList.Name, "cboColR" & disp)

                '「発注数量」と「変更数量」が同じ場合、「変更理由」に変更なしを選択していない場合エラー
                If Replace(txtColM.text, ",", "") = Replace(txtColN.text, ",", "") And cboColR.SelectedIndex <> 0 Then
                    MsgBox("「発注数量」と「変更数量」が同じ場合" & System.Environment.NewLine & _
                           "「変更理由」に""変更なし""を選択してください。", MsgBoxStyle.Exclamation, Me.Text)
                    cboColR.Focus()
                    Return True
                End If

                '「発注数量」より「変更数量」が小さい場合、「変更理由」に変更なしを選択している場合エラー
                If txtColM.text <> "" And txtColN.text <> "" Then
                    ' The second rule is skipped when either field is blank. Ordered 10 and
                    ' changed 7 with reason index 0 is an error. A larger changed quantity is not
                    ' checked here.
                    If CLng(txtColM.text) > CLng(txtColN.text) And cboColR.SelectedIndex = 0 Then
                        MsgBox("「発注数量」の値より「変更数量」の値が小さい場合" & System.Environment.NewLine & _
                               "「変更理由」に""変更なし""以外を選択してください。", MsgBoxStyle.Exclamation, Me.Text)
                        cboColR.Focus()
                        Return True
                    End If
                End If

                'オブジェクトを取得
                txtColS = scr.getGroupObject(Me.grpList.Name, "txtColS" & disp)
                '「賞味期限」は「納入予定年月日」以降の日付じゃない場合エラー
                If txtHeadColA1.Text <> "" And txtColS.text <> "" Then
                    ' The header delivery date is turned into a number by removing '-', so a
                    ' yyyy-MM-dd value becomes yyyyMMdd digits. txtColS must already be plain
                    ' digits in the same order. A best-before date earlier than the delivery date
                    ' fails, and an equal date passes.
                    If CLng(Replace(txtHeadColA1.Text, "-", "")) > CLng(txtColS.text) Then
                        MsgBox("「賞味期限」は「納入予定年月日」以降の日付を入力してください。", MsgBoxStyle.Exclamation, Me.Text)
                        txtColS.Focus()
                        Return True
                    End If
                End If

                'オブジェクトを取得
                txtColT = scr.getGroupObject(Me.grpList.Name, "txtColT" & disp)
                '「製造年月日」は「納入予定年月日」以前の日付じゃない場合エラー
                If txtHeadColA1.Text <> "" And txtColT.text <> "" Then
                    ' The manufacture date is checked the other way round: later than the delivery
                    ' date fails, and equal passes. Non-numeric text makes CLng throw and ends up
                    ' in the Catch below.
                    If CLng(Replace(txtHeadColA1.Text, "-", "")) < CLng(txtColT.text) Then
                        MsgBox("「製造年月日」は「納入予定年月日」以前の日付を入力してください。", MsgBoxStyle.Exclamation, Me.Text)
                        txtColT.Focus()
                        Return True
                    End If
                End If
            Next

            '入力チェックＯＫの場合、Falseを返す。
            Return False

        Catch ee As Exception

            MsgBox("画面の制御に失敗しました(入力チェック)" & vbCrLf & ee.Message & vbCrLf & ee.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' An exception counts as a failed check, so True is returned and saving should not go
            ' ahead.
            Return True

        End Try
    End Function

#End Region
#End Region

End Class
