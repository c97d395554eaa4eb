' Supports a document-entry form. It moves values between controls and data rows using
' BINDTRN/BINDMST entries in the function-configuration table, fills the document-number and
' product-code combo boxes, proposes a free document number from ITMSAI, totals the detail rows,
' and writes header and detail rows to the database. Edited rows are kept in drcDNHTemp/drcDNMTemp
' and the loaded originals in drcDNH/drcDNM; the update path pairs them by index to choose between
' INSERT, UPDATE and DELETE. LPstrGetAutoNumber sets bln_CheckDigit, which LPblnInsertDB later
' reads and clears, so numbering has to run before the insert. The reader queries here share
' p_ITZ09D.p_oleRdr and close it before the next query opens it.
Option Strict Off
Option Explicit On

Partial Public Class CLSITA064
	Inherits System.Windows.Forms.Form
	'共通定数

    '共通変数
    '共通クラス
    '自動採番するか否か

    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As DataRow) As String
		'------------------------------------------
		'機能：復元処理を行うために
		'   デフォルト値を取得する
		'引数：コントロール名
		'   :dtAny.Rows()のインデックス
		'戻値：データ
		'------------------------------------------
        Dim drCurrentFuncConf() As DataRow
		' Looks up configuration by form name, control name and the BINDTRN key. The VALUE column
		' of the first matching row names the DataRow column that the control is bound to.
		With ITZ99Z.p_ITZ09E
            Dim dtFuncConf As DataTable = .p_dsFuncConf.Tables(c_STRFUNCCONF)
			.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtFuncConf, drCurrentFuncConf)
			' Three cases all return String.Empty: no configuration entry, a DBNull column, and a
			' configured column that the row's table lacks.
			If drCurrentFuncConf.GetLength(0) = 0 Then
				LPstrGetBindTrnValue = String.Empty
			Else
				'VALUEカラムのデータを取得（データ復元の参照先となるカラム名が取得できる）
				Dim strBindColumn As String = drCurrentFuncConf(0)("VALUE")
				Dim drcCurrent As DataColumn
				' Scans the table's columns instead of indexing drCurrent by name directly. A
				' configured name that is missing from the table then falls through to the empty
				' result instead of raising an ArgumentException.
				For Each drcCurrent In drCurrent.Table.Columns
					'パラメータの列名が取得できたか？
					If drcCurrent.ColumnName = strBindColumn Then
						If IsDBNull(drCurrent(strBindColumn)) Then
							LPstrGetBindTrnValue = String.Empty
						Else
							' Under Option Strict Off the column value is converted to String
							' implicitly, so numeric or date columns come back as their string
							' form.
							LPstrGetBindTrnValue = drCurrent(strBindColumn)
						End If
						Exit Function
					End If
				Next drcCurrent
				'パラメータの列名が取得できない場合(存在しない列を参照している)
				LPstrGetBindTrnValue = String.Empty
			End If
		End With
	End Function
	''' <summary>
	''' Master-data counterpart that reads from an open OleDbDataReader. When there is no
	''' configuration or no matching field, it returns the sentinel "" &amp; vbNullChar, a
	''' one-character string, instead of an empty string. This lets the LPsubGetBindMstValue
	''' overloads tell "nothing bound" apart from a real empty value.
	''' </summary>
	Private Function LPstrGetBindMstValue(ByVal strName As String, ByRef oleRdr As OleDb.OleDbDataReader) As String
		'------------------------------------------
		'機能：復元処理を行うために
		'   デフォルト値を取得する
		'引数：コントロール名
		'   :oleRdr.Recordset の１レコード
		'戻値：データ
		'------------------------------------------
        Dim drCurrentFuncConf() As DataRow
		With ITZ99Z.p_ITZ09E
            Dim dtFuncConf As DataTable = .p_dsFuncConf.Tables(c_STRFUNCCONF)
			.GetConfInfo("CONTROL", Me.Name, strName, "BINDMST", dtFuncConf, drCurrentFuncConf)
			If drCurrentFuncConf.GetLength(0) = 0 Then
				LPstrGetBindMstValue = "" & vbNullChar
			Else
				'VALUEカラムのデータを取得（データ復元の参照先となるカラム名が取得できる）
				Dim strBindColumn As String = drCurrentFuncConf(0)("VALUE")
				Dim intCnt As Integer
				' Linear search of the reader's fields by GetName; the first field whose name
				' equals the configured column wins.
				For intCnt = 0 To oleRdr.FieldCount - 1
					'パラメータの列名が取得できたか？
					If oleRdr.GetName(intCnt) = strBindColumn Then
						' Reading is delegated to GetString of p_ITZ09D with the column name, not
						' the matched index.
						LPstrGetBindMstValue = ITZ99Z.p_ITZ09D.GetString(oleRdr, strBindColumn)
						Exit Function
					End If
				Next intCnt
				'パラメータの列名が取得できない場合(存在しない列を参照している)
				LPstrGetBindMstValue = "" & vbNullChar
			End If
		End With
	End Function
	''' <summary>
	''' ClsITY011 overload. It assigns Text only when a bound field was found, so on the sentinel
	''' the control keeps its current text.
	''' </summary>
	Private Sub LPsubGetBindMstValue(ByRef ctlPara As ITYP.ClsITY011, ByVal strName As String, ByRef oleRdr As OleDb.OleDbDataReader)
		Dim strData As String
		strData = LPstrGetBindMstValue(strName, oleRdr)
		If strData <> "" & vbNullChar Then
			ctlPara.Text = strData
		End If
	End Sub
	''' <summary>
	''' ClsITY012 overload. Val converts leading numeric characters, for example "12ab" gives 12 and
	''' "" gives 0, so a bound but empty field sets the value to 0.
	''' </summary>
	Private Sub LPsubGetBindMstValue(ByRef ctlPara As ITYP.ClsITY012, ByVal strName As String, ByRef oleRdr As OleDb.OleDbDataReader)
		Dim strData As String
		strData = LPstrGetBindMstValue(strName, oleRdr)
		If strData <> "" & vbNullChar Then
			ctlPara.ValueText = Val(strData)
		End If
	End Sub
	''' <summary>
	''' Reverse of LPstrGetBindTrnValue: writes the control's value into drCurrent at the configured
	''' BINDTRN column. The ByRef IsChange is only ever set to True here, never reset, so a caller
	''' can pass the same flag through many controls and learn whether any of them differed.
	''' </summary>
	Private Sub LPsubSetBindTrnValue(ByVal strName As String, ByRef ctlTarget As System.Windows.Forms.Control, ByRef drCurrent As DataRow, Optional ByRef IsChange As Boolean = False)
		'------------------------------------------
		'機能：復元処理を行うために
		'   デフォルト値を取得する
		'引数：コントロール名
		'   :コントロールそのもの
		'   :テーブルの１レコード
		'------------------------------------------
		'configマスタから取得するフォーマット
		'[項目名].BINDTRN=[参照するカラム名]
		With ITZ99Z.p_ITZ09E
            Dim dtFuncConf As DataTable = .p_dsFuncConf.Tables(c_STRFUNCCONF)
			Dim drCurrentFuncConf() As DataRow
			.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtFuncConf, drCurrentFuncConf)
			' Without a configuration entry nothing is written and IsChange is left as it was.
			If drCurrentFuncConf.GetLength(0) = 0 Then
				Exit Sub
			End If
			Dim strBindColumn As String
			strBindColumn = drCurrentFuncConf(0)("VALUE")
			Dim drcCurrent As DataColumn
			For Each drcCurrent In drCurrent.Table.Columns
				'パラメータの列名が取得できたか？
				If drcCurrent.ColumnName = strBindColumn Then
					' Select Case True takes the first branch whose exact runtime type matches.
					' Because it compares with GetType() Is, a subclass of these control types
					' matches no branch and its value is not written.
					Select Case True
						Case ctlTarget.GetType() Is (New ITYP.ClsITY011).GetType()
							Select Case ITZ99Z.p_intChainMod
								' When p_intChainMod is 8, an empty ClsITY011 text stores 0 in the
								' column and does not raise IsChange; non-empty text follows the
								' same rule as the Case Else branch.
								Case 8
									If CType(ctlTarget, ITYP.ClsITY011).Text = String.Empty Then
										drCurrent(strBindColumn) = 0
									Else
										' DBNull is compared as "". Example: a null column with
										' text "A" sets IsChange, but a null column with empty
										' text does not, even though the column then receives ""
										' in place of DBNull.
										If IIf(IsDBNull(drCurrent(strBindColumn)), "", drCurrent(strBindColumn)) <> CType(ctlTarget, ITYP.ClsITY011).Text Then
											IsChange = True
										End If
										drCurrent(strBindColumn) = CType(ctlTarget, ITYP.ClsITY011).Text
									End If
								Case Else
									If IIf(IsDBNull(drCurrent(strBindColumn)), "", drCurrent(strBindColumn)) <> CType(ctlTarget, ITYP.ClsITY011).Text Then
                                        IsChange = True
									End If
									drCurrent(strBindColumn) = CType(ctlTarget, ITYP.ClsITY011).Text
							End Select
						Case ctlTarget.GetType() Is (New ITYP.ClsITY012).GetType()
							'データ不一致が発生した場合
                            If IIf(IsDBNull(drCurrent(strBindColumn)) = True, 0, drCurrent(strBindColumn)) <> CType(ctlTarget, ITYP.ClsITY012).ValueText Then
                                'UPDATE SQL実行時の対象データに設定する
                                IsChange = True
                            End If
                            drCurrent(strBindColumn) = CType(ctlTarget, ITYP.ClsITY012).ValueText
                        Case ctlTarget.GetType() Is (New Windows.Forms.ComboBox).GetType()
					End Select
				End If
			Next drcCurrent
			'パラメータの列名が取得できない場合(存在しない列を参照
			'している)
		End With
	End Sub
	''' <summary>
	''' Returns the VALUE of the first configuration row for the given control name and an arbitrary
	''' option key, or String.Empty when none exists. The category passed to GetConfInfo is fixed to
	''' "CONTROL" whatever strName holds.
	''' </summary>
	Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String
		'------------------------------------------
		'機能：システムへの接続情報を取得する
		'引数：
		'   strName ："CONTROL"，"BUTTON"，”FUNCTION" etc
		'   strOptionName :select文中で使われる名前
		'戻値：戻値
		'------------------------------------------
        Dim drCurrentFuncConf() As DataRow
		With ITZ99Z.p_ITZ09E
            Dim dtFuncConf As DataTable = .p_dsFuncConf.Tables(c_STRFUNCCONF)
			.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, dtFuncConf, drCurrentFuncConf)
			If drCurrentFuncConf.GetLength(0) = 0 Then
				LPstrGetFuncInfo = String.Empty
			Else
				LPstrGetFuncInfo = drCurrentFuncConf(0)("VALUE")
			End If
		End With
	End Function
	''' <summary>
	''' Loads cboDen with distinct DNH_DEN_NO values for the current chain and vendor codes, limited
	''' to rows with DNH_TEL_DT set, DNH_SHS_DT null and DNH_DEL_F = 0. Both codes pass through
	''' ReSNGL before being placed inside quotes.
	''' </summary>
	Private Sub LPblnSetcboDen()
		'伝票番号コンボボックスセット処理------------------------------
		Dim strSQLString As String = ""
		strSQLString = "SELECT DISTINCT DNH_DEN_NO" & vbNewLine
		strSQLString = strSQLString & "FROM  ITTDNH" & vbNewLine
		strSQLString = strSQLString & "WHERE DNH_TEL_DT IS NOT NULL" & vbNewLine
		strSQLString = strSQLString & "AND   DNH_SHS_DT IS NULL" & vbNewLine
		strSQLString = strSQLString & "AND   DNH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQLString = strSQLString & "AND   DNH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		strSQLString = strSQLString & "AND   DNH_DEL_F = 0" & vbNewLine
		Dim computedData() As Object
		With ITZ99Z.p_ITZ09G
			.GetCboString(computedData, 0, strSQLString, True)
			' An empty result leaves cboDen's existing items in place instead of clearing them.
			If computedData.GetLength(0) = 0 Then
			Else
                cboDen.Items.Clear()
                ' Clone gives the combo box its own shallow copy of the array.
                cboDen.Items.AddRange(CType(computedData.Clone(), Object()))
			End If
		End With
		'--------------------------------------------------------------
	End Sub
	''' <summary>
	''' The cboShoCD BINDMST setting chooses the loader. SHO_JAN_CD uses the _V2 variant when
	''' p_intChainMod is 1, and SHO_SHO_CD and SHO_HSH_CD have their own loaders. Any other or
	''' missing setting falls back to GetCboStringJANCD. strBunrui is passed through unchanged.
	''' </summary>
	Private Sub LPblnSetcboShoCD(Optional ByVal strBunrui As String = "")
		'商品コードコンボボックス作成処理------------------------------
		Dim computedData() As Object
		Dim intlpcnt As Integer
		Select Case LPstrGetFuncInfo("cboShoCD", "BINDMST").Trim
			Case "SHO_JAN_CD"
				Select Case ITZ99Z.p_intChainMod
					Case 1
						ITZ99Z.p_ITZ09G.GetCboStringJANCD_V2(computedData, 1, strBunrui)
					Case Else
						ITZ99Z.p_ITZ09G.GetCboStringJANCD(computedData, 1, strBunrui)
				End Select
			Case "SHO_SHO_CD"
				ITZ99Z.p_ITZ09G.GetCboStringSHOCD(computedData, 1, strBunrui)
			Case "SHO_HSH_CD"
				ITZ99Z.p_ITZ09G.GetCboStringHSHCD(computedData, 1, strBunrui)
			Case Else
				ITZ99Z.p_ITZ09G.GetCboStringJANCD(computedData, 1, strBunrui)
		End Select
        ' The same list goes into each detail combo cboShoCD1 to cboShoCD{c_INTMAXDETAIL}, found
        ' by name in clcDetail. Each combo gets its own cloned array.
        For intlpcnt = 1 To c_INTMAXDETAIL
            DirectCast(CType(clcDetail.Item("cboShoCD" & intlpcnt.ToString), Windows.Forms.ComboBox), Windows.Forms.ComboBox).Items.Clear()
            DirectCast(CType(clcDetail.Item("cboShoCD" & intlpcnt.ToString), Windows.Forms.ComboBox), Windows.Forms.ComboBox).Items.AddRange(computedData.Clone)
        Next intlpcnt
		'--------------------------------------------------------------
	End Sub
	''' <summary>
	''' Proposes a document number from the ITMSAI row for the current chain and vendor: the last
	''' used number, a min/max range and a format. It tries last+1 first. If that is taken and the
	''' user agrees, it searches last+1..max and then min..last. It returns String.Empty on every
	''' failure path and does not update ITMSAI; LPblnInsertDB writes the used number back.
	''' </summary>
	Private Function LPstrGetAutoNumber() As String
		'自動採番用処理------------------------------------------------
		Dim strSQLString As String
		Dim strDenNo As String
		Dim intDenNo As Long
		Dim intDenMin As Long
		Dim intDenMax As Long
		Dim strDenFMT As String
		'判定用変数
		Dim intCnt As Long
		Dim intSaiNo As Long

		strSQLString = "SELECT *" & vbNewLine
		strSQLString = strSQLString & "FROM ITMSAI" & vbNewLine
		strSQLString = strSQLString & "WHERE SAI_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQLString = strSQLString & "AND   SAI_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		With ITZ99Z.p_ITZ09D
			.OpenReader(.p_oleRdr, strSQLString)
			If Not .p_oleRdr.Read() Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(92, "採番マスタが登録されていないため自動採番ができません", Me.Text)
				.p_oleRdr.Close()
				LPstrGetAutoNumber = String.Empty
				Exit Function
			Else
				' GetDouble results are stored in Long variables, so under Option Strict Off any
				' fractional part is rounded on assignment.
				intDenNo = .GetDouble(.p_oleRdr, "SAI_DEN_NO")
				intDenMin = .GetDouble(.p_oleRdr, "SAI_DEN_MIN")
				intDenMax = .GetDouble(.p_oleRdr, "SAI_DEN_MAX")
				strDenFMT = .GetString(.p_oleRdr, "SAI_DEN_FMT")
				' The shared reader is closed here because LPblnIsExistDenNo below reopens the
				' same p_ITZ09D.p_oleRdr.
				.p_oleRdr.Close()
                ' When p_intChainMod is 3, the format must be exactly seven zeros. That path below
                ' builds six digits plus one check digit.
                If ITZ99Z.p_intChainMod = 3 Then
                    If strDenFMT <> "0000000" Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "選択したチェーンでは採番マスタのフォーマットは「0000000」（0が7個）で登録する必要があります。" & vbCrLf & "採番マスタの登録内容を変更してください。", Me.Text)
                        LPstrGetAutoNumber = String.Empty
                        Exit Function
                    End If
                End If
                ' Wrap and clamp. Example: last 99, min 1, max 99 gives 100, above max, so 1.
                ' Example: last 0 with min 1 gives 1 through the lower clamp.
                intSaiNo = intDenNo + 1
                If intSaiNo > intDenMax Then
                    intSaiNo = intDenMin
                End If
                If intSaiNo < intDenMin Then
                    intSaiNo = intDenMin
                End If
                ' A format made of zeros left-pads the number, for example 42 with "00000" becomes
                ' "00042".
                strDenNo = Format(intSaiNo, strDenFMT)

                If ITZ99Z.p_intChainMod = 3 Then
                    ' LPblnInsertDB reads this flag to strip the check digit before storing the
                    ' counter. It is set before the candidate is known to be free.
                    Me.bln_CheckDigit = True
                    Try
                        ' The formatted text is reparsed, re-padded to six digits and cut to its
                        ' last six, then LPstrGetCheckDigit_peldenix's digit is appended, for
                        ' example 1234 becomes "001234" followed by its check digit. Any exception
                        ' shows the raw message, then a format error, and returns empty.
                        strDenNo = Format(CInt(strDenNo), "000000")
                        strDenNo = strDenNo.Substring(strDenNo.Length - 6)
                        strDenNo = strDenNo & LPstrGetCheckDigit_peldenix(strDenNo)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "自動採番マスタのフォーマットが正しくありません", Me.Text)
                        LPstrGetAutoNumber = String.Empty
                        Exit Function
                    End Try
                End If

                '採番した伝票番号が既に使用されていないか確認------------------

                If Not LPblnIsExistDenNo(strDenNo) Then
                    LPstrGetAutoNumber = strDenNo
                    Exit Function
                Else
                    ' The dialog title is the form text up to the first "(". Cancel abandons
                    ' numbering with an empty result.
                    If MsgBox("自動採番した番号は既に使用されています。採番できる番号を検索します。", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Me.Text.Split("(")(0)) = MsgBoxResult.Cancel Then
                        LPstrGetAutoNumber = String.Empty
                        Exit Function
                    End If
                End If
                '------------------------------------------------

                '0〜採番した番号しかない場合（番号の使用限界に近づいていない状態）
                '採番した番号の１つ前をMAX番号として最後までループ(1回目)------
                For intCnt = intDenNo + 1 To intDenMax
                    ' First pass runs from last+1 to max. When no wrap occurred, it begins with
                    ' the candidate that was just found taken.
                    strDenNo = Format(intCnt, strDenFMT)
                    If ITZ99Z.p_intChainMod = 3 Then
                        strDenNo = Format(intCnt, "000000")
                        strDenNo = strDenNo.Substring(strDenNo.Length - 6)
                        strDenNo = strDenNo & LPstrGetCheckDigit_peldenix(strDenNo)
                    End If
                    If Not LPblnIsExistDenNo(strDenNo) Then
                        LPstrGetAutoNumber = strDenNo
                        Exit Function
                    End If
                Next intCnt
                '55555->0 の場合
                '0〜採番した番号を検索する場合のMaxをセット------------------

                If intDenNo > intDenMax Then
                    ' Caps the second pass when the stored last number exceeds max. Example: last
                    ' 120 and max 99 search min..99.
                    intDenNo = intDenMax
                End If
                '-----------------------------------------------------------
                '0~ 採番した番号(2回目) : 2回目以降55555->0 でない場合、1回目の検索番号と重複するカウントも検索している
                For intCnt = intDenMin To intDenNo
                    ' Second pass runs from min to the capped last number, so the two passes
                    ' together cover last+1..max and min..last.
                    strDenNo = Format(intCnt, strDenFMT)
                    If ITZ99Z.p_intChainMod = 3 Then
                        strDenNo = Format(intCnt, "000000")
                        strDenNo = strDenNo.Substring(strDenNo.Length - 6)
                        strDenNo = strDenNo & LPstrGetCheckDigit_peldenix(strDenNo)
                    End If
                    If Not LPblnIsExistDenNo(strDenNo) Then
                        LPstrGetAutoNumber = strDenNo
                        Exit Function
                    End If
                Next intCnt

                'ここまでして採番できる番号が見つからなかったとき
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "自動採番に失敗しました", Me.Text)
                ' Reached only when every number tried in both passes already exists in ITTDNH.
                LPstrGetAutoNumber = String.Empty
                Exit Function

			End If
		End With
		'--------------------------------------------------------------
	End Function
	''' <summary>
	''' Counts ITTDNH rows with the same chain, vendor and DNH_DEN_NO. Any count above zero means
	''' taken; DNH_DEL_F is not filtered, so rows flagged as deleted still occupy their number.
	''' </summary>
	Private Function LPblnIsExistDenNo(ByVal strDenNo As String) As Boolean
		'伝票番号の存在チェック----------------------------------------
		Dim strSQLString As String
		Dim lngResult As Long
		strSQLString = "SELECT COUNT(*)" & vbNewLine
		strSQLString = strSQLString & "FROM  ITTDNH" & vbNewLine
		strSQLString = strSQLString & "WHERE DNH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQLString = strSQLString & "AND   DNH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
		strSQLString = strSQLString & "AND   DNH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(strDenNo) & "'" & vbNewLine
		With ITZ99Z.p_ITZ09D
			.OpenReader(.p_oleRdr, strSQLString)
			.p_oleRdr.Read()
			' A COUNT(*) query always returns one row, so Read is not checked; the boxed count is
			' converted to Long implicitly.
			lngResult = .p_oleRdr.GetValue(0)
			.p_oleRdr.Close()
			'SELECT COUNT(*) は見つからない場合でも Read が可能
			If lngResult = 0 Then
				LPblnIsExistDenNo = False
			Else
				LPblnIsExistDenNo = True
			End If
		End With
		'--------------------------------------------------------------
	End Function
	''' <summary>
	''' Totals DNM_SU, DNM_GEN_GAK and DNM_BAI_GAK over drcDNMTemp, skipping DBNull cells. An empty
	''' collection shows 0 in all three totals.
	''' </summary>
	Private Sub LPsubSum()
		Dim drData As DataRow
		Dim dcmSuryoSum As Decimal
		Dim dcmGenkinSum As Decimal
		Dim dcmBaikinSum As Decimal
		For Each drData In drcDNMTemp
			If Not IsDBNull(drData("DNM_SU")) Then
				dcmSuryoSum = dcmSuryoSum + drData("DNM_SU")
			End If
			If Not IsDBNull(drData("DNM_GEN_GAK")) Then
				dcmGenkinSum = dcmGenkinSum + drData("DNM_GEN_GAK")
			End If
			If Not IsDBNull(drData("DNM_BAI_GAK")) Then
				dcmBaikinSum = dcmBaikinSum + drData("DNM_BAI_GAK")
			End If
		Next drData
		Me.numSuryoSum.ValueText = dcmSuryoSum
		Me.numGenkinSum.ValueText = dcmGenkinSum
		Me.numBaikinSum.ValueText = dcmBaikinSum
	End Sub
	''' <summary>
	''' Inserts the whole document in one transaction: the header from drcDNHTemp(0), then each
	''' detail row with at least one of the JAN, SHO or HSH codes non-empty. Any failed statement
	''' rolls everything back and returns False.
	''' </summary>
	Private Function LPblnInsertDB() As Boolean
		'INSERT実行前処理
		ITZ99Z.p_ITZ09D.BeginTrans()
		'トランザクション開始
		'INSERT文(ヘッダー)実行--------------------------------------------------
		Dim drData As DataRow
		Dim strSQL As String
		Dim intRowCnt As Integer
		Dim intCnt As Integer
		drData = drcDNHTemp(0)
		'INSERT文発行（更新用関数実行）
		strSQL = LPstrSQLDNHIns(drData)
		'SQL実行
		If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
			'SQL実行エラーの場合
			ITZ99Z.p_ITZ09D.RollbackTrans()
			LPblnInsertDB = False
			Exit Function
		End If
		'INSERT文(ヘッダー)実行--------------------------------------------------
		'INSERT文(明細)実行--------------------------------------------------
		'UPDATE文の判定は、drcの明細行数と、INSERT文の明細行数カウントが異なればよい
		For intRowCnt = 0 To drcDNMTemp.Count - 1
			drData = drcDNMTemp(intRowCnt)
			'必須項目未入力の場合は1行スキップ
			If LPstrEditSQL(drData("DNM_JAN_CD"), True, True) <> "''" Or LPstrEditSQL(drData("DNM_SHO_CD"), True, True) <> "''" Or LPstrEditSQL(drData("DNM_HSH_CD"), True, True) <> "''" Then
				intCnt += 1
				' DNM_GYO_NO is renumbered over the kept rows only. Example: rows 0 and 2 filled
				' and row 1 blank get line numbers 1 and 2.
				drData("DNM_GYO_NO") = intCnt.ToString
				drData = drcDNHTemp(0)
				'INSERT文発行（更新用関数実行）
				strSQL = LPstrSQLDNMIns(drData, drcDNMTemp(intRowCnt))
				'SQL実行
				If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
					'SQL実行エラーの場合
					ITZ99Z.p_ITZ09D.RollbackTrans()
					LPblnInsertDB = False
					Exit Function
				End If
			End If
		Next intRowCnt
		'INSERT文(明細)実行--------------------------------------------------
		If intCnt = 0 Then
			'伝票明細を一件も入力していない場合
			ITZ99Z.p_ITZ09D.RollbackTrans()
			' With no usable detail row, the header insert is rolled back too, so no document
			' without details is stored.
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票明細を最低１件入力して下さい", Me.Text)
			LPblnInsertDB = False
			Exit Function
		End If
		'伝票番号自動採番が設定されていた場合----------------------------------
		If blnAutoNumber Then
			' With a check digit (chain mode 3), leading zeros are trimmed and the last character
			' is dropped before parsing. Example: "0012347" becomes "12347" and then "1234", which
			' is stored as SAI_DEN_NO. NumberStyles.None rejects signs, spaces and separators, and
			' a failed parse rolls back the whole insert.
			If bln_CheckDigit Then
                If ITZ99Z.p_intChainMod = 3 Then
                    Dim intCheck As String = cboDen.Text.TrimStart("0")
                    intCheck = Mid(intCheck, 1, intCheck.Length - 1)
                    Dim lngCheck As Long
                    If Not Long.TryParse(intCheck, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, lngCheck) Then
                        ITZ99Z.p_ITZ09D.RollbackTrans()
                        LPblnInsertDB = False
                        Exit Function
                    End If
                    strSQL = "UPDATE ITMSAI SET" & vbNewLine
                    strSQL = strSQL & "SAI_DEN_NO = " & lngCheck.ToString(Globalization.CultureInfo.InvariantCulture) & vbNewLine
                    strSQL = strSQL & "WHERE SAI_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbNewLine
                    strSQL = strSQL & "AND   SAI_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
                End If

                ' The flag is cleared before the UPDATE runs, so a later save only uses
                ' check-digit handling if numbering sets it again.
                bln_CheckDigit = False
            Else
                Dim lngDenNo As Long
                ' Without a check digit the whole combo text is parsed after trimming leading
                ' zeros, for example "00042" stores 42.
                If Not Long.TryParse(cboDen.Text.TrimStart("0"), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, lngDenNo) Then
                    ITZ99Z.p_ITZ09D.RollbackTrans()
                    LPblnInsertDB = False
                    Exit Function
                End If
                strSQL = "UPDATE ITMSAI SET" & vbNewLine
                strSQL = strSQL & "SAI_DEN_NO = " & lngDenNo.ToString(Globalization.CultureInfo.InvariantCulture) & vbNewLine
                strSQL = strSQL & "WHERE SAI_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbNewLine
                strSQL = strSQL & "AND   SAI_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
            End If
            '発行
            If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                'SQL実行エラーの場合
                ITZ99Z.p_ITZ09D.RollbackTrans()
                LPblnInsertDB = False
                Exit Function
            End If
        End If
        '伝票番号自動採番が設定されていた場合----------------------------------
		'COMMIT
		ITZ99Z.p_ITZ09D.CommitTrans()
		' Commit happens only after header, details and the optional ITMSAI counter update have
		' all succeeded.
		LPblnInsertDB = True
	End Function
	''' <summary>
	''' Builds every statement before opening a transaction. A filled row past the end of drcDNM
	''' becomes an INSERT. A filled row within range becomes an UPDATE only when LPstrSQLDNMUpd
	''' reports a change. A blank row within range becomes a DELETE, and a blank new row is ignored.
	''' This depends on drcDNMTemp and drcDNM being aligned by index.
	''' </summary>
	Private Function LPblnUpdateDB() As Boolean
		'UPDATE実行前処理

		'UPDATE文の作成（ヘッダー）
		'UPDATE実行（ヘッダー）
		'UPDATE文の作成（明細）
		'UPDATE実行（明細）
		Dim strSQL As String
		Dim drData As DataRow
		Dim drDataUpd As DataRow
		Dim blnUpdated As Boolean
		Dim colSql As New Collection
		Dim i As Integer
		Dim intMei As Integer
		'Detail数だけ処理を繰り返す
		For i = 0 To drcDNMTemp.Count - 1
            drData = drcDNMTemp(i)
            '必須項目入力の場合INSERT作成
            If LPstrEditSQL(drData("DNM_JAN_CD"), True, True) <> "''" Or LPstrEditSQL(drData("DNM_SHO_CD"), True, True) <> "''" Or LPstrEditSQL(drData("DNM_HSH_CD"), True, True) <> "''" Then
                intMei += 1 'カウントアップ
                ' Line numbers are renumbered over filled rows, so removing a middle row can make
                ' later rows' DNM_GYO_NO differ from the originals.
                drData("DNM_GYO_NO") = intMei.ToString
                If i > drcDNM.Count - 1 Then
                    '明細のコレクションにないものはINSERT文とみなす
                    drDataUpd = drcDNHTemp(0)
                    strSQL = LPstrSQLDNMIns(drDataUpd, drData)
                    colSql.Add(strSQL)
                Else
                    'UPDATE文の作成
                    drDataUpd = drcDNM(i) 'ORIGINAL
                    strSQL = LPstrSQLDNMUpd(blnUpdated, drDataUpd, drData)
                    If blnUpdated Then
                        'SQL文送信
                        colSql.Add(strSQL)
                    End If
                End If
            Else
                '必須項目未入力で、データ上存在する行はDELETE文とみなす
                If i <= drcDNM.Count - 1 Then
                    'DELETE文の作成
                    drDataUpd = drcDNM(i) 'ORIGINAL
                    strSQL = LPstrSQLDNMDel(drDataUpd, False)
                    colSql.Add(strSQL)
                End If
            End If
        Next i
		'伝票明細を一件も入力していない場合
		If intMei = 0 Then
			' The check runs before any SQL executes, so nothing has to be rolled back.
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票明細を最低１件入力して下さい", Me.Text)
			LPblnUpdateDB = False
			Exit Function
		End If
		'UPDATE文の作成（ヘッダー）：金額は常に更新
		drDataUpd = drcDNH(0) 'ORIGINAL
		' The header statement is built from the original drcDNH(0) and the edited drcDNHTemp(0).
		strSQL = LPstrSQLDNHUpd(blnUpdated, drDataUpd, drcDNHTemp(0))
		'UPDATE実行（明細、ヘッダーが１回で実行されている）------------------------------------------------------------------------------------
		If colSql.Count = 0 And Not blnUpdated Then
			'更新対象のレコードが存在しない場合
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません。", Me.Text)
			' Nothing runs when there is no detail SQL and no header change is reported.
			LPblnUpdateDB = False
			Exit Function
		End If
		' The header statement is added last, so it runs after all detail statements.
		colSql.Add(strSQL)

        '出荷確定済チェック
		If Not IsDBNull(drcDNH(0)("DNH_SHK_DT")) Then
			'出荷確定済データ変更時は続行確認を行う
			If MsgBox("出荷確定済の伝票データが変更されています。" & vbCrLf & "更新すると出荷確定は解除されます。", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Me.Text.Split("(")(0)) = MsgBoxResult.Cancel Then
				' When the original header has DNH_SHK_DT set, the user must confirm. Cancel
				' returns False before any transaction starts.
				LPblnUpdateDB = False
				Exit Function
			End If
		End If
		'UPDATE実行前処理
		ITZ99Z.p_ITZ09D.BeginTrans()
		'ヘッダー・明細
		For i = 1 To colSql.Count
			' Runs the 1-based Collection in insertion order; the first failure rolls back every
			' earlier statement.
			strSQL = colSql.Item(i)
			'UPDATE実行；SQL実行
			If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
				ITZ99Z.p_ITZ09D.RollbackTrans()
				LPblnUpdateDB = False
				Exit Function
			End If
		Next i
		ITZ99Z.p_ITZ09D.CommitTrans()
		LPblnUpdateDB = True
	End Function
	''' <summary>
	''' Deletes the header and then, using LPstrSQLDNMDel with True on the header row, its detail
	''' rows, both inside one transaction; either failure rolls back both.
	''' </summary>
	Private Function LPblnDeleteDB() As Boolean
		'DELETE実行前処理
		ITZ99Z.p_ITZ09D.BeginTrans()

		'DELETE文の作成（ヘッダー）
		'DELETE実行（ヘッダー）
		'DELETE文の作成（明細）
		'DELETE実行（明細）
		Dim drData As DataRow
		Dim strSQL As String
		'DELETE文の作成（ヘッダー）
		drData = drcDNH(0)
		'DELETE文(発行)：実行文
		strSQL = LPstrSQLDNHDel(drData)
		'DELETE実行（ヘッダー）
		If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
			'SQL実行エラー
			ITZ99Z.p_ITZ09D.RollbackTrans()
			LPblnDeleteDB = False
			Exit Function
		End If
		'DELETE文の作成（明細）
		drData = drcDNH(0)
		'DELETE文(発行)：実行文
		strSQL = LPstrSQLDNMDel(drData, True)
		'DELETE実行（明細）
		If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
			'SQL実行エラー
			ITZ99Z.p_ITZ09D.RollbackTrans()
			LPblnDeleteDB = False
			Exit Function
		End If
		ITZ99Z.p_ITZ09D.CommitTrans()
		LPblnDeleteDB = True
	End Function
	'Replace to zero-length string if blnReplace is True, or Null if blnReplace is False--------
	Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String
		' Turns a column value into a SQL literal. DBNull gives NULL unless blnReplace is set;
		' with blnReplace a string column gets the quoted txtDefault, and a numeric column gets
		' txtDefault or "0" when that is empty. Non-null strings are quoted after ReSNGL, and
		' non-null numbers are placed as CStr text.
		Dim strData As String
		'-------------------------------------------------------------------------------------------
		If IsDBNull(objCol) Then
			If blnReplace Then
				If blnString Then
					LPstrEditSQL = "'" & txtDefault & "'"
				Else
					'ゼロクリア追加
					If txtDefault = String.Empty Then
						LPstrEditSQL = "0"
					Else
						LPstrEditSQL = txtDefault
					End If
				End If
			Else
				LPstrEditSQL = "NULL"
			End If
		Else
			strData = CStr(objCol)
			If blnString Then
				LPstrEditSQL = "'" & ITZ99Z.p_ITZ09A.ReSNGL(strData) & "'"
			Else
				LPstrEditSQL = strData
			End If
		End If
		'-------------------------------------------------------------------------------------------
	End Function
	''' <summary>
	''' Returns a SET fragment, vbNewLine then an optional comma then "COL = value", or String.Empty
	''' when the values are both DBNull or equal. Example: original 5 and updated 7 give ",DNM_SU =
	''' 7". A change between value and DBNull always yields a fragment. blnUpdated is set only to
	''' True, never False, so callers accumulate it across columns.
	''' </summary>
	Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String, ByRef drOrigin As DataRow, ByRef drUpdated As DataRow, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal blnComma As Boolean = True) As String
		'更新用フィールド項目← （,）(Filed)  = (Value)
		'更新用の文字列の作成を行う関数
		'引数:
		'    blnString  : 文字列(True)or数字(False)の選択
		'   blnComma   : 上記以降を使用するか否か

		'Replace to zero-length string if blnReplace is True, or Null if blnReplace is False--------
		Dim strData As String
		'-------------------------------------------------------------------------------------------
		If IsDBNull(drOrigin.Item(strColName)) And IsDBNull(drUpdated.Item(strColName)) Then
			LPstrEditUpdSQL = String.Empty
			Exit Function
		End If
		If Not IsDBNull(drOrigin.Item(strColName)) And Not IsDBNull(drUpdated.Item(strColName)) Then
			'旧値と新値が同じならUpdateとみなさない
			If drOrigin.Item(strColName) = drUpdated.Item(strColName) Then
				LPstrEditUpdSQL = String.Empty
				Exit Function
			End If
		End If
		'-------------------------------------------------------------------------------------------
		strData = vbNewLine
		' A caller passes blnComma False for the first column of the SET list so that no leading
		' comma is produced.
		If blnComma Then
			strData = strData & ","
		End If
		strData = strData & strColName & " = " & LPstrEditSQL(drUpdated(strColName), blnString, blnReplace)
		blnUpdated = True
		'-------------------------------------------------------------------------------------------
		LPstrEditUpdSQL = strData
	End Function
	''' <summary>
	''' Copies the ITMTRI name and kana fields for the current chain and vendor into the
	''' strDNH_TRI_* fields. When no row exists those fields keep their previous values.
	''' </summary>
	Private Sub LPsubReadTRI()
		Dim strSQL As String

		' ｸﾗｲｱﾝﾄコード情報取得
		strSQL = "SELECT TRI_TRI_NM1,TRI_TRI_NM2,TRI_TRI_NM3,TRI_TRI_KANA" & vbNewLine
		strSQL = strSQL & "FROM   ITMTRI" & vbNewLine
		strSQL = strSQL & "WHERE  TRI_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbNewLine
		strSQL = strSQL & "AND    TRI_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbNewLine

		With ITZ99Z.p_ITZ09D
			.OpenReader(.p_oleRdr, strSQL)
			If Not .p_oleRdr.Read Then
				' 該当データ無し
				.p_oleRdr.Close()
				Exit Sub
			Else
				strDNH_TRI_NM1 = .GetString(.p_oleRdr, "TRI_TRI_NM1")
				strDNH_TRI_NM2 = .GetString(.p_oleRdr, "TRI_TRI_NM2")
				strDNH_TRI_NM3 = .GetString(.p_oleRdr, "TRI_TRI_NM3")
				strDNH_TRI_KANA = .GetString(.p_oleRdr, "TRI_TRI_KANA")
				.p_oleRdr.Close()
			End If
		End With

	End Sub
End Class
