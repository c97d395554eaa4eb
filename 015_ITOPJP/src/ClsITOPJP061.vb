' Confirms a vendor's sent billing data. On the user's go-ahead it collects the distinct billing
' dates of rows at flag 1, moves those rows to flag 2 with a confirm timestamp, and writes
' per-date totals back onto them. OnLoad applies the screen settings and sets the timestamp
' through Disp. btnMake_Click runs Get_Target, then Update_SkyDB and Update_SumSkyDB inside
' transactions on both database objects. Get_Target hands the dates to Update_SumSkyDB through
' Array_Target and TargetCnt, so it must run first.
Imports ITOPJP.ClsITOPJP098

Public Class ClsITOPJP061
    Inherits System.Windows.Forms.Form

#Region "メンバー定数宣言"
    ''' <summary>
    ''' Passed twice to GetConfFile, and used as the name of the config table handed to SetFrmProp.
    ''' </summary>
    Private Const c_STRMODCONF As String = "ITOPJP06"   '画面のコントロール郡
#End Region

#Region "メンバー変数宣言"
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITOPJP098 As ClsITOPJP098
    Private ITO99Z As ITOP.ClsITO99Z
    ''' <summary>
    ''' Distinct SKH_SKY_DT values filled by Get_Target and read by Update_SumSkyDB; stays Nothing
    ''' until a query returns a row.
    ''' </summary>
    Private Array_Target() As Double
    ''' <summary>
    ''' Number of rows Get_Target read; zero stops the confirm before Update_SumSkyDB touches
    ''' Array_Target.
    ''' </summary>
    Private TargetCnt As Double
    ''' <summary>
    ''' Confirm timestamp written to SKH_SKK_DT.
    ''' </summary>
    Private strNow As String
#End Region

#Region "コンストラクタ"
    Public Sub New()
        MyBase.New()

        ' This local Boolean hides the field of the same name, so the field is reached through Me
        ' below and the ClsITZ99Z is built with False.
        Dim ITZ99Z As Boolean
        ITZ99Z = False

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.ITZ99Z = New ITZP.ClsITZ99Z(ITZ99Z)

        Me.ITOPJP098 = New ClsITOPJP098()
    End Sub

    ''' <summary>
    ''' ITO99Z, which every query in this form goes through, is assigned only in this constructor.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.ITZ99Z = paraITZ99Z
        Me.ITO99Z = paraITO99Z
        Me.ITOPJP098 = New ClsITOPJP098()
    End Sub
#End Region

#Region "初期処理"
    ''' <summary>
    ''' 画面起動時処理
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        '画面情報の設定
        If ITZ99Z.p_ITZ09E.GetConfFile("ITOPJP", c_STRMODCONF, c_STRMODCONF) = True Then
            ' Runs only when GetConfFile succeeds; otherwise the form keeps its designer settings,
            ' strNow stays unset until the confirm calls Disp, and the notice label is not filled.
            ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF))

            ' Disp runs when the configuration loads and again before the confirm; it is the only
            ' place strNow is set.
            Call Disp()
            Me.lblName.Text = "※請求データの確定を行なうと、全ての送信済の請求データが確定されます。" & vbCrLf & "確定した請求データは、数量等の訂正処理、請求データの作成処理等を行なうことが出来ませんので、ご注意ください。"
        End If
    End Sub
#End Region

#Region "ボタンイベント"
    ''' <summary>
    ''' 画面上部のボタンが押された時の処理
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        ' Only the first button (index 0) is handled; clicks on any other button do nothing.
        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)

            Case 0  '終了ボタン
                '前の画面に戻る
                Me.Close()

        End Select

    End Sub
#End Region

