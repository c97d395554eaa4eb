' Event handlers for a shipment slip correction form: header text boxes and a carrier combo,
' detail lines of quantity, unit price, manufacture date, reason and button controls, a vertical
' scroll bar, and the slip selection combos. Each detail handler turns the sender's name into a
' display index and a data index. It reads the loaded row from drcDSM or drcDSH for comparison,
' writes the new value into the matching row of drcDSMTemp or drcDSHTemp, and sets the shared
' blnChange flag when the value differs. Header handlers always work on row 0 of the header
' collections. Scroll, button and slip combo handlers hand off to LPsubDisplay, LpsubDen or
' LPsubSetcboDen, and each redisplay is wrapped in LPsubSetEvent(False) and LPsubSetEvent(True).
Option Strict Off
Option Explicit On

Imports ITYP ' ITYPクラス定義用

Partial Public Class ClsITA025
    Inherits System.Windows.Forms.Form

	

    '明細項目の格納用コレクション
    '開始表示行の格納用変数

    '更新時に使用

    '============================= preserve ===========================*



    '伝票データテーブルのロウコレクション (デフォルトメンバ)
    ''' <summary>
    ''' Rows as loaded. The handlers only read them, to decide blnChange. Edits go to the Temp rows.
    ''' </summary>


    '伝票データテーブル退避用のロウコレクション(デフォルトメンバ)
    ''' <summary>
    ''' Working copies at the same index as drcDSM and drcDSH. Every edit is written here.
    ''' </summary>

    '2002/06/11 変更(S)=======================================*
    '2002/06/11 変更(E)=======================================*

#Region "2002/06/28 不定貫に対応"
    'Add 2002/06/28 不定貫に対応
#End Region

#Region "数値項目ロストフォーカスイベント"
	'======================================================================*
	' 機能     :数値項目でロストフォーカスイベントが発生した場合の処理
	'
	' 作成     : 2002.02.18
	' 変更     : 
	'======================================================================*
	Private Sub numDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		
		Dim objControl As ClsITY012
		Dim strDisplayIdx As String
		Dim intDataIdx As Integer

		Dim drTemp As DataRow
		Dim drWork As DataRow
		
		'数値項目を探し、
		objControl = CType(sender, ClsITY012)
		' Read-only controls are skipped entirely, so a locked line never touches the Temp rows or
		' blnChange.
		If objControl.ReadOnly = False Then
			
			'表示位置を取得
			strDisplayIdx = LPintGetDisplayIndex(objControl.Name).ToString
			'データ位置を取得
			intDataIdx = LPintGetDataIndex(objControl.Name)
			
			' The data index must name an existing Temp row. A display line whose index is Count
			' or more has no slip row, so its edit writes nothing.
			If intDataIdx <= drcDSMTemp.Count - 1 Then
				
				'行が存在する場合、退避用データ、データを取得
				drTemp = CType(drcDSMTemp.Item(intDataIdx), DataRow)
				drWork = CType(drcDSM.Item(intDataIdx), DataRow)
				
				'項目ごとに処理を行う
				Select Case objControl.Name
					'数量の場合
					Case "numSuryo1" To "numSuryo" & 6.ToString
						
						' Reaching here means the name fell in the string range "numSuryo1" to
						' "numSuryo6". The test is on text, so "numSuryoBF3" stays outside because
						' 'B' sorts after '6', while a name like "numSuryo10" would fall inside.
						If CType(drWork.Item("DSM_SU"), Object) <> objControl.ValueText Then
							'数量が前の値と異なった場合、変更フラグをセット
							blnChange = True
						End If
						
						' The numSuryoBF control of the same display line sets the ceiling, and a
						' negative value there switches the check off. Example: with BF 10, an
						' entry of 12 shows the message, resets the field to the loaded DSM_SU and
						' leaves without writing to drTemp, while an entry of 8 passes and is
						' stored.
						If CType(CType(clcDetail.Item("numSuryoBF" & strDisplayIdx), ClsITY012).ValueText, Decimal) >= 0 Then
#If BB_BNM <> 1 Then
							' With bln128a_0010 set, only rows whose DSM_HTK_KBN is "0" get the
							' ceiling check. When BB_BNM is 1, this test and its End If drop out,
							' and every row with a non-negative ceiling is checked.
							If ((Not bln128a_0010) Or (bln128a_0010 And CType(drWork.Item("DSM_HTK_KBN"), Object) = "0")) Then
#End If
								If CType(CType(clcDetail.Item("numSuryoBF" & strDisplayIdx), ClsITY012).ValueText, Decimal) < objControl.ValueText Then
									'訂正後数量が発注数量より大きい場合はエラー
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "訂正後数量が発注数量を超えました。", Me.text)
									' Restoring the loaded value and exiting before the Temp write
									' keeps drTemp at its previous quantity. Focus puts the caret
									' back on the rejected field.
									objControl.ValueText = CType(drWork.Item("DSM_SU"), Decimal)
									objControl.Focus()
									Exit Sub
								End If
