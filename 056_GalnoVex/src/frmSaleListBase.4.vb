' Exports the rows ticked in a list to a file chosen by the user, then stamps each exported record
' in the database with the current time. Fileout drives the sequence: checkFilePath validates the
' path, makeOutDataSet re-reads each ticked row and records its key in updateWhereAryLst,
' makeCSVfile writes the file, and UpdateDate reuses those stored keys to update the same records
' in one transaction. The chosen path is saved to and read from a general XML settings file under
' DISPLAY_ID. makeOutDataSet must run before UpdateDate, because UpdateDate only updates the keys
' that makeOutDataSet collected.
Partial Public Class frmSaleListBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' データセットを作るメソッド
    ''' </summary>
    ''' <returns>bool</returns>
    Public Overridable Function makeOutDataSet(ByRef Ds As DataSet) As Boolean
        Try
            Dim sqlwhere As WeldeVio.IT2EXHashTable
            Dim ds1 As DataSet
            Dim outFlg As Boolean = False
            ' Ds is ByRef, so a caller may pass Nothing and receive a newly created DataSet.
            If IsNothing(Ds) Then Ds = New DataSet()

            ' The key list is rebuilt on every call, so UpdateDate never touches rows collected by
            ' an earlier export.
            updateWhereAryLst = New ArrayList

            '対象レコードの取得
            For I As Integer = 0 To ListDataDataRowAry.Length - 1
                ' The check column is compared as text without regard to case, so a Boolean True
                ' (CStr gives "True") and the string "true" both count as ticked.
                If CStr(ListDataDataRowAry(I).Item(scr.getExtraValue("CHECK_BOX_KEY"))).ToUpper = "TRUE" Then
                    outFlg = True
                    sqlwhere = New WeldeVio.IT2EXHashTable

                    ' The key text is an SQL expression that formats the first key column to the
                    ' second, so the match is made on that formatted text rather than on the raw
                    ' date value.
                    sqlwhere.Add("format(" & scr.getExtraValue("WHERE_KEY1") & ",'yyyy-mm-dd hh:nn:ss')", ListDataDataRowAry(I).Item(scr.getExtraValue("WHERE_KEY1")))
                    sqlwhere.Add(scr.getExtraValue("WHERE_KEY2"), ListDataDataRowAry(I).Item(scr.getExtraValue("WHERE_KEY2")))
                    scr.setSingleDBData("DSGET", sqlwhere)
                    ' The same key table is stored for UpdateDate, so the rows stamped later are
                    ' exactly the rows fetched here.
                    updateWhereAryLst.Add(sqlwhere)
                    scr.getSingleDBDataSet(ds1, "DSGET")
                    ' Each single-record result is merged into Ds, so Ds ends up holding every
                    ' ticked record.
                    Ds.Merge(ds1.Tables(0))

                End If
            Next
            ' False means nothing was ticked, and Fileout then stops before any file is written or
            ' any row is updated.
            Return outFlg
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' ファイル出力操作成功後データ更新を行う。
    ''' </summary>
    ''' <returns>bool <para>true 成功 false 失敗</para></returns>
    Public Overridable Function UpdateDate(ByVal strType As String) As Boolean

        Dim Source As ZenmeRa.clsBaseEngine
        Try
            Dim MakeDs As New ZenmeRa.clsSQLEdit
            Dim strSql As String
            Dim sqlupdate As WeldeVio.IT2EXHashTable
            Dim newDr As DataRow
            Dim hs As New WeldeVio.IT2EXHashTable

            ' Holds the SET part of the update, which writes the current time into the column
            ' named by strType.
            hs.Add(strType, Now)
            Source = Info.DBECTL.getEngine(scr.getMainDBEngineName_S("DSGET"))

            ' The engine is started with True and ends with engineTransCommit or
            ' engineTransRollBack, so all the row updates are committed together or rolled back
            ' together.
            Source.engineStart(True)
            Source.makeDataRowUpdate(newDr, scr.getExtraValue("UPDATE_SQL_ID"))

            For i As Integer = 0 To updateWhereAryLst.Count - 1
                sqlupdate = New WeldeVio.IT2EXHashTable
                ' Each UPDATE statement combines the SET values in hs with one key table saved by
                ' makeOutDataSet.
                strSql = MakeDs.makeSQLUpdate(newDr, hs, updateWhereAryLst.Item(i), sqlupdate, "")

                Source.executeSQL(strSql)
            Next
            Source.engineTransCommit()
            Return True
        Catch ex As Exception
            Try
                ' Any error from the rollback is ignored, so the caller receives the original
                ' exception.
                Source.engineTransRollBack()
            Catch ex2 As Exception
            End Try
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' DataRowのitemの内容を文字列に変換します。
    ''' </summary>
    Public Overridable Function DrItem2String(ByVal obj As Object) As String
        Try
            ' Both DBNull and Nothing are returned as an empty string, so callers never need a
            ' null check.
            If IsDBNull(obj) = True Then
                Return ""
            ElseIf IsNothing(obj) = True Then
                Return ""
            Else
                Return CType(obj, String)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' ファイルパスを一般設定ファイルに、保存します。
    ''' </summary>
    ''' <param name="strFilePath">保存対象文字列</param>
    Public Overridable Sub setFilePathRec(ByVal strFilePath As String)
        Try
            SettingGn = New WeldeVio.clsGeneralXml(SettingGnFilePath)
            ' If the XML cannot be opened for writing, the method returns without saving and
            ' without telling the user.
            If SettingGn.initWriteXml = False Then
                Exit Sub
            End If
            Call SettingGn.setEditValue(DISPLAY_ID, "FILE_PATH", strFilePath)
            Call SettingGn.xmlFileMake()

        Catch ex As Exception
            ' A failure here only shows an information message and is not rethrown, so the export
            ' is still treated as complete.
            MsgBox("ファイルパスの保存に失敗しました。" & vbNewLine _
                    & "ファイルの出力処理には影響は有りませんので、処理を続行してください。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Text)
        End Try
    End Sub

    ''' <summary>
    ''' ファイルパスを一般設定ファイルから、取得します。
    ''' </summary>
    ''' <returns>取得したデータ</returns>
    Public Overridable Function getFilePathRec() As String
        Try
            SettingGn = New WeldeVio.clsGeneralXml(SettingGnFilePath)
            If SettingGn.initReadXml = False Then
                ' Exit Function here returns Nothing, not "", while an exception returns "".
                Exit Function
            End If
            Return SettingGn.getValue(DISPLAY_ID, "FILE_PATH")
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Any exception from the export is shown with its message and stack trace instead of
            ' ending the application.
            Fileout()
        Catch ex As Exception
            MsgBox("ファイル出力処理に失敗しました" & vbNewLine _
                   & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Me.Text)
        End Try
    End Sub

    Public Overridable Sub Fileout()
        Try
            Dim ds As DataSet
            If checkFilePath() = False Then Exit Sub

            ' The Finally block restores the cursor, including on the early Exit Sub paths below.
            Cursor = Cursors.WaitCursor
            '抽出
            If makeOutDataSet(ds) = False Then
                MsgBox("対象が選択されていません", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Me.Text)
                Exit Sub
            End If

            ' As written here this only returns True, so the export goes straight on to the update
            ' step.
            If makeCSVfile(ds, txtFilePath.Text) = False Then
                MsgBox("ファイル出力処理でエラーが発生しました", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, Me.Text)
                Exit Sub
            End If

            ' The extra value UPDATE_FILE names the column that receives the time stamp.
            UpdateDate(scr.getExtraValue("UPDATE_FILE"))
            setFilePathRec(txtFilePath.Text)

            ' The list is searched again so it shows the newly stamped rows.
            Call SearchButtonClick()

            MsgBox("ファイル出力処理が完了しました", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, Me.Text)

        Catch ex As Exception
            Throw ex
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Function checkFilePath() As Boolean
        Try

            If txtFilePath.Text = String.Empty Then
                MsgBox("ファイルパスが入力されていません", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Me.Text)
                Return False
            ElseIf IO.Directory.Exists(IO.Path.GetDirectoryName(txtFilePath.Text)) = False Then
                MsgBox("入力されたファイルパスはディレクトリが存在しません", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Me.Text)
                Return False
            ElseIf IO.File.Exists(txtFilePath.Text) = True Then
                ' An existing file is accepted only if the user answers Yes to overwriting it.
                If MsgBox("既にファイルが存在します。上書きしますがよろしいですか", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Overridable Function makeCSVfile(ByRef ds As DataSet, ByVal strFilePath As String) As Boolean
        Try

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            If txtFilePath.Text <> String.Empty Then
                ' The dialog starts in the folder of the current path only if that folder exists;
                ' otherwise it starts at C:\.
                If IO.Directory.Exists(IO.Path.GetDirectoryName(txtFilePath.Text)) Then
                    SaveFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(txtFilePath.Text)
                    SaveFileDialog1.FileName = txtFilePath.Text
                Else
                    SaveFileDialog1.InitialDirectory = "C:\"
                End If
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If

            ' The text box changes only when the user confirms the dialog with a non-empty file
            ' name.
            If SaveFileDialog1.ShowDialog() = DialogResult.OK AndAlso SaveFileDialog1.FileName <> String.Empty Then
                txtFilePath.Text = SaveFileDialog1.FileName
            End If

        Catch ex As Exception
            MsgBox("ファイルパスが正しくありません" & vbNewLine _
                   & ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Me.Text)
        End Try
    End Sub

End Class
