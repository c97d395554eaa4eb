Partial Class ClsITA063
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        c_INTMAXDETAIL = 6
        bln_CheckDigit = False
        clcDetail = New Collection()
        dsDenpyo = New DataSet()
        intMaxRows = 6
        intBunruiCheck = 1
        strDNH_DAT_KBN = "01"
        dsSeiKyo = New DataSet()
        InitializeComponent()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITA099 = New ClsITA099()
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()
        c_INTMAXDETAIL = 6
        bln_CheckDigit = False
        clcDetail = New Collection()
        dsDenpyo = New DataSet()
        intMaxRows = 6
        intBunruiCheck = 1
        strDNH_DAT_KBN = "01"
        dsSeiKyo = New DataSet()
        InitializeComponent()
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected WithEvents tbbNew As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbUpdate As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbDelete As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents tbbMaster As System.Windows.Forms.ToolBarButton
    Friend WithEvents grpHeader As System.Windows.Forms.GroupBox
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents grpDen As System.Windows.Forms.GroupBox
    Friend WithEvents cboDen As System.Windows.Forms.ComboBox
    Friend WithEvents lblDen As System.Windows.Forms.Label
    Friend WithEvents cboShoCD1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTani As System.Windows.Forms.Label
    Friend WithEvents lblIrisu As System.Windows.Forms.Label
    Friend WithEvents lblFreeA As System.Windows.Forms.Label
    Friend WithEvents lblShoCD As System.Windows.Forms.Label
    Friend WithEvents lblBaikin As System.Windows.Forms.Label
    Friend WithEvents lblBaitan As System.Windows.Forms.Label
    Friend WithEvents lblGenkin As System.Windows.Forms.Label
    Friend WithEvents lblGentan As System.Windows.Forms.Label
    Friend WithEvents lblSuryo As System.Windows.Forms.Label
    Friend WithEvents lblTanisu As System.Windows.Forms.Label
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents lblSuryoSum As System.Windows.Forms.Label
    Friend WithEvents lblGenkinSum As System.Windows.Forms.Label
    Friend WithEvents lblBaikinSum As System.Windows.Forms.Label
    Friend WithEvents cboShoCD5 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFreeA5 As ITYP.ClsITY011
    Friend WithEvents cboShoCD6 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFreeA6 As ITYP.ClsITY011
    Friend WithEvents txtTani4 As ITYP.ClsITY011
    Friend WithEvents cboShoCD4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFreeA4 As ITYP.ClsITY011
    Friend WithEvents txtTani3 As ITYP.ClsITY011
    Friend WithEvents cboShoCD3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFreeA3 As ITYP.ClsITY011
    Friend WithEvents txtTani2 As ITYP.ClsITY011
    Friend WithEvents cboShoCD2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtFreeA2 As ITYP.ClsITY011
    Friend WithEvents txtTani1 As ITYP.ClsITY011
    Friend WithEvents txtFreeA1 As ITYP.ClsITY011
    Friend WithEvents numIrisu1 As ITYP.ClsITY012
    Friend WithEvents numIrisu2 As ITYP.ClsITY012
    Friend WithEvents numIrisu3 As ITYP.ClsITY012
    Friend WithEvents numIrisu4 As ITYP.ClsITY012
    Friend WithEvents numIrisu5 As ITYP.ClsITY012
    Friend WithEvents numIrisu6 As ITYP.ClsITY012
    Friend WithEvents numBaikin5 As ITYP.ClsITY012
    Friend WithEvents numGenkin5 As ITYP.ClsITY012
    Friend WithEvents numBaitan5 As ITYP.ClsITY012
    Friend WithEvents numGentan5 As ITYP.ClsITY012
    Friend WithEvents numSuryo5 As ITYP.ClsITY012
    Friend WithEvents numTanisu5 As ITYP.ClsITY012
    Friend WithEvents txtTani5 As ITYP.ClsITY011
    Friend WithEvents numGenkin6 As ITYP.ClsITY012
    Friend WithEvents numBaitan6 As ITYP.ClsITY012
    Friend WithEvents numGentan6 As ITYP.ClsITY012
    Friend WithEvents numSuryo6 As ITYP.ClsITY012
    Friend WithEvents numTanisu6 As ITYP.ClsITY012
    Friend WithEvents txtTani6 As ITYP.ClsITY011
    Friend WithEvents numBaikin4 As ITYP.ClsITY012
    Friend WithEvents numGenkin4 As ITYP.ClsITY012
    Friend WithEvents numBaitan4 As ITYP.ClsITY012
    Friend WithEvents numGentan4 As ITYP.ClsITY012
    Friend WithEvents numSuryo4 As ITYP.ClsITY012
    Friend WithEvents numTanisu4 As ITYP.ClsITY012
    Friend WithEvents numBaikin3 As ITYP.ClsITY012
    Friend WithEvents numGenkin3 As ITYP.ClsITY012
    Friend WithEvents numBaitan3 As ITYP.ClsITY012
    Friend WithEvents numGentan3 As ITYP.ClsITY012
    Friend WithEvents numSuryo3 As ITYP.ClsITY012
    Friend WithEvents numTanisu3 As ITYP.ClsITY012
    Friend WithEvents numBaikin2 As ITYP.ClsITY012
End Class
