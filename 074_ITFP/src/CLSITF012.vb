' Edits one communication setup record per vendor and chain pair, held in the CFJCA settings
' table: the application path, receive and send codes, and line options chosen with radio buttons.
' OnLoad loads this form's own layout settings, then the CFJCA table, and caches its row count in
' intXML. LP_InitForm then fills the screen from the first row whose TRI_CD and SYA_CD match the
' current vendor and chain codes. A save runs LP_DataCheckProc first; LP_DataSaveProc then updates
' the matching row or appends one, writes the table out and drops it from memory. Because the save
' discards the loaded table, any later use needs a reload, which btnFILE_Click does.
Imports ITYP
Imports ITZP
Imports System.ComponentModel

Public Class ClsITF012

	''' <summary>
	''' Shared helper through which every config, message, error-marking and history call in this
	''' form goes; either constructor sets it.
	''' </summary>
	Public ITZ99Z As ITZP.ClsITZ99Z
	Public ITF099 As ClsITF099
	''' <summary>
	''' Row count of the CFJCA table as read at load time, or -1 when that table could not be
	''' loaded. At -1, LP_InitForm keeps the defaults and LP_DataSaveProc builds the table from
	''' scratch. A save does not refresh this value.
	''' </summary>
	Dim intXML As Int32 = -1
	''' <summary>
	''' Key of the settings table this form edits, used for every load, write and drop of it.
	''' </summary>
	Dim c_XmlNM As String = "CFJCA"
	''' <summary>
	''' Stand-alone use: builds its own helper instances instead of sharing a caller's.
	''' </summary>
	Public Sub New()
		MyBase.New()

		' この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()

		' InitializeComponent() 呼び出しの後で初期化を追加します。
		Dim b As Boolean
		ITZ99Z = New ITZP.ClsITZ99Z(b)
        ITF099 = New ClsITF099

        Me.StartPosition = FormStartPosition.CenterScreen

	End Sub
    ''' <summary>
    ''' Shares the caller's helper instances, so context such as the current chain and vendor codes
    ''' comes from the caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        MyBase.New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()

		' InitializeComponent() 呼び出しの後で初期化を追加します。
		ITZ99Z = paraITZ99Z
        ITF099 = paraITF099

        Me.StartPosition = FormStartPosition.CenterScreen

	End Sub

	''' <summary>
	''' If the form's own settings cannot be loaded, the form closes and disposes itself before
	''' anything else runs. A failed CFJCA load does not stop the form: intXML stays -1 and the
	''' screen shows defaults.
	''' </summary>
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		With ITZ99Z.p_ITZ09E
			If .GetConfFile("ITFP", "ITF01", "CLSITF012") = False Then
				Me.Close()
				Me.Dispose()
				Exit Sub
			End If
			'設定ファイル情報をフォームに設定
			.SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("CLSITF012"))
		End With
		With ITZ99Z.p_ITZ09E
			If .GetConfFile("", "", c_XmlNM) = True Then
                ' The count is taken once here, and the load and save loops use it as their upper
                ' bound.
                intXML = .p_dsModConf.Tables(c_XmlNM).Rows.Count
            End If
        End With
        
        Call LP_InitForm() 'フォームの初期化
        
        ' Writes a start entry to the operation history with the form name and the current chain
        ' and vendor; OnClosed writes the matching end entry.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
            ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
            ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub
	Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

	End Sub
	Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
		' Releases both data sets loaded in OnLoad, using the same key pairs that loaded them.
		ITZ99Z.p_ITZ09E.DropConfData("ITFP", "ITF01", "CLSITF012")
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)
		ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
			ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
			ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

	End Sub

	Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick, ctlToolBar.ButtonClick
		' Both toolbars route here, and the sender's control Name tells them apart, so renaming
		' either control in the designer breaks this dispatch.
		Dim strTag As String = CType(sender, System.Windows.Forms.Control).Name

		Select Case strTag
			Case "ctlToolBar_Exit" '終了ボタン
				Me.Close()
			Case "ctlToolBar" 'その他のボタン
				' Buttons are identified by position, so reordering the toolbar buttons changes
				' which action runs.
				Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0 'リセット
                        Call LP_InitForm() 'フォームの初期化
                    Case 1 '保存
                        ' Saves only after validation passes and the user answers Yes. The form
                        ' then closes, so the dropped table is not reloaded here.
                        If LP_DataCheckProc() = True Then
                            If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "画面内容を設定ファイルに保存します。宜しいですか", Me.Text) = MsgBoxResult.Yes Then
                                LP_DataSaveProc()
                                Me.Close()
                            End If
                        End If
				End Select

		End Select
	End Sub
	''' <summary>
	''' Resets every input to its default first, then overwrites from the matching row, so a missing
	''' row or an unrecognised stored code leaves the default option selected.
	''' </summary>
	Private Sub LP_InitForm()
		'RCV系入力項目クリア
		Dim ObjControl As System.Windows.Forms.Control
        For Each ObjControl In grp_RCV.Controls
            ' Only controls whose names begin with "txt" are treated as input boxes; other
            ' children of the group keep their state.
            If Mid(ObjControl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ObjControl)
                ObjControl.Text = String.Empty
            End If
        Next ObjControl
        'SND系入力項目クリア
        For Each ObjControl In grp_SND.Controls
            If Mid(ObjControl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ObjControl)
                ObjControl.Text = String.Empty
            End If
        Next ObjControl
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_APP_PATH)
        txt_APP_PATH.Text = String.Empty
        rdo_AUTO_0.Checked = True
		rdo_COM1.Checked = True
		rdo_CON1.Checked = True
		rdo_DAL0.Checked = True
		rdo_LINE0.Checked = True
		rdo_LINESPEED_0.Checked = True
		rdo_PORT1.Checked = True
		num_LOCAL_NO.ValueText = 0
		' With intXML = -1 no rows are read and the defaults set above remain.
		If intXML <> -1 Then
			Dim ii As Int32
			For ii = 0 To intXML - 1
				With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
					' Rows for other vendor and chain pairs are skipped. The first match wins and
					' Return ends the scan, so any duplicate row after it is ignored.
					If .Rows(ii)("CF012_TRI_CD") <> ITZ99Z.p_strVenderCD _
					Or .Rows(ii)("CF012_SYA_CD") <> ITZ99Z.p_strChainCD Then
						Continue For
					End If

					txt_APP_PATH.Text = .Rows(ii)("CF012_APP_PATH")
					txt_CENTERCODE_RCV.Text = .Rows(ii)("CF012_CENTERCODE_RCV")
					txt_CUSTOMERCODE_RCV.Text = .Rows(ii)("CF012_CUSTOMERCODE_RCV")
					txt_PASSWORD_RCV.Text = .Rows(ii)("CF012_PASSWORD_RCV")
					txt_CENTERCODE_SND.Text = .Rows(ii)("CF012_CENTERCODE_SND")
					txt_CUSTOMERCODE_SND.Text = .Rows(ii)("CF012_CUSTOMERCODE_SND")
					txt_PASSWORD_SND.Text = .Rows(ii)("CF012_PASSWORD_SND")
					' Stored codes are compared as text; a value outside the listed cases, for
					' example "COM5", leaves the default rdo_COM1 selected.
					Select Case .Rows(ii)("CF012_COM_NO")
						Case "COM1"
							rdo_COM1.Checked = True
						Case "COM2"
							rdo_COM2.Checked = True
						Case "COM3"
							rdo_COM3.Checked = True
						Case "COM4"
							rdo_COM4.Checked = True
					End Select
					Select Case .Rows(ii)("CF012_LINE_TYPE")
						Case "0"
							rdo_LINE0.Checked = True
						Case "1"
							rdo_LINE1.Checked = True
						Case "2"
							rdo_LINE2.Checked = True
						Case "3"
							rdo_LINE3.Checked = True
					End Select
					Select Case .Rows(ii)("CF012_PORT_NO")
						Case "1"
							rdo_PORT1.Checked = True
						Case "2"
							rdo_PORT2.Checked = True
					End Select
					Select Case .Rows(ii)("CF012_LINESPEED")
						Case "0"
							rdo_LINESPEED_0.Checked = True
						Case "2"
							rdo_LINESPEED_2.Checked = True
						Case "3"
							rdo_LINESPEED_3.Checked = True
						Case "6"
							rdo_LINESPEED_6.Checked = True
					End Select
					' Two-way options: any value other than the one tested, including an empty
					' one, selects the other button.
					If .Rows(ii)("CF012_DAL_KBN") = "1" Then
						rdo_DAL1.Checked = True
					Else
						rdo_DAL0.Checked = True
					End If
					If .Rows(ii)("CF012_CON_DEV") = "2" Then
						rdo_CON2.Checked = True
					Else
						rdo_CON1.Checked = True
					End If
					If .Rows(ii)("CF012_AUTO_DIAL") = "1" Then
						rdo_AUTO_1.Checked = True
					Else
						rdo_AUTO_0.Checked = True
					End If

					num_LOCAL_NO.Text = .Rows(ii)("CF012_LOCAL_NO")
					Return
				End With
			Next
		End If
	End Sub

	''' <summary>
	''' The directory is copied from the dialog's strDir however the dialog was closed.
	''' </summary>
	Private Sub lnk_APP_PATH_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk_APP_PATH.LinkClicked
        With New ITZP.ClsITZ015
            .ShowDialog()
            txt_APP_PATH.Text = .strDir
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Update pass: writes the screen values into the first row that matches the current vendor and
    ''' chain, looking only at the intXML rows counted at load. It then sets blnUpdate so no new row
    ''' is appended. With intXML = -1 the loop runs zero times.
    ''' </summary>
    Private Function LP_DataSaveProc() As Boolean
        Dim blnUpdate As Boolean = False
        With ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
            Dim ii As Int32
            For ii = 0 To intXML - 1
                If .Rows(ii)("CF012_TRI_CD") <> ITZ99Z.p_strVenderCD _
                Or .Rows(ii)("CF012_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    Continue For
                End If
                .Rows(ii)("CF012_APP_PATH") = Trim(txt_APP_PATH.Text)
                .Rows(ii)("CF012_CENTERCODE_RCV") = Trim(txt_CENTERCODE_RCV.Text)
                .Rows(ii)("CF012_CUSTOMERCODE_RCV") = Trim(txt_CUSTOMERCODE_RCV.Text)
                .Rows(ii)("CF012_PASSWORD_RCV") = Trim(txt_PASSWORD_RCV.Text)
                .Rows(ii)("CF012_CENTERCODE_SND") = Trim(txt_CENTERCODE_SND.Text)
                .Rows(ii)("CF012_CUSTOMERCODE_SND") = Trim(txt_CUSTOMERCODE_SND.Text)
                .Rows(ii)("CF012_PASSWORD_SND") = Trim(txt_PASSWORD_SND.Text)
                ' Select Case True takes the first checked button; if none is checked, the column
                ' keeps its old value.
                Select Case True
                    Case rdo_COM1.Checked
                        .Rows(ii)("CF012_COM_NO") = "COM1"
                    Case rdo_COM2.Checked
                        .Rows(ii)("CF012_COM_NO") = "COM2"
                    Case rdo_COM3.Checked
                        .Rows(ii)("CF012_COM_NO") = "COM3"
                    Case rdo_COM4.Checked
                        .Rows(ii)("CF012_COM_NO") = "COM4"
                End Select
                Select Case True
                    Case rdo_LINE0.Checked
                        ' Numeric codes are written as integers. In a table created below, columns
                        ' are of the default String type, so 2 is held as "2", the form
                        ' LP_InitForm compares against.
                        .Rows(ii)("CF012_LINE_TYPE") = 0
                    Case rdo_LINE1.Checked
                        .Rows(ii)("CF012_LINE_TYPE") = 1
                    Case rdo_LINE2.Checked
                        .Rows(ii)("CF012_LINE_TYPE") = 2
                    Case rdo_LINE3.Checked
                        .Rows(ii)("CF012_LINE_TYPE") = 3
                End Select
                Select Case True
                    Case rdo_PORT1.Checked
                        .Rows(ii)("CF012_PORT_NO") = 1
                    Case rdo_PORT2.Checked
                        .Rows(ii)("CF012_PORT_NO") = 2
                End Select
                Select Case True
                    Case rdo_LINESPEED_0.Checked
                        .Rows(ii)("CF012_LINESPEED") = 0
                    Case rdo_LINESPEED_2.Checked
                        .Rows(ii)("CF012_LINESPEED") = 2
                    Case rdo_LINESPEED_3.Checked
                        .Rows(ii)("CF012_LINESPEED") = 3
                    Case rdo_LINESPEED_6.Checked
                        .Rows(ii)("CF012_LINESPEED") = 6
                End Select

                If rdo_DAL0.Checked Then
                    .Rows(ii)("CF012_DAL_KBN") = 0
                Else
                    .Rows(ii)("CF012_DAL_KBN") = 1
                End If
                If rdo_CON1.Checked Then
                    .Rows(ii)("CF012_CON_DEV") = 1
                Else
                    .Rows(ii)("CF012_CON_DEV") = 2
                End If
                If rdo_AUTO_0.Checked Then
                    .Rows(ii)("CF012_AUTO_DIAL") = 0
                Else
                    .Rows(ii)("CF012_AUTO_DIAL") = 1
                End If
                .Rows(ii)("CF012_LOCAL_NO") = num_LOCAL_NO.Text
                blnUpdate = True
                Exit For
            Next ii
        End With

        Dim objTable As System.Data.DataTable
        ' No table was loaded, so one is created with the 17 columns this form reads and writes,
        ' each of the default String type.
        If intXML = -1 Then
            With ITZ99Z.p_ITZ09E.p_dsModConf
                objTable = .Tables.Add(c_XmlNM)
                objTable.Columns.Add("CF012_SYA_CD")
                objTable.Columns.Add("CF012_TRI_CD")
                objTable.Columns.Add("CF012_APP_PATH")
                objTable.Columns.Add("CF012_CENTERCODE_RCV")
                objTable.Columns.Add("CF012_CUSTOMERCODE_RCV")
                objTable.Columns.Add("CF012_PASSWORD_RCV")
                objTable.Columns.Add("CF012_CENTERCODE_SND")
                objTable.Columns.Add("CF012_CUSTOMERCODE_SND")
                objTable.Columns.Add("CF012_PASSWORD_SND")
                objTable.Columns.Add("CF012_COM_NO")
                objTable.Columns.Add("CF012_LINE_TYPE")
                objTable.Columns.Add("CF012_PORT_NO")
                objTable.Columns.Add("CF012_LINESPEED")
                objTable.Columns.Add("CF012_DAL_KBN")
                objTable.Columns.Add("CF012_CON_DEV")
                objTable.Columns.Add("CF012_AUTO_DIAL")
                objTable.Columns.Add("CF012_LOCAL_NO")
            End With
        Else
            objTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM)
        End If

        ' Append path: no matching row was found, so a new row keyed by the current chain and
        ' vendor codes is built from the same screen values.
        If blnUpdate = False Then
            Dim ObjRow As System.Data.DataRow
            ObjRow = objTable.NewRow
            ObjRow("CF012_SYA_CD") = ITZ99Z.p_strChainCD
            ObjRow("CF012_TRI_CD") = ITZ99Z.p_strVenderCD
            ObjRow("CF012_APP_PATH") = Trim(txt_APP_PATH.Text)
            ObjRow("CF012_CENTERCODE_RCV") = Trim(txt_CENTERCODE_RCV.Text)
            ObjRow("CF012_CUSTOMERCODE_RCV") = Trim(txt_CUSTOMERCODE_RCV.Text)
            ObjRow("CF012_PASSWORD_RCV") = Trim(txt_PASSWORD_RCV.Text)
            ObjRow("CF012_CENTERCODE_SND") = Trim(txt_CENTERCODE_SND.Text)
            ObjRow("CF012_CUSTOMERCODE_SND") = Trim(txt_CUSTOMERCODE_SND.Text)
            ObjRow("CF012_PASSWORD_SND") = Trim(txt_PASSWORD_SND.Text)
            Select Case True
                Case rdo_COM1.Checked
                    ObjRow("CF012_COM_NO") = "COM1"
                Case rdo_COM2.Checked
                    ObjRow("CF012_COM_NO") = "COM2"
                Case rdo_COM3.Checked
                    ObjRow("CF012_COM_NO") = "COM3"
                Case rdo_COM4.Checked
                    ObjRow("CF012_COM_NO") = "COM4"
            End Select
            Select Case True
                Case rdo_LINE0.Checked
                    ObjRow("CF012_LINE_TYPE") = 0
                Case rdo_LINE1.Checked
                    ObjRow("CF012_LINE_TYPE") = 1
                Case rdo_LINE2.Checked
                    ObjRow("CF012_LINE_TYPE") = 2
                Case rdo_LINE3.Checked
                    ObjRow("CF012_LINE_TYPE") = 3
            End Select
            Select Case True
                Case rdo_PORT1.Checked
                    ObjRow("CF012_PORT_NO") = 1
                Case rdo_PORT2.Checked
                    ObjRow("CF012_PORT_NO") = 2
            End Select
            Select Case True
                Case rdo_LINESPEED_0.Checked
                    ObjRow("CF012_LINESPEED") = 0
                Case rdo_LINESPEED_2.Checked
                    ObjRow("CF012_LINESPEED") = 2
                Case rdo_LINESPEED_3.Checked
                    ObjRow("CF012_LINESPEED") = 3
                Case rdo_LINESPEED_6.Checked
                    ObjRow("CF012_LINESPEED") = 6
            End Select

            If rdo_DAL0.Checked Then
                ObjRow("CF012_DAL_KBN") = 0
            Else
                ObjRow("CF012_DAL_KBN") = 1
            End If
            If rdo_CON1.Checked Then
                ObjRow("CF012_CON_DEV") = 1
            Else
                ObjRow("CF012_CON_DEV") = 2
            End If
            If rdo_AUTO_0.Checked Then
                ObjRow("CF012_AUTO_DIAL") = 0
            Else
                ObjRow("CF012_AUTO_DIAL") = 1
            End If
            ObjRow("CF012_LOCAL_NO") = num_LOCAL_NO.Text

            objTable.Rows.Add(ObjRow)
        End If
        ' AcceptChanges marks the rows unchanged before the table is written. The in-memory copy
        ' is then dropped and cleared, which leaves intXML stale until the next GetConfFile.
        objTable.AcceptChanges()

        ITZ99Z.p_ITZ09E.PutConfFile("", "", c_XmlNM)
        ITZ99Z.p_ITZ09E.DropConfData("", "", c_XmlNM)

        objTable.Clear()

        ' Returns True on every path that reaches here.
        Return True
    End Function

	''' <summary>
	''' Clears old error marks and checks each required field. For each failed field it stores the
	''' message in the control's Tag and adds the control to ih_Err. SetCtlError then receives the
	''' whole collection at once, and the function returns True only when no field failed.
	''' </summary>
	Private Function LP_DataCheckProc() As Boolean
		LP_DataCheckProc = False
		Dim ih_Err As New Collection

		'画面のコントロールをのエラーを解除する
        Dim ObjControl As System.Windows.Forms.Control
        For Each ObjControl In grp_RCV.Controls
            If Mid(ObjControl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ObjControl)
            End If
        Next ObjControl
        For Each ObjControl In grp_SND.Controls
            If Mid(ObjControl.Name, 1, 3) = "txt" Then
                ITZ99Z.p_ITZ09C.ReleaseCtlError(ObjControl)
            End If
        Next ObjControl

        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_APP_PATH) = False Then
            txt_APP_PATH.Tag = "アプリ格納パスを入力して下さい"
            ih_Err.Add(txt_APP_PATH)
        ElseIf System.IO.Directory.Exists(txt_APP_PATH.Text) = False Then
            txt_APP_PATH.Tag = "入力されたパスは実在しません"
            ih_Err.Add(txt_APP_PATH)
        End If
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_CENTERCODE_RCV) = False Then
            txt_CENTERCODE_RCV.Tag = "受信センターコードを入力して下さい"
            ih_Err.Add(txt_CENTERCODE_RCV)
        End If
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_CUSTOMERCODE_RCV) = False Then
            txt_CUSTOMERCODE_RCV.Tag = "受信ステーションコードを入力して下さい"
            ih_Err.Add(txt_CUSTOMERCODE_RCV)
        End If
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_PASSWORD_RCV) = False Then
            txt_PASSWORD_RCV.Tag = "受信識別子を入力して下さい"
            ih_Err.Add(txt_PASSWORD_RCV)
        End If

        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_CENTERCODE_SND) = False Then
            txt_CENTERCODE_SND.Tag = "送信センターコードを入力して下さい"
            ih_Err.Add(txt_CENTERCODE_SND)
        End If
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_CUSTOMERCODE_SND) = False Then
            txt_CUSTOMERCODE_SND.Tag = "送信ステーションコードを入力して下さい"
            ih_Err.Add(txt_CUSTOMERCODE_SND)
        End If
        If ITZ99Z.p_ITZ09C.TextInputCheck(txt_PASSWORD_SND) = False Then
            txt_PASSWORD_SND.Tag = "送信識別子を入力して下さい"
            ih_Err.Add(txt_PASSWORD_SND)
        End If

        ITZ99Z.p_ITZ09C.SetCtlError(ih_Err)
        If ih_Err.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Validates and saves first, then opens ClsITF019 with mode argument 2. Afterwards it reloads
    ''' CFJCA, because the save dropped the table and this form stays open; the fresh row count
    ''' keeps later resets and saves working on current data.
    ''' </summary>
    Private Sub btnFILE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFILE.Click
        If LP_DataCheckProc() = True Then
            LP_DataSaveProc()
            With New ClsITF019(ITZ99Z, ITF099, 2)
                .ShowDialog()
                .Dispose()
            End With
            If ITZ99Z.p_ITZ09E.GetConfFile("", "", c_XmlNM) = True Then
                intXML = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_XmlNM).Rows.Count
            End If
        End If
    End Sub
End Class
