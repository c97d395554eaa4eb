' Shows the send and receive data-type settings held in a clsNeoSetInfo object as a read-only
' grid, with a drop-down for the BMS version and another for usage. When the form loads, OnLoad
' calls loadproc. loadproc first runs makeDataView to build the column styles. It then runs
' setDisplay to copy each definition into DataTable1 and bind it to the grid through DataView1.
' Errors from either step are rethrown up to OnLoad, which reports them in a message box.
Partial Public Class frmNeoDataSetting

    ''' <summary>
    ''' Source of the send and receive definitions read by setDisplay. The parameterless constructor
    ''' leaves it Nothing, so setDisplay fails and OnLoad reports that error.
    ''' </summary>
    Dim NeoInfo As clsNeoSetInfo

    Private WithEvents dbgridTxt1 As ExDataGridColorTextColumn
    Private WithEvents dbgridTxt2 As ExDataGridColorTextColumn
    Private WithEvents dbgridTxt3 As ExDataGridColorTextColumn
    Private WithEvents dbgridTxt4 As ExDataGridColorTextColumn
    Private WithEvents dbgridDdl1 As ExDataGridDropDownList
    Private WithEvents dbgridDdl2 As ExDataGridDropDownList
    Private ts As DataGridTableStyle

    Public Sub New()
        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' Keeps the given settings object for setDisplay to read. This form only reads from it.
    ''' </summary>
    Public Sub New(ByRef paraNeoInfo As clsNeoSetInfo)
        Me.InitializeComponent()
        NeoInfo = paraNeoInfo

    End Sub

    ''' <summary>
    ''' Every toolbar button closes the form, because the clicked button is not examined.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Me.Close()

    End Sub

    ''' <summary>
    ''' Any failure while building or filling the grid is shown as a critical message box, titled
    ''' with the form caption, instead of propagating.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Try

            Call loadproc()

        Catch objError As Exception
            MsgBox(objError.Message, MsgBoxStyle.Critical, Me.Text)

        End Try

    End Sub

    Public Overridable Sub loadproc()
        Try

            ' Runs first so the table style and column styles exist before setDisplay binds the
            ' data.
            Call makeDataView()
            Call setDisplay()

        Catch objError As Exception
            Throw objError
        End Try
    End Sub

    '表示内容構築サブ
    Public Overridable Sub makeDataView()


        Try
            ts = New DataGridTableStyle
            ' The style applies only to a bound table named DataTable1, and each column
            ' MappingName below must match a column of that table.
            ts.MappingName = "DataTable1"

            dbgridTxt1 = New ExDataGridColorTextColumn
            dbgridTxt1.MappingName = "Column1"
            dbgridTxt1.ReadOnly = True
            dbgridTxt1.NullText = ""
            dbgridTxt1.HeaderText = "データ種名"
            dbgridTxt1.Width = 130
            ts.GridColumnStyles.Add(dbgridTxt1)

            ' The field is reused here, so once this method finishes, dbgridTxt1 refers to the
            ' send/receive column style (Column7) rather than the data-type name column.
            dbgridTxt1 = New ExDataGridColorTextColumn
            dbgridTxt1.MappingName = "Column7"
            dbgridTxt1.ReadOnly = True
            dbgridTxt1.NullText = ""
            dbgridTxt1.HeaderText = "送受信"
            dbgridTxt1.Width = 60
            ts.GridColumnStyles.Add(dbgridTxt1)

            dbgridTxt2 = New ExDataGridColorTextColumn
            dbgridTxt2.MappingName = "Column2"
            dbgridTxt2.ReadOnly = True
            dbgridTxt2.NullText = ""
            dbgridTxt2.HeaderText = "データID"
            dbgridTxt2.Width = 100
            ts.GridColumnStyles.Add(dbgridTxt2)

            dbgridTxt3 = New ExDataGridColorTextColumn
            dbgridTxt3.MappingName = "Column3"
            dbgridTxt3.ReadOnly = True
            dbgridTxt3.NullText = ""
            dbgridTxt3.HeaderText = "FormatType"
            dbgridTxt3.Width = 140
            ts.GridColumnStyles.Add(dbgridTxt3)

            dbgridTxt4 = New ExDataGridColorTextColumn
            dbgridTxt4.MappingName = "Column4"
            dbgridTxt4.ReadOnly = True
            dbgridTxt4.NullText = ""
            dbgridTxt4.HeaderText = "DocumentType"
            dbgridTxt4.Width = 140
            ts.GridColumnStyles.Add(dbgridTxt4)

            ' Fixed choices for the BMS version. The displayed text and the stored value are the
            ' same string, 1.0 or 1.1.
            Dim dt1 As New DataTable("ComboBox")
            dt1.Columns.Add("DisplayMember1", GetType(String))
            dt1.Columns.Add("ValueMember1", GetType(String))
            dt1.Rows.Add(New Object() {"1.0", "1.0"})
            dt1.Rows.Add(New Object() {"1.1", "1.1"})
            dbgridDdl1 = New ExDataGridDropDownList(dt1.DefaultView, "DisplayMember1", "ValueMember1")
            dbgridDdl1.NullText = ""
            dbgridDdl1.MappingName = "Column5"
            dbgridDdl1.HeaderText = "BMSversion"
            dbgridDdl1.Width = 80
            ts.GridColumnStyles.Add(dbgridDdl1)


            ' Maps the usage labels to Boolean values, so Column6 holds True or False rather than
            ' text.
            Dim dt2 As New DataTable("ComboBox")
            dt2.Columns.Add("DisplayMember2", GetType(String))
            dt2.Columns.Add("ValueMember2", GetType(Boolean))
            dt2.Rows.Add(New Object() {"する", True})
            dt2.Rows.Add(New Object() {"しない", False})
            dbgridDdl2 = New ExDataGridDropDownList(dt2.DefaultView, "DisplayMember2", "ValueMember2")
            dbgridDdl2.NullText = ""
            dbgridDdl2.MappingName = "Column6"
            dbgridDdl2.HeaderText = "利用有無"
            dbgridDdl2.Width = 65
            ts.GridColumnStyles.Add(dbgridDdl2)

            ts.RowHeadersVisible = False
            ts.HeaderBackColor = Color.Teal
            ts.HeaderForeColor = Color.White
            ts.GridLineStyle = DataGridLineStyle.Solid
            ts.GridLineColor = Color.Gray
            ts.AlternatingBackColor = Color.LightGreen
            Me.DataGrid1.TableStyles.Add(ts)
        Catch objError As Exception
            Throw objError
        End Try
    End Sub

    Public Overridable Sub setDisplay()
        Try

            Dim alCount As New ArrayList

            '送信データ種の追加
            alCount = NeoInfo.getSendDataIDAll

            ' An empty list skips the loop, and the grid then simply has no send rows.
            If Not alCount.Count = 0 Then

                Dim strSendID As String
                Dim sendType As clsNeoSetInfo.SEND_DEFINE
                Dim dr As DataRow
                For Each strSendID In alCount
                    sendType = NeoInfo.getSendDefine(strSendID)

                    dr = DataTable1.NewRow
                    ' Both the name column and the ID column receive the same ID string, because
                    ' no separate name is looked up.
                    dr.Item("column1") = strSendID
                    dr.Item("column2") = strSendID
                    dr.Item("column7") = "送信"

                    dr.Item("column3") = sendType.FormatType
                    dr.Item("column4") = sendType.DocumentType
                    dr.Item("column5") = sendType.BMSversion
                    ' Every loaded row starts as in use (True), which the drop-down displays as
                    ' する.
                    dr.Item("column6") = True


                    Me.DataTable1.Rows.Add(dr)

                Next
            End If


            ' Receive rows are appended after all send rows, each group in the order its list
            ' returns. For example, sends A and B with receive C give rows A 送信, B 送信, C 受信.
            alCount = NeoInfo.getReceiveDataIDAll

            If Not alCount.Count = 0 Then

                Dim strReceiveID As String
                Dim receiveType As clsNeoSetInfo.RECEIVE_DEFINE
                Dim dr As DataRow
                For Each strReceiveID In alCount
                    receiveType = NeoInfo.getReceiveDefine(strReceiveID)

                    dr = DataTable1.NewRow
                    dr.Item("column1") = strReceiveID
                    dr.Item("column2") = strReceiveID
                    dr.Item("column7") = "受信"

                    dr.Item("column3") = receiveType.FormatType
                    dr.Item("column4") = receiveType.DocumentType
                    dr.Item("column5") = receiveType.BMSversion
                    dr.Item("column6") = True

                    Me.DataTable1.Rows.Add(dr)

                Next
            End If

            ' Binding happens once, after every row has been added.
            Me.DataView1.Table = Me.DataTable1

            Me.DataGrid1.DataSource = Me.DataView1


        Catch objError As Exception
            Throw objError
        End Try
    End Sub

End Class
