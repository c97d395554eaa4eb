' Exports, for the current chain and vendor, the slip headers and details of one chosen date to a
' Shift_JIS text file made of fixed-width lines. On load the form fills the date combo from
' distinct non-deleted ITTDNH dates. On submit it opens the chosen file, confirms that matching
' rows exist, loads them into dsTemp and reads the IJYFMT layout into aryCol and the FILE
' settings. CreateSndFile then converts each row through objConfDM and hands the text to
' LP_WriteRecords. Those two methods share objSwriter and intBaseLen and pass the unfinished line
' back and forth as a string, so LP_GetConfigInfo must succeed and the writer must be open before
' CreateSndFile runs.
Imports ITYP

''' <summary>
''' Every database, settings, message and history call goes through ITZ99Z, and OnLoad uses it at
''' once, so it must be assigned before the form loads.
''' </summary>
Public Class ClsITH071
    Inherits ITZP.ClsITZ013

    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Holds the settings of one record kind, built from the IJYFMT rows sharing a KEY2. strRecID
    ''' holds that KEY2 and is its key in aryCol. strUsage, strMultiRec and strMixedRec are compared
    ''' with "YES" and "NO", and intRecLen comes from RECLEN.
    ''' </summary>
    Private Structure structRec
        Public strRecID As String
        Public strIdent As String
        Public strUsage As String
        Public strMultiRec As String
        Public strMixedRec As String
        Public intRecLen As Integer
    End Structure

    Public ITH099 As ClsITH099

    ''' <summary>
    ''' Refilled by LP_CreateDataSet on each submit; CreateSndFile reads its first table.
    ''' </summary>
    Private dsTemp As DataSet
    Private dsTemp2 As DataSet
    ''' <summary>
    ''' Holds the combo text exactly as picked; LP_DataCheckProc uses it unchanged in its filter.
    ''' </summary>
    Private datSyori As String
    Private datEnd As Date

    ''' <summary>
    ''' Built on the IJYRLDM settings by LP_GetConfigInfo; CreateSndFile calls its ConvData for each
    ''' row, so it must exist first.
    ''' </summary>
    Private objConfDM As ITZP.ClsITZ09H

    Private strFileName As String
    ''' <summary>
    ''' Read from the IJYFMT FILE rows. LP_GetConfigInfo rejects the layout when intBaseLen,
    ''' intIdtPos or intIdtLen stays zero, and intBaseLen is the width every output line is padded
    ''' to.
    ''' </summary>
    Private intBaseLen, intIdtLen, intIdtPos As Integer
    Private strIdtLine As String
    ''' <summary>
    ''' Opened in Button_Click before any data check, then written to directly by CreateSndFile and
    ''' LP_WriteRecords.
    ''' </summary>
    Private objSwriter As IO.StreamWriter
    ''' <summary>
    ''' Holds the record settings keyed by strRecID, rebuilt from scratch on each LP_GetConfigInfo
    ''' call.
    ''' </summary>
    Private aryCol As SortedList

    '*-------------------------------------------------------------------------------------------------------
    '*　機能：フォームロード
    '*-------------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Everything below, including the combo fill and the start entry in the history, happens
        ' only when the form's own settings load; otherwise the form opens with an empty date
        ' combo. MyBase.OnLoad is not called here.
        If ITZ99Z.p_ITZ09E.GetConfFile("ITHP", "ClsITH071", "ClsITH071") Then
            '最終入力場所を反映
            ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ClsITH071"))
            ' Restores saved properties of the date label, path label and submit button from the
            ' same settings table.
            ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblSyoriDate, ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ClsITH071"))
            ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, lblpath, ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ClsITH071"))

            ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, btnSubmit, ITZ99Z.p_ITZ09E.p_dsModConf.Tables("ClsITH071"))

            'コントロールバナー名称
            LP_SetDisplayStatus()

            'コンボに日付の表示
            LPblnSetcboDate()
            'フォーム再描画
            Me.Refresh()

            ' Logs the form's start under the current chain and vendor; OnClosed writes the
            ' matching end entry.
            ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
        End If

    End Sub

    '-----------------------------------------------------------------------------------
    '   機能:   閉じると
    '-----------------------------------------------------------------------------------
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        ' Only the first button of ctlToolBar_Exit does anything; clicks on other indexes fall
        ' through the Select.
        Select Case ctlToolBar_Exit.Buttons.IndexOf(e.Button)

            Case 0  '終了
                Me.Close()

        End Select

    End Sub

    ''' <summary>
    ''' This empty override does not call MyBase.OnClosing, so Closing event handlers are not raised
    ''' and the close cannot be cancelled from that event.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    '-------------------------------------------------------------------------------------------------------
    '   機能:   フォーム閉じる
    '-------------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' Passes the same three keys that OnLoad gave to GetConfFile.
        ITZ99Z.p_ITZ09E.DropConfData("ITHP", "ClsITH071", "ClsITH071")

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
                ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                ITZ99Z.p_ITZ09C.GetFormName(Me), _
                ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    '-------------------------------------------------------------------------------------------------------
    '   機能:   コントロールバナー名称表示関数
    '-------------------------------------------------------------------------------------------------------
    Private Sub LP_SetDisplayStatus()

        ' Only the general toolbar is hidden; ctlToolBar_Exit, which carries the close button, is
        ' a separate control.
        ctlToolBar.Visible = False

    End Sub

    Private Sub LPblnSetcboDate()

        Dim strSQL As String
        Dim strCboData() As Object

        strSQL = ""
        ' The format puts slashes after the fourth and sixth digits of DNH_TNH_DT. Because that
        ' text is zero-padded and fixed-width, DISTINCT removes repeats and the descending text
        ' order lists the newest date first.
        strSQL = strSQL & " SELECT DISTINCT format(ITTDNH.DNH_TNH_DT,'0000/00/00') " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        ' Doubling single quotes keeps each code inside its SQL string literal; every query in
        ' this form builds its filters this way.
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "  AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Headers with a zero or null date, or with DNH_DEL_F other than 0, never reach the combo,
        ' so each listed date has at least one undeleted header.
        strSQL = strSQL & "  AND ITTDNH.DNH_TNH_DT <> 0 "
        strSQL = strSQL & "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & "  AND ITTDNH.DNH_DEL_F = 0" & vbCrLf
        strSQL = strSQL & " ORDER BY format(ITTDNH.DNH_TNH_DT,'0000/00/00') DESC"

        ITZ99Z.p_ITZ09G.GetCboString(strCboData, 0, strSQL, True)

        ' The combo is replaced only when the query returned something; when no dates come back,
        ' any items already listed stay.
        If strCboData.GetLength(0) <> 0 Then

            cboSyoriDate.Items.Clear()
            cboSyoriDate.Items.AddRange(DirectCast(strCboData.Clone, Object()))

        End If

    End Sub
    ''' <summary>
    ''' Collects every failing control so that all errors show at once. When both inputs pass, it
    ''' runs the data check, dataset load, layout read and file output, in that order.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        Dim objCol As New Collection

        '選択されたエラーコントロールのエラー表示をクリアする
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)


        '処理対象日が選択されているか確認
        If Trim(cboSyoriDate.Text) = String.Empty Then
            cboSyoriDate.Tag = "作成対象日を選択してください"
            objCol.Add(cboSyoriDate)
        End If
        If Not ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) Then
            txtpath.Tag = "保存パスを入力して下さい"
            objCol.Add(txtpath)
        Else
            strFileName = txtpath.Text

            Try
                ' With append False the file is created or emptied right here, before any data
                ' check, so a run that stops at LP_DataCheckProc still leaves an empty file. Any
                ' exception while opening is reported as a path that does not exist.
                objSwriter = New IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Catch
                txtpath.Tag = "指定したパスは存在しません。"
                objCol.Add(txtpath)
            End Try
        End If

        If objCol.Count > 0 Then
            ITZ99Z.p_ITZ09C.SetCtlError(objCol)
            ' The writer may have opened even though the date was missing, so it is closed before
            ' returning with the errors shown.
            If Not objSwriter Is Nothing Then
                objSwriter.Close()
            End If
        Else
            Try
            '処理実行
            If LP_DataCheckProc() Then

                '選択された納品日の伝票情報を取得
                Cursor = Cursors.WaitCursor

                LP_CreateDataSet()

                ' For most failures LP_GetConfigInfo has already shown its own message, so this
                ' branch adds none.
                If Not LP_GetConfigInfo() Then
                Else

                    If Not CreateSndFile() Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                    Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                    End If


                End If

                '出力ファイル設定の一時データを削除
                ITZ99Z.p_ITZ09E.DropConfData("", "", "IJYFMT")

                Cursor = Cursors.Default

            End If

            Finally
                ' Closes the writer on every path past validation, including when LP_DataCheckProc
                ' finds nothing. CreateSndFile has usually closed it already, and closing a
                ' StreamWriter a second time has no effect.
                objSwriter.Close()
            End Try

        End If


    End Sub
    ''' <summary>
    ''' Returns True only when the count for the chosen date is non-zero. Each False path shows a
    ''' message and closes any reader it opened.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean

        Dim strSQL As String

        ' The combo text is compared directly with the formatted DNH_TNH_DT, so it matches only in
        ' the same slash form the combo was filled with.
        datSyori = cboSyoriDate.Text

        strSQL = "SELECT "
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        ' The LEFT JOIN on all seven keys makes a header without details count once and a header
        ' with n details count n times.
        strSQL = strSQL & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf
        strSQL = strSQL & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & Replace(datSyori, "'", "''") & "'"
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0" & vbCrLf

        '処理対象総計（０でない場合）データ在り
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                If .p_oleRdr.Read Then
                    ' The count is compared with 0 through Visual Basic's implicit conversion. A
                    ' count of 0 shows message 10, while no row or a failed open shows message 5.
                    If .GetString(.p_oleRdr, 0) <> 0 Then
                    Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        .p_oleRdr.Close()
                        Return False
                    End If
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                    .p_oleRdr.Close()
                    Return False
                End If
            Else
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If
            .p_oleRdr.Close()

        End With

        Return True


    End Function

    ''' <summary>
    ''' Loads the chosen date's headers and details into dsTemp as table ITTDNHM, already in output
    ''' order. The combo text goes through CDate and back to yyyy/MM/dd before it is compared with
    ''' the formatted DNH_TNH_DT.
    ''' </summary>
    Private Function LP_CreateDataSet() As Boolean


        Dim strSQL As String
        Dim datTemp As Date

        dsTemp = Nothing
        '指定された納品日の仮伝票情報を取得
        dsTemp = New DataSet
        datTemp = CDate(cboSyoriDate.Text)

        'ワークの設定について、
        strSQL = "SELECT "
        strSQL = strSQL & " ITTDNH.DNH_SYA_CD AS DNH_SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BST_CD AS DNH_BST_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_GRP_CD AS DNH_GRP_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD AS DNH_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD AS DNH_TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT AS DNH_NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DNH_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_EDA AS DNH_DEN_EDA, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SYA_NM AS DNH_SYA_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM AS DNH_MSE_NM, " & vbCrLf
        ' Each of the three name columns receives the full concatenation of all three name parts,
        ' not just its own part.
        strSQL = strSQL & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSQL = strSQL & " AS DNH_TRI_NM1, " & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSQL = strSQL & " AS DNH_TRI_NM2, " & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSQL = strSQL & " AS DNH_TRI_NM3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_HAT_DT AS DNH_HAT_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR1 AS DNH_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS DNH_TNH_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_RCV_DT AS DNH_RCV_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GYO_NO AS DNM_GYO_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD AS DNM_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS DNM_SHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD AS DNM_HSH_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS DNM_SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_IRISU AS DNM_IRISU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HTN_SU AS DNM_HTN_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TANI AS DNM_TANI, " & vbCrLf
        ' Int floors after 0.9 is added, so a fraction of 0.1 or more rounds up: 2.1 gives
        ' Int(3.0) = 3, 2.05 gives Int(2.95) = 2, and 2 gives Int(2.9) = 2.
        strSQL = strSQL & " Int(ITTDNM.DNM_SU + 0.9) AS DNM_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_TAN AS DNM_GEN_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BAI_TAN AS DNM_BAI_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_GAK AS DNM_GEN_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BAI_GAK AS DNM_BAI_GAK," & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_OPT_TAN AS DNM_OPT_TAN " & vbCrLf
        strSQL = strSQL & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf
        strSQL = strSQL & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & Format(datTemp, "yyyy/MM/dd") & "'"
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0" & vbCrLf
        ' Header keys come first, then the detail line number, so all lines of a slip are adjacent
        ' and are written in line order.
        strSQL = strSQL & " order by ITTDNH.DNH_BST_CD,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD, "
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT,ITTDNH.DNH_DEN_NO,ITTDNH.DNH_DEN_EDA,ITTDNM.DNM_GYO_NO " & vbCrLf
        strSQL = strSQL & ""

        dsTemp = Nothing
        ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTDNHM", strSQL)

    End Function

    ''' <summary>
    ''' Walks dsTemp's rows in order, converting each through objConfDM when the DM layout is in
    ''' use. LP_WriteRecords writes the complete lines and returns the unfinished one; whatever is
    ''' left after the last row is written last.
    ''' </summary>
    Private Function CreateSndFile()
        Dim strLines As String

        Dim structCof As structRec
        '出力ファイル準備
        Dim objRows() As DataRow
        Dim intSurRow As Integer
        Dim strTemp As String
        Dim strMix As String

        ' Select() with no filter returns every row of the first table in its stored order.
        objRows = dsTemp.Tables(0).Select()
        datEnd = Now

        '   indicar archivo seleccionado y settings
        objSwriter.NewLine = vbCrLf

        '   transportar informacion
        For intSurRow = objRows.GetLowerBound(0) To objRows.GetUpperBound(0)


            '行毎にレコードの設定情報を取得する
            structCof = aryCol.Item("DM")

            ' aryCol.Item returns Nothing when there is no DM key, and that converts to an empty
            ' structRec whose strUsage is not "YES". In that case no row is written and the writer
            ' is only closed.
            If structCof.strUsage = "YES" Then

                '行の情報を出力形式に変換して取得する
                objConfDM.ConvData(objRows(intSurRow), strTemp, True)

                '取得したレコードをセットする
                strLines = LP_WriteRecords(strLines, strTemp, structCof, strMix)

                ' Remembers DM's mixed flag for the next call. It starts as Nothing, which Visual
                ' Basic's = treats as an empty string, so on the first row it is not "NO" and
                ' strLines counts as empty.
                strMix = structCof.strMixedRec

            End If

        Next


        ' Whatever LP_WriteRecords left pending is padded to intBaseLen and written as the final
        ' line; a blank remainder is dropped.
        If Trim(strLines) = String.Empty Then
        Else
            strLines = ITZ99Z.p_ITZ09A.RPadB(strLines, intBaseLen)
            objSwriter.WriteLine(strLines)
        End If

        objSwriter.Close()

        ' Returns True whenever the loop completes; a failure can only surface as an exception.
        Return True
        

    End Function

    ''' <summary>
    ''' strOld is the unfinished line, strNew the newly converted record and strOldMixed the
    ''' previous record's mixed flag. Writes whatever lines become complete and returns the new
    ''' unfinished line, or empty when none is left.
    ''' </summary>
    Private Function LP_WriteRecords(ByVal strOld As String, ByVal strNew As String, _
        ByVal paraStruct As structRec, ByVal strOldMixed As String) As String

        Dim intLen As Integer
        ' A mixed record shares lines with other records. After a record whose flag was "NO", the
        ' pending line is flushed and the new record starts a fresh one; otherwise records keep
        ' appending until the next one would pass intBaseLen.
        If paraStruct.strMixedRec = "YES" Then
            If strOldMixed = "NO" Then
                If strOld <> String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
                strOld = strOld & strNew
                Return strOld
            Else
                ' Worked case, with lengths as returned by LenB and intBaseLen 128: 80 pending
                ' plus 48 new gives 128, so both go out as one line and nothing stays pending.
                ' With 60 new the total is 140, so the 80 are padded to 128 and written, and the
                ' 60 become pending.
                intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                If intLen > intBaseLen Then
                    If strOld = String.Empty Then
                        objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                    Else
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = strNew
                        Return strOld
                    End If
                ElseIf intLen = intBaseLen Then
                    If strOld = String.Empty Then
                        objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                        Return strOld
                    Else
                        strOld = strOld & strNew
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    End If
                Else
                    strOld = strOld & strNew
                    Return strOld
                End If
            End If
            ' This is reached only when nothing was pending and the new record, written above,
            ' passed intBaseLen; the multi-record rules below then leave nothing pending.
            If paraStruct.strMultiRec = "YES" Then
                If strOldMixed = "NO" Then
                    If strOld <> String.Empty Then
                        strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                        objSwriter.WriteLine(strOld)
                        strOld = String.Empty
                        Return strOld
                    Else
                        strOld = strOld & strNew
                    End If
                Else
                    intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
                    If intLen > intBaseLen Then
                        If strOld = String.Empty Then
                        Else
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                        End If
                    ElseIf intLen = intBaseLen Then
                        If strOld = String.Empty Then
                        Else
                            strOld = strOld & strNew
                            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                            objSwriter.WriteLine(strOld)
                            strOld = String.Empty
                        End If
                    Else
                        strOld = strOld & strNew
                    End If
                End If
            End If
        ElseIf paraStruct.strMultiRec = "YES" Then
            intLen = ITZ99Z.p_ITZ09A.LenB(strOld) + ITZ99Z.p_ITZ09A.LenB(strNew)
            If intLen > intBaseLen Then
                If strOld = String.Empty Then
                    ' A record over intBaseLen with nothing pending is written alone, and strOld
                    ' stays empty.
                    objSwriter.WriteLine(ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen))
                Else
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = strNew
                End If
            ElseIf intLen = intBaseLen Then
                If strOld = String.Empty Then
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strNew, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                Else
                    strOld = strOld & strNew
                    strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                    objSwriter.WriteLine(strOld)
                    strOld = String.Empty
                End If
            Else
                strOld = strOld & strNew
            End If
        Else
            ' Single records never share a line: any pending line is flushed first, then the new
            ' record is padded and written alone, leaving nothing pending.
            If strOld <> String.Empty Then
                strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
                objSwriter.WriteLine(strOld)
                strOld = String.Empty
            End If
            strOld = strOld & strNew
            strOld = ITZ99Z.p_ITZ09A.RPadB(strOld, intBaseLen)
            objSwriter.WriteLine(strOld)
            strOld = String.Empty
        End If
        Return strOld

    End Function

    ''' <summary>
    ''' FILE rows set the line width and identifier fields. Every other row adds one KEY3 setting to
    ''' the record of its KEY2, and that record is checked and stored in aryCol whenever KEY2
    ''' changes and once more after the loop. Stops with False at the first problem, showing a
    ''' message in all but one case.
    ''' </summary>
    Private Function LP_GetConfigInfo()


        ' Both are reset first, so a failed read leaves no layout from an earlier submit behind.
        aryCol = Nothing
        aryCol = New SortedList
        objConfDM = Nothing

        '出力ファイル構成の設定ファイルを読み込む
        If Not ITZ99Z.p_ITZ09E.GetConfFile(String.Empty, String.Empty, "IJYFMT") Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", Me.Text)
            Return False
        End If

        Dim intNo As Integer
        Dim objRows() As DataRow
        objRows = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("IJYFMT").Select("", "KEY1 ASC,KEY2 ASC")

        '設定ファイル内有無チェック
        If objRows.GetUpperBound(0) <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", Me.Text)
            Return False
        End If

        '設定ファイル内容判定
        Dim strGid As String
        strGid = String.Empty

        Dim structStg As structRec

        intBaseLen = 0
        intIdtPos = 0
        intIdtLen = 0
        strIdtLine = String.Empty
        Dim intCnt As Integer
        intCnt = 0

        'レコード情報初期化
        structStg.strIdent = String.Empty
        structStg.strUsage = String.Empty
        structStg.strMultiRec = "NO"
        structStg.strMixedRec = "NO"
        structStg.intRecLen = 0
        structStg.strRecID = String.Empty

        For intNo = objRows.GetLowerBound(0) To objRows.GetUpperBound(0)
            ' KUBUN, KEY1 and KEY2 must be set on every row, FILE rows included.
            If IsDBNull(objRows(intNo).Item("KUBUN")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", Me.Text)
                Return False
            End If
            If IsDBNull(objRows(intNo).Item("KEY1")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", Me.Text)
                Return False
            End If
            If IsDBNull(objRows(intNo).Item("KEY2")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", Me.Text)
                Return False
            End If

            If objRows(intNo).Item("KEY1") = "FILE" Then

                ' Unknown FILE keys are ignored, and a later row with the same KEY2 overwrites an
                ' earlier value.
                Select Case objRows(intNo).Item("KEY2")
                    Case "BASELEN"
                        intBaseLen = CInt(objRows(intNo).Item("VALUE"))
                    Case "IDTPOS"
                        intIdtPos = CInt(objRows(intNo).Item("VALUE"))
                    Case "IDTLEN"
                        intIdtLen = CInt(objRows(intNo).Item("VALUE"))
                    Case "IDTLINE"
                        strIdtLine = CStr(objRows(intNo).Item("VALUE"))
                    Case Else
                        'なにもしない
                End Select

            Else

                ' A record row without KEY3 ends the read with False but shows no message, unlike
                ' the other checks.
                If IsDBNull(objRows(intNo).Item("KEY3")) Then
                    Return False
                End If

                'レコード毎の設定
                If strGid = String.Empty Then
                    strGid = objRows(intNo).Item("KEY2")
                End If

                'レコード切り替わり時に保存要素チェック
                If objRows(intNo).Item("KEY2") <> strGid Then

                    ' A finished record needs USAGE. When it is "YES", the record also needs IDENT
                    ' and a non-zero RECLEN; a record not in use is stored without those checks.
                    If structStg.strUsage = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
                        Return False
                    Else

                        If structStg.strUsage = "YES" Then
                            If structStg.strIdent = String.Empty Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                                Return False
                            End If
                            If structStg.intRecLen = 0 Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                                Return False
                            End If
                        End If

                    End If

                    ' SortedList.Add throws ArgumentException when the strRecID is already stored,
                    ' so each KEY2 must form one contiguous group.
                    aryCol.Add(structStg.strRecID, structStg)
                    intCnt = intCnt + 1
                    'レコード情報初期化
                    structStg = New structRec
                    structStg.strIdent = String.Empty
                    structStg.strUsage = String.Empty
                    structStg.strMultiRec = "NO"
                    structStg.strMixedRec = "NO"
                    structStg.intRecLen = 0
                    structStg.strRecID = String.Empty
                    strGid = objRows(intNo).Item("KEY2")

                End If

                '設定情報を要素テーブルに追加
                structStg.strRecID = objRows(intNo).Item("KEY2")
                Select Case objRows(intNo).Item("KEY3")
                    Case "IDENT"
                        If IsDBNull(objRows(intNo).Item("VALUE")) Then
                            structStg.strIdent = String.Empty
                        Else
                            structStg.strIdent = CStr(objRows(intNo).Item("VALUE"))
                        End If
                    Case "USAGE"
                        If IsDBNull(objRows(intNo).Item("VALUE")) Then
                            structStg.strIdent = String.Empty
                        Else
                            structStg.strUsage = CStr(objRows(intNo).Item("VALUE"))
                        End If
                    Case "MULTIREC"
                        If Not IsDBNull(objRows(intNo).Item("VALUE")) Then
                            ' A null VALUE keeps "NO"; any other value is stored as given, and
                            ' only "YES" changes how LP_WriteRecords packs lines.
                            structStg.strMultiRec = objRows(intNo).Item("VALUE")
                        End If
                    Case "MIXEDREC"
                        If Not IsDBNull(objRows(intNo).Item("VALUE")) Then
                            structStg.strMixedRec = objRows(intNo).Item("VALUE")
                        End If
                    Case "RECLEN"
                        ' A non-numeric RECLEN becomes 0, which fails the length check when the
                        ' record is in use.
                        If Not IsNumeric(objRows(intNo).Item("VALUE")) Then
                            structStg.intRecLen = 0
                        Else
                            structStg.intRecLen = CInt(objRows(intNo).Item("VALUE"))
                        End If
                End Select


            End If

        Next

        '設定ファイル内有無チェック
        If structStg.strUsage = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード使用有無未設定", Me.Text)
            Return False
        End If

        If structStg.strUsage = "YES" Then
            If structStg.strIdent = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子未設定", Me.Text)
                Return False
            End If
            If structStg.intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード長未設定", Me.Text)
                Return False
            End If
        End If
        ' The last group is never followed by a KEY2 change, so it is checked above and stored
        ' here. When the layout has only FILE rows, the still-empty strUsage ends the read at the
        ' first of those checks.
        aryCol.Add(structStg.strRecID, structStg)
        intCnt = intCnt + 1

        ' The FILE values are checked only after all records, so a missing width is reported only
        ' when every record passed.
        If intBaseLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", Me.Text)
            Return False
        End If
        If intIdtPos = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子位置未設定", Me.Text)
            Return False
        End If
        If intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_識別子項目長未設定", Me.Text)
            Return False
        End If

        structStg = Nothing

        'レコード構造うまく定義できたかチェック
        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル構成情報未登録", Me.Text)
            Return False
        End If

        '仮伝票データ情報を取得する為のクラスインスタンス化
        objConfDM = New ITZP.ClsITZ09H(ITZ99Z, "IJYRLDM")

        ' GetRecordInf is required only when DM is in use; a missing DM key yields an empty
        ' structRec and skips it.
        structStg = aryCol.Item("DM")
        If structStg.strUsage = "YES" Then
            If Not objConfDM.GetRecordInf() Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票明細情報を構成できません", Me.Text)
                objConfDM = Nothing
                Return False
            End If
        End If

        Return True


    End Function

    ''' <summary>
    ''' Starts the dialog in the WKPATH system setting, or in c:\ when that setting is not found,
    ''' and copies the chosen path into txtpath only on OK. Button_Click later opens whatever that
    ''' text names.
    ''' </summary>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkpath.Click


        Dim strPath As String
        Dim drSYS() As DataRow

        With ITZ99Z.p_ITZ09E
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), drSYS) Then
                strPath = drSYS(0).Item("VALUE")
            Else
                strPath = "c:\"
            End If
        End With

        '保存ファイル選択ダイアログ
        ctlDlg.InitialDirectory = ITZ99Z.Combine(strPath, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 preselects the all-files filter.
        ctlDlg.FilterIndex = 2
        ' Puts the process's current directory back once the dialog closes.
        ctlDlg.RestoreDirectory = True
        If ctlDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If

    End Sub
End Class
