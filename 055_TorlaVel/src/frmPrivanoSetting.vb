''' <summary>
''' ACMSlite（PRIVANO Lite）の利用者毎の通信設定画面。
''' 利用者の ACMS 管理番号と、CommunicationPrivano.xml のデータ種毎に使う BMS バージョンを選び、
''' COMM_INFO_PRIVANO.xml（clsCommInfoXmlForPrivanoLite）に保存する。
''' </summary>
Public Class frmPrivanoSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' KeyCode and XmlPath locate the two XML files read in OnLoad; the fields are Protected so the
    ''' V7 subclass inherits them.
    ''' </summary>
    Protected KeyCode As String
    Protected XmlPath As String
    Protected BinDir As String
    Protected WkDir As String
    Protected DebugMode As Boolean

    Protected WithEvents txtUserNo As New TextBox
    Protected WithEvents grdData As New DataGridView
    Protected WithEvents btnSave As New Button
    Protected WithEvents btnClose As New Button
    Private lblUserNo As New Label

    ''' <summary>
    ''' commXml supplies the selectable data IDs, names and versions; userXml holds this user's
    ''' saved choices and receives the save.
    ''' </summary>
    Private commXml As clsCommunicationPrivanoXml
    Private userXml As clsCommInfoXmlForPrivanoLite

    Public Sub New(ByVal paraKeyCode As String, ByVal paraXmlPath As String, ByVal paraBinDir As String, _
                   ByVal paraWkDir As String, ByVal paraDebugMode As Boolean)
        KeyCode = paraKeyCode
        XmlPath = paraXmlPath
        BinDir = paraBinDir
        WkDir = paraWkDir
        DebugMode = paraDebugMode

        Me.Text = "ACMSlite 通信設定"
        Me.ClientSize = New Size(560, 400)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        lblUserNo.Text = "ACMS 利用者番号"
        lblUserNo.SetBounds(12, 14, 120, 20)
        txtUserNo.SetBounds(140, 12, 120, 20)
        grdData.SetBounds(12, 44, 536, 300)
        grdData.AllowUserToAddRows = False
        grdData.AllowUserToDeleteRows = False
        grdData.RowHeadersVisible = False
        ' Column names are used as cell keys in OnLoad and saveSetting, so renaming one here
        ' breaks both.
        grdData.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "USE", .HeaderText = "利用", .Width = 50})
        grdData.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "DATA_ID", .HeaderText = "データ種", .ReadOnly = True, .Width = 90})
        grdData.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "DATA_NAME", .HeaderText = "名称", .ReadOnly = True, .Width = 220})
        ' The combo column has no shared items; OnLoad fills each row's cell with only the
        ' versions allowed for that row's data ID.
        grdData.Columns.Add(New DataGridViewComboBoxColumn With {.Name = "BMS_VER", .HeaderText = "BMSバージョン", .Width = 150})
        btnSave.Text = "保存"
        btnSave.SetBounds(364, 356, 88, 30)
        btnClose.Text = "閉じる"
        btnClose.SetBounds(460, 356, 88, 30)
        btnClose.DialogResult = DialogResult.Cancel
        Me.CancelButton = btnClose
        Me.Controls.AddRange(New Control() {lblUserNo, txtUserNo, grdData, btnSave, btnClose})
    End Sub

    ''' <summary>
    ''' OnLoad adds one grid row per data ID from commXml, in AryLstDataID order. On any exception
    ''' it shows the message and keeps the rows added so far.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Try
            commXml = New clsCommunicationPrivanoXml(XmlPath)
            commXml.initXml()
            userXml = New clsCommInfoXmlForPrivanoLite(XmlPath, KeyCode)
            userXml.initXml()
            txtUserNo.Text = userXml.getUserNo()
            Dim userVer As Hashtable = userXml.getBmsVer()
            For Each dataID As Object In commXml.AryLstDataID
                Dim row As DataGridViewRow = grdData.Rows(grdData.Rows.Add())
                Dim cmb As DataGridViewComboBoxCell = CType(row.Cells("BMS_VER"), DataGridViewComboBoxCell)
                ' Each data ID must map to an ArrayList in HashBmsVer; if one is missing, the loop
                ' throws and the Catch reports it.
                For Each ver As Object In CType(commXml.HashBmsVer(dataID), ArrayList)
                    cmb.Items.Add(CStr(ver))
                Next
                row.Cells("DATA_ID").Value = CStr(dataID)
                row.Cells("DATA_NAME").Value = CStr(commXml.HashDataName(dataID))
                ' USE is checked only when the saved Hashtable has the same key object value as
                ' the ID from commXml.
                row.Cells("USE").Value = userVer.ContainsKey(dataID)
                ' A saved version is shown as stored; otherwise the first allowed version is
                ' preselected, e.g. items "a","b" give "a". A row with no allowed versions is left
                ' blank.
                If userVer.ContainsKey(dataID) Then
                    row.Cells("BMS_VER").Value = CStr(userVer(dataID))
                ElseIf cmb.Items.Count > 0 Then
                    row.Cells("BMS_VER").Value = cmb.Items(0)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>画面の内容を保存する</summary>
    Public Function saveSetting() As Boolean
        ' A blank or whitespace-only user number stops the save before userXml is touched.
        If txtUserNo.Text.Trim = "" Then
            MsgBox("ACMS 利用者番号を入力してください", MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End If
        Dim ids As New ArrayList
        Dim vers As New Hashtable
        For Each row As DataGridViewRow In grdData.Rows
            ' CBool of an untouched checkbox value (Nothing) is False, so such rows count as
            ' unchecked.
            If CBool(row.Cells("USE").Value) Then
                ' Only checked rows are collected; ids keeps grid order and vers maps each ID to
                ' the version chosen in its combo.
                ids.Add(CStr(row.Cells("DATA_ID").Value))
                vers(CStr(row.Cells("DATA_ID").Value)) = CStr(row.Cells("BMS_VER").Value)
            End If
        Next
        ' The user number is trimmed again here, so surrounding spaces typed in the box are never
        ' stored.
        userXml.setUserInfo(txtUserNo.Text.Trim, ids, vers)
        Return True
    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            ' EndEdit commits a checkbox or combo still in edit mode, so saveSetting reads the
            ' value just changed.
            grdData.EndEdit()
            If saveSetting() Then
                MsgBox("保存しました", MsgBoxStyle.Information, Me.Text)
                ' Setting DialogResult closes a modally shown form with OK; a failed validation
                ' returns False and leaves the form open.
                Me.DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

End Class
