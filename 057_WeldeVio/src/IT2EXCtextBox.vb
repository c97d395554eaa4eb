' Extends a text box with validation that depends on its mode. Text and date modes check each
' character and the Shift-JIS byte length on every change. Numeric mode filters keystrokes and
' checks the value, its range and its decimal places. Date mode rewrites the entry as YYYYMMDD on
' leaving. Enter sets the editing flag and shows the raw value, TextChanged validates while that
' flag is set and reverts to the last accepted text or value on failure, and Leave clears the
' flag, rounds and formats. The overridden Text setter is where numeric values are stored: it
' clamps them to MinValue..MaxValue and shows them raw or formatted according to the editing flag.
Option Explicit On

' IT2EXCtextBox.vb
Public Class IT2EXCtextBox

	' 宣言

	' グローバル変数の定義
	' 入力チェック（半角英数字のみ）
	Private blnHankakuOnly As Boolean
	' 入力チェック（全角文字のみ）
	Private blnZenkakuOnly As Boolean
	' クリック時に選択状態（反転）にする 
	Private blnHighlightText As Boolean = True
	' 英大文字を許可する
	Private blnAllowUpper As Boolean
	' 英小文字を許可する
	Private blnAllowLower As Boolean
	' 数字を許可する
	Private blnAllowNumber As Boolean
	' 選択状態（反転）フラグ
	Private blnHighlightFlg As Boolean = True
	'必須入力項目フラグ（False=入力任意 , True=入力必須）
	Private blnMUST_MODE As Boolean = False
	'小数点四捨五入モード設定フラグ
	Private blnFractionMode As Boolean = False
	''' <summary>
	''' Last text accepted in text or date mode; MyTextChanged restores it when a change fails a
	''' check.
	''' </summary>
	Private strBGText As String = String.Empty
	' 表示フォーマット
	Private strFormat As String = String.Empty
	' 現在の値
	Private strText As String = String.Empty
	' データ上の項目名
	Private strObjJpName As String = String.Empty
	' 入力可能な最大値
	Private decMaxValue As Decimal = 0
	' 入力可能な最小値
	Private decMinValue As Decimal = 0
	' 編集中の値
	Private decValue As Decimal = 0
	'編集中フラグ
	Private intActive As Integer = 0
	' 最大文字数
	Private intMaxLength As Integer
	' 小数点桁数
	Private intDecimalPlace As Integer
	' 入力モード
	Private intTextMode As Integer = 0
	' 入力（ 0=文字列モード , 1=数値モード , 2=日付モード）
	Private TXT_MODE As Integer = 0
	''' <summary>
	''' Mode codes compared with intTextMode. With any TextMode other than 0, 1 or 2, the Text
	''' setter stores nothing and the event handlers skip their checks.
	''' </summary>
	Private NUM_MODE As Integer = 1
	Private DATE_MODE As Integer = 2
	' 四捨五入タイプ指定
	Private intFractionType As Integer = 1
	' 四捨五入計算クラス
	Private FuncMath As ClsFuncMathematics

	'ユーザコントローラーのためのプロパティ
	Dim bgColor As String = String.Empty


	''' <summary>
	''' Designer constructor: builds the control through New() and adds it to the container, so it
	''' is disposed along with the form's components.
	''' </summary>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)

		Me.New()

		'Windows フォーム デザイナーに必要です。
		Container.Add(Me)

	End Sub
	Public Sub New()

		MyBase.New()

		'このメソッドは、デザイナーのサポートに必要です。
		InitializeComponent()

		' The rounding helper must exist before Leave calls RoundOffFraction, and both
		' constructors pass through here.
		FuncMath = New ClsFuncMathematics

	End Sub

	'*****************************************************************
	'　イベント処理宣言
	'*****************************************************************
	' ｺﾝﾄﾛｰﾙ内の値を変更したとき発生
	Private Sub MyTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
		Dim i As Integer
		Dim strSelText As String
		Dim strText As String
		Dim j As Integer
		Dim decTextValue As Decimal
		Dim strDotPos As Integer

		System.Windows.Forms.Application.DoEvents()
		'読み取り専用ではない場合かつ、編集中の時
		If Me.ReadOnly = False Then
			' intActive is 1 only between Enter and Leave, so text assigned in code while the box
			' is not focused skips these checks.
			If intActive Then

				' 現在のカーソル位置を保存する
				j = Me.SelectionStart

				' Text already holds the changed contents, while strBGText or decValue still hold
				' the last accepted state used for reverting.
				strSelText = Text

				Select Case intTextMode
					Case TXT_MODE, DATE_MODE
						' 「変更前」の文字列に対しフォーマットチェック
						For i = 0 To strSelText.Length - 1

							strText = strSelText.Substring(i, 1)

							If HankakuOnly = True Then
								' Shift-JIS encodes half-width characters in one byte and
								' full-width ones in two, so a count above 1 marks a full-width
								' character.
								If LPByteCount(strText) > 1 Then
									Call MyMsgBox("全角文字が入力されました" & vbCrLf & "この項目は半角文字のみ入力できます")
									GoTo not_change
								End If
							End If
							If ZenkakuOnly = True Then
								If LPByteCount(strText) = 1 Then
									Call MyMsgBox("半角文字が入力されました" & vbCrLf & "この項目は全角文字のみ入力できます")
									GoTo not_change
								End If
							End If
							If AllowUpper = True And AllowLower = False And AllowNumber = False Then
								Select Case strText
									Case "A" To "Z", "Ａ" To "Ｚ"
									Case Else
										Call MyMsgBox("許可されていない文字が入力されました" & vbCrLf & "この項目は英大文字のみ入力できます")
										GoTo not_change
								End Select
							End If
							If AllowUpper = False And AllowLower = True And AllowNumber = False Then
								Select Case strText
									Case "a" To "z", "ａ" To "ｚ"
									Case Else
										Call MyMsgBox("許可されていない文字が入力されました" & vbCrLf & "この項目は英小文字のみ入力できます")
										GoTo not_change
								End Select
							End If
							If AllowUpper = False And AllowLower = False And AllowNumber = True Then
								Select Case strText
									Case "0" To "9", "０" To "９"
									Case Else
										Call MyMsgBox("許可されていない文字が入力されました" & vbCrLf & "この項目は数字のみ入力できます")
										GoTo not_change
								End Select
							End If
							If AllowUpper = True And AllowLower = True And AllowNumber = False Then
								Select Case strText
									Case "A" To "Z", "Ａ" To "Ｚ", "a" To "z", "ａ" To "ｚ"
									Case Else
										Call MyMsgBox("許可されていない文字が入力されました" & vbCrLf & "この項目は英大文字、英小文字のみ入力できます")
										GoTo not_change
								End Select
							End If
							If AllowUpper = True And AllowLower = True And AllowNumber = True Then
								Select Case strText
									Case "A" To "Z", "Ａ" To "Ｚ", "a" To "z", "ａ" To "ｚ", "0" To "9", "０" To "９"
									Case Else
										Call MyMsgBox("許可されていない文字が入力されました" & vbCrLf & "この項目は英大文字、英小文字、数字のみ入力できます")
										GoTo not_change
								End Select
							End If
							If AllowUpper = True And AllowLower = False And AllowNumber = True Then
								Select Case strText
									Case "A" To "Z", "Ａ" To "Ｚ", "0" To "9", "０" To "９"
									Case Else
										Call MyMsgBox("許可されていない文字が入力されました" & vbCrLf & "この項目は英大文字、数字のみ入力できます")
										GoTo not_change
								End Select
							End If
							If AllowUpper = False And AllowLower = True And AllowNumber = True Then
								Select Case strText
									Case "a" To "z", "ａ" To "ｚ", "0" To "9", "０" To "９"
									Case Else
										Call MyMsgBox("許可されていない文字が入力されました" & vbCrLf & "この項目は英小文字、数字のみ入力できます")
										GoTo not_change
								End Select
							End If

						Next

						' 文字数をチェック
						If intMaxLength > 0 AndAlso LPByteCount(strSelText) > intMaxLength Then
							Call MyMsgBox("最大文字数を超過しました" & vbCrLf & "バイト数 : " & intMaxLength.ToString)
							GoTo not_change
						End If

						' The change passed every check, so it becomes the new revert target.
						strBGText = strSelText

						Exit Sub

					Case NUM_MODE

						Select Case strSelText
							Case String.Empty, "-", "." ' 空文字("")又は、「-」又は「.」の場合は０に見なして処理にまわす
								' Treating these partial entries as 0 lets the user begin with a
								' sign or a decimal point without an error.
								strSelText = 0
						End Select

						If Not IsNumeric(strSelText) Then
							Call MyMsgBox("数値として無効な値が入力されました")
							GoTo not_change
						End If

						' 現在値を保存
						decTextValue = CDec(strSelText)

						' Both bounds are inclusive. Both default to 0, so until MaxValue and
						' MinValue are set, a numeric field accepts only 0. A value short of a
						' positive MinValue passes while typed (more digits can reach it); the Text
						' setter raises it to MinValue on Leave.
						If decMaxValue >= decTextValue Then
							' OK
						Else
							Call MyMsgBox("最大値より大きい値が入力されました" & vbCrLf & "最大値 : " & decMaxValue.ToString)
							GoTo not_change
						End If

						If Math.Min(decMinValue, 0) <= decTextValue Then
							' OK
						Else
							Call MyMsgBox("最小値より小さい値が入力されました" & vbCrLf & "最小値 : " & decMinValue.ToString)
							GoTo not_change
						End If

						' InStr is 1-based, so the length minus its position counts the digits
						' after the point: for 1.234 that is 5 - 2 = 3, which is rejected when
						' DecimalPlace is 2.
						strDotPos = InStr(Me.Text, ".")
						If strDotPos <> 0 Then
							If Me.Text.Length - strDotPos > intDecimalPlace Then
								Call MyMsgBox("規定の小数桁数を超える値が入力されました" & vbCrLf & "小数桁数 : " & intDecimalPlace.ToString)
								GoTo not_change
							End If
						End If

						' Only a fully accepted entry updates decValue, which is the numeric
						' revert target.
						decValue = decTextValue
						Exit Sub

					Case Else
						Exit Sub
				End Select

