''' <summary>
''' Lets the user pick a data definition, a file format (CSV or fixed-length) and a direction (input
''' or output), then opens the matching mapping-setup dialog. OnLoad styles the controls through
''' clsScreenCtl and fills cboKey from the data-ID list in clsInOutXml. Choosing a key loads that
''' key's definition rows into IoXmlDrAry, and the radio buttons are enabled from those rows.
''' Choosing a format re-reads the same rows to enable the direction group. Choosing a direction
''' enables Button1, which validates the choices and routes by data ID to one of several dialogs.
''' </summary>
Public Class FrmV7MapSetStart
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared session data, handed in by the caller; supplies the DB control, chain and user codes,
    ''' OEM flag and XML directory.
    ''' </summary>
    Private info As IT2ShareInfo.clsShareInfo
    Private scr As GarleDex.clsScreenCtl

    ''' <summary>
    ''' Base name of the screen-definition XML, combined with info.DIR_CHAIN_XML and ".xml" in
    ''' OnLoad.
    ''' </summary>
    Private Const DISPLAY_ID As String = "DISP_mapV7SetStart"
    ''' <summary>
    ''' Starts as a placeholder; OnLoad replaces it with the window title, so message boxes carry
    ''' the screen title.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetStart"
    ''' <summary>
    ''' Data IDs in the same order as cboKey's items, so cboKey.SelectedIndex indexes straight into
    ''' this list.
    ''' </summary>
    Private DataKeyAryLst As System.Collections.ArrayList
    Private IOxml As clsInOutXml
    ''' <summary>
    ''' Definition rows for the currently selected key, passed to getInOutDefineDrAry in
    ''' cboKey_SelectedIndexChanged and read again by setRdoType.
    ''' </summary>
    Private IoXmlDrAry() As System.Data.DataRow

    Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

         'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

      
        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        info = paraInfo
    End Sub

    ''' <summary>
    ''' Any exception while building the screen is shown with its stack trace, and the form is
    ''' disposed instead of shown half-initialised.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            ' With the OEM flag at 1, the icon, background and panel are restyled and the toolbar
            ' uses the OEM image list.
            If info.SYSTEM_OEM_FLG = 1 Then '//OEM仕様
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            Me.Text = scr.getMyTitle()
            ' Titles of later message boxes come from here, so this must follow getMyTitle.
            DISPLAY_NAME = Me.Text
            scr.setSimpleObjectProperty(Me.lbl1)
            scr.setSimpleObjectProperty(Me.cboKey)
            scr.setSimpleObjectProperty(Me.rdoCSV)
            scr.setSimpleObjectProperty(Me.rdoFix)
            scr.setSimpleObjectProperty(Me.rdoXML)

            scr.setSimpleObjectProperty(Me.rdoIn)
            scr.setSimpleObjectProperty(Me.rdoOut)

            scr.setSimpleObjectProperty(Me.grp1)
            scr.setSimpleObjectProperty(Me.grp2)
            scr.setSimpleObjectProperty(Me.grp3)

            scr.setSimpleObjectProperty(Me.Button1)

            IOxml = New clsInOutXml
            DataKeyAryLst = New System.Collections.ArrayList
            ' initReadXml returning False means the in/out definition file could not be read, so
            ' the form is closed after the warning.
            If IOxml.initReadXml(info.DIR_CHAIN_XML) = False Then
                MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                        "定義ファイルが存在しませんでした", MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
                Me.Close()
            End If

            DataKeyAryLst = IOxml.getFileInOutDataIdList

            ' The handler is detached while the list is cleared and refilled, so changes to the
            ' selection during the refill do not reset the radio buttons early.
            RemoveHandler Me.cboKey.SelectedIndexChanged, AddressOf cboKey_SelectedIndexChanged
            Me.cboKey.Items.Clear()
            For iX As Integer = 0 To DataKeyAryLst.Count - 1
                ' Each entry shows the display name for its data ID, keeping item order aligned
                ' with DataKeyAryLst.
                Me.cboKey.Items.Add(IOxml.getFileDataName(CType(DataKeyAryLst(iX), String)))
            Next
            AddHandler Me.cboKey.SelectedIndexChanged, AddressOf cboKey_SelectedIndexChanged

            ' Every format and direction choice starts disabled; they are enabled only once a key
            ' is chosen.
            rdoCSV.Enabled = False
            rdoFix.Enabled = False
            rdoXML.Enabled = False
            rdoIn.Enabled = False
            rdoOut.Enabled = False

            grp2.Enabled = False
            grp3.Enabled = False

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            MyBase.Dispose()
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each group is checked in turn, and the first missing choice is reported by that
        ' control's own label.
        If Me.cboKey.SelectedIndex < 0 Then
            MsgBox(Me.cboKey.ObjectJpName & " が選択されていません", MsgBoxStyle.Information, Me.DISPLAY_NAME)
            Exit Sub
        End If
        If rdoCSV.Checked = False And rdoFix.Checked = False And rdoXML.Checked = False Then
            MsgBox(Me.grp2.Text & " が選択されていません", MsgBoxStyle.Information, Me.DISPLAY_NAME)
            Exit Sub
        End If
        ' Direction code: 0 for input, 1 for output.
        Dim strInOut As Integer
        If rdoIn.Checked Then
            strInOut = 0
        ElseIf rdoOut.Checked Then
            strInOut = 1
        Else
            MsgBox(Me.grp3.Text & " が選択されていません", MsgBoxStyle.Information, Me.DISPLAY_NAME)
            Exit Sub
        End If
        ' Format code: 0 for CSV, 1 for fixed-length.
        Dim strDataType As Integer
        If rdoCSV.Checked Then
            strDataType = 0
        ElseIf rdoFix.Checked Then
            strDataType = 1
        Else
            MsgBox(Me.grp2.Text & " が選択されていません", MsgBoxStyle.Information, Me.DISPLAY_NAME)
            Exit Sub
        End If

        ' "PTB" goes to frmPriceTagNum with the format code alone, whatever the direction.
        If DataKeyAryLst(cboKey.SelectedIndex) = "PTB" Then
            Dim frm As New frmPriceTagNum(info, strDataType)
            frm.ShowDialog()
            frm.Dispose()
            Exit Sub
        ElseIf DataKeyAryLst(cboKey.SelectedIndex) = "PAC" Then
            If rdoCSV.Checked = True Then
                If strInOut = 0 Then
                    Dim frm As New FrmV7MapSetPackingCSVIn(info, CType(DataKeyAryLst(cboKey.SelectedIndex), String))
                    frm.ShowDialog()
                    frm.Dispose()
                Else '出力
                End If
            Else '/////固定長
                If strInOut = 0 Then '入力
                    Dim frm As New FrmV7MapSetInPackingStruct(info, CType(DataKeyAryLst(cboKey.SelectedIndex), String))
                    frm.ShowDialog()
                    frm.Dispose()
                Else '出力
                End If
            End If
        Else
            ' Any other key opens the general CSV or fixed-length dialog for the chosen direction,
            ' passing the data ID.
            If rdoCSV.Checked Then '/////CSV
                If strInOut = 0 Then '入力
                    Dim frm As New FrmV7MapSetCSVIn(info, CType(DataKeyAryLst(cboKey.SelectedIndex), String))
                    frm.ShowDialog()
                    frm.Dispose()
                Else '出力
                    Dim frm As New FrmV7MapSetCSVOut(info, CType(DataKeyAryLst(cboKey.SelectedIndex), String))
                    frm.ShowDialog()
                    frm.Dispose()
                End If
            ElseIf rdoFix.Checked Then '/////固定長
                If strInOut = 0 Then '入力
                    Dim frm As New FrmV7MapSetInStruct(info, CType(DataKeyAryLst(cboKey.SelectedIndex), String))
                    frm.ShowDialog()
                    frm.Dispose()
                Else '出力
                    Dim frm As New FrmV7MapSetOutStruct(info, CType(DataKeyAryLst(cboKey.SelectedIndex), String))
                    frm.ShowDialog()
                    frm.Dispose()
                End If
            ElseIf rdoXML.Checked Then '/////XML
                MsgBox(Me.rdoXML.Text & " 機能はありません", MsgBoxStyle.Information, Me.DISPLAY_NAME)
            Else
                MsgBox(Me.grp2.Text & " が選択されていません", MsgBoxStyle.Information, Me.DISPLAY_NAME)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Any toolbar button disposes the form.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Resets every radio choice, then enables only the options the selected key's definition rows
    ''' allow.
    ''' </summary>
    Private Sub cboKey_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            rdoCSV.Checked = False
            rdoFix.Checked = False
            rdoXML.Checked = False
            rdoIn.Checked = False
            rdoOut.Checked = False

            ' A cleared selection leaves all choices disabled and loads no rows.
            If cboKey.SelectedIndex < 0 Then
                rdoCSV.Enabled = False
                rdoFix.Enabled = False
                rdoXML.Enabled = False
                rdoIn.Enabled = False
                rdoOut.Enabled = False
                Exit Sub
            End If
            Dim strKey As String = CType(DataKeyAryLst(cboKey.SelectedIndex), String)

            '入出力区分取得
            IOxml.getInOutDefineDrAry(IoXmlDrAry, strKey, 1)

            rdoCSV.Enabled = False
            rdoFix.Enabled = False
            rdoXML.Enabled = False
            rdoIn.Enabled = False
            rdoOut.Enabled = False

            ' Direction buttons only ever turn on, so both are enabled if any row allows each. The
            ' CSV and fixed-length states are reassigned on every row, so the last row decides
            ' them. For example, rows with getInOut values 1 and 2 enable both directions.
            For Each dr As System.Data.DataRow In IoXmlDrAry

                Select Case IOxml.getInOut(dr)
                    Case 1
                        rdoIn.Enabled = True
                    Case 2
                        rdoOut.Enabled = True
                End Select

                ' A row with no user CSV file name leaves CSV unavailable; the fixed-length check
                ' below works the same way.
                If IOxml.getDataUsrFile(dr) = String.Empty Then
                    rdoCSV.Enabled = False
                Else
                    rdoCSV.Enabled = True
                End If

                If IOxml.getDataUsrFixFile(dr) = String.Empty Then
                    rdoFix.Enabled = False
                Else
                    rdoFix.Enabled = True
                End If

                rdoXML.Enabled = False
                ' The XML choice is hidden as well as disabled for every key.
                rdoXML.Visible = False  '//非表示
            Next

            ' Format selection opens up, while direction stays locked until a format is checked
            ' and setRdoType runs.
            grp2.Enabled = True
            grp3.Enabled = False


        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & ControlChars.CrLf & _
                    ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Called when a format becomes checked. It clears any earlier direction and re-enables In and
    ''' Out from the rows already held in IoXmlDrAry.
    ''' </summary>
    Private Sub setRdoType(ByVal strDataType As Integer)
        Try
            rdoIn.Checked = False
            rdoOut.Checked = False
            rdoIn.Enabled = False
            rdoOut.Enabled = False

            For Each dr As System.Data.DataRow In IoXmlDrAry

                Select Case IOxml.getInOut(dr)
                    Case 1
                        rdoIn.Enabled = True
                    Case 2
                        rdoOut.Enabled = True
                End Select

            Next
            grp3.Enabled = True

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & ControlChars.CrLf & _
                    ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub
    Private Sub rdoCSV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCSV.CheckedChanged
        Try
            ' CheckedChanged also fires on the button being unchecked, so only the newly checked
            ' one calls setRdoType.
            If CType(sender, RadioButton).Checked Then setRdoType(0)
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & ControlChars.CrLf & _
                    ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Private Sub rdoFix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFix.CheckedChanged
        Try
            If CType(sender, RadioButton).Checked Then setRdoType(1)
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & ControlChars.CrLf & _
                    ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
    Private Sub rdoXml_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoXML.CheckedChanged
        Try
            If CType(sender, RadioButton).Checked Then setRdoType(2)
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & ControlChars.CrLf & _
                    ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Private Sub rdoIn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoIn.CheckedChanged
        ' Button1 is enabled here once a direction is chosen; the click handler still re-validates
        ' every choice.
        If Me.rdoIn.Checked Then Me.Button1.Enabled = True

    End Sub

    Private Sub rdoOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOut.CheckedChanged
        If Me.rdoOut.Checked Then Me.Button1.Enabled = True
    End Sub


    ''' <summary>
    ''' F4, F5, F6 and F10 are swallowed, F12 closes the form, and all other keys get the default
    ''' handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is turned off while the key is handled and is always restored in Finally,
            ' even if closing throws.
            Me.KeyPreview = False
            Select Case keyData
                Case Keys.F4, Keys.F5, Keys.F6, Keys.F10
                    Return True
                Case Keys.F12
                    Me.Close()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & ControlChars.CrLf _
                    & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function
End Class
