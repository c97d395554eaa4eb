' Builds the slip-number lists from the joined ITTDSH/ITTDSM tables and loads the slip the user
' picks. LPsubSetcboDen and LPsubSetcboDen2 run the same query with the same filters taken from
' the search combos. The first fills cboDen with slip numbers, and the second fills myList with
' slip, DSH_REN_NO, DSH_SEI_CD and DSH_NOU_DT keys. LPblnCheckDenNo matches the typed slip against
' myList, storing 1-based positions in intDataPos and intDataPos_T, then reads it with LPblnReadDB
' and either displays it or clears the form through LPsubInitForm. The other routines refill
' cboRenDen and cboUnsoten and count detail rows that carry a product code.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA025
	'************************************************************************************************
	'　処理概要　：発注書作成（日々） メインロジック
	'　備考　　　：
	'
	'************************************************************************************************
	Inherits System.Windows.Forms.Form
	
	'   前98月実績戻り配列

	'------------------------------------------------------------------------------------------------
	'　処理概要　：伝票Ｎｏ欄リストの更新（欄内値セット）
	'　備考　　　：
	'------------------------------------------------------------------------------------------------
	Private Sub LPsubSetcboDen(Optional ByVal blnInit As Boolean = False)
		
		' On a refresh, as opposed to the initial load, the mode is switched and the selection
		' handler is detached. This stops the programmatic SelectedIndex = 0 below from firing
		' cboDen_SelectedIndexChanged; the handler is reattached at the end.
		If Not blnInit Then
			LPsubChangeMode(2)  '2003/12/13 枠用モードチェンジ
			
			'選択index変更に伴うイベント
			RemoveHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged
		End If
		
		' Positions are reset because the candidate list is being rebuilt; LPblnCheckDenNo only
		' searches myList again while intDataPos_T is 0.
		intDataPos = 0
		intDataPos_T = 0
		blnChange = False
		
		'2003/10/09 ADD START ---------------------
		Dim strSQL As String = "SELECT DISTINCT DSH_DEN_NO" & vbNewLine
		' The left join on all eight key columns ties each header to its detail rows. The
		' DSM_HYM_KBN condition added later sits in WHERE, so headers without a matching detail
		' row are dropped as well.
		strSQL += "FROM  ITTDSH LEFT JOIN ITTDSM" & vbNewLine
		strSQL += "ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbNewLine
		' Base filters shared with LPsubSetcboDen2 and LPsubSetcboRenDen: the current chain and
		' vendor codes, DSH_RCV_DT set, DSH_SHS_DT not yet set, and DSH_DEL_F = 0.
		strSQL += "WHERE  DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
		strSQL += "AND    DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
		strSQL += "AND    DSH_RCV_DT IS NOT NULL" & vbNewLine
		strSQL += "AND    DSH_SHS_DT IS NULL" & vbNewLine
		strSQL += "AND    DSH_DEL_F = 0" & vbNewLine
		
		' Each search combo adds a condition only when its trimmed text is non-empty; text values
		' pass through ReSNGL before being placed inside quotes.
		If Trim(cboRenDen.Text) <> String.Empty Then
			strSQL += "AND    DSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboRenDen.Text) & "'" & vbNewLine
		End If
		If Trim(cboNouhin.Text) <> String.Empty Then
			' Date-like fields go through LPstrNumLiteral, so a numeric entry is compared unquoted
			' and anything else as a quoted string.
			strSQL += "AND    DSH_NOU_DT = " & LPstrNumLiteral(cboNouhin.Text) & vbNewLine
		End If
		
		' The text is expected in "code:name" form: the part before the first colon filters
		' DSH_HSI_CD and the next part filters DSH_SEI_NM. Text without a colon leaves strTanto
		' with one element, and reading strTanto(1) throws.
		If Trim(cboKSeikyo.Text) <> String.Empty Then
			'請求者
			Dim strTanto As String() = cboKSeikyo.Text.Split(":")
			strSQL += "AND    DSH_HSI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strTanto(0)) & "'" & vbNewLine
			strSQL += "AND    DSH_SEI_NM = '" & ITZ99Z.p_ITZ09A.ReSNGL(strTanto(1)) & "'" & vbNewLine
		End If
		
		If Trim(cboStatus.Text) <> String.Empty Then
			'状態
			Dim strStatus As String = Trim(cboStatus.Text)
			' Only the two StatusList entries filter anything: index 1 requires DSH_SHK_DT to be
			' set and index 0 requires it to be null. Any other text adds no condition.
			Select Case strStatus
				Case StatusList.GetByIndex(1)
					strSQL += "AND    DSH_SHK_DT IS NOT NULL" & vbNewLine
				Case StatusList.GetByIndex(0)
					strSQL += "AND    DSH_SHK_DT IS NULL" & vbNewLine
			End Select
		End If
		
		If Trim(cboKJigyou.Text) <> String.Empty Then
			strSQL += "AND    DSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKJigyou.Text) & "'" & vbNewLine
		End If
		If Trim(cboNounyu.Text) <> String.Empty Then
			' Only the code before the first colon is used for DSH_NOS_CD, so text without a colon
			' is used whole.
			Dim strTanto As String() = cboNounyu.Text.Split(":")
			strSQL += "AND    DSH_NOS_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strTanto(0)) & "'" & vbNewLine
		End If
		If Trim(cboSyukabi.Text) <> String.Empty Then
			strSQL += "AND    DSH_SHU_DT = " & LPstrNumLiteral(cboSyukabi.Text) & vbNewLine
		End If
		'外税科目は表示しない'
		strSQL += "AND   DSM_HYM_KBN = '0'" & vbNewLine
		' The array filled by GetCboString becomes the item list of cboDen.
		Dim strDen(0) As Object
		ITZ99Z.p_ITZ09G.GetCboString(strDen, 0, strSQL, True)
		
		' Fewer than two entries counts as no matching slip, but only on a refresh; during
		' initialisation the check is skipped and whatever came back is loaded.
		If (strDen.GetLength(0) < 2) And (Not blnInit) Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は存在しません", Me.Text)
			cboDen.Items.Clear()
			Exit Sub
		End If
		'2003/10/09 ADD END------------------------
		
		'伝票Ｎｏ欄の表示
		cboDen.Items.Clear()
		' A clone of the array is added, and index 0 is selected so the combo always starts on its
		' first entry.
		cboDen.Items.AddRange(strDen.Clone)
		cboDen.SelectedIndex = 0
		
		' myList is rebuilt with the same filters so that the positions found in LPblnCheckDenNo
		' refer to the same set of slips shown in cboDen.
		LPsubSetcboDen2()
		
		'選択index変更に伴うイベント
		If Not blnInit Then
			AddHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged
		End If
		
	End Sub
	
	'------------------------------------------------------------------------------------------------
	'　処理概要　：伝票Ｎｏ欄リストの更新（欄内値セット）
	'　備考　　　：
	'------------------------------------------------------------------------------------------------
	Private Sub LPsubSetcboDen2()
		
		' Positions restart at 0 because myList is about to be replaced.
		intDataPos = 0
		intDataPos_T = 0
		
		'2003/10/09 ADD START ---------------------
		Dim strSQL As String = "SELECT DISTINCT DSH_DEN_NO,DSH_REN_NO,DSH_SEI_CD,DSH_NOU_DT " & vbNewLine
		' The WHERE clause repeats LPsubSetcboDen condition by condition. A filter changed in one
		' method must be changed in the other, or cboDen and myList will disagree.
		strSQL += "FROM  ITTDSH LEFT JOIN ITTDSM" & vbNewLine
		strSQL += "ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbNewLine
		strSQL += "WHERE  DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
		strSQL += "AND    DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
		strSQL += "AND    DSH_RCV_DT IS NOT NULL" & vbNewLine
		strSQL += "AND    DSH_SHS_DT IS NULL" & vbNewLine
		strSQL += "AND    DSH_DEL_F = 0" & vbNewLine
		
		If Trim(cboRenDen.Text) <> String.Empty Then
			strSQL += "AND    DSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboRenDen.Text) & "'" & vbNewLine
		End If
		If Trim(cboNouhin.Text) <> String.Empty Then
			strSQL += "AND    DSH_NOU_DT = " & LPstrNumLiteral(cboNouhin.Text) & vbNewLine
		End If
		
		If Trim(cboKSeikyo.Text) <> String.Empty Then
			'請求者
			Dim strTanto As String() = cboKSeikyo.Text.Split(":")
			strSQL += "AND    DSH_HSI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strTanto(0)) & "'" & vbNewLine
			strSQL += "AND    DSH_SEI_NM = '" & ITZ99Z.p_ITZ09A.ReSNGL(strTanto(1)) & "'" & vbNewLine
		End If
		
		If Trim(cboStatus.Text) <> String.Empty Then
			'状態
			Dim strStatus As String = Trim(cboStatus.Text)
			Select Case strStatus
				Case StatusList.GetByIndex(1)
					strSQL += "AND    DSH_SHK_DT IS NOT NULL" & vbNewLine
				Case StatusList.GetByIndex(0)
					strSQL += "AND    DSH_SHK_DT IS NULL" & vbNewLine
			End Select
		End If
		
		If Trim(cboKJigyou.Text) <> String.Empty Then
			strSQL += "AND    DSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKJigyou.Text) & "'" & vbNewLine
		End If
		If Trim(cboNounyu.Text) <> String.Empty Then
			Dim strTanto As String() = cboNounyu.Text.Split(":")
			strSQL += "AND    DSH_NOS_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(strTanto(0)) & "'" & vbNewLine
		End If
		If Trim(cboSyukabi.Text) <> String.Empty Then
			strSQL += "AND    DSH_SHU_DT = " & LPstrNumLiteral(cboSyukabi.Text) & vbNewLine
		End If
		
		'外税科目は表示しない'
		strSQL += "AND   DSM_HYM_KBN = '0'" & vbNewLine
		
		' myList is cleared before GetSortString2 fills it. Its entries are later split on ":"
		' into slip, DSH_REN_NO, DSH_SEI_CD and DSH_NOU_DT, in the order of this SELECT list.
		myList.Clear()
		ITZ99Z.p_ITZ09G.GetSortString2(myList, strSQL)
		
		' On an empty result intDataMax keeps its previous value; otherwise it becomes the entry
		' count, so three rows give intDataMax = 3.
		If myList.Count = 0 Then
			intDataPos = 0
			intDataPos_T = 0
			Exit Sub
		Else
			intDataPos = 0
			intDataPos_T = 0
			intDataMax = myList.Count
		End If
		'2003/10/09 ADD END------------------------
		
	End Sub
	
	
	'------------------------------------------------------------------------------------------------
	'　処理概要　：数値条件のSQL表記
	'　備考　　　：数値として解釈できない値は文字列リテラルとして扱う
	'------------------------------------------------------------------------------------------------
	Private Function LPstrNumLiteral(ByVal strValue As String) As String
		Dim decValue As Decimal
		' NumberStyles.Number with the invariant culture accepts surrounding spaces, a sign, a
		' decimal point and thousands separators. So " 1,200 " becomes 1200, and "-3.50" stays
		' -3.50 because Decimal keeps its scale.
		If Decimal.TryParse(Trim(strValue), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, decValue) Then
			Return decValue.ToString(System.Globalization.CultureInfo.InvariantCulture)
		End If
		' Non-numeric text such as "12A" is returned in quotes after ReSNGL, so the SQL compares
		' it as a string.
		Return "'" & ITZ99Z.p_ITZ09A.ReSNGL(strValue) & "'"
	End Function
	
	'------------------------------------------------------------------------------------------------
	'　処理概要　：連伝票№の設定
	'　備考　　　：
	'------------------------------------------------------------------------------------------------
	Private Sub LPsubSetcboRenDen()
		Dim strSQL As String
		
		' Only the shared base filters apply here, so the linked-slip list ignores every other
		' search combo.
		strSQL = "SELECT DISTINCT DSH_REN_NO" & vbNewLine
		strSQL += "FROM  ITTDSH LEFT JOIN ITTDSM" & vbNewLine
		strSQL += "ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbNewLine
		strSQL += "AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbNewLine
		strSQL += "WHERE  DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
		strSQL += "AND    DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
		strSQL += "AND    DSH_RCV_DT IS NOT NULL" & vbNewLine
		strSQL += "AND    DSH_SHS_DT IS NULL" & vbNewLine
		strSQL += "AND    DSH_DEL_F = 0" & vbNewLine
		
		'外税科目は表示しない'
		strSQL += "AND   DSM_HYM_KBN = '0'" & vbNewLine
		
		Dim strRenDen(0) As Object
		ITZ99Z.p_ITZ09G.GetCboString(strRenDen, 0, strSQL, True)
		
		' An empty result leaves the existing items untouched. The handler is detached around
		' SelectedIndex = 0 so that loading the list does not run cboRenDen_SelectedIndexChanged.
		If strRenDen.GetLength(0) <> 0 Then
			cboRenDen.Items.Clear()
			cboRenDen.Items.AddRange(strRenDen.Clone)
			
			'選択index変更に伴うイベント
			RemoveHandler cboRenDen.SelectedIndexChanged, AddressOf cboRenDen_SelectedIndexChanged
			cboRenDen.SelectedIndex = 0
			AddHandler cboRenDen.SelectedIndexChanged, AddressOf cboRenDen_SelectedIndexChanged
		End If
	End Sub
	
	'------------------------------------------------------------------------------------------------
	'　処理概要　：運送店リストの再設定
	'　備考　　　：
	'------------------------------------------------------------------------------------------------
	Private Sub LPsubSetcboUnsoten()
		Dim strSQL As String
		
		' Lists ITMUSO code and name for the current chain and vendor, excluding rows with
		' USO_DEL_F set.
		strSQL = "SELECT DISTINCT USO_USO_CD,USO_USO_NM" & vbNewLine
		strSQL += "FROM  ITMUSO" & vbNewLine
		strSQL += "WHERE  USO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
		strSQL += "AND    USO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
		strSQL += "AND    USO_DEL_F = 0" & vbNewLine
		
		Dim strUnsoten(0) As Object
		ITZ99Z.p_ITZ09G.GetCboString(strUnsoten, 1, strSQL, True)
		
		' As with cboRenDen, an empty result keeps the items already in cboUnsoten.
		If strUnsoten.GetLength(0) <> 0 Then
			cboUnsoten.Items.Clear()
			cboUnsoten.Items.AddRange(strUnsoten.Clone)
		End If
	End Sub
	
	'-----------------------------------------------------------------------------------------------
	' プロシージャ名  ： LPintAvailableRowCount
	' 処理概要        ： 表示行数をカウントする
	' 
	' 返り値          ： 表示行数
	'-----------------------------------------------------------------------------------------------
	Private Function LPintAvailableRowCount() As Integer
		Dim IsJanCD As Boolean
		Dim IsShoCD As Boolean
		Dim IsHashCD As Boolean
		Dim intCnt As Integer
		Dim drwTemp As System.Data.DataRow
		Dim strWk As String
		
		
		' Walks every row of drcDSMTemp; the function value starts at 0, so an empty collection
		' returns 0.
		For intCnt = 0 To (drcDSMTemp.Count - 1)
			drwTemp = drcDSMTemp.Item(intCnt)
			
			' Each code column goes through LPstrEditSQL and is compared with the two-quote
			' literal ''. The flags are chained with Or, so a row counts as soon as any of the
			' JAN, SHO or HSH codes is non-empty; for example, an empty JAN with a SHO code
			' present still adds 1.
			strWk = LPstrEditSQL(drwTemp("DSM_JAN_CD"), True, True, "")
			IsJanCD = (strWk <> "''")
			strWk = LPstrEditSQL(drwTemp("DSM_SHO_CD"), True, True, "")
			IsShoCD = IsJanCD Or (strWk <> "''")
			strWk = LPstrEditSQL(drwTemp("DSM_HSH_CD"), True, True, "")
			IsHashCD = IsShoCD Or (strWk <> "''")
			
			If IsHashCD Then
				LPintAvailableRowCount += 1
			End If
		Next
		
	End Function
	
	
	'------------------------------------------------------------------------------------------------
	'　処理概要　： 画面の内容をクリアする
	'　備考　　　：
	'------------------------------------------------------------------------------------------------
	Private Sub LPsubInitForm()
		'伝票Ｎｏ
		cboDen.Text = ""
		
		'ヘルプメニュー
		ctlPictureBox.Visible = False
		
		'画面選択時常に最初から表示するために'
		myList.Clear()
		
		' Hides the twenty per-row controls of each of the six detail rows, looked up in clcDetail
		' by a name prefix followed by the row number 1 to 6.
		Dim intDetailEnum As Integer
		For intDetailEnum = 1 To 6
			CType(clcDetail("btnSeizoubi" & intDetailEnum.ToString), System.Windows.Forms.Button).Visible = False
			CType(clcDetail("lblJanCD" & intDetailEnum.ToString), System.Windows.Forms.Label).Visible = False
			CType(clcDetail("txtNaibuCD" & intDetailEnum.ToString), ITYP.ClsITY011).Visible = False
			CType(clcDetail("txtShoCD" & intDetailEnum.ToString), ITYP.ClsITY011).Visible = False
			CType(clcDetail("numIrisu" & intDetailEnum.ToString), ITYP.ClsITY012).Visible = False
			CType(clcDetail("txtLine" & intDetailEnum.ToString), ITYP.ClsITY011).Visible = False
			CType(clcDetail("numTanisuBF" & intDetailEnum.ToString), ITYP.ClsITY012).Visible = False
			CType(clcDetail("numGentan" & intDetailEnum.ToString), ITYP.ClsITY012).Visible = False
			CType(clcDetail("numTanisu" & intDetailEnum.ToString), ITYP.ClsITY012).Visible = False
			CType(clcDetail("cboReason" & intDetailEnum.ToString), System.Windows.Forms.ComboBox).Visible = False
			CType(clcDetail("numFreeA" & intDetailEnum.ToString), ITYP.ClsITY011).Visible = False
			CType(clcDetail("txtSeizoubi" & intDetailEnum.ToString), ITYP.ClsITY011).Visible = False
			CType(clcDetail("txtShoNM" & intDetailEnum.ToString), ITYP.ClsITY011).Visible = False
			CType(clcDetail("numBandor" & intDetailEnum.ToString), ITYP.ClsITY012).Visible = False
			CType(clcDetail("txtTani" & intDetailEnum.ToString), ITYP.ClsITY011).Visible = False
			CType(clcDetail("numSuryoBF" & intDetailEnum.ToString), ITYP.ClsITY012).Visible = False
			CType(clcDetail("numGenkinBF" & intDetailEnum.ToString), ITYP.ClsITY012).Visible = False
			CType(clcDetail("numSuryo" & intDetailEnum.ToString), ITYP.ClsITY012).Visible = False
			CType(clcDetail("numGenkin" & intDetailEnum.ToString), ITYP.ClsITY012).Visible = False
			CType(clcDetail("numFreeB" & intDetailEnum.ToString), ITYP.ClsITY011).Visible = False
		Next
		
		Dim Control As System.Windows.Forms.Control
		
		'ヘッダー項目・明細項目複数項目
		Dim strTextBox As New ITYP.ClsITY011
		' The new instances only supply a type to compare against. Because GetType Is requires an
		' exact type, controls of derived types are skipped. Only direct children of grpHeader and
		' grpDetail are visited: ClsITY011 text is emptied, ClsITY012 gets ValueText 0, and
		' ComboBoxes lose their selection.
		For Each Control In grpHeader.Controls
			If Control.GetType Is strTextBox.GetType Then
				CType(Control, ITYP.ClsITY011).Text = String.Empty
			End If
		Next
		For Each Control In grpDetail.Controls
			If Control.GetType Is strTextBox.GetType Then
				CType(Control, ITYP.ClsITY011).Text = String.Empty
			End If
		Next
		
		Dim strNumBox As New ITYP.ClsITY012
		For Each Control In grpHeader.Controls
			If Control.GetType Is strNumBox.GetType Then
				CType(Control, ITYP.ClsITY012).ValueText = 0
			End If
		Next
		For Each Control In grpDetail.Controls
			If Control.GetType Is strNumBox.GetType Then
				CType(Control, ITYP.ClsITY012).ValueText = 0
			End If
		Next
		
		'コンボボックス項目ヘッダー明細複数項目
		Dim strComboBox As New System.Windows.Forms.ComboBox
		For Each Control In grpHeader.Controls
			If Control.GetType Is strComboBox.GetType Then
				CType(Control, ComboBox).SelectedIndex = -1
			End If
		Next
		For Each Control In grpDetail.Controls
			If Control.GetType Is strComboBox.GetType Then
				CType(Control, ComboBox).SelectedIndex = -1
			End If
		Next
		
		'表示開始行の設定
		With ctlVScrollBar
			' The scroll bar is reset to a six-row range starting at 1 and hidden.
			.Maximum = 6
			.LargeChange = 6
			.Value = 1
			.Visible = False
		End With
	End Sub
	
	'------------------------------------------------------------------------------------------------
	'　処理概要　：伝票Ｎｏの存在チェック
	'　備考　　　：
	'------------------------------------------------------------------------------------------------
	Private Function LPblnCheckDenNo() As Boolean
		
		
		' intPosition remembers the first myList index whose slip number matches. It is the
		' fallback when DSH_REN_NO, DSH_SEI_CD and DSH_NOU_DT do not all match.
		Dim intPosition As Integer = -1	'上代のデータを無視するための変数
		
		Dim strWorkdata As String
		Dim i As Integer
		strWorkdata = cboDen.Text
		
		Dim myString() As String
		'****************************************************
		If myList.Count = 0 Then
			' myList may have been emptied by LPsubInitForm, so it is reloaded before the search.
			LPsubSetcboDen2()
		End If
		
		'マルチレコード状態
		If intDataPos_T = 0 Then
			' The search only runs while intDataPos_T is 0; a nonzero value is a position already
			' chosen and is reused as it stands.
			For i = 0 To myList.Count - 1
				' Entries have the form slip:ren:sei:nou as built by LPsubSetcboDen2; positions
				' are stored 1-based, with 0 meaning none.
				myString = myList.GetByIndex(i).Split(":")
				
				If strWorkdata = myString(0) Then
					If intPosition = -1 Then
						intPosition = i
					End If
					
					' When txtRenDen is filled, all three fields must match. For example, with
					' "A:1:X:5" at index 0 and "A:2:X:5" at index 1, txtRenDen 2, txtKaiinjigyo X
					' and txtSNouhinbi 5 give intDataPos = 2. When it is empty, the first slip
					' match wins.
					If txtRenDen.Text.Trim <> String.Empty Then
						If (txtRenDen.Text.Trim = CStr(myString(1))) And _
							(txtKaiinjigyo.Text.Trim = CStr(myString(2))) And _
							(txtSNouhinbi.Text.Trim = CStr(myString(3))) Then
							intDataPos = i + 1
							intDataPos_T = intDataPos
							Exit For
						Else
							Continue For
						End If
					Else
						intDataPos = i + 1
						intDataPos_T = intDataPos
						Exit For
					End If
				End If
			Next
			
			' With no full match, the first slip match is used; with no slip match at all,
			' intPosition stays -1 and both positions become 0.
			If intDataPos_T = 0 Then
				intDataPos = intPosition + 1
				intDataPos_T = intDataPos
			End If
		End If
		'********************************************************
		LPsubSetEvent(False)
		' Events stay off through LPsubSetEvent(False) during the read and the refill of the form,
		' and both branches turn them back on.
		If LPblnReadDB(strWorkdata) = False Then
			
			'存在しないコードが入力されていた場合
			blnEdit = False
			' A failed read resets both positions and clears the form, so the next check searches
			' myList from scratch.
			intDataPos = 0
			intDataPos_T = 0
			LPsubInitForm()
			
			LPsubSetEvent(True)
			
			LPblnCheckDenNo = False
			
		Else
			'更新・削除可能
			blnEdit = True
			' On success, intDataPos returns to 0 while intDataPos_T keeps the chosen position
			' before LPsubDisplay(True) shows the slip.
			intDataPos = 0
			LPsubDisplay(True)
			LPsubSetEvent(True)
			
			LPblnCheckDenNo = True
		End If
	End Function
End Class