#If BB_BNM <> 1 Then
							End If
#End If
						End If
						
						'退避用データに設定
						drTemp.Item("DSM_SU") = objControl.ValueText
						' Unit count and cost amount are copied from the sibling controls of the
						' same display line as they read at this moment, so drTemp follows
						' whatever those controls currently show.
						drTemp.Item("DSM_HTN_SU") = CType(clcDetail.Item("numTanisu" & strDisplayIdx), ClsITY012).ValueText
						drTemp.Item("DSM_GEN_GAK") = CType(clcDetail.Item("numGenkin" & strDisplayIdx), ClsITY012).ValueText
						
						'数量が主の場合は原単価、売上金額は計算しなくてよい
						
						'計
						Call LPsubSum()
										
					' Unit cost edits store DSM_GEN_TAN and refresh DSM_GEN_GAK from numGenkin of
					' the same line. No ceiling check applies here.
					Case "numGentan1" To "numGentan" & 6.ToString
						
						If CType(drWork.Item("DSM_GEN_TAN"), Object) <> objControl.ValueText Then
							'原単価が前の値と異なった場合、変更フラグをセット
							blnChange = True
						End If
						
						'退避用データに設定
						drTemp.Item("DSM_GEN_TAN") = objControl.ValueText
						drTemp.Item("DSM_GEN_GAK") = CType(clcDetail.Item("numGenkin" & strDisplayIdx), ClsITY012).ValueText
						
						'原単価が主の場合は数量、原価金額は計算しなくてよい
						
						Call LPsubSum()
						
					' Selling price edits follow the unit cost case, with DSM_BAI_TAN from the
					' sender and DSM_BAI_GAK taken from numBaikin.
					Case "numBaitan1" To "numBaitan" & 6.ToString
						
						If CType(drWork.Item("DSM_BAI_TAN"), Object) <> objControl.ValueText Then
							'売単価が前の値と異なった場合、変更フラグをセット
							blnChange = True
						End If
						
						'退避用データに設定
						drTemp.Item("DSM_BAI_TAN") = objControl.ValueText
						drTemp.Item("DSM_BAI_GAK") = CType(clcDetail.Item("numBaikin" & strDisplayIdx), ClsITY012).ValueText

						' LPsubSum runs after each accepted edit of the three kinds, once the Temp
						' row already holds the new values.
						Call LPsubSum()
				End Select
			End If
		End If
	End Sub
#End Region

#Region "数値項目離れる"
	'======================================================================*
	' 機能     : 数値項目で離れた場合の処理
	'
	' 作成     : 2002.02.18
	' 変更     : 
	'======================================================================*
	Private Sub numDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
		
		Dim objControl As ClsITY012
		Dim strDisplayIdx As String
		Dim intDataIdx As Integer
		Dim drTemp As DataRow
		Dim drWork As DataRow
		
		'数値項目を探し
		objControl = CType(sender, ClsITY012)
		' Leave repeats only the quantity part of TextChanged. It may set blnChange and may reset
		' an over-ceiling value, but it writes nothing to drTemp and never calls LPsubSum.
		If Not objControl.ReadOnly Then
			'表示位置を取得
			strDisplayIdx = LPintGetDisplayIndex(objControl.Name).ToString
			'データ位置を取得
			intDataIdx = LPintGetDataIndex(objControl.Name)
			
			If intDataIdx <= drcDSMTemp.Count - 1 Then
				'行が存在する場合、退避用データ、データを取得
				drTemp = CType(drcDSMTemp.Item(intDataIdx), DataRow)
				drWork = CType(drcDSM.Item(intDataIdx), DataRow)
				'項目ごとに処理を行う
				Select Case objControl.Name
					'数量の場合
					Case "numSuryo1" To "numSuryo" & 6.ToString
						
						If drWork.Item("DSM_SU") <> objControl.ValueText Then
							'数量が前の値と異なった場合、変更フラグをセット
							blnChange = True
						End If
						
						If CType(CType(clcDetail.Item("numSuryoBF" & strDisplayIdx), ClsITY012).ValueText, Decimal) >= 0 Then
#If BB_BNM <> 1 Then
							If ((Not bln128a_0010) Or (bln128a_0010 And CType(drWork.Item("DSM_HTK_KBN"), Object) = "0")) Then
#End If
								If CType(CType(clcDetail.Item("numSuryoBF" & strDisplayIdx), ClsITY012).ValueText, Decimal) < objControl.ValueText Then
									'訂正後数量が発注数量より大きい場合はエラー
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "訂正後数量が発注数量を超えました。", Me.text)
									' There is no Exit Sub after the reset, because nothing
									' follows inside this Case.
									objControl.ValueText = CType(drWork.Item("DSM_SU"), Decimal)
									objControl.Focus()
                                End If
#If BB_BNM <> 1 Then
							End If
#End If
						End If
						
				End Select
			End If
		End If
	End Sub
#End Region

