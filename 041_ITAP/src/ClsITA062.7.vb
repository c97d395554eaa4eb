' Checks the slip number typed into cboDen and loads the matching slip into the form's shared
' tables. LPblnCheckDenNo formats the number using the format read from ITMSAI and finds its
' position in myList. When the new-entry number is blank it takes an auto number, then it calls
' LPblnReadDB and redraws through LPsubDisplay between two LPsubSetEvent calls. LPblnReadDB
' rebuilds dsDenpyo and fills dtDSH, dtDSM and their Temp copies, either as an empty new slip or
' from header and detail rows in the database. Only the Temp tables are padded with blank detail
' rows up to intMaxRows.
Option Strict Off
Option Explicit On

Imports ITAP.ClsITA099
Imports System.Windows.Forms
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ09C

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------
    '   変数宣言(部品化対応に伴い追加)
    '----------------------------------------------------------------------------------------
    '自作DataTable関連

    '----------------------------------------------------------------------------------------
    Private Function LPblnCheckDenNo(ByVal intKinouMode As Integer) As Boolean

        ' Returns True only when LPblnReadDB succeeds and the slip has been displayed, otherwise
        ' False.
        Dim strDenpNo As String
        Dim strFormat As String
        Dim ii As Integer


        '-----------------------------------------------------------------------
        '   伝票番号入力チェック
        '-----------------------------------------------------------------------
        If cboDen.Text.Trim = "" Then
            '伝票番号空白なら、逆に自動採番マスタをチェックする人もいるけれど
            '随時採番伝票とか伝票番号変更とかがあるので、採番マスタ設定されて無くても
            '通さないと。
            strDenpNo = ""
        Else
            ' The format is looked up by chain code and vendor code. An empty result means no
            ' numbering row exists, so False is returned before cboDen or any position is changed.
            strFormat = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMSAI", "SAI_DEN_FMT", _
                    New String() {"SAI_SYA_CD='" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'", _
                                  "SAI_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"})

            '採番マスタ設定されて無いなら弾く
            If strFormat = "" Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "採番マスタが登録されていないため伝票番号のチェックができません", Me.Text)
                Return False
            End If

            '入力モードなら履歴グリッにデータが表示されていて
            '履歴再選択で表示pos変更する時など、伝票番号は必ず画面から取得
            If intKinouMode = 0 Then
                ' In new-entry mode a numeric entry is reformatted with the numbering format and
                ' written back to the box. For example, with a format "000000" an entry of "123"
                ' becomes "000123". Non-numeric text is kept as typed, without trimming.
                strDenpNo = CStr(IIf(IsNumeric(cboDen.Text.Trim), Format(Val(cboDen.Text.Trim), strFormat), cboDen.Text))
                cboDen.Text = strDenpNo
            Else
                ' Correction and deletion modes use the box text as it stands, unformatted.
                strDenpNo = cboDen.Text
            End If
            '入力方式で履歴再選択された場合は、欄戻ろうとするバグの対策
            If intDataPos_T = 0 Then
                ' When no position is held yet, myList is scanned for an entry whose first
                ' colon-separated field equals the number. The position is stored 1-based, so the
                ' first entry gives 1 and 0 still means not found. LPblnReadDB later reads the
                ' same entry back with intDataPos - 1.
                For ii = 0 To myList.Count - 1
                    If strDenpNo = myList.GetByIndex(ii).Split(":")(0) Then
                        intDataPos = ii + 1
                        intDataPos_T = intDataPos
                        Exit For
                    End If
                Next
            End If
        End If

        '-----------------------------------------------------------------------
        '   伝票番号チェック
        '-----------------------------------------------------------------------
        Select Case intKinouMode

            ' A blank new-entry number takes an auto number, and an empty auto number aborts.
            ' LPblnReadDB is then called with an empty number and mode 0, which builds a blank
            ' slip rather than loading one.
            Case 0   'モードが入力なら
                '自動採番が設定されていて、自動採番を有効にされていたら
                If strDenpNo = "" Then
                    strDenpNo = LPstrGetAutoNumber()
                    If strDenpNo = "" Then Return False
                    cboDen.Text = strDenpNo
                    blnAutoNumber = True
                End If

                '入力済みチェック
                If LPblnReadDB("", 0) = False Then
                    Return False
                Else
                    ' With chain mode 10 the cboBstKbn selection is reset to its first item before
                    ' display.
                    Select Case ITZ99Z.p_intChainMod
                        Case 10
                            cboBstKbn.SelectedIndex = 0
                        Case Else
                    End Select
                    ' LPsubSetEvent(False) and LPsubSetEvent(True) bracket LPsubDisplay, so the
                    ' display runs with events set off and they are set on again before returning.
                    Call LPsubSetEvent(False)
                    Call LPsubDisplay(intKinouMode, True)
                    Call LPsubSetEvent(True)
                    Return True
                End If
            Case 1   '修正モード

                ' On a failed read the edit flag and both list positions are cleared, so the next
                ' check scans myList again. On success blnEdit is set and intDataPos is reset to
                ' 0, while intDataPos_T keeps the found position so the scan is skipped next time.
                If LPblnReadDB(strDenpNo, intKinouMode) = False Then
                    blnEdit = False
                    intDataPos = 0
                    intDataPos_T = 0
                    Return False
                Else
                    blnEdit = True
                    intDataPos = 0
                    Call LPsubSetEvent(False)
                    Call LPsubDisplay(intKinouMode, True)
                    Call LPsubSetEvent(True)
                    Return True
                End If

            ' Deletion repeats the correction steps unchanged. A mode other than 0, 1 or 2 matches
            ' no Case and the function returns the Boolean default, False.
            Case 2  ' モードが削除

                If LPblnReadDB(strDenpNo, intKinouMode) = False Then
                    blnEdit = False
                    intDataPos = 0
                    intDataPos_T = 0
                    Return False
                Else
                    blnEdit = True
                    intDataPos = 0
                    Call LPsubSetEvent(False)
                    Call LPsubDisplay(intKinouMode, True)
                    Call LPsubSetEvent(True)
                    Return True
                End If

        End Select

    End Function

    '   機能      :DBアクセス
    '  引数      :ByVal strDenNo As String    :伝票番号
    '           :ByVal intMode As Integer    :モード
    '  復帰値      :True=正常終了、False=DBアクセスエラー
    '----------------------------------------------------------------------------------------
    Private Function LPblnReadDB(ByVal strDenNo As String, ByVal intKinoutMode As Integer) As Boolean

        ' True means the tables are ready for display. False follows a message that the slip was
        ' missing, deleted, already sent or had no details.
        Dim strSQL As String                'SQL文編集領域
        Dim strCrLf As String               'Cr+Lf
        Dim drwDSH As DataRow               'データロウオブジェクト
        Dim i As Integer
        Dim strKey As String
        Dim strRenNo As String              '連番

        ' SQL lines are joined with CR+LF.
        strCrLf = vbCrLf

        'DataSetクリア
        dsDenpyo.Clear()
        ' dsDenpyo is cleared, disposed and replaced on every call, so tables from an earlier slip
        ' do not stay in it.
        dsDenpyo.Dispose()
        dsDenpyo = New DataSet

        ' For intKinouMode 0 only table structures are fetched. Clone copies columns without rows,
        ' so dtDSH and dtDSM start empty and only the Temp tables receive default rows.
        If intKinouMode = 0 Then

            '伝票ヘッダコレクション生成
            Call ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDSH", _
                                                        dsDenpyo)
            'SQL文に合わせてテーブルエイリアス設定
            dtDSH = dsDenpyo.Tables("ITTDSH").Clone
            dtDSHTemp = dsDenpyo.Tables("ITTDSH").Clone

            drcDSH = dtDSH.Rows
            drcDSHTemp = dtDSHTemp.Rows


            '伝票明細コレクション生成
            Call ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDSM", _
                                                    dsDenpyo)
            'SQL文に合わせてテーブルエイリアス設定
            dtDSM = dsDenpyo.Tables("ITTDSM").Clone
            dtDSMTemp = dsDenpyo.Tables("ITTDSM").Clone

            drcDSM = dtDSM.Rows
            drcDSMTemp = dtDSMTemp.Rows

            '伝票ヘッダにデータが何もなければ当月を初期表示して
            drwDSH = dtDSHTemp.NewRow
            ' The new header gets serial number "0000000000" and its dates from the order,
            ' delivery and shipping boxes, with 0 for an empty box. DSH_TNH_DT also takes the
            ' delivery date.
            drwDSH("DSH_REN_NO") = "0000000000"
            drwDSH("DSH_HAT_DT") = IIf(txtHattyubi.Text = "", 0, txtHattyubi.Text)
            drwDSH("DSH_NOU_DT") = IIf(txtNouhinbi.Text = "", 0, txtNouhinbi.Text)
            drwDSH("DSH_TNH_DT") = IIf(txtNouhinbi.Text = "", 0, txtNouhinbi.Text)
            drwDSH("DSH_SHU_DT") = IIf(txtSyukabi.Text = "", 0, txtSyukabi.Text)
            drcDSHTemp.Add(drwDSH)

            '伝票明細に10行登録(デフォルト)
            For i = 1 To intMaxRows
                ' Blank detail rows numbered 1 to intMaxRows are added to dtDSMTemp, with text
                ' fields empty, amounts and quantities 0, and DSM_HTN_KBN set to 4.
                drwDSH = dtDSMTemp.NewRow
                drwDSH("DSM_JAN_CD") = ""
                drwDSH("DSM_SHO_CD") = ""
                drwDSH("DSM_HSH_CD") = ""
                drwDSH("DSM_SHO_KANA") = ""
                drwDSH("DSM_SIZ_KANA") = ""
                drwDSH("DSM_IRO_KANA") = ""
                drwDSH("DSM_HTN_KBN") = 4
                drwDSH("DSM_BAN_SU") = 0
                drwDSH("DSM_HTN_SU") = 0
                drwDSH("DSM_SU") = 0
                drwDSH("DSM_GEN_TAN") = 0
                drwDSH("DSM_BAI_TAN") = 0
                drwDSH("DSM_GEN_GAK") = 0
                drwDSH("DSM_BAI_GAK") = 0
                drwDSH("DSM_SEI_GEN") = 0
                drwDSH("DSM_SEI_GNK") = 0
                drwDSH("DSM_IRISU") = 0
                drwDSH("DSM_GYO_NO") = i.ToString
                drwDSH("DSM_SEI_DT") = 0
                drwDSH("DSM_SHO_DT") = 0
                drwDSH("DSM_SU_FU") = ""
                drwDSH("DSM_KIN_FU") = ""
                drcDSMTemp.Add(drwDSH)
            Next
        Else
            '伝票ヘッダー明細を主キー付で読込

            '伝票ヘッダーコレクション再設定
            strSQL = "SELECT * "
            strSQL = strSQL & strCrLf & "FROM ITTDSH"
            ' The header is read by chain code, vendor and slip number, keeping rows with
            ' DSH_TEL_DT set, DSH_SHS_DT unset and DSH_DEL_F 0. Each text value passes through
            ' ITZ99Z.p_ITZ09A.ReSNGL before it is quoted.
            strSQL = strSQL & strCrLf & "WHERE DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'"
            strSQL = strSQL & strCrLf & "AND   DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'"
            strSQL = strSQL & strCrLf & "AND   DSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(strDenNo) & "'"
            strSQL = strSQL & strCrLf & "AND   DSH_TEL_DT IS NOT NULL "
            '修正・削除モードの時は送信済でないものしか表示したくない
            strSQL = strSQL & strCrLf & "AND   DSH_SHS_DT IS NULL "
            'リストを押して戻ってくるとブレークする為ブレークします
            strSQL = strSQL & strCrLf & "AND   DSH_DEL_F = 0 "
            ' When a list position is known, the myList entry at intDataPos - 1 narrows the read
            ' to one header. Field 1 gives DSH_REN_NO, field 2 gives DSH_SEI_CD, and field 3 gives
            ' DSH_NOU_DT, which is compared unquoted as a number. For an entry "D:R:S:N", D is the
            ' slip number matched earlier and R, S and N are added here.
            If intDataPos <> 0 Then
                '選択から戻って来た場合連番を取得
                strKey = myList.GetByIndex(intDataPos - 1)
                '連番
                strRenNo = strKey.Split(":"c)(1)
                strSQL = strSQL & strCrLf & "AND   DSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(strRenNo) & "'"
                strRenNo = strKey.Split(":"c)(2)
                strSQL = strSQL & strCrLf & "AND   DSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strRenNo) & "'"
                '納品日
                strRenNo = strKey.Split(":"c)(3)
                strSQL = strSQL & strCrLf & "AND   DSH_NOU_DT = " & strRenNo

            End If

            Call ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, _
                                            "ITTDSH", _
                                            strSQL)

            'SQL文に合わせてテーブルエイリアス設定
            dtDSH = dsDenpyo.Tables("ITTDSH").Copy
            ' Copy keeps the rows, so the working and Temp header tables start with the same data.
            dtDSHTemp = dsDenpyo.Tables("ITTDSH").Copy

            drcDSH = dtDSH.Rows
            drcDSHTemp = dtDSHTemp.Rows
            '該当データなし
            If drcDSH.Count = 0 Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は存在しません", Me.Text)

                Return False
            Else
                ' Rows still flagged DSH_DEL_F "1" are dropped. If that empties the table, the
                ' slip is reported as deleted.
                For Each drwDSH In drcDSH
                    If drwDSH("DSH_DEL_F") = "1" Then
                        'ブレークがない為削除データは強制操作
                        drcDSH.Remove(drwDSH)
                        drcDSHTemp.Remove(drwDSH)
                    End If
                Next

                'データが全部消されてた場合
                If drcDSH.Count = 0 Then
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は削除されています", Me.Text)
                    Return False
                End If
            End If

            '出荷送信済み
            For Each drwDSH In drcDSH
                ' Rows with a shipping-send date are dropped likewise, and an empty result reports
                ' the slip as already sent.
                If IsDBNull(drwDSH("DSH_SHS_DT")) = False Then
                    drcDSH.Remove(drwDSH)
                    drcDSHTemp.Remove(drwDSH)
                End If
            Next
            If drcDSH.Count = 0 Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は出荷送信済です", Me.Text)
                Return False
            End If

            '伝票番号をキーにしている為ヘッダー１件のよう
            For i = drcDSH.Count - 1 To 1 Step -1
                ' Only the first header is kept. Rows are removed from the end back to index 1 so
                ' earlier indexes stay valid; with 3 rows, index 2 and then index 1 go and row 0
                ' remains.
                drcDSH.RemoveAt(i)
                drcDSHTemp.RemoveAt(i)
            Next

            '伝票ヘッダー1件読込み
            drwDSH = drcDSH(0)

            '伝票明細コレクション再設定
            strSQL = "SELECT * "
            strSQL = strSQL & strCrLf & "FROM ITTDSM"
            ' Details are read with the header's own key values, including DSH_DEN_NO and
            ' DSH_REN_NO, and come back ordered by DSM_GYO_NO.
            strSQL = strSQL & strCrLf & "WHERE DSM_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwDSH("DSH_SYA_CD")) & "'"
            strSQL = strSQL & strCrLf & "AND   DSM_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwDSH("DSH_BST_CD")) & "'"
            strSQL = strSQL & strCrLf & "AND   DSM_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwDSH("DSH_SEI_CD")) & "'"
            strSQL = strSQL & strCrLf & "AND   DSM_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwDSH("DSH_MSE_CD")) & "'"
            strSQL = strSQL & strCrLf & "AND   DSM_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwDSH("DSH_TRI_CD")) & "'"
            strSQL = strSQL & strCrLf & "AND   DSM_NOU_DT = " & drwDSH("DSH_NOU_DT")
            'DSM_DEN_NO,DSM_REN_NO = DSH_DEN_NO,DSH_REN_NO
            strSQL = strSQL & strCrLf & "AND   DSM_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwDSH("DSH_DEN_NO")) & "'"
            strSQL = strSQL & strCrLf & "AND   DSM_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(drwDSH("DSH_REN_NO")) & "'"
            strSQL = strSQL & strCrLf & "ORDER BY DSM_GYO_NO"

            Call ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, _
                                            "ITTDSM", _
                                            strSQL)

            'SQL文に合わせてテーブルエイリアス設定
            dtDSM = dsDenpyo.Tables("ITTDSM").Copy
            dtDSMTemp = dsDenpyo.Tables("ITTDSM").Copy

            drcDSM = dtDSM.Rows
            drcDSMTemp = dtDSMTemp.Rows

            '該当データなし
            If drcDSM.Count = 0 Then
                ' A header with no detail rows is treated as an invalid header-detail relation,
                ' and the read fails.
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダと伝票明細の関係が不正です", Me.Text)
                Return False
            End If

            '伝票明細に10行登録(デフォルト)
            For i = drcDSMTemp.Count + 1 To intMaxRows
                ' The Temp detail table is padded from Count + 1 up to intMaxRows. With 3 rows
                ' read and intMaxRows 10, rows 4 to 10 are added, and nothing is added once Count
                ' reaches intMaxRows. dtDSM keeps just the rows read.
                drwDSH = dtDSMTemp.NewRow
                drwDSH("DSM_JAN_CD") = ""
                drwDSH("DSM_SHO_CD") = ""
                drwDSH("DSM_HSH_CD") = ""
                drwDSH("DSM_SHO_KANA") = ""
                drwDSH("DSM_SIZ_KANA") = ""
                drwDSH("DSM_IRO_KANA") = ""
                drwDSH("DSM_HTN_KBN") = 4
                drwDSH("DSM_BAN_SU") = 0
                drwDSH("DSM_HTN_SU") = 0
                drwDSH("DSM_SU") = 0
                drwDSH("DSM_GEN_TAN") = 0
                drwDSH("DSM_BAI_TAN") = 0
                drwDSH("DSM_GEN_GAK") = 0
                drwDSH("DSM_BAI_GAK") = 0
                drwDSH("DSM_SEI_GEN") = 0
                drwDSH("DSM_SEI_GNK") = 0
                drwDSH("DSM_IRISU") = 0
                drwDSH("DSM_GYO_NO") = i.ToString
                drwDSH("DSM_SEI_DT") = 0
                drwDSH("DSM_SHO_DT") = 0
                drwDSH("DSM_SU_FU") = ""
                drwDSH("DSM_KIN_FU") = ""
                drcDSMTemp.Add(drwDSH)

            Next


        End If
        '正常終了
        Return True

    End Function

End Class
