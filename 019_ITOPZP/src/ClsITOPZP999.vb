''' <summary>
''' A Windows form that puts two module objects, passed to its constructor, side by side and shows
''' what each holds. Buttons 1 to 3 show each module's chain code and name and database path, and
''' fill a combo box through that module's GetCboString from ITMTRI or ITMTRI2. Buttons 5 to 7 look
''' up the CONIP row in each module's sysconf dataset. Buttons 8 and 9 clear the shown values, and
''' Button4 writes an operation history entry through the ITZ module. Every handler except the
''' clearing ones reads the fields, so the form must be built with the two-argument constructor.
''' </summary>
Public Class ClsITOPZP999
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the two-argument constructor sets this field. Buttons 1, 3, 4, 5 and 7 read it.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z ' ITZP用モジュール
    ''' <summary>
    ''' Only the two-argument constructor sets this field. Buttons 2, 3, 5 and 6 read it.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z ' ITOP用モジュール

    Public Sub New()
        '
        InitializeComponent()
        '
    End Sub

    ''' <summary>
    ''' Both fields are set before InitializeComponent. The default constructor leaves them Nothing.
    ''' </summary>
    Public Sub New(ByRef paraITZ99 As ITZP.ClsITZ99Z, ByRef paraITO99 As ITOP.ClsITO99Z)
        '
        ITZ99Z = paraITZ99  ' 実体はITZPを渡す（★★比較★★）
        ITO99Z = paraITO99  ' 実体はITOPを渡す（★★更新★★）
        '
        InitializeComponent()
        '
    End Sub

    '
    ' 内容：メインボタンクリック処理
    '
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '
        txtZ1.Text = ITZ99Z.p_strChainCD & ":" & ITZ99Z.p_strChainNM
        ' AddRange expects an object array, so the value GetCboString leaves in avi must be one.
        Dim avi As Object
        Dim strGetData As String
        '
        strGetData = "SELECT TRI_TRI_CD,TRI_TRI_NM FROM ITMTRI " _
                & "WHERE TRI_SYA_CD ='8080'"
        '  副コード、品名取得
        Call ITZ99Z.p_ITZ09G.GetCboString(avi, 1, strGetData, True)
        '
        Me.cmbZ.Items.Clear()
        ' The combo box is cleared first, so repeated clicks replace its items rather than adding
        ' to them.
        Me.cmbZ.Items.AddRange(avi)
        Me.cmbZ.Refresh()
        '
        TxtZ3.Text = ITZ99Z.p_strDBPath
        '
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '
        TxtO1.Text = ITO99Z.p_strChainCD & ":" & ITO99Z.p_strChainNM
        Dim avi As Object
        Dim strGetData As String
        '
        strGetData = "SELECT TRI_TRI_CD,TRI_TRI_NM FROM ITMTRI2 " _
                & "WHERE TRI_SYA_CD ='8080'"
        '  副コード、品名取得
        Call ITO99Z.p_ITZ09G.GetCboString(avi, 1, strGetData, True)
        '
        Me.cmbO.Items.Clear()
        ' The list is replaced with the rows from ITMTRI2 read through the ITO module.
        Me.cmbO.Items.AddRange(avi)
        Me.cmbO.Refresh()
        '
        TxtO3.Text = ITO99Z.p_strDBPath


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        '
        txtZ1.Text = ITZ99Z.p_strChainCD & ":" & ITZ99Z.p_strChainNM
        Dim avi As Object
        Dim strGetData As String
        '
        strGetData = "SELECT TRI_TRI_CD,TRI_TRI_NM FROM ITMTRI " _
                & "WHERE TRI_SYA_CD ='8080'"
        '  副コード、品名取得
        Call ITZ99Z.p_ITZ09G.GetCboString(avi, 1, strGetData, True)
        '
        Me.cmbZ.Items.Clear()
        Me.cmbZ.Items.AddRange(avi)
        Me.cmbZ.Refresh()
        '
        TxtO1.Text = ITO99Z.p_strChainCD & ":" & ITO99Z.p_strChainNM
        ' avi and strGetData are reused from the first half. This query differs only in its table
        ' name.
        strGetData = "SELECT TRI_TRI_CD,TRI_TRI_NM FROM ITMTRI2 " _
                & "WHERE TRI_SYA_CD ='8080'"
        '  副コード、品名取得
        Call ITO99Z.p_ITZ09G.GetCboString(avi, 1, strGetData, True)
        '
        Me.cmbO.Items.Clear()
        ' avi now holds the ITO result, which replaces the first fill.
        Me.cmbO.Items.AddRange(avi)
        Me.cmbO.Refresh()
        '
        TxtZ3.Text = ITZ99Z.p_strDBPath
        ' Both database paths are shown after both combo boxes are filled.
        TxtO3.Text = ITO99Z.p_strDBPath


    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        '
        txtZ1.Text = ""
        ' This resets everything Buttons 1 to 3 fill. The IP boxes are left alone and Button9
        ' clears them.
        TxtO1.Text = ""
        cmbO.Items.Clear()
        cmbO.Refresh()
        cmbZ.Items.Clear()
        cmbZ.Refresh()
        TxtZ3.Text = ""
        TxtO3.Text = ""


    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' Clears only the IP fields that Buttons 5 to 7 fill.
        TxtZ2.Text = ""
        TxtO2.Text = ""
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        '
        Dim Ristr As String
        Dim dr As DataRow()

        'IP 取得
        Ristr = "KUBUN='CONIP'"    ' = ITZP09E.sysconfのIP

        ' DataTable.Select returns every row matching the filter. An empty array means no CONIP
        ' row, and when several match, the first is used.
        dr = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(Ristr)
        If dr.Length > 0 Then
            TxtZ2.Text = dr(0).Item("VALUE")
        Else
            ' With no matching row, a fixed message is shown instead of an IP.
            TxtZ2.Text = "取得できてない"
        End If


    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        '
        Dim strWhere As String      ' Whereヘッド部
        Dim dr As DataRow() = Nothing ' データロウ検索に使用

        strWhere = "KUBUN='CONIP'"    ' = ITZP09E.sysconfのIP

        ' This is the same lookup, run against the ITO module's sysconf dataset.
        dr = ITO99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strWhere)
        If dr.Length > 0 Then
            TxtO2.Text = dr(0).Item("VALUE")
        Else
            TxtO2.Text = "取得できてない"
        End If


    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        '
        Dim strWhere As String      ' Whereヘッド部
        Dim dr As DataRow() = Nothing ' データロウ検索に使用

        strWhere = "KUBUN='CONIP'"    ' = ITZP09E.sysconfのIP

        ' Button5 runs the Button7 lookup and then the Button6 lookup.
        dr = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strWhere)
        If dr.Length > 0 Then
            TxtZ2.Text = dr(0).Item("VALUE")
        Else
            TxtZ2.Text = "取得できてない"
        End If

        strWhere = "KUBUN='CONIP'"    ' = ITZP09E.sysconfのIP

        ' The filter is unchanged, and only the dataset now comes from the ITO module.
        dr = ITO99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strWhere)
        If dr.Length > 0 Then
            TxtO2.Text = dr(0).Item("VALUE")
        Else
            TxtO2.Text = "取得できてない"
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        '
        ITZ99Z.p_ITZ09F.WriteOPHistory(1, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, "オプション１", "オプション機能開始")
        ITZ99Z.p_ITZ09F.WriteOPHistory(1, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, "オプション１", "オプション機能開始")
        '
    End Sub

End Class
