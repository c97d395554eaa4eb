' Shows one master table in a grid and writes it back. On load, the screen definition named after
' the runtime class supplies the title, table, engine and query; rows are fetched filtered by the
' scope columns and bound to the grid. Saving runs in one transaction on the engine's connection:
' list mode deletes every row in scope and reinserts all rows still in the table, while new mode
' only inserts. The same getScopeColumns result drives both the load filter and the save delete,
' so both cover the same rows. LoadMaster must run before SaveMaster, since it sets engine,
' tableName and MasterTable.
Option Explicit On

''' <summary>
''' マスタ保守画面の共通部分 (初期設定ウィザード 040 とメニュー 52 が開く)。
''' 画面定義 conf\&lt;チェーン&gt;\DISP_&lt;画面クラス名&gt;.xml の拡張情報
''' ENGINE_NAME / SQL_ID / TABLE_NAME で対象の表を決め、チェーン (USER_COLUMN のある表は利用会社も) の行を一覧で編集する。
''' 登録で対象範囲の行を置き換える。新規モード (mode = 1) は新しい行だけを追加し、blnEnter / strSelCd を返す。
''' </summary>
Public Class FrmV7MasterBase
    Inherits System.Windows.Forms.Form

    Protected Info As IT2ShareInfo.clsShareInfo
    Protected scr As GarleDex.clsScreenCtl
    Protected engine As ZenmeRa.clsBaseEngine
    Protected tableName As String
    Protected MasterTable As DataTable
    Protected mode As Integer

    '登録されたか / 新規登録した利用会社コード
    Public blnEnter As Boolean = False
    ''' <summary>
    ''' Set only in new mode, from the user code column of the first inserted row, and reset to
    ''' empty when a save fails.
    ''' </summary>
    Public strSelCd As String = String.Empty

    Public WithEvents grdMaster As New System.Windows.Forms.DataGridView
    Public WithEvents btnEnter As New System.Windows.Forms.Button
    Public WithEvents btnClose As New System.Windows.Forms.Button

    Public Sub New()
        Me.New(New IT2ShareInfo.clsShareInfo)
    End Sub

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, Optional ByVal paraMode As Integer = 0)
        Info = paraInfo
        mode = paraMode
        Me.Size = New System.Drawing.Size(800, 500)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        grdMaster.Dock = System.Windows.Forms.DockStyle.Fill
        btnEnter.Text = "登録"
        btnClose.Text = "閉じる"
        Dim pnl As New System.Windows.Forms.FlowLayoutPanel
        pnl.Dock = System.Windows.Forms.DockStyle.Bottom
        pnl.Height = 36
        pnl.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        pnl.Controls.Add(btnClose)
        pnl.Controls.Add(btnEnter)
        ' The grid is added before the panel, so the panel docks to the bottom first and the grid
        ' fills only the space left; reversed, the grid would take the whole client area first.
        Me.Controls.Add(grdMaster)
        Me.Controls.Add(pnl)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Try
            ' Any exception from loading, such as the engine error thrown when the query fails,
            ' ends here with a message and closes the form; the start is written to history only
            ' after a successful load.
            LoadMaster()
            Info.setProcHistory(Me.Text, "画面開始", 0)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
        End Try
    End Sub

    '***********************************************************************
    '　画面定義の読込と一覧の取得
    '***********************************************************************
    Public Sub LoadMaster()
        scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
        ' The file name comes from the runtime type, so each derived form reads its own
        ' definition; for example, FrmV7ItemMaster reads DISP_FrmV7ItemMaster.xml in the chain
        ' folder.
        scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, "DISP_" & Me.GetType().Name & ".xml"))
        Me.Text = scr.getMyTitle
        tableName = scr.getExtraValue("TABLE_NAME")
        engine = Info.DBECTL.getEngine(scr.getExtraValue("ENGINE_NAME"))
        ' The engine named in the definition is started on demand; SaveMaster later takes its
        ' connection for the transaction.
        If Not engine.engineStatus() Then
            engine.engineStart(True)
        End If
        Dim ds As New DataSet
        If engine.getDataDataSet(ds, scr.getExtraValue("SQL_ID"), getScopeWhere(), New WeldeVio.IT2EXHashTable) = False Then
            Throw New Exception(engine.ERR_MSG)
        End If
        MasterTable = ds.Tables(0)
        '新規モードは新しい行だけを入力する: 空の一行を出す（Mono の DataGridView は新しい行への入力を表に渡さない）
        If mode = 1 Then MasterTable.Rows.Clear()
        ' Marks the fetched rows Unchanged, so the only Deleted rows SaveMaster later meets are
        ' ones removed in the grid.
        MasterTable.AcceptChanges()
        If mode = 1 Then
            MasterTable.Rows.Add(MasterTable.NewRow())
            ' With the grid's own new-row line off, new mode saves exactly the one prepared row; a
            ' query returning five rows still leaves a single blank row to fill.
            grdMaster.AllowUserToAddRows = False
        End If
        grdMaster.DataSource = MasterTable
    End Sub

    '対象範囲 (チェーン、利用会社列のある表は利用会社も) の Where
    Private Function getScopeWhere() As WeldeVio.IT2EXHashTable
        Dim wh As New WeldeVio.IT2EXHashTable
        For Each kv As KeyValuePair(Of String, String) In getScopeColumns()
            wh.Insert(kv.Key, kv.Value, 0)
        Next
        Return wh
    End Function

    Private Function getScopeColumns() As List(Of KeyValuePair(Of String, String))
        Dim lst As New List(Of KeyValuePair(Of String, String))
        Dim chainCol As String = engine.getChainCodeDBColumn(tableName)
        Dim userCol As String = engine.getUserCodeDBColumn(tableName)
        If chainCol <> "" Then lst.Add(New KeyValuePair(Of String, String)(chainCol, Info.CHAIN_CODE))
        '新規モードの利用会社コードは入力値
        If userCol <> "" AndAlso Not IsSellerTable() Then lst.Add(New KeyValuePair(Of String, String)(userCol, Info.USER_CODE))
        Return lst
    End Function

    '利用会社マスタは利用会社コードが行のキー (チェーン単位で編集する)
    Protected Overridable Function IsSellerTable() As Boolean
        Return False
    End Function

    '***********************************************************************
    '　登録: 一覧モードは対象範囲の行を置き換え、新規モードは行を追加する
    '***********************************************************************
    Public Function SaveMaster() As Boolean
        grdMaster.EndEdit()
        Dim con As OleDbConnection = engine.getDBctl().p_oleCon
        Dim scope As List(Of KeyValuePair(Of String, String)) = getScopeColumns()
        Dim trn As OleDbTransaction = con.BeginTransaction()
        Try
            If mode <> 1 Then
                Dim del As OleDbCommand = con.CreateCommand()
                ' OleDb parameters are positional, so the ? marks are filled in scope order; chain
                ' and user columns give DELETE FROM t WHERE C = ? AND U = ? with 9999 and U01.
                del.CommandText = "DELETE FROM " & tableName & " WHERE " & String.Join(" AND ", scope.Select(Function(kv) kv.Key & " = ?"))
                del.Transaction = trn
                For Each kv In scope
                    del.Parameters.AddWithValue("@" & kv.Key, kv.Value)
                Next
                del.ExecuteNonQuery()
            End If
            Dim userCol As String = engine.getUserCodeDBColumn(tableName)
            For Each row As DataRow In MasterTable.Rows
                If row.RowState = DataRowState.Deleted Then Continue For
                Dim cols As New List(Of String)
                Dim vals As New List(Of Object)
                For Each c As DataColumn In MasterTable.Columns
                    cols.Add(c.ColumnName)
                    vals.Add(row(c))
                Next
                ' Scope values are added only for columns the query did not return, so a scope
                ' column present in the grid keeps the grid's value.
                For Each kv In scope
                    If Not cols.Contains(kv.Key) Then
                        cols.Add(kv.Key)
                        vals.Add(kv.Value)
                    End If
                Next
                Dim ins As OleDbCommand = con.CreateCommand()
                ins.CommandText = "INSERT INTO " & tableName & " (" & String.Join(",", cols) & ") VALUES (" & String.Join(",", cols.Select(Function(x) "?")) & ")"
                ins.Transaction = trn
                For i As Integer = 0 To cols.Count - 1
                    ins.Parameters.AddWithValue("@" & cols(i), vals(i))
                Next
                ins.ExecuteNonQuery()
                If mode = 1 AndAlso strSelCd = String.Empty AndAlso userCol <> "" AndAlso MasterTable.Columns.Contains(userCol) Then
                    strSelCd = CStr(row(userCol))
                End If
            Next
            ' Commit comes before AcceptChanges, so the table is marked saved only once the
            ' database holds the rows.
            trn.Commit()
            MasterTable.AcceptChanges()
            blnEnter = True
            Info.setProcHistory(Me.Text, "マスタ登録", 0)
            Return True
        Catch ex As Exception
            trn.Rollback()
            strSelCd = String.Empty
            MsgBox("マスタの登録に失敗しました" & vbCrLf & ex.Message, MsgBoxStyle.Critical, Me.Text)
            Return False
        End Try
    End Function

    Private Sub btnEnter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        ' List mode stays open after saving; new mode closes only when the save succeeded.
        If SaveMaster() AndAlso mode = 1 Then Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
