' A Windows Forms screen that prints or previews a grid of delivered quantities for one delivery
' date chosen in a combo box, with one report row per configured group. On a successful load it
' reads the ITAP/ITA039 form settings and fills the date list from ITTDNH. Toolbar buttons 2 and 3
' first check the date and find the schema path in system configuration. They then build dsTemp
' through LPblnCreateDS, find the report layout path, and hand both to ClsITZ014. LPblnCreateDS
' takes its groups, stores and products from the ITA039 module configuration, and for each group
' it has LPstrMakeSQL write the query into the shared strSQL field before reading it. An
' operation-history entry is written at start and at close.
Option Strict On
Option Explicit On 

Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class ClsITA039
    Inherits ITZP.ClsITZ013

    'エラーメッセージ出力用オブジェクト
    Private ITZ99Z As ITZP.ClsITZ99Z

    'エラーメッセージ出力用オブジェクト
    Private ITA099 As ClsITA099

    '帳票キー格納用
    Private strReportPath As String
    ''' <summary>
    ''' Key for both the SCHEMA and the REPORT entries looked up in system configuration, and the
    ''' report ID passed to PrepareReport.
    ''' </summary>
    Private strReportID As String = "RPTITA050"

    ''' <summary>
    ''' Full path of the XML schema for dsTemp. The toolbar handler sets it before LPblnCreateDS
    ''' reads it, and it stays empty when the configuration entry is missing or DBNull.
    ''' </summary>
    Private strSchemaPath As String

    ''' <summary>
    ''' Report data: the first table of the loaded schema, with one row per configured group.
    ''' LPblnCreateDS replaces it on every run, and PrintReport sends whatever it last held.
    ''' </summary>
    Public dsTemp As New DataSet

    ''' <summary>
    ''' Row for the group being processed; it is added to dsTemp only after all its columns are set.
    ''' </summary>
    Public tempDR As DataRow

    ''' <summary>
    ''' Report query text, written by LPstrMakeSQL and read by LPblnCreateDS for each group;
    ''' LPblnSetcboDate declares its own local of the same name, so it leaves this field untouched.
    ''' </summary>
    Dim strSQL As String

    'デフォルトコンストラクタを隠蔽
    Public Sub New()

        '初期処理
        InitializeComponent()

        Dim blnInitErr As Boolean

        ITZ99Z = New ITZP.ClsITZ99Z(blnInitErr)
        ITA099 = New ClsITA099()

    End Sub

    '引数付コンストラクタ
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                    ByRef paraITA099 As ClsITA099)

        '初期処理
        InitializeComponent()

        '値を取得
        '倉庫診断はあらかじめクラスプロパティで
        'それ以外は引数により取得        
        ITZ99Z = paraITZ99Z
        ' Both objects belong to the caller, so the chain and vendor codes used in every query
        ' here come from the calling screen's session.
        ITA099 = paraITA099

    End Sub

#Region "デリゲート"
    ''' <summary>
    ''' Loads the ITAP/ITA039 settings first. If they cannot be read the method returns at once, so
    ''' the date list stays empty and no start history is written.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        'FORMの初期化
        With ITZ99Z.p_ITZ09E

            '実行情報をコンフィグファイルから取得
            If Not .GetConfFile("ITAP", "ITA039") Then
                Exit Sub
            Else
                'フォームのプロパティをコンフィグファイルから取得
                .SetFrmProp(Name, Me, .p_dsFuncConf.Tables(0))
            End If

        End With


        '起動時のオペレーション履歴書き出し
        tbbHome.Visible = False
        tbbSave.Visible = False
        ' Fills the delivery-date combo, which LPblnDataCheck requires to be non-blank before any
        ' report is made.
        LP_InitForm()

        Me.Refresh()
        ' Start entry for this screen; OnClosed writes the closing entry with code 2.
        ITZ99Z.p_ITZ09F.WriteOPHistory(3, _
                                        ITZ99Z.p_strChainCD, _
                                        ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) _
                                        & "開始")

    End Sub

    'フォーム初期表示
    Private Sub LP_InitForm()

        LPblnSetcboDate()

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        MyBase.OnClosing(e)

    End Sub

    ''' <summary>
    ''' Releases the ITAP/ITA039 configuration loaded in OnLoad, then logs the end of the screen.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '各種データを解放
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA039")
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                                        ITZ99Z.p_strChainCD, _
                                        ITZ99Z.p_strChainNM, _
                                        ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                        ITZ99Z.p_ITZ09C.GetFormName(Me) _
                                        & "終了")

    End Sub