#Region "テキストボックスロストフォーカスイベント"
	'======================================================================*
	' 機能     :テキストすべりこみでロストフォーカスイベントが発生した場合の処理
	'
	' 作成     : 2002.02.18
	' 変更     :
	'======================================================================*
	Private Sub txtHeader_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
		
		Dim objControl As ClsITY011
		Dim drTemp As DataRow
		Dim drWork As DataRow
		Dim intDataIdx As Integer
		
		Dim strWork As String
		Dim strWork2 As String
		Dim strErrMsg As String
		
		'テキストボックスを探し
		
		objControl = CType(sender, ClsITY011)
		
		'イベント直接発生の場合、処理を行わない
		If Not objControl.Enabled And Not e Is System.EventArgs.Empty Then
			' The handler goes on when the control is enabled or when it was called with
			' EventArgs.Empty. Only a disabled control with ordinary event arguments stops here.
			Exit Sub
		End If
		
		'退避用の行を取得 
		intDataIdx = 0
		' The header is a single row at index 0. With no header row loaded there is nothing to
		' compare or write.
		If drcDSHTemp.Count = 0 Then
			Exit Sub
		Else
            drTemp = CType(drcDSHTemp.Item(intDataIdx), DataRow)
            drWork = CType(drcDSH.Item(intDataIdx), DataRow)
		End If
		
		Select Case objControl.Name
			'出荷日付の場合
			Case "txtSyukabi"
				
				'日付項目をチェックして、正しい日付に変換
