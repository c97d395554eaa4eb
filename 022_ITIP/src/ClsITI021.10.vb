' Handles per-row interaction on the list screen and builds the approval updates for its rows.
' Each visible row's print checkbox writes its state into the shared clcLine array at an offset
' from intStartRow. Each row's detail button opens ClsITI022 as a modal dialog for the matching
' drcDen record, found from the scroll bar position. Two functions turn the approval flag in
' clcLine(i) into UPDATE statements, one for ITTSSH and one for ITTKSH, both stamped with
' p_STRUpdateTime. They only return SQL text and leave running it to the caller.
Option Strict Off
Option Explicit On

Partial Public Class ClsITI021
    Inherits System.Windows.Forms.Form

#Region "Constのエリア"
#End Region

#Region "変数のエリア"

#End Region

#Region "構造体定義のエリア"
    '-------------------------------------------------------
    '呼数
    '-------------------------------------------------------
    Public Structure strLine
        '手配部品番号有りの場合のみ
        Public wk_strSyaCD As String                '車種コード
        ''' <summary>
        ''' Together with wk_strSyaCD above, the fields through wk_strRenNO form the row key for the
        ''' update statements below. All eight go into the ITTSSH WHERE clause, and ITTKSH uses
        ''' every one except wk_strRenNO.
        ''' </summary>
        Public wk_strBstCD As String                '仕向コード
        Public wk_strMseCD As String                '見世コード
        Public wk_strSeiCD As String                '正区分
        Public wk_strTriCD As String                '取引先コード
        ''' <summary>
        ''' Held as Integer, so both update functions write it into the SQL as an unquoted number
        ''' rather than a quoted string.
        ''' </summary>
        Public wk_intNouDT As Integer               '納期日付
        Public wk_strDenNO As String               '伝票№
        Public wk_strRenNO As String                '連番号
        Public wk_strSiire As String                '仕入先コード
        ''' <summary>
        ''' Set true or false by ChkPrint_CheckedChanged whenever the matching on-screen checkbox
        ''' changes.
        ''' </summary>
        Public wk_blnPrint As Boolean               '印刷指示
        ''' <summary>
        ''' Source of the approval flag: true writes '1' and false writes '0' in both update
        ''' functions.
        ''' </summary>
        Public wk_blnShounin As Boolean             '承認
        ''' <summary>
        ''' Overwritten by LPstrSQLSSHUpd to mirror wk_blnShounin each time that statement is built;
        ''' LPstrSQLKSHUpd leaves it alone.
        ''' </summary>
        Public wk_blnchkShounin As Boolean          '承認チェック
        Public wk_strSaiFLG As String               '最終伝票フラグ
    End Structure
#End Region

#Region " コントロールエリア "

#End Region

#Region "イベント処理エリア"

    ''' <summary>
    ''' Keeps clcLine in step with the ten print checkboxes. The control name picks the offset:
    ''' ChkPrintN writes to clcLine(intStartRow + N - 1), so with intStartRow at 4, ChkPrint3
    ''' updates clcLine(6). The index is taken from intStartRow at the moment of the event, so
    ''' intStartRow must already point at the record shown in the first row.
    ''' </summary>
    Private Sub ChkPrint_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPrint1.CheckedChanged, ChkPrint2.CheckedChanged, ChkPrint3.CheckedChanged, ChkPrint5.CheckedChanged, ChkPrint4.CheckedChanged, ChkPrint6.CheckedChanged, ChkPrint7.CheckedChanged, ChkPrint8.CheckedChanged, ChkPrint9.CheckedChanged, ChkPrint10.CheckedChanged

        Select Case DirectCast(sender, System.Windows.Forms.Control).Name
            Case "ChkPrint1"
                '印刷指示チェック設定
                If ChkPrint1.Checked = True Then
                    clcLine(intStartRow).wk_blnPrint = True
                Else
                    clcLine(intStartRow).wk_blnPrint = False
                End If

            Case "ChkPrint2"
                '印刷指示チェック設定
                If ChkPrint2.Checked = True Then
                    clcLine(intStartRow + 1).wk_blnPrint = True
                Else
                    clcLine(intStartRow + 1).wk_blnPrint = False
                End If

            Case "ChkPrint3"
                '印刷指示チェック設定
                If ChkPrint3.Checked = True Then
                    clcLine(intStartRow + 2).wk_blnPrint = True
                Else
                    clcLine(intStartRow + 2).wk_blnPrint = False
                End If

            Case "ChkPrint4"
                '印刷指示チェック設定
                If ChkPrint4.Checked = True Then
                    clcLine(intStartRow + 3).wk_blnPrint = True
                Else
                    clcLine(intStartRow + 3).wk_blnPrint = False
                End If

            Case "ChkPrint5"
                '印刷指示チェック設定
                If ChkPrint5.Checked = True Then
                    clcLine(intStartRow + 4).wk_blnPrint = True
                Else
                    clcLine(intStartRow + 4).wk_blnPrint = False
                End If

            Case "ChkPrint6"
                '印刷指示チェック設定
                If ChkPrint6.Checked = True Then
                    clcLine(intStartRow + 5).wk_blnPrint = True
                Else
                    clcLine(intStartRow + 5).wk_blnPrint = False
                End If

            Case "ChkPrint7"
                '印刷指示チェック設定
                If ChkPrint7.Checked = True Then
                    clcLine(intStartRow + 6).wk_blnPrint = True
                Else
                    clcLine(intStartRow + 6).wk_blnPrint = False
                End If

            Case "ChkPrint8"
                '印刷指示チェック設定
                If ChkPrint8.Checked = True Then
                    clcLine(intStartRow + 7).wk_blnPrint = True
                Else
                    clcLine(intStartRow + 7).wk_blnPrint = False
                End If
            Case "ChkPrint9"
                '印刷指示チェック設定
                If ChkPrint9.Checked = True Then
                    clcLine(intStartRow + 8).wk_blnPrint = True
                Else
                    clcLine(intStartRow + 8).wk_blnPrint = False
                End If

            Case "ChkPrint10"
                '印刷指示チェック設定
                If ChkPrint10.Checked = True Then
                    clcLine(intStartRow + 9).wk_blnPrint = True
                Else
                    clcLine(intStartRow + 9).wk_blnPrint = False
                End If

        End Select

    End Sub

    '-------------------------------------------------------------------------------
    '   処 理 名:  クリック発生時
    '   関 数 名:  btnMeisai_Click
    '   処理説明:  明細ボタンをクリックされた時明細参照に飛ばす
    '   引    数:  sender : コントロールクラス
    '              e      : イベントクラス
    '   戻 り 値:  なし
    '-------------------------------------------------------------------------------
    Private Sub btnMeisai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMeisai1.Click, btnMeisai2.Click, btnMeisai3.Click, btnMeisai4.Click, btnMeisai5.Click, btnMeisai6.Click, btnMeisai7.Click, btnMeisai8.Click, btnMeisai9.Click, btnMeisai10.Click

        '選択ボタン使用不可設定
        Me.Enabled = False

        ' Holds a 1-based record position, the scroll bar value plus the button's slot minus one,
        ' so it is one higher than the drcDen index used below.
        Dim intInputRow As Integer

        '選択したデータの行を算出
        Select Case DirectCast(sender, System.Windows.Forms.Control).Name

            Case "btnMeisai1"
                ' With the scroll bar at 5, btnMeisai3 gives 5 + 3 - 1 = 7, and drcDen(6) is the
                ' record opened.
                intInputRow = ctlVScrollBar.Value + 1 - 1

            Case "btnMeisai2"
                intInputRow = ctlVScrollBar.Value + 2 - 1

            Case "btnMeisai3"
                intInputRow = ctlVScrollBar.Value + 3 - 1

            Case "btnMeisai4"
                intInputRow = ctlVScrollBar.Value + 4 - 1

            Case "btnMeisai5"
                intInputRow = ctlVScrollBar.Value + 5 - 1

            Case "btnMeisai6"
                intInputRow = ctlVScrollBar.Value + 6 - 1

            Case "btnMeisai7"
                intInputRow = ctlVScrollBar.Value + 7 - 1

            Case "btnMeisai8"
                intInputRow = ctlVScrollBar.Value + 8 - 1

            Case "btnMeisai9"
                intInputRow = ctlVScrollBar.Value + 9 - 1

            Case "btnMeisai10"
                ' The tenth slot uses c_INTMAXDETAIL instead of a literal, so this row follows
                ' whatever value that constant holds.
                intInputRow = ctlVScrollBar.Value + c_INTMAXDETAIL - 1

        End Select

        ' Subtracting one turns the 1-based position into the zero-based drcDen index; the dialog
        ' receives ITZ99Z and ITI099 along with that record.
        Dim frmITI022 As New ClsITI022(ITZ99Z, ITI099, Me.drcDen(intInputRow - 1))

        ' The form stays disabled while the modal detail screen is open and is re-enabled only
        ' after it closes and is disposed.
        frmITI022.ShowDialog()

        ' Disposed here by hand, because a WinForms form shown with ShowDialog is not disposed
        ' when it closes.
        frmITI022.Dispose()

        '選択ボタン使用可能設定
        Me.Enabled = True
    End Sub
#End Region

#Region "関数エリア"

    '-------------------------------------------------------------------------------
    '   処 理 名:  欠品マスタ更新(発注伝票用)
    '   関 数 名:  LPstrSQLSSHUpd
    '   処理説明:  UPDATE文を作成する
    '   引    数:  i : 行番号
    '   戻 り 値:  String 「UPDATE文章」
    '-------------------------------------------------------------------------------
    Private Function LPstrSQLSSHUpd(i As Integer) As String

        ' Builds the statement as text for row i of clcLine, so i must be a valid clcLine index.
        ' Besides returning SQL, it records the approval state it wrote in wk_blnchkShounin, so
        ' calling it changes clcLine(i).
        Dim wkstrSQL As String

        wkstrSQL = "UPDATE ITTSSH SET "

        '指定可の場合
        If clcLine(i).wk_blnShounin = True Then
            wkstrSQL = wkstrSQL & vbCrLf & " SSH_SHO_KBN  = '1'"
            ' wk_blnchkShounin is made to match the value written, whether or not the caller goes
            ' on to run the statement.
            clcLine(i).wk_blnchkShounin = True
        Else
            wkstrSQL = wkstrSQL & vbCrLf & " SSH_SHO_KBN  = '0'"
            clcLine(i).wk_blnchkShounin = False
        End If

        ' The timestamp is inserted quoted and unchanged, so every statement built while
        ' p_STRUpdateTime holds one value carries the same update time.
        wkstrSQL = wkstrSQL & vbCrLf & ",SSH_UPD_DT   = '" & Me.p_STRUpdateTime & "'"
        ' Each key value passes through ReSNGL before it is placed between quotes.
        wkstrSQL = wkstrSQL + vbCrLf & "WHERE SSH_SYA_CD  = '" + ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strSyaCD) + "'"
        wkstrSQL = wkstrSQL + vbCrLf & "AND   SSH_BST_CD  = '" + ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strBstCD) + "'"
        wkstrSQL = wkstrSQL + vbCrLf & "AND   SSH_MSE_CD  = '" + ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strMseCD) + "'"
        wkstrSQL = wkstrSQL + vbCrLf & "AND   SSH_SEI_CD  = '" + ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strSeiCD) + "'"
        wkstrSQL = wkstrSQL + vbCrLf & "AND   SSH_TRI_CD  = '" + ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strTriCD) + "'"
        ' The delivery date is numeric, so it is compared without quotes; CStr turns the Integer
        ' into text first.
        wkstrSQL = wkstrSQL + vbCrLf & "AND   SSH_NOU_DT  =  " + ITZ99Z.p_ITZ09A.ReSNGL(CStr(clcLine(i).wk_intNouDT))
        wkstrSQL = wkstrSQL + vbCrLf & "AND   SSH_DEN_NO  = '" + ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strDenNO) + "'"
        ' The serial number limits the match to one line of the slip, since this WHERE clause uses
        ' all eight key fields.
        wkstrSQL = wkstrSQL + vbCrLf & "AND   SSH_REN_NO  = '" + ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strRenNO) + "'"

        LPstrSQLSSHUpd = wkstrSQL

    End Function

    '-------------------------------------------------------------------------------
    '   処 理 名:  欠品マスタ更新(検収)
    '   関 数 名:  LPstrSQLKSHUpd
    '   処理説明:  UPDATE文を作成する
    '   引    数:  i : 行番号
    '   戻 り 値:  String 「UPDATE文章」
    '-------------------------------------------------------------------------------
    Private Function LPstrSQLKSHUpd(i As Integer) As String

        ' Follows the same pattern as LPstrSQLSSHUpd but for ITTKSH: the flag goes in
        ' KSH_FIL_CHR1, and clcLine(i) is not modified.
        Dim wkstrSQL As String

        wkstrSQL = "UPDATE ITTKSH SET "

        '指定可の場合
        If clcLine(i).wk_blnShounin = True Then
            wkstrSQL = wkstrSQL & vbCrLf & " KSH_FIL_CHR1  = '1'"
        Else
            wkstrSQL = wkstrSQL & vbCrLf & " KSH_FIL_CHR1  = '0'"
        End If

        wkstrSQL = wkstrSQL & vbCrLf & ",KSH_UPD_DT   = '" & Me.p_STRUpdateTime & "'"
        wkstrSQL = wkstrSQL & vbCrLf & "WHERE KSH_SYA_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strSyaCD) & "'"
        wkstrSQL = wkstrSQL + vbCrLf & "AND   KSH_BST_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strBstCD) & "'"
        wkstrSQL = wkstrSQL + vbCrLf & "AND   KSH_MSE_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strMseCD) & "'"
        wkstrSQL = wkstrSQL + vbCrLf & "AND   KSH_SEI_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strSeiCD) & "'"
        wkstrSQL = wkstrSQL + vbCrLf & "AND   KSH_TRI_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strTriCD) & "'"
        wkstrSQL = wkstrSQL + vbCrLf & "AND   KSH_NOU_DT  =  " & ITZ99Z.p_ITZ09A.ReSNGL(CStr(clcLine(i).wk_intNouDT))
        ' No KSH_REN_NO condition follows, so the statement updates every ITTKSH row that shares
        ' these seven values, which can be several lines of one slip.
        wkstrSQL = wkstrSQL + vbCrLf & "AND   KSH_DEN_NO  = '" & ITZ99Z.p_ITZ09A.ReSNGL(clcLine(i).wk_strDenNO) & "'"

        ' Returns the text only; the caller is responsible for executing it.
        LPstrSQLKSHUpd = wkstrSQL

    End Function
#End Region

End Class
