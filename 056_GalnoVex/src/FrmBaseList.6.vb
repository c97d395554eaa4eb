' Builds a base list screen whose layout comes from an XML definition loaded through scr. The
' screen shows database rows in a 15-row list group, filters them with six combo boxes, pages
' through the result, and sets per-row text colour and number formatting. Start-up runs
' MakeInitDisplay, then setComboWhereGroup, then dispList. dispList loads the data, rebuilds the
' combos with their handlers detached, sets the paging and shows page one. Every later step works
' on the shared ListDataDataRowAry and the page number held in txtPageNow. Detail-button clicks go
' to gotoDetailsForm, which a derived screen overrides.
Imports WeldeVio
Imports GarleDex
Imports TelteVik

Partial Public Class FrmBaseList
    Inherits System.Windows.Forms.Form
 
    'データを格納


#Region " Windows フォーム デザイナで生成されたコード "
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: 画面初期表示処理
    '''
    ''' 返り値: 
    '''
    ''' 機能説明: 
    '''
    ''' 備考: 
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub MakeInitDisplay()

        ' Each step depends on the one before: scr must exist and be initialised from the XML file
        ' before the title, group properties, combos or list can be set up.
        Try
            '基本クラスの設定
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            ' The definition file is <DIR_CHAIN_XML>\<DISPLAY_ID>.xml, so each derived screen
            ' picks its layout by setting DISPLAY_ID before this runs.
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, Me.DISPLAY_ID & ".xml"))

            '-------------------------------------------
            'タイトルの設定
            '-------------------------------------------
            Me.Text = scr.getMyTitle()

            '-------------------------------------------
            ' グループボックス内は一括でプロパティをセット
            '-------------------------------------------
            scr.setGroupBoxAllObjectProperty(Me.GrpWhereAdd, False)
            ' The filter group and the list group get different flags (False and True) from the
            ' same bulk setter.
            scr.setGroupBoxAllObjectProperty(Me.grpList, True)

            ' setComboWhereGroup disposes the form if it fails, so the IsDisposed check below
            ' stops the rest of the set-up from running on a dead form.
            setComboWhereGroup()
            If Me.IsDisposed Then Exit Sub

            ' Both groups are enabled only after their properties and combos are set.
            Me.GrpWhereAdd.Enabled = True
            Me.grpList.Enabled = True

            ' The list must be loaded before the detail buttons get handlers, so that a click
            ' always finds rows to read.
            dispList()

            Info.setProcHistory(Me.Text, "画面開始", 0)

            ' Handlers are attached once here; calling this again with True would attach a second
            ' handler to each button.
            setDeitalShowButtonHandle(True)

        Catch ex As Exception
            ' Any start-up failure shows the message and stack trace, then disposes the form
            ' rather than leaving a half-built screen open.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: 検索条件のコンボボックスの設定をする関数
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明:　 
    '''
    ''' 備考:
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub setComboWhereGroup()

        Try

            ' All six combos are set up against the filter group's name, so the filter group owns
            ' their SQL condition settings.
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, Me.cboWhere1)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, Me.cboWhere2)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, Me.cboWhere3)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, Me.cboWhere4)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, Me.cboWhere5)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, Me.cboWhere6)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要:  コンボボックスの選択時の挙動を設定する
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明:　 
    '''
    ''' 備考:
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub setWhereAddComboHandle(ByVal setMode As Boolean)

        Try

            ' True attaches and False detaches the same handler on all six combos; callers pair
            ' the two so that each combo keeps at most one subscription.
            If setMode = True Then

                AddHandler cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere3.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere4.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere5.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere6.SelectedIndexChanged, AddressOf WhereAddComboChanged
            Else
                RemoveHandler cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere3.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere4.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere5.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere6.SelectedIndexChanged, AddressOf WhereAddComboChanged
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: コンボボックスのソートをする
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明: 
    '''
    ''' 備考: 
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub CboSort()
        ' The first three combos get MySorted(True) and the last three get MySorted(False).
        cboWhere1.MySorted(True)
        cboWhere2.MySorted(True)
        cboWhere3.MySorted(True)
        cboWhere4.MySorted(False)
        cboWhere5.MySorted(False)
        cboWhere6.MySorted(False)
    End Sub


    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: リストデータよりコンボボックスの中身を作成する
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明: 
    '''
    ''' 備考: 
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub makeWhereAddCombo()

        Try
            ' The list group's rows are fetched into ListDataDataRowAry, and that same array is
            ' then used to build the filter combos' item lists, so the combos offer only values
            ' present in the loaded data.
            scr.getGroupDBDataRowArray(ListDataDataRowAry, Me.grpList.Name)

            scr.setComboBoxItemFromDataRowGroup(Me.GrpWhereAdd.Name, ListDataDataRowAry)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Attaches (True) or detaches (False) the shared click handler on the fifteen detail buttons
    ''' btnColA1 to btnColA15, one per list row.
    ''' </summary>
    Public Overridable Sub setDeitalShowButtonHandle(ByVal setMode As Boolean)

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
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要:一覧の初期表示処理
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明:　 
    '''
    ''' 備考:
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub dispList()

        ' Detaching the combo handlers before rebuilding the combos stops item changes from
        ' raising SelectedIndexChanged and running a filter search while the combos are only half
        ' filled.
        Try

            ' データの取得
            scr.setGroupDBData(grpList.Name)

            ' Order matters: the combos are built from the freshly loaded rows, and setPaging
            ' resets txtPageNow to 1 before setListShow reads it.
            setWhereAddComboHandle(False)
            makeWhereAddCombo()
            CboSort()
            setPaging()     'ページング設定
            setListShow(0)

            ' Handlers are reattached only after the list is drawn, so from then on user
            ' selections trigger WhereAddComboChanged.
            setWhereAddComboHandle(True)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要:一覧の指定された行数から、一覧を表示する機能
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明:　 
    '''
    ''' 備考: 先頭のデータの行No
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub setListShow(ByVal TopDataRowNo As Integer)

        ' TopDataRowNo is the zero-based offset of the first row to show; the page buttons pass
        ' (page - 1) * 15.
        Try

            scr.setGroupObjectDataBind(Me.grpList.Name, ListDataDataRowAry, TopDataRowNo)
            ' The count passed is the number of rows from the current page onward. With 32 rows it
            ' is 32 on page 1 and 32 - 2 * 15 = 2 on page 3.
            scr.setGroupObjectVisibleFlase(Me.grpList.Name, CInt(ListDataDataRowAry.Length - (txtPageNow.ValueText - 1) * 15))

            ' Colouring and number formatting are reapplied after every bind, because binding
            ' replaces the text they depend on.
            setStatusColor()    ''ステータスによって文字色の変更

            setDeleteUnit()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try


    End Sub

    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要:ステータスによって一覧の文字色を変更する
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明:　 
    '''
    ''' 備考: 
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub setStatusColor()

        Dim objname As String
        Dim obj As Object
        Dim spc As Object
        Dim ln As Integer

        ' spc is the index of the first row on the current page. ln caps the loop at the rows
        ' actually present: with 32 rows on page 3, spc = 30 and ln = 2.
        spc = (txtPageNow.ValueText - 1) * 15
        ln = 15
        If (ListDataDataRowAry.Length - spc) < 15 Then
            ln = ListDataDataRowAry.Length - spc
        End If

        ' Only the first ln row controls are visited, so any blank rows on the last page keep
        ' whatever colour they had before.
        For i As Integer = 1 To ln
            objname = "txtColL" & CStr(i)
            obj = scr.getGroupObject(Me.grpList.Name, objname)
            ' A status cell reading 未確定 turns red; any other text turns black, which resets rows
            ' reused from a previous page.
            If obj.text = "未確定" Then
                obj.ForeColor = Color.Red
            Else
                obj.ForeColor = Color.Black
            End If
        Next
    End Sub


    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: 削除重複の場合、２行目以降を変える
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明:　 
    '''
    ''' 備考:
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub setDeleteUnit()

        Dim objname As String
        Dim obj As Object
        Dim objb As Object
        Dim spc As Object
        Dim ln As Integer

        ' The page arithmetic is the same as in setStatusColor: with 32 rows on page 3, spc = 30
        ' and ln = 2.
        spc = (txtPageNow.ValueText - 1) * 15
        ln = 15
        If (ListDataDataRowAry.Length - spc) < 15 Then
            ln = ListDataDataRowAry.Length - spc
        End If

        For i As Integer = 1 To ln
            objname = "txtColI" & CStr(i)
            obj = scr.getGroupObject(Me.grpList.Name, objname)   ''コードを削除
            objname = "txtColJ" & CStr(i)
            objb = scr.getGroupObject(Me.grpList.Name, objname)   ''２行目以降
            ' When a row's txtColI text is ケース, its txtColJ cell is set to TextMode 0 and cleared.
            ' Otherwise it is set to TextMode 1 with a grouped integer format.
            If obj.text = "ケース" Then
                objb.TextMode = 0
                objb.text = ""
            Else
                objb.TextMode = 1
                objb.FormatText = "#,###,###,##0"
            End If
        Next


    End Sub


    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: コンボボックスが選択された時の処理
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明: 検索機能
    '''
    ''' 備考:　明細遷移のため削除状態でもListDataに残す
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Focus moves to the filter group before the search runs.
        GrpWhereAdd.Focus()
        Try
            Dim strSQLWhere As IT2EXHashTable  'WHER区の文字列取得

            ' The conditions from all combos in the filter group are collected into one hashtable,
            ' which then filters the list rows.
            strSQLWhere = scr.getComboSQLWhere(Me.GrpWhereAdd.Name)  'あいまい検索用ハッシュ
            ' ListDataDataRowAry is replaced by the filtered rows, so paging, colouring and detail
            ' lookups all work on the filtered set.
            scr.getGroupDBDataRowArray(Me.ListDataDataRowAry, Me.grpList.Name, strSQLWhere)

            ' A new filter always returns the list to page 1, with the page count recomputed from
            ' the filtered row count.
            setPaging()     'ページング設定
            setListShow(0)

            ' An empty result still clears the list through setListShow before the message
            ' appears.
            If ListDataDataRowAry.Length = 0 Then
                MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
            End If
            setStatusColor()    ''ステータスによって文字色の変更

            setDeleteUnit()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try
    End Sub

    
    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: 戻る（Exit）ボタン押下時処理
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明: 　
    '''
    ''' 備考: 
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        ' Closing runs OnClosing below, which turns off the combo leave events and writes the
        ' screen-end history entry.
        Me.Close()
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' The combos' leave events are turned off before the form closes.
        cboWhere1.setLeaveEvent(False)
        cboWhere2.setLeaveEvent(False)
        cboWhere3.setLeaveEvent(False)
        cboWhere4.setLeaveEvent(False)
        cboWhere5.setLeaveEvent(False)
        cboWhere6.setLeaveEvent(False)

        Me.Info.setProcHistory(Me.Text, "画面終了", 0)

    End Sub

    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: 詳細ボタン押下時処理
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明:　 
    '''
    ''' 備考: 明細遷移のため削除状態でもListDataに残す
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub btnColA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' DetailCtlFlg blocks a second detail request while one is still open inside
            ' gotoDetailsForm. It is cleared after the call returns, and in the Catch block, so
            ' that an error does not lock the buttons.
            If Not DetailCtlFlg Then
                ' In VB, comparing a string with Nothing treats Nothing as an empty string, so a
                ' button with blank text does nothing.
                If sender.text.trim <> Nothing Then

                    DetailCtlFlg = True

                    Dim Btn As System.Windows.Forms.Button  ''詳細ボタン
                    Btn = CType(sender, Button)

                    Dim str As String
                    Dim objCodeName As String
                    Dim objNumberName As String

                    ' The row number is the button name with its Tag text removed. For example, a
                    ' button named btnColA7 whose Tag holds btnColA gives 7, which selects
                    ' txtColA7 and txtColI7 on the same row.
                    str = Btn.Name.Replace(CType(Btn.Tag, String), "")

                    objCodeName = "txtColA" & str
                    objNumberName = "txtColI" & str

                    ''明細画面へ遷移
                    Me.gotoDetailsForm(scr.getGroupObject(Me.grpList.Name, objCodeName).text, scr.getGroupObject(Me.grpList.Name, objNumberName).text)

                    ' The flag is cleared only after gotoDetailsForm returns.
                    DetailCtlFlg = False

                End If
            End If


        Catch ex As Exception
            DetailCtlFlg = False
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' The default only shows a message with the key; a derived screen overrides this to open its
    ''' own detail form, using the row's code (txtColA) and its txtColI text.
    ''' </summary>
    Public Overridable Sub gotoDetailsForm(ByVal strDetailKeyNo As String, ByVal strDetailDelvFormNo As String)

        Try
            MsgBox("明細画面への遷移は画面ごとによりことなるので、gotoDetailsForm関数をオーバーライドしてください。検索キーは:" & strDetailKeyNo)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub


    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: ページング処理　初期設定
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明: ページング機能　計15行
    '''
    ''' 備考: 
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub setPaging()

        Try
            ' Paging controls appear only when there are more than 15 rows. For 32 rows the page
            ' count is CFM.RoundUp(32 / 15 ≈ 2.13, 0), and the list starts on page 1 with only
            ' Next visible.
            If 15 < ListDataDataRowAry.Length Then   ''15行を超えた場合ページング機能を有効に
                Dim CFM As New ClsFuncMathematics

                txtPageMax.ValueText = CFM.RoundUp(ListDataDataRowAry.Length / 15, 0)
                txtPageNow.ValueText = 1


                txtPageMax.Visible = True
                txtPageNow.Visible = True
                lblPaging.Visible = True

                picBefore.Visible = False
                picNext.Visible = True
            Else
                ' With 15 or fewer rows, the page stays at 1, which keeps the (page - 1) * 15
                ' offsets at zero while the paging controls are hidden.
                txtPageNow.ValueText = 1

                txtPageMax.Visible = False
                txtPageNow.Visible = False
                lblPaging.Visible = False

                picBefore.Visible = False
                picNext.Visible = False
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: ページングBeforeボタン押下時処理
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明:　 
    '''
    ''' 備考: 
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub picBefore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBefore.Click

        ' Previous is shown only when the page moved to is above 1, so in normal use the page
        ' never drops below 1.
        Try

            txtPageNow.ValueText -= 1

            If txtPageNow.ValueText <= 1 Then
                picBefore.Visible = False
                picNext.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True

            End If

            ' The row offset for the new page is (page - 1) * 15, so going back to page 2 shows
            ' rows from offset 15.
            setListShow((txtPageNow.ValueText - 1) * 15)

            setStatusColor()    ''ステータスによって文字色の変更

            setDeleteUnit()


        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' ************************************************************************************************
    ''' 処理概要: ページングNEXTボタン押下時処理
    '''
    ''' 返り値: なし
    '''
    ''' 機能説明:　 
    '''
    ''' 備考: 
    ''' </summary>
    ''' <remarks></remarks>
    ''' *************************************************************************************************
    Public Overridable Sub picNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNext.Click

        ' Next is hidden once the page reaches txtPageMax. Because it is shown only when more
        ' pages remain, the page stays within 1 to txtPageMax.
        Try
            txtPageNow.ValueText += 1

            If txtPageNow.ValueText >= txtPageMax.ValueText Then
                picNext.Visible = False
                picBefore.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True

            End If

            ' Moving from page 1 to page 2 binds rows starting at offset (2 - 1) * 15 = 15.
            setListShow((txtPageNow.ValueText - 1) * 15)

            setStatusColor()    ''ステータスによって文字色の変更

            setDeleteUnit()

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub
End Class
