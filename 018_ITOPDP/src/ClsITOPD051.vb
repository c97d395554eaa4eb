' Export screen that lets the user pick a date from the slip headers of the current chain and
' vendor, choose a fixed-width or CSV layout and a target file, and then writes the matching
' header-and-detail rows through ClsITOPD022. On load, the date combo is filled with the distinct
' dates still eligible for export. Pressing the button validates the inputs, opens the target file
' once to prove the path, counts the matching rows, and only then builds dsTemp and hands it to
' the exporter with the file name. The combo list, the count and the data query all filter on the
' chain and vendor codes held in ITZ99Z with the same DNH_SHK_DT and DNH_DEL_F conditions, so the
' three queries must be changed together. Config data loaded in OnLoad is dropped in OnClosed, and
' both write an operation history record.
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Imports System.IO

Imports ITZP

Public Class ClsITOPD051
    Inherits ClsITZ013
    
#Region "定数定義"
    '　システム定数定義
    Dim ITZ99Z As ITZP.ClsITZ99Z

    ''' <summary>
    ''' Passed with ITZ99Z to each ClsITOPD022 this form creates; the parameterless constructor
    ''' makes its own instance and the others take the caller's.
    ''' </summary>
    Dim ITOPD099 As ClsITOPD099

    ''' <summary>
    ''' Set only by the three-argument constructor; the other two leave it Nothing.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z

    ' データセットオブジェクト
    Public dsTemp As DataSet

    ''' <summary>
    ''' Receives the raw combo text in LP_DataCheckProc; LP_CreateDataSet declares a local DateTime
    ''' of the same name that hides this field.
    ''' </summary>
    Dim datSyori As String
    
    '　ファイル名定数
	Dim strFileName As String
	
	'　ファイル書きオブジェクト	
	Dim objSwriter As StreamWriter

    '　システムID
    Const strSysID As String = "ITOPD"
    '　サブシステムID
    Const strSysSubID As String = "ITOPD05"
#End Region

#Region "コンストラクタ"
	
	''' <summary>
	''' Creates its own ITZ99Z (constructed with False) and ClsITOPD099, for when no caller supplies
	''' them.
	''' </summary>
	Public Sub New()
		MyBase.New()		
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()		
		'InitializeComponent() 呼び出しの後で初期化を追加します。
		ITZ99Z = New ITZP.ClsITZ99Z(False)

        ITOPD099 = New ClsITOPD099()
	End Sub
	
	''' <summary>
	''' Reuses the caller's objects, so the chain and vendor codes read from ITZ99Z in every query
	''' are the caller's.
	''' </summary>
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099)
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()		
		'InitializeComponent() 呼び出しの後で初期化を追加します。
		ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099
	End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPD099 As ClsITOPD099, ByVal paraITO99Z As ITOP.ClsITO99Z)
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化を追加します。
        ITZ99Z = paraITZ99Z
        ITOPD099 = paraITOPD099
        ITO99Z = paraITO99Z
    End Sub

#End Region
	
#Region "P_フォームロード処理"	
	'@-----------------------------------------------------------------------------
	'　<P_フォームロード処理>
	'　機能：　業務固有のロード処理をここに記述する
	'		　（初期表示データの取得、フォームの入力値設定等）
	'　@param ：　なし
	'　@retrun：　なし
	'@-----------------------------------------------------------------------------	
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		' Form properties are applied from the table named after the subsystem ID only when the
		' config file loads; otherwise the form keeps what InitializeComponent set.
		If ITZ99Z.p_ITZ09E.GetConfFile(strSysID, strSysSubID) = True Then
            With ITZ99Z.p_ITZ09E
                .SetFrmProp("ClsITOPD051", _
                                Me, _
                                .p_dsFuncConf.Tables(strSysSubID))
            End With
        End If
		
		' Hides the main toolbar, leaving ctlToolBar_Exit as the only button bar handled in this
		' class.
		Call LP_SetDisplayStatus() ' ボタンのキャプションの表示／非表示のプロセスコール

        '　コンボボックス初期設定
        LPblnSetcboDate()

        Me.Refresh()

        ' Logs the start of this screen; OnClosed writes the matching record with the same
        ' arguments and the suffix 終了 instead of 開始.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

	End Sub
#End Region
	
#Region "LP_SetDisplayStatus処理（ボタンのキャプションの表示／非表示）"
	'@-----------------------------------------------------------------------------
	'　機能：　ボタンのキャプションの表示／非表示情報を設定する
	'　@param ：　なし
	'　@retrun：　なし
	'@-----------------------------------------------------------------------------
	Private Sub LP_SetDisplayStatus()
		Me.ctlToolBar.Visible = False
	End Sub