#End Region

#Region "ユーザー定義"

    ''' <summary>
    ''' Both toolbars route here. The control name tells the exit toolbar from the main one, and on
    ''' the main toolbar the button index picks the action.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object,
                                         ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ''↓↓2014/08/27 ADD BEGIN
        Dim drTSHTDNRAs() As DataRow
        Dim strKey As String = ""
        ''↑↑2014/08/27 ADD END

        Select Case CType(sender, Control).Name
            '終了ボタン
            Case "ctlToolBar_Exit"
                Me.Close()
            '各種処理
            Case "ctlToolBar"
                With ctlToolBar
                    Select Case .Buttons.IndexOf(e.Button)
                        ' Index 3 previews and index 2 prints; both share validation, schema
                        ' lookup and data building. The schema must be resolved before
                        ' LPblnCreateDS, whose first step reads it.
                        Case 2, 3
                            If Not LPblnDataCheck() Then Exit Sub
                            '2014/08/27 ADD BEGIN
                            strSchemaPath = String.Empty
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drTSHTDNRAs) Then

                                ' Only the first matching configuration row is used; a DBNull
                                ' VALUE leaves the path empty and falls into the message below.
                                If Not IsDBNull(drTSHTDNRAs(0).Item("VALUE")) Then
                                    strKey = CStr(drTSHTDNRAs(0).Item("VALUE"))
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strKey)
                                End If
                            End If

                            ' Stops before any data is built. The form has not been disabled yet,
                            ' so this path needs no re-enable.
                            If strSchemaPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(4, , Me.Text)
                                Exit Sub
                            End If

                            '2014/08/27 ADD END

                            If Not LPblnCreateDS() Then Exit Sub

                            ' Blocks input while the report runs; the line after End Select turns
                            ' it back on for each path that reaches the end of the handler.
                            Me.Enabled = False
                            '2014/08/27 ADD BEGIN
                            strReportPath = String.Empty
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drTSHTDNRAs) Then

                                If Not IsDBNull(drTSHTDNRAs(0).Item("VALUE")) Then
                                    strKey = CStr(drTSHTDNRAs(0).Item("VALUE"))
                                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strKey)
                                End If
                            End If

                            If strReportPath = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                            Else
                                '2014/08/27 ADD END

                                '帳票インスタンス化
                                Dim objReport As New ITZP.ClsITZ014(ITZ99Z)
                                objReport.PrepareReport(strReportPath, strReportID, dsTemp)
                                ' ShowDialog is modal, so Dispose below runs only after the
                                ' preview window is closed.
                                If .Buttons.IndexOf(e.Button) = 3 Then
                                    'テストプレビュー
                                    objReport.ShowDialog()
                                Else
                                    '直接印刷
                                    objReport.PrintReport()
                                End If
                                objReport.Dispose()
                                objReport = Nothing
                            End If

                    End Select

                End With
        End Select

        Me.Enabled = True
        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds dsTemp from the module configuration rows (KUBUN, Key1 to Key3, VALUE) and the
    ''' delivery data. It returns False after a message when configuration is missing or unreadable,
    ''' or when no group row was made. strSchemaPath and a non-blank cboNouhin date must be set
    ''' first.
    ''' </summary>
    Public Function LPblnCreateDS() As Boolean

        Dim i As Integer = 0
        Dim intGrp As Integer
        dsTemp = Nothing
        dsTemp = New DataSet
        Dim dtTemp As DataTable
        Dim drTemp() As DataRow

        '設定テーブルから採得した情報を格納
        Dim intKIKAKU_GROUP_CNT As Integer = 0      '企画グループ数
        ' Fixed grid size of the report layout: 22 store columns, and 14 product columns lettered
        ' A to N.
        Dim intKIKAKU_MISE_CNT As Integer = 22      '規格の店舗数
        Dim intKIKAKU_SHOHIN_CNT As Integer = 14    '規格の商品数
        Dim intGroup As Integer = 0
        Dim intKikakuNo As Integer = 0
        Dim intMseNo As Integer
        Dim intKHNNo As Integer
        Dim strGrpName As String
        Dim strMse() As String                      '店コードをキーとした店名の配列
        Dim strShh() As String                      '商品コードをキーとした商品名の配列
        Dim strMseSQL As String = ""
        Dim strMseCD As String

        ' True while the current reader row's store is one of the group's configured stores;
        ' intMseNo then holds that store's slot.
        Dim blnFirst As Boolean = False

        '帳票データのスキーマを読み込む
        dsTemp.ReadXmlSchema(strSchemaPath)


        ' Loads the module configuration whose ITA039 table supplies the groups, stores and
        ' products used below.
        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", "ITA039") Then
            MsgBox("エラー1")
            Return False
        End If


        dtTemp = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ITA039")
        '企画グループの数に関する情報を取得
        drTemp = dtTemp.Select("KUBUN = 'GROUP' and Key1='COUNT'")
        If drTemp.GetUpperBound(0) < 0 Then
            MsgBox("エラー2")
            Return False
        Else
            Try
                ' A VALUE that is not numeric throws here and is reported by message instead of
                ' propagating.
                intKIKAKU_GROUP_CNT = CInt(drTemp(0)("VALUE"))

            Catch oExcept As Exception
                MsgBox("エラー:" & oExcept.ToString)
                Return False
            End Try
        End If

        '規格に関する情報を取得

        '商品を取得
        drTemp = dtTemp.Select(" KUBUN = 'SHOHIN' ", "Key3 asc")
        If drTemp.GetUpperBound(0) < 0 Then
            MsgBox("商品リストが登録されていません")
            Return False
        Else
            ' Creates slots 0 to 15. Each VALUE is 'code:name' and is placed by its Key3 letter,
            ' so Key3 'C' fills slot 3. An unknown letter lands in slot 0, which the later loops
            ' starting at 1 ignore, and a repeated letter keeps the last row read.
            ReDim strShh(intKIKAKU_SHOHIN_CNT + 1)
            For intKikakuNo = drTemp.GetLowerBound(0) To drTemp.GetUpperBound(0)
                strShh(AZ2number(CStr(drTemp(intKikakuNo)("Key3")))) = CStr(drTemp(intKikakuNo)("VALUE"))
            Next
        End If

        ' One pass per group, each giving one report row; a COUNT of 0 or less skips the loop and
        ' leads to the no-data message at the end.
        For intGroup = 1 To intKIKAKU_GROUP_CNT

            'センター、グループ名を取得
            drTemp = dtTemp.Select(" KUBUN = 'GROUP' and Key1 = '" & "GROUP" & intGroup & "' and Key2 = 'CENTER' and Key3 = 'NAME' ")
            If drTemp.GetUpperBound(0) < 0 Then
                MsgBox("GROUP" & CStr(intGroup) & "のセンター名が設定されていません")
                Return False
            End If
            strGrpName = CStr(drTemp(0)("VALUE"))

            '店を取得
            drTemp = dtTemp.Select(" KUBUN = 'GROUP' and Key1 = '" & "GROUP" & intGroup & "' and Key2 = 'MISE' ", " key3 ASC")
            If drTemp.GetUpperBound(0) < 0 Then
                MsgBox("GROUP" & CStr(intGroup) & "の店舗情報が設定されていません")
                Return False
            End If
            ' Store slots 0 to 23, indexed by the numeric Key3; a Key3 that is not numeric or is
            ' above 23 raises an exception here.
            ReDim strMse(intKIKAKU_MISE_CNT + 1)
            For intKikakuNo = drTemp.GetLowerBound(0) To drTemp.GetUpperBound(0)
                strMse(CInt(drTemp(intKikakuNo)("Key3"))) = CStr(drTemp(intKikakuNo)("VALUE"))
            Next


            ' Builds the IN list from the code part of each non-blank slot from 1 to 23, doubling
            ' apostrophes. For example, slots '101:StoreA' and '102:StoreB' give '101','102' once
            ' the trailing comma is trimmed.
            strMseSQL = ""
            For intKikakuNo = 1 To intKIKAKU_MISE_CNT + 1
                If Trim(strMse(intKikakuNo)) <> "" Then
                    strMseSQL = strMseSQL & "'" & Replace(Split(strMse(intKikakuNo), ":")(0), "'", "''") & "',"
                End If
            Next
            If Trim(strMseSQL) <> String.Empty Then strMseSQL = Mid(strMseSQL, 1, strMseSQL.Length - 1)
            ' Writes this group's query into the strSQL field, which OpenReader uses below.
            LPstrMakeSQL(strMseSQL)


            tempDR = dsTemp.Tables(0).NewRow
            'ヘッダー部設定
            tempDR("RA050_NOU_DT") = Format(CDate(cboNouhin.Text), "yyyyMMdd")
            tempDR("RA050_GRP_NM") = strGrpName


            '明細部の作成
            For intKikakuNo = 1 To intKIKAKU_MISE_CNT
                '明細: 店名セット
                If Trim(strMse(intKikakuNo)) <> "" Then
                    ' Only slots 1 to 22 have name columns; the printed name is the text after the
                    ' colon.
                    tempDR("RA050_MSE_NM" & CStr(intKikakuNo)) = Split(strMse(intKikakuNo), ":")(1)
                Else
                    tempDR("RA050_MSE_NM" & CStr(intKikakuNo)) = ""
                End If
            Next

            '明細: 商品名セット
            For intKikakuNo = 1 To intKIKAKU_SHOHIN_CNT
                '明細: 商品名セット
                If Trim(strShh(intKikakuNo)) <> "" Then
                    tempDR("RA050_SHO_NM_" & number2AZ(intKikakuNo)) = Split(strShh(intKikakuNo), ":")(1)
                Else
                    tempDR("RA050_SHO_NM_" & number2AZ(intKikakuNo)) = ""
                End If
            Next

            ' Zeroes all 22 x 14 = 308 quantity cells, from RA050_SU_A_1 to RA050_SU_N_22, so a
            ' cell with no delivery prints as 0.
            For intGrp = 1 To intKIKAKU_MISE_CNT
                For intKikakuNo = 1 To intKIKAKU_SHOHIN_CNT
                    '数量
                    tempDR("RA050_SU_" & number2AZ(intKikakuNo) & "_" & intGrp) = 0
                Next
            Next

            With ITZ99Z.p_ITZ09D
                If .OpenReader(.p_oleRdr, strSQL) Then
                    Try

                    ' Rows arrive ordered by store then product, so the store lookup runs only
                    ' when the store code differs from the last matched one. An unmatched code
                    ' leaves strMseCD as it was and is looked up again on its next row.
                    While .p_oleRdr.Read()

                        '納品データを1レコードずつ読込み、規格表に数量をセットする
                        If strMseCD <> .GetString(.p_oleRdr, "DNH_MSE_CD") Then
                            blnFirst = False
                            For intMseNo = 1 To intKIKAKU_MISE_CNT + 1
                                If Trim(strMse(intMseNo)) <> "" Then
                                    If Split(strMse(intMseNo), ":")(0) = .GetString(.p_oleRdr, "DNH_MSE_CD") Then
                                        strMseCD = .GetString(.p_oleRdr, "DNH_MSE_CD")
                                        blnFirst = True
                                        Exit For
                                    End If
                                End If
                            Next
                        End If

                        ' Finds the product slot for the row's product code, and writes only if
                        ' the store matched. For example, a store in slot 2 and a product in slot
                        ' 3 set RA050_SU_C_2 to SUM_HTN_SU.
                        For intKHNNo = 1 To intKIKAKU_SHOHIN_CNT + 1
                            If Trim(strShh(intKHNNo)) <> "" Then
                                If Split(strShh(intKHNNo), ":")(0) = .GetString(.p_oleRdr, "DNM_SHO_CD") Then
                                    If Not blnFirst Then
                                        Exit For
                                    End If
                                    tempDR("RA050_SU_" & number2AZ(intKHNNo) & "_" & intMseNo) = .GetDouble(.p_oleRdr, "SUM_HTN_SU")
                                    Exit For
                                End If
                            End If
                        Next
                    End While
                    Finally
                    ' Closing and clearing the shared reader in Finally lets the next group open
                    ' it again, even after an exception.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                    End Try
                Else
                    ' After a failed open, the reader is closed if one exists, and any error from
                    ' that is ignored.
                    Try
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    Catch ex As Exception

                    End Try
                End If
            End With


            i += 1
            dsTemp.Tables(0).Rows.Add(tempDR)
        Next

        ' i counts the rows added, so it is 0 only when the configured group count is 0 or less.
        If i = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
            Return False
        End If

        Return True

    End Function

    '********************************************************
    'プロシージャ名　：帳票を印刷する
    'プロシージャID　：
    'return         ：True/False
    'create         ：980122
    '変更履歴(Updte, Reason)   ：        ，
    '********************************************************
    Public Function PrintReport() As Boolean

        ' Prints whatever dsTemp holds without rebuilding it, so LPblnCreateDS must have run first
        ' for current data. Returns False when dsTemp is Nothing, when the REPORT path cannot be
        ' resolved, or when ClsITZ014.PrintReport returns False.
        Dim drTSHTDNRAs() As DataRow
        Dim strKey As String = ""

        If Not IsNothing(dsTemp) Then
            '2014/08/27 ADD BEGIN
            strReportPath = String.Empty
            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drTSHTDNRAs) Then

                If Not IsDBNull(drTSHTDNRAs(0).Item("VALUE")) Then
                    strKey = CStr(drTSHTDNRAs(0).Item("VALUE"))
                    strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strKey)
                End If
            End If

            If strReportPath = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, , Me.Text)
                Return False
            End If
            '2014/08/27 ADD END
            Dim objReport As New ITZP.ClsITZ014(ITZ99Z)
            objReport.PrepareReport(strReportPath, strReportID, dsTemp)
            If Not objReport.PrintReport Then Return False
            Return True
        End If
        Return False

    End Function

#End Region

#Region "内部使用"
    ''' <summary>
    ''' Only a blank date is rejected here; the text is converted with CDate later in LPblnCreateDS
    ''' and LPstrMakeSQL. The previous error mark is cleared first, so a corrected field no longer
    ''' shows it.
    ''' </summary>
    Private Function LPblnDataCheck() As Boolean
        Dim submitList As New Collection

        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNouhin)

        If Trim(cboNouhin.Text) = String.Empty Then
            ' The message is stored in Tag before the control is handed to SetCtlError with the
            ' list.
            cboNouhin.Tag = ("納品日を指定して下さい")
            submitList.Add(cboNouhin)
        End If

        ITZ99Z.p_ITZ09C.SetCtlError(submitList)
        If submitList.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' The result goes into the strSQL field. The argument is the quoted store list from
    ''' LPblnCreateDS, and it is placed inside the IN clause.
    ''' </summary>
    Private Function LPstrMakeSQL(ByVal strSQL1 As String) As Object
        strSQL = "select "
        strSQL += " ITTDNH.DNH_TNH_DT, " & vbCrLf
        strSQL += " ITTDNH.DNH_MSE_CD, " & vbCrLf
        strSQL += " ITTDNM.DNM_SHO_CD, " & vbCrLf
        ' Both sums are per delivery date, store and product; LPblnCreateDS writes SUM_HTN_SU into
        ' the grid.
        strSQL += " SUM(ITTDNM.DNM_SU) as SUM_SU , " & vbCrLf
        strSQL += " SUM(ITTDNM.DNM_HTN_SU)  as SUM_HTN_SU " & vbCrLf
        strSQL += " from ITTDNH left join ITTDNM " & vbCrLf
        strSQL += " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL += " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        ' Apostrophes in the chain and vendor codes are doubled so they stay inside the SQL
        ' literals.
        strSQL += " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL += " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Compared as an unquoted yyyyMMdd number, the same stored form that LPblnSetcboDate
        ' slices into yyyy/MM/dd.
        strSQL += " AND ITTDNH.DNH_TNH_DT = " & Format(CDate(cboNouhin.Text), "yyyyMMdd") & vbCrLf
        strSQL += "and ITTDNH.DNH_MSE_CD in (" & strSQL1 & ")"
        strSQL += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQL += "" '倉庫・搬入日。計上・取消部分
        strSQL += " group by ITTDNH.DNH_TNH_DT,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_SHO_CD " & vbCrLf
        ' The reader loop in LPblnCreateDS relies on this order for its store-change check.
        strSQL += " order by ITTDNH.DNH_MSE_CD,ITTDNM.DNM_SHO_CD " & vbCrLf


    End Function

    ''' <summary>
    ''' Fills cboNouhin with the distinct delivery dates of non-deleted rows for the current chain
    ''' and vendor, newest first.
    ''' </summary>
    Private Sub LPblnSetcboDate()
        '機能：納品日リストに内容をセットする

        'SQL文の設定
        Dim strSQL As String = ""
        ' Slices the 8-character yyyyMMdd value into yyyy/MM/dd, so CDate can read the combo text
        ' later.
        strSQL += " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strSQL += " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strSQL += " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
        strSQL += " FROM ITTDNH " & vbCrLf
        strSQL += " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL += " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        strSQL += " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        strSQL += " ORDER BY Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
        strSQL += " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
        strSQL += " Mid(ITTDNH.DNH_TNH_DT,7,2) DESC"

        'リストボックスに表示
        Dim objArray() As Object
        ITZ99Z.p_ITZ09G.GetCboString(objArray, 0, strSQL, True)
        ' When no dates come back, the existing items are kept rather than cleared.
        If objArray.GetLength(0) <> 0 Then
            cboNouhin.Items.Clear()
            cboNouhin.Items.AddRange(CType(objArray.Clone, Object()))
        End If

    End Sub

    '文字数字への再変換
    Public Function AZ2number(ByVal strA As String) As Integer

        ' Maps 'A' to 'N' onto 1 to 14 and anything else onto 0. It is the inverse of number2AZ
        ' and places product rows by their Key3 letter.
        Select Case CStr(strA)
            Case "A"
                AZ2number = 1
            Case "B"
                AZ2number = 2
            Case "C"
                AZ2number = 3
            Case "D"
                AZ2number = 4
            Case "E"
                AZ2number = 5
            Case "F"
                AZ2number = 6
            Case "G"
                AZ2number = 7
            Case "H"
                AZ2number = 8
            Case "I"
                AZ2number = 9
            Case "J"
                AZ2number = 10
            Case "K"
                AZ2number = 11
            Case "L"
                AZ2number = 12
            Case "M"
                AZ2number = 13
            Case "N"
                AZ2number = 14
            Case Else
                AZ2number = 0

        End Select

    End Function

    '文字数字への再変換
    Public Function number2AZ(ByVal intA As Integer) As String

        ' Maps 1 to 14 onto 'A' to 'N' and anything else onto an empty string. The letter forms
        ' column names, such as RA050_SHO_NM_C for 3.
        Select Case intA
            Case Is = 1
                number2AZ = "A"
            Case Is = 2
                number2AZ = "B"
            Case Is = 3
                number2AZ = "C"
            Case Is = 4
                number2AZ = "D"
            Case Is = 5
                number2AZ = "E"
            Case Is = 6
                number2AZ = "F"
            Case Is = 7
                number2AZ = "G"
            Case Is = 8
                number2AZ = "H"
            Case Is = 9
                number2AZ = "I"
            Case Is = 10
                number2AZ = "J"
            Case Is = 11
                number2AZ = "K"
            Case Is = 12
                number2AZ = "L"
            Case Is = 13
                number2AZ = "M"
            Case Is = 14
                number2AZ = "N"
            Case Else
                number2AZ = ""
        End Select

    End Function

#End Region

End Class
