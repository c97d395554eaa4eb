' Declares one thin form per master table. Each form only forwards its constructors to
' FrmV7MasterBase, and its class name picks DISP_<name>.xml and with it the table, engine and
' query, so renaming a class changes what it edits. Only the two seller forms accept a mode and
' override IsSellerTable to True. The rest open in list mode and keep the base False, so a user
' code column, if the table has one, limits them to Info.USER_CODE.
Option Explicit On

' マスタ保守画面 (FrmV7MasterBase の画面定義 DISP_<クラス名>.xml で表を決める)

''' <summary>利用会社マスタ (新規モード 1 はウィザードの会社登録)</summary>
Public Class FrmV7SellerMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        ' Omitting the mode gives list mode 0.
        MyBase.New(paraInfo)
    End Sub

    ''' <summary>
    ''' Passing 1 opens new mode, which inserts rows and returns the new user code in strSelCd.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraMode As Integer)
        MyBase.New(paraInfo, paraMode)
    End Sub

    ''' <summary>
    ''' True drops the user code column from the load filter and the save delete, so the form edits
    ''' every seller of the chain.
    ''' </summary>
    Protected Overrides Function IsSellerTable() As Boolean
        Return True
    End Function
End Class

''' <summary>協力会社モードの利用会社マスタ</summary>
Public Class FrmV7CydevikSellerMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
    End Sub

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraMode As Integer)
        MyBase.New(paraInfo, paraMode)
    End Sub

    ''' <summary>
    ''' Same scope rule as FrmV7SellerMaster; only the class name, and so the definition file,
    ''' differs.
    ''' </summary>
    Protected Overrides Function IsSellerTable() As Boolean
        Return True
    End Function
End Class

''' <summary>自動採番マスタ</summary>
Public Class FrmV7AutoNumberingMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
    End Sub
End Class

''' <summary>梱包番号自動採番マスタ</summary>
Public Class FrmV7PackAutoNumberingMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
    End Sub
End Class

''' <summary>商品マスタ</summary>
Public Class FrmV7ItemMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
    End Sub
End Class

''' <summary>協力会社モードの商品マスタ</summary>
Public Class FrmV7CydevikItemMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
    End Sub
End Class

''' <summary>納品先マスタ</summary>
Public Class FrmV7StoreMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
    End Sub
End Class

''' <summary>発注者マスタ</summary>
Public Class FrmV7BuyerMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
    End Sub
End Class

''' <summary>支払法人マスタ</summary>
Public Class FrmV7PayerMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
    End Sub
End Class

''' <summary>協力会社モードの郵便支店マスタ</summary>
Public Class FrmV7CydevikPostBranchMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
    End Sub
End Class

''' <summary>協力会社モードの運送店マスタ</summary>
Public Class FrmV7CydevikTransportShopMaster
    Inherits FrmV7MasterBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
    End Sub
End Class