#End Region

#Region "ctlToolBar_ButtonClick 処理（ボタンクリック時）"
    '@-----------------------------------------------------------------------------
    '　機能：　終了やファイルナビゲータなど、ボタンクリック時の処理を実施する
    '　@param ：  e：System.EventArgs
    '　　　　：　　　　ボタンの情報
    '　@retrun：　なし
    '@-----------------------------------------------------------------------------
    Protected Overloads Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick
        '　ボタンのインデックスを取得
        Dim intIndex As Integer = ctlToolBar_Exit.Buttons.IndexOf(e.Button)

        '　押下されたボタンによって分岐
        Select Case intIndex
            ' Index 0 is the only button handled, and any other index does nothing. Closing leads
            ' to OnClosed, which drops the config data and logs the end.
            Case 0
                Me.Close()
        End Select
    End Sub
#End Region

#Region "P_閉終了処理"

    '@-----------------------------------------------------------------------------
    '　<P_フォームクロージング処理>
    '　@param ：　e as System.ComponentModel.CancelEventArgs
    '　@retrun：　なし
    '@-----------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '@-----------------------------------------------------------------------------
    '　<P_フォームクロース処理>
    '　機能：　業務固有のクロース処理をここに記述する
    '　@retrun：　なし
    '@-----------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        '　設定ファイル情報を削除
        ITZ99Z.p_ITZ09E.DropConfData(strSysID, strSysSubID)
        ' Runs after DropConfData, so the end record is written once this subsystem's config data
        ' has been released.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, _
                                        ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

#End Region

#Region "Button_Click処理（データ作成ボタン）"
	
    '@-----------------------------------------------------------------------------
    '　機能：選択された日付のデータをファイルに出力する
    '　@param ：　なし
    '　@retrun：　なし
    '@-----------------------------------------------------------------------------
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim ExpEx As ClsITOPD022

        Dim colErrorControls As Collection

        colErrorControls = New Collection()

        ' Clears the marks from any earlier click so only the problems found now are shown.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboSyoriDate)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtpath)

        '納品日選択チェック
        If Trim(cboSyoriDate.Text) = String.Empty Then
            ' The message goes in the control's Tag, as for txtpath below. The click ends here, so
            ' path problems are not reported in the same pass.
            cboSyoriDate.Tag = "作成対象日を選択してください"
            colErrorControls.Add(cboSyoriDate)
            ITZ99Z.p_ITZ09C.SetCtlError(colErrorControls)
            Exit Sub
        End If

        '書式が未選択の場合
        If rdoFixed.Checked = False And rdoCSV.Checked = False Then
            ' A missing layout is reported by message box rather than by a control error mark.
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "書式を指定してください", Me.Text)
            Exit Sub
        End If

        '照合データファイル名が未選択の場合
        If ITZ99Z.p_ITZ09C.TextInputCheck(txtpath) = False Then
            txtpath.Tag = "保存パスを入力して下さい"
            colErrorControls.Add(txtpath)
        Else
            ' Kept in the field so the same name can later be passed to the exporter.
            strFileName = txtpath.Text
            Try
                ' With append False, this creates or empties the file in Shift_JIS at once, which
                ' also acts as the check that the folder exists and the name is usable.
                objSwriter = New StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Catch
                '指定したパスは存在しないorワイルドカードを利用した
                txtpath.Tag = "指定したパスは存在しません"

                ' Any exception while opening the writer is treated as a bad path.
                colErrorControls.Add(txtpath)
            End Try
        End If

        ' Reaching here means the date, layout and path all passed and objSwriter is open on the
        ' target file.
        If colErrorControls.Count <= 0 Then
            ' No matching rows or a failed count: the writer is closed before leaving so the file
            ' handle is released.
            If LP_DataCheckProc() = False Then
                objSwriter.Close()
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ' Fills dsTemp for the chosen date before the exporter is given it.
            LP_CreateDataSet()

            ExpEx = New ClsITOPD022(ITZ99Z, ITOPD099)
            ExpEx.strFileName = strFileName

            ' Closed before ControlProc runs, so this form no longer holds the file while the
            ' exporter works; nothing is written through objSwriter in this class.
            objSwriter.Close()

            ' Fixed layout uses file ID FNYFMT and CSV uses CNYFMT. The else branch is CSV because
            ' the earlier check guarantees one radio button is checked.
            If rdoFixed.Checked = True Then
                ExpEx.dsTemp = dsTemp
                ExpEx.strFileID = "FNYFMT"
                ExpEx.strFormat = "FIXED"

                ' ControlProc's Boolean chooses between message 91 (failure) and message 93
                ' (completion).
                If ExpEx.ControlProc() = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                End If
            Else
                ExpEx.dsTemp = dsTemp
                ExpEx.strFileID = "CNYFMT"
                ExpEx.strFormat = "CSV"

                If ExpEx.ControlProc() = False Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データ出力に失敗しました。", Me.Text)
                Else
                    ITZ99Z.p_ITZ09C.ShowMsgBox(93, "データ出力完了しました。", Me.Text)
                End If
            End If
            ExpEx = Nothing

            ' The wait cursor set before the query is restored on this path.
            Me.Cursor = Cursors.Default
        Else
            ' At this point the collection can hold only txtpath, since a missing date already
            ' returned.
            ITZ99Z.p_ITZ09C.SetCtlError(colErrorControls)
        End If
    End Sub