#Region "画面を表示する"
    ''' <summary>
    ''' 画面を表示する
    ''' </summary>
    Private Sub Disp()
        ' A four-character year is the normal case. When the current culture's yyyy gives fewer
        ' characters, the date is rebuilt from yyMMdd through GetSeireki with the first table of
        ' p_dsiTeranConf. Mid then keeps six characters from the third onward, and EditDateSrash
        ' formats them before the time is appended.
        If Format(Date.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If
    End Sub
#End Region

#Region "請求データ確定"
    ''' <summary>
    ''' 請求データ確定
    ''' </summary>
    Private Sub btnMake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMake.Click
        '確定の押下確認
        If MsgBox("送信済の請求データを確定します" & vbCrLf & "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Get_Target returns False only after an exception it has already shown; a zero count
            ' means no flag 1 rows exist for this chain and vendor.
            If Get_Target() = False Then
                MsgBox("請求データが正常に確定されませんでした")
            ElseIf TargetCnt = 0 Then
                MsgBox("確定対象のデータがありません")
            Else
                '請求データ確定
                Call Disp()
                ' The flag and total updates share one transaction on each database, so a failure
                ' leaves every row as it was (flag 1) and the confirmation can be run again.
                ITO99Z.p_ITZ09D.BeginTrans()
                ' Both transactions are needed: Update_SkyDB writes ITTSKH through ITO99Z and
                ' ITTKSH through ITZ99Z, and Update_SumSkyDB writes through ITO99Z.
                ITZ99Z.p_ITZ09D.BeginTrans()
                If Update_SkyDB() = False Then
                    ITZ99Z.p_ITZ09D.RollbackTrans()
                    ITO99Z.p_ITZ09D.RollbackTrans()
                    MsgBox("請求データが正常に確定されませんでした")
                    Exit Sub
                End If
                '請求合計データ更新
                If Update_SumSkyDB() = False Then
                    ITZ99Z.p_ITZ09D.RollbackTrans()
                    ITO99Z.p_ITZ09D.RollbackTrans()
                    MsgBox("請求データが正常に確定されませんでした")
                    Exit Sub
                End If
                ' Commits run only after both updates succeed; they are two separate commits,
                ' ITZ99Z first.
                ITZ99Z.p_ITZ09D.CommitTrans()
                ITO99Z.p_ITZ09D.CommitTrans()

                MsgBox("請求データを確定しました")
            End If

        End If
    End Sub
#End Region

#Region "確定対象の請求データ取得"
    ''' <summary>
    ''' 確定対象の請求データ取得
    ''' </summary>
    Private Function Get_Target() As Boolean
        Dim strSQL As String
        Dim idx As Double = 0

        Try
            strSQL = ""
            strSQL = " SELECT DISTINCT SKH_SKY_DT " & vbCrLf
            strSQL = strSQL & " FROM ITTSKH " & vbCrLf
            strSQL = strSQL & " WHERE SKH_DEL_F = 0 " & vbCrLf
            strSQL = strSQL & " AND   SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & " AND   SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            ' Only flag 1 rows are targets; Update_SkyDB moves them to 2.
            strSQL = strSQL & " AND   SKH_SKY_FLG = " & 1 & vbCrLf


            With ITO99Z.p_ITZ09D
                If .OpenReader(.p_oleRdr, strSQL) = True Then
                    While .p_oleRdr.Read()
                        ' Sizes the array one past the next slot, so after n rows it holds n+1
                        ' elements with the last left at 0; for example, 3 dates give a length of
                        ' 4.
                        ReDim Preserve Array_Target(idx + 1)
                        Array_Target(idx) = .GetDouble(.p_oleRdr, "SKH_SKY_DT")

                        idx = idx + 1
                    End While
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Else
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If
            End With

            ' TargetCnt counts rows read, not array elements.
            TargetCnt = idx

            Return True
        Catch oExcept As Exception
            ' Every exception is shown to the user and turned into False, which the caller reports
            ' as a failed confirm.
            MsgBox(oExcept.ToString)
            Return False
        End Try
    End Function
#End Region

#Region "請求データ更新"
    ''' <summary>
    ''' 請求データ更新
    ''' </summary>
    Private Function Update_SkyDB() As Boolean
        Dim strSQL As String

        Try
            strSQL = ""
            ' Runs on ITO99Z's connection. Unlike Get_Target, it has no SKH_DEL_F filter, so flag
            ' 1 rows are moved whatever their delete flag.
            strSQL = "  UPDATE ITTSKH SET "
            strSQL = strSQL & " SKH_SKY_FLG = " & 2 & vbCrLf
            ' strNow is set again just before this update runs, so every row gets the click time.
            strSQL = strSQL & ",SKH_SKK_DT = '" & strNow & "'" & vbCrLf
            strSQL = strSQL & " WHERE SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & " AND   SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & " AND   SKH_SKY_FLG = " & 1 & vbCrLf

            ' A failed Execute returns at once, and the caller rolls back both transactions.
            If ITO99Z.p_ITZ09D.Execute(strSQL) = False Then Return False

            strSQL = ""
            ' Same 1-to-2 move for ITTKSH through ITZ99Z, keyed on KSH_FIL_NUM1.
            strSQL = "  UPDATE ITTKSH SET "
            strSQL = strSQL & " KSH_FIL_NUM1 = " & 2 & vbCrLf
            strSQL = strSQL & " WHERE KSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & " AND   KSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & " AND   KSH_FIL_NUM1 = " & 1 & vbCrLf

            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then Return False

            Return True
        Catch oExcept As Exception
            MsgBox(oExcept.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 請求合計データ更新
    ''' </summary>
    Public Function Update_SumSkyDB() As Boolean
        ' For each date in Array_Target, totals the flag 2 rows and stamps the totals onto every
        ' one of them. It reads through the same ITO99Z connection and transaction that
        ' Update_SkyDB just changed. The newly flagged rows are therefore included, along with any
        ' earlier flag 2 rows of the same date.
        Dim strSQL As String
        Dim SumGak As Double
        Dim SumCnt As Double
        Dim idxT As Double = 0


        Try
            ' Visits every element, including the trailing one Get_Target leaves at 0.
            ' Array_Target must not be Nothing, which the caller's TargetCnt check ensures.
            For idxT = 0 To Array_Target.Length - 1
                strSQL = ""
                strSQL = "  SELECT SKH_SKY_DT, SUM(SKH_DEN_GAK) AS SUM_GAK " & vbCrLf
                strSQL = strSQL & " FROM ITTSKH " & vbCrLf
                strSQL = strSQL & " WHERE SKH_DEL_F = 0 " & vbCrLf
                strSQL = strSQL & " AND SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & " AND SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & " AND SKH_SKY_FLG = " & 2 & vbCrLf
                ' GROUP BY on a single date yields at most one row, so the While loop reads one
                ' sum; with no row, SumGak stays 0.
                strSQL = strSQL & " AND SKH_SKY_DT = " & Array_Target(idxT) & vbCrLf
                strSQL = strSQL & " GROUP BY SKH_SKY_DT "


                With ITO99Z.p_ITZ09D
                    If .OpenReader(.p_oleRdr, strSQL) = True Then
                        While .p_oleRdr.Read()
                            SumGak = .GetDouble(.p_oleRdr, "SUM_GAK")
                        End While
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    Else
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    End If
                End With

                'レコード数
                strSQL = ""
                strSQL = " SELECT COUNT(*) AS CNT " & vbCrLf
                ' COUNT(*) over a LEFT JOIN on the eight key columns counts header rows times
                ' their matching ITTSKM rows. For example, a date with one header having 3 matches
                ' and one having none gives 4.
                strSQL = strSQL & "FROM ITTSKH LEFT JOIN ITTSKM ON (" & vbCrLf
                strSQL = strSQL & " ITTSKH.SKH_SYA_CD = ITTSKM.SKM_SYA_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_BST_CD = ITTSKM.SKM_BST_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_MSE_CD = ITTSKM.SKM_MSE_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_SEI_CD = ITTSKM.SKM_SEI_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_TRI_CD = ITTSKM.SKM_TRI_CD) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_NOU_DT = ITTSKM.SKM_NOU_DT) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_DEN_NO = ITTSKM.SKM_DEN_NO) " & vbCrLf
                strSQL = strSQL & " AND (ITTSKH.SKH_REN_NO = ITTSKM.SKM_REN_NO) " & vbCrLf
                strSQL = strSQL & " WHERE ITTSKH.SKH_DEL_F = 0 " & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SKY_FLG = " & 2 & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SKY_DT = " & Array_Target(idxT) & vbCrLf

                With ITO99Z.p_ITZ09D
                    If .OpenReader(.p_oleRdr, strSQL) = True Then
                        While .p_oleRdr.Read()
                            SumCnt = .GetDouble(.p_oleRdr, "CNT")
                        End While
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    Else
                        .p_oleRdr.Close()
                        .p_oleRdr = Nothing
                    End If
                End With

                strSQL = ""
                strSQL = "   UPDATE ITTSKH SET " & vbCrLf
                ' Every flag 2 row of the date gets the same totals; for example, rows with
                ' SKH_DEN_GAK 100 and 250 both get SKH_SKY_GAK 350.
                strSQL = strSQL & "  SKH_SKY_GAK = " & SumGak & vbCrLf
                strSQL = strSQL & " ,SKH_SKY_CNT = " & SumCnt & vbCrLf
                strSQL = strSQL & " WHERE SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & " AND   SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & " AND   SKH_SKY_FLG = " & 2 & vbCrLf
                strSQL = strSQL & " AND   SKH_SKY_DT = " & Array_Target(idxT) & vbCrLf

                If ITO99Z.p_ITZ09D.Execute(strSQL) = False Then Return False
                ' Reset so that a date whose queries return no row writes 0 instead of the
                ' previous date's totals.
                SumGak = 0
                SumCnt = 0
            Next idxT

            Return True
        Catch oExcept As Exception
            MsgBox(oExcept.ToString)
            Return False
        End Try
    End Function
#End Region
End Class