#If BB_BNM <> 1 Then
                ' CheckDateChange gives an empty string for text it can't turn into a date. An
                ' empty result counts as an error only when something was typed.
                strWork = ITZ99Z.p_ITZ09B.CheckDateChange(objControl.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
#End If
				
				'入力されていて正しい日付に変換されなかった場合
                If CType(objControl, System.Windows.Forms.TextBox).TextLength <> 0 And strWork = String.Empty Then
                    ' On a bad date the message is shown and the method leaves before the text or
                    ' drTemp changes, so the previously stored date stays.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Text)
                    Exit Sub
                End If
				
				'変換した日付をセット
				objControl.Text = strWork
				
				
				'比較用作業テーブルに設定
				strWork2 = CStr(Val(objControl.Text))
				'変更があった場合、変更フラグを立てる
				If CType(drWork.Item("DSH_SHU_DT"), Object) <> strWork2 Then
					' The date is kept as CStr of Val of the converted text, so only its leading
					' numeric part is stored. An empty field becomes "0", so clearing the date
					' stores "0" and sets blnChange only if the loaded value differs from that.
					blnChange = True
				End If
				
				'退避用データに設定
				drTemp.Item("DSH_SHU_DT") = strWork2
				
				'納品日付の場合
			Case "txtNouhinbi"
				
				'日付項目をチェックして、正しい日付に変換
#If BB_BNM <> 1 Then
                strWork = ITZ99Z.p_ITZ09B.CheckDateChange(objControl.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
#End If
				
				'入力されていて正しい日付に変換されなかった場合
                If CType(objControl, System.Windows.Forms.TextBox).TextLength <> 0 And strWork = String.Empty Then
                    ' The delivery date goes through the same conversion and early exit as the
                    ' shipping date.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Text)
                    Exit Sub
                End If
				
				'変換した日付をセット
				objControl.Text = strWork
				
				'比較用作業テーブルに設定
				strWork2 = CStr(Val(objControl.Text))
				'変更があった場合、変更フラグを立てる
				If CType(drWork.Item("DSH_TNH_DT"), Object) <> strWork2 Then
					blnChange = True
				End If
				
				'出荷データが入力されていて、それに比べて、納品日付が小さかったら、エラー
				If Trim(txtSyukabi.Text) <> String.Empty And Trim(objControl.Text) <> String.Empty Then
					If Trim(txtSyukabi.Text) > Trim(objControl.Text) Then
                        strErrMsg = "以下の項目で日付エラーが発生しました。" _
                                    & vbNewLine _
                                    & lblNouhinbi.text & "," & lblSyukabi.text
                        ' The error is only reported. There is no Exit Sub, so DSH_TNH_DT is still
                        ' written below with the later shipping date in place.
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, strErrMsg, Text)
                    End If
				End If
				
				'退避用データに設定
				drTemp.Item("DSH_TNH_DT") = strWork2
				
				'送り状の場合
			Case "txtOkurijyo"
				
				' A null DSH_OKR_NO counts as an empty string, so leaving an empty field empty
				' doesn't set blnChange. The text is stored exactly as typed, without trimming.
				If CType(IIf(IsDBNull(drWork.Item("DSH_OKR_NO")), String.Empty, drWork.Item("DSH_OKR_NO")), Object) <> objControl.Text Then
					'変更があった場合、変更フラグを立てる
					blnChange = True
				End If
				
				'退避用データに設定
				drTemp.Item("DSH_OKR_NO") = objControl.Text
				
				
				'納品メッセージの場合
			Case "txtBMessage"
				
				' The delivery message uses the same null-as-empty comparison.
				If CType(IIf(IsDBNull(drWork.Item("DSH_BUT_MSG")), String.Empty, drWork.Item("DSH_BUT_MSG")), Object) <> objControl.Text Then
					'変更があった場合、変更フラグを立てる
					blnChange = True
				End If
				
				'退避用データに設定
				drTemp.Item("DSH_BUT_MSG") = objControl.Text
				
				
				'連絡先の場合
			Case "txtRenrakusaki"
				
				' The contact uses the same comparison. The carrier combo handler also overwrites
				' DSH_USO_REN.
				If CType(IIf(IsDBNull(drWork.Item("DSH_USO_REN")), String.Empty, drWork.Item("DSH_USO_REN")), Object) <> objControl.Text Then
					'変更があった場合、変更フラグを立てる
					blnChange = True
				End If
				
				'退避用データに設定
				drTemp.Item("DSH_USO_REN") = objControl.Text
				
		End Select
		
	End Sub
	'---------------------------------------------------------------------*
	' 機能     :テキストすべりこみでTextChangedイベントが発生した場合の処理
	'
	' 作成     : 2004.9.22
	' 変更     :
	'======================================================================*
	Private Sub txtHeader_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		
		Dim objControl As ClsITY011
		Dim drTemp As DataRow
		Dim drWork As DataRow
		Dim intDataIdx As Integer
		
		Dim intWork As Integer
		
		'テキストボックスを探し
		'退避用の行を取得
		
		objControl = CType(sender, ClsITY011)
		
		'イベント直接発生の場合、処理を行わない
		If Not objControl.Enabled And Not e Is System.EventArgs.Empty Then
			Exit Sub
		End If
		
        ' TextChanged stores Val of the typed text on every keystroke, with no date conversion or
        ' error message. Conversion and validation happen only in the Leave handler.
        intDataIdx = 0
        drTemp = CType(drcDSHTemp.Item(intDataIdx), DataRow)
        drWork = CType(drcDSH.Item(intDataIdx), DataRow)


		Select Case objControl.Name
			'出荷日付の場合
			Case "txtSyukabi"
				
				'比較用作業テーブルに設定
				intWork = Val(objControl.Text)
				'変更があった場合、変更フラグを立てる
				If CType(drWork.Item("DSH_SHU_DT"), Object) <> intWork Then
					' Val returns a Double that is narrowed into the Integer intWork. Partially
					' typed text such as "2005" is therefore stored as 2005 until more characters
					' arrive.
					blnChange = True
				End If
				
				'退避用データに設定
				drTemp.Item("DSH_SHU_DT") = intWork
				
				'納品日付の場合
			Case "txtNouhinbi"
				
				'比較用作業テーブルに設定
				intWork = Val(objControl.Text)
				'変更があった場合、変更フラグを立てる
				If CType(drWork.Item("DSH_TNH_DT"), Object) <> intWork Then
					blnChange = True
				End If
				
				'退避用データに設定
				drTemp.Item("DSH_TNH_DT") = intWork
				
				'送り状の場合
			Case "txtOkurijyo"
				
				' The three free-text fields behave as in Leave: null counts as empty, and the raw
				' text is stored on each change.
				If CType(IIf(IsDBNull(drWork.Item("DSH_OKR_NO")), String.Empty, drWork.Item("DSH_OKR_NO")), Object) <> objControl.Text Then
					'変更があった場合、変更フラグを立てる
					blnChange = True
				End If
				
				'退避用データに設定
				drTemp.Item("DSH_OKR_NO") = objControl.Text
				
				'納品メッセージの場合
			Case "txtBMessage"
				
				If CType(IIf(IsDBNull(drWork.Item("DSH_BUT_MSG")), String.Empty, drWork.Item("DSH_BUT_MSG")), Object) <> objControl.Text Then
					'変更があった場合、変更フラグを立てる
					blnChange = True
				End If
				
				'退避用データに設定
				drTemp.Item("DSH_BUT_MSG") = objControl.Text
				
				'連絡先の場合
			Case "txtRenrakusaki"
				
				If CType(IIf(IsDBNull(drWork.Item("DSH_USO_REN")), String.Empty, drWork.Item("DSH_USO_REN")), Object) <> objControl.Text Then
					'変更があった場合、変更フラグを立てる
					blnChange = True
				End If
				
				'退避用データに設定
				drTemp.Item("DSH_USO_REN") = objControl.Text
				
		End Select
		
	End Sub
	'----------------------------------------------------------------------
	' 機能     :テキストすべりこみでTextChangedイベントが発生した場合の処理
	'
	' 作成     : 2002.02.18
	' 変更     : 2005.04.07  離れた場合の日付形式処理の追加
	'======================================================================*
	Private Sub txtDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		
		Dim objControl As ClsITY011
		Dim strDisplayIdx As String
		Dim intDataIdx As Integer
		Dim drTemp As DataRow
		Dim drWork As DataRow
		Dim strWork As String
		
		'テキストを探し
		objControl = CType(sender, ClsITY011)
		
		If Not objControl.ReadOnly Then
			
			'表示位置を取得
			strDisplayIdx = LPintGetDisplayIndex(objControl.Name).ToString
			
			'データ位置を取得
			intDataIdx = LPintGetDataIndex(objControl.Name)
			
			
			
			If intDataIdx <= drcDSMTemp.Count - 1 Then
				'行が存在する場合、退避用データ、データを取得
				drTemp = CType(drcDSMTemp.Item(intDataIdx), DataRow)
				' Here the enabled-or-EventArgs.Empty test comes after the row lookup, inside the
				' row check, rather than at the top as in the header handlers.
				drWork = CType(drcDSM.Item(intDataIdx), DataRow)
				
				'イベント直接発生の場合、処理を行わない
				If objControl.Enabled Or e Is System.EventArgs.Empty Then
					
					'項目ごとに処理を行う
					Select Case objControl.Name
						Case "txtSeizoubi1" To "txtSeizoubi" & 6.ToString
							
							' An empty manufacture date is stored as 0. It counts as a change only
							' when the loaded DSM_SEI_DT wasn't 0.
							If objControl.Text.Length = 0 Then
								If CType(drWork.Item("DSM_SEI_DT"), Object) <> 0 Then
									blnChange = True
								End If
								'退避用データに設定
								drTemp.Item("DSM_SEI_DT") = 0
							Else
								'比較用作業テーブルに設定
								strWork = CStr(Val(objControl.Text))
							
								' blnChange compares the loaded value with the Double from Val,
								' while drTemp gets the string form of that same number. Both
								' forms come from the raw typed text.
								If CType(drWork.Item("DSM_SEI_DT"), Object) <> Val(objControl.Text) Then
									blnChange = True
								End If
                                'Add 2004/02/13
                                '退避用データに設定
                                drTemp.Item("DSM_SEI_DT") = strWork
								'Add End --------------------------------------------
							End If
					End Select
				End If
			End If
		End If
	End Sub
	
	'----------------------------------------------------------------------*
	' 機能     :テキストすべりこみで離れた場合の処理
	'
	' 作成     : 2002.10.02
	' 変更     : 2003.08.18 製造日のフォーマットを追加
	'======================================================================*
	Private Sub txtDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
		
		Dim objControl As ClsITY011
		Dim strDisplayIdx As String
		Dim intDataIdx As Integer
		Dim drTemp As DataRow
		Dim drWork As DataRow
		Dim strWork1 As String
		Dim strWork2 As String
		
		'テキストを探し
		objControl = CType(sender, ClsITY011)
		
		If Not objControl.ReadOnly Then
			
			'表示位置を取得
			strDisplayIdx = LPintGetDisplayIndex(objControl.Name).ToString
			
			'データ位置を取得
			intDataIdx = LPintGetDataIndex(objControl.Name)
			
			If intDataIdx <= drcDSMTemp.Count - 1 Then
				'行が存在する場合、退避用データ、データを取得
				drTemp = CType(drcDSMTemp.Item(intDataIdx), DataRow)
				drWork = CType(drcDSM.Item(intDataIdx), DataRow)
				
				'イベント直接発生の場合、処理を行わない
				If objControl.Enabled Or e Is System.EventArgs.Empty Then
					
					'項目ごとに処理を行う
					Select Case objControl.Name
						Case "txtSeizoubi1" To "txtSeizoubi" & 6.ToString
							
							' The empty case mirrors TextChanged, so a cleared date is stored as 0
							' without going through conversion.
							If objControl.Text.Length = 0 Then
								If CType(drWork.Item("DSM_SEI_DT"), Object) <> 0 Then
									blnChange = True
								End If
								'退避用データに設定
								drTemp.Item("DSM_SEI_DT") = 0
							Else
								'日付項目をチェックして、正しい日付に変換
#If BB_BNM <> 1 Then
								' Only non-empty text reaches the conversion. An empty result
								' means the input wasn't a date, and the method leaves with the
								' field and drTemp unchanged.
								strWork1 = ITZ99Z.p_ITZ09B.CheckDateChange(objControl.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
#End If
								
								'入力されていて正しい日付に変換されなかった場合
								If strWork1 = String.Empty Then
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Text)
									Exit Sub
								End If
								
								'変換した日付をセット
								objControl.Text = strWork1
								'比較用作業テーブルに設定
								strWork2 = CStr(Val(objControl.Text))
							
								' After conversion the field shows the converted date, and both
								' the comparison and drTemp use Val of that converted text.
								If CType(drWork.Item("DSM_SEI_DT"), Object) <> Val(objControl.Text) Then
									blnChange = True
								End If
                                'Add 2004/02/13
                                '退避用データに設定
                                drTemp.Item("DSM_SEI_DT") = strWork2
								'Add End --------------------------------------------
							End If
					End Select
				End If
			End If
		End If
	End Sub
	
#End Region

#Region "ComboBoxロストフォーカスイベント"
	'======================================================================*
	' 機能     :運送店CDがロストフォーカス発生時に行う処理
	'
	'
	' 作成     : 2002.02.08
	' 変更     :2005/01/06
	'======================================================================*
	Private Sub cboHeader_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim objControl As ComboBox
        Dim drTemp As DataRow
        Dim drWork As DataRow
        Dim intDataIdx As Integer
        Dim strWork() As String
        Dim strSQL As String
        Dim sdsUnsoten As DataSet
        Dim tblITMUSO As DataTable
        Dim drcITMUSO As DataRowCollection


        'コンボボックスを探し
        objControl = CType(sender, ComboBox)

        'イベント直接発生の場合、処理を行わない
        If objControl.Enabled Or e Is System.EventArgs.Empty Then
            ' cboDen and the toolbar stay disabled for the whole lookup and are re-enabled at the
            ' end on both branches.
            cboDen.Enabled = False
            ctlToolBar2.Enabled = False
            Try
                drcITMUSO.Clear()
                tblITMUSO.Clear()
                sdsUnsoten.Clear()
            Catch
            End Try


            intDataIdx = 0
            drTemp = CType(drcDSHTemp.Item(intDataIdx), DataRow)
            drWork = CType(drcDSH.Item(intDataIdx), DataRow)
            ' Blank combo text clears the carrier: code 0, empty name and contact, and an emptied
            ' contact box. blnChange isn't touched on this path.
            If Trim(objControl.Text) = String.Empty Then
                drTemp("DSH_USO_CD") = 0
                drTemp("DSH_USO_NM") = String.Empty
                drTemp("DSH_USO_REN") = String.Empty
                txtRenrakusaki.Text = String.Empty
            Else

                Select Case objControl.Name
                    '運送店CD
                    Case "cboUnsoten"

                        '変換した運送店CDをセット
                        strWork = objControl.Text.Split(":"c)
                        '変更があった場合、変更フラグを立てる
                        If CType(IIf(IsDBNull(drWork.Item("DSH_USO_CD")), String.Empty, drWork.Item("DSH_USO_CD")), Object) <> strWork(0) Then
                            ' The item text is split at ':' and its first piece is the carrier
                            ' code. For example, "12:name" gives "12", which is compared with the
                            ' loaded DSH_USO_CD (null counts as empty) and stored before the
                            ' lookup runs.
                            blnChange = True
                        End If

                        '退避用データに設定
                        drTemp.Item("DSH_USO_CD") = strWork(0)

                        'ITMUSOよりチェーンCD・取引先CD・運送店CDにて検索する
                        strSQL = "SELECT * " & vbNewLine _
                                    & "FROM ITMUSO" & vbNewLine _
                                    & "WHERE USO_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine _
                                    & "AND   USO_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine _
                                    & "AND   USO_USO_CD = " & Val(drTemp("DSH_USO_CD")) & vbNewLine _
                                    & "AND   USO_DEL_F = 0" & vbNewLine
                        ' The lookup is limited to the current chain and vendor codes, with single
                        ' quotes doubled inside the literals. The stored carrier code is inserted
                        ' through Val as a number, and only rows with USO_DEL_F 0 are returned.
                        Call ITZ99Z.p_ITZ09D.OpenDataSet(sdsUnsoten, "ITMUSO", strSQL)

                        ' The result table is copied, and its rows are read from the copy, not
                        ' from sdsUnsoten.
                        tblITMUSO = sdsUnsoten.Tables("ITMUSO").Copy
                        drcITMUSO = tblITMUSO.Rows

                        ' When no carrier matches, only the message is shown. The code already
                        ' written to drTemp stays, while the name and contact keep their earlier
                        ' values.
                        If drcITMUSO.Count = 0 Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の運送店は存在しません", Me.text)

                        Else
                            ' drWork is reused for the first returned row. Its code, contact and
                            ' name each overwrite drTemp only when not null, and the contact box
                            ' shows the contact or an empty string.
                            drWork = CType(drcITMUSO.Item(0), DataRow)

                            '運送店CDは更新年月日が最新の運送店CDをセット
                            If IsDBNull(drWork.Item("USO_USO_CD")) = False Then
                                drTemp.Item("DSH_USO_CD") = drWork.Item("USO_USO_CD")
                            End If
                            '連絡先はITMUSOからセットする
                            If IsDBNull(drWork.Item("USO_USO_REN")) = False Then
                                drTemp.Item("DSH_USO_REN") = drWork.Item("USO_USO_REN")
                            End If
                            If IsDBNull(drWork.Item("USO_USO_NM")) = False Then
                                drTemp.Item("DSH_USO_NM") = drWork.Item("USO_USO_NM")
                            End If

                            txtRenrakusaki.Text = CStr(IIf(IsDBNull(drWork.Item("USO_USO_REN")), String.Empty, drWork.Item("USO_USO_REN")))
                        End If


                End Select
            End If
            cboDen.Enabled = True
            ctlToolBar2.Enabled = True

        End If

    End Sub

#End Region

#Region "ボタン"
	'======================================================================*
	' 機能     :ボタンクリック時に行う処理
	'
	'
	' 作成     : 2002.02.14
	' 変更     : 
	'
	'======================================================================*
	Private Sub btnDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		
		
		Dim objControl As Button
		Dim strDisplayIdx As String
		Dim intDataIdx As Integer
		Dim strMsgError As String
		
		Dim drTemp As DataRow
		Dim drWork As DataRow
		
		'ボタンを探し
		objControl = CType(sender, Button)
		
		'イベント直接発生の場合、処理を行わない
		If Not objControl.Enabled And Not e Is System.EventArgs.Empty Then
			' Same enabled-or-EventArgs.Empty gate as the header handlers.
			Exit Sub
		End If
		
		'表示位置を取得
		strDisplayIdx = LPintGetDisplayIndex(objControl.Name).ToString
		
		'データ位置を取得
		intDataIdx = LPintGetDataIndex(objControl.Name)
		
		'行が存在する場合、退避用データ、データを取得
		If intDataIdx <= drcDSMTemp.Count - 1 Then
			
			'不定貫チェック
			'不定貫区分が"1"以外の場合のみチェックを行う
			If CType(CType(clcDetail.Item("txtHTKKbn" & strDisplayIdx), ClsITY011).Text, Double) <> 1 Then
				
				'指定した行の選択されている行を取得
				Call LPsubReleaseDetailError(CType(strDisplayIdx, Integer))
				
				'数量の不定貫チェック
				If Not LPblnCheckRound("numSuryo", CType(clcDetail.Item("numSuryo" & strDisplayIdx), ClsITY012), 2) Then
					strMsgError = strMsgError & vbNewLine & StrConv(strDisplayIdx, VbStrConv.Wide) & "行目:" & lblSuryo.Text
					'エラー
					strMsgError = "以下の項目で不定貫エラーが発生しました。" & strMsgError
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsgError, Text)
					CType(clcDetail.Item("numSuryo" & strDisplayIdx), ClsITY012).Focus()
					' A failed check focuses the quantity and leaves before the form is disabled,
					' so this path needs no re-enable.
					Exit Sub
				End If
			End If
			
			' The form stays disabled while the sub screen is open and until redisplay finishes.
			Me.Enabled = False

            drTemp = CType(drcDSMTemp.Item(intDataIdx), DataRow)
            drWork = CType(drcDSM.Item(intDataIdx), DataRow)

            '表示位置を取得
            strDisplayIdx = LPintGetDisplayIndex(objControl.Name).ToString

            'コントロールの種類により処理を振り分け
            Select Case CType(sender, Control).Name
                ' The sub screen gets the Temp detail row together with dtDSS and dtDSSTemp, and
                ' it is disposed as soon as ShowDialog returns.
                Case "btnSeizoubi1" To "btnSeizoubi" & 6.ToString

                    '製造日サブ画面表示処理
                    Dim frmSeizou As New ClsITA026(ITZ99Z, ITA099, drTemp, dtDSS, dtDSSTemp)
                    frmSeizou.ShowDialog()
                    frmSeizou.Dispose()

                    '再表示
                    Call LPsubSetEvent(False)
                    ' Redisplay runs after the dialog so the lines reflect the Temp data as it
                    ' stands then. It is bracketed by LPsubSetEvent(False) and
                    ' LPsubSetEvent(True), as in the scroll handler.
                    Call LPsubDisplay(False)
                    Call LPsubSetEvent(True)


            End Select

            Me.Enabled = True

        End If

    End Sub