not_change:
				Select Case intTextMode
					Case TXT_MODE, DATE_MODE
						' Assigning Text raises TextChanged again; the restored text was accepted
						' before, so it passes and is recorded again.
						Text = strBGText.ToString
						If j >= 0 Then
							' Moves the cursor back by the number of characters removed: typing X
							' at the end of abcd gives j = 5 and lengths 5 and 4, so the cursor
							' returns to 4.
							Me.SelectionStart = j - (strSelText.Length - strBGText.Length) ' カーソルを元に戻す
						Else : Me.SelectionStart = 0
						End If
					Case NUM_MODE
						' Goes through the Text setter, which clamps decValue and, with intActive
						' 1, writes it unformatted.
						Text = decValue.ToString

						' Shifts the cursor by the length difference: with decValue 12 and a
						' rejected 123 (cursor at 3), j becomes 3 - (3 - 2) = 2. A negative result
						' puts the cursor at the end.
						j -= strSelText.Length - decValue.ToString.Length

						If j >= 0 Then
							Me.SelectionStart = j                  ' カーソルを元に戻す
						Else : Me.SelectionStart = Text.Length
						End If
				End Select

			End If
		End If
	End Sub

	' ｺンﾄﾛｰﾙを選択したとき発生
	Private Sub MyEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

		Dim strMaxLength As String
		Dim strText As String

		If Me.ReadOnly = False Then

			' Set before the Text assignments below, so the setter shows the unformatted value and
			' MyTextChanged validates the edits.
			intActive = 1

			Select Case intTextMode

				Case NUM_MODE
					' The numeric box gets one character more than the longer text of MaxValue and
					' MinValue: with 9999.99 and -100 that is 7 + 1 = 8.
					If decMaxValue.ToString.Length > decMinValue.ToString.Length Then
						strMaxLength = decMaxValue.ToString
					Else
						strMaxLength = decMinValue.ToString
					End If

					MaxLength = strMaxLength.Length + 1

				Case DATE_MODE
					' Drops any slashes from the current text, leaving the digits that Leave
					' checks again as YYYYMMDD or YYMMDD.
					strText = EditDateSrash(Text)
					Text = strText

			End Select

			' Replaces whatever pattern FormatText applied with the plain decimal text for
			' editing.
			If intTextMode = NUM_MODE Then
				Text = decValue.ToString
			End If

			If HighlightText = True Then                       ' 全選択
				SelectionStart = 0
				SelectionLength = Text.Length
			End If

		End If
	End Sub

	' ｸﾘｯｸしたとき発生
	Public Sub MyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click

		' blnHighlightFlg limits select-all to the first click after the box is entered; Leave
		' sets it again, so later clicks can place the cursor.
		If HighlightText = True And blnHighlightFlg = True Then
			SelectionStart = 0
			SelectionLength = Me.Text.Length
			blnHighlightFlg = False
		End If
	End Sub

	' ｺﾝﾄﾛｰﾙから、ほかのコントロールに移動したとき発生
	Private Sub MyLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave

		Dim strEditDate As String

		If Me.ReadOnly = False Then

			' Cleared first, so the Text assignments below are formatted and are not validated
			' again by MyTextChanged.
			intActive = 0

			Select Case intTextMode
				Case NUM_MODE
					' RoundOffFraction writes its result through ValueText, which updates decValue
					' before the next line formats it. It does nothing unless FractionMode is
					' True.
					Call RoundOffFraction(decValue, intDecimalPlace)

					Text = Format(decValue, strFormat)

				Case DATE_MODE
					If Text = String.Empty Then
						Exit Sub
					End If

					' 日付フォーマットチェック(In YYYYMMDD)
					strEditDate = CheckDateChange(Text)

					' On an invalid date the entered text stays in the box and focus is requested
					' back so the user can correct it.
					If strEditDate = String.Empty Then
						Call MyMsgBox("日付の入力形式が正しくありません。" & vbCrLf & "日付フォーマットは、「YYYYMMDD」「YYMMDD」で入力して下さい。")
						Me.Focus()
						Exit Sub
					End If

					Text = strEditDate

			End Select

			If HighlightText = True Then
				blnHighlightFlg = True
			End If
		End If
	End Sub

	' キーを押したとき
	Private Sub MyKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim intKC As Integer
		Dim intBuf As Integer


		' Only numeric mode filters keys: returning with Handled False lets the key through, and
		' True discards it.
		If intTextMode = NUM_MODE Then
			intKC = Asc(e.KeyChar)

			Select Case intKC
				' Control characters such as Backspace, and the space, pass unfiltered.
				Case 0 To 32
					Exit Sub
				Case 48 To 57                           ' Number(0-9)
				Case 45                                 ' -
					' A minus is allowed only at position 0 and only when no existing minus lies
					' outside the current selection, so typing over a selected minus still works.
					If InStr(Text, "-") <> 0 Then
						If InStr(Text.Substring(SelectionStart, SelectionLength), "-") = 0 Then
							intKC = 0
						End If
					End If
					If SelectionStart <> 0 Then         ' エディットの先頭じゃない時、キャンセル
						intKC = 0
					End If

				Case 46                                 ' .
					' A point is refused when no decimal places are allowed, or when the text
					' already has one that the selection would not replace.
					If intDecimalPlace <= 0 Then        ' 小数点以下桁数がゼロならキャンセル
						intKC = 0
					End If
					If InStr(Text, ".") <> 0 Then
						If InStr(Text.Substring(SelectionStart, SelectionLength), ".") = 0 Then
							intKC = 0
						End If
					End If

				Case Else                               ' その他キャンセル
					intKC = 0
			End Select

			If intKC = 0 Then
				e.Handled = True
			Else
				e.Handled = False
			End If

		Else
			' 文字列は何もしない。
		End If

	End Sub

	'*****************************************************************
	'　集約行動宣言
	'*****************************************************************
	Private Sub MyMsgBox(ByVal strMsg As String)

		MsgBox(strMsg, vbOKOnly + vbInformation + vbDefaultButton1, "入力チェック")

	End Sub

	Private Function LPByteCount(ByVal strText As String) As Integer
		' Byte length in Shift-JIS, used both for the half-width and full-width tests and for the
		' byte limit.
		Return (System.Text.Encoding.GetEncoding("Shift-JIS").GetByteCount(strText))
	End Function

	'四捨五入（変数／）
	Public Sub RoundOffFraction(ByVal decvaluetext As Decimal, ByVal intDec As Integer)

		' Acts only in numeric mode with FractionMode on. Results go through ValueText, so they
		' are clamped to the range and shown formatted; FractionType 1 and any unknown type both
		' round down.
		If intTextMode = NUM_MODE And blnFractionMode = True Then
			Select Case intFractionType
				Case 1	'切り捨て
					ValueText = FuncMath.RoundDown(decvaluetext, intDec)
				Case 2	'四捨五入
					ValueText = FuncMath.Round(decvaluetext, intDec)
				Case 3	'切り上げ
					ValueText = FuncMath.RoundUp(decvaluetext, intDec)
				Case 4	'ゼロ方向へ切り捨て
					' Fix truncates toward zero to a whole number and ignores intDec.
					ValueText = Fix(decvaluetext)
				Case Else
					ValueText = FuncMath.RoundDown(decvaluetext, intDec)
			End Select
		End If

	End Sub

	' 日付変換（In YYYYMMDD/YYMMDD Out　YYYYMMDD）
	Public Function CheckDateChange(ByVal strDate As String) As String
		Dim strNow As String
		Dim strYYYY As String
		Dim strMM As String
		Dim strDD As String

		' 現在の年号を取得
		If Format(Date.Now, "yyyy").Length >= 4 Then
			' strNow holds the current four-digit year, whose first two digits supply the century
			' for six-digit input.
			strNow = Format(Date.Now, "yyyy")
		End If

		' 日付形式チェック（In YYYYMMDD/YYMMDD）
		Select Case Me.Text.Length
			Case 0
				' スペース
				CheckDateChange = String.Empty
				Exit Function
			Case 8	' YYYYMMDD
				strYYYY = Mid(strDate, 1, 4)
				strMM = Mid(strDate, 5, 2)
				strDD = Mid(strDate, 7, 2)
			Case 6	' YYMMDD
				' Two-digit years 90 to 99 go to the 1900s; any other value takes the century of
				' the current year.
				If Mid(strDate, 1, 2) >= "90" And Mid(strDate, 1, 2) <= "99" Then
					strYYYY = "19" + Mid(strDate, 1, 2)
				Else
					strYYYY = Mid(strNow, 1, 2) + Mid(strDate, 1, 2)
				End If
				strMM = Mid(strDate, 3, 2)
				strDD = Mid(strDate, 5, 2)
			Case Else
				CheckDateChange = String.Empty
				Exit Function
		End Select

		' The pieces are checked as a date string in month/day/year order, and a failure returns
		' an empty string.
		If IsDate("#" & strMM & "/" & strDD & "/" & strYYYY & "#") = False Then
			CheckDateChange = String.Empty
			Exit Function
		End If

		' Joins the pieces as YYYYMMDD, with no separators.
		CheckDateChange = strYYYY & strMM & strDD

	End Function

	Public Function EditDateSrash(ByVal strDate As String) As String
		EditDateSrash = strDate.Replace("/", "")
	End Function


	'イベントのスイッチング
	Public Function setTextChangeEvent(ByVal blnFlg As Boolean) As Boolean
		' The Handles clause already subscribes MyTextChanged once. Each True call adds another
		' subscription, so the handler runs once more per change, and each False call removes one.
		If blnFlg = True Then
			AddHandler Me.TextChanged, AddressOf MyTextChanged
		Else
			RemoveHandler Me.TextChanged, AddressOf MyTextChanged
		End If
	End Function
	Public Function setLeaveEvent(ByVal blnFlg As Boolean) As Boolean
		' The same add and remove counting applies to MyLeave and to the Click, Enter and KeyPress
		' switches below.
		If blnFlg = True Then
			AddHandler Me.Leave, AddressOf MyLeave
		Else
			RemoveHandler Me.Leave, AddressOf MyLeave
		End If
	End Function

	Public Function setClickEvent(ByVal blnFlg As Boolean) As Boolean
		If blnFlg = True Then
			AddHandler Me.Click, AddressOf MyClick
		Else
			RemoveHandler Me.Click, AddressOf MyClick
		End If
	End Function

	Public Function setEnterEvent(ByVal blnFlg As Boolean) As Boolean
		If blnFlg = True Then
			AddHandler Me.Enter, AddressOf MyEnter
		Else
			RemoveHandler Me.Enter, AddressOf MyEnter
		End If
	End Function

	Public Function setKeyPressEvent(ByVal blnFlg As Boolean) As Boolean
		If blnFlg = True Then
			AddHandler Me.KeyPress, AddressOf MyKeyPress
		Else
			RemoveHandler Me.KeyPress, AddressOf MyKeyPress
		End If
	End Function


	'*****************************************************************
	'　公開プロパティ（外部呼び出し）
	'*****************************************************************

	Public Overloads Overrides Property Text() As String
		Get
			Return MyBase.Text
		End Get
		Set(ByVal Value As String)
			' Numeric input that is not a number becomes 0 and is then clamped, so MaxValue 100
			' turns 250 into 100. While editing, the plain value is shown; otherwise the
			' FormatText pattern is applied.
			Select Case intTextMode
				Case TXT_MODE, DATE_MODE
					MyBase.Text = Value
					' Text set from code becomes the revert target for the next failed edit.
					strBGText = Value
				Case NUM_MODE
					If IsNumeric(Value) Then
						decValue = CDec(Value)
					Else
						decValue = 0
					End If
					If decMaxValue < decValue Then
						decValue = decMaxValue
					End If
					If decMinValue > decValue Then
						decValue = decMinValue
					End If
					If intActive = 1 Then
						MyBase.Text = decValue.ToString
					Else
						MyBase.Text = Format(decValue, strFormat)
					End If
			End Select
		End Set
	End Property

	' 入力モード
	Public Property TextMode() As Integer
		Get
			Return intTextMode
		End Get
		Set(ByVal Value As Integer)
			intTextMode = Value
			' Only numeric mode changes the alignment; set TextMode before assigning Text, because
			' the setter branches on it.
			If intTextMode = NUM_MODE Then
				TextAlign = System.Windows.Forms.HorizontalAlignment.Right
			End If
		End Set
	End Property

	' 数値の場合の最大値の設定
	Public Property MaxValue() As Decimal
		Get
			Return decMaxValue
		End Get
		Set(ByVal Value As Decimal)
			decMaxValue = Value
		End Set
	End Property

	' 数値の場合の最小値の設定
	Public Property MinValue() As Decimal
		Get
			Return decMinValue
		End Get
		Set(ByVal Value As Decimal)
			decMinValue = Value
		End Set
	End Property

	' フォーマットの設定
	Public Property FormatText() As String
		Get
			Return strFormat
		End Get
		Set(ByVal Value As String)
			strFormat = Value
			' Shows the current decValue again with the new pattern, through the Text setter.
			Text = Format(decValue, strFormat)
		End Set
	End Property

	' 入力モードが数値の場合現在値にアクセス
	Public Property ValueText() As Decimal
		Get
			Return decValue
		End Get
		Set(ByVal decValueText As Decimal)
			' Ignored outside numeric mode; the value is clamped as in the Text setter and then
			' shown formatted.
			If intTextMode = NUM_MODE Then
				decValue = decValueText
				If decMaxValue < decValue Then
					decValue = decMaxValue
				End If
				If decMinValue > decValue Then
					decValue = decMinValue
				End If
				Text = Format(decValue, strFormat)
			End If
		End Set
	End Property

	' 最大文字数
	Public Overloads Overrides Property MaxLength() As Integer
		Get
			Return intMaxLength
		End Get
		Set(ByVal Value As Integer)
			' Only the field is set. MyTextChanged compares it with the Shift-JIS byte count in
			' text and date modes, and Enter overwrites it in numeric mode.
			intMaxLength = Value
		End Set
	End Property

	' 入力チェック（半角英数字のみ）
	Public Property HankakuOnly() As Boolean
		Get
			Return blnHankakuOnly
		End Get
		Set(ByVal Value As Boolean)
			blnHankakuOnly = Value
		End Set
	End Property

	' 入力チェック（全角文字のみ）
	Public Property ZenkakuOnly() As Boolean
		Get
			Return blnZenkakuOnly
		End Get
		Set(ByVal Value As Boolean)
			blnZenkakuOnly = Value
		End Set
	End Property

	' クリック時に選択状態（反転）にする 
	Public Property HighlightText() As Boolean
		Get
			Return blnHighlightText
		End Get
		Set(ByVal Value As Boolean)
			blnHighlightText = Value
		End Set
	End Property

	' 小数点桁数 
	Public Property DecimalPlace() As Integer
		Get
			Return intDecimalPlace
		End Get
		Set(ByVal Value As Integer)
			intDecimalPlace = Value
		End Set
	End Property

	' 英大文字を許可する
	Public Property AllowUpper() As Boolean
		Get
			Return blnAllowUpper
		End Get
		Set(ByVal Value As Boolean)
			blnAllowUpper = Value
		End Set
	End Property

	' 英小文字を許可する
	Public Property AllowLower() As Boolean
		Get
			Return blnAllowLower
		End Get
		Set(ByVal Value As Boolean)
			blnAllowLower = Value
		End Set
	End Property

	' 数字を許可する
	Public Property AllowNumber() As Boolean
		Get
			Return blnAllowNumber
		End Get
		Set(ByVal Value As Boolean)
			blnAllowNumber = Value
		End Set
	End Property

	'必須入力項目フラグ(False=入力任意 , True=入力必須)
	Public Property MustBe() As Boolean
		Get
			Return blnMUST_MODE
		End Get
		Set(ByVal Value As Boolean)
			blnMUST_MODE = Value
			' Colors change only while the box is enabled, and Color.Empty returns the background
			' to its default. Required fields get the RGB 255, 208, 209 tint.
			If Me.Enabled Then
				If blnMUST_MODE = True Then
					Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(209, Byte), Integer))
				Else
					Me.BackColor = System.Drawing.Color.Empty
				End If
			End If
		End Set
	End Property

	' データ上の項目名
	Public Property ObjectJpName() As String
		Get
			Return strObjJpName
		End Get
		Set(ByVal Value As String)
			strObjJpName = Value
		End Set
	End Property

	'小数点丸めフラグ
	Public Property FractionMode() As Boolean
		Get
			Return blnFractionMode
		End Get
		Set(ByVal Value As Boolean)
			blnFractionMode = Value
		End Set
	End Property


	' 四捨五入タイプ
	Public Property FractionType() As Integer
		Get
			Return intFractionType
		End Get
		Set(ByVal Value As Integer)
			intFractionType = Value
		End Set
	End Property

	'バックカラーのセット
	Public Property BackColorSet() As String
		Get
			Return bgColor
		End Get
		Set(ByVal Value As String)
			bgColor = Value
			If Me.Enabled Then
				' A non-empty value is read as a color name through Color.FromName; an empty value
				' restores the default background.
				If bgColor <> String.Empty Then
					Me.BackColor = System.Drawing.Color.FromName(CStr(bgColor))
				Else
					Me.BackColor = System.Drawing.Color.Empty
				End If
			End If
		End Set
	End Property

End Class
