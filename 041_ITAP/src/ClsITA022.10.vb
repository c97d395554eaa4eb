' Builds the print data for a delivery slip and handles the form's toolbar, detail calculation and
' header edit events. LPblnCreateDSDenpyo_PRANT reads configuration to choose a report ID and
' schema file. It then flattens the first header row of dtDNH and every row of dtDNM into one
' output row, using numbered columns for each detail line, and copies that row into three rows
' with RPT_KBN values 1 to 3. Header edits write into drcDNHTemp and set blnChange and intUP_FLG.
' The toolbar handler checks blnChange before cancelling or printing, and chains LPblnCheckHeader,
' LPblnCheckDetail, LPblnUpdateDB, LPsubPrint and LPsubChangeMode in that order.
' numCalc_TextChanged recalculates each detail line's amounts and unit count under rules chosen by
' ITZ99Z.p_intChainMod.
Imports System.Data.SqlTypes

Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ09X
Imports ITZP.ClsITZ09A
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09S
Imports ITZP.ClsITZ033
Imports ITYP


Partial Public Class ClsITA022 : Inherits System.Windows.Forms.Form

#Region "構造体および共通クラス定義"


#End Region

#Region "フォームクラス変数定義"

#End Region

#Region "コントロール定義"

#End Region

#Region "印刷ロジック"

    ''=========================================================================
    ''機能      ：伝票印刷用仮データテーブル作成 
    ''
    ''返り値    ：True  - 作成成功/ False - 作成失敗
    ''
    ''機能説明  ：画面、帳票レイアウト毎に専用のになるよう中身を作る必要あり。
    ''
    ''備考      ：
    ''=========================================================================
    Public Function LPblnCreateDSDenpyo_PRANT(ByRef ds As DataSet) As Boolean   '//呼び出し元から値を渡される引数

        ' RPTITA05A is chosen when MAXROWS is 1 to 6, RPTITA05B when it is 7 to 9, and RPTITA05C
        ' whenever the chain mode is 7, whatever the row count.
        Dim strRptID_A5v As String = "RPTITA05A"
        Dim strRptID_A5y As String = "RPTITA05B"


        Dim strRptID_A4y As String = "RPTITA05C"

        ' Only the two Select Case blocks below assign strRptID; if neither matches, it keeps its
        ' default value when used as the REPORT key.
        Dim strRptID As String

        ' Counts the detail rows copied; a result of 0 leads to message CLSITA061 and a False
        ' return.
        Dim rowCnt As Integer = 0         '//レコードカウント

        ''//初期化

        ds = Nothing
        ' ds is ByRef, so the caller gets this new DataSet even on the False returns below.
        ds = New DataSet()

        Dim strSchemafile As String

        '//帳票フォーマット指定
        Dim rowSCF() As DataRow           '//システム設定マスタ
        Dim strValue As String
        Dim bln_WSHENKAN As Boolean

        '//******************************************************************************
        '// システムコンフィグファイルこのプロセスを起動した際の条件コードと一致する設定値を探し
        '// 一致したら帳票ＩＤに値をセットする
        '//******************************************************************************

        Dim LP_MAX_ROWS As Integer
        ' Reads MAXROWS from the OPTION section of the sub configuration and WSHENKAN from the
        ' system configuration; if MAXROWS is not found, LP_MAX_ROWS stays 0.
        With ITZ99Z.p_ITZ09E
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), rowSCF) = True Then
                ' Val reads leading numeric text and gives 0 for text that does not start with a
                ' number, so "8" gives 8.0 and CInt gives 8.
                Dim num As Double = Val(rowSCF(0)("VALUE"))
                LP_MAX_ROWS = CInt(num)     '//明細行数の最大値
            End If
            ' Without a WSHENKAN setting, every date below is copied as its stored text.
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), rowSCF) = True Then
                bln_WSHENKAN = CBool(rowSCF(0)("VALUE"))     '検収日、納品日の和暦変換
            Else
                bln_WSHENKAN = False
            End If
        End With

        ' Worked cases: MAXROWS 8 selects RPTITA05B; 6 selects RPTITA05A; 0 or 12 fall through,
        ' because the >= 10 branch has no body.
        Select Case LP_MAX_ROWS
            Case 1 To 6
                strRptID = strRptID_A5v
            Case 7 To 9
                strRptID = strRptID_A5y
            Case Is >= 10
        End Select


        ' Runs after the row-count choice, so chain mode 7 overrides it.
        Select Case ITZ99Z.p_intChainMod
            Case 7
                strRptID = strRptID_A4y
        End Select

        ITZ99Z.p_ITZ09E.GetConfFile("ITAP")
        '//対象スキーマファイルパス取得

        strSchemafile = String.Empty
        ' The schema file name is the VALUE under REPORT / report ID / SCHEMA, combined with
        ' p_strSchemaPath; a DBNull VALUE leaves the path empty, the same as not found.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRptID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowSCF) = True Then
            If IsDBNull(rowSCF(0)("VALUE")) = False Then
                strValue = CStr(rowSCF(0)("VALUE"))
                strSchemafile = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strValue)
            End If
        End If

        '//スキーマファイル読込
        If strSchemafile = String.Empty Then
            ' With no schema, the message is shown and False is returned before any data is read;
            ' ds stays an empty DataSet.
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            Return False
        End If
        '通常の帳票処理
        Call ds.ReadXmlSchema(strSchemafile)

        '// 作成対象データ（伝票ヘッダー、請求先）
        Dim drw_DNH As DataRow
        ' Only the first header row is used; dtDNH must hold at least one row or Rows(0) throws.
        drw_DNH = dtDNH.Rows(0)

        '// 作成対象データ（伝票明細）
        Dim drw_DNM() As DataRow    '//伝票明細データロー（配列）
        ' Select() with no filter returns every detail row, in the order of the table's rows.
        drw_DNM = dtDNM.Select()

        '--- 商手の場合、担当者から取引先情報を取得 ---START---
        Dim drw_TRI As DataRow
        ' drw_TRI is set only in SHO_TEGATA mode, and the code below reads it only under the same
        ' condition.
        If ITZ99Z.p_intChainMod = ncChainMode.SHO_TEGATA Then
            drw_TRI = dtTRI.Rows(0)
        End If
        '--- 商手の場合、担当者から取引先情報を取得 --- END ---

        Dim dro As DataRow = ds.Tables(0).NewRow() '//新規ローの設定
        Dim i As Integer  '//レコードループ用

        ' The sum columns start at 0 so the += below can add to them; DBNull would not add.
        dro("RA05C_SUM_GENGAK") = 0
        dro("RA05C_SUM_BAIGAK") = 0

        '//明細をデータテーブルに格納

        For i = 0 To drw_DNM.GetUpperBound(0)

            '//ヘッダー部の設定
            dro("RA05C_SYA_CD") = drw_DNH("DNH_SYA_CD")
            ' The header columns are rewritten with the same values on every pass. With no detail
            ' rows the loop never runs, and the row keeps only the two zero sums.
            dro("RA05C_BST_CD") = drw_DNH("DNH_BST_CD")
            dro("RA05C_GRP_CD") = drw_DNH("DNH_GRP_CD")
            dro("RA05C_MSE_CD") = drw_DNH("DNH_MSE_CD")
            dro("RA05C_TRI_CD") = drw_DNH("DNH_TRI_CD")

            '//納品日に関しては、和暦表示or not
            If IsDBNull(drw_DNH("DNH_NOU_DT")) = True Then
                dro("RA05C_NOU_DT") = String.Empty
            Else
                ' With WSHENKAN on, GetWareki converts the stored date text using the iTeran
                ' configuration table; a DBNull date has already become an empty string.
                If bln_WSHENKAN = True Then
                    '和暦変換する
                    dro("RA05C_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(drw_DNH("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    '和暦変換しない
                    dro("RA05C_NOU_DT") = CStr(drw_DNH("DNH_NOU_DT"))
                End If
            End If

            dro("RA05C_DEN_NO") = drw_DNH("DNH_DEN_NO")
            dro("RA05C_DEN_EDA") = drw_DNH("DNH_DEN_EDA")
            dro("RA05C_DAT_KBN") = drw_DNH("DNH_DAT_KBN")
            dro("RA05C_SYA_NM") = drw_DNH("DNH_SYA_NM")
            dro("RA05C_BST_NM") = drw_DNH("DNH_BST_NM")
            dro("RA05C_GRP_NM") = drw_DNH("DNH_GRP_NM")
            dro("RA05C_MSE_NM") = drw_DNH("DNH_MSE_NM")
            dro("RA05C_BUN_CD") = drw_DNH("DNH_BUN_CD")
            dro("RA05C_DEN_KBN") = drw_DNH("DNH_DEN_KBN")

            '--- 商手の場合、担当者から取引先情報を取得 ---START---
            dro("RA05C_TRI_NM1") = drw_DNH("DNH_TRI_NM1")
            ' In SHO_TEGATA mode, the second and third name columns take the kana name and phone
            ' number from the dtTRI row instead of the header.
            If ITZ99Z.p_intChainMod = ncChainMode.SHO_TEGATA Then

                dro("RA05C_TRI_NM2") = drw_TRI("TRI_TRI_KANA")
                dro("RA05C_TRI_NM3") = drw_TRI("TRI_TEL")

            Else
                dro("RA05C_TRI_NM2") = drw_DNH("DNH_TRI_NM2")
                dro("RA05C_TRI_NM3") = drw_DNH("DNH_TRI_NM3")
            End If
            '--- 商手の場合、担当者から取引先情報を取得 --- END ---

            '//発生年月日に関しては、和暦化の必要ありなし
            If IsDBNull(drw_DNH("DNH_HAT_DT")) = True Then
                dro("RA05C_HAT_DT") = String.Empty
            Else
                If bln_WSHENKAN = True Then
                    '和暦変換する
                    dro("RA05C_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(drw_DNH("DNH_HAT_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    '和暦変換しない
                    dro("RA05C_HAT_DT") = CStr(drw_DNH("DNH_HAT_DT"))
                End If
            End If

            dro("RA05C_BIN") = drw_DNH("DNH_BIN")
            dro("RA05C_URI_KBN") = drw_DNH("DNH_URI_KBN")
            dro("RA05C_BIKO") = drw_DNH("DNH_BIKO")
            dro("RA05C_FIL_CHR1") = drw_DNH("DNH_FIL_CHR1")
            dro("RA05C_FIL_CHR2") = drw_DNH("DNH_FIL_CHR2")
            dro("RA05C_FIL_CHR3") = drw_DNH("DNH_FIL_CHR3")
            dro("RA05C_FIL_CHR4") = drw_DNH("DNH_FIL_CHR4")
            dro("RA05C_FIL_CHR5") = drw_DNH("DNH_FIL_CHR5")

            ' SHO_TEGATA prints FIL_NUM1 as an empty string rather than the header value.
            If ITZ99Z.p_intChainMod = ncChainMode.SHO_TEGATA Then

                dro("RA05C_FIL_NUM1") = ""

            Else
                dro("RA05C_FIL_NUM1") = drw_DNH("DNH_FIL_NUM1")
            End If

            dro("RA05C_FIL_NUM2") = drw_DNH("DNH_FIL_NUM2")
            dro("RA05C_FIL_NUM3") = drw_DNH("DNH_FIL_NUM3")
            dro("RA05C_FIL_NUM4") = drw_DNH("DNH_FIL_NUM4")
            dro("RA05C_FIL_NUM5") = drw_DNH("DNH_FIL_NUM5")

            '//格納日に関しては、和暦変換の必要あり
            If IsDBNull(drw_DNH("DNH_TNH_DT")) = True Then
                dro("RA05C_TNH_DT") = String.Empty
            Else
                If bln_WSHENKAN = True Then
                    '和暦変換する
                    dro("RA05C_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(drw_DNH("DNH_TNH_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    '和暦変換しない
                    dro("RA05C_TNH_DT") = CStr(drw_DNH("DNH_TNH_DT"))
                End If
            End If

            '//出荷時刻に関しては、タイプは文字なのでスルー
            If IsDBNull(drw_DNH("DNH_JTS_DT")) = True Then
                ' The shipping time is text, so it is copied without calendar conversion; only
                ' DBNull is mapped to an empty string.
                dro("RA05C_JTS_DT") = String.Empty
            Else
                dro("RA05C_JTS_DT") = CStr(drw_DNH("DNH_JTS_DT"))
            End If

            '//明細

            dro("RA05C_GYO_NO") = drw_DNM(i)("DNM_GYO_NO")
            ' Columns with an i+1 suffix hold one value per detail line; for example, i = 2 writes
            ' RA05C_JAN_CD3. The schema must define a suffixed column for every detail row, or the
            ' indexer throws. Unsuffixed columns such as RA05C_SHO_CD are overwritten on each
            ' pass, so they end with the last detail's value.
            dro("RA05C_JAN_CD" & CStr(i + 1)) = drw_DNM(i)("DNM_JAN_CD")
            dro("RA05C_SHO_CD") = drw_DNM(i)("DNM_SHO_CD")
            dro("RA05C_HSH_CD") = drw_DNM(i)("DNM_HSH_CD")
            dro("RA05C_SHO_NM" & CStr(i + 1)) = drw_DNM(i)("DNM_SHO_NM")
            dro("RA05C_SHO_KKK") = drw_DNM(i)("DNM_SHO_KKK")
            dro("RA05C_SHO_IRO") = drw_DNM(i)("DNM_SHO_IRO")
            dro("RA05C_SHO_SIZ") = drw_DNM(i)("DNM_SHO_SIZ")
            dro("RA05C_IRISU" & CStr(i + 1)) = drw_DNM(i)("DNM_IRISU")
            dro("RA05C_HTN_SU") = drw_DNM(i)("DNM_HTN_SU")
            dro("RA05C_TANI") = drw_DNM(i)("DNM_TANI")
            dro("RA05C_SU" & CStr(i + 1)) = drw_DNM(i)("DNM_SU")
            dro("RA05C_GEN_TAN" & CStr(i + 1)) = drw_DNM(i)("DNM_GEN_TAN")
            dro("RA05C_BAI_TAN" & CStr(i + 1)) = drw_DNM(i)("DNM_BAI_TAN")
            dro("RA05C_GEN_GAK" & CStr(i + 1)) = drw_DNM(i)("DNM_GEN_GAK")
            dro("RA05C_BAI_GAK" & CStr(i + 1)) = drw_DNM(i)("DNM_BAI_GAK")
            dro("RA05C_TEI_SU" & CStr(i + 1)) = drw_DNM(i)("DNM_TEI_SU")
            dro("RA05C_TEI_HTN") = drw_DNM(i)("DNM_TEI_HTN")
            dro("RA05C_TEI_GEN") = drw_DNM(i)("DNM_TEI_GEN")
            dro("RA05C_TEI_BAI") = drw_DNM(i)("DNM_TEI_BAI")
            dro("RA05C_TEI_GNK") = drw_DNM(i)("DNM_TEI_GNK")
            dro("RA05C_TEI_BIK") = drw_DNM(i)("DNM_TEI_BIK")
            ' The detail filler fields 1 to 5 go to output columns 6 to 10, because the header
            ' already uses 1 to 5.
            dro("RA05C_FIL_CHR6") = drw_DNM(i)("DNM_FIL_CHR1")            ' // 文字項目１
            dro("RA05C_FIL_CHR7") = drw_DNM(i)("DNM_FIL_CHR2")            ' // 文字項目２
            dro("RA05C_FIL_CHR8") = drw_DNM(i)("DNM_FIL_CHR3")            ' // 文字項目３
            dro("RA05C_FIL_CHR9") = drw_DNM(i)("DNM_FIL_CHR4")            ' // 文字項目４
            dro("RA05C_FIL_CHR10") = drw_DNM(i)("DNM_FIL_CHR5")            ' // 文字項目５
            dro("RA05C_FIL_NUM6") = drw_DNM(i)("DNM_FIL_NUM1")            ' // 数値項目１
            dro("RA05C_FIL_NUM7") = drw_DNM(i)("DNM_FIL_NUM2")            ' // 数値項目２
            dro("RA05C_FIL_NUM8") = drw_DNM(i)("DNM_FIL_NUM3")            ' // 数値項目３
            dro("RA05C_FIL_NUM9") = drw_DNM(i)("DNM_FIL_NUM4")            ' // 数値項目４
            dro("RA05C_FIL_NUM10") = drw_DNM(i)("DNM_FIL_NUM5")            ' // 数値項目５

            dro("RA05C_KPN_RYU" & CStr(i + 1)) = drw_DNM(i)("DNM_KPN_RYU")


            '//現金価格の合計計算
            If IsDBNull(drw_DNM(i)("DNM_GEN_GAK")) = False Then
                ' DBNull amounts are skipped rather than added; for example, GEN_GAK values 100,
                ' DBNull and 250 give RA05C_SUM_GENGAK 350.
                dro("RA05C_SUM_GENGAK") += drw_DNM(i)("DNM_GEN_GAK")
            End If

            '//売価価格の合計計算
            If IsDBNull(drw_DNM(i)("DNM_BAI_GAK")) = False Then
                dro("RA05C_SUM_BAIGAK") += drw_DNM(i)("DNM_BAI_GAK")
            End If

            ' At the end of the loop, rowCnt equals the number of detail rows.
            rowCnt = rowCnt + 1

        Next


        ' The row is added before the count check, so a zero-detail DataSet still holds this row
        ' when False is returned.
        ds.Tables(0).Rows.Add(dro)

        '//テーブル内にレコードを追加

        If rowCnt = 0 Then
            ' No detail rows: the message is shown and the caller gets False.
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA061")
            Return False

        Else

            Dim drw As DataRow

            Dim dro2 As DataRow


            ' Row 0 is the template. Three copies are added with RPT_KBN 1, 2 and 3, and the
            ' template is then removed, leaving exactly three rows.
            drw = ds.Tables(0).Rows(0)
            '+++++++++++++++++++++++++++++++++++
            dro = ds.Tables(0).NewRow()
            ' Assigning ItemArray copies every column value into the new row, including the sums
            ' and per-line columns.
            dro.ItemArray = drw.ItemArray
            dro("RA05C_RPT_KBN") = "1"
            ds.Tables(0).Rows.Add(dro)

            dro2 = ds.Tables(0).NewRow()
            dro2.ItemArray = drw.ItemArray
            dro2("RA05C_RPT_KBN") = "2"
            ds.Tables(0).Rows.Add(dro2)

            ' The RemoveAt(0) after this copy must come last; removing the template earlier would
            ' shift drw's index and its ItemArray source.
            dro = ds.Tables(0).NewRow()
            dro.ItemArray = drw.ItemArray
            dro("RA05C_RPT_KBN") = "3"
            ds.Tables(0).Rows.Add(dro)
            '//先頭レコード削除
            ds.Tables(0).Rows.RemoveAt(0)
            '//////////////////////////////////
            Return True
        End If

    End Function

#End Region

#Region "コントロールイベント"


#Region "ツールバーコントロールのボタンクリック"

    '********************************************************************************
    '*  処理名   : ボタンメニュークリックイベント
    '*  処理説明 : メニューが選択された時の処理
    '*  備考     :
    '*
    '********************************************************************************
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
             ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
             Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Index is the position of the clicked button within ctlToolBar.Buttons, which selects the
        ' branch below.
        Dim Index As Integer
        ' Both toolbars raise this handler, and the sender's Name decides which one was clicked.
        Select Case CType(sender, Control).Name

            Case "ctlToolBar_Exit"
                '// 終了ボタンクリック
                Call Me.Close()

            Case "ctlToolBar"

                '//ボタンインデックス取得
                Index = ctlToolBar.Buttons.IndexOf(e.Button)

                Select Case Index
                    Case 0 '//取消
                        ' blnChange is set by txtHeader_TextChanged; choosing Cancel keeps the
                        ' edits on screen.
                        If blnChange = True Then
                            Dim intResult As Integer

                            ' The dialog title is the form caption up to its first "(".
                            intResult = MsgBox("内容が変更されています。", _
                                        MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Text.Split("(")(0))

                            If intResult = MsgBoxResult.Cancel Then '//キャンセル
                                Exit Sub
                            End If
                        End If

                        ' Mode 0 resets the screen for a new slip.
                        LPsubChangeMode(0)


                    Case 1 '//検査'
                        ' A failed slip-number check leaves the mode unchanged.
                        If LPblnCheckDenNo() = False Then
                            Exit Sub
                        End If

                        LPsubChangeMode(1)

                    Case 2 '//確定'

                        ' Header check, detail check and database update run in that order; any
                        ' False exits with the screen kept, so the user can correct it.
                        If LPblnCheckHeader() = False Then
                            Exit Sub
                        End If

                        If LPblnCheckDetail() = False Then
                            Exit Sub
                        End If

                        '//エラーにならない訂正伝票を更新
                        If LPblnUpdateDB() = False Then
                            Exit Sub
                        End If

                        '//画面の内容をクリア。複製可に
                        LPsubChangeMode(0)


                    ' In NOHIN mode, printing requires saved data: unchanged data prints at once
                    ' and resets; changed data needs confirmation, then check, update, print and
                    ' reset. Other modes print without updating or resetting.
                    Case 3
                        ''// 納品書の場合 : 確定後印刷になる
                        If ITZ99Z.p_intChainMod = ncChainMode.NOHIN Then

                            If blnChange = True Then
                                Dim intResult As Integer
                                intResult = MsgBox("内容が変更されています。確定してから印刷しますが、よろしいですか？", _
                                            MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Text.Split("(")(0))
                                If intResult = MsgBoxResult.Cancel Then '//キャンセル
                                    Exit Sub
                                End If
                            Else
                                ' No pending edits, so the saved slip is printed without
                                ' validation or update.
                                Call Me.LPsubPrint()

                                '//画面の内容をクリア。複製可に
                                LPsubChangeMode(0)
                                Exit Sub
                            End If
                            '//エラーにならない訂正伝票を更新

                            If LPblnCheckHeader() = False Then
                                Exit Sub
                            End If

                            ' Same validation order as the confirm button, so unsaved edits are
                            ' never printed.
                            If LPblnCheckDetail() = False Then
                                Exit Sub
                            End If

                            ' If the update fails, nothing is printed and the screen is kept.
                            If LPblnUpdateDB() = False Then
                                Exit Sub
                            End If

                            '//印刷
                            Call Me.LPsubPrint()

                            '//画面の内容をクリア。複製可に
                            LPsubChangeMode(0)
                        Else
                            '//印刷
                            Call Me.LPsubPrint()
                        End If
                End Select

        End Select

    End Sub

#End Region

#Region "CBO 納品書"

    '********************************************************************************
    '*  処理名   : 納品書コンボ選択変更イベント
    '*  処理説明 : 伝票のコンボボックスを選択している値で作成しなおし。
    '*  備考     :
    '*
    '********************************************************************************
    Private Sub cboNouhin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        '//伝票のコンボボックスを選択している値で作成しなおし。
        Call LPsubSetcboDen()

    End Sub

#End Region

#Region "Calc"

    '********************************************************************************
    '*  処理名   : 電卓形コントロール変更完了イベント
    '*  処理説明 : 入数、数量、現金、売価、単数、が変更された時、現金、売価、単数
    '：          ：を再計算する
    '*  備考     :
    '*
    '********************************************************************************
    Private Sub numCalc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The sender must be a ClsITY012; the cast throws for any other control.
        Dim numCalc As ClsITY012 = CType(sender, ClsITY012)

        ' The display index becomes the suffix of the line's control names; for example, index 3
        ' addresses numSuryo3 and numGenkin3.
        Dim rowIndex As String    '//明細行indexをstring変換

        Dim IR As Double                 '//入数
        Dim SU As Double                 '//数量
        Dim TN As Double                 '//単価
        Dim BT As Double                 '//売単価
        Dim GK As Double                 '//現金額
        Dim BK As Double                 '//売価額
        Dim TS As Double                 '//単数

        Dim AM As Double                 '//作成数
        Dim KEN As Double                '//検収数

        ''//明細行indexを取得（String）

        ' // display indexを取得する

        rowIndex = LPintGetDisplayIndex(CType(sender, Control).Name).ToString


        ''//入数、数量、グロス単価、売単価を取得

        IR = CDbl(CType(clcDetail("numIrisu" & rowIndex), ClsITY012).ValueText)               '//入数
        ' CDbl throws on blank or non-numeric ValueText; of the inputs read here, only numFreeD is
        ' checked for blank.
        SU = CDbl(CType(clcDetail("numSuryo" & rowIndex), ClsITY012).ValueText)               '//数量
        TN = CDbl(CType(clcDetail("numGentan" & rowIndex), ClsITY012).ValueText)              '//単価
        BT = CDbl(CType(clcDetail("numBaitan" & rowIndex), ClsITY012).ValueText)              '//売単価

        Select Case ITZ99Z.p_intChainMod
            Case ncChainMode.SHO_TEGATA

                ' A blank numFreeD gives AM 0, which selects the undivided selling-amount formula
                ' below.
                If Trim(CType(clcDetail("numFreeD" & rowIndex), ClsITY012).ValueText) <> "" Then

                    AM = CDbl(CType(clcDetail("numFreeD" & rowIndex), ClsITY012).ValueText)       '//作成数
                Else
                    AM = 0
                End If

            Case ncChainMode.TENPO_SIH1         '店舗仕入１

                ' KEN is read only in TENPO_SIH1 mode and used only when strTA_KBN is "3".
                KEN = CDbl(CType(clcDetail("numFreeE" & rowIndex), ClsITY012).ValueText)      '//検収数

            Case ncChainMode.CLA_UKENOU

                TS = CDbl(CType(clcDetail("numTanisu" & rowIndex), ClsITY012).ValueText)      '//単数

        End Select


        ''//単数を計算 TS 単位数 = 数量 / 入数 

        Select Case ITZ99Z.p_intChainMod
            Case ncChainMode.SHO_TEGATA

                If AM <> 0 Then
                    GK = TN * SU
                    ' Example: BT 200, SU 10, AM 4 gives BK 500, the selling amount spread over
                    ' the created count; GK is not divided.
                    BK = BT * SU / AM

                Else
                    GK = TN * SU
                    BK = BT * SU

                End If
            Case ncChainMode.TENPO_SIH1         '店舗仕入１
                ' strTA_KBN "3" bases both amounts on the inspected count; for example, TN 50, KEN
                ' 8 gives GK 400. Any other value uses quantity.
                If strTA_KBN = "1" Then
                    GK = TN * SU
                    BK = BT * SU
                ElseIf strTA_KBN = "3" Then
                    GK = TN * KEN
                    BK = BT * KEN
                Else
                    GK = TN * SU
                    BK = BT * SU
                End If
            Case Else
                GK = TN * SU
                BK = BT * SU

        End Select
        ' An IR of 0 gives a unit count of 0, so no mode divides by zero.
        If IR = 0 Then
            TS = 0
        Else

            Select Case ITZ99Z.p_intChainMod

                Case ncChainMode.NOHIN
                    ' NOHIN keeps only whole unit counts: SU 24, IR 12 gives 2, but SU 25, IR 12
                    ' gives 2.083…, which is set to 0.
                    TS = SU / IR
                    If TS - Fix(TS) <> 0 Then
                        TS = 0
                    End If

                Case ncChainMode.CLA_UKENOU
                    TS = SU / IR

                ' SENNON_NYU rounds up: SU 25, IR 12 gives 2.083…, so TS is 3; SU 24 gives exactly
                ' 2.
                Case ncChainMode.SENNON_NYU
                    If SU / IR - Int(SU / IR) > 0 Then
                        TS = Int(SU / IR) + 1
                    Else
                        TS = Int(SU / IR)
                    End If


                Case Else
                    ''//通常計算
                    TS = SU / IR

            End Select
        End If
        ' The rounding rule depends on the chain mode. Every line uses the decimal places of the
        ' first line's controls, numGenkin1 and numBaikin1.
        Select Case ITZ99Z.p_intChainMod
            Case ncChainMode.TENPO_SIH1
                GK = LPdecOpeRound("numGenkin", CDec(GK), numGenkin1.DecimalPlace, ncRound.CDEC_KINGAKU)
                BK = LPdecOpeRound("numBaikin", CDec(BK), numBaikin1.DecimalPlace, ncRound.CDEC_KINGAKU)

            Case ncChainMode.SENNON_NYU
                GK = LPdecOpeRound("numGenkin", CDec(GK), numGenkin1.DecimalPlace, ncRound.CDEC_SENNON)
                BK = LPdecOpeRound("numBaikin", CDec(BK), numBaikin1.DecimalPlace, ncRound.CDEC_SENNON)
            Case Else
                GK = LPdecOpeRound("numGenkin", CDec(GK), numGenkin1.DecimalPlace, ncRound.CDEC_GAKU)
                BK = LPdecOpeRound("numBaikin", CDec(BK), numBaikin1.DecimalPlace, ncRound.CDEC_GAKU)
        End Select
        ' The rounded amounts are written back into the same line's amount controls.
        CType(clcDetail("numGenkin" & rowIndex), ClsITY012).ValueText = CDec(GK)
        CType(clcDetail("numBaikin" & rowIndex), ClsITY012).ValueText = CDec(BK)

        ' SHO_TEGATA forces the unit count to 0. CLA_UKENOU rounds it to 0 decimal places with
        ' CDEC_3. SENNON_NYU writes it to numFreeG and leaves numTanisu as it was. All other modes
        ' write TS unrounded.
        Select Case ITZ99Z.p_intChainMod
            Case ncChainMode.SHO_TEGATA
                CType(clcDetail("numTanisu" & rowIndex), ClsITY012).ValueText = CDec(0)
            Case ncChainMode.CLA_UKENOU
                CType(clcDetail("numTanisu" & rowIndex), ClsITY012).ValueText = LPdecOpeRound("numTanisu", CDec(TS), 0, ncRound.CDEC_3)
            Case ncChainMode.SENNON_NYU
                CType(clcDetail("numFreeG" & rowIndex), ClsITY012).ValueText = CDec(TS)
            Case Else
                CType(clcDetail("numTanisu" & rowIndex), ClsITY012).ValueText = CDec(TS)
        End Select


    End Sub

#End Region

#Region "txtHEADER"

    '********************************************************************************
    '*  処理名   : テキスト系コントロール変更完了イベント
    '*  処理説明 : 変更があれば、仮データテーブルに格納する
    '*  備考     :
    '*
    '********************************************************************************
    Private Sub txtHeader_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim txtHeader As ClsITY011 = CType(sender, ClsITY011)  '//テキストコントロール

        ' Header edits always go to the first row of drcDNHTemp.
        Dim Index As Integer = 0                '//data table ローインデックス

        ''//入力可能になっているコントロールの時のみ有効

        If txtHeader.ReadOnly = True Then Exit Sub

        ' LPsubSetBindTrnValue stores the control's value into the temp header row, keyed by the
        ' control name.
        LPsubSetBindTrnValue(txtHeader.Name, txtHeader, drcDNHTemp(Index))

        ' These flags tell the toolbar handler to confirm before cancelling or printing, and mark
        ' the header as changed.
        blnChange = True    '//内容に変更があったらTrue
        intUP_FLG = 1       ' //内容に変更あり

    End Sub

#End Region

#End Region

End Class