#End Region

#Region "コンボボックスロストフォーカスイベント"
	'======================================================================*
	' 機能     :コンボボックスロストフォーカス発生時に行う処理
	'
	'
	' 作成     : 2002.02.08
	' 変更     : 2002/06/26
	'======================================================================*
	Private Sub cboDetail_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		
		Dim objControl As ComboBox
		Dim strDisplayIdx As String
        Dim intDataIdx As Integer
        Dim drTemp As DataRow
		Dim drWork As DataRow
		
		'コンボボックスを探し
		objControl = CType(sender, ComboBox)
		
		' Only Enabled is tested here, so a call with EventArgs.Empty on a disabled combo is
		' ignored.
		If objControl.Enabled Then
			
			cboDen.Enabled = False
			ctlToolBar2.Enabled = False
			
			'表示位置を取得
			strDisplayIdx = LPintGetDisplayIndex(objControl.Name).ToString
			
			'データ位置を取得
			intDataIdx = LPintGetDataIndex(objControl.Name)
			
			
			If intDataIdx <= drcDSMTemp.Count - 1 Then
				
				'行が存在する場合、退避用データ、データを取得
				drTemp = CType(drcDSMTemp.Item(intDataIdx), DataRow)
				drWork = CType(drcDSM.Item(intDataIdx), DataRow)
				
				'項目ごとに処理を行う
				Select Case objControl.Name
					Case "cboReason1" To "cboReason" & 6.ToString
						
						' The reason code is the text before ':' in the selected item, and a null
						' DSM_KPN_RYU compares as empty. The code is stored in drTemp whether or
						' not it changed.
						If CType(IIf(IsDBNull(drWork.Item("DSM_KPN_RYU")), String.Empty, CStr(drWork.Item("DSM_KPN_RYU") & "")), Object) <> objControl.Text.Split(":"c)(0) Then
							'理由が前の値と異なった場合、変更フラグをセット
							blnChange = True
						End If
						
						'退避用データに設定
                        drTemp("DSM_KPN_RYU") = objControl.Text.Split(":"c)(0)
						
				End Select
				
			End If
			
			cboDen.Enabled = True
			ctlToolBar2.Enabled = True
			
		End If
	End Sub
