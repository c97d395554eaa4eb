' Modal picker for the company whose settings are copied. The constructor reads column names from
' the screen definition and fills the list from the rows the wizard passes in. Each code is listed
' once, and the current user's own code is left out. The caller reads cboList.Text after the form
' closes; Cancel clears the selection so that text is empty.
Option Explicit On

''' <summary>
''' 複写登録の複写元選択 (frmMainWizard の btnPanCcag が開く)。
''' 登録済の利用会社 (ウィザードが読んだ行) から一つ選ぶ。選ばれた利用会社コードが cboList.Text、中止は空。
''' 列名は画面定義 DISP_FrmV7SetupWizard.xml の拡張情報 USER_CD / CLAIM_NAME。
''' </summary>
Public Class frmConfCopy
    Inherits System.Windows.Forms.Form

    Public WithEvents cboList As New System.Windows.Forms.ComboBox
    Public WithEvents lblName As New System.Windows.Forms.Label
    Public WithEvents btnOK As New System.Windows.Forms.Button
    Public WithEvents btnCancel As New System.Windows.Forms.Button

    Private info As IT2ShareInfo.clsShareInfo
    Private names As New Dictionary(Of String, String)

    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo, ByVal prmRows As DataRow())
        info = prmInfo
        Me.Text = "複写元の利用会社"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ClientSize = New System.Drawing.Size(360, 110)
        cboList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cboList.SetBounds(12, 12, 336, 20)
        lblName.SetBounds(12, 40, 336, 20)
        btnOK.Text = "OK"
        btnOK.SetBounds(192, 72, 75, 25)
        btnCancel.Text = "中止"
        btnCancel.SetBounds(273, 72, 75, 25)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {cboList, lblName, btnOK, btnCancel})

        Dim scr As New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
        scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, "DISP_FrmV7SetupWizard.xml"))
        Dim userCol As String = scr.getExtraValue("USER_CD")
        ' The name column is optional. When it is empty, or missing from the rows' table, every
        ' stored name is "".
        Dim nameCol As String = scr.getExtraValueNonErr("CLAIM_NAME")
        For Each dr As DataRow In prmRows
            Dim cd As String = CStr(dr(userCol))
            ' This skips the current user and repeated codes, so names.Add never meets an existing
            ' key. For example, rows A, B, A with current user B list only A.
            If cd = info.USER_CODE OrElse names.ContainsKey(cd) Then Continue For
            names.Add(cd, If(nameCol <> "" AndAlso dr.Table.Columns.Contains(nameCol), dr(nameCol).ToString, ""))
            cboList.Items.Add(cd)
        Next
    End Sub

    Private Sub cboList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboList.SelectedIndexChanged
        ' Every listed code has an entry in names, because both were added together in the
        ' constructor.
        If cboList.SelectedIndex >= 0 Then lblName.Text = names(CStr(cboList.SelectedItem))
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK only closes the form. With nothing chosen, cboList.Text is already empty.
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clearing the selection before closing is what makes a cancel show up as an empty code.
        ' Closing with the window's own close box keeps the current selection.
        cboList.SelectedIndex = -1
        Me.Close()
    End Sub

End Class
