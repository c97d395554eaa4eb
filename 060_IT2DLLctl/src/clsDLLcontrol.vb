' Turns a menu number into a form and shows it modally. MainMenuStartDll asks getMenuForm for the
' form and reports unknown numbers. getMenuForm builds the history screen itself and otherwise
' takes a type from getMenuType, which searches MenuTable. Forms are created through reflection,
' trying a constructor that takes the shared clsShareInfo before a parameterless one. The held
' info object's CHAIN_BMS_SYSTEM decides between the normal and V7 columns.
Imports System.IO

''' <summary>
''' メニュー番号（sysconf MENU_BUTTON の BUTTON_CLASSID、extraMenuStart の番号）の画面を開く。
''' 画面は New(info)（無ければ New()）で作り、CHAIN_BMS_SYSTEM = 7 なら V7 画面を使う。
''' モーダルで開き、閉じるまで戻らない。
''' </summary>
Public Class clsDLLcontrol

    ''' <summary>
    ''' Set by the constructor and read on every lookup, since getMenuType needs CHAIN_BMS_SYSTEM
    ''' and forms receive this object.
    ''' </summary>
    Private info As IT2ShareInfo.clsShareInfo

    ''' <summary>
    ''' 番号, 画面, V7 画面（"名前空間.クラス, アセンブリ"。アセンブリは bin2 の dll、空欄は画面を使う）。
    ''' 画面の部品がビルドに入ったら、ここに一行足す。見つからない番号は「提供されていません」。
    ''' </summary>
    Public Shared ReadOnly MenuTable As String(,) = {
        {"1", "PrivoLia.frmDataInput, PrivoLia", "PrivoLia.FrmV7DataInput, PrivoLia"},
        {"2", "PrivoLia.frmDataOutput, PrivoLia", "PrivoLia.FrmV7DataOutput, PrivoLia"},
        {"3", "LorveTo.FrmAcceptList, LorveTo", "LorveTo.FrmV7SubMenuREC, LorveTo"},
        {"31", "LorveTo.FrmReturnList, LorveTo", ""},
        {"32", "LorveTo.FrmCreditSaleList, LorveTo", ""},
        {"34", "LorveTo.frmReturnDataOutput, LorveTo", ""},
        {"35", "LorveTo.frmCreditSaleDataOutput, LorveTo", ""},
        {"36", "LorveTo.FrmPrintOutAcceptReturn, LorveTo", ""},
        {"37", "LorveTo.frmPrintOutProof, LorveTo", ""},
        {"4", "LorveTo.FrmV7SubMenuSHR, LorveTo", ""},
        {"5", "GalnoVex.FrmReceiveList, GalnoVex", ""},
        {"561", "GalnoVex.FrmOrderShipList, GalnoVex", ""},
        {"562", "GalnoVex.FrmOrderShipment, GalnoVex", ""},
        {"563", "GalnoVex.FrmShipTrans, GalnoVex", ""},
        {"564", "GalnoVex.FrmInspectList, GalnoVex", ""},
        {"565", "GalnoVex.FrmOrderObmebex, GalnoVex", ""},
        {"566", "GalnoVex.FrmOrderObmebexUpload, GalnoVex", ""},
        {"567", "GalnoVex.FrmDelvDataOutput, GalnoVex", ""},
        {"568", "GalnoVex.FrmInspectDataOutput, GalnoVex", ""},
        {"569", "GalnoVex.FrmOrderDataOutput, GalnoVex", ""},
        {"570", "GalnoVex.FrmPrintOutDeliveryList, GalnoVex", ""},
        {"571", "GalnoVex.FrmPrintOutOrderList, GalnoVex", ""},
        {"572", "GalnoVex.frmSalePlanList, GalnoVex", ""},
        {"573", "GalnoVex.frmSaleStoreList, GalnoVex", ""},
        {"574", "GalnoVex.frmSaleSummaryList, GalnoVex", ""},
        {"6", "BrariLio.frmReceive, BrariLio", "BrariLio.FrmV7Receive, BrariLio"},
        {"11", "NorlaTix.frmEnvironment, NorlaTix", ""},
        {"12", "NorlaTix.frmDBMaintenance, NorlaTix", ""},
        {"13", "DranoVel.frmCommunicationBasicSet, DranoVel", ""},
        {"14", "", "NorlaTix.FrmV7CommFileSettings, NorlaTix"},
        {"15", "", "DALDETOR.FrmV7PSTNSendData, DALDETOR"},
        {"16", "", "DALDETOR.FrmV7PSTNDataOutput, DALDETOR"},
        {"17", "", "PrivoLia.FrmV7MapSetStart, PrivoLia"},
        {"52", "IT2MasterManage.FrmV7SellerMaster, IT2MasterManage", ""},
        {"53", "IT2MasterManage.FrmV7SellerMaster, IT2MasterManage", ""},
        {"55", "IT2SetupWizard.frmMainWizard, IT2SetupWizard", ""},
        {"71", "IT2PriceTag.frmPriceTagDataOutPut, IT2PriceTag", "IT2PriceTag.FrmV7PriceTagDataOutput, IT2PriceTag"},
        {"72", "IT2PriceTag.frmPriceTagPtsDataOutput, IT2PriceTag", "IT2PriceTag.PriceTagPtsDataOutput, IT2PriceTag"},
        {"73", "GarbeZa.Form1, GarbeZa", ""},
        {"74", "JalveTix.FrmV7PrintOutOrderPlanList, JalveTix", ""},
        {"75", "JalveTix.FrmV7PrintOutWeekOrderPlanList, JalveTix", ""},
        {"76", "JalveTix.FrmV7OrderPlanDataOutput, JalveTix", ""},
        {"77", "", "IT2InvoicePayment.FrmV7InvoiceFixSend, IT2InvoicePayment"},
        {"93", "CaltaLin.FrmSupport, CaltaLin", "CaltaLin.FrmV7Support, CaltaLin"}}

    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo)
        info = paraInfo
    End Sub

    ''' <summary>番号の画面をモーダルで開く。閉じたら戻る。</summary>
    Public Sub MainMenuStartDll(ByVal id As Object)
        ' id must convert to Integer; CInt raises an exception otherwise, and it is not caught
        ' here.
        Dim frm As Form = getMenuForm(CInt(id))
        If frm Is Nothing Then
            MsgBox("この機能は提供されていません", MsgBoxStyle.Information, "quateRen/AE")
            Exit Sub
        End If
        Try
            ' Finally disposes the form even if ShowDialog throws, since a form closed from
            ' ShowDialog is not disposed automatically.
            frm.ShowDialog()
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>番号の画面を作る。部品が無い番号は Nothing。</summary>
    Public Function getMenuForm(ByVal menuNo As Integer) As Form
        '全履歴照会（全チェーン）
        If menuNo = clsIT2SystemStart.ExtraMenuNameKind.SHOW_HISTORY Then
            ' The history screen is handled before the table, with its own constructor arguments
            ' taken from info.
            If info.CHAIN_BMS_SYSTEM = 7 Then
                Return New IT2History.FrmV7History(info.DBECTL, info.HISTORY_DBCTL_OBJECT, info.CHAIN_CODE, info.DIR_XML)
            End If
            Return New IT2History.frmHistory(info.DBECTL, info.HISTORY_DBCTL_OBJECT, info.CHAIN_CODE, info.DIR_XML)
        End If
        Dim t As Type = getMenuType(menuNo)
        If t Is Nothing Then Return Nothing
        Try
            ' MissingMethodException means no constructor accepts the info object; the fallback
            ' then needs a parameterless one. An exception thrown inside the form's own
            ' constructor arrives wrapped as a TargetInvocationException and is not caught here.
            Return CType(Activator.CreateInstance(t, New Object() {info}), Form)
        Catch ex As MissingMethodException
            'New(info) の無い画面
            Return CType(Activator.CreateInstance(t), Form)
        End Try
    End Function

    ''' <summary>番号の画面クラス（V7 の選択込み）。表に無い、または部品が無い番号は Nothing。</summary>
    Public Function getMenuType(ByVal menuNo As Integer) As Type
        For i As Integer = 0 To MenuTable.GetUpperBound(0)
            If MenuTable(i, 0) = CStr(menuNo) Then
                Dim name As String = MenuTable(i, 1)
                ' The V7 name replaces the normal one only when it is non-empty; e.g. number 4 on
                ' system 7 still uses FrmV7SubMenuSHR from column 1.
                If info.CHAIN_BMS_SYSTEM = 7 AndAlso MenuTable(i, 2) <> "" Then name = MenuTable(i, 2)
                If name = "" Then Return Nothing
                Try
                    ' A type or assembly that can't be resolved gives Nothing, which the caller
                    ' reports as not provided.
                    Return Type.GetType(name, False)
                Catch ex As FileNotFoundException
                    Return Nothing
                End Try
            End If
        Next
        ' Numbers absent from the table also give Nothing.
        Return Nothing
    End Function

End Class
