' Serves as a base list screen: it loads its layout from a per-screen XML through scr, fills a
' cmbPayerCd combo and paired cmbStart/cmbEnd period combos from the configured cut-off days, and
' on search fills the grpClaimList group (15 rows per page) and the total boxes from a data set.
' MakeInitDisplay must run first, because it creates scr, sorts cutOffDayAry and sets the
' startDate/endDate fields that the period methods read, and only then attaches the combo and
' detail-button handlers. A completed search sets isSearch, after which a combo change clears the
' list through FormInitialize. Derived forms override gotoDetailsForm to open a detail screen and
' closingFunc to run code while the form closes.
Option Explicit On

Imports WeldeVio
Imports ZenmeRa
Imports IT2ShareInfo

Partial Public Class FrmBaseListIP
    Inherits System.Windows.Forms.Form

#Region "初期処理"
    ''' <summary>
    '''   Screen Load
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    '''   画面を初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub MakeInitDisplay()
        ' Every helper below rethrows into this single Catch, which shows the message and stack
        ' trace and then disposes the form, so a screen that fails part-way is not left open.
        Try
            '*****************************************
            '画面(XML)と関連付け
            '*****************************************
            scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            '画面XML読み込み
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, Me.DISPLAY_ID & ".xml"))
            ' With the OEM flag at 1, the form's icon, background image and ctlGamen are passed to
            ' scr, and the toolbar switches to oemImageList with the exit button on image 0.
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, ctlGamen)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.tbbExit.ImageIndex = 0
            End If

            'タイトル設定
            Me.Text = scr.getMyTitle()

            '*****************************************
            '画面初期化
            '*****************************************
            scr.setGroupBoxAllObjectProperty(Me.GrpTarget, False)
            scr.setGroupBoxAllObjectProperty(Me.grpClaimList, True)

            '使用不能
            SetEnabled(Me.grpClaimList, False)

            '*****************************************
            '総計をグループでもつ
            '*****************************************
            SetTotalGroup()

            '*****************************************
            '条件選択コンボボックス作成
            '*****************************************
            MakeTargetCombo()

            ' イベントハンドラの追加
            SetTargetComboHandle(True)
            ' Both handler sets are attached only after MakeTargetCombo has filled and selected
            ' the combos, so those first selections do not run TargetComboChanged. Each AddHandler
            ' call registers one more time, so True and False calls should alternate.
            SetDeitalShowButtonHandle(True)

            '画面履歴の作成
            info.setProcHistory(Me.Text, "画面開始", 0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + ControlChars.CrLf + ex.Message + ControlChars.CrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    '''   総計をグループでもつ
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub SetTotalGroup()
        ' Only the total boxes visible at this moment are collected. FormInitialize and
        ' SetTotalShow walk this collection, so a box made visible after initialization is neither
        ' cleared nor summed.
        Try
            totalObjCollection = New Collection

            If txtTotal1.Visible Then
                totalObjCollection.Add(txtTotal1)
            End If
            If txtTotal2.Visible Then
                totalObjCollection.Add(txtTotal2)
            End If
            If txtTotal3.Visible Then
                totalObjCollection.Add(txtTotal3)
            End If
            If txtTotal4.Visible Then
                totalObjCollection.Add(txtTotal4)
            End If
            If txtTotal5.Visible Then
                totalObjCollection.Add(txtTotal5)
            End If
        Catch ex As Exception
            ' Rethrows a new exception that carries only the original message text.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   詳細ボタンイベントセット・解除
    ''' </summary>
    ''' <param name="setMode">True:イベントセット、False:イベント解除</param>
    ''' <remarks></remarks>
    Public Overridable Sub SetDeitalShowButtonHandle(ByVal setMode As Boolean)
        ' All fifteen detail buttons share btnColA_Click, which tells them apart by the button
        ' name. Calling this with True twice would run the handler twice per click until it is
        ' removed twice.
        Try
            If setMode = True Then
                AddHandler btnColA1.Click, AddressOf btnColA_Click
                AddHandler btnColA2.Click, AddressOf btnColA_Click
                AddHandler btnColA3.Click, AddressOf btnColA_Click
                AddHandler btnColA4.Click, AddressOf btnColA_Click
                AddHandler btnColA5.Click, AddressOf btnColA_Click
                AddHandler btnColA6.Click, AddressOf btnColA_Click
                AddHandler btnColA7.Click, AddressOf btnColA_Click
                AddHandler btnColA8.Click, AddressOf btnColA_Click
                AddHandler btnColA9.Click, AddressOf btnColA_Click
                AddHandler btnColA10.Click, AddressOf btnColA_Click
                AddHandler btnColA11.Click, AddressOf btnColA_Click
                AddHandler btnColA12.Click, AddressOf btnColA_Click
                AddHandler btnColA13.Click, AddressOf btnColA_Click
                AddHandler btnColA14.Click, AddressOf btnColA_Click
                AddHandler btnColA15.Click, AddressOf btnColA_Click
            Else
                RemoveHandler btnColA1.Click, AddressOf btnColA_Click
                RemoveHandler btnColA2.Click, AddressOf btnColA_Click
                RemoveHandler btnColA3.Click, AddressOf btnColA_Click
                RemoveHandler btnColA4.Click, AddressOf btnColA_Click
                RemoveHandler btnColA5.Click, AddressOf btnColA_Click
                RemoveHandler btnColA6.Click, AddressOf btnColA_Click
                RemoveHandler btnColA7.Click, AddressOf btnColA_Click
                RemoveHandler btnColA8.Click, AddressOf btnColA_Click
                RemoveHandler btnColA9.Click, AddressOf btnColA_Click
                RemoveHandler btnColA10.Click, AddressOf btnColA_Click
                RemoveHandler btnColA11.Click, AddressOf btnColA_Click
                RemoveHandler btnColA12.Click, AddressOf btnColA_Click
                RemoveHandler btnColA13.Click, AddressOf btnColA_Click
                RemoveHandler btnColA14.Click, AddressOf btnColA_Click
                RemoveHandler btnColA15.Click, AddressOf btnColA_Click
            End If
        Catch ex As Exception
            Throw New Exception("ボタンイベント設定に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   コンボイベントセット・解除
    ''' </summary>
    ''' <param name="setMode">True:イベントセット、False:イベント解除</param>
    ''' <remarks></remarks>
    Public Overridable Sub SetTargetComboHandle(ByVal setMode As Boolean)
        ' Only cmbPayerCd and cmbEnd are hooked; cmbStart is not, because TargetComboChanged sets
        ' its index from cmbEnd.
        Try
            If setMode = True Then
                '選択が変わった場合のイベント
                AddHandler cmbPayerCd.SelectedIndexChanged, AddressOf TargetComboChanged
                AddHandler cmbEnd.SelectedIndexChanged, AddressOf TargetComboChanged

            Else
                '選択が変わった場合のイベント
                RemoveHandler cmbPayerCd.SelectedIndexChanged, AddressOf TargetComboChanged
                RemoveHandler cmbEnd.SelectedIndexChanged, AddressOf TargetComboChanged
            End If
        Catch ex As Exception
            Throw New Exception("コンボイベント設定に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   一覧表示をクリアする
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub FormInitialize()
        ' Runs after a condition change that follows a search: it disables the list group, hides
        ' all its rows (count 0), sets every collected total box to 0 and returns paging to a
        ' single hidden page.
        Try

            '入力クリア
            SetEnabled(Me.grpClaimList, False)

            '表(複数)をクリア
            '明細表示ボタンをクリア
            scr.setGroupObjectVisibleFlase(Me.grpClaimList.Name, 0)

            '総計クリア
            For Each obj In totalObjCollection
                ' The assignment is resolved at run time on each collected control, and the 0 is
                ' converted to the control's Text.
                obj.text = 0
            Next

            'ページング初期化
            InitPaging()


        Catch ex As Exception
            Throw New Exception("画面初期化に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   コンボ初期化
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ComboInitialize()
        ' Reselects the first payer and the default period without rebuilding either item list.
        Try
            SelectPayerCd()
            SelectStartEnd()
        Catch ex As Exception
            Throw New Exception("コンボボックス初期化に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   使用不能設定
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <param name="enabledFlg"></param>
    ''' <remarks></remarks>
    Public Overridable Sub SetEnabled(ByVal obj As Object, ByVal enabledFlg As Boolean)
        ' obj is typed Object, so Enabled is looked up at run time; a control without that member
        ' raises an exception that is rethrown with its message only.
        Try
            obj.Enabled = enabledFlg
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   表示非表示設定
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <param name="visibleFlg"></param>
    ''' <remarks></remarks>
    Public Overridable Sub SetVisible(ByVal obj As Object, ByVal visibleFlg As Boolean)
        Try
            ' Same run-time lookup as SetEnabled, applied to Visible.
            obj.Visible = visibleFlg
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
#End Region

#Region "条件表示部・条件検索表示部"
    ''' <summary>
    '''   条件コンボボックスを作成する
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub MakeTargetCombo()
        ' The order is required: the cut-off days must be sorted and the current period found
        ' before MakeComboStartEnd reads cutOffDayAry and endDate, and SelectStartEnd then selects
        ' by the startDate/endDate strings.
        Try
            'リストボックス　支払法人コードのアイテムを作る
            MakeComboPayerCd()

            '支払法人コードの所に空行をいれる
            SelectPayerCd()

            'Itemの更新
            cutOffDayAry = New ArrayList
            ' Sorting after each Add leaves the list ascending once the loop ends, so index 0 is
            ' the earliest cut-off and Count-1 the latest (99 sorts after any day 1 to 31).
            ' GetComboSearchDate depends on that order.
            For Each coloffday As Integer In info.CLAIM_CUTOFFDAY
                cutOffDayAry.Add(coloffday)
                cutOffDayAry.Sort()
            Next

            '現在年月から対象期間を求める
            GetComboSearchDate(Now(), startDate, endDate)

            '条件に存在する対象期間を作る
            MakeComboStartEnd()

            'デフォルト表示
            SelectStartEnd()

        Catch ex As Exception
            Throw New Exception("条件コンボボックス作成に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   支払法人コードアイテム作成
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub MakeComboPayerCd()
        Try
            ' Items are loaded only while the combo holds at most one entry, so repeated calls do
            ' not append duplicates.
            If cmbPayerCd.Items.Count <= 1 Then
                scr.setComboBoxItem(Me.cmbPayerCd.Name, cmbPayerCd, Nothing)
                cmbPayerCd.MySorted(0)
            End If
        Catch ex As Exception
            Throw New Exception("支払法人コードコンボボックス作成に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   締め日から対象期間のアイテムを作成する
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub MakeComboStartEnd()
        Try
            Dim startDateDt As DateTime
            Dim endDateDt As DateTime
            Dim startDateStr As String
            Dim endDateStr As String

            '条件取得
            cmbStart.Items.Clear()
            cmbEnd.Items.Clear()
            ' Type 0 offers only the current period. Type 1 offers about one year of past periods
            ' for each cut-off day. Any other value leaves both combos empty.
            Select Case info.CLAIM_CUTOFFTYPE
                Case 0
                    cmbStart.Items.Add(startDate)
                    cmbEnd.Items.Add(endDate)
                Case 1
                    ' Example with one cut-off of 20, today 2024-03-15 and endDate "20240220": the
                    ' March date 2024-03-20 is later than endDate, so the start moves back to
                    ' 2024-02-20. The bound is 2023-02-20, and the loop adds the periods that end
                    ' on the 20th from February 2024 back to March 2023, twelve in all.
                    For itei = 0 To cutOffDayAry.Count - 1
                        '現在年月から一旦求めてみる
                        startDateDt = GetDate(Now().Year & Now().Month.ToString.PadLeft(2, "0"c) & GetCutOffDay(itei, Now()))

                        '取得した日付から求めた期間が計算した当該期間を越えても
                        If startDateDt > GetDate(endDate) Then
                            '月を戻して取得
                            startDateDt = GetDate(Now().AddMonths(-1).Year & Now().AddMonths(-1).Month.ToString.PadLeft(2, "0"c) & GetCutOffDay(itei, Now().AddMonths(-1)))
                        End If

                        '前期間切れを求める
                        endDateDt = startDateDt.AddYears(-1)     '求める当該期間
                        'startDateDtより古い日付になるまでループする
                        While endDateDt < startDateDt
                            ' Skips any date after the current period's end, so no future period
                            ' is offered.
                            If startDateDt <= GetDate(endDate) Then
                                startDateStr = String.Empty
                                endDateStr = String.Empty
                                ' The strings are reset to empty because GetComboSearchDate fills
                                ' its fallback branches only while the ByRef strings are empty.
                                GetComboSearchDate(startDateDt, startDateStr, endDateStr)
                                cmbStart.Items.Add(startDateStr)
                                cmbEnd.Items.Add(endDateStr)
                            End If
                            ' The month step goes through GetCutOffDay, so a cut-off of 99 lands
                            ' on 28, 29, 30 or 31, whichever ends that month.
                            startDateDt = GetDate(startDateDt.AddMonths(-1).Year & startDateDt.AddMonths(-1).Month.ToString.PadLeft(2, "0"c) & GetCutOffDay(itei, startDateDt.AddMonths(-1)))
                        End While
                    Next
            End Select
        Catch ex As Exception
            Throw New Exception("支払法人コードコンボボックス作成に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   コンボボックス初期値設定
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub SelectPayerCd()
        Try
            '一行目の情報を表示している
            If cmbPayerCd.Items.Count > 0 Then
                ' Selects the first entry whenever the combo has any items, and does nothing when
                ' it is empty.
                cmbPayerCd.SelectedIndex = 0
            End If
        Catch ex As Exception
            Throw New Exception("支払法人コードコンボボックス選択に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   対象期間をデフォルトで表示
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub SelectStartEnd()
        Try
            Me.cmbStart.MySorted(1)
            Me.cmbEnd.MySorted(1)
            ' Type 0 shows only cmbEnd and locks it, because there is one fixed period. Type 1
            ' lets the user pick cmbEnd while cmbStart stays locked and follows it through
            ' TargetComboChanged.
            Select Case info.CLAIM_CUTOFFTYPE
                Case 0
                    cmbEnd.SelectedItem = endDate
                    SetVisible(Me.lblStart, False)
                    SetVisible(Me.cmbStart, False)
                    SetEnabled(Me.cmbEnd, False)
                Case 1
                    cmbStart.SelectedItem = startDate
                    cmbEnd.SelectedItem = endDate
                    SetEnabled(Me.cmbStart, False)
                    SetEnabled(Me.cmbEnd, True)
            End Select
        Catch ex As Exception
            Throw New Exception("対象期間表示に失敗しました" + ex.Message)
        End Try
    End Sub
#End Region

#Region "関連処理"
    ''' <summary>
    '''   この関数の呼び出し元に戻り値を返しています
    ''' </summary>
    ''' <param name="pDate"></param>
    ''' <param name="pStartDate"></param>
    ''' <param name="pEndDate"></param>
    ''' <remarks></remarks>
    Public Overridable Sub GetComboSearchDate(ByVal pDate As Date, ByRef pStartDate As String, ByRef pEndDate As String)
        ' Scans the ascending cut-offs. The end is the last cut-off on or before today's day, and
        ' the start is the day after the previous cut-off. Example with [10,20,99] and pDate
        ' 2024-03-15: only 10 qualifies, so the end is "20240310" and the start is the day after
        ' the 99 cut-off of February, "20240301". The result depends on both ByRef strings coming
        ' in empty.
        Try
            Dim nowDay As Integer

            For itei = 0 To cutOffDayAry.Count - 1
                ' On the last day of a month, the day becomes 99 so that every cut-off, including
                ' the month-end 99, counts as passed.
                If pDate.Day = Date.DaysInMonth(pDate.Year, pDate.Month) Then
                    nowDay = 99
                Else
                    nowDay = pDate.Day
                End If

                '逆順にならべて最初の日付
                If CType(cutOffDayAry.Item(itei), Integer) <= nowDay Then
                    pEndDate = GetYearMonth(False, cutOffDayAry.Item(itei), pDate)
                ElseIf IsNothing(pEndDate) Or pEndDate = String.Empty Then
                    pEndDate = GetYearMonth(False, cutOffDayAry.Item(cutOffDayAry.Count - 1), pDate.AddMonths(-1))
                End If

                ' Single cut-off examples with pDate 2024-03-15: cut-off 20 gives "20240121" to
                ' "20240220", and cut-off 99 gives "20240201" to "20240229". The comparison with
                ' "99" is done on the stored value at run time.
                If cutOffDayAry.Count = 1 Then
                    If cutOffDayAry.Item(itei) = "99" Then
                        pStartDate = pEndDate.Substring(0, 6) + "01"
                    ElseIf cutOffDayAry.Item(itei) > nowDay Then
                        pStartDate = GetYearMonth(True, cutOffDayAry.Item(itei), pDate.AddMonths(-2))
                    Else
                        pStartDate = GetYearMonth(True, cutOffDayAry.Item(itei), pDate.AddMonths(-1))
                    End If
                ElseIf cutOffDayAry.Count > 1 Then
                    '複数締め日の場合、前の日付が成立しないと選択不可との指令
                    If CType(cutOffDayAry.Item(itei), Integer) <= nowDay Then
                        ' The first cut-off's period starts after the last cut-off of the previous
                        ' month; any later cut-off's period starts the day after the cut-off just
                        ' before it in the same month.
                        If itei = 0 Then
                            '一番古い期間の場合、最後の期間の前の月を開始年月とする
                            pStartDate = GetYearMonth(True, cutOffDayAry.Item(cutOffDayAry.Count - 1), pDate.AddMonths(-1))
                        Else
                            '一番古い期間以外の場合、次に古い期間に当たる月を開始年月とする
                            pStartDate = GetYearMonth(True, cutOffDayAry.Item(itei - 1), pDate)
                        End If
                    ElseIf IsNothing(pStartDate) Or pStartDate = String.Empty Then
                        ' When today comes before every cut-off, this is reached. Example with
                        ' [10,20,99] and pDate 2024-03-05: the end falls back to "20240229" and
                        ' the start is the day after February 20, "20240221". This branch needs at
                        ' least two cut-offs, which the ElseIf above guarantees.
                        pStartDate = GetYearMonth(True, cutOffDayAry.Item(cutOffDayAry.Count - 2), pDate.AddMonths(-1))
                        '本日が最初の締め日より前だった場合、最終日締めの月の一件前を選択期間とする
                    End If
                End If
            Next

        Catch ex As Exception
            Throw New Exception("当該対象期間取得に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''  文字列の日付を返してる
    ''' </summary>
    ''' <param name="paraDateFlg"></param>
    ''' <param name="paraDay"></param>
    ''' <param name="paraYM"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetYearMonth(ByVal paraDateFlg As Boolean, ByVal paraDay As Object, ByVal paraYM As Date) As String
        ' Builds an yyyymmdd string from paraYM's year and month plus paraDay. When paraDateFlg is
        ' True, the result is the day after that date. Examples: (False, 10, March 2024) gives
        ' "20240310"; (True, 99, February 2024) moves from 2024-02-29 to "20240301".
        Try
            Dim year As String = String.Empty
            Dim day As String = String.Empty
            Dim rtnDate As String = String.Empty

            ' In a custom format, "/" is the culture's date separator. The Substring(5,2) and
            ' Replace calls below expect it to be a single "/".
            year = paraYM.ToString("yyyy/MM/")
            If paraDay = 99 Then
                day = CStr(Date.DaysInMonth(CInt(year.Substring(0, 4)), _
                                            CInt(year.Substring(5, 2))))
            Else
                day = CStr(paraDay)
            End If
            day = day.ToString.PadLeft(2, "0"c)
            If paraDateFlg Then
                ' The result is yyyymmdd only when the current culture's short date pattern is
                ' yyyy/MM/dd, because only the slashes are removed.
                rtnDate = (CDate(year + day).AddDays(1)).ToShortDateString().Replace("/", String.Empty)
            Else
                rtnDate = (year + day).Replace("/", String.Empty)
            End If
            Return rtnDate
        Catch ex As Exception
            Throw New Exception("当該対象期間取得に失敗しました" + ex.Message)
        End Try
    End Function

    ''' <summary>
    '''   文字列から日付データに変換
    ''' </summary>
    ''' <param name="strDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetDate(ByVal strDate As String) As Date
        ' Expects "yyyymmdd" and rearranges it as month/day/year between # marks before CDate
        ' converts it.
        Try
            '"yyyymmdd"
            Return CDate("#" & strDate.Substring(4, 2) & _
                         "/" & strDate.Substring(6, 2) & _
                         "/" & strDate.Substring(0, 4) & "#")
        Catch ex As Exception
            ' Any failure, such as a string shorter than eight characters, returns Nothing, which
            ' for Date is the default value 0001-01-01 rather than an error.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    '''   Daysを取得
    ''' </summary>
    ''' <param name="i"></param>
    ''' <param name="pEndDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetCutOffDay(ByVal i As Integer, ByVal pEndDate As DateTime) As String
        Try
            Dim day As Integer
            ' 99 stands for the last day of pEndDate's month; for example, February 2024 gives
            ' "29". Other days are zero-padded, so 5 gives "05".
            If cutOffDayAry.Item(i) = 99 Then
                day = Date.DaysInMonth(pEndDate.Year, pEndDate.Month)
            Else
                day = CType(cutOffDayAry.Item(i), Integer)
            End If

            Return day.ToString.PadLeft(2, "0"c)
        Catch ex As Exception
            Throw New Exception("当該対象期間取得に失敗しました" + ex.Message)
        End Try
    End Function
#End Region

#Region "条件選択イベント"
    ''' <summary>
    '''   選択が変わったときに再検索する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overridable Sub TargetComboChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim cmb As IT2EXCcmbBox = CType(sender, IT2EXCcmbBox)
            ' Combos with one item or none are ignored, as in cut-off type 0. A change on cmbEnd
            ' copies its index to cmbStart, which treats the two lists as parallel as
            ' MakeComboStartEnd built them. After a search, the shown list is cleared so it cannot
            ' show results for the old conditions.
            If cmb.Items.Count > 1 Then
                If cmb.Name = Me.cmbEnd.Name Then
                    Me.cmbStart.SelectedIndex = Me.cmbEnd.SelectedIndex
                End If
                If isSearch = True Then FormInitialize()
            End If
        Catch ex As Exception
            MsgBox("条件選択に失敗しました" + ControlChars.CrLf + ex.Message + ControlChars.CrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region "明細表示"
    ''' <summary>
    '''   明細表示ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overridable Sub btnColA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The flag is cleared before the detail screen opens, so further clicks do nothing
            ' until isDetailes is set True again.
            If isDetailes Then
                isDetailes = False
                Dim btn As Button = CType(sender, Button)
                ' The row number is the button name minus its Tag; for example, a name "btnColA3"
                ' with Tag "btnColA" gives "3", which reads "txtColB3" from the list group.
                Dim idx As String = btn.Name.Replace(CType(btn.Tag, String), "")
                Dim shiploc As Object = scr.getGroupObject(Me.grpClaimList.Name, "txtColB" & idx) 'shiplocの取得に変更
                gotoDetailsForm(CType(cmbPayerCd.SelectedItem, String), _
                                shiploc.text, _
                                CType(cmbStart.SelectedItem, String), _
                                CType(cmbEnd.SelectedItem, String))

            End If
        Catch ex As Exception
            MsgBox("明細画面の作成に失敗しました" + ControlChars.CrLf + ex.Message + ControlChars.CrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    '''   明細画面への遷移は画面ごとによりことなるので、この関数をオーバーライドしてください
    ''' </summary>
    ''' <param name="strPayerCd"></param>
    ''' <param name="strShiplocCd"></param>
    ''' <param name="strStart"></param>
    ''' <param name="strEnd"></param>
    ''' <remarks></remarks>
    Public Overridable Sub gotoDetailsForm(ByVal strPayerCd As String, ByVal strShiplocCd As String, ByVal strStart As String, ByVal strEnd As String)
        ' The default only shows a message with the payer key. Each derived screen overrides this
        ' to open its own detail form.
        Try
            '各MDIにより移動処理が異なるため、それぞれの移動処理を実装させます。
            MsgBox("明細画面への遷移は画面ごとによりことなるので、gotoDetailsForm関数をオーバーライドしてください。検索キーは:" + strPayerCd)

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
#End Region

#Region "検索"
    ''' <summary>
    '''   検索ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' This handler has no Try, so an exception rethrown by SearchButtonClick leaves here
        ' unhandled.
        SearchButtonClick()
    End Sub

    ''' <summary>
    '''   検索ボタンクリック時
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub SearchButtonClick()
        ' setPaging must run before SetListShow, because SetListShow reads txtPageNow. The list
        ' group is enabled and isSearch set only when every step has succeeded.
        Try
            GetListData()
            setPaging()
            SetListShow(0)
            SetTotalShow()

            SetEnabled(Me.grpClaimList, True)
            isSearch = True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   データを取得
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub GetListData()
        ' Where values from the payer combo and the start/end pair go into a fresh listHash, scr
        ' queries the list group into listDataSet, and the rows are copied into listDataRowAry,
        ' which paging, display and totals all read.
        Try
            Dim tmpListHash As New IT2EXHashTable()

            'ListHash（検索Where値保存変数）を初期化
            listHash = New IT2EXHashTable()

            '検索Where値をカテゴリー単位にListHashへ保存
            scr.setDBWhereHashWithComboBox(Me.cmbPayerCd, listHash, "")
            scr.setDBWhereHashWithComboBoxFromTo(Me.cmbStart, Me.cmbEnd, listHash)

            'Select前の初期設定
            scr.setGroupDBData(Me.grpClaimList.Name, listHash)

            '最後にデータ取得
            scr.getGroupDBDataSet(listDataSet, Me.grpClaimList.Name)

            '明細表示ボタンの表示有無設定用の列を追加する。
            listDataSet.Tables(0).Columns.Add(CDISP, System.Type.GetType("System.String"))

            '明細表示ボタンの表示有無設定用のデフォルト値設定用配列作成。
            listDataRowAry = listDataSet.Tables(0).Select()

            '明細表示ボタンの表示有無設定用の列にデフォルト値を設定する。
            For Each serDataRow As DataRow In listDataRowAry
                ' Every row gets CDISPTXT in the added CDISP column as its default.
                serDataRow(CDISP) = CDISPTXT
            Next

        Catch ex As Exception
            Throw New Exception("一覧データ取得に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   一覧表示
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub SetListShow(ByVal TopDataRowNo As Integer)
        Try

            ' TopDataRowNo is the index of the first row bound into the group; SearchButtonClick
            ' passes 0 for the first page.
            scr.setGroupObjectDataBind(Me.grpClaimList.Name, listDataRowAry, TopDataRowNo)
            ' Passes the number of rows from the current page on; for example, 40 rows on page 3
            ' gives 40 - 2*15 = 10.
            scr.setGroupObjectVisibleFlase(Me.grpClaimList.Name, CType((listDataRowAry.Length) - ((txtPageNow.ValueText - 1) * 15), Integer)) 'ページングに対応

            If listDataRowAry.Length = 0 Then
                ' The empty-result message is shown after the group has been bound and hidden for
                ' zero rows.
                MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
            End If
        Catch ex As Exception
            Throw New Exception("一覧データ表示に失敗しました" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   総計表示
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub SetTotalShow()
        Try
            Dim fieldNm As String
            Dim totalDec As Long

            ' For each total box, the data column bound to it is summed over all rows. For
            ' example, values 100, 250 and 50 give 400. With no rows the boxes are left unchanged.
            If listDataRowAry.Length > 0 Then
                For Each obj As IT2EXCtextBox In totalObjCollection
                    fieldNm = scr.getSingleBindDBColumnName(obj.Name)

                    For Each tmpDataRow As DataRow In listDataRowAry
                        totalDec += tmpDataRow(fieldNm)
                    Next
                    obj.Text = totalDec
                    ' The running sum is reset so that the next box starts from zero.
                    totalDec = 0
                Next
            End If
        Catch ex As Exception
            Throw New Exception("総計データ表示に失敗しました" + ex.Message)
        End Try
    End Sub
#End Region

#Region "画面終了"


    ''' <summary>
    '''   このフォームを閉じる前の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' The handler does not check e.Button, so any button on ToolBar1 closes the form.
        Me.Close()
    End Sub

    ''' <summary>
    '''   イベントだけ最後に起動
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The closingFunc hook runs before the closing history entry is written.
        closingFunc()
        info.setProcHistory(Me.Text, "画面終了", 0)
    End Sub

    ''' <summary>
    '''   UserI/F
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub closingFunc()
    End Sub
#End Region

#Region "ページング処理"
    ''' <summary>
    '''   ページング処理（画面の制御）
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub setPaging()
        Try
            ' Paging turns on only above 15 rows. For example, 40 rows give 40/15 ≈ 2.67, which is
            ' passed to RoundUp with 0 digits for the page count, and the view starts on page 1
            ' with only "next" visible. Exactly 15 rows or fewer fall back to InitPaging.
            If 15 < listDataRowAry.Length Then
                Dim clm As New ClsFuncMathematics
                txtPageMax.ValueText = clm.RoundUp(CType((listDataRowAry.Length / 15), Decimal), 0)
                txtPageNow.ValueText = 1
                txtPageMax.Visible = True
                txtPageNow.Visible = True
                lblPaging.Visible = True
                picBefore.Visible = False
                picNext.Visible = True
            Else
                InitPaging()
            End If
        Catch ex As Exception
            Throw New Exception("画面の制御に失敗しました(ページング機能)" & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''   ページング処理(初期化)
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub InitPaging()
        Try
            ' Page 1 is kept even while hidden, so SetListShow's count (rows - 0*15) covers every
            ' row.
            txtPageNow.ValueText = 1
            txtPageMax.Visible = False
            txtPageNow.Visible = False
            lblPaging.Visible = False
            picBefore.Visible = False
            picNext.Visible = False
        Catch ex As Exception
            Throw New Exception("画面の制御に失敗しました(ページング機能)" & ControlChars.CrLf & ex.Message)
        End Try
    End Sub
#End Region

End Class
