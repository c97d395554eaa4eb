Imports System.Runtime.CompilerServices
Imports GarleDex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7AcceptReturnDetails
    Inherits GarleDex.frmBaseDetailsMR

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <DebuggerNonUserCode()> _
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
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7AcceptReturnDetails))
        Me.btnSwitch = New System.Windows.Forms.Button
        Me.txtTotal0 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal0 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.GcMultiRow1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ctlPanel.Controls.Add(Me.btnSwitch)
        Me.ctlPanel.Controls.SetChildIndex(Me.txtKeyNo, 0)
        Me.ctlPanel.Controls.SetChildIndex(Me.btnSwitch, 0)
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
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = DirectCast(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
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
        Me.grpDetails.Controls.Add(Me.txtTotal0)
        Me.grpDetails.Controls.Add(Me.lblTotal0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal1, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal2, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal3, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal1, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal2, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal3, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.GcMultiRow1, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.lblTotal0, 0)
        Me.grpDetails.Controls.SetChildIndex(Me.txtTotal0, 0)
        '
        'txtTotal1
        '
        Me.txtTotal1.ShortcutsEnabled = False
        '
        'toolbtnB
        '
        Me.toolbtnB.Size = New System.Drawing.Size(112, 55)
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = DirectCast(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'btnSwitch
        '
        Me.btnSwitch.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.btnSwitch.Location = New System.Drawing.Point(340, 268)
        Me.btnSwitch.Name = "btnSwitch"
        Me.btnSwitch.Size = New System.Drawing.Size(151, 23)
        Me.btnSwitch.TabIndex = 249
        Me.btnSwitch.Text = "明細表示切替"
        Me.btnSwitch.UseVisualStyleBackColor = False
        '
        'txtTotal0
        '
        Me.txtTotal0.AllowLower = False
        Me.txtTotal0.AllowNumber = False
        Me.txtTotal0.AllowUpper = False
        Me.txtTotal0.BackColorSet = ""
        Me.txtTotal0.DecimalPlace = 0
        Me.txtTotal0.FormatText = "###,###,##0"
        Me.txtTotal0.FractionMode = False
        Me.txtTotal0.FractionType = 1
        Me.txtTotal0.HankakuOnly = False
        Me.txtTotal0.HighlightText = True
        Me.txtTotal0.Location = New System.Drawing.Point(290, 326)
        Me.txtTotal0.MaxLength = 20
        Me.txtTotal0.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal0.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal0.MustBe = False
        Me.txtTotal0.Name = "txtTotal0"
        Me.txtTotal0.ObjectJpName = ""
        Me.txtTotal0.ReadOnly = True
        Me.txtTotal0.Size = New System.Drawing.Size(80, 19)
        Me.txtTotal0.TabIndex = 531
        Me.txtTotal0.TabStop = False
        Me.txtTotal0.Text = "0"
        Me.txtTotal0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal0.TextMode = 1
        Me.txtTotal0.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal0.ZenkakuOnly = False
        '
        'lblTotal0
        '
        Me.lblTotal0.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal0.Location = New System.Drawing.Point(226, 326)
        Me.lblTotal0.Name = "lblTotal0"
        Me.lblTotal0.Size = New System.Drawing.Size(100, 23)
        Me.lblTotal0.TabIndex = 532
        Me.lblTotal0.Text = "数量合計"
        Me.lblTotal0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(483, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(447, 25)
        Me.Label4.TabIndex = 18
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(483, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(447, 25)
        Me.Label3.TabIndex = 17
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(471, 50)
        Me.Label2.TabIndex = 16
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(478, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1, 50)
        Me.Label1.TabIndex = 15
        Me.Label1.Visible = False
        '
        'FrmV7AcceptReturnDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1002, 704)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FrmV7AcceptReturnDetails"
        Me.Text = "FrmV7AcceptReturnDetails"
        Me.Controls.SetChildIndex(Me.ctlPanel, 0)
        Me.Controls.SetChildIndex(Me.toolBtn1, 0)
        Me.Controls.SetChildIndex(Me.toolbtnB, 0)
        Me.Controls.SetChildIndex(Me.toolbtnRec, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        CType(Me.GcMultiRow1, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents btnSwitch As System.Windows.Forms.Button
    Public WithEvents txtTotal0 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblTotal0 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
