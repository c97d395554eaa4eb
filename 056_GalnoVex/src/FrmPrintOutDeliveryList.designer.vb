Partial Public Class FrmPrintOutDeliveryList
    Inherits SelsaRex.FrmBasePrintOut
    Private components As System.ComponentModel.IContainer
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmPrintOutDeliveryList))
        Me.grpWhere.SuspendLayout()
        Me.grpRpt.SuspendLayout()
        Me.grpData.SuspendLayout()
        Me.ctl_Gamen.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtWhere4
        '
        Me.txtWhere4.Name = "txtWhere4"
        '
        'cboWhere9
        '
        Me.cboWhere9.Name = "cboWhere9"
        Me.cboWhere9.Size = New System.Drawing.Size(121, 20)
        '
        'cboWhere7
        '
        Me.cboWhere7.Name = "cboWhere7"
        Me.cboWhere7.Size = New System.Drawing.Size(121, 20)
        '
        'txtWhere2
        '
        Me.txtWhere2.Name = "txtWhere2"
        '
        'cboWhere10
        '
        Me.cboWhere10.Name = "cboWhere10"
        Me.cboWhere10.Size = New System.Drawing.Size(121, 20)
        '
        'grpWhere
        '
        Me.grpWhere.Name = "grpWhere"
        '
        'grpRpt
        '
        Me.grpRpt.Name = "grpRpt"
        '
        'grpData
        '
        Me.grpData.Name = "grpData"
        '
        'txtWhere1
        '
        Me.txtWhere1.Name = "txtWhere1"
        '
        'lblWhere1
        '
        Me.lblWhere1.Name = "lblWhere1"
        '
        'lblWhere2
        '
        Me.lblWhere2.Name = "lblWhere2"
        '
        'lblWhere3
        '
        Me.lblWhere3.Name = "lblWhere3"
        '
        'lblWhere4
        '
        Me.lblWhere4.Name = "lblWhere4"
        '
        'lblWhere5
        '
        Me.lblWhere5.Name = "lblWhere5"
        '
        'cboWhere6
        '
        Me.cboWhere6.Name = "cboWhere6"
        Me.cboWhere6.Size = New System.Drawing.Size(121, 20)
        '
        'rdoRpt1
        '
        Me.rdoRpt1.Name = "rdoRpt1"
        '
        'cboWhere4
        '
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.Size = New System.Drawing.Size(121, 20)
        '
        'rdoRpt2
        '
        Me.rdoRpt2.Name = "rdoRpt2"
        '
        'rdoRpt3
        '
        Me.rdoRpt3.Name = "rdoRpt3"
        '
        'rdoRpt4
        '
        Me.rdoRpt4.Name = "rdoRpt4"
        '
        'rdoRpt5
        '
        Me.rdoRpt5.Name = "rdoRpt5"
        '
        'rdoNew
        '
        Me.rdoNew.Name = "rdoNew"
        '
        'rdoRe
        '
        Me.rdoRe.Name = "rdoRe"
        '
        'rdoAll
        '
        Me.rdoAll.Name = "rdoAll"
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.Name = "ctl_Gamen"
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 55)
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'cboWhere5
        '
        Me.cboWhere5.Name = "cboWhere5"
        Me.cboWhere5.Size = New System.Drawing.Size(121, 20)
        '
        'cboWhere2
        '
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.Size = New System.Drawing.Size(121, 20)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Name = "ctlToolBar"
        '
        'lblAnd2
        '
        Me.lblAnd2.Name = "lblAnd2"
        '
        'lblAnd1
        '
        Me.lblAnd1.Name = "lblAnd1"
        '
        'lblAnd3
        '
        Me.lblAnd3.Name = "lblAnd3"
        '
        'cboWhere3
        '
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.Size = New System.Drawing.Size(121, 20)
        '
        'lblAnd4
        '
        Me.lblAnd4.Name = "lblAnd4"
        '
        'lblAnd5
        '
        Me.lblAnd5.Name = "lblAnd5"
        '
        'cboWhere1
        '
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.Size = New System.Drawing.Size(121, 20)
        '
        'txtWhere3
        '
        Me.txtWhere3.Name = "txtWhere3"
        '
        'txtWhere5
        '
        Me.txtWhere5.Name = "txtWhere5"
        '
        'txtWhere6
        '
        Me.txtWhere6.Name = "txtWhere6"
        '
        'txtWhere10
        '
        Me.txtWhere10.Name = "txtWhere10"
        '
        'txtWhere7
        '
        Me.txtWhere7.Name = "txtWhere7"
        '
        'txtWhere8
        '
        Me.txtWhere8.Name = "txtWhere8"
        '
        'txtWhere9
        '
        Me.txtWhere9.Name = "txtWhere9"
        '
        'cboWhere8
        '
        Me.cboWhere8.Name = "cboWhere8"
        Me.cboWhere8.Size = New System.Drawing.Size(121, 20)
        '
        'FrmPrintOutDeliveryList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(494, 556)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmPrintOutDeliveryList"
        Me.grpWhere.ResumeLayout(False)
        Me.grpRpt.ResumeLayout(False)
        Me.grpData.ResumeLayout(False)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
