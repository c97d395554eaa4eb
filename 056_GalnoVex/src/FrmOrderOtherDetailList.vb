' Shows the detail rows of one order, selected by the key passed to the constructor, in a paged
' block of eight row slots. The user can edit each row's piece quantity, reason and two date
' fields, plus the header value txtHeadColI1 (個口数), and the changes are written back. dispList
' loads rows for grpList, filtered by CKOD_INDEX, into ListDataDataRowAry, shows the first page,
' then attaches the change handlers. inputCheck validates the visible page together with the
' stored rows and returns True when a rule fails. updateData then updates the ORDER_LIST header
' and every Modified detail row through the engine the caller supplies, and reports errors with
' MsgBox instead of raising them.
Imports PrivoLia
Imports GarleDex
Imports WeldeVio
Imports IT2ShareInfo
Imports ZenmeRa


''' <summary>
''' Order detail list form; every method below works from DETAIL_KEY_NO and the rows held in
''' ListDataDataRowAry.
''' </summary>
Public Class FrmOrderOtherDetailList


#Region "メンバー変数定義"

#End Region

#Region "プロパティー"

#End Region

#Region "イベント用関数"

    '****************************************************************************
    '機能        :画面のロード時のイベントハンドラ
    '返り値      :なし
    '****************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Load does nothing beyond the base class's MakeInitDisplay; this form adds no setup of
        ' its own at load time.
        MyBase.MakeInitDisplay()

    End Sub

#End Region

#Region "起動時設定"

    '**********************
    'コンストラクタ
    '**********************
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, _
             ByVal strDetailKeyNo As String)

        ' The shared info object goes to the base constructor first; the key and screen
        ' identifiers below are set only after the designer controls exist.
        MyBase.New(paraInfo)

        '　InitializeComponent() は、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Kept for later use: dispList filters the list with it as CKOD_INDEX, and updateData uses
        ' it as CKOL_INDEX to pick the header row.
        Me.DETAIL_KEY_NO = strDetailKeyNo

        ' Both identifiers are fixed strings, set the same way on every construction.
        Me.DISPLAY_ID = "DISP_FrmOrderOtherDetailList"
        Me.DISPLAY_NAME = "FrmOrderOtherDetailList"
    End Sub

#End Region

