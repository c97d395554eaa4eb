' A Windows form that maintains the ITMBST rows for the current chain and vendor codes. Each row
' is either the company-level row (BST_DATA_KBN '0') or a branch row keyed by a branch code
' (BST_DATA_KBN '1'). The toolbar drives a two-step flow. In KEY state the user picks a key and
' presses New, Update or Delete, which validates the key and reads the row through
' LP_DataReadProc. If the read succeeds, the form moves to DATA state, where Commit validates the
' fields and calls the insert, update or delete routine. The FLG_ string fields and strBST_CD
' carry state between these calls, and the read sets the WHERE filter that the later writes use.
' Deletion is logical: BST_DEL_F is set to 1, and New revives such a row by update rather than
' insert.
Option Explicit On 
Imports System.ComponentModel

Public Class ClsITE032
    Inherits ITZP.ClsITZ012

    ''' <summary>
    ''' Shared helpers: the parameterless constructor creates new ones, while the other constructor
    ''' takes the caller's instances, so chain and vendor codes read from ITZ99Z come from the
    ''' caller.
    ''' </summary>
    Public ITZ99Z As ITZP.ClsITZ99Z
    Public ITE099 As ClsITE099

    ''' <summary>
    ''' "KEY" while the key panel is active, "DATA" once a read has succeeded and the data panel is
    ''' being edited.
    ''' </summary>
    Private FLG_CTL As String = "" '制御フラグ
    ''' <summary>
    ''' "", "NEW", "UPDATE" or "DELETE"; it decides both what LP_DataReadProc accepts and which
    ''' write Commit runs.
    ''' </summary>
    Private FLG_MODE As String = "" '処理モード
    ''' <summary>
    ''' "LD" when the row last read has a nonzero BST_DEL_F (logically deleted), otherwise "".
    ''' </summary>
    Private FLG_LD As String = ""
    ''' <summary>
    ''' "BU" for a branch row, "SYA" for the company row; set by LP_DataReadProc and used to build
    ''' the WHERE clause of update and delete, and to refill the combo list.
    ''' </summary>
    Private FLG_JOHO As String = "" 'データ状態フラグ

    ''' <summary>
    ''' Branch code taken from the combo text before the first colon; set only by LP_DataReadProc
    ''' when branch codes are enabled and the combo is not empty.
    ''' </summary>
    Private strBST_CD As String = ""

    ''' <summary>
    ''' Timestamp built once at Commit before any write, so that the ADD and UPD date columns of one
    ''' write share the same value.
    ''' </summary>
    Private strNow As String