#End Region
	
#Region "スクロールバーイベント"
	'======================================================================*
	' 機能     : スクロールバーが動いた時に行う処理
	'
	' 作成     : 2002.02.05
	'
	' 変更     : 
	'======================================================================*
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged

		'更新チェック
		If Not LPblnCheckDetail() Then
			' When LPblnCheckDetail refuses, the bar goes back to intStartRow and the lines aren't
			' redrawn.
			Call LPsubSetEvent(False)
			ctlVScrollBar.Value = intStartRow
			Call LPsubSetEvent(True)
			Exit Sub
		End If
		
		' intStartRow must be updated before redisplay, since it is also the value restored on the
		' next refused move.
		intStartRow = ctlVScrollBar.Value
		Call LPsubSetEvent(False)
		Call LPsubDisplay(False)
		Call LPsubSetEvent(True)
    End Sub
#End Region
	
#Region "伝票戻しコンボボックスイベント"
	'======================================================================*
	' 機能     : 伝票戻しコンボボックスイベントが発生した場合の処理
	'
	' 作成     : 2002.02.05
	'
	' 変更     : 
	'======================================================================*
    Private Sub cboDen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

		'コンボを使用不可に
		cboDen.Enabled = False
		ctlToolBar2.Enabled = False
		
		' intDataPos_T is reset to 0 before LpsubDen each time a slip is chosen from the list.
		intDataPos_T = 0
		Call LpsubDen()

		'コンボを使用可に
		cboDen.Enabled = True
		ctlToolBar2.Enabled = True
    End Sub