#End Region

    '@-----------------------------------------------------------------------------
    '　<P_データセット作成処理>
    '　機能：　選択された日付の伝票データを取得する。
    '@param : 
    '@retrun：　なし
    '@-----------------------------------------------------------------------------
    Private Function LP_CreateDataSet() As Boolean

        dsTemp = Nothing
        dsTemp = New DataSet

        ' CDate parses the combo text, and the invariant yyyy/MM/dd rendering puts it back in
        ' slash form to compare with the formatted DNH_TNH_DT text.
        Dim datSyori As DateTime = CDate(cboSyoriDate.Text)
        Dim strSQL As String

        ' Header columns from ITTDNH come first, then detail columns from ITTDNM, each aliased to
        ' its own name, which becomes its column name in dsTemp.
        strSQL = "SELECT "
        strSQL = strSQL & " ITTDNH.DNH_SYA_CD AS DNH_SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BST_CD AS DNH_BST_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_GRP_CD AS DNH_GRP_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD AS DNH_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TRI_CD AS DNH_TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT AS DNH_NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DNH_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_EDA AS DNH_DEN_EDA, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_CMH_NO AS DNH_CMH_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DAT_KBN AS DNH_DAT_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SYA_NM AS DNH_SYA_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_GRP_NM AS DNH_GRP_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_MSE_NM AS DNH_MSE_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BUN_CD AS DNH_BUN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEN_KBN AS DNH_DEN_KBN, " & vbCrLf
        ' All three DNH_TRI_NM output columns get the same value: the three name parts joined with
        ' &.
        strSQL = strSQL & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSQL = strSQL & " AS DNH_TRI_NM1, " & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSQL = strSQL & " AS DNH_TRI_NM2, " & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_TRI_NM1 & ITTDNH.DNH_TRI_NM2 & ITTDNH.DNH_TRI_NM3)"
        strSQL = strSQL & " AS DNH_TRI_NM3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_HAT_DT AS DNH_HAT_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BIN AS DNH_BIN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_URI_KBN AS DNH_URI_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_BIKO AS DNH_BIKO, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR1 AS DNH_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR2 AS DNH_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR3 AS DNH_FIL_CHR3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR4 AS DNH_FIL_CHR4, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_CHR5 AS DNH_FIL_CHR5, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM1 AS DNH_FIL_NUM1, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM2 AS DNH_FIL_NUM2, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM3 AS DNH_FIL_NUM3, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM4 AS DNH_FIL_NUM4, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_FIL_NUM5 AS DNH_FIL_NUM5, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS DNH_TNH_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_RCV_DT AS DNH_RCV_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_TEL_DT AS DNH_TEL_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_JTS_DT AS DNH_JTS_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_PCK_DT AS DNH_PCK_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DHK_DT AS DNH_DHK_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SHK_DT AS DNH_SHK_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SHH_DT AS DNH_SHH_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SHS_DT AS DNH_SHS_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SES_DT AS DNH_SES_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SEL_DT AS DNH_SEL_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SED_DT AS DNH_SED_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_SEI_ID AS DNH_SEI_ID, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_ADD_KBN AS DNH_ADD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_ADD_DT AS DNH_ADD_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_UPD_KBN AS DNH_UPD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_UPD_DT AS DNH_UPD_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNH.DNH_DEL_F AS DNH_DEL_F, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SYA_CD AS DNM_SYA_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BST_CD AS DNM_BST_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GRP_CD AS DNM_GRP_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_MSE_CD AS DNM_MSE_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TRI_CD AS DNM_TRI_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_NOU_DT AS DNM_NOU_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_DEN_NO AS DNM_DEN_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_DEN_EDA AS DNM_DEN_EDA, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GYO_NO AS DNM_GYO_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_CMH_NO AS DNM_CMH_NO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_DAT_KBN AS DNM_DAT_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_JAN_CD AS DNM_JAN_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS DNM_SHO_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HSH_CD AS DNM_HSH_CD, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS DNM_SHO_NM, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS DNM_SHO_KKK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_IRO AS DNM_SHO_IRO, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SHO_SIZ AS DNM_SHO_SIZ, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_IRISU AS DNM_IRISU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_HTN_SU AS DNM_HTN_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TANI AS DNM_TANI, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_SU AS DNM_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_TAN AS DNM_GEN_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BAI_TAN AS DNM_BAI_TAN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_GEN_GAK AS DNM_GEN_GAK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_BAI_GAK AS DNM_BAI_GAK," & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_OPT_TAN AS DNM_OPT_TAN," & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_OPT AS DNM_TEI_OPT," & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_SU AS DNM_TEI_SU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_HTN AS DNM_TEI_HTN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_GEN AS DNM_TEI_GEN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_BAI AS DNM_TEI_BAI, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_GNK AS DNM_TEI_GNK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_TEI_BIK AS DNM_TEI_BIK, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_KPN_RYU AS DNM_KPN_RYU, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR1 AS DNM_FIL_CHR1, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR2 AS DNM_FIL_CHR2, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR3 AS DNM_FIL_CHR3, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR4 AS DNM_FIL_CHR4, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_CHR5 AS DNM_FIL_CHR5, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM1 AS DNM_FIL_NUM1, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM2 AS DNM_FIL_NUM2, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM3 AS DNM_FIL_NUM3, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM4 AS DNM_FIL_NUM4, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_FIL_NUM5 AS DNM_FIL_NUM5, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_JTS_DT AS DNM_JTS_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_ADD_KBN AS DNM_ADD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_ADD_DT AS DNM_ADD_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_UPD_KBN AS DNM_UPD_KBN, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_UPD_DT AS DNM_UPD_DT, " & vbCrLf
        strSQL = strSQL & " ITTDNM.DNM_DEL_F AS DNM_DEL_F " & vbCrLf
        ' LEFT JOIN keeps a header with no detail lines as one row whose DNM columns are null. The
        ' join matches on SYA_CD, GRP_CD, TRI_CD, MSE_CD, DEN_NO, DEN_EDA and NOU_DT, but not on
        ' BST_CD.
        strSQL = strSQL & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf
        strSQL = strSQL & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        '条件
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        ' The chain and vendor codes are embedded as literals with single quotes doubled, so a
        ' code containing ' stays inside its string literal.
        strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Dates are compared as text, so a row matches only when its formatted DNH_TNH_DT has
        ' exactly the yyyy/MM/dd shape built here. Rows also need DNH_SHK_DT set and DNH_DEL_F 0,
        ' the same filters used by the count and the combo list.
        strSQL = strSQL & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & datSyori.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) & "'"
        strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0" & vbCrLf

        ' Keeps each slip's detail lines together in DNM_GYO_NO order, grouped first by DNH_BST_CD
        ' and DNH_FIL_CHR2; a header-only row sorts with a null GYO_NO.
        strSQL = strSQL & " order by ITTDNH.DNH_BST_CD,ITTDNH.DNH_FIL_CHR2,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD, "
        strSQL = strSQL & " ITTDNH.DNH_NOU_DT,ITTDNH.DNH_DEN_NO,ITTDNH.DNH_DEN_EDA,ITTDNM.DNM_GYO_NO " & vbCrLf
        strSQL = strSQL & ""

        dsTemp = Nothing
        ' The result is opened as table ITTDNHM, and Button_Click passes dsTemp to the exporter
        ' unchanged.
        ITZ99Z.p_ITZ09D.OpenDataSet(dsTemp, "ITTDNHM", strSQL)
    End Function
    '@-----------------------------------------------------------------------------
    '　機能：　出力対象データの有無をチェックする
    '	
    '　@param ：　なし
    '　@retrun：　なし
    '@-----------------------------------------------------------------------------
    Private Function LP_DataCheckProc() As Boolean

        ' The text is not reparsed here, only quote-escaped below, so the count compares the date
        ' exactly as it appears in the list.
        datSyori = cboSyoriDate.Text

        Dim strsql As String
        strSQL = "SELECT "
        ' COUNT(*) uses the same LEFT JOIN and filters as LP_CreateDataSet, so it counts output
        ' rows: a header with three detail lines counts 3, and one with none counts 1.
        strSQL = strSQL & " COUNT(*) " & vbCrLf
        strSQL = strSQL & " FROM  ITTDNH LEFT JOIN ITTDNM ON " & vbCrLf
        strSQL = strSQL & " (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) And (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD)" & vbCrLf
        strSQL = strSQL & " And (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) And (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL = strSQL & " And  (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL = strSQL & " And (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
        '条件
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & " And FORMAT(ITTDNH.DNH_TNH_DT,'0000/00/00') = '" & Replace(datSyori, "'", "''") & "'"
        strSQL = strSQL & " AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0" & vbCrLf

        With ITZ99Z.p_ITZ09D
            ' There are three outcomes: a count of 0 shows message 10, a failed open or a read
            ' with no row shows message 5, and only a non-zero count returns True with the reader
            ' closed.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                If .p_oleRdr.Read Then
                    ' Under Option Strict Off, GetString's result is converted for the comparison
                    ' with 0.
                    If .GetString(.p_oleRdr, 0) = 0 Then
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
                ' The reader did not open, so nothing is closed on this path.
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                Return False
            End If

            .p_oleRdr.Close()
        End With

        Return True

    End Function


    '@-----------------------------------------------------------------------------
    ' 　機能：コンボボックスを初期化する
    '	
    ' 　@param ：　なし
    ' 　@retrun：　なし
    '@-----------------------------------------------------------------------------
    Private Sub LPblnSetcboDate()

        Dim strSQL As String

        '　SQL文作成
        strSQL = ""
        '   作成日付が指定されている明細を抽出して
        '	作成日付の日付一覧コンボボックスを作成する（降順）
        strSQL = strSQL & " SELECT DISTINCT format(ITTDNH.DNH_TNH_DT,'0000/00/00') " & vbCrLf
        strSQL = strSQL & " FROM ITTDNH " & vbCrLf
        ' Lists only the current chain and vendor, escaped the same way as in the export queries.
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "  AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        ' Zero and null DNH_TNH_DT are both excluded, and the DNH_SHK_DT and DNH_DEL_F filters
        ' match the export, so each listed date has at least one header the count can find.
        strSQL = strSQL & "  AND ITTDNH.DNH_TNH_DT <> 0 "
        strSQL = strSQL & "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & "  AND ITTDNH.DNH_SHK_DT IS NOT NULL " & vbCrLf
        strSQL = strSQL & "  AND ITTDNH.DNH_DEL_F = 0" & vbCrLf
        ' The list is built from the same FORMAT expression the export filters compare against,
        ' newest first.
        strSQL = strSQL & " ORDER BY format(ITTDNH.DNH_TNH_DT,'0000/00/00') DESC"

        Dim aryReturn() As Object
        ITZ99Z.p_ITZ09G.GetCboString(aryReturn, 0, strSQL, True)

        ' With no dates, the combo is left untouched and the empty-text check in Button_Click
        ' stops any export.
        If aryReturn.GetLength(0) = 0 Then
            Exit Sub
        End If

        cboSyoriDate.Items.Clear()
        ' Replaces any earlier items with a copy of the returned array.
        cboSyoriDate.Items.AddRange(aryReturn.Clone)

    End Sub

    ''' <summary>
    ''' Lets the user browse for the output file instead of typing it into txtpath.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim strWork As String
        Dim rcvRows() As DataRow

        With ITZ99Z.p_ITZ09E
            ' The starting folder comes from the VALUE of the first WKPATH system setting row, or
            ' c:\ when the setting is not found.
            If .GetConfInfo("WKPATH", .p_dsSysConf.Tables(0), rcvRows) Then
                strWork = rcvRows(0).Item("VALUE")
            Else
                strWork = "c:\"
            End If
        End With

        ctlDlg.InitialDirectory = ITZ99Z.Combine(strWork, String.Empty)
        ctlDlg.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        ' FilterIndex is one-based, so 2 preselects the all-files filter.
        ctlDlg.FilterIndex = 2
        ' RestoreDirectory puts the current directory back after the dialog closes, so browsing
        ' does not shift relative paths.
        ctlDlg.RestoreDirectory = True

        ' Cancelling leaves txtpath unchanged; the chosen file is not opened until the export
        ' button is pressed.
        If ctlDlg.ShowDialog() = DialogResult.OK Then
            txtpath.Text = ctlDlg.FileName
        End If
    End Sub

End Class
