' Loads one slip by slip number, delivery date and store, and resets the entry form before that.
' LPsubInitForm clears the inputs and makes detail rows 2 to 6 match row 1's visibility.
' LPblnCheckDenNo checks the date, then calls LPblnReadDB, then calls LPsubDisplay(True) with
' events switched off. LPblnReadDB fills the shared dataset dsDenpyo and the table and
' row-collection fields, each working copy paired with a Temp twin, for the display code to read.
' Almost every step branches on ITZ99Z.p_intChainMod.
Partial Public Class ClsITA022
    Inherits System.Windows.Forms.Form

    '-- 共通クラス

    '-- コントロールコレクション

#Region "処理"

    ''' <summary>
    '''  画面初期化
    ''' </summary>
    Private Sub LPsubInitForm()
        ' One loop variable is reused by all six control scans below.
        Dim ctlBase As System.Windows.Forms.Control

        cboDen.Text = ""
        cboMse.Items.Clear()
        cboMse.Text = ""

        ctlPictureBox.Visible = False

        Dim i As Integer
        ' The detail area has six rows; for each field, rows 2 to 6 copy the Visible state of the
        ' same field in row 1, so row 1 decides the column layout.
        For i = 2 To 6
            DirectCast(clcDetail("txtShoCD" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtShoCD1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtFreeA" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtFreeA1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtFreeB" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtFreeB1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtFreeC" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtFreeC1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("numIrisu" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numIrisu1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("txtTani" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtTani1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtLine" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtLine1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("numTanisu" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numTanisu1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numSuryo" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numSuryo1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numSuryoBF" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numSuryoBF1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numFreeD" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numFreeD1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numFreeE" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numFreeE1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numGentan" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numGentan1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numBaitan" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numBaitan1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numGenkin" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numGenkin1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numBaikin" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numBaikin1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("cboReason" & i.ToString), System.Windows.Forms.ComboBox).Visible = DirectCast(clcDetail("cboReason1"), System.Windows.Forms.ComboBox).Visible

            ' numFreeF and numFreeG are mirrored only in chain modes 2, 8 and 9, and mode 6
            ' mirrors only numFreeF. Mode 7 and all other modes leave both as they were.
            Select Case ITZ99Z.p_intChainMod

                Case 2, 8, 9
                    DirectCast(clcDetail("numFreeF" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numFreeF1"), ITYP.ClsITY012).Visible
                    DirectCast(clcDetail("numFreeG" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numFreeG1"), ITYP.ClsITY012).Visible

                Case 6
                    DirectCast(clcDetail("numFreeF" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numFreeF1"), ITYP.ClsITY012).Visible

                Case 7

            End Select
        Next

        ' The match uses GetType Is, an exact type match, so subclasses are skipped. The new
        ' instance exists only to supply the Type. Only direct children of grpHeader and grpDetail
        ' are scanned, not controls inside nested containers.
        Dim ctlType As New ITYP.ClsITY011
        For Each ctlBase In grpHeader.Controls
            If ctlBase.GetType Is ctlType.GetType Then
                CType(ctlBase, ITYP.ClsITY011).Text = String.Empty
            End If
        Next
        For Each ctlBase In grpDetail.Controls
            If ctlBase.GetType Is ctlType.GetType Then
                CType(ctlBase, ITYP.ClsITY011).Text = String.Empty
            End If
        Next

        Dim ctlType2 As New ITYP.ClsITY012
        For Each ctlBase In grpHeader.Controls
            If ctlBase.GetType Is ctlType2.GetType Then
                ' Numeric boxes are reset through ValueText to 0 rather than being blanked.
                CType(ctlBase, ITYP.ClsITY012).ValueText = 0
            End If
        Next
        For Each ctlBase In grpDetail.Controls
            If ctlBase.GetType Is ctlType2.GetType Then
                CType(ctlBase, ITYP.ClsITY012).ValueText = 0
            End If
        Next

        Dim ctlType3 As New System.Windows.Forms.ComboBox
        For Each ctlBase In grpHeader.Controls
            If ctlBase.GetType Is ctlType3.GetType Then
                ' SelectedIndex -1 leaves each combo box with no item selected.
                CType(ctlBase, System.Windows.Forms.ComboBox).SelectedIndex = -1
            End If
        Next
        For Each ctlBase In grpDetail.Controls
            If ctlBase.GetType Is ctlType3.GetType Then
                CType(ctlBase, System.Windows.Forms.ComboBox).SelectedIndex = -1
            End If
        Next

        '-- VScrollBar設定
        ctlVScrollBar.Maximum = 6
        ' With Maximum and LargeChange both 6, user scrolling reaches at most 6 − 6 + 1 = 1.
        ' Starting at Value 1 therefore puts the bar at its far end.
        ctlVScrollBar.LargeChange = 6
        ctlVScrollBar.Value = 1

        Select Case ITZ99Z.p_intChainMod

            ' Mode 2 hides lblCoopnet. Mode 7 makes quantity and reason editable on all six rows.
            Case 2
                lblCoopnet.Visible = False

            Case 7
                For i = 1 To 6
                    DirectCast(clcDetail("numSuryo" & i.ToString), ITYP.ClsITY012).ReadOnly = False
                    DirectCast(clcDetail("cboReason" & i.ToString), System.Windows.Forms.ComboBox).Enabled = True
                Next

        End Select

    End Sub

    ''' <summary>
    '''  伝票キー検査
    ''' </summary>
    ''' <returns>True:正常 False:エラー</returns>
    Private Function LPblnCheckDenNo() As Boolean

        '-- 納品日チェック
        If Not IsDate(cboNouhin.Text) Then
            ' The date is validated first because CDate below would throw on text that is not a
            ' date.
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, vbNullString, MyBase.Text)
            Return False
        End If

        '-- 伝票キー読込
        Dim strDenNo As String
        Dim strNouhin As String

        strDenNo = cboDen.Text
        ' The delivery date becomes an eight-digit yyyyMMdd string, which LPblnReadDB puts
        ' unquoted into the SQL as a number.
        strNouhin = Format(CDate(cboNouhin.Text), "yyyyMMdd")

        '-- 読込
        If Not LPblnReadDB(strDenNo, strNouhin) Then
            Return False
        End If

        ' Event handlers are detached while LPsubDisplay(True) fills the controls and are
        ' reattached afterwards. They are reattached only when the read succeeded.
        LPsubSetEvent(False)
        LPsubDisplay(True)
        LPsubSetEvent(True)

        Return True
    End Function

#End Region

#Region "共通クラスDBアクセス処理"

    ''' <summary>
    '''  データベースの読み込みを行う処理
    ''' </summary>
    ''' <param name="strDenNo">伝票番号</param>
    ''' <param name="strNouhin">納品日</param>
    Private Function LPblnReadDB(ByVal strDenNo As String, ByVal strNouhin As String) As Boolean

        Dim strSQL As String
        Dim dr As DataRow

        Dim i As Integer

        '-- データセットクリア
        Try
            ' Every table and row collection is cleared before reading. The empty Catch ignores
            ' any failure here, and the read goes on.
            drcDNH.Clear()
            drcDNHTemp.Clear()
            drcDNM.Clear()
            drcDNMTemp.Clear()

            dtDNH.Clear()
            dtDNM.Clear()

            dsDenpyo.Clear()

            Select Case ITZ99Z.p_intChainMod

                Case 2
                    drcTRI.Clear()
                    drcTRITemp.Clear()
                    dtTRI.Clear()

            End Select

        Catch

        End Try

        '-- 伝票ヘッダ取得
        strSQL = "SELECT * " & vbCrLf
        strSQL &= "FROM ITTDNH" & vbCrLf
        ' The header is matched on chain code, vendor code, slip number and delivery date. Text
        ' values pass through ReSNGL before quoting.
        strSQL &= "WHERE DNH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbCrLf
        strSQL &= "AND   DNH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbCrLf
        strSQL &= "AND   DNH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(strDenNo) & "'" & vbCrLf
        strSQL &= "AND   DNH_TNH_DT = " & strNouhin & vbCrLf

        Select Case ITZ99Z.p_intChainMod

            Case 6

                ' The store code is the trimmed text before the first ':' in cboMse. In mode 6 a
                ' non-empty code also loses its hyphens, so "12-34:name" becomes 1234.
                If Trim(cboMse.Text.Split(":"c)(0)) = String.Empty Then
                    strSQL &= "AND   DNH_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(Trim(cboMse.Text.Split(":"c)(0))) & "'" & vbCrLf
                Else
                    strSQL &= "AND   DNH_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(Trim(cboMse.Text.Split(":"c)(0)).Replace("-", "")) & "'" & vbCrLf
                End If

            Case Else

                strSQL &= "AND   DNH_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(Trim(cboMse.Text.Split(":"c)(0))) & "'" & vbCrLf

        End Select


        ' Only headers that have a receive date are read.
        strSQL &= "AND   DNH_RCV_DT IS NOT NULL" & vbCrLf

        ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNH", strSQL)

        ' The result is copied twice, into a working table and a Temp twin. Every removal below
        ' hits both at the same index, so their rows stay aligned.
        dtDNH = dsDenpyo.Tables("ITTDNH").Copy
        dtDNHTemp = dsDenpyo.Tables("ITTDNH").Copy

        drcDNH = dtDNH.Rows
        drcDNHTemp = dtDNHTemp.Rows

        ' Three checks follow, each with its own message: no header at all, every header deleted,
        ' and every header already shipped.
        If drcDNH.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は存在しません", MyBase.Text)
            Return False
        End If

        '-- 削除されていないデータを抽出
        For i = drcDNH.Count - 1 To 0 Step -1
            If drcDNH(i).Item("DNH_DEL_F") = "1" Then
                drcDNH.RemoveAt(i)
                drcDNHTemp.RemoveAt(i)
            End If
        Next
        If drcDNH.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は削除されています", MyBase.Text)
            Return False
        End If

        '-- 出荷送信済のデータ行を削除
        For i = drcDNH.Count - 1 To 0 Step -1
            ' A row with a shipment-send date counts as already sent and is dropped.
            If Not IsDBNull(drcDNH(i).Item("DNH_SHS_DT")) Then
                drcDNH.RemoveAt(i)
                drcDNHTemp.RemoveAt(i)
            End If
        Next
        If drcDNH.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は出荷送信済です", MyBase.Text)
            Return False
        End If

        '-- データ行は1行
        For i = drcDNH.Count - 1 To 1 Step -1
            drcDNH.RemoveAt(i)
            drcDNHTemp.RemoveAt(i)
        Next

        dr = drcDNH(0)

        '-- 伝票明細検索
        strSQL = "SELECT * " & vbCrLf
        strSQL &= "FROM ITTDNM" & vbCrLf
        ' The detail rows are keyed on the header row's own columns, not on the screen inputs, and
        ' come back in line-number order. Delivery date and branch number are put in unquoted.
        strSQL &= "WHERE DNM_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(dr.Item("DNH_SYA_CD").ToString) & "'" & vbCrLf
        strSQL &= "AND   DNM_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(dr.Item("DNH_BST_CD").ToString) & "'" & vbCrLf
        strSQL &= "AND   DNM_GRP_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(dr.Item("DNH_GRP_CD").ToString) & "'" & vbCrLf
        strSQL &= "AND   DNM_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(dr.Item("DNH_MSE_CD").ToString) & "'" & vbCrLf
        strSQL &= "AND   DNM_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(dr.Item("DNH_TRI_CD").ToString) & "'" & vbCrLf
        strSQL &= "AND   DNM_NOU_DT = " & dr.Item("DNH_NOU_DT") & vbCrLf
        strSQL &= "AND   DNM_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(dr.Item("DNH_DEN_NO").ToString) & "'" & vbCrLf
        strSQL &= "AND   DNM_DEN_EDA = " & dr.Item("DNH_DEN_EDA") & vbCrLf
        strSQL &= "ORDER BY DNM_GYO_NO" & vbCrLf

        ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNM", strSQL)

        dtDNM = dsDenpyo.Tables("ITTDNM").Copy
        dtDNMTemp = dsDenpyo.Tables("ITTDNM").Copy

        drcDNM = dtDNM.Rows
        drcDNMTemp = dtDNMTemp.Rows

        ' A header with no detail rows is reported as an inconsistent header/detail pair.
        If drcDNM.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダと伝票明細の関係が不正です", MyBase.Text)
            Return False
        End If

        Select Case ITZ99Z.p_intChainMod

            ' Mode 2 also loads the undeleted trading-partner master row. The row count is not
            ' checked, so an empty result still returns True.
            Case 2

                '-- 取引先マスタ読込
                dr = drcDNH(0)

                strSQL = "SELECT * " & vbCrLf
                strSQL &= "FROM ITMTRI" & vbCrLf
                strSQL &= "WHERE TRI_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(dr.Item("DNH_SYA_CD").ToString) & "'" & vbCrLf
                strSQL &= "AND TRI_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(dr.Item("DNH_TRI_CD").ToString) & "'" & vbCrLf
                strSQL &= "AND TRI_DEL_F = 0" & vbCrLf

                ' The same dataset holds each query's result under its own table name.
                ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITMTRI", strSQL)

                dtTRI = dsDenpyo.Tables("ITMTRI").Copy
                dtTRITemp = dsDenpyo.Tables("ITMTRI").Copy

                drcTRI = dtTRI.Rows
                drcTRITemp = dtTRITemp.Rows

        End Select

        Return True

    End Function

#End Region

End Class