#Region "オーバーライドメソッド"

    '****************************************************************************
    '機能        : GroupBoxの見出し行作成
    '返り値      : 表示情報
    '機能説明    : リストGroupBoxの見出し行作成を行う
    '****************************************************************************
    Public Overrides Sub dispList()
        ' AddWHash is rebuilt on each call, so a repeated dispList carries no earlier conditions.
        ' The order matters: rows are fetched before paging is computed, and the first page is
        ' drawn before the handlers are attached, so filling the controls cannot fire them.
        Try

            'AddWHash領域 再定義
            AddWHash = New IT2EXHashTable
            '明細キーを検索条件にセット
            AddWHash.Add("CKOD_INDEX", DETAIL_KEY_NO)

            'リスト用BLOCK描画単位でのデータ取得処理
            scr.setGroupDBData(Me.grpList.Name, AddWHash)

            ' Forces a full garbage collection between fetching the rows and reading them out; the
            ' data itself is unaffected.
            System.GC.Collect()

            'ユーザー定義：ディスプレイ情報取得
            scr.getGroupDBDataRowArray(Me.ListDataDataRowAry, Me.grpList.Name)

            setPaging()

            setListShow(0)

            'テキストChangeイベントハンドルセット
            setEditTextHandle(True)

            'tmpTxtColPセット
            setTmpTxtColP()

        Catch ex As Exception

            ' Any failure while building the screen shows the message and stack trace, then
            ' disposes the form, so the caller is not left with a half-loaded list.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace(), MsgBoxStyle.Exclamation, Me.Text)
            MyBase.Dispose()

        End Try
    End Sub

    '****************************************************************************
    '機能        :編集中のテキストのPress,Leaveイベントを繋ぐ設定
    '返り値      :なし
    '機能説明    :true時イベントセット
    '             false時イベント解除
    '****************************************************************************
    Public Overrides Sub setEditTextHandle(ByVal setMode As Boolean)

        ' True attaches and False detaches the same 33 handlers: txtHeadColI1 plus eight slots
        ' each of txtColP, cboColR, txtColS and txtColT. AddHandler does not check for an existing
        ' subscription, so two True calls without a False between them make each handler run twice
        ' per change. A control added to one branch must be added to the other as well.
        Try

            If (setMode = True) Then

                AddHandler txtHeadColI1.TextChanged, AddressOf txtHeadColI1_TextChanged

                AddHandler txtColP1.TextChanged, AddressOf txtColP_TextChanged
                AddHandler txtColP2.TextChanged, AddressOf txtColP_TextChanged
                AddHandler txtColP3.TextChanged, AddressOf txtColP_TextChanged
                AddHandler txtColP4.TextChanged, AddressOf txtColP_TextChanged
                AddHandler txtColP5.TextChanged, AddressOf txtColP_TextChanged
                AddHandler txtColP6.TextChanged, AddressOf txtColP_TextChanged
                AddHandler txtColP7.TextChanged, AddressOf txtColP_TextChanged
                AddHandler txtColP8.TextChanged, AddressOf txtColP_TextChanged
                AddHandler cboColR1.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR2.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR3.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR4.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR5.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR6.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR7.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler cboColR8.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                AddHandler txtColS1.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS2.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS3.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS4.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS5.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS6.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS7.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColS8.TextChanged, AddressOf txtColS_TextChanged
                AddHandler txtColT1.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT2.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT3.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT4.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT5.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT6.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT7.TextChanged, AddressOf txtColT_TextChanged
                AddHandler txtColT8.TextChanged, AddressOf txtColT_TextChanged

            Else

                RemoveHandler txtHeadColI1.TextChanged, AddressOf txtHeadColI1_TextChanged

                RemoveHandler txtColP1.TextChanged, AddressOf txtColP_TextChanged
                RemoveHandler txtColP2.TextChanged, AddressOf txtColP_TextChanged
                RemoveHandler txtColP3.TextChanged, AddressOf txtColP_TextChanged
                RemoveHandler txtColP4.TextChanged, AddressOf txtColP_TextChanged
                RemoveHandler txtColP5.TextChanged, AddressOf txtColP_TextChanged
                RemoveHandler txtColP6.TextChanged, AddressOf txtColP_TextChanged
                RemoveHandler txtColP7.TextChanged, AddressOf txtColP_TextChanged
                RemoveHandler txtColP8.TextChanged, AddressOf txtColP_TextChanged
                RemoveHandler cboColR1.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR2.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR3.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR4.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR5.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR6.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR7.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler cboColR8.SelectedIndexChanged, AddressOf cboColR_SelectedIndexChanged
                RemoveHandler txtColS1.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS2.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS3.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS4.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS5.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS6.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS7.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColS8.TextChanged, AddressOf txtColS_TextChanged
                RemoveHandler txtColT1.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT2.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT3.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT4.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT5.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT6.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT7.TextChanged, AddressOf txtColT_TextChanged
                RemoveHandler txtColT8.TextChanged, AddressOf txtColT_TextChanged

            End If

        Catch ex As Exception
            ' An exception part way through leaves only some of the handlers attached or detached;
            ' only a message is shown.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace(), MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    '****************************************************************************
    '機能        :変更・更新処理
    '返り値      :処理結果(TRUE,FALSE)
    '機能説明    :行ステータスをチェックし、Query作成～更新処理
    '****************************************************************************
    Public Overrides Function updateData(ByRef MyEngine As clsBaseEngine) As Boolean

        ' Returns True only when the header update and every Modified row update finish without a
        ' positive executeSQL result or an exception. The first failure returns False at once, so
        ' rows later in the array are not updated.
        Dim masterSQLEdit As clsSQLEdit
        Dim MasterDataRow As DataRow
        Dim tmpQuery As String
        Dim InHash As IT2EXHashTable
        Dim WHash As IT2EXHashTable
        Dim KeyHash As IT2EXHashTable


        Try

            'ListDataDataRowAry内容チェック
            If (IsNothing(Me.ListDataDataRowAry)) Then
                ' With no rows loaded there is nothing to update, so the method stops before
                ' issuing any SQL.
                MsgBox("データが正しく取得できていません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ''List内任意情報を一旦セットする
            saveInputData()

            'MASTER更新処理
            'UPDATE
            InHash = New IT2EXHashTable
            masterSQLEdit = New clsSQLEdit
            MasterDataRow = Nothing
            tmpQuery = ""
            KeyHash = New IT2EXHashTable
            WHash = New IT2EXHashTable

            '個口数
            Dim chgHCS As Long
            ' Empty text counts as 0 and commas are stripped, so "1,200" is stored as 1200. Other
            ' non-numeric text makes CLng throw, which ends in the outer Catch and returns False.
            If txtHeadColI1.Text = "" Then
                chgHCS = 0
            Else
                chgHCS = CLng(Replace(txtHeadColI1.Text, ",", ""))
            End If
            InHash.Add(scr.getSingleBindDBColumnName("txtHeadColI1"), chgHCS, True)
            ' Both ORDER_LIST date columns are set to DB null every time updateData runs.
            InHash.Add("CKOL_SHIPFIX_DATE", DBNull.Value)
            InHash.Add("CKOL_SHIPSEND_DATE", DBNull.Value)

            ' The header row condition is the chain and user codes for ORDER_LIST plus CKOL_INDEX
            ' equal to DETAIL_KEY_NO as a number.
            scr.setDBWhereHashChainCode("ORDER_LIST", WHash)
            scr.setDBWhereHashUserCode("ORDER_LIST", WHash)

            scr.setDBWhereHash("CKOL_INDEX", WeldeVio.FieldKindNO.Number, Me.DETAIL_KEY_NO, WHash)

            ' A positive executeSQL result counts as failure and returns False. An exception rolls
            ' back through the engine and also returns False. Either way the detail loop is never
            ' reached.
            Try
                'UpdateData生成
                MyEngine.makeDataRowUpdate(MasterDataRow, "ORDER_LIST_UPDATE")

                'Query作成
                tmpQuery = masterSQLEdit.makeSQLUpdate(MasterDataRow, InHash, WHash, KeyHash)

                'Query実行・リターンコードセット
                If (MyEngine.executeSQL(tmpQuery) > 0) Then
                    Return False
                End If
            Catch ex As Exception
                MyEngine.engineTransRollBack()
                Dim ErrMsg As String = ex.Message.ToString() & vbCrLf & ex.StackTrace.ToString()
                MsgBox(ErrMsg)
                Return False
            End Try

            ' Rows are processed in array order, and only rows whose RowState is Modified are
            ' written; rows that were never edited, on any page, are skipped.
            For i As Integer = 0 To Me.ListDataDataRowAry.Length - 1

                'データ加工途中で行変更されている状態確認処理
                If (ListDataDataRowAry(i).RowState = DataRowState.Modified) Then

                    'Query初期化
                    InHash = New IT2EXHashTable
                    ' The five working objects are rebuilt for each row, so conditions and values
                    ' from the header statement or an earlier row never carry into this statement.
                    masterSQLEdit = New clsSQLEdit
                    MasterDataRow = Nothing
                    tmpQuery = ""
                    KeyHash = New IT2EXHashTable
                    WHash = New IT2EXHashTable

                    '変更数量と、入数による個口数
                    InHash.Add(scr.getGroupBindDBColumnName("txtColP"), ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColP")), True)

                    ' The txtColN value is recomputed from the row rather than read from the
                    ' screen: the txtColP quantity is divided by the txtColL value and rounded up,
                    ' e.g. 25 / 12 = 2.08 gives 3, and 24 / 12 gives 2. DBNull turns into empty
                    ' text, and either value empty gives 0. A zero txtColL produces an infinite or
                    ' NaN Double whose conversion to Long throws; that happens outside the inner
                    ' Try, so it lands in the outer Catch.
                    Dim chgHCS2 As Long
                    If ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColL")).ToString = "" Or ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColP")).ToString = "" Then
                        chgHCS2 = 0
                    Else
                        chgHCS2 = System.Math.Ceiling(CLng(ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColP"))) / CLng(ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColL"))))
                    End If

                    InHash.Add(scr.getGroupBindDBColumnName("txtColN"), chgHCS2, True)
                    InHash.Add(scr.getGroupBindDBColumnName("cboColR"), ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("cboColR")), True)
                    InHash.Add(scr.getGroupBindDBColumnName("txtColS"), ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColS")), True)
                    InHash.Add(scr.getGroupBindDBColumnName("txtColT"), ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColT")), True)

                    ' The line number is passed separately in KeyHash, while WHash carries
                    ' CKOD_INDEX and the ORDER_DETAILS chain and user codes.
                    KeyHash.Add("CKOD_ORDER_LINE_NO", ListDataDataRowAry(i).Item("CKOD_ORDER_LINE_NO"), True)

                    scr.setDBWhereHashChainCode("ORDER_DETAILS", WHash)
                    scr.setDBWhereHashUserCode("ORDER_DETAILS", WHash)

                    ' CKOD_INDEX is read from each row rather than from DETAIL_KEY_NO, although
                    ' dispList loaded the rows filtered by that key.
                    scr.setDBWhereHash("CKOD_INDEX", WeldeVio.FieldKindNO.Number, CStr(ListDataDataRowAry(i).Item("CKOD_INDEX")), WHash)

                    Try

                        'UpdateData生成
                        MyEngine.makeDataRowUpdate(MasterDataRow, "ORDERDETAIL_LIST_UPDATE")

                        'Query作成
                        tmpQuery = masterSQLEdit.makeSQLUpdate(MasterDataRow, InHash, WHash, KeyHash)

                        'Query実行・リターンコードセット
                        If (MyEngine.executeSQL(tmpQuery) > 0) Then
                            Return False
                        End If

                    Catch ex As Exception
                        ' Same handling as the header update: roll back, show the message and
                        ' stack trace, and return False, leaving any later Modified rows
                        ' unwritten.
                        MyEngine.engineTransRollBack()
                        Dim ErrMsg As String = ex.Message.ToString() & vbCrLf & ex.StackTrace.ToString()
                        MsgBox(ErrMsg)
                        Return False
                    End Try


                End If

            Next

            'Modifiedのデータ修正終了時はTrueで返却
            Return True

            '失敗時は、falseで返却
        Catch ex As Exception
            ' Errors outside the two inner Try blocks, such as bad text in txtHeadColI1 or a zero
            ' txtColL, end here with False.
            MsgBox("List更新処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace(), MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

    '****************************************************************************
    '機能        :必須チェック及び相関チェック
    '返り値      :処理結果(TRUE,FALSE)
    '機能説明    :必須入力項目の必須チェックを行う
    '備考        :相関チェックを行う
    '****************************************************************************
    Public Overrides Function inputCheck() As Boolean

        ' Returns True when a rule fails, after showing a message and focusing the offending
        ' control, and False when every rule passes, so callers must read True as stop. Rules run
        ' in a fixed order and the first failure wins: first the total quantity against
        ' txtHeadColI1, then, for each visible slot, the reason rules and the two date rules.
        Dim txtColO As Object
        Dim txtColP As Object
        Dim cboColR As Object
        Dim txtColS As Object
        Dim txtColT As Object
        Dim ColIndex As String

        ' MAX_ROW is the number of row slots per page and matches the eight numbered controls of
        ' each kind wired in setEditTextHandle.
        Const MAX_ROW As Integer = 8

        Try

            'リストがページングされているかチェック
            Dim chkMaxRow As Integer = MAX_ROW
            ' On the last page only the remainder rows are shown: with 19 rows, 19 mod 8 = 3 slots
            ' are in use; with 16 rows the remainder is 0, which means a full last page of 8. The
            ' page numbers are compared as text, so both boxes must be formatted the same way.
            If (Me.txtPageNow.Text = Me.txtPageMax.Text) Then
                '当ページが最終ページであれば行数が行数制限とは限らない
                chkMaxRow = Me.ListDataDataRowAry.Length Mod MAX_ROW
                If chkMaxRow = 0 Then
                    chkMaxRow = MAX_ROW
                End If
            End If

            '変更ピース発注数の集計。サムデータによる相関チェック
            Dim itemSum As Long = 0
            Dim colNo As Integer = 1
            Dim chgHCS As Long

            For i As Integer = 0 To ListDataDataRowAry.Length - 1

                ' Rows inside the current page window are summed from the screen slots, taken in
                ' order through colNo, so the visible page's current text is what counts. All
                ' other rows come from ListDataDataRowAry, with DBNull counted as 0. Example: page
                ' 2 of 3 with 19 rows covers indices 8 to 15 and slots txtColP1 to txtColP8. An
                ' empty visible slot makes CLng throw into the outer Catch.
                If (i >= (MAX_ROW * (CInt(txtPageNow.Text) - 1)) And i < (MAX_ROW * (CInt(txtPageNow.Text) - 1)) + chkMaxRow) Then

                    'Paging対象行を処理中
                    ColIndex = "txtColP" & colNo
                    txtColP = scr.getGroupObject(Me.grpList.Name, ColIndex)
                    itemSum += CLng(txtColP.text)

                    colNo += 1
                Else
                    'Modified行追加で、かつ/且つ未入力の場合がある
                    If (TypeOf Me.ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColP")) Is DBNull) Then

                        itemSum += 0

                    Else
                        itemSum += CLng(ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColP")))

                    End If
                End If
            Next

            For i As Integer = 1 To chkMaxRow
            Next

            '個口数チェック
            If txtHeadColI1.Text = "" Or txtHeadColI1.Text = Nothing Then
                chgHCS = 0
            Else
                chgHCS = CLng(Replace(txtHeadColI1.Text, ",", ""))
            End If

            ' A total of 0 or less requires txtHeadColI1 to be 0 (total 0 with 3 fails), and a
            ' positive total requires at least 1 (total 40 with 0 fails). A total of 0 with a
            ' value of 0 passes.
            If itemSum <= 0 Then
                If chgHCS <> 0 Then
                    MsgBox("「変更ピース発注数」がすべて0の場合「個口数」に0を入力してください。", MsgBoxStyle.Exclamation, Text)
                    txtHeadColI1.Focus()
                    Return True
                End If
            ElseIf chgHCS < 1 Then
                MsgBox("「変更ピース発注数」に1以上のデータがある場合「個口数」に1以上を入力してください。", MsgBoxStyle.Exclamation, Text)
                txtHeadColI1.Focus()
                Return True
            End If

            ' The per-slot rules cover only the chkMaxRow slots on the visible page; rows on other
            ' pages are not checked here.
            For i As Integer = 1 To chkMaxRow

                '入出力チェック
                'ピース発注数量
                ColIndex = "txtColO" & i
                txtColO = scr.getGroupObject(Me.grpList.Name, ColIndex)
                'ピース変更数量
                ColIndex = "txtColP" & i
                txtColP = scr.getGroupObject(Me.grpList.Name, ColIndex)
                '変更理由
                ColIndex = "cboColR" & i
                ' Reason index 0 is the no-change choice. Equal quantities, compared with commas
                ' removed so "1,000" matches "1000", require index 0; for example 10 and 10 with
                ' index 2 fails.
                cboColR = scr.getGroupObject(Me.grpList.Name, ColIndex)

                'ピース発注数量とピース変更数量が等しい場合「変更理由」に"変更なし"を選択しない場合はチェック
                If Replace(txtColO.text, ",", "") = Replace(txtColP.text, ",", "") And _
                    Not (cboColR.SelectedIndex = 0) Then
                    'エラーメッセージ：「ピース発注数量」と「ピース変更数量」が同じ場合
                    '「変更理由」に"変更なし"を選択してください
                    MsgBox("「ピース発注数量」と「ピース変更数量」が同じ場合" & _
                            Environment.NewLine & "「変更理由」に""変更なし""を選択してください。", _
                            MsgBoxStyle.Exclamation, Me.Text)
                    cboColR.Focus()
                    Return True
                End If

                ' A reduced quantity may not use index 0: 10 ordered and 8 changed with index 0
                ' fails. AndAlso skips the conversion when either box is empty, and a larger
                ' changed quantity passes with any reason.
                If (Not txtColO.text = "" And Not txtColP.text = "") AndAlso _
                     (CLng(txtColO.text) > CLng(txtColP.text) And _
                     cboColR.SelectedIndex = 0) Then
                    'ピース変更数量のほうが数値上小さい場合、"変更なし"は選択できない
                    MsgBox("「ピース発注数量」の値より「ピース変更数量」の値が小さい場合" & _
                            Environment.NewLine & "「変更理由」に""変更なし""以外を選択してください。", _
                           MsgBoxStyle.Exclamation, Me.Text)
                    cboColR.Focus()
                    Return True
                End If

                '賞味期限
                ColIndex = "txtColS" & i
                txtColS = scr.getGroupObject(Me.grpList.Name, ColIndex)

                '賞味期限　<納入予定年月日
                If txtHeadColA1.Text <> "" And Not txtColS.text = "" Then
                    ' The header date has its hyphens removed, and both sides are compared as
                    ' whole numbers, so the row text must already be digits only. txtColS may not
                    ' be earlier than the header date; an equal value passes.
                    If CLng(Replace(txtHeadColA1.Text, "-", "")) > CLng(txtColS.text) Then
                        MsgBox("「賞味期限」は「納入予定年月日」以降の日付を入力してください。", MsgBoxStyle.Exclamation, Me.Text)
                        txtColS.Focus()
                        Return True
                    End If
                End If

                '製造年月日
                ColIndex = "txtColT" & i
                txtColT = scr.getGroupObject(Me.grpList.Name, ColIndex)

                '製造年月日　>納入予定年月日
                If txtHeadColA1.Text <> "" And Not txtColT.text = "" Then
                    ' txtColT may not be later than the header date; an equal value passes. Both
                    ' date rules are skipped when either the header or the row field is empty.
                    If CLng(Replace(txtHeadColA1.Text, "-", "")) < CLng(txtColT.text) Then
                        MsgBox("「製造年月日」は「納入予定年月日」以前の日付を入力してください。", MsgBoxStyle.Exclamation, Me.Text)
                        txtColT.Focus()
                        Return True
                    End If
                End If

            Next

            Return False

        Catch ex As Exception
            ' Any exception, such as a non-numeric quantity or date, is treated like a failed rule
            ' and returns True.
            MsgBox("画面の制御に失敗しました(入力チェック)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace(), MsgBoxStyle.Exclamation, Me.Text)
            Return True
        End Try

    End Function

#End Region

#Region "オブジェクトdispose"


#End Region


End Class
