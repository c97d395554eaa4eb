' エラーリスト表示 (clsInputProc.ViewErrList が New(エラーメッセージの ArrayList) で開く)
Public Class frmErrDisp
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstErr As System.Windows.Forms.ListBox
    Friend WithEvents btnClose As System.Windows.Forms.Button

    ''' <summary>
    ''' Each message becomes one list line through CStr; a Nothing list leaves the box empty.
    ''' </summary>
    Public Sub New(ByVal errList As ArrayList)
        MyBase.New()
        InitializeComponent()
        If Not errList Is Nothing Then
            For Each msg As Object In errList
                Me.lstErr.Items.Add(CStr(msg))
            Next
        End If
    End Sub

    Private Sub InitializeComponent()
        Me.lstErr = New System.Windows.Forms.ListBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lstErr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstErr.HorizontalScrollbar = True
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnClose.Text = "閉じる"
        Me.ClientSize = New System.Drawing.Size(480, 320)
        Me.Controls.Add(Me.lstErr)
        Me.Controls.Add(Me.btnClose)
        Me.CancelButton = Me.btnClose
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "エラーリスト"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' CancelButton is btnClose, so Esc also runs this handler and closes the form.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
