<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7PickAcceptDetails
    Inherits GarleDex.frmBaseDetailsMR

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7PickAcceptDetails))
        Me.btnSwitch1 = New System.Windows.Forms.Button
        Me.btnSwitch2 = New System.Windows.Forms.Button
        Me.txtTotal4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal4 = New System.Windows.Forms.Label
        Me.txtTotal5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal5 = New System.Windows.Forms.Label
        Me.txtTotal6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal6 = New System.Windows.Forms.Label
        Me.txtDetailKey2 = New WeldeVio.IT2EXCtextBox(Me.components)
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlPanel.SuspendLayout()
        Me.grpWhere.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        CType(Me.picBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.Controls.Add(Me.btnSwitch2)
        Me.ctlPanel.Controls.Add(Me.btnSwitch1)
        Me.ctlPanel.Controls.SetChildIndex(Me.txtKeyNo, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.grpDetails, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.grpList, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.grpWhere, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.lblKeyNo, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.cboKeyNo, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.txtPageMax, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.picNext, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.txtPageNow, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.lblPaging, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.picBefore, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.btnSwitch1, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.btnSwitch2, 0)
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
        'grpList
        '
        Me.grpList.Controls.Add(Me.txtDetailKey2)
        Me.grpList.Controls.SetChildIndex(Me.txtDetailKey2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtDetailKey, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColY, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListCol4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListCol3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListCol1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColZ, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColX, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColW, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListCol2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListCol8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListCol7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListCol5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListCol6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColV, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColT, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColU, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColS, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColO, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColM, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColK, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColJ, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColI, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColL, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColN, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColP, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColH, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColG, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColF, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColE, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColQ, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColR, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColA, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColD, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColC, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtListColB, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListColY, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListColZ, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListCol1, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListCol3, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListCol4, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListCol5, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListCol6, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListCol7, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListCol2, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListColX, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListColW, 0)
        Me.grpList.Controls.SetChildIndex(Me.cboListCol8, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColA, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColB, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColC, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColD, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColK, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColL, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColM, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColO, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColQ, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColE, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColN, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColP, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColR, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColF, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColS, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColT, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColU, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColV, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColW, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColX, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListCol8, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColY, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListCol1, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListCol5, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListCol6, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListCol7, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColZ, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListCol2, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColG, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColH, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListCol3, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListCol4, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColI, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblListColJ, 0)
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.txtTotal6)
        Me.grpDetails.Controls.Add(Me.lblTotal6)
        Me.grpDetails.Controls.Add(Me.txtTotal5)
        Me.grpDetails.Controls.Add(Me.txtTotal4)
        Me.grpDetails.Controls.Add(Me.lblTotal5)
        Me.grpDetails.Controls.Add(Me.lblTotal4)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal1, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal2, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal4, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal3, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal5, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal2, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal3, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal4, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal1, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal5, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.GcMultiRow1, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal6, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal6, 0)
        '
        'txtTotal3
        '
        Me.txtTotal3.Location = New System.Drawing.Point(352, 324)
        '
        'txtTotal2
        '
        Me.txtTotal2.Location = New System.Drawing.Point(206, 324)
        Me.txtTotal2.Size = New System.Drawing.Size(48, 19)
        '
        'txtTotal1
        '
        Me.txtTotal1.Location = New System.Drawing.Point(82, 324)
        Me.txtTotal1.Size = New System.Drawing.Size(48, 19)
        '
        'lblTotal3
        '
        Me.lblTotal3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal3.Location = New System.Drawing.Point(259, 323)
        Me.lblTotal3.Size = New System.Drawing.Size(93, 23)
        Me.lblTotal3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotal2
        '
        Me.lblTotal2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal2.Location = New System.Drawing.Point(135, 323)
        Me.lblTotal2.Size = New System.Drawing.Size(71, 23)
        Me.lblTotal2.Text = "原価金額計"
        Me.lblTotal2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotal1
        '
        Me.lblTotal1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal1.Location = New System.Drawing.Point(11, 323)
        Me.lblTotal1.Size = New System.Drawing.Size(71, 23)
        Me.lblTotal1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'btnSwitch1
        '
        Me.btnSwitch1.Location = New System.Drawing.Point(180, 269)
        Me.btnSwitch1.Name = "btnSwitch1"
        Me.btnSwitch1.Size = New System.Drawing.Size(151, 23)
        Me.btnSwitch1.TabIndex = 250
        Me.btnSwitch1.Text = "明細表示切替"
        Me.btnSwitch1.UseVisualStyleBackColor = True
        '
        'btnSwitch2
        '
        Me.btnSwitch2.Location = New System.Drawing.Point(448, 269)
        Me.btnSwitch2.Name = "btnSwitch2"
        Me.btnSwitch2.Size = New System.Drawing.Size(151, 23)
        Me.btnSwitch2.TabIndex = 251
        Me.btnSwitch2.Text = "表示単位切替"
        Me.btnSwitch2.UseVisualStyleBackColor = True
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
        Me.txtTotal4.FractionType = WeldeVio.IT2EXCtextBox.enmFractionType.cgMath_FRACTION_TYPE_ROUND
        Me.txtTotal4.HankakuOnly = False
        Me.txtTotal4.HighlightText = True
        Me.txtTotal4.Location = New System.Drawing.Point(530, 324)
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
        Me.txtTotal4.TextMode = WeldeVio.IT2EXCtextBox.enmTextMode.cgNumberControl
        Me.txtTotal4.ValueText = New Decimal(0)
        Me.txtTotal4.ZenkakuOnly = False
        '
        'lblTotal4
        '
        Me.lblTotal4.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTotal4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal4.Location = New System.Drawing.Point(437, 323)
        Me.lblTotal4.Name = "lblTotal4"
        Me.lblTotal4.Size = New System.Drawing.Size(93, 23)
        Me.lblTotal4.TabIndex = 530
        Me.lblTotal4.Text = "原価金額合計"
        Me.lblTotal4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.txtTotal5.FractionType = WeldeVio.IT2EXCtextBox.enmFractionType.cgMath_FRACTION_TYPE_ROUND
        Me.txtTotal5.HankakuOnly = False
        Me.txtTotal5.HighlightText = True
        Me.txtTotal5.Location = New System.Drawing.Point(708, 324)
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
        Me.txtTotal5.TextMode = WeldeVio.IT2EXCtextBox.enmTextMode.cgNumberControl
        Me.txtTotal5.ValueText = New Decimal(0)
        Me.txtTotal5.ZenkakuOnly = False
        '
        'lblTotal5
        '
        Me.lblTotal5.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTotal5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal5.Location = New System.Drawing.Point(615, 323)
        Me.lblTotal5.Name = "lblTotal5"
        Me.lblTotal5.Size = New System.Drawing.Size(93, 23)
        Me.lblTotal5.TabIndex = 532
        Me.lblTotal5.Text = "売価金額合計"
        Me.lblTotal5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.txtTotal6.FractionType = WeldeVio.IT2EXCtextBox.enmFractionType.cgMath_FRACTION_TYPE_ROUND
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
        Me.txtTotal6.TextMode = WeldeVio.IT2EXCtextBox.enmTextMode.cgNumberControl
        Me.txtTotal6.ValueText = New Decimal(0)
        Me.txtTotal6.ZenkakuOnly = False
        '
        'lblTotal6
        '
        Me.lblTotal6.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTotal6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTotal6.Location = New System.Drawing.Point(793, 323)
        Me.lblTotal6.Name = "lblTotal6"
        Me.lblTotal6.Size = New System.Drawing.Size(93, 23)
        Me.lblTotal6.TabIndex = 534
        Me.lblTotal6.Text = "売価金額合計"
        Me.lblTotal6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDetailKey2
        '
        Me.txtDetailKey2.AllowLower = False
        Me.txtDetailKey2.AllowNumber = False
        Me.txtDetailKey2.AllowUpper = False
        Me.txtDetailKey2.BackColorSet = ""
        Me.txtDetailKey2.DecimalPlace = 0
        Me.txtDetailKey2.FormatText = "###,###,###.##"
        Me.txtDetailKey2.FractionMode = False
        Me.txtDetailKey2.FractionType = WeldeVio.IT2EXCtextBox.enmFractionType.cgMath_FRACTION_TYPE_ROUND
        Me.txtDetailKey2.HankakuOnly = False
        Me.txtDetailKey2.HighlightText = True
        Me.txtDetailKey2.Location = New System.Drawing.Point(72, 32)
        Me.txtDetailKey2.MaxLength = 20
        Me.txtDetailKey2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailKey2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailKey2.MustBe = False
        Me.txtDetailKey2.Name = "txtDetailKey2"
        Me.txtDetailKey2.ObjectJpName = ""
        Me.txtDetailKey2.Size = New System.Drawing.Size(32, 19)
        Me.txtDetailKey2.TabIndex = 586
        Me.txtDetailKey2.TextMode = WeldeVio.IT2EXCtextBox.enmTextMode.cgTextControl
        Me.txtDetailKey2.ValueText = New Decimal(0)
        Me.txtDetailKey2.ZenkakuOnly = False
        '
        'FrmV7PickAcceptDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1002, 704)
        Me.Name = "FrmV7PickAcceptDetails"
        Me.Text = "FrmV7PickAcceptDetails"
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
    Friend WithEvents btnSwitch2 As System.Windows.Forms.Button
    Friend WithEvents btnSwitch1 As System.Windows.Forms.Button
    Public WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Public WithEvents txtTotal5 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblTotal5 As System.Windows.Forms.Label
    Public WithEvents txtTotal4 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblTotal4 As System.Windows.Forms.Label
    Public WithEvents txtTotal6 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblTotal6 As System.Windows.Forms.Label
    Public WithEvents txtDetailKey2 As WeldeVio.IT2EXCtextBox


End Class
