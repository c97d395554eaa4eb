' Builds the dataset for a purchase order slip print and drives the form's toolbar. The print
' routine reads the row-count and calendar settings, picks a report schema, and loads the slip
' header for the chosen slip number. It then loads that header's detail lines and writes one flat
' report row per line, with the header fields repeated on each row. The toolbar handler sets the
' function mode (register, correct, delete) and the screen mode, then calls the check, database
' and print routines in a fixed order. A check-digit helper computes a modulus-10 digit from
' alternating 3/1 weights.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form

#Region "メンバー変数"

#End Region

#Region "発注伝票作成"

    ''' <summary>
    ''' 発注伝票の作成
    ''' </summary>
    ''' <param name="ds">呼び出し元のデータセット</param>
    ''' <returns>発注伝票出力用データセット</returns>
    ''' <remarks></remarks>
    Function LPblnCreateDSDenpyo(ByRef ds As DataSet) As Boolean

        ' Report table name for a layout of up to six lines per slip; a layout of seven to nine
        ' lines uses the next constant.
        Const PRINT_FOR1 As String = "RPTITA05A"   'MJHT5 AHD
        Const PRINT_FOR2 As String = "RPTITA05B"   'MJHT5 ABD

        Dim strPrintName As String      '印刷用のレポートテーブル
        Dim strPATH As String           'レポート名
        Dim drMAXROWS() As DataRow      '設定情報取得用データロー
        Dim drDenpyo As DataRow         '発注伝票出力用データロー
        Dim drDenHeader As DataRow      '発注伝票ヘッダー情報取得用データロー

        Dim dtDenMeisai As DataTable    '発注伝票明細情報取得用データテーブル
        Dim dtDenHeader As DataTable    '発注伝票ヘッダー情報取得用データテーブル
        Dim aryDrDenMeisai() As DataRow

        Dim strSQL As String            'SQL文字列
        Dim intI As Integer
        Dim intLoopmax As Integer
        Dim intMaxRows As Integer = 0
        Dim intHEADER1 As Integer = 0   'ヘッダー件数
        Dim DAY_KBN As Boolean

        ' ds is ByRef, so the caller gets this new DataSet back. Any dataset it passed in is
        ' dropped.
        ds = Nothing
        ds = New DataSet

        With ITZ99Z.p_ITZ09E
            '印字行数を取得　5行、6行、10行
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drMAXROWS) Then
                ' Val turns a non-numeric setting into 0. When the MAXROWS setting is missing,
                ' intMaxRows keeps its initial 0.
                intMaxRows = CInt(Val(drMAXROWS(0)("VALUE")))
            End If

            '和暦変換の有無
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), drMAXROWS) Then
                ' When the WSHENKAN setting is present, its value decides whether dates below are
                ' printed in the Japanese era format through GetWareki. When it is absent,
                ' Western-style strings are used.
                DAY_KBN = CType(drMAXROWS(0)("VALUE"), Boolean)
            Else
                DAY_KBN = False
            End If
        End With

        '印字件数により帳票レイアウトをカスタマイズする
        Select Case intMaxRows
            ' Example: MAXROWS 5 selects RPTITA05A and MAXROWS 8 selects RPTITA05B.
            Case 1 To 6
                'AHD
                strPrintName = PRINT_FOR1
            Case 7 To 9
                'ABD
                strPrintName = PRINT_FOR2
            ' This branch assigns no report name.
            Case Is >= 10
                'AFD
        End Select

        'レポート用スキーマが記載されたパスを取得
        ITZ99Z.p_ITZ09E.GetConfFile("ITAP")

        'レポート用スキーマ定義体へのパスを取得
        strPATH = String.Empty

        With ITZ99Z.p_ITZ09E
            ' The schema file name is looked up under REPORT, with the selected report name as the
            ' key. It is then joined to the shared schema folder.
            If .GetConfInfo("REPORT", strPrintName, "SCHEMA", .p_dsSysConf.Tables(0), drMAXROWS) Then
                Dim strTemp As String
                ' A DBNull value leaves strPATH empty, so the code below shows the message and
                ' returns False without loading a schema.
                If Not IsDBNull(drMAXROWS(0)("VALUE")) Then
                    strTemp = CType(drMAXROWS(0)("VALUE"), String)
                    strPATH = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strTemp)
                End If
            End If
        End With

        'パスの存在チェック
        If strPATH = String.Empty Then

            'ITZ09Cの共通メッセージを表示
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            'レポート用スキーマファイルが定義されたパスは存在しません。
            '管理者に連絡してください。

            Return False

        End If

        'レポート用スキーマ定義体をロード
        ds.ReadXmlSchema(strPATH)

        'SQL文を生成
        strSQL = "SELECT * " & vbCrLf
        strSQL &= "FROM ITTDNH" & vbCrLf
        ' Single quotes are doubled so that chain, vendor and slip-number values can sit inside
        ' SQL string literals.
        strSQL &= "WHERE DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL &= "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL &= "AND   DNH_DEN_NO = '" & Replace(cboDen.Text, "'", "''") & "'" & vbCrLf
        ' Only headers whose DNH_TEL_DT is set are loaded.
        strSQL &= "AND   DNH_TEL_DT IS NOT NULL" & vbCrLf
        ' The result is ordered by delivery date, so the header taken below is the one with the
        ' earliest delivery date for this slip number.
        strSQL &= "ORDER BY DNH_NOU_DT" & vbCrLf

        '発注伝票ヘッダー取得
        Call ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNH2", strSQL)

        ' Copy gives a table that is independent of dsDenpyo, so the later changes to dsDenpyo's
        ' tables do not touch this header data.
        dtDenHeader = dsDenpyo.Tables("ITTDNH2").Copy

        '======================
        '発注伝票ヘッダー部作成
        '======================
        If dtDenHeader.Rows.Count = 0 Then
            ' No matching header: message 10 is shown and no rows are built.
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA063")
            Return False
        End If
        ' Only the first header row is used, even when several share the slip number.
        drDenHeader = dtDenHeader.Rows(0)


        strSQL = "SELECT * " & vbCrLf
        strSQL &= "FROM ITTDNM" & vbCrLf
        strSQL &= "WHERE DNM_SYA_CD = '" & Replace(drDenHeader("DNH_SYA_CD") & "", "'", "''") & "'" & vbCrLf
        strSQL &= "AND   DNM_BST_CD = '" & Replace(drDenHeader("DNH_BST_CD") & "", "'", "''") & "'" & vbCrLf
        strSQL &= "AND   DNM_GRP_CD = '" & Replace(drDenHeader("DNH_GRP_CD") & "", "'", "''") & "'" & vbCrLf
        strSQL &= "AND   DNM_MSE_CD = '" & Replace(drDenHeader("DNH_MSE_CD") & "", "'", "''") & "'" & vbCrLf
        strSQL &= "AND   DNM_TRI_CD = '" & Replace(drDenHeader("DNH_TRI_CD") & "", "'", "''") & "'" & vbCrLf
        strSQL &= "AND   DNM_NOU_DT = " & drDenHeader("DNH_NOU_DT") & vbCrLf
        strSQL &= "AND   DNM_DEN_NO = '" & Replace(drDenHeader("DNH_DEN_NO") & "", "'", "''") & "'" & vbCrLf
        strSQL &= "AND   DNM_DEN_EDA = " & drDenHeader("DNH_DEN_EDA") & vbCrLf
        strSQL &= "ORDER BY DNM_GYO_NO" & vbCrLf

        '伝票明細テーブルを削除
        dsDenpyo.Tables.Remove("ITTDNM")
        '発注伝票明細取得
        Call ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNM2", strSQL)

        dtDenMeisai = dsDenpyo.Tables("ITTDNM2").Copy

        ' Select with no filter returns every row as an array, in the DNM_GYO_NO order that the
        ' query produced.
        aryDrDenMeisai = dtDenMeisai.Select

        ' With no detail rows the upper bound is -1, the loop does not run, and intHEADER1 stays
        ' 0.
        intLoopmax = aryDrDenMeisai.GetUpperBound(0)
        'メインループ  = 行内容
        For intI = 0 To intLoopmax
            ' Each detail line becomes one row in the schema's first table. The header columns are
            ' copied onto every row so the report can group by slip.
            drDenpyo = ds.Tables(0).NewRow

            drDenpyo("RA05A_SYA_CD") = drDenHeader("DNH_SYA_CD")
            drDenpyo("RA05A_BST_CD") = drDenHeader("DNH_BST_CD")
            drDenpyo("RA05A_GRP_CD") = drDenHeader("DNH_GRP_CD")
            drDenpyo("RA05A_MSE_CD") = drDenHeader("DNH_MSE_CD")
            drDenpyo("RA05A_TRI_CD") = drDenHeader("DNH_TRI_CD")

            ' Each date has three cases: DBNull becomes an empty string, the era setting routes
            ' the value through GetWareki with the calendar config table, and otherwise the value
            ' is converted to a string.
            If IsDBNull(drDenHeader("DNH_NOU_DT")) Then
                drDenpyo("RA05A_NOU_DT") = String.Empty
            ElseIf DAY_KBN Then
                drDenpyo("RA05A_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(CType(drDenHeader("DNH_NOU_DT"), String), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            Else
                drDenpyo("RA05A_NOU_DT") = CType(drDenHeader("DNH_NOU_DT"), String)
            End If

            drDenpyo("RA05A_DEN_NO") = drDenHeader("DNH_DEN_NO")
            drDenpyo("RA05A_DEN_EDA") = drDenHeader("DNH_DEN_EDA")
            drDenpyo("RA05A_DAT_KBN") = drDenHeader("DNH_DAT_KBN")
            drDenpyo("RA05A_SYA_NM") = drDenHeader("DNH_SYA_NM")
            drDenpyo("RA05A_BST_NM") = drDenHeader("DNH_BST_NM")
            drDenpyo("RA05A_GRP_NM") = drDenHeader("DNH_GRP_NM")
            drDenpyo("RA05A_MSE_NM") = drDenHeader("DNH_MSE_NM")
            drDenpyo("RA05A_BUN_CD") = drDenHeader("DNH_BUN_CD")
            drDenpyo("RA05A_DEN_KBN") = drDenHeader("DNH_DEN_KBN")

            drDenpyo("RA05A_TRI_NM1") = drDenHeader("DNH_TRI_NM1")
            drDenpyo("RA05A_TRI_NM2") = drDenHeader("DNH_TRI_NM2")
            drDenpyo("RA05A_TRI_NM3") = drDenHeader("DNH_TRI_NM3")

            If IsDBNull(drDenHeader("DNH_HAT_DT")) Then
                drDenpyo("RA05A_HAT_DT") = String.Empty
            ElseIf DAY_KBN Then
                drDenpyo("RA05A_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(CType(drDenHeader("DNH_HAT_DT"), String), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            Else
                drDenpyo("RA05A_HAT_DT") = CType(drDenHeader("DNH_HAT_DT"), String)
            End If

            drDenpyo("RA05A_BIN") = drDenHeader("DNH_BIN")
            drDenpyo("RA05A_URI_KBN") = drDenHeader("DNH_URI_KBN")
            drDenpyo("RA05A_BIKO") = drDenHeader("DNH_BIKO")
            drDenpyo("RA05A_FIL_CHR1") = drDenHeader("DNH_FIL_CHR1")
            drDenpyo("RA05A_FIL_CHR2") = drDenHeader("DNH_FIL_CHR2")
            drDenpyo("RA05A_FIL_CHR3") = drDenHeader("DNH_FIL_CHR3")
            drDenpyo("RA05A_FIL_CHR4") = drDenHeader("DNH_FIL_CHR4")
            drDenpyo("RA05A_FIL_CHR5") = drDenHeader("DNH_FIL_CHR5")
            drDenpyo("RA05A_FIL_NUM1") = drDenHeader("DNH_FIL_NUM1")
            drDenpyo("RA05A_FIL_NUM2") = drDenHeader("DNH_FIL_NUM2")
            drDenpyo("RA05A_FIL_NUM3") = drDenHeader("DNH_FIL_NUM3")
            drDenpyo("RA05A_FIL_NUM4") = drDenHeader("DNH_FIL_NUM4")
            ' The fifth numeric filler is always set to 999 instead of being copied from the
            ' header.
            drDenpyo("RA05A_FIL_NUM5") = 999
            If IsDBNull(drDenHeader("DNH_TNH_DT")) Then
                drDenpyo("RA05A_TNH_DT") = String.Empty
            ElseIf DAY_KBN Then
                drDenpyo("RA05A_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(CType(drDenHeader("DNH_TNH_DT"), String), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            Else
                drDenpyo("RA05A_TNH_DT") = CType(drDenHeader("DNH_TNH_DT"), String)
            End If

            ' The JTS date is always printed as stored, with no era conversion.
            If IsDBNull(drDenHeader("DNH_JTS_DT")) Then
                drDenpyo("RA05A_JTS_DT") = String.Empty
            Else
                drDenpyo("RA05A_JTS_DT") = CType(drDenHeader("DNH_JTS_DT"), String)
            End If

            '行内容
            drDenpyo("RA05A_GYO_NO") = aryDrDenMeisai(intI)("DNM_GYO_NO")
            drDenpyo("RA05A_JAN_CD") = aryDrDenMeisai(intI)("DNM_JAN_CD")
            drDenpyo("RA05A_SHO_CD") = aryDrDenMeisai(intI)("DNM_SHO_CD")
            drDenpyo("RA05A_HSH_CD") = aryDrDenMeisai(intI)("DNM_HSH_CD")
            drDenpyo("RA05A_SHO_NM") = aryDrDenMeisai(intI)("DNM_SHO_NM")
            drDenpyo("RA05A_SHO_KKK") = aryDrDenMeisai(intI)("DNM_SHO_KKK")
            drDenpyo("RA05A_SHO_IRO") = aryDrDenMeisai(intI)("DNM_SHO_IRO")
            drDenpyo("RA05A_SHO_SIZ") = aryDrDenMeisai(intI)("DNM_SHO_SIZ")
            drDenpyo("RA05A_IRISU") = aryDrDenMeisai(intI)("DNM_IRISU")
            drDenpyo("RA05A_HTN_SU") = aryDrDenMeisai(intI)("DNM_HTN_SU")
            drDenpyo("RA05A_TANI") = aryDrDenMeisai(intI)("DNM_TANI")
            drDenpyo("RA05A_SU") = aryDrDenMeisai(intI)("DNM_SU")
            drDenpyo("RA05A_GEN_TAN") = aryDrDenMeisai(intI)("DNM_GEN_TAN")
            drDenpyo("RA05A_BAI_TAN") = aryDrDenMeisai(intI)("DNM_BAI_TAN")
            drDenpyo("RA05A_GEN_GAK") = aryDrDenMeisai(intI)("DNM_GEN_GAK")
            drDenpyo("RA05A_BAI_GAK") = aryDrDenMeisai(intI)("DNM_BAI_GAK")
            drDenpyo("RA05A_TEI_SU") = aryDrDenMeisai(intI)("DNM_TEI_SU")
            drDenpyo("RA05A_TEI_HTN") = aryDrDenMeisai(intI)("DNM_TEI_HTN")
            drDenpyo("RA05A_TEI_GEN") = aryDrDenMeisai(intI)("DNM_TEI_GEN")
            drDenpyo("RA05A_TEI_BAI") = aryDrDenMeisai(intI)("DNM_TEI_BAI")
            drDenpyo("RA05A_TEI_GNK") = aryDrDenMeisai(intI)("DNM_TEI_GNK")
            drDenpyo("RA05A_TEI_BIK") = aryDrDenMeisai(intI)("DNM_TEI_BIK")
            ' The detail filler fields 1–5 map to report fields 6–10, because the report's fields
            ' 1–5 already hold the header fillers.
            drDenpyo("RA05A_FIL_CHR6") = aryDrDenMeisai(intI)("DNM_FIL_CHR1")
            drDenpyo("RA05A_FIL_CHR7") = aryDrDenMeisai(intI)("DNM_FIL_CHR2")
            drDenpyo("RA05A_FIL_CHR8") = aryDrDenMeisai(intI)("DNM_FIL_CHR3")
            drDenpyo("RA05A_FIL_CHR9") = aryDrDenMeisai(intI)("DNM_FIL_CHR4")
            drDenpyo("RA05A_FIL_CHR10") = aryDrDenMeisai(intI)("DNM_FIL_CHR5")
            drDenpyo("RA05A_FIL_NUM6") = aryDrDenMeisai(intI)("DNM_FIL_NUM1")
            drDenpyo("RA05A_FIL_NUM7") = aryDrDenMeisai(intI)("DNM_FIL_NUM2")
            drDenpyo("RA05A_FIL_NUM8") = aryDrDenMeisai(intI)("DNM_FIL_NUM3")
            drDenpyo("RA05A_FIL_NUM9") = aryDrDenMeisai(intI)("DNM_FIL_NUM4")
            drDenpyo("RA05A_FIL_NUM10") = aryDrDenMeisai(intI)("DNM_FIL_NUM5")
            drDenpyo("RA05A_KPN_RYU") = aryDrDenMeisai(intI)("DNM_KPN_RYU")

            ' Counts the rows added. Zero means the slip had a header but no lines.
            intHEADER1 += 1
            'データロー追加
            ds.Tables(0).Rows.Add(drDenpyo)

        Next

        ' Reached when a header exists but no detail lines matched. The same message is shown as
        ' for a missing header.
        If intHEADER1 = 0 Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA063")
            Return False
        End If

        ' True means ds now holds a loaded schema and one row per detail line, ready for printing.
        Return True

    End Function

#End Region

#Region "発注No 作成"

    ''' <summary>
    ''' 発注No 作成
    ''' </summary>
    ''' <param name="val">発注Noにしたい数値の配列</param>
    ''' <returns>チェックデジット</returns>
    ''' <remarks></remarks>
    Private Function LPstrGetCheckDigit_cydevik(ByVal val As String) As String
        ' Weights start at 3 for the rightmost digit and then alternate 3, 1, 3, and so on toward
        ' the left.
        Const STARTWEIGHT As Integer = 3 '初めの比重

        Dim weight As Integer = STARTWEIGHT
        Dim ret As Integer = 0
        '配列の要素ごとにtotalを計算する
        'まず、データを筆頭(個数－１）にさかのぼって取り出し、
        ' 比重を乗じた数字をtotalに加える 比重は係数で変えられる
        For i As Integer = val.Length To 1 Step -1
            ' With Option Strict Off, the one-character substring is converted to a number for the
            ' multiplication. The product is stored as a string and turned back into an integer
            ' when added to ret. A non-digit character throws here.
            Dim total As String = val.Substring(i - 1, 1) * weight
            ret += total
            '比重を変える　係数と３を交換
            Select Case weight
                Case 3
                    weight = 1
                Case 1
                    weight = 3
            End Select
        Next

        'チェックデジットを出す
        '最終的にtotalが10の倍数であればindexが0になる　その以外の
        '場合は１０から下1桁目を引いた数が最終的なチェックデジットとなる
        Dim al As String = ret
        ' The last character of the total's decimal text is its ones digit.
        Dim ind As Integer = al.Substring(al.Length() - 1)

        ' Example: for "123", the sum is 3×3 + 2×1 + 1×3 = 14, so the ones digit is 4 and the
        ' result is 10 − 4 = 6. A total such as 20 gives 0.
        If ind = 0 Then
            Return 0
        Else
            ' The Integer result is converted to the declared String return type under Option
            ' Strict Off.
            Return 10 - al.Substring(al.Length() - 1)
        End If

    End Function

#End Region

#Region " ツールバーのイベント "

    ''' <summary>
    ''' ツールボタンが押下された時に発生するイベント
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
        Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        '押下されたのが、下段のメニューか上段のメニューか判定する
        Select Case DirectCast(sender, Control).Name
            ' Both toolbars go through this one handler. The control name tells the lower exit bar
            ' from the main bar.
            Case "ctlToolBar_Exit"
                '閉じるボタン押下時の処理
                Close()

            Case "ctlToolBar"

                ' Buttons are identified by their position in the main toolbar, so reordering the
                ' buttons changes which branch runs.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    Case 0     '「戻る」

                        '変更がある場合は警告メッセージ(保存せずに戻るか？)
                        If blnChange Then
                            ' The dialog title is the form caption up to its first "(". Cancel
                            ' leaves the screen unchanged.
                            If MsgBox("内容が変更されています。", MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Me.Text.Split("("c)(0)) = MsgBoxResult.Cancel Then Return
                        End If

                        ' The back button returns to selection mode. In register and correct modes
                        ' this happens only from input mode (screen mode 1). Delete always
                        ' returns.
                        Select Case intKinouMode

                            Case 0 '登録
                                Select Case intGamenMode
                                    Case 1     '入力モード
                                        '選択モードへ
                                        LPsubChangeMode(0, intKinouMode)
                                End Select
                                Exit Sub

                            Case 1 '訂正
                                Select Case intGamenMode
                                    Case 1     '入力モード
                                        '選択モードへ
                                        LPsubChangeMode(0, intKinouMode)
                                End Select
                                Exit Sub

                            Case 2 '削除
                                '選択モードへ
                                LPsubChangeMode(0, intKinouMode)
                                Exit Sub

                        End Select

                    Case 1      '「登録」

                        '機能モードを設定(登録)
                        intKinouMode = 0

                        ' The function mode is set before the slip-number check, so it stays
                        ' changed even when the check fails and the screen keeps its current mode.
                        If LPblnCheckDenNo(intKinouMode) Then
                            '入力モードに変更
                            LPsubChangeMode(1, intKinouMode)
                        End If

                    Case 2      '「訂正」

                        '機能モードを設定(訂正)
                        intKinouMode = 1

                        If LPblnCheckDenNo(intKinouMode) Then
                            '入力モードに変更
                            LPsubChangeMode(1, intKinouMode)
                        End If

                    Case 3      '「削除」

                        '機能モードを設定(削除)
                        intKinouMode = 2

                        If LPblnCheckDenNo(intKinouMode) Then
                            '入力モードに変更
                            LPsubChangeMode(1, intKinouMode)
                        End If

                    Case 4      '「OK」

                        '時間取得
                        If Format(DateTime.Now, "yyyy").Length < 4 Then
                            Me.strNow = Me.ITZ99Z.p_ITZ09B.EditDateSrash(Mid(Me.ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), Me.ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(DateTime.Now, "HH:mm:ss")
                        Else
                            ' strNow is set once per OK press, before any database step in the
                            ' branches below.
                            Me.strNow = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        '設定された機能モードより分岐
                        Select Case intKinouMode

                            Case 0  '登録

                                Select Case intGamenMode

                                    Case 1                                 '入力モード
                                        '伝票Noチェック
                                        If LPblnIsExistDenNo(Me.cboDen.Text) Then
                                            Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "入力した伝票番号は既に存在するため、データの作成ができませんでした" & vbCrLf & "伝票番号を確認してください" & vbCrLf & vbCrLf & "戻るボタンより、伝票番号入力を再度行なってください", Me.Text)
                                            Exit Sub
                                        End If

                                        'ヘッダーのチェック
                                        If Not LPblnCheckHeader(intKinouMode) Then Exit Sub

                                        '明細のチェック
                                        If Not LPblnCheckDetail(intKinouMode) Then Exit Sub

                                        'DBへのInsert処理
                                        If Not LPblnInsertDB() Then Exit Sub

                                        ' Printing is offered only after the insert succeeds.
                                        ' Either answer then returns to selection mode.
                                        If Me.ITZ99Z.p_ITZ09C.ShowMsgBox(94, "伝票を印刷しますか？", Me.Text) = MsgBoxResult.Yes Then
                                            LPsubPrint()

                                        End If

                                        '選択モードに変更
                                        LPsubChangeMode(0, 0)

                                End Select

                            Case 1   '訂正

                                Select Case intGamenMode

                                    ' Correction runs the same checks as registration but skips
                                    ' the existence check, then updates instead of inserting.
                                    Case 1      '入力モード

                                        'ヘッダーのチェック
                                        If Not LPblnCheckHeader(intKinouMode) Then Exit Sub

                                        '明細のチェック
                                        If Not LPblnCheckDetail(intKinouMode) Then Exit Sub

                                        'DBの更新
                                        If Not LPblnUpdateDB() Then Exit Sub

                                        If Me.ITZ99Z.p_ITZ09C.ShowMsgBox(94, "伝票を印刷しますか？", Me.Text) = MsgBoxResult.Yes Then
                                            LPsubPrint()
                                        End If

                                        '選択モードに変更
                                        LPsubChangeMode(0, 0)

                                End Select

                            ' Deletion has no screen-mode test and no field checks. A failed
                            ' delete keeps the current screen.
                            Case 2   '削除

                                'DBの削除
                                If Not LPblnDeleteDB() Then Exit Sub

                                '選択モードに変更
                                LPsubChangeMode(0, 0)

                        End Select

                    Case 5   '「印刷」

                        LPsubPrint()

                    Case 6 '「明細」

                        ' Form events are switched off while the detail screen runs and switched
                        ' back on after it returns, so changes made by that call do not fire this
                        ' form's handlers.
                        Me.LPsubSetEvent(False)

                        Call LPsubCallITE011()

                        Me.LPsubSetEvent(True)

                End Select

        End Select

    End Sub

#End Region

End Class
