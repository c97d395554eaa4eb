Partial Class ClsPRISATRO012
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents ctlToolBer As System.Windows.Forms.ToolBar
    Friend WithEvents ctlGamen As System.Windows.Forms.Panel
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents lblKoumoku2 As System.Windows.Forms.Label
    Friend WithEvents lblKoumokuChk As System.Windows.Forms.Label
    Friend WithEvents grpItiran As System.Windows.Forms.GroupBox
    Friend WithEvents ctlScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblShuka As System.Windows.Forms.Label
    Friend WithEvents tbbAllCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblHacJigCD1 As System.Windows.Forms.Label
    Friend WithEvents lblJoukyo1 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeikyoNM As System.Windows.Forms.Label
    Friend WithEvents lblShukaDT As System.Windows.Forms.Label
    Friend WithEvents chkUPD1 As System.Windows.Forms.CheckBox
    Friend WithEvents cboShukaDT As System.Windows.Forms.ComboBox
    Friend WithEvents lblJoukyo As System.Windows.Forms.Label
    Friend WithEvents cboJoukyo As System.Windows.Forms.ComboBox
    Friend WithEvents lblKaiinSeikyo As System.Windows.Forms.Label
    Friend WithEvents cboKaiinSeikyo As System.Windows.Forms.ComboBox
    Friend WithEvents cboNounyusaki As System.Windows.Forms.ComboBox
    Friend WithEvents lblNouhinDT As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigCD As System.Windows.Forms.Label
    Friend WithEvents cboKaiinJigCD As System.Windows.Forms.ComboBox
    Friend WithEvents cboNouhinDT As System.Windows.Forms.ComboBox
    Friend WithEvents lblDenNO As System.Windows.Forms.Label
    Friend WithEvents cboDenNO As System.Windows.Forms.ComboBox
    Friend WithEvents lblRenDenNO As System.Windows.Forms.Label
    Friend WithEvents cboRenDenNO As System.Windows.Forms.ComboBox
    Friend WithEvents tbbAllCansel As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBer2 As System.Windows.Forms.ToolBar
    Friend WithEvents tbbAllSelect As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbRelease As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDummy1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDummy2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDisplay As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblNouDT As System.Windows.Forms.Label
    Friend WithEvents lblRenDen As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiNM As System.Windows.Forms.Label
    Friend WithEvents lblHachuSeiCD As System.Windows.Forms.Label
    Friend WithEvents lblHacJigCD As System.Windows.Forms.Label
    Friend WithEvents lblJokyo As System.Windows.Forms.Label
    Friend WithEvents lblNounyuCD As System.Windows.Forms.Label
    Friend WithEvents lblKaiinCD As System.Windows.Forms.Label
    Friend WithEvents lblKaiinJigCD1 As System.Windows.Forms.Label
    Friend WithEvents lblHachuSeiCD1 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiCD1 As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeiNM1 As System.Windows.Forms.Label
    Friend WithEvents lblNounyusakiNM1 As System.Windows.Forms.Label
    Friend WithEvents lblDenNO1 As System.Windows.Forms.Label
    Friend WithEvents lblRenDenNO1 As System.Windows.Forms.Label
    Friend WithEvents lblShukaDT1 As System.Windows.Forms.Label
    Friend WithEvents lblNouhinDT1 As System.Windows.Forms.Label
    Friend WithEvents lblShukaDT2 As System.Windows.Forms.Label
    Friend WithEvents lblNouhinDT2 As System.Windows.Forms.Label
    Friend WithEvents lblNouhinDT3 As System.Windows.Forms.Label
    Friend WithEvents lblShukaDT3 As System.Windows.Forms.Label
    Friend WithEvents lblShukaDT4 As System.Windows.Forms.Label
    Friend WithEvents lblNouhinDT4 As System.Windows.Forms.Label
    Friend WithEvents lblShukaDT5 As System.Windows.Forms.Label
    Friend WithEvents lblNouhinDT5 As System.Windows.Forms.Label
    Friend WithEvents lblShukaDT6 As System.Windows.Forms.Label
    Friend WithEvents lblNouhinDT6 As System.Windows.Forms.Label
    Friend WithEvents lblShukaDT7 As System.Windows.Forms.Label
    Friend WithEvents lblNouhinDT7 As System.Windows.Forms.Label

End Class
