<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7AcceptCheckDetails
    Inherits GarleDex.frmBaseDetailsMR

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です.
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です.
    'Windows フォーム デザイナーを使用して変更できます.  
    'コード エディターを使って変更しないでください.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7AcceptCheckDetails))
        Me.txtTotal6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal6 = New System.Windows.Forms.Label
        Me.txtTotal5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal5 = New System.Windows.Forms.Label
        Me.txtTotal4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal4 = New System.Windows.Forms.Label
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlPanel.SuspendLayout()
        Me.grpWhere.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        CType(Me.picBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "")
        Me.ctlImageList.Images.SetKeyName(3, "")
        Me.ctlImageList.Images.SetKeyName(4, "")
        Me.ctlImageList.Images.SetKeyName(5, "")
        Me.ctlImageList.Images.SetKeyName(6, "")
        Me.ctlImageList.Images.SetKeyName(7, "")
        Me.ctlImageList.Images.SetKeyName(8, "")
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.txtTotal6)
        Me.grpDetails.Controls.Add(Me.lblTotal6)
        Me.grpDetails.Controls.Add(Me.txtTotal5)
        Me.grpDetails.Controls.Add(Me.txtTotal4)
        Me.grpDetails.Controls.Add(Me.lblTotal5)
        Me.grpDetails.Controls.Add(Me.lblTotal4)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal4, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal5, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal4, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal5, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal6, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal6, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal1, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal2, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal3, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal2, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal3, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal1, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.GcMultiRow1, 0)
        '
        'txtTotal3
        '
        Me.txtTotal3.Location = New System.Drawing.Point(354, 324)
        Me.txtTotal3.Size = New System.Drawing.Size(48, 19)
        '
        'txtTotal2
        '
        Me.txtTotal2.Location = New System.Drawing.Point(222, 324)
        Me.txtTotal2.Size = New System.Drawing.Size(48, 19)
        '
        'txtTotal1
        '
        Me.txtTotal1.Location = New System.Drawing.Point(90, 324)
        Me.txtTotal1.Size = New System.Drawing.Size(48, 19)
        '
        'lblTotal3
        '
        Me.lblTotal3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblTotal3.Location = New System.Drawing.Point(275, 322)
        Me.lblTotal3.Size = New System.Drawing.Size(79, 23)
        '
        'lblTotal2
        '
        Me.lblTotal2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblTotal2.Location = New System.Drawing.Point(143, 322)
        Me.lblTotal2.Size = New System.Drawing.Size(79, 23)
        '
        'lblTotal1
        '
        Me.lblTotal1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblTotal1.Location = New System.Drawing.Point(11, 322)
        Me.lblTotal1.Size = New System.Drawing.Size(79, 23)
        '
        'toolbtnB
        '
        Me.toolbtnB.Size = New System.Drawing.Size(120, 55)
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'txtTotal6
        '
        Me.txtTotal6.AllowLower = False
        Me.txtTotal6.AllowNumber = False
        Me.txtTotal6.AllowUpper = False
        Me.txtTotal6.BackColorSet = ""
        Me.txtTotal6.DecimalPlace = 0
        Me.txtTotal6.FormatText = "###,###,##0"
        Me.txtTotal6.FractionMode = False
        Me.txtTotal6.FractionType = 1
        Me.txtTotal6.HankakuOnly = False
        Me.txtTotal6.HighlightText = True
        Me.txtTotal6.Location = New System.Drawing.Point(886, 324)
        Me.txtTotal6.MaxLength = 20
        Me.txtTotal6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal6.MustBe = False
        Me.txtTotal6.Name = "txtTotal6"
        Me.txtTotal6.ObjectJpName = ""
        Me.txtTotal6.ReadOnly = True
        Me.txtTotal6.Size = New System.Drawing.Size(80, 19)
        Me.txtTotal6.TabIndex = 535
        Me.txtTotal6.TabStop = False
        Me.txtTotal6.Text = "0"
        Me.txtTotal6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal6.TextMode = 1
        Me.txtTotal6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal6.ZenkakuOnly = False
        '
        'lblTotal6
        '
        Me.lblTotal6.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTotal6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblTotal6.Location = New System.Drawing.Point(783, 322)
        Me.lblTotal6.Name = "lblTotal6"
        Me.lblTotal6.Size = New System.Drawing.Size(103, 23)
        Me.lblTotal6.TabIndex = 534
        Me.lblTotal6.Text = "売価金額合計"
        Me.lblTotal6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTotal5
        '
        Me.txtTotal5.AllowLower = False
        Me.txtTotal5.AllowNumber = False
        Me.txtTotal5.AllowUpper = False
        Me.txtTotal5.BackColorSet = ""
        Me.txtTotal5.DecimalPlace = 0
        Me.txtTotal5.FormatText = "###,###,##0"
        Me.txtTotal5.FractionMode = False
        Me.txtTotal5.FractionType = 1
        Me.txtTotal5.HankakuOnly = False
        Me.txtTotal5.HighlightText = True
        Me.txtTotal5.Location = New System.Drawing.Point(698, 324)
        Me.txtTotal5.MaxLength = 20
        Me.txtTotal5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal5.MustBe = False
        Me.txtTotal5.Name = "txtTotal5"
        Me.txtTotal5.ObjectJpName = ""
        Me.txtTotal5.ReadOnly = True
        Me.txtTotal5.Size = New System.Drawing.Size(80, 19)
        Me.txtTotal5.TabIndex = 533
        Me.txtTotal5.TabStop = False
        Me.txtTotal5.Text = "0"
        Me.txtTotal5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal5.TextMode = 1
        Me.txtTotal5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal5.ZenkakuOnly = False
        '
        'lblTotal5
        '
        Me.lblTotal5.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTotal5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblTotal5.Location = New System.Drawing.Point(595, 322)
        Me.lblTotal5.Name = "lblTotal5"
        Me.lblTotal5.Size = New System.Drawing.Size(103, 23)
        Me.lblTotal5.TabIndex = 532
        Me.lblTotal5.Text = "売価金額合計"
        Me.lblTotal5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTotal4
        '
        Me.txtTotal4.AllowLower = False
        Me.txtTotal4.AllowNumber = False
        Me.txtTotal4.AllowUpper = False
        Me.txtTotal4.BackColorSet = ""
        Me.txtTotal4.DecimalPlace = 0
        Me.txtTotal4.FormatText = "###,###,##0"
        Me.txtTotal4.FractionMode = False
        Me.txtTotal4.FractionType = 1
        Me.txtTotal4.HankakuOnly = False
        Me.txtTotal4.HighlightText = True
        Me.txtTotal4.Location = New System.Drawing.Point(510, 324)
        Me.txtTotal4.MaxLength = 20
        Me.txtTotal4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal4.MustBe = False
        Me.txtTotal4.Name = "txtTotal4"
        Me.txtTotal4.ObjectJpName = ""
        Me.txtTotal4.ReadOnly = True
        Me.txtTotal4.Size = New System.Drawing.Size(80, 19)
        Me.txtTotal4.TabIndex = 531
        Me.txtTotal4.TabStop = False
        Me.txtTotal4.Text = "0"
        Me.txtTotal4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal4.TextMode = 1
        Me.txtTotal4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal4.ZenkakuOnly = False
        '
        'lblTotal4
        '
        Me.lblTotal4.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTotal4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblTotal4.Location = New System.Drawing.Point(407, 322)
        Me.lblTotal4.Name = "lblTotal4"
        Me.lblTotal4.Size = New System.Drawing.Size(103, 23)
        Me.lblTotal4.TabIndex = 530
        Me.lblTotal4.Text = "原価金額合計"
        Me.lblTotal4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmV7AcceptCheckDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1002, 704)
        Me.Name = "FrmV7AcceptCheckDetails"
        Me.Text = "FrmV7AcceptCheckDetails"
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctlPanel.ResumeLayout(False)
        Me.ctlPanel.PerformLayout()
        Me.grpWhere.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.grpList.PerformLayout()
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        CType(Me.picBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Public WithEvents txtTotal6 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblTotal6 As System.Windows.Forms.Label
    Public WithEvents txtTotal5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtTotal4 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblTotal5 As System.Windows.Forms.Label
    Public WithEvents lblTotal4 As System.Windows.Forms.Label
End Class
