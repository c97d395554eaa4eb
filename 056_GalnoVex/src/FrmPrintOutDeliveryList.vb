' Prints the delivery list report from a condition-entry form built on the shared print-out base
' form. setWhereComboBox resets the ten condition combos and text boxes, has scr configure each
' control for the chosen radio option, then loads the combo choices, stopping early if loading
' disposed the form. makeSQLWhere adds the new/reprint/all status choice to the base filter.
' outPint runs the print pipeline in a fixed order: initialise the report, build the dataset,
' optionally pad groups with blank rows, build the XSD dataset, then start output. insertBlankRows
' replaces the first table of ParentDs with a copy in which each group of rows sharing the first
' 19 columns is filled out to a multiple of 15 rows.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports GarleDex
Imports WeldeVio
Imports ZenmeRa
Imports IT2ShareInfo
Imports SelsaRex
Imports CaldaLio
Imports System.Runtime.CompilerServices

Partial Public Class FrmPrintOutDeliveryList
    Inherits FrmBasePrintOut
    ''' <summary>
    ''' Public row array for the condition group; makeWhereAddCombo passes it to
    ''' scr.getGroupDBDataRowArray and then hands the same array to the combo fill.
    ''' </summary>
    Public ListDataDataRowAry As DataRow()  '一覧用保持データ

    ''' <summary>
    ''' The display key string is passed to the base form together with the shared info.
    ''' </summary>
    Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo, "DISP_RptPrintOutDeliveryList")
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' InitDisplay runs before the base OnLoad, so the base load logic sees the display already set
    ''' up.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Call InitDisplay()
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Adds nothing to the base dataset build; any exception is shown to the user and reported as
    ''' False, so outPint stops before printing.
    ''' </summary>
    Public Overrides Function makeXsdDs(ByRef printProc As SelsaRex.clsPrintOutProc) As Boolean

        Try
            If MyBase.makeXsdDs(printProc) = False Then Return False

            makeXsdDs = True

        Catch ex As Exception
            MsgBox("帳票出力に失敗しました:データセット作成失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            makeXsdDs = False
        End Try

    End Function


    ''' <summary>
    ''' Rebuilds the condition area whenever the radio selection changes; strRadioName is the key
    ''' scr uses to look up each control's settings.
    ''' </summary>
    Public Overrides Sub setWhereComboBox(ByVal strRadioName As String)
        Const prcName As String = "setWhereComboBox"

        ' Combo events stay off while items are cleared and reloaded, so handlers do not fire on
        ' the intermediate states.
        setcboWhereEvent(False)

        cboWhere1.Items.Clear()
        cboWhere2.Items.Clear()
        cboWhere3.Items.Clear()
        cboWhere4.Items.Clear()
        cboWhere5.Items.Clear()
        cboWhere6.Items.Clear()
        cboWhere7.Items.Clear()
        cboWhere8.Items.Clear()
        cboWhere9.Items.Clear()
        cboWhere10.Items.Clear()


        txtWhere1.Text = ""
        txtWhere2.Text = ""
        txtWhere3.Text = ""
        txtWhere4.Text = ""
        txtWhere5.Text = ""
        txtWhere6.Text = ""
        txtWhere7.Text = ""
        txtWhere8.Text = ""
        txtWhere9.Text = ""
        txtWhere10.Text = ""

        ' Only labels 1 to 5 are configured here, while all ten combos and text boxes are.
        scr.setSimpleObjectProperty(lblWhere1.Name, strRadioName, lblWhere1)
        scr.setSimpleObjectProperty(lblWhere2.Name, strRadioName, lblWhere2)
        scr.setSimpleObjectProperty(lblWhere3.Name, strRadioName, lblWhere3)
        scr.setSimpleObjectProperty(lblWhere4.Name, strRadioName, lblWhere4)
        scr.setSimpleObjectProperty(lblWhere5.Name, strRadioName, lblWhere5)


        scr.setSimpleObjectProperty(cboWhere1.Name, strRadioName, cboWhere1)
        scr.setSimpleObjectProperty(cboWhere2.Name, strRadioName, cboWhere2)
        scr.setSimpleObjectProperty(cboWhere3.Name, strRadioName, cboWhere3)
        scr.setSimpleObjectProperty(cboWhere4.Name, strRadioName, cboWhere4)
        scr.setSimpleObjectProperty(cboWhere5.Name, strRadioName, cboWhere5)
        scr.setSimpleObjectProperty(cboWhere6.Name, strRadioName, cboWhere6)
        scr.setSimpleObjectProperty(cboWhere7.Name, strRadioName, cboWhere7)
        scr.setSimpleObjectProperty(cboWhere8.Name, strRadioName, cboWhere8)
        scr.setSimpleObjectProperty(cboWhere9.Name, strRadioName, cboWhere9)
        scr.setSimpleObjectProperty(cboWhere10.Name, strRadioName, cboWhere10)

        scr.setSimpleObjectProperty(txtWhere1.Name, strRadioName, txtWhere1)
        scr.setSimpleObjectProperty(txtWhere2.Name, strRadioName, txtWhere2)
        scr.setSimpleObjectProperty(txtWhere3.Name, strRadioName, txtWhere3)
        scr.setSimpleObjectProperty(txtWhere4.Name, strRadioName, txtWhere4)
        scr.setSimpleObjectProperty(txtWhere5.Name, strRadioName, txtWhere5)
        scr.setSimpleObjectProperty(txtWhere6.Name, strRadioName, txtWhere6)
        scr.setSimpleObjectProperty(txtWhere7.Name, strRadioName, txtWhere7)
        scr.setSimpleObjectProperty(txtWhere8.Name, strRadioName, txtWhere8)
        scr.setSimpleObjectProperty(txtWhere9.Name, strRadioName, txtWhere9)
        scr.setSimpleObjectProperty(txtWhere10.Name, strRadioName, txtWhere10)

        scr.setSimpleObjectProperty(grpWhere.Name, strRadioName, grpWhere)

        scr.setSimpleObjectProperty(rdoNew.Name, strRadioName, rdoNew)
        scr.setSimpleObjectProperty(rdoRe.Name, strRadioName, rdoRe)
        scr.setSimpleObjectProperty(rdoAll.Name, strRadioName, rdoAll)

        scr.setSimpleObjectProperty(grpData.Name, strRadioName, grpData)

        ' Each "and" label shows only when the even-numbered condition after it is visible as a
        ' combo or a text box; for example, if only txtWhere4 is visible, lblAnd2 shows.
        If cboWhere2.Visible = True Or txtWhere2.Visible = True Then
            lblAnd1.Visible = True
        Else
            lblAnd1.Visible = False
        End If

        If cboWhere4.Visible = True Or txtWhere4.Visible = True Then
            lblAnd2.Visible = True
        Else
            lblAnd2.Visible = False
        End If

        If cboWhere6.Visible = True Or txtWhere6.Visible = True Then
            lblAnd3.Visible = True
        Else
            lblAnd3.Visible = False
        End If

        If cboWhere8.Visible = True Or txtWhere8.Visible = True Then
            lblAnd4.Visible = True
        Else
            lblAnd4.Visible = False
        End If


        If cboWhere10.Visible = True Or txtWhere10.Visible = True Then
            lblAnd5.Visible = True
        Else
            lblAnd5.Visible = False
        End If


        ' setComboWhereGroup and setComboData dispose the form on failure, so each call is
        ' followed by an IsDisposed check to avoid touching disposed controls.
        setComboWhereGroup()
        If Me.IsDisposed Then Exit Sub
        setComboData()
        If Me.IsDisposed Then Exit Sub

        ' Events come back on before sorting; cboWhere1 to 6 use argument 1, cboWhere7 and 8 use
        ' 0, and 9 and 10 are not sorted.
        setcboWhereEvent(True)
        cboWhere1.MySorted(1)
        cboWhere2.MySorted(1)
        cboWhere3.MySorted(1)
        cboWhere4.MySorted(1)
        cboWhere5.MySorted(1)
        cboWhere6.MySorted(1)
        cboWhere7.MySorted(0)
        cboWhere8.MySorted(0)
    End Sub

    ''' <summary>
    ''' Loads the group's database data first, then fills the combos from it; any failure shows a
    ''' message and disposes the form.
    ''' </summary>
    Public Overridable Sub setComboData()
        Const prcName As String = "setComboData"

        Try
            scr.setGroupDBData(grpWhere.Name)
            Call makeWhereAddCombo()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & _
                ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Errors here only show a message and do not dispose, so setWhereComboBox carries on after a
    ''' failed combo fill.
    ''' </summary>
    Public Overridable Sub makeWhereAddCombo()
        Const prcName As String = "makeWhereAddCombo"
        Try
            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpWhere.Name)
            scr.setComboBoxItemFromDataRowGroup(grpWhere.Name, ListDataDataRowAry)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & _
                ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the SQL condition group for each of the ten combos before setComboData loads their
    ''' data.
    ''' </summary>
    Public Overridable Sub setComboWhereGroup()
        Const prcName As String = "setComboWhereGroup"

        Try
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere1)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere2)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere3)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere4)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere5)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere6)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere7)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere8)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere9)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere10)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & _
                ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' If the base filter fails, nothing is added and False is returned.
    ''' </summary>
    Public Overrides Function makeSQLWhere(ByRef WHash As WeldeVio.IT2EXHashTable) As Boolean
        Const prcName As String = "makeSQLWhere"

        If MyBase.makeSQLWhere(WHash) = False Then
            makeSQLWhere = False
            Exit Function
        End If


        ' New adds a status filter on DBNull, Re adds the same filter with "NOT", and the all
        ' option adds no status filter, so rows of both kinds come back.
        If Me.rdoNew.Checked = True Then
            WHash.Add(SelectReportStatusColumn, DBNull.Value)
        ElseIf Me.rdoRe.Checked = True Then
            WHash.Add(SelectReportStatusColumn, DBNull.Value, "NOT")
        End If

        makeSQLWhere = True
    End Function

    ''' <summary>
    ''' Any exception in the pipeline is caught and shown with the form's display name; every early
    ''' exit leaves without output.
    ''' </summary>
    Public Overrides Sub outPint(ByVal intType As Integer)
        Const prcName As String = "outPint"

        Try

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' 帳票出力のインスタンスを作成
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim printProc As New clsPrintOutProc(Info)


            ' The report ID is upper-cased before initialisation; on failure the print object's
            ' error message is shown.
            If printProc.initPrint(Me.SelectReportID.ToUpper) = False Then
                MsgBox("印刷処理に失敗しました" & vbCrLf & _
                    printProc.ERR_MSG)
                Exit Sub
            End If


            If Me.makePrintDataSet(printProc) = False Then
                Exit Sub
            End If

            ' An empty result ends the job with a message, so insertBlankRows never runs on an
            ' empty table.
            If ParentDs.Tables(0).Rows.Count = 0 Then
                MsgBox("該当データは存在しません", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            ' Blank-row padding applies only to the layout chosen by rdoRpt1, and it must run
            ' before makeXsdDs so the padded table is what goes to the report.
            If rdoRpt1.Checked() = True Then
                '区分が変わるごとに１５行に満たない、ブランク行を作る
                Call insertBlankRows()
            End If

            If Me.makeXsdDs(printProc) = False Then
                Exit Sub
            End If

            ' The first startPrintOut flag is False for type 0 and True for type 1; any other
            ' intType produces no output.
            Select Case intType
                Case 0
                    printProc.startPrintOut(False, True)
                Case 1
                    printProc.startPrintOut(True, True)
            End Select

            printProc = Nothing
            System.GC.Collect()


        Catch ex As Exception
            MsgBox("印刷処理に失敗しました" & vbCrLf & _
                ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.DISPLAY_NAME)
        End Try

    End Sub


    ''' <summary>
    ''' Groups consecutive rows by columns 0 to 18 and pads each group to a multiple of 15 rows; the
    ''' input must already be ordered so each group's rows are adjacent, and must have at least 33
    ''' columns.
    ''' </summary>
    Private Sub insertBlankRows()

        Dim dtIN As DataTable = ParentDs.Tables(0)
        ' Clone copies only the schema, so dtOT starts empty and is rebuilt row by row.
        Dim dtOT As DataTable = dtIN.Clone

        Dim newRow As DataRow
        Dim intNum As Integer = 0
        Dim intBlankRows As Integer
        Dim intNumAllRows As Integer = 0
        ' keyAll holds the first 19 column values of the current group; blank rows copy them so
        ' they stay within that group.
        Dim keyAll As New ArrayList

        Dim flg As Boolean

        '名称が変わったらブランク行挿入
        For i As Integer = 0 To dtIN.Rows.Count - 1

            '１行目を比較項目のみにして残す
            If (i = 0) Then
                For j As Integer = 0 To 18
                    keyAll.Add(dtIN.Rows(i).Item(j))
                Next
            End If
            flg = False
            ' A change in any of columns 0 to 18, compared as strings, starts a new group.
            If i > 0 Then
                For j As Integer = 0 To 18
                    If keyAll.Item(j).ToString <> dtIN.Rows(i).Item(j).ToString Then
                        flg = True
                        Exit For
                    End If
                Next
            End If

            'ブランク行が必要な場合は、ブランク行挿入
            If flg Then
                ' intNumAllRows counts the rows of the group just ended; for example, 17 rows
                ' gives 17 Mod 15 = 2, so 13 blank rows are added, while exactly 15 or 30 rows
                ' gives none.
                intNum = 0
                'ブランク行数を取得 
                If intNumAllRows Mod 15 = 0 Then
                    intBlankRows = 0
                Else
                    intBlankRows = 15 - intNumAllRows Mod 15
                End If

                'ブランク行挿入
                While intNum < intBlankRows

                    ' Blank rows carry the previous group's key values and zeros in columns 26 to
                    ' 32; all other columns keep the new row's defaults.
                    newRow = dtOT.NewRow()
                    For j As Integer = 0 To 18
                        newRow(j) = keyAll.Item(j)
                    Next
                    For j As Integer = 26 To 32
                        newRow(j) = 0.0
                    Next

                    dtOT.Rows.Add(newRow)
                    intNum += 1
                End While

                keyAll.Clear()
                For j As Integer = 0 To 18
                    keyAll.Add(dtIN.Rows(i).Item(j))
                Next
                ' The count restarts at 1 because the current row is the first of the new group.
                intNumAllRows = 1
            Else
                ' The first row also passes here with flg False, making the count 1.
                intNumAllRows += 1
            End If

            ' The real row is appended after any padding, so the blank rows close off the previous
            ' group.
            dtOT.Rows.Add(dtIN.Rows(i).ItemArray)

            '最終行で不足がある場合ブランク行挿入
            If (i = dtIN.Rows.Count - 1) Then
                ' After the last row the final group gets the same padding, using keyAll, which by
                ' then holds that group's key.
                intNum = 0

                'ブランク行数を取得 
                If intNumAllRows Mod 15 = 0 Then
                    intBlankRows = 0
                Else
                    intBlankRows = 15 - intNumAllRows Mod 15
                End If

                'ブランク行挿入
                While intNum < intBlankRows

                    newRow = dtOT.NewRow()
                    For j As Integer = 0 To 18
                        newRow(j) = keyAll.Item(j)
                    Next
                    For j As Integer = 26 To 32
                        newRow(j) = 0.0
                    Next

                    dtOT.Rows.Add(newRow)
                    intNum += 1
                End While

            End If

        Next

        ' Add appends the padded table, so it becomes Tables(0) only when no other tables remain
        ' in ParentDs.
        ParentDs.Tables.RemoveAt(0)
        ParentDs.Tables.Add(dtOT)

    End Sub

End Class