#Region "Windows フォーム デザイナで生成されたコード "
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = New ITZP.ClsITZ99Z
        ITE099 = New ClsITE099

    End Sub

    ''' <summary>
    ''' The ByRef parameters are only copied into the fields; the form shares these objects with its
    ''' caller.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITE099 As ClsITE099)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

    End Sub
#End Region

    ''' <summary>
    ''' If the ITEP/ClsITE032 config cannot be loaded, the whole setup block is skipped and the form
    ''' still shows in KEY state with unconfigured controls.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        '初期処理
        FLG_CTL = "KEY"

        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ClsITE032") Then
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(Me.Name, CType(Me, Object), .p_dsFuncConf.Tables("ClsITE032"))
                .SetCtlProp(Me.Name, Me.lbl_SYA, .p_dsFuncConf.Tables("ClsITE032"))
                .SetCtlProp(Me.Name, Me.lbl_DATA_KBN, .p_dsFuncConf.Tables("ClsITE032"))
                .SetCtlProp(Me.Name, Me.lbl_BST_NM, .p_dsFuncConf.Tables("ClsITE032"))
                .SetCtlProp(Me.Name, Me.lbl_BST_KANA, .p_dsFuncConf.Tables("ClsITE032"))

                lbl_SYA_CD.Text = ITZ99Z.p_strChainCD

                .SetCtlProp(Me.Name, Me.lbl_BST, .p_dsFuncConf.Tables("ClsITE032"))

                Dim arrAry As DataRow()
                ' The BUSITEN setting of ITMBST decides whether branch codes are used; without it
                ' the form cannot decide its key, so it reports the problem and closes.
                If .GetConfInfo("ITMBST", "BUSITEN", .p_dsSysConf.Tables(0), arrAry) Then
                    ITZ99Z.BST_BST_CD_ENABLED = CStr(arrAry(0).Item("VALUE"))
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "部支店情報の使用有無が特定できません", Me.Text)
                    Me.Close()
                    Exit Sub
                End If

                Call LP_InitForm()

                ' A value other than "YES" or "NO" matches neither case, so the form stays in KEY
                ' state with an empty combo list.
                Select Case ITZ99Z.BST_BST_CD_ENABLED
                    Case "YES"
                        Dim arr As Object()
                        ITZ99Z.p_ITZ09G.GetCboStringBSTCD(arr, 1)
                        cbo_BST_CD.Items.AddRange(CType(arr.Clone, Object()))
                        .SetCtlProp(Me.Name, Me.lbl_BST, .p_dsFuncConf.Tables("ClsITE032"))

                        Call LP_InitForm()

                    ' Without branch codes the only row is the company row, so the key panel is
                    ' skipped and the form opens straight in DATA/UPDATE, with the fields filled
                    ' when the row exists.
                    Case "NO"
                        '部支所キーの非表示
                        Me.lbl_BST.Visible = False
                        Me.cbo_BST_CD.Visible = False

                        FLG_CTL = "DATA"
                        FLG_MODE = "UPDATE"
                        LP_DataReadProc()

                End Select

            End With
        End If

        Call LP_SetDisplayStatus()
        Me.Refresh()

        ' Records the form start in the operation history, with "開始" appended to the form name.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(CType(Me, Object)), ITZ99Z.p_ITZ09C.GetFormName(CType(Me, Object)) & "開始")

    End Sub


    ''' <summary>
    ''' This override does not call MyBase.OnClosing, so the Closing event is not raised for this
    ''' form.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
    End Sub

    ''' <summary>
    ''' Releases the function config that OnLoad loaded with GetConfFile.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ClsITE032")
    End Sub

    ''' <summary>
    ''' Both toolbars share this handler and are told apart by control name; the main toolbar's
    ''' buttons are identified by index, so reordering them changes which action runs.
    ''' </summary>
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                         Handles ctlToolBar.ButtonClick, _
                                         ctlToolBar_Exit.ButtonClick

        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                Select Case Me.ctlToolBar.Buttons.IndexOf(e.Button)

                    Case 0 'ホーム
                        FLG_MODE = ""
                        FLG_CTL = "KEY"
                        Call LP_InitForm()

                    Case 1 '新規
                        FLG_MODE = "NEW"
                        ' FLG_CTL is still "KEY" here, so this call validates only the key combo.
                        If Not LP_DataCheckProc() Then Exit Sub

                        Dim coll As New Collection

                        ' This measures the whole untrimmed combo text, not the part before a
                        ' colon, so for example "01:X" (4 characters) is rejected here.
                        If cbo_BST_CD.Text.Length > 2 Then
                            ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_BST_CD)
                            cbo_BST_CD.Tag = "部支所区分は２桁まで入力可能です"
                            coll.Add(Me.cbo_BST_CD)
                            ITZ99Z.p_ITZ09C.SetCtlError(coll)
                            Return
                        End If

                        ' For NEW the read succeeds only when no row exists or the row is
                        ' logically deleted; False means an active row already exists.
                        If Not LP_DataReadProc() Then
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(11, Nothing, Me.Text)
                        Else
                            FLG_CTL = "DATA"
                        End If

                    Case 2 '更新
                        FLG_MODE = "UPDATE"
                        If Not LP_DataCheckProc() Then Exit Sub

                        ' For UPDATE and DELETE the read succeeds only when an active row exists
                        ' and has been loaded into the fields.
                        If Not LP_DataReadProc() Then
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        Else
                            FLG_CTL = "DATA"
                        End If

                    Case 3 '削除
                        FLG_MODE = "DELETE"
                        If Not LP_DataCheckProc() Then Exit Sub

                        If Not LP_DataReadProc() Then
                            FLG_MODE = ""
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        Else
                            FLG_CTL = "DATA"
                        End If


                    Case 4 '確定

                        ' When the culture's "yyyy" yields fewer than four characters, the date
                        ' part is rebuilt through GetSeireki and EditDateSrash instead of
                        ' formatted directly.
                        If Format(Date.Now, "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
                        Else
                            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        ITZ99Z.p_ITZ09C.ReleaseCtlError(CType(Me.txt_BST_NM, Control))
                        ITZ99Z.p_ITZ09C.ReleaseCtlError(CType(Me.txt_BST_KANA, Control))


                        ' In DATA state this checks the name and kana fields. A failure leaves the
                        ' form in DATA state so the user can correct them.
                        If Not LP_DataCheckProc() Then Exit Sub


                        ' Commit is disabled in KEY state, and this guard also keeps a KEY-state
                        ' call from writing anything.
                        If FLG_CTL <> "KEY" Then
                            Select Case FLG_MODE
                                Case "NEW"
                                    ' A logically deleted row already holds the key, so New
                                    ' revives it by update; LP_UpdateProc then also resets the ADD
                                    ' columns and clears BST_DEL_F.
                                    If FLG_LD = "LD" Then
                                        If Not LP_UpdateProc() Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                        End If

                                    Else
                                        If Not LP_InsertProc() Then
                                            ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                        End If

                                    End If

                                    ' The form returns to KEY state whether or not the write
                                    ' succeeded; a failure is reported only by the message.
                                    FLG_CTL = "KEY"

                                Case "UPDATE"
                                    If Not LP_UpdateProc() Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(7, Nothing, Me.Text)
                                    End If

                                    ' When the company row was updated (the case when branch codes
                                    ' are off), the form closes after the update even if it
                                    ' failed.
                                    If FLG_JOHO = "SYA" Then
                                        Me.Close()
                                        Exit Sub
                                    Else
                                        FLG_CTL = "KEY"
                                    End If

                                Case "DELETE"
                                    If Not LP_DeleteProc() Then
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(8, Nothing, Me.Text)

                                    End If
                                    FLG_CTL = "KEY"

                            End Select

                            ' Clears the fields for the next key. FLG_MODE and FLG_JOHO keep their
                            ' values until the next button press or read.
                            Call LP_InitForm()

                        End If

                End Select

                ' This runs only for the main toolbar, and only when no branch above exited early.
                Call LP_SetDisplayStatus()
        End Select

    End Sub


    ''' <summary>
    ''' Maps FLG_CTL and FLG_MODE to enabled toolbar buttons and panels. In DATA state only Home,
    ''' Exit and Commit are available, so a read must be followed by Commit or Home.
    ''' </summary>
    Private Sub LP_SetDisplayStatus()

        Select Case FLG_CTL

            Case "KEY"

                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbNew.Enabled = True
                Me.tbbUpdate.Enabled = True
                Me.tbbDelete.Enabled = True
                Me.tbbCommit.Enabled = False

                Me.ctlKeyPanel.Enabled = True
                Me.ctlDataPanel.Enabled = False

            Case "DATA"

                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbNew.Enabled = False
                Me.tbbUpdate.Enabled = False
                Me.tbbDelete.Enabled = False
                Me.tbbCommit.Enabled = True


                Me.ctlKeyPanel.Enabled = False
                ' For DELETE the loaded fields are shown read-only; Commit then deletes the row.
                If FLG_MODE = "DELETE" Then
                    Me.ctlDataPanel.Enabled = False
                Else
                    Me.ctlDataPanel.Enabled = True
                End If

        End Select

        ' After a branch read, the combo list is rebuilt from GetCboStringBSTCD so it reflects
        ' rows added or deleted by earlier commits.
        If FLG_JOHO = "BU" Then
            Me.cbo_BST_CD.Items.Clear()
            Dim arr As Object()
            ITZ99Z.p_ITZ09G.GetCboStringBSTCD(arr, 1)
            Me.cbo_BST_CD.Items.AddRange(CType(arr.Clone, Object()))
        End If

        ' The add and update dates are display-only, so they are locked in every state.
        ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_ADD_DT)
        ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_UPD_DT)

    End Sub

    ''' <summary>
    ''' Only clears control text and error marks. The flags, strBST_CD and the combo list are left
    ''' unchanged.
    ''' </summary>
    Private Sub LP_InitForm()

        Me.cbo_BST_CD.Text = ""
        Me.txt_BST_NM.Text = ""
        Me.txt_BST_KANA.Text = ""
        Me.txt_PST_CD.Text = ""
        Me.txt_FAX.Text = ""
        Me.txt_TAN_NM.Text = ""
        Me.txt_TEL.Text = ""
        Me.txt_ADD.Text = ""
        Me.txt_ADD_DT.Text = ""
        Me.txt_UPD_DT.Text = ""

        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_BST_CD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_BST_NM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_BST_KANA)

    End Sub

    ''' <summary>
    ''' Selects the ITMBST row for the chain, vendor and key, and returns whether that row's state
    ''' suits FLG_MODE. For an active row, NEW gives False while UPDATE and DELETE fill the fields
    ''' and give True. For a deleted row, NEW gives True and the others give False. With no row,
    ''' only NEW gives True. It also sets FLG_JOHO, FLG_LD and strBST_CD.
    ''' </summary>
    Private Function LP_DataReadProc() As Boolean

        Dim strSQL As String = ""
        strSQL &= "SELECT * FROM ITMBST " & vbNewLine
        strSQL &= "WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strSQL &= "AND   BST_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine

        '部支所コードの使用区分
        Dim intChar As Integer
        Select Case ITZ99Z.BST_BST_CD_ENABLED
            Case "YES"
                If Trim(cbo_BST_CD.Text) <> String.Empty Then
                    ' For example, "01:X" gives intChar 3 and strBST_CD "01"; plain "01" has no
                    ' colon, so intChar becomes 3 and the result is still "01".
                    intChar = InStr(Trim(Me.cbo_BST_CD.Text), ":") '文字位置を検索し変数"intChar"に代入
                    If intChar = 0 Then intChar = Len(Trim(Me.cbo_BST_CD.Text)) + 1  '文字なしの場合の考慮
                    strBST_CD = Mid(Trim(Me.cbo_BST_CD.Text), 1, intChar - 1)

                    strSQL &= "AND   BST_BST_CD = '" & ITE099.SQEdit(strBST_CD) & "'" & vbNewLine

                    strSQL &= "AND   BST_DATA_KBN = '" & "1" & "'" & vbNewLine
                    FLG_JOHO = "BU"
                    ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lbl_DATA_KBN, ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables("ClsITE032"))

                Else
                    ' With branch codes enabled, an empty key selects the company row instead of a
                    ' branch row.
                    strSQL &= "AND   BST_DATA_KBN = '" & "0" & "'" & vbNewLine
                    FLG_JOHO = "SYA"
                    Me.lbl_DATA_KBN.Text = "【社情報】"

                End If

            Case Else
                strSQL &= "AND   BST_DATA_KBN = '0'" & vbNewLine
                FLG_JOHO = "SYA"
                Me.lbl_DATA_KBN.Text = "【社情報】"

        End Select

        With ITZ99Z.p_ITZ09D
            If Not .OpenReader(.p_oleRdr, strSQL) Then
                Return False
            End If

            ' Only the first returned row is examined.
            If .p_oleRdr.Read() Then
                If CDbl(.GetDouble(.p_oleRdr, "BST_DEL_F")) = 0 Then
                    FLG_LD = ""
                Else
                    FLG_LD = "LD"
                End If

                If FLG_LD = "LD" Then
                    If FLG_MODE = "UPDATE" Or FLG_MODE = "DELETE" Then
                        .p_oleRdr.Close()
                        Return False
                    Else
                        .p_oleRdr.Close()
                        Return True
                    End If
                Else
                    If FLG_LD = "" And FLG_MODE = "NEW" Then
                        .p_oleRdr.Close()
                        Return False
                    Else
                        Me.txt_BST_NM.Text = .GetString(.p_oleRdr, "BST_BST_NM")
                        Me.txt_BST_KANA.Text = .GetString(.p_oleRdr, "BST_KANA_NM")
                        Me.txt_PST_CD.Text = .GetString(.p_oleRdr, "BST_PST_CD")
                        Me.txt_TEL.Text = .GetString(.p_oleRdr, "BST_TEL")
                        Me.txt_FAX.Text = .GetString(.p_oleRdr, "BST_FAX")
                        Me.txt_TAN_NM.Text = .GetString(.p_oleRdr, "BST_TAN_NM")
                        Me.txt_ADD.Text = .GetString(.p_oleRdr, "BST_ADD")
                        Me.txt_ADD_DT.Text = Format(.GetDate(.p_oleRdr, "BST_ADD_DT"), "F")
                        ' The update-date field shows the current time, which approximates the
                        ' stamp that Commit will write, rather than the stored BST_UPD_DT.
                        Me.txt_UPD_DT.Text = Format(Now, "F")
                        .p_oleRdr.Close()
                        Return True
                    End If

                End If

            Else
                ' No row means nothing to revive, so FLG_LD is cleared before NEW is accepted.
                .p_oleRdr.Close()
                FLG_LD = ""

                If FLG_MODE = "NEW" Then
                    Return True
                Else
                    Return False
                End If
            End If
        End With

    End Function

    ''' <summary>
    ''' Inserts a new branch row (BST_DATA_KBN always '1') inside a transaction that is committed on
    ''' success and rolled back otherwise. BST_BST_CD is the whole trimmed combo text, not
    ''' strBST_CD.
    ''' </summary>
    Private Function LP_InsertProc() As Boolean

        ITZ99Z.p_ITZ09D.BeginTrans()

        Dim strSQL As String = ""
        strSQL &= "INSERT INTO ITMBST (" & vbNewLine
        strSQL &= "BST_DATA_KBN,BST_SYA_CD" & vbNewLine
        strSQL &= ",BST_TRI_CD,BST_BST_CD" & vbNewLine
        strSQL &= ",BST_BST_NM,BST_KANA_NM" & vbNewLine
        strSQL &= ",BST_PST_CD,BST_ADD" & vbNewLine
        strSQL &= ",BST_TEL,BST_FAX" & vbNewLine
        strSQL &= ",BST_TAN_NM" & vbNewLine
        strSQL &= ",BST_FIL_CHR1" & vbNewLine
        strSQL &= ",BST_FIL_CHR2" & vbNewLine
        strSQL &= ",BST_FIL_NUM1" & vbNewLine
        strSQL &= ",BST_FIL_NUM2" & vbNewLine
        strSQL &= ",BST_ADD_KBN" & vbNewLine
        strSQL &= ",BST_ADD_DT" & vbNewLine
        strSQL &= ",BST_UPD_KBN" & vbNewLine
        strSQL &= ",BST_UPD_DT" & vbNewLine
        strSQL &= ",BST_DEL_F) VALUES (" & vbNewLine

        strSQL &= "'" & "1" & "'," & vbNewLine
        strSQL &= "'" & ITZ99Z.p_strChainCD & "'," & vbNewLine
        strSQL &= "'" & ITZ99Z.p_strVenderCD & "'," & vbNewLine
        strSQL &= "'" & ITE099.SQEdit(Trim(Me.cbo_BST_CD.Text)) & "'," & vbNewLine
        strSQL &= "'" & ITE099.SQEdit(Trim(Me.txt_BST_NM.Text)) & "'," & vbNewLine
        strSQL &= "'" & ITE099.SQEdit(Trim(Me.txt_BST_KANA.Text)) & "'," & vbNewLine
        strSQL &= "'" & ITE099.SQEdit(Trim(Me.txt_PST_CD.Text)) & "'," & vbNewLine
        strSQL &= "'" & ITE099.SQEdit(Trim(Me.txt_ADD.Text)) & "'," & vbNewLine
        strSQL &= "'" & ITE099.SQEdit(Trim(Me.txt_TEL.Text)) & "'," & vbNewLine
        strSQL &= "'" & ITE099.SQEdit(Trim(Me.txt_FAX.Text)) & "'," & vbNewLine
        strSQL &= "'" & ITE099.SQEdit(Trim(Me.txt_TAN_NM.Text)) & "'," & vbNewLine
        ' Filler columns are written as empty strings and zeros; the add and update flags are 1
        ' and BST_DEL_F is 0.
        strSQL &= "'" & "'," & vbNewLine             '予備域（文字）
        strSQL &= "'" & "'," & vbNewLine
        strSQL &= "0," & vbNewLine                   '予備域（数字）
        strSQL &= "0," & vbNewLine
        strSQL &= "1," & vbNewLine                   '新規区分　1（新規）
        strSQL &= "'" & strNow & "'," & vbNewLine
        strSQL &= "1," & vbNewLine                   '更新区分　1（新規）
        strSQL &= "'" & strNow & "'," & vbNewLine
        strSQL &= "0)"                               '削除フラグ　0（存在）

        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

    End Function

    ''' <summary>
    ''' Overwrites the editable columns of the row read earlier, stamps strNow and always sets
    ''' BST_DEL_F to 0, all in its own transaction.
    ''' </summary>
    Private Function LP_UpdateProc() As Boolean

        ITZ99Z.p_ITZ09D.BeginTrans()

        Dim strSQL As String = ""

        strSQL &= "UPDATE ITMBST SET " & vbNewLine
        strSQL &= " BST_BST_NM = '" & ITE099.SQEdit(Trim(Me.txt_BST_NM.Text)) & "'," & vbNewLine
        strSQL &= " BST_KANA_NM = '" & ITE099.SQEdit(Trim(Me.txt_BST_KANA.Text)) & "'," & vbNewLine
        strSQL &= " BST_PST_CD = '" & ITE099.SQEdit(Trim(Me.txt_PST_CD.Text)) & "'," & vbNewLine
        strSQL &= " BST_ADD = '" & ITE099.SQEdit(Trim(Me.txt_ADD.Text)) & "'," & vbNewLine
        strSQL &= " BST_TEL = '" & ITE099.SQEdit(Trim(Me.txt_TEL.Text)) & "'," & vbNewLine
        strSQL &= " BST_FAX = '" & ITE099.SQEdit(Trim(Me.txt_FAX.Text)) & "'," & vbNewLine
        strSQL &= " BST_TAN_NM = '" & ITE099.SQEdit(Trim(Me.txt_TAN_NM.Text)) & "'," & vbNewLine

        ' A revived row is treated as newly added, so its add flag and date are reset as well.
        If FLG_LD = "LD" Then
            strSQL &= " BST_ADD_KBN = 1," & vbNewLine
            strSQL &= " BST_ADD_DT = '" & strNow & "'," & vbNewLine
        End If

        strSQL &= " BST_UPD_KBN = 1," & vbNewLine
        strSQL &= " BST_UPD_DT = '" & strNow & "'," & vbNewLine
        strSQL &= " BST_DEL_F = 0" & vbNewLine

        strSQL &= " WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strSQL &= " AND   BST_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine


        ' FLG_JOHO is always set at this point, because DATA state is reached only after
        ' LP_DataReadProc, which sets it.
        If FLG_JOHO = "BU" Then
            strSQL &= " AND   BST_BST_CD = '" & ITE099.SQEdit(strBST_CD) & "'" & vbNewLine
            strSQL &= " AND   BST_DATA_KBN = '" & "1" & "'" & vbNewLine
        ElseIf FLG_JOHO = "SYA" Then
            strSQL &= " AND   BST_DATA_KBN = '" & "0" & "'" & vbNewLine
        End If


        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If


    End Function

    ''' <summary>
    ''' Logical delete: it sets BST_DEL_F to 1 and stamps the update columns, leaving the add
    ''' columns and data untouched so that New can later revive the row.
    ''' </summary>
    Private Function LP_DeleteProc() As Boolean

        ITZ99Z.p_ITZ09D.BeginTrans()

        Dim strSQL As String = "UPDATE ITMBST SET "
        strSQL &= "BST_UPD_KBN = 1,"
        strSQL &= "BST_UPD_DT = '" & strNow & "', "
        strSQL &= "BST_DEL_F = 1"
        strSQL &= " WHERE BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "' "
        strSQL &= "   AND BST_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' "

        If FLG_JOHO = "BU" Then
            strSQL &= " AND   BST_BST_CD = '" & ITE099.SQEdit(strBST_CD) & "'"
            strSQL &= " AND   BST_DATA_KBN = '" & "1" & "'"
        ElseIf FLG_JOHO = "SYA" Then
            strSQL &= " AND   BST_DATA_KBN = '" & "0" & "'"
        End If


        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            Return True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If


    End Function

    ''' <summary>
    ''' Validates the key in KEY state or the required name fields in DATA state. Failing controls
    ''' get their message in Tag and are passed to SetCtlError, which is called even when none fail.
    ''' </summary>
    Private Function LP_DataCheckProc() As Boolean

        Dim coll As New Collection

        Dim strBSTCD As String = ""
        ' The part before the first colon; for empty text this is "".
        strBSTCD = Me.cbo_BST_CD.Text.Split(":"c)(0)

        Select Case FLG_CTL

            Case "KEY" '検索キー
                ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_BST_CD)

                ' UPDATE may leave the key empty, because an empty key means the company row.
                If (FLG_MODE = "NEW") Or (FLG_MODE = "DELETE") Then
                    If Trim(cbo_BST_CD.Text) = String.Empty Then
                        cbo_BST_CD.Tag = "部支所区分は必須入力です。"
                        coll.Add(Me.cbo_BST_CD)
                    End If

                End If

                ' When both checks fail, Tag keeps only this later message and the combo is added
                ' to coll twice.
                If Len(Trim(strBSTCD)) <> ITZ99Z.p_ITZ09A.LenB(Trim(strBSTCD)) Then
                    cbo_BST_CD.Tag = "部支所区分は半角入力のみです。"
                    coll.Add(Me.cbo_BST_CD)

                End If

            ' Name and kana are the only required data fields; the others may be empty.
            Case "DATA" 'データ入力部
                ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_BST_NM)
                If Not ITZ99Z.p_ITZ09C.TextInputCheck(txt_BST_NM) Then
                    Me.txt_BST_NM.Tag = "名称は必須入力です"
                    coll.Add(Me.txt_BST_NM)

                End If

                ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_BST_KANA)
                If Not ITZ99Z.p_ITZ09C.TextInputCheck(txt_BST_KANA) Then
                    Me.txt_BST_KANA.Tag = "カナ名は必須入力です"
                    coll.Add(Me.txt_BST_KANA)

                End If

        End Select

        ITZ99Z.p_ITZ09C.SetCtlError(coll)

        If coll.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Function LP_DeleteCheckBST() As Boolean


        Return True
    End Function

    ''' <summary>
    ''' Each click rebuilds the list from GetCboStringBSTCD so the dropdown shows the current branch
    ''' codes.
    ''' </summary>
    Private Sub cbo_KEY_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cbo_BST_CD.Click

        Select Case CType(sender, ComboBox).Name

            Case Me.cbo_BST_CD.Name
                Me.cbo_BST_CD.Items.Clear()
                Dim arr As Object()
                ITZ99Z.p_ITZ09G.GetCboStringBSTCD(arr, 1)
                Me.cbo_BST_CD.Items.AddRange(CType(arr.Clone, Object()))
        End Select

    End Sub

End Class
