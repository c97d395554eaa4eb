<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7PSTNSendData
    Inherits System.Windows.Forms.Form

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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7PSTNSendData))
        Dim DataGridViewCellStyle1 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle1 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.gpHistory = New System.Windows.Forms.GroupBox
        Me.DataSet1 = New System.Data.DataSet
        Me.DataTable1 = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.DataColumn9 = New System.Data.DataColumn
        Me.DataColumn10 = New System.Data.DataColumn
        Me.DataColumn11 = New System.Data.DataColumn
        Me.DataColumn12 = New System.Data.DataColumn
        Me.DataColumn13 = New System.Data.DataColumn
        Me.DataColumn14 = New System.Data.DataColumn
        Me.DataColumn15 = New System.Data.DataColumn
        Me.DataColumn16 = New System.Data.DataColumn
        Me.DataColumn17 = New System.Data.DataColumn
        Me.DataColumn18 = New System.Data.DataColumn
        Me.DataColumn19 = New System.Data.DataColumn
        Me.DataColumn20 = New System.Data.DataColumn
        Me.DataColumn21 = New System.Data.DataColumn
        Me.DataColumn22 = New System.Data.DataColumn
        Me.DataColumn23 = New System.Data.DataColumn
        Me.DataColumn24 = New System.Data.DataColumn
        Me.DataColumn25 = New System.Data.DataColumn
        Me.DataColumn26 = New System.Data.DataColumn
        Me.DataColumn27 = New System.Data.DataColumn
        Me.DataColumn28 = New System.Data.DataColumn
        Me.DataColumn29 = New System.Data.DataColumn
        Me.DataColumn30 = New System.Data.DataColumn
        Me.DataColumn31 = New System.Data.DataColumn
        Me.btnTrans = New System.Windows.Forms.Button
        Me.chkFileDel = New System.Windows.Forms.CheckBox
        Me.gpTarget = New System.Windows.Forms.GroupBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblTarget2 = New System.Windows.Forms.Label
        Me.txtTarget2 = New System.Windows.Forms.TextBox
        Me.cboTarget1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblTarget1 = New System.Windows.Forms.Label
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.GcMultiRow1 = New GarleDex.IT2EXECMultiRow.GcMultiRow
        Me.MrTmpl_SendFileHistory2 = New mrTmpl_SendFileHistory
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Panel1.SuspendLayout()
        Me.gpHistory.SuspendLayout()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpTarget.SuspendLayout()
        CType(Me.GcMultiRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.gpHistory)
        Me.Panel1.Controls.Add(Me.btnTrans)
        Me.Panel1.Controls.Add(Me.chkFileDel)
        Me.Panel1.Controls.Add(Me.gpTarget)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(820, 580)
        Me.Panel1.TabIndex = 0
        '
        'gpHistory
        '
        Me.gpHistory.Controls.Add(Me.GcMultiRow1)
        Me.gpHistory.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpHistory.Location = New System.Drawing.Point(18, 224)
        Me.gpHistory.Name = "gpHistory"
        Me.gpHistory.Size = New System.Drawing.Size(681, 273)
        Me.gpHistory.TabIndex = 30
        Me.gpHistory.TabStop = False
        Me.gpHistory.Text = "ファイル送信履歴"
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13, Me.DataColumn14, Me.DataColumn15, Me.DataColumn16, Me.DataColumn17, Me.DataColumn18, Me.DataColumn19, Me.DataColumn20, Me.DataColumn21, Me.DataColumn22, Me.DataColumn23, Me.DataColumn24, Me.DataColumn25, Me.DataColumn26, Me.DataColumn27, Me.DataColumn28, Me.DataColumn29, Me.DataColumn30, Me.DataColumn31})
        Me.DataTable1.TableName = "Table1"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "ColKey"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column1"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "Column2"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "Column3"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Column4"
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "Column5"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "Column6"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "Column7"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "Column8"
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "Column9"
        '
        'DataColumn11
        '
        Me.DataColumn11.ColumnName = "Column10"
        '
        'DataColumn12
        '
        Me.DataColumn12.ColumnName = "Column11"
        '
        'DataColumn13
        '
        Me.DataColumn13.ColumnName = "Column12"
        '
        'DataColumn14
        '
        Me.DataColumn14.ColumnName = "Column13"
        '
        'DataColumn15
        '
        Me.DataColumn15.ColumnName = "Column14"
        '
        'DataColumn16
        '
        Me.DataColumn16.ColumnName = "Column15"
        '
        'DataColumn17
        '
        Me.DataColumn17.ColumnName = "Column16"
        '
        'DataColumn18
        '
        Me.DataColumn18.ColumnName = "Column17"
        '
        'DataColumn19
        '
        Me.DataColumn19.ColumnName = "Column18"
        '
        'DataColumn20
        '
        Me.DataColumn20.ColumnName = "Column19"
        '
        'DataColumn21
        '
        Me.DataColumn21.ColumnName = "Column20"
        '
        'DataColumn22
        '
        Me.DataColumn22.ColumnName = "Column21"
        '
        'DataColumn23
        '
        Me.DataColumn23.ColumnName = "Column22"
        '
        'DataColumn24
        '
        Me.DataColumn24.ColumnName = "Column23"
        '
        'DataColumn25
        '
        Me.DataColumn25.ColumnName = "Column24"
        '
        'DataColumn26
        '
        Me.DataColumn26.ColumnName = "Column25"
        '
        'DataColumn27
        '
        Me.DataColumn27.ColumnName = "Column26"
        '
        'DataColumn28
        '
        Me.DataColumn28.ColumnName = "Column27"
        '
        'DataColumn29
        '
        Me.DataColumn29.ColumnName = "Column28"
        '
        'DataColumn30
        '
        Me.DataColumn30.ColumnName = "Column29"
        '
        'DataColumn31
        '
        Me.DataColumn31.ColumnName = "Column30"
        '
        'btnTrans
        '
        Me.btnTrans.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.btnTrans.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTrans.Location = New System.Drawing.Point(531, 152)
        Me.btnTrans.Name = "btnTrans"
        Me.btnTrans.Size = New System.Drawing.Size(168, 32)
        Me.btnTrans.TabIndex = 29
        Me.btnTrans.Text = "送信開始"
        Me.btnTrans.UseVisualStyleBackColor = False
        '
        'chkFileDel
        '
        Me.chkFileDel.AutoSize = True
        Me.chkFileDel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkFileDel.Location = New System.Drawing.Point(18, 152)
        Me.chkFileDel.Name = "chkFileDel"
        Me.chkFileDel.Size = New System.Drawing.Size(236, 17)
        Me.chkFileDel.TabIndex = 28
        Me.chkFileDel.Text = "送信後に送信ファイルを削除する"
        Me.chkFileDel.UseVisualStyleBackColor = True
        '
        'gpTarget
        '
        Me.gpTarget.Controls.Add(Me.LinkLabel1)
        Me.gpTarget.Controls.Add(Me.lblTarget2)
        Me.gpTarget.Controls.Add(Me.txtTarget2)
        Me.gpTarget.Controls.Add(Me.cboTarget1)
        Me.gpTarget.Controls.Add(Me.lblTarget1)
        Me.gpTarget.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gpTarget.Location = New System.Drawing.Point(18, 18)
        Me.gpTarget.Name = "gpTarget"
        Me.gpTarget.Size = New System.Drawing.Size(681, 117)
        Me.gpTarget.TabIndex = 27
        Me.gpTarget.TabStop = False
        Me.gpTarget.Text = "対象"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(609, 78)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(40, 16)
        Me.LinkLabel1.TabIndex = 29
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "参照"
        '
        'lblTarget2
        '
        Me.lblTarget2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTarget2.Location = New System.Drawing.Point(21, 78)
        Me.lblTarget2.Name = "lblTarget2"
        Me.lblTarget2.Size = New System.Drawing.Size(143, 18)
        Me.lblTarget2.TabIndex = 7
        Me.lblTarget2.Text = "送信対象ファイル"
        '
        'txtTarget2
        '
        Me.txtTarget2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTarget2.Location = New System.Drawing.Point(182, 75)
        Me.txtTarget2.MaxLength = 250
        Me.txtTarget2.Name = "txtTarget2"
        Me.txtTarget2.Size = New System.Drawing.Size(421, 20)
        Me.txtTarget2.TabIndex = 28
        '
        'cboTarget1
        '
        Me.cboTarget1.AllowLower = False
        Me.cboTarget1.AllowNumber = False
        Me.cboTarget1.AllowUpper = False
        Me.cboTarget1.BackColorSet = ""
        Me.cboTarget1.DecimalPlace = 0
        Me.cboTarget1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTarget1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTarget1.FormatText = "######"
        Me.cboTarget1.Fraction_Mode = False
        Me.cboTarget1.FractionType = 1
        Me.cboTarget1.HankakuOnly = False
        Me.cboTarget1.HighlightText = True
        Me.cboTarget1.Location = New System.Drawing.Point(186, 31)
        Me.cboTarget1.MaxDropDownItems = 50
        Me.cboTarget1.MaxLength = 50
        Me.cboTarget1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboTarget1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboTarget1.MustBe = False
        Me.cboTarget1.Name = "cboTarget1"
        Me.cboTarget1.ObjectJpName = ""
        Me.cboTarget1.PressSearchMode = 0
        Me.cboTarget1.Size = New System.Drawing.Size(140, 21)
        Me.cboTarget1.SplitChr = ":"
        Me.cboTarget1.SplitMode = 0
        Me.cboTarget1.TabIndex = 6
        Me.cboTarget1.TextMode = 0
        Me.cboTarget1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboTarget1.ZenkakuOnly = False
        '
        'lblTarget1
        '
        Me.lblTarget1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTarget1.Location = New System.Drawing.Point(21, 34)
        Me.lblTarget1.Name = "lblTarget1"
        Me.lblTarget1.Size = New System.Drawing.Size(143, 18)
        Me.lblTarget1.TabIndex = 0
        Me.lblTarget1.Text = "データ種"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "33_保存.gif")
        '
        'ctlToolBer_Exit
        '
        Me.ctlToolBer_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBer_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBer_Exit.Divider = False
        Me.ctlToolBer_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer_Exit.DropDownArrows = True
        Me.ctlToolBer_Exit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(652, 1)
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        Me.ctlToolBer_Exit.ShowToolTips = True
        Me.ctlToolBer_Exit.Size = New System.Drawing.Size(65, 55)
        Me.ctlToolBer_Exit.TabIndex = 23
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる(F12)"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'GcMultiRow1
        '
        Me.GcMultiRow1.AllowUserToAddRows = False
        Me.GcMultiRow1.AllowUserToDeleteRows = False
        Me.GcMultiRow1.AllowUserToResize = False
        Me.GcMultiRow1.AllowUserToZoom = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle1.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        Me.GcMultiRow1.ColumnHeadersDefaultHeaderCellStyle = DataGridViewCellStyle1
        Me.GcMultiRow1.DataMember = "Table1"
        Me.GcMultiRow1.DataSource = Me.DataSet1
        CellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GcMultiRow1.DefaultCellStyle = CellStyle1
        Me.GcMultiRow1.Location = New System.Drawing.Point(15, 28)
        Me.GcMultiRow1.Name = "GcMultiRow1"
        Me.GcMultiRow1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GcMultiRow1.Size = New System.Drawing.Size(648, 223)
        Me.GcMultiRow1.TabIndex = 1
        Me.GcMultiRow1.Template = Me.MrTmpl_SendFileHistory2
        Me.GcMultiRow1.Text = "GcMultiRow1"
        Me.GcMultiRow1.ValidateError = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "すべてのファイル | *"
        Me.OpenFileDialog1.Title = "送信するファイルを選択"
        '
        'FrmV7PSTNSendData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(720, 567)
        Me.Controls.Add(Me.ctlToolBer_Exit)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmV7PSTNSendData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データ送信"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gpHistory.ResumeLayout(False)
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpTarget.ResumeLayout(False)
        Me.gpTarget.PerformLayout()
        CType(Me.GcMultiRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents gpTarget As System.Windows.Forms.GroupBox
    Friend WithEvents lblTarget2 As System.Windows.Forms.Label
    Public WithEvents cboTarget1 As WeldeVio.IT2EXCcmbBox
    Friend WithEvents lblTarget1 As System.Windows.Forms.Label
    Public WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Public WithEvents txtTarget2 As System.Windows.Forms.TextBox
    Friend WithEvents gpHistory As System.Windows.Forms.GroupBox
    Friend WithEvents btnTrans As System.Windows.Forms.Button
    Friend WithEvents chkFileDel As System.Windows.Forms.CheckBox
    Public GcMultiRow1 As GarleDex.IT2EXECMultiRow.GcMultiRow
    Dim MrTmpl_SendFileHistory1 As mrTmpl_SendFileHistory
    Friend WithEvents MrTmpl_SendFileHistory2 As DALDETOR.mrTmpl_SendFileHistory
    Public WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn14 As System.Data.DataColumn
    Friend WithEvents DataColumn15 As System.Data.DataColumn
    Friend WithEvents DataColumn16 As System.Data.DataColumn
    Friend WithEvents DataColumn17 As System.Data.DataColumn
    Friend WithEvents DataColumn18 As System.Data.DataColumn
    Friend WithEvents DataColumn19 As System.Data.DataColumn
    Friend WithEvents DataColumn20 As System.Data.DataColumn
    Friend WithEvents DataColumn21 As System.Data.DataColumn
    Friend WithEvents DataColumn22 As System.Data.DataColumn
    Friend WithEvents DataColumn23 As System.Data.DataColumn
    Friend WithEvents DataColumn24 As System.Data.DataColumn
    Friend WithEvents DataColumn25 As System.Data.DataColumn
    Friend WithEvents DataColumn26 As System.Data.DataColumn
    Friend WithEvents DataColumn27 As System.Data.DataColumn
    Friend WithEvents DataColumn28 As System.Data.DataColumn
    Friend WithEvents DataColumn29 As System.Data.DataColumn
    Friend WithEvents DataColumn30 As System.Data.DataColumn
    Friend WithEvents DataColumn31 As System.Data.DataColumn
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

End Class
