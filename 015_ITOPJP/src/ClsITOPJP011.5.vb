' Sets up a form whose detail area holds rows 1 to 6 of entry controls plus a header, a footer and
' a vertical scroll bar. On load it registers each detail control under its name, reads the group
' and busiten usage flags and a row limit from system configuration, and applies the module
' configuration to every label and input. It then builds today's date string and calls
' LPsubChangeMode(0). LPsubSetEvent attaches or detaches one matched set of handlers. On closing
' it asks for confirmation when blnChange is True, and after closing it drops the module
' configuration and writes an end-of-use history record. LPblnCheckHeader checks the delivery
' date.
Imports System.ComponentModel

Partial Public Class ClsITOPJP011  'ｸﾗｽ定義
    Inherits System.Windows.Forms.Form

#Region "定数定義"
#End Region

    ''' <summary>
    ''' MyBase.OnLoad raises the Load event first, so any Load subscribers run before the setup
    ''' below.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Dim ctlControl As Control   ''コントロール
        Dim drwCONF() As DataRow = Nothing

        ''コントロールコレクション取得後クラス毎にコレクション込める
        For Each ctlControl In grpDetail.Controls
            ' Only direct children of grpDetail are registered, keyed by Name; LPsubSetEvent later
            ' fetches controls by composed names such as "numSuryo" & 3, so renaming a detail
            ' control breaks those lookups.
            clcDetail.Add(ctlControl, ctlControl.Name)
        Next

        ''グループ,部門店使用モードを取得
        With ITZ99Z.p_ITZ09E
            ''msecon
            If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), drwCONF) Then
                ' drwCONF is reused by all three lookups, and only its first row is read. When a
                ' lookup returns False, the field keeps whatever value it held before.
                strGroupUse = Trim(CStr(drwCONF(0).Item("VALUE")))
            End If
            If .GetConfInfo("ITMBST", "BUSITEN", .p_dsSysConf.Tables(0), drwCONF) Then
                strBusitenUse = Trim(CStr(drwCONF(0).Item("VALUE")))
            End If
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drwCONF) Then
                ' Val reads only the leading numeric part, so "12abc" gives 12 and a non-numeric
                ' value gives 0, which CInt then stores.
                intMaxRows = CInt(Val(drwCONF(0).Item("VALUE")))
            End If

            ''各項目にﾃﾞﾌｫﾙﾄファイルの内容をセット
            If ITZ99Z.p_ITZ09E.GetConfFile("ITOPJP", "ITOPJP011", c_STRMODCONF) = True Then

                ' Form-level properties are applied before the group boxes and labels inside them.
                .SetFrmProp(Name, Me, .p_dsModConf.Tables(c_STRMODCONF))
                ''フォーム上の各コントロールにデフォルトのプロパティをセットする
                .SetCtlProp(Name, grpDen, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, grpHeader, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, grpDetail, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblDen, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblMse, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblMise, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblDenKbn, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblBunCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblBin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblHattyubi, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblGroup, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblBusiten, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFree1, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFree2, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFree3, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFree4, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFree5, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFree6, .p_dsModConf.Tables(c_STRMODCONF))

                'ヘッダーの項目をセットする
                ITOPJP098.SetHeaderProp(Name, cboNouhin, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, cboDen, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtMise, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtDenKbn, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtBunCD, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtBin, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtHattyubi, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, dtpNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtGroup, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtBusiten, .p_dsModConf.Tables(c_STRMODCONF))

                ITOPJP098.SetHeaderProp(Name, txtFree1, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtFree2, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtFree3, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtFree4, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, txtFree5, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, dtpFree1, .p_dsModConf.Tables(c_STRMODCONF))

                ''各項目にﾃﾞﾌｫﾙﾄファイルの内容をセット
                .SetCtlProp(Name, lblShoCD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblIrisu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblTani, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblLine, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblTanisu, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblSuryo, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblSuryoBF, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblGentan, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblGenkin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblBaitan, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblBaikin, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFreeA, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFreeB, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFreeC, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFreeD, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblFreeE, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblReason, .p_dsModConf.Tables(c_STRMODCONF))


                ''デフォルト内容をセット
                ITOPJP098.SetDetailProp(Name, "txtShoCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numIrisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "txtTani", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "txtLine", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numTanisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numSuryo", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numSuryoBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numGentan", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numGenkin", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numBaitan", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numBaikin", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "txtFreeA", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "txtFreeB", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "txtFreeC", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numFreeD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numFreeE", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "cboReason", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numFreeF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
                ITOPJP098.SetDetailProp(Name, "numFreeG", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)

                ''フッターをセットする
                .SetCtlProp(Name, lblSuryoSum, .p_dsModConf.Tables(c_STRMODCONF))
                .SetCtlProp(Name, lblGenkinSum, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, numSuryoSum, .p_dsModConf.Tables(c_STRMODCONF))
                ITOPJP098.SetHeaderProp(Name, numGenkinSum, .p_dsModConf.Tables(c_STRMODCONF))

            End If

        End With
        ''日付変換処理
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
        Else
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(Format(System.DateTime.Now, "yyyyMMdd"))
        End If
        ''モード別に画面を初期化する
        LPsubChangeMode(0)

    End Sub
    ''' <summary>
    ''' イベントの定義をまとめる
    ''' </summary>
    ''' <param name="blnOn">引数本体</param>
    ''' <remarks></remarks>
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        Dim ctlControl As Control
        Dim ctlType As Control  ''型比較用コントロール
        Dim intCount As Integer

        If blnOn = True Then
            ''配送先コンボ
            AddHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged

            ''金額集計
            For intCount = 1 To 6
                ' The lookup result is cast to ClsITY012 and then to Control to reach TextChanged.
                ' Rows 1 to 6 of numSuryo, numGentan and numIrisu feed numCalc_TextChanged.
                ' Because these are also ClsITY012 instances, the next loop attaches
                ' numDetail_TextChanged to them as well, after numCalc_TextChanged.
                AddHandler DirectCast(CType(clcDetail("numSuryo" & intCount.ToString), ITYP.ClsITY012), Windows.Forms.Control).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intCount = 1 To 6
                AddHandler DirectCast(CType(clcDetail("numGentan" & intCount.ToString), ITYP.ClsITY012), Windows.Forms.Control).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intCount = 1 To 6
                AddHandler DirectCast(CType(clcDetail("numIrisu" & intCount.ToString), ITYP.ClsITY012), Windows.Forms.Control).TextChanged, AddressOf numCalc_TextChanged
            Next

            ''数値
            ctlType = New ITYP.ClsITY012
            For Each ctlControl In grpDetail.Controls
                If ctlControl.GetType Is ctlType.GetType Then
                    AddHandler ctlControl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next

            ''コンボ
            ctlType = New System.Windows.Forms.ComboBox
            For Each ctlControl In grpDetail.Controls
                If ctlControl.GetType Is ctlType.GetType Then
                    AddHandler CType(ctlControl, ComboBox).SelectedIndexChanged, AddressOf cboDetail_SelectedIndexChanged
                End If
            Next

            ' Only DateTimePickers directly inside grpHeader are wired, through TextChanged rather
            ' than ValueChanged.
            ctlType = New DateTimePicker
            For Each ctlControl In grpHeader.Controls
                If ctlControl.GetType Is ctlType.GetType Then
                    AddHandler ctlControl.TextChanged, AddressOf dtpHeader_TextChanged
                End If
            Next
            ' The scroll bar handler is attached once here and is not part of the per-row loops.
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        Else
            ''配送先コンボ
            RemoveHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged

            ''金額集計
            For intCount = 1 To 6
                RemoveHandler DirectCast(CType(clcDetail("numSuryo" & intCount.ToString), ITYP.ClsITY012), Windows.Forms.Control).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intCount = 1 To 6
                RemoveHandler DirectCast(CType(clcDetail("numGentan" & intCount.ToString), ITYP.ClsITY012), Windows.Forms.Control).TextChanged, AddressOf numCalc_TextChanged
            Next
            For intCount = 1 To 6
                RemoveHandler DirectCast(CType(clcDetail("numIrisu" & intCount.ToString), ITYP.ClsITY012), Windows.Forms.Control).TextChanged, AddressOf numCalc_TextChanged
            Next

            ''数値
            ctlType = New ITYP.ClsITY012
            For Each ctlControl In grpDetail.Controls
                If ctlControl.GetType Is ctlType.GetType Then
                    RemoveHandler ctlControl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next

            ''コンボ
            ctlType = New System.Windows.Forms.ComboBox
            For Each ctlControl In grpDetail.Controls
                If ctlControl.GetType Is ctlType.GetType Then
                    RemoveHandler CType(ctlControl, ComboBox).SelectedIndexChanged, AddressOf cboDetail_SelectedIndexChanged
                End If
            Next

            ctlType = New DateTimePicker
            For Each ctlControl In grpHeader.Controls
                If ctlControl.GetType Is ctlType.GetType Then
                    RemoveHandler ctlControl.TextChanged, AddressOf dtpHeader_TextChanged
                End If
            Next
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If
    End Sub

    ''' <summary>
    ''' MyBase.OnClosing raises the Closing event before the prompt. Choosing Cancel keeps the form
    ''' open. The dialog title is the form text before the first "(", so "Entry(X)" gives "Entry",
    ''' and text without "(" is used whole.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        MyBase.OnClosing(e)

        If blnChange = True Then
            ''内容が変更されているか確認
            If MsgBox("内容が変更されています", MsgBoxStyle.OkCancel Or _
                        MsgBoxStyle.Information, Me.Text.Split(CChar("("))(0)) = MsgBoxResult.Cancel Then
                ''キャンセルなら画面を落とさない
                e.Cancel = True
            End If

        End If
    End Sub
    ''' <summary>
    ''' This runs only after closing has not been cancelled. The configuration is dropped with the
    ''' same module, form and table keys that OnLoad used to load it.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        MyBase.OnClosed(e)

        ITZ99Z.p_ITZ09E.DropConfData("ITOPJP", "ITOPJP011", c_STRMODCONF)

        ''終了履歴の書き込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
            ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
            ITZ99Z.p_ITZ09C.GetFormName(Me), _
            ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub
#Region "チェック機能"

    ''' <summary>
    ''' Previous header error marks are cleared before checking. Only the delivery date is checked,
    ''' so at most one label reaches the message. SortedList orders entries by key, not by screen
    ''' position, and Add throws if a key is repeated.
    ''' </summary>
    Private Function LPblnCheckHeader() As Boolean
        Dim blnAns As Boolean = True   '戻り値
        Dim sltError As New SortedList '複数の情報を置くための配列

        Dim strValue As String
        Dim strError As String

        LPsubReleaseHeaderError()

        ''日付チェック
        If LPblnCheckDate(Me.dtpNouhinbi.Name, dtpNouhinbi, 1) = False Then
            sltError.Add("dtpNouhinbi", Me.lblNouhinbi.Text)
            blnAns = False
        End If
        ''エラー表示
        If blnAns = True Then
            ''エラーでない
            Return True
        Else
            strError = String.Empty
            ''エラーリストを作成する
            For Each strValue In sltError.Values
                ' Each label is prefixed with a comma, and Substring(1) then drops the first one,
                ' so ",A,B" becomes "A,B".
                strError = strError & "," & strValue
            Next
            If strError <> String.Empty Then
                strError = "以下の項目で日付エラーが発生しました" & vbCrLf & strError.Substring(1)
                ' Message number 92 is shown with the joined labels and the form text as caption,
                ' and False is returned either way.
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strError, Me.Text)
            End If

            Return False
        End If
    End Function

#End Region
End Class
