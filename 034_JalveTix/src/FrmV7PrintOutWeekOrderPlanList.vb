' Print-out screen for the weekly order plan list. Loading runs InitDisplay before the base load.
' makeXsdDs builds the dataset through the week-list converter only when the report ID matches,
' and otherwise uses the base logic. setWhereComboBox re-sorts the condition boxes once the base
' has filled them, and makeSQLWhere adds a report status condition after the base conditions.
Imports SelsaRex.clsPrintOutProc
Imports WeldeVio.IT2EXHashTable

Public Class FrmV7PrintOutWeekOrderPlanList
    Inherits SelsaRex.FrmV7BasePrintOut

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)

        MyBase.New(paraInfo, "DISP_RptV7PrintOutOrderPlanWeekList")
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    'フォームが Load コマンドを受け取るときに発生します。
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        InitDisplay()
        MyBase.OnLoad(e)

    End Sub

    Overrides Function makeXsdDs(ByRef printProc As SelsaRex.clsPrintOutProc) As Boolean

        Try
            ' The comparison ignores case because of ToUpper; a different report ID falls through
            ' to the base makeXsdDs.
            If SelectReportID.ToUpper = "ORDER_PLAN_WEEK_LIST" Then
                Dim belnedexXSD As New SelsaRex.clsBelnedex_WeekOrderPlanList

                Dim myDs As New DataSet

                ' The code list path is built from Info.DIR_CHAIN_XML, and setXsd fills myDs from
                ' ParentDs and the print's XSD file before printProc takes it.
                belnedexXSD.CodeListFile = IO.Path.Combine(Info.DIR_CHAIN_XML, "CODE_EDIBasicMessage.xml")
                belnedexXSD.setXsd(ParentDs, printProc.strXsdFile, myDs)

                printProc.setXsdDsFromXsdDs(myDs)

            Else
                '通常の出力
                If MyBase.makeXsdDs(printProc) = False Then Return False
            End If

            Return True

        Catch ex As Exception
            ' Any failure, including one inside the base call, shows the message and stack trace
            ' and returns False.
            MsgBox("帳票出力に失敗しました:データセット作成失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

    Public Overrides Sub setWhereComboBox(ByVal strRadioName As String)

        MyBase.setWhereComboBox(strRadioName)

        ' Only cboWhere1 gets a fixed sort here; cboWhere2 keeps whatever the base set.
        cboWhere1.MySorted(1)

        ' Both boxes of a pair follow the first box: TextMode 2 gives MySorted(1), and any other
        ' value gives MySorted(0).
        If cboWhere3.TextMode = 2 Then
            cboWhere3.MySorted(1)
            cboWhere4.MySorted(1)
        Else
            cboWhere3.MySorted(0)
            cboWhere4.MySorted(0)
        End If

        If cboWhere5.TextMode = 2 Then
            cboWhere5.MySorted(1)
            cboWhere6.MySorted(1)
        Else
            cboWhere5.MySorted(0)
            cboWhere6.MySorted(0)
        End If

        If cboWhere7.TextMode = 2 Then
            cboWhere7.MySorted(1)
            cboWhere8.MySorted(1)
        Else
            cboWhere7.MySorted(0)
            cboWhere8.MySorted(0)
        End If

        If cboWhere9.TextMode = 2 Then
            cboWhere9.MySorted(1)
            cboWhere10.MySorted(1)
        Else
            cboWhere9.MySorted(0)
            cboWhere10.MySorted(0)
        End If

    End Sub


    Public Overrides Function makeSQLWhere(ByRef WHash As WeldeVio.IT2EXHashTable) As Boolean

        ' If the base conditions fail, False is returned before any status condition is added.
        If Not MyBase.makeSQLWhere(WHash) Then Return False

        ' New adds a null-value condition on the status column, and reprint adds the same with
        ' "NOT". Otherwise, no status condition is added.
        If Me.rdoNew.Checked Then
            WHash.Add(SelectReportStatusColumn, DBNull.Value)
        ElseIf Me.rdoRe.Checked Then
            WHash.Add(SelectReportStatusColumn, DBNull.Value, "NOT")
        End If


        Return True

    End Function

End Class
