' Builds a form that lists delivery detail rows for one chain and vendor code, filtered by a
' delivery date and a product chosen from two combo boxes. On load it registers the detail-group
' controls by name, applies layout settings from a module configuration table, fills the date
' combo and writes a start entry to the operation history. The chosen date drives the product
' combo query, and both combos become filters in LPblnReadDB. LPblnReadDB loads joined header and
' detail rows into dsDen and makes two copies of them. LPsubMakeMap then splits one copy into
' pages of up to six rows per product. All three queries read the chain and vendor codes from the
' shared ITZ99Z fields, and the blnChange flag decides whether closing asks for confirmation.
Imports ITZP
Imports ITBP
Imports ITYP

Partial Public Class ClsITA023
    Inherits System.Windows.Forms.Form

#Region " 定数定義 "

    '----- START 2004.05.17 CHANGE ------------------------------------------------------------------------------------------
    Private Const c_STRMODCONF As String = "ClsITA023"
    '----- END   2004.05.17 CHANGE ------------------------------------------------------------------------------------------

#End Region

#Region " Windows フォーム デザイナで生成されたコード "

#End Region

#Region " メンバー変数定義 "

    '----- START 2003.02.27 CHANGE ------------------------------------------------------------------------------------------

    '----- END   2003.02.27 CHANGE ------------------------------------------------------------------------------------------

#End Region

    Private Sub LPsubSetDebugInfo()
        ' Writes fixed codes into the shared ITZ99Z fields. The WHERE clauses of the queries below
        ' read p_strChainCD and p_strVenderCD, so these values decide which rows appear; the chain
        ' ID is also set on the configuration helper.
        ITZ99Z.p_strChainCD = "53854455"
        ITZ99Z.p_strVenderCD = "111111"
        ITZ99Z.p_ITZ09E.p_strChainID = "53854455"
    End Sub

#Region " サブルーチン処理 "