#End Region
	
#Region "伝票戻しコンボボックスキー入力イベント"
	'======================================================================*
	' 機能     : 伝票戻しコンボボックスにキー入力があった場合の処理
	' 作成     : 
	'
	' 変更     : 
	'======================================================================*
    Private Sub cboDen_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

		' The reset happens on every key, not only Enter. Enter loads through LPsubDen, and
		' Handled stops the combo from processing the key further.
		intDataPos_T = 0
		Select Case e.KeyChar
			Case Chr(System.Windows.Forms.Keys.Enter)
				
				Call LPsubDen()
				e.Handled = True
		End Select
	End Sub
#End Region

#Region "連伝票戻しコンボボックスイベント"


    '2002/06/11 変更(S)=======================================*
    Private Sub cboRenDen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' intIdx remembers the last index handled, so choosing the same entry again does nothing.
        ' It is updated only after LPsubSetcboDen returns.
        If intIdx <> cboRenDen.SelectedIndex Then

            'コンボを使用不可に
            cboRenDen.Enabled = False
            ctlToolBar2.Enabled = False

            '検索キーが変更された場合
            Call LPsubSetcboDen(False)

            'コンボを使用可に
            cboRenDen.Enabled = True
            ctlToolBar2.Enabled = True

            intIdx = cboRenDen.SelectedIndex

        End If

    End Sub

    'Add 2004/07/23
    Private Sub cboRenDen_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case e.KeyChar
            Case Chr(System.Windows.Forms.Keys.Enter)
                ' Enter reloads even when the index is unchanged, and it leaves intIdx as it is.
                Call LPsubSetcboDen(False)
                e.Handled = True
        End Select

    End Sub
    'Add End --------------------------------------------
    '2002/06/11 変更(E)=======================================*

#End Region

#Region "改行事業部コンボ"
    '======================================================================*
    ' 機能     : 改行事業部コンボボックスイベントが発生した場合の処理
    ' 作成     : 
    '
    ' 変更     : 
    '======================================================================*
    Private Sub cboKJigyou_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'コンボを使用不可に
        cboKJigyou.Enabled = False
        ' This combo has no index guard, so every selection change reloads through
        ' LPsubSetcboDen(False).
        ctlToolBar2.Enabled = False

        '検索キーが変更された場合
        Call LPsubSetcboDen(False)

        'コンボを使用可に
        cboKJigyou.Enabled = True
        ctlToolBar2.Enabled = True
    End Sub

    'Add 2004/07/23
    Private Sub cboKJigyou_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case e.KeyChar
            Case Chr(System.Windows.Forms.Keys.Enter)
                ' Enter reloads the same way as a selection change and marks the key handled.
                Call LPsubSetcboDen(False)
                e.Handled = True
        End Select

    End Sub
    'Add End --------------------------------------------
#End Region
End Class
