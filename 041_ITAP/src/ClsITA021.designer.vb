Partial Class ClsITA021
    Inherits System.Windows.Forms.Form

    Public Sub New()
        clcDetail = New Collection()
        blnHAT_CTRL = False
        InitializeComponent()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        LPsubSetDebugInfo()
        ITA099 = New ClsITA099()
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        clcDetail = New Collection()
        blnHAT_CTRL = False
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents txtShoNM1 As ITYP.ClsITY011
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents grpAssist As System.Windows.Forms.GroupBox
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
    Friend WithEvents lblNouhin As System.Windows.Forms.Label
    Friend WithEvents cboMise As System.Windows.Forms.ComboBox
    Friend WithEvents lblMise As System.Windows.Forms.Label
    Friend WithEvents cboShohin As System.Windows.Forms.ComboBox
    Friend WithEvents lblShohin As System.Windows.Forms.Label
    Friend WithEvents lblRows As System.Windows.Forms.Label
    Friend WithEvents numRows As ITYP.ClsITY012
    Friend WithEvents txtMiseCD6 As ITYP.ClsITY011
    Friend WithEvents txtMiseCD5 As ITYP.ClsITY011
    Friend WithEvents txtMiseCD4 As ITYP.ClsITY011
    Friend WithEvents txtMiseCD3 As ITYP.ClsITY011
    Friend WithEvents txtMiseCD2 As ITYP.ClsITY011
    Friend WithEvents txtMiseCD1 As ITYP.ClsITY011
    Friend WithEvents txtShoNM6 As ITYP.ClsITY011
    Friend WithEvents txtShoCD6 As ITYP.ClsITY011
    Friend WithEvents txtDenGyo6 As ITYP.ClsITY011
    Friend WithEvents txtMiseNM6 As ITYP.ClsITY011
    Friend WithEvents txtDenNo6 As ITYP.ClsITY011
    Friend WithEvents txtShoNM5 As ITYP.ClsITY011
    Friend WithEvents txtShoCD5 As ITYP.ClsITY011
    Friend WithEvents txtDenGyo5 As ITYP.ClsITY011
    Friend WithEvents txtMiseNM5 As ITYP.ClsITY011
    Friend WithEvents txtDenNo5 As ITYP.ClsITY011
    Friend WithEvents txtShoNM4 As ITYP.ClsITY011
    Friend WithEvents txtShoCD4 As ITYP.ClsITY011
    Friend WithEvents txtDenGyo4 As ITYP.ClsITY011
    Friend WithEvents txtMiseNM4 As ITYP.ClsITY011
    Friend WithEvents txtDenNo4 As ITYP.ClsITY011
    Friend WithEvents txtShoNM3 As ITYP.ClsITY011
    Friend WithEvents txtShoCD3 As ITYP.ClsITY011
    Friend WithEvents txtDenGyo3 As ITYP.ClsITY011
    Friend WithEvents txtMiseNM3 As ITYP.ClsITY011
    Friend WithEvents txtDenNo3 As ITYP.ClsITY011
    Friend WithEvents txtShoNM2 As ITYP.ClsITY011
    Friend WithEvents txtShoCD2 As ITYP.ClsITY011
    Friend WithEvents txtDenGyo2 As ITYP.ClsITY011
    Friend WithEvents txtMiseNM2 As ITYP.ClsITY011
    Friend WithEvents txtDenNo2 As ITYP.ClsITY011
    Friend WithEvents txtShoCD1 As ITYP.ClsITY011
    Friend WithEvents txtDenGyo1 As ITYP.ClsITY011
    Friend WithEvents txtMiseNM1 As ITYP.ClsITY011
    Friend WithEvents txtDenNo1 As ITYP.ClsITY011
    Friend WithEvents numGentan6 As ITYP.ClsITY012
    Friend WithEvents numBaitan6 As ITYP.ClsITY012
    Friend WithEvents numGentan5 As ITYP.ClsITY012
    Friend WithEvents numBaitan5 As ITYP.ClsITY012
    Friend WithEvents numGentan4 As ITYP.ClsITY012
    Friend WithEvents numBaitan4 As ITYP.ClsITY012
    Friend WithEvents numGentan3 As ITYP.ClsITY012
    Friend WithEvents numBaitan3 As ITYP.ClsITY012
    Friend WithEvents numGentan2 As ITYP.ClsITY012
    Friend WithEvents numBaitan2 As ITYP.ClsITY012
    Friend WithEvents numGentan1 As ITYP.ClsITY012
    Friend WithEvents numBaitan1 As ITYP.ClsITY012
    Friend WithEvents cboReason6 As System.Windows.Forms.ComboBox
    Friend WithEvents numSuryoBF6 As ITYP.ClsITY012
    Friend WithEvents numSuryoAF6 As ITYP.ClsITY012
    Friend WithEvents dtpNouhinbi6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboReason5 As System.Windows.Forms.ComboBox
    Friend WithEvents numSuryoBF5 As ITYP.ClsITY012
    Friend WithEvents numSuryoAF5 As ITYP.ClsITY012
    Friend WithEvents dtpNouhinbi5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboReason4 As System.Windows.Forms.ComboBox
    Friend WithEvents numSuryoBF4 As ITYP.ClsITY012
    Friend WithEvents numSuryoAF4 As ITYP.ClsITY012
    Friend WithEvents dtpNouhinbi4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboReason3 As System.Windows.Forms.ComboBox
End Class
