' Lists the send and receive data definitions held by a clsNeoSetInfo in a read-only DataGrid. The
' constructor that takes the info object stores it. OnLoad then runs makeDataView to attach a
' column style to DataGrid1, and setDisplay fills DataTable1 from the info object and binds it
' through DataView1. An exception from either step is shown in a single message box. Any toolbar
' button or the F12 key closes the form, while F4 and F10 are swallowed by ProcessCmdKey.
Option Explicit On 

Imports System.Windows.Forms

Imports ACMSliteNeoCtl
Imports ACMSliteNeoCtl.clsNeoSetInfo

Public Class FrmV7NeoDataSettingForITRN

    ''' <summary>
    ''' Source of the rows listed by setDisplay. It stays Nothing when the parameterless constructor
    ''' is used, and setDisplay then fails with a NullReferenceException that OnLoad reports in a
    ''' message box.
    ''' </summary>
    Dim NeoInfo As clsNeoSetInfo	'2012/11/26 ADD

    ''' <summary>
    ''' Column styles built by makeDataView. Their numbers do not follow the grid order, which comes
    ''' from the order they are added to ts: 2, 3, 4, Ddl1, Ddl2, then 1.
    ''' </summary>
    Private WithEvents dbgridTxt1 As ExDataGridColorTextColumn
    Private WithEvents dbgridTxt2 As ExDataGridColorTextColumn
    Private WithEvents dbgridTxt3 As ExDataGridColorTextColumn
    Private WithEvents dbgridTxt4 As ExDataGridColorTextColumn
    Private WithEvents dbgridDdl1 As ExDataGridDropDownList
    Private WithEvents dbgridDdl2 As ExDataGridDropDownList
    Private ts As DataGridTableStyle

	Public Sub New()
		MyBase.New()

		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()

		'InitializeComponent() 呼び出しの後で初期化を追加してください。

	End Sub


	''' <summary>
	''' ByRef would let this constructor reassign the caller's variable, but it only keeps the
	''' reference for setDisplay, and the form only reads from it.
	''' </summary>
	Public Sub New(ByRef paraNeoInfo As clsNeoSetInfo)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加してください。
        '2012/11/26 ADD START
        NeoInfo = paraNeoInfo
        '2012/11/26 ADD END
    End Sub

	'ツールバーボタンの処理
	Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
		' Every toolbar button closes the form, because the clicked button is never examined.
		Close()
	End Sub

	''
	' <summary>
	'  画面ロード時の処理
	' </summary>
	' <param name="e"></param>
	' <remarks> </remarks>
	''
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		Try
			' Builds the column layout first, then loads and binds the rows; an exception from
			' either one is caught below.
			makeDataView()     'データグリッドビューの作成
			setDisplay()       'データグリッドに表示

		Catch ex As System.Exception
			' Any failure, including a missing info object, is shown under the form's title, and
			' the form still opens with whatever was built up to that point.
			MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)	'2005.10.20
		End Try
	End Sub

	''
	' <summary>
	'  データグリッドビューの作成
	' </summary>
	' <remarks> </remarks>
	''
	Private Sub makeDataView()
		Try

			ts = New DataGridTableStyle()
			' A DataGrid applies this style only to a bound table whose TableName is DataTable1,
			' and each column style's MappingName picks the table column it shows.
			ts.MappingName = "DataTable1"
			'データ種ID
			dbgridTxt2 = New ExDataGridColorTextColumn()
			dbgridTxt2.MappingName = "Column1"
			dbgridTxt2.ReadOnly = True
			dbgridTxt2.NullText = ""
			dbgridTxt2.HeaderText = "データID"
			dbgridTxt2.Width = 100
			ts.GridColumnStyles.Add(dbgridTxt2)
			'データ種類
			dbgridTxt3 = New ExDataGridColorTextColumn()
			dbgridTxt3.MappingName = "Column2"
			dbgridTxt3.ReadOnly = True
			dbgridTxt3.NullText = ""
			dbgridTxt3.HeaderText = "FormatType"
			dbgridTxt3.Width = 140
			ts.GridColumnStyles.Add(dbgridTxt3)

			'単票名称
			dbgridTxt4 = New ExDataGridColorTextColumn()
			dbgridTxt4.MappingName = "Column3"
			dbgridTxt4.ReadOnly = True
			dbgridTxt4.NullText = ""
			dbgridTxt4.HeaderText = "DocumentType"
			dbgridTxt4.Width = 140
			ts.GridColumnStyles.Add(dbgridTxt4)

            'BMSversion
            Dim dtBmsVersion As DataTable = New DataTable("ComboBox")
            dtBmsVersion.Columns.Add("DisplayMember1", GetType(String))
            dtBmsVersion.Columns.Add("ValueMember1", GetType(String))
            ' The version drop-down offers only 1.1 and 1.3, using the same string as both the
            ' display text and the stored value.
            dtBmsVersion.Rows.Add(New Object() {"1.1", "1.1"})
            dtBmsVersion.Rows.Add(New Object() {"1.3", "1.3"})
            dbgridDdl1 = New ExDataGridDropDownList(dtBmsVersion.DefaultView, "DisplayMember1", "ValueMember1")
            dbgridDdl1.NullText = ""
            dbgridDdl1.MappingName = "Column4"
            dbgridDdl1.HeaderText = "BMSversion"
            dbgridDdl1.Width = 80
            ts.GridColumnStyles.Add(dbgridDdl1)

            '利用有無
            Dim dtSetImg As DataTable = New DataTable("ComboBox")
            dtSetImg.Columns.Add("DisplayMember2", GetType(String))
            dtSetImg.Columns.Add("ValueMember2", GetType(Boolean))
            ' Only one choice exists, showing する for True, which matches setDisplay setting
            ' Column5 to True on every row.
            dtSetImg.Rows.Add(New Object() {"する", True})

            dbgridDdl2 = New ExDataGridDropDownList(dtSetImg.DefaultView, "DisplayMember2", "ValueMember2")
            dbgridDdl2.NullText = ""
            dbgridDdl2.MappingName = "Column5"
            dbgridDdl2.HeaderText = "利用有無"
            dbgridDdl2.Width = 65
            ts.GridColumnStyles.Add(dbgridDdl2)

            '送受信
            dbgridTxt1 = New ExDataGridColorTextColumn()
            dbgridTxt1.MappingName = "Column6"
            dbgridTxt1.ReadOnly = True
            dbgridTxt1.NullText = ""
            dbgridTxt1.HeaderText = "送受信"
            dbgridTxt1.Width = 60
            ts.GridColumnStyles.Add(dbgridTxt1)
            '--------------------------
            ts.RowHeadersVisible = False
            ts.HeaderBackColor = Drawing.Color.Teal
            ts.HeaderForeColor = Drawing.Color.White
            ts.GridLineStyle = DataGridLineStyle.Solid
            ts.GridLineColor = Drawing.Color.Gray
            ts.AlternatingBackColor = Color.LightGreen
            DataGrid1.TableStyles.Add(ts)

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''
	' <summary>
	'  データグリッドに表示
	' </summary>
    ' <remarks> 2012/11/26 CHG FOR ACMSliteNeo</remarks>
    ''
	Private Sub setDisplay()
		Try
			Dim alID As New ArrayList
            Dim tmpDef1 As clsNeoSetInfo.SEND_DEFINE = Nothing
            Dim tmpDef2 As clsNeoSetInfo.RECEIVE_DEFINE = Nothing

			Dim dr As DataRow


			' Send IDs are listed before receive IDs, and Column6 tags each row's direction; for
			' example, two send IDs and one receive ID give three rows, with the receive row last.
			alID = NeoInfo.getSendDataIDAll   '送信NeoIDを取得
			If alID.Count <> 0 Then
				Dim strID As String

				For Each strID In alID
                    tmpDef1 = NeoInfo.getSendDefine(strID)

                    dr = DataTable1.NewRow()
                    ' The names are written in lower case; DataRow resolves them against Column1
                    ' through Column6 without regard to case.
                    dr.Item("column1") = strID    'データID
                    dr.Item("column6") = "送信"      '送受信
                    dr.Item("column2") = tmpDef1.FormatType
                    dr.Item("column3") = tmpDef1.DocumentType
                    dr.Item("column4") = tmpDef1.BMSversion
                    dr.Item("column5") = True
                    DataTable1.Rows.Add(dr)
				Next
			End If

			alID = NeoInfo.getReceiveDataIDAll   '受信NeoIDを取得
			If alID.Count <> 0 Then
				Dim strID As String

				For Each strID In alID
                    tmpDef2 = NeoInfo.getReceiveDefine(strID)
                    dr = DataTable1.NewRow()
                    dr.Item("column1") = strID   'データID
                    dr.Item("column6") = "受信"       '送受信
                    dr.Item("column2") = tmpDef2.FormatType
                    dr.Item("column3") = tmpDef2.DocumentType
                    dr.Item("column4") = tmpDef2.BMSversion
                    dr.Item("column5") = True
                    DataTable1.Rows.Add(dr)
                Next
            End If

            ' The table is bound only once, after every row has been added, so the grid shows the
            ' complete list.
            DataView1.Table = DataTable1
            DataGrid1.DataSource = DataView1
        Catch ex As Exception
			Throw ex
		End Try
    End Sub

    ''' <summary>
    ''' MyBase.OnClosing is not called, so Closing event handlers are not raised from here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Runs before the focused control sees the key. Returning True marks the key as handled, so F4
    ''' and F10 do nothing, F12 closes the form, and other keys take the normal path.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            '他に先駆けてキー処理を行う
            Me.KeyPreview = False
            Select Case keyData
                Case Keys.F4
                    Return True
                Case Keys.F10
                    Return True
                Case Keys.F12
                    Close()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch ex As System.Exception
            ' After this message the function returns the default False, so the key goes on to
            ' normal processing.
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function ' ProcessCmdKey (2005/10/23)

End Class