#Region " オーバーライド "

    '----------------------------------------------------------------------------------------------------------------------------
    ' 機能：フォームオープン時処理
    '----------------------------------------------------------------------------------------------------------------------------
    ' 引数：e       : EventArgs
    '----------------------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The base call raises the Load event first, so any Load handlers run before the controls
        ' are configured below.
        MyBase.OnLoad(e)

        Dim ctlControl As Control

        ' --- 明細グループ内のすべてのコントロールをコレクションに登録する
        For Each ctlControl In grpDetail.Controls
            ' Each control is keyed by its Name so the SetDetailProp calls below can find the row
            ' controls by name. A duplicate name would make Collection.Add throw.
            clcDetail.Add(ctlControl, ctlControl.Name)
        Next

        With ITZ99Z.p_ITZ09E
            ' When GetConfFile returns False, none of the steps below run: no properties are set,
            ' the date combo stays empty and no start entry is written, yet the form still opens.
            If .GetConfFile("ITAP", c_STRMODCONF, c_STRMODCONF) Then

                ' --- フォームのプロパティを設定
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF))

                ' --- 各コントロールのプロパティを設定
                .SetCtlProp(Me.Name, Me.grpCriteria, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.grpAssist, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.grpDetail, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblShohin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblRows, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoSum, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblGenkinSum, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblBaikinSum, .p_dsModConf.Tables(c_STRMODCONF))
                ' Header controls such as the combos and the sum fields use ITA099.SetHeaderProp
                ' instead of the helper's SetCtlProp.
                ITA099.SetHeaderProp(Me.Name, Me.cboShohin, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numRows, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numSuryoSum, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numSuryoSumAF, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numGenkinSum, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numGenkinSumAF, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numBaikinSum, .p_dsModConf.Tables(c_STRMODCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numBaikinSumAF, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblShoNM, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblKKK, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSubTotal, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseCD1, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseNM1, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoBF1, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoAF1, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseCD2, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseNM2, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoBF2, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoAF2, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseCD3, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseNM3, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoBF3, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoAF3, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseCD4, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseNM4, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoBF4, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoAF4, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseCD5, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseNM5, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoBF5, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoAF5, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseCD6, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblMiseNM6, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoBF6, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Me.Name, Me.lblSuryoAF6, .p_dsModConf.Tables(c_STRMODCONF))

                '各行のコントロールのプロパティを設定
                ITA099.SetDetailProp(Me.Name, "txtShoNM", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                ' Every detail column is passed the same collection and the same pair of trailing
                ' arguments, 1 and 4.
                ITA099.SetDetailProp(Me.Name, "txtKKK", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                ITA099.SetDetailProp(Me.Name, "numSubTotal", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                ' The unqualified SetDetailProp, not ITA099's, handles the shop, quantity, count
                ' and price columns.
                SetDetailProp(Me.Name, "txtMiseCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                SetDetailProp(Me.Name, "txtMiseNM", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                SetDetailProp(Me.Name, "numSuryoBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                SetDetailProp(Me.Name, "numSuryoAF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                SetDetailProp(Me.Name, "numIrisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                SetDetailProp(Me.Name, "numTanisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                SetDetailProp(Me.Name, "numGenkin", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                SetDetailProp(Me.Name, "numBaikin", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                SetDetailProp(Me.Name, "numGenTan", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)
                SetDetailProp(Me.Name, "numBaiTan", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 4)

                ' --- 画面初期化
                LPsubChangeMode(0, 0)

                ' Runs after LPsubChangeMode has reset the screen. It queries the distinct
                ' delivery dates and selects the first one, if there is any.
                LPsubSetcboNouhin()

                Me.Refresh()

                With ITZ99Z.p_ITZ09F
                    ' The start entry uses the form name plus "開始"; OnClosed writes the matching
                    ' entry with "終了".
                    .WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, _
                                    ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
                End With
            End If
        End With

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    ' 機能：フォームクロージング時処理（破棄）
    '----------------------------------------------------------------------------------------------------------------------------
    ' 引数：e       : EventArgs
    '----------------------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base call runs first, so Closing handlers see e.Cancel before the prompt below can
        ' set it.
        MyBase.OnClosing(e)

        Dim intAns As Integer

        ' blnChange is not set in this part of the class. While it is False, the form closes
        ' without asking.
        If blnChange = True Then

            ' The title is the caption text before the first "(". For example, "Name(Sub)" gives
            ' "Name", and a caption with no "(" is used whole. Only Cancel keeps the form open; OK
            ' lets it close, and the unsaved changes are dropped.
            intAns = CInt(MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, _
                                 Me.Text.Split("("c)(0)))
            Select Case intAns
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select

        End If
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    ' 機能：フォームクロージング時処理
    '----------------------------------------------------------------------------------------------------------------------------
    ' 引数：e       : EventArgs
    ' 戻値：なし
    '----------------------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' The temporary configuration data is dropped even if GetConfFile failed during load. The
        ' second argument here is "ITA02", not the form's constant.
        MyBase.OnClosed(e)

        'テンポラリデータが残っている場合は削除
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA02", c_STRMODCONF)

        ' Writes the end entry with the same arguments as the start entry in OnLoad.
        With ITZ99Z.p_ITZ09F
            .WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, _
                            ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), _
                            ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
        End With

    End Sub

#End Region

    '----------------------------------------------------------------------------------------------------------------------------
    ' 機能：納品日コンボボックス設定処理
    '----------------------------------------------------------------------------------------------------------------------------
    ' 引数：なし
    ' 戻値：なし
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub LPsubSetcboNouhin()

        '----- START 2003.05.02 CHANGE ------------------------------------------------------------------------------------------
        Dim strSQL As String

        ' --- 納品日
        strSQL = "SELECT DISTINCT MID([DNH_TNH_DT],1,4) & '/' & MID([DNH_TNH_DT],5,2) & '/' & MID([DNH_TNH_DT],7,2)" & ControlChars.CrLf
        ' The SELECT above turns the eight-character DNH_TNH_DT value into a display form with
        ' slashes, so ABCDEFGH becomes ABCD/EF/GH. LPsubSetcboShohin and LPblnReadDB later strip
        ' those slashes back out.
        strSQL = strSQL & "FROM  ITTDNH LEFT JOIN ITTDNM" & ControlChars.CrLf
        strSQL = strSQL & "ON    ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_DEN_NO  = ITTDNM.DNM_DEN_NO" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_NOU_DT  = ITTDNM.DNM_NOU_DT" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_TRI_CD  = ITTDNM.DNM_TRI_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_MSE_CD  = ITTDNM.DNM_MSE_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_GRP_CD  = ITTDNM.DNM_GRP_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_BST_CD  = ITTDNM.DNM_BST_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_SYA_CD  = ITTDNM.DNM_SYA_CD" & ControlChars.CrLf
        ' This WHERE block, with the chain and vendor codes, a set DNH_RCV_DT, an empty DNH_SHS_DT
        ' and DNH_DEL_F = 0, is repeated in the product query and in LPblnReadDB. The three lists
        ' stay consistent only if all three copies change together.
        strSQL = strSQL & "WHERE ITTDNH.DNH_SYA_CD  = '" & ITZ99Z.p_strChainCD & "'" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_RCV_DT  IS NOT NULL" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_SHS_DT  IS NULL" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_DEL_F   = 0" & ControlChars.CrLf
        '----- END   2003.05.02 CHANGE ------------------------------------------------------------------------------------------

        Dim strArrayData() As Object

        With ITZ99Z.p_ITZ09G
            ' GetCboString fills strArrayData from the query result.
            .GetCboString(strArrayData, 0, strSQL, True)
            ' If the array is empty, the combo keeps whatever items it already had.
            If strArrayData.GetLength(0) <> 0 Then
                cboNouhin.Items.Clear()
                cboNouhin.Items.AddRange(CType(strArrayData.Clone, Object()))
                ' The first array element is removed after copying, so it is not offered as a
                ' date.
                cboNouhin.Items.RemoveAt(0)
                If cboNouhin.Items.Count <> 0 Then cboNouhin.SelectedIndex = 0
            End If
        End With

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    ' 機能：商品コンボボックス設定処理
    '----------------------------------------------------------------------------------------------------------------------------
    ' 引数：なし
    ' 戻値：なし
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub LPsubSetcboShohin()

        ' With no date chosen, the product list is emptied and no query runs.
        If cboNouhin.Text.Trim = String.Empty Then
            cboShohin.Items.Clear()
            Exit Sub
        End If

        '----- START 2003.05.02 CHANGE ------------------------------------------------------------------------------------------
        Dim strSQL As String

        ' Holds the product-code column name that both the SELECT and, in LPblnReadDB, the WHERE
        ' clause use.
        Const ITTDNM_DNM_SHO_CD As String = "DNM_SHO_CD"

        strSQL = "SELECT DISTINCT ITTDNM." & ITTDNM_DNM_SHO_CD & ControlChars.CrLf
        strSQL = strSQL & "FROM  ITTDNH LEFT JOIN ITTDNM" & ControlChars.CrLf
        strSQL = strSQL & "ON    ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_DEN_NO  = ITTDNM.DNM_DEN_NO" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_NOU_DT  = ITTDNM.DNM_NOU_DT" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_TRI_CD  = ITTDNM.DNM_TRI_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_MSE_CD  = ITTDNM.DNM_MSE_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_GRP_CD  = ITTDNM.DNM_GRP_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_BST_CD  = ITTDNM.DNM_BST_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_SYA_CD  = ITTDNM.DNM_SYA_CD" & ControlChars.CrLf
        strSQL = strSQL & "WHERE ITTDNH.DNH_SYA_CD  = '" & ITZ99Z.p_strChainCD & "'" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_RCV_DT  IS NOT NULL" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_SHS_DT  IS NULL" & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDNH.DNH_DEL_F   = 0" & ControlChars.CrLf
        ' The slashes are removed, so ABCD/EF/GH goes back to ABCDEFGH. It is placed in the SQL
        ' without quotes, so DNH_TNH_DT is compared with a numeric literal.
        strSQL = strSQL & "AND   ITTDNH.DNH_TNH_DT  = " & cboNouhin.Text.Replace("/", "")
        '----- START 2003.05.02 CHANGE ------------------------------------------------------------------------------------------

        Dim strArrayData() As Object

        With ITZ99Z.p_ITZ09G
            .GetCboString(strArrayData, 0, strSQL, True)
            ' Same handling as the date combo: the combo is replaced only when rows came back, the
            ' first element is dropped and the first remaining product is selected.
            If strArrayData.GetLength(0) <> 0 Then
                cboShohin.Items.Clear()
                cboShohin.Items.AddRange(CType(strArrayData.Clone, Object()))
                cboShohin.Items.RemoveAt(0)
                If cboShohin.Items.Count <> 0 Then cboShohin.SelectedIndex = 0
            End If
        End With

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    ' 機能：データ検索処理
    '----------------------------------------------------------------------------------------------------------------------------
    ' 引数：なし
    ' 戻値：なし
    '----------------------------------------------------------------------------------------------------------------------------
    Private Function LPblnReadDB() As Boolean

        ' --- ＤＢデータの参照(発注ファイル)

        ' --- テーブルクリア
        Try
            ' The clears sit in an empty Try so that an exception from any of them, such as a
            ' table not yet created on the first call, does not stop the reload.
            drcDen.Clear()
            drcDenTemp.Clear()
            dtDen.Clear()
            dtDenTemp.Clear()
            dsDen.Clear()
        Catch

        End Try

        '----- START 2003.05.02 CHANGE ------------------------------------------------------------------------------------------
        Dim strSQL As String

        ' Selects three header columns plus all detail columns. Because of the LEFT JOIN, a header
        ' with no matching detail row still appears, with its ITTDNM columns null, unless the
        ' product filter below removes it.
        strSQL = "SELECT ITTDNH.DNH_MSE_NM" & ControlChars.CrLf
        strSQL = strSQL & "     , ITTDNH.DNH_SHK_DT" & ControlChars.CrLf
        strSQL = strSQL & "     , ITTDNH.DNH_TNH_DT" & ControlChars.CrLf
        strSQL = strSQL & "     , ITTDNM.*" & ControlChars.CrLf
        strSQL = strSQL & "FROM   ITTDNH LEFT JOIN ITTDNM" & ControlChars.CrLf
        strSQL = strSQL & "ON     ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_DEN_NO  = ITTDNM.DNM_DEN_NO" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_NOU_DT  = ITTDNM.DNM_NOU_DT" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_TRI_CD  = ITTDNM.DNM_TRI_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_MSE_CD  = ITTDNM.DNM_MSE_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_GRP_CD  = ITTDNM.DNM_GRP_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_BST_CD  = ITTDNM.DNM_BST_CD" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_SYA_CD  = ITTDNM.DNM_SYA_CD" & ControlChars.CrLf
        strSQL = strSQL & "WHERE  ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_RCV_DT IS NOT NULL" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_SHS_DT IS NULL" & ControlChars.CrLf
        strSQL = strSQL & "AND    ITTDNH.DNH_DEL_F = 0" & ControlChars.CrLf
        If cboNouhin.Text.Trim <> String.Empty Then
            ' The date is rebuilt from its three slash-separated parts. Text with fewer than two
            ' slashes would make the Split index throw.
            strSQL = strSQL & "AND   ITTDNH.DNH_TNH_DT = " & cboNouhin.Text.Split("/"c)(0) & cboNouhin.Text.Split("/"c)(1) & cboNouhin.Text.Split("/"c)(2) & ControlChars.CrLf
        End If

        Const ITTDNM_DNM_SHO_CD As String = "DNM_SHO_CD"

        ' The product code is the text before the first ":", with single quotes doubled. For
        ' example, "123:Name" becomes the filter DNM_SHO_CD = '123'.
        If cboShohin.Text.Trim <> String.Empty Then
            strSQL = strSQL & "AND   ITTDNM." _
                            & ITTDNM_DNM_SHO_CD & " = '" & cboShohin.Text.Split(":"c)(0).Replace("'", "''") & "'" & ControlChars.CrLf
        End If
        ' Sorting by DNM_SHO_KKK and then DNM_SHO_NM keeps each product's rows next to each other,
        ' which LPsubMakeMap relies on when it groups consecutive rows.
        strSQL = strSQL & "ORDER BY ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_MSE_CD,ITTDNM.DNM_DEN_NO,ITTDNM.DNM_GYO_NO" & ControlChars.CrLf
        '----- END   2003.05.02 CHANGE ------------------------------------------------------------------------------------------


        With ITZ99Z.p_ITZ09D
            ' OpenDataSet fills dsDen under the table name "DEN", which the copies below read.
            .OpenDataSet(dsDen, "DEN", strSQL)
        End With


        ' Two separate copies are made. LPsubMakeMap walks dtDenTemp through drcDenTemp, and dtDen
        ' stays a separate set of rows.
        dtDen = dsDen.Tables("DEN").Copy
        dtDenTemp = dsDen.Tables("DEN").Copy

        drcDen = dtDen.Rows
        drcDenTemp = dtDenTemp.Rows

        '----- START 2003.05.02 CHANGE ------------------------------------------------------------------------------------------
        If drcDen.Count = 0 Then
            ' Message 10 is shown with the form caption when nothing matched. False tells the
            ' caller there are no rows to display.
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, , Me.Text)
            Return False
        Else
            Return True
        End If
        '----- START 2003.05.02 CHANGE ------------------------------------------------------------------------------------------

    End Function

    '----------------------------------------------------------------------------------------------------------------------------
    ' 機能：単品集計の片方（部門コードのみかナシ）とその他の集計を別々にマップする
    '----------------------------------------------------------------------------------------------------------------------------
    ' 引数：なし(Instr)
    ' 戻値：なし(Outstr)
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub LPsubMakeMap()

        ' --- オブジェクトの破棄
        lstMap = Nothing

        ' Each lstMap entry is a SortedList for one page, with "Hinban", "Comment" and the slots
        ' "1" to "6", each slot holding one DataRow or Nothing.
        Dim drcTemp As DataRow

        ' --- 品番保存用
        Dim strHinban As String
        Dim strComment As String
        Dim intCount As Integer

        ' --- マップ数
        Dim intAryCount As Integer = -1
        ' A new page starts when DNM_SHO_KKK or DNM_SHO_NM differs from the previous row, when six
        ' rows are already placed, or on the first row. The intAryCount < 0 test is needed because
        ' VB treats the initial Nothing strings as equal to "", so a first row with empty values
        ' would not start a page otherwise. If drcDenTemp is empty, lstMap stays Nothing.
        For Each drcTemp In drcDenTemp
            If strHinban <> drcTemp("DNM_SHO_KKK").ToString _
            Or strComment <> drcTemp("DNM_SHO_NM").ToString _
            Or intCount >= 6 Or intAryCount < 0 Then

                ' intAryCount is the index of the page being filled, and ReDim Preserve grows
                ' lstMap by one page while keeping the earlier ones.
                intAryCount = intAryCount + 1

                ' --- リストの追加
                ReDim Preserve lstMap(intAryCount)

                ' --- リストの生成
                lstMap(intAryCount) = New SortedList

                ' An overflow page for the same product gets blank labels, so the product is
                ' labelled only on its first page. For example, eight rows of one product give
                ' page 0 with slots 1 to 6 and both labels, then page 1 with slots 1 and 2, blank
                ' labels, and Nothing in slots 3 to 6.
                If intCount >= 6 AndAlso strHinban = drcTemp("DNM_SHO_KKK").ToString _
                AndAlso strComment = drcTemp("DNM_SHO_NM").ToString Then
                    lstMap(intAryCount).Add("Hinban", "")
                    lstMap(intAryCount).Add("Comment", "")
                Else
                    ' Stores the new product's key values so the following rows can be compared
                    ' with them.
                    strHinban = drcTemp("DNM_SHO_KKK").ToString
                    strComment = drcTemp("DNM_SHO_NM").ToString
                    lstMap(intAryCount).Add("Hinban", strHinban)
                    lstMap(intAryCount).Add("Comment", strComment)
                End If

                ' All six slots are created as Nothing up front, so a short page still has keys
                ' "1" to "6" and its unused slots read as Nothing.
                lstMap(intAryCount).Add("1", Nothing)
                lstMap(intAryCount).Add("2", Nothing)
                lstMap(intAryCount).Add("3", Nothing)
                lstMap(intAryCount).Add("4", Nothing)
                lstMap(intAryCount).Add("5", Nothing)
                lstMap(intAryCount).Add("6", Nothing)

                ' Resetting intCount to 0 makes the increment below put this page's first row into
                ' slot "1".
                intCount = 0
            End If

            intCount = intCount + 1
            ' Assigning through Item replaces the Nothing that was placed under that existing key.
            ' intCount never goes above 6 here, because a seventh row always starts a new page
            ' first.
            lstMap(intAryCount).Item(intCount.ToString) = drcTemp

        Next

    End Sub


#End Region


End Class
