' Extends a combo box with input checking while typing and on exit, in one of three modes chosen
' by TextMode. The modes are free text with character-class and byte-length limits, numeric with a
' clamped Decimal value, and an 8- or 6-digit date. Enter sets the shared intActive flag to 1,
' which turns on checking in the TextChanged handler and shows numbers unformatted; Leave resets
' it to 0, then rounds and formats the number, normalises the date, or matches the typed key
' against the list. Rejected input is rolled back from the backups strBGText and OpenText, and the
' numeric state lives in decValue, which the Text and ValueText setters clamp to
' MinValue..MaxValue. Callers can detach and reattach the handlers through the setXxxEvent
' functions.
Imports System.Text

Partial Public Class IT2EXCcmbBox

#Region "変数定義"
	'-----応用定数-----------------------------
	Private blnHankakuOnly As Boolean
	Private blnZenkakuOnly As Boolean
	Private blnHighlightText As Boolean = True
	Private blnAllowUpper As Boolean
	Private blnAllowLower As Boolean
	Private blnAllowNumber As Boolean
	''' <summary>
	''' Set back to True on Leave and cleared by the first Click, so only the first click after the
	''' control is re-entered selects all the text.
	''' </summary>
	Private blnHighlightFlg As Boolean = True
	Private blnMUST_MODE As Boolean = False
	''' <summary>
	''' RoundOffFraction rounds only when this is True; otherwise Leave just formats the value.
	''' </summary>
	Private blnFractionMode As Boolean = False

	'-----システム変数-----------------------------
	Private strBGText As String = String.Empty        ' 入力バックアップ変数
	Private strFormat As String = String.Empty        ' 書式変数
	Private strText As String = String.Empty          ' テキスト変数
	Private strObjJpName As String = String.Empty     ' コントロールの日本語名称
	Private decMaxValue As Decimal = 0                ' 最大値
	Private decMinValue As Decimal = 0                ' 最小値
	Private decValue As Decimal = 0                   ' 指定値
	''' <summary>
	''' Set to 1 by Enter or a list selection and back to 0 by Leave; while 0, MyTextChanged returns
	''' without checking and the Text setter applies strFormat to numbers.
	''' </summary>
	Private intActive As Integer = 0                  ' アクティブフラグ
	Private intMaxLength As Integer					' 最大バイト数
	Private intDecimalPlace As Integer				' 小数点位置
	Private intTextMode As Integer = 0				' 動作モード 0=テキストモード  1=数値モード  2=日付モード
	''' <summary>
	''' These mode numbers are compared with intTextMode in every Select Case; they are ordinary
	''' fields, so assigning to them changes how all the handlers branch.
	''' </summary>
	Private TXT_MODE As Integer = 0				' テキストモード
	Private NUM_MODE As Integer = 1					' 数値モード
	Private DATE_MODE As Integer = 2				' 日付モード
	Private intItemsCount As Integer				' 　一覧の件数
	Private intPressSearchMode As Integer = 0
	Private intItemsSplitMode As Integer = 0
	Private intFractionType As Integer = 1  ' 表示不能な少数点以下がある時の処理  1:切捨て 2:四捨五入 3:切上げ 4:エラー
	''' <summary>
	''' SplitMode equal to this value makes the checks and list matching use only the text before
	''' the split character.
	''' </summary>
	Private SPLIT_ON As Integer = 1   '　分割モード
	''' <summary>
	''' Only the first character counts, because every split goes through CChar.
	''' </summary>
	Private SPLIT_CHAR As String = ":"	'　分割文字

	''オブジェクト宣言
	Private FuncMath As ClsFuncMathematics
	Private FuncString As ClsFuncStringEdit

	''' <summary>
	''' Copy of the accepted text taken while the drop-down list is open; used as a fallback when
	''' strBGText is Nothing or, in numeric mode, when decValue is 0.
	''' </summary>
	Private OpenText As String							' 入力可能の場合のバックアップ変数

	'-----システム変数-----------------------------

	' 必須未入力項目の背景色
	Private bgColor As String = String.Empty
#End Region

#Region "プロパティ定義"

	'-----動作モードプロパティ-----------------------------
	Public Property TextMode() As Integer
		Get
			Return Me.intTextMode
		End Get
		Set(ByVal Value As Integer)
			Me.intTextMode = Value
		End Set
	End Property

	'-----設定値プロパティ-----------------------------
	Overrides Property Text() As String
		Get
			Return (MyBase.Text)
		End Get
		Set(ByVal Value As String)
			' Text and date modes store the value as given and make it the rollback text. Numeric
			' mode keeps decValue as the source: non-numeric input becomes 0 and is then clamped,
			' e.g. with MinValue 1 and MaxValue 100, "abc" gives 0 and is raised to 1. Setting
			' MyBase.Text raises TextChanged.
			Select Case intTextMode
				Case TXT_MODE, DATE_MODE
					MyBase.Text = Value
					strBGText = Value
				Case NUM_MODE
					If IsNumeric(Value) Then
						decValue = CDec(Value)
					Else
						decValue = 0
					End If

					' 最大値のチェック
					If decMaxValue < decValue Then
						decValue = decMaxValue
					End If

					' 最小値のチェック
					If decMinValue > decValue Then
						decValue = decMinValue
					End If


					' While focused the plain number is shown for editing; otherwise strFormat is
					' applied.
					If (Me.intActive = 1) Then
						MyBase.Text = decValue.ToString
					Else
						MyBase.Text = Microsoft.VisualBasic.Format(decValue, strFormat)
					End If
			End Select
		End Set
	End Property

	Public Property MaxValue() As Decimal
		Get
			Return decMaxValue
		End Get
		Set(ByVal Value As Decimal)
			decMaxValue = Value
		End Set
	End Property

	Public Property MinValue() As Decimal
		Get
			Return decMinValue
		End Get
		Set(ByVal Value As Decimal)
			decMinValue = Value
		End Set
	End Property

	Public Property FormatText() As String
		Get
			Return strFormat
		End Get
		Set(ByVal Value As String)
			strFormat = Value
			'数値モードのときだけ表示を書き直す（ValueText と同じ）
			If intTextMode = NUM_MODE Then Me.Text = Microsoft.VisualBasic.Format(decValue, strFormat)
		End Set
	End Property

	' 表示内容の設定（Value設定）
	Public Property ValueText() As Decimal
		Get 
			Return decValue
		End Get
		Set(ByVal Value As Decimal)
			' Ignored outside numeric mode. The clamped value is formatted and passed to the Text
			' setter, which parses that string again and clamps once more.
			If intTextMode = NUM_MODE Then
				decValue = Value

				' 最大値のチェック
				If decMaxValue < decValue Then
					decValue = decMaxValue
				End If

				' 最小値のチェック
				If decMinValue > decValue Then
					decValue = decMinValue
				End If
				Me.Text = Microsoft.VisualBasic.Format(decValue, strFormat)
			End If
		End Set
	End Property

	' 文字数最大値プロパティ
	Public Property MaxLength() As Integer
		Get
			Return intMaxLength
		End Get
		Set(ByVal Value As Integer)
			intMaxLength = Value
		End Set
	End Property

	' 半角文字のみ設定
	Public Property HankakuOnly() As Boolean
		Get
			Return blnHankakuOnly
		End Get
		Set(ByVal Value As Boolean)
			blnHankakuOnly = Value
		End Set
	End Property

	' 全角文字のみ設定
	Public Property ZenkakuOnly() As Boolean
		Get
			Return blnZenkakuOnly
		End Get
		Set(ByVal Value As Boolean)
			blnZenkakuOnly = Value
		End Set
	End Property

	' 選択時に入力文字を選択するプロパティ
	Public Property HighlightText() As Boolean
		Get
			Return blnHighlightText
		End Get
		Set(ByVal Value As Boolean)
			blnHighlightText = Value
		End Set
	End Property

	' 小数点桁数プロパティ
	Public Property DecimalPlace() As Integer
		Get
			Return intDecimalPlace
		End Get
		Set(ByVal Value As Integer)
			intDecimalPlace = Value
		End Set
	End Property

	' 大文字設定
	Public Property AllowUpper() As Boolean
		Get
			Return blnAllowUpper
		End Get
		Set(ByVal Value As Boolean)
			blnAllowUpper = Value
		End Set
	End Property

	' 小文字設定
	Public Property AllowLower() As Boolean
		Get
			Return blnAllowLower
		End Get
		Set(ByVal Value As Boolean)
			blnAllowLower = Value
		End Set
	End Property

	' 数字設定
	Public Property AllowNumber() As Boolean
		Get
			Return blnAllowNumber
		End Get
		Set(ByVal Value As Boolean)
			blnAllowNumber = Value
		End Set
	End Property

	' 必須入力の色を設定
	Public Property MustBe() As Boolean
		Get
			Return blnMUST_MODE
		End Get
		Set(ByVal Value As Boolean)
			blnMUST_MODE = Value
			' The colour changes only while the control is enabled; setting the flag while
			' disabled stores it without recolouring. Nothing returns BackColor to its default.
			If Me.Enabled = True Then
				If blnMUST_MODE = True Then
					Me.BackColor =System.Drawing.Color.FromArgb(255, 208, 209)	'ピンク色
				Else
					Me.BackColor = Nothing
				End If
			End If
		End Set
	End Property

	' コントロールの日本語名を設定
	Public Property ObjectJpName() As String
		Get
			Return strObjJpName
		End Get
		Set(ByVal Value As String)
			strObjJpName = Value
		End Set
	End Property

	' 分割動作モード
	Public Property SplitMode() As Integer
		Get
			Return (Me.intItemsSplitMode)
		End Get
		Set(ByVal Value As Integer)
			Me.intItemsSplitMode = Value
		End Set
	End Property

	' 分割文字プロパティ
	Public Property SplitChr() As String
		Get
			Return (SPLIT_CHAR)
		End Get
		Set(ByVal Value As String)
			SPLIT_CHAR = Value
		End Set
	End Property

	'ENTER入力された場合に１件のみヒットしたら自動表示するためのプロパティ '2008.07.11
	Public Property PressSearchMode() As Integer
		Get
			Return (Me.intPressSearchMode)
		End Get
		Set(ByVal Value As Integer)
			Me.intPressSearchMode = Value
		End Set
	End Property


	' 少数点切り捨てのプロパティ
	Public Property Fraction_Mode() As Boolean
		Get
			Return blnFractionMode
		End Get
		Set(ByVal Value As Boolean)
			blnFractionMode = Value
		End Set
	End Property

	' 小数点以下表示類方法プロパティ
	Public Property FractionType() As Integer
		Get
			Return (Me.intFractionType)
		End Get
		Set(ByVal Value As Integer)
			Me.intFractionType = Value
		End Set
	End Property

	' バックグラウンドの色 + テキスト
	Public Property BackColorSet() As String
		Get
			Return bgColor
		End Get
		Set(ByVal Value As String)
			bgColor = Value
			' Same rule as MustBe: the colour changes only when enabled. The string is a colour
			' name for Color.FromName, and an empty string restores the default colour.
			If Me.Enabled = True Then
				If bgColor <> String.Empty Then
					Me.BackColor = System.Drawing.Color.FromName(bgColor)
				Else
					Me.BackColor = Nothing
				End If
			End If
		End Set
	End Property
#End Region

#Region "IT2EXCcmbBoxクラス定義"
	'---------------------------------------------------------------------------------
	' メソッド名	：コンストラクタ
	' 機能　　　	：クラスの新しいインスタンスを初期化します
	' 返り値　　	：なし
	' 機能説明　	：なし
	' 備考　　　　：なし
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		' Delegates to the parameterless constructor, then registers with the designer container
		' so the control is disposed along with it.
		Me.New()

		'
		' Windows フォーム デザイナでは、この呼び出しが必要です。
		Container.Add(Me)

	End Sub

	Sub New()
		MyBase.New()

		'
		' Windows フォーム デザイナでは、この呼び出しが必要です。
		'
		Call InitializeComponent()

		' The helpers are created after InitializeComponent; RoundOffFraction and the
		' getSplitString functions call them.
		Me.FuncMath = New ClsFuncMathematics()
		Me.FuncString = New ClsFuncStringEdit()

	End Sub

#End Region

#Region "イベント定義"

	'---------------------------------------------------------------------------------
	' イベント名	：表示内容更新イベント
	' 機能説明　	：表示内容更新時に判断
	' 備考　　　　：なし
	Private Sub MyTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged 
		Dim intSelectionStart As Integer
		Dim strWord As String
		Dim intHyphenMarkIdx As Integer
		Dim strCheckText As String

		' DoEvents lets pending messages run before the checks. The handler then returns at once
		' unless the control is active, so Text changes made in code while unfocused are not
		' checked.
		Application.DoEvents()
		If Me.intActive = 0 Then
			Exit Sub
		End If
		
		intSelectionStart = Me.SelectionStart

		If (Me.intItemsSplitMode = SPLIT_ON) Then
			' In split mode only the key before the split character is checked, e.g. "12:abc" is
			' checked as "12".
			strCheckText = Me.Text.Split(CChar(SPLIT_CHAR))(0)
		Else
			strCheckText = Me.Text
		End If

		Select Case intTextMode
			Case TXT_MODE, DATE_MODE
				' 指定された文字形式をチェック
				For i As Integer = 0 To strCheckText.Length - 1 Step 1
					strWord = strCheckText.Substring(i, 1)
					' 半角のみ指定の場合
					If Me.HankakuOnly = True Then
						' Shift-JIS uses one byte for half-width characters and two for full-width
						' ones, so a count above one marks a full-width character.
						If (LPByteCount(strWord) > 1) Then
							Call MyMsgBox("全角文字が入力されました" & vbNewLine & "この項目は半角文字のみ入力できます")
							GoTo RestoreText
						End If
					End If
					' 全角のみ指定の場合
					If Me.ZenkakuOnly = True Then
						If LPByteCount(strWord) = 1 Then
							Call MyMsgBox("半角文字が入力されました" & vbNewLine & "この項目は全角文字のみ入力できます")
							GoTo RestoreText
						End If
					End If
					' Each branch covers one combination of the Allow flags and accepts both
					' half-width and full-width forms; when all three are False, no
					' character-class check applies.
					If Me.AllowUpper = True And Me.AllowLower = False And Me.AllowNumber = False Then
						Select Case strWord
							Case "A" To "Z", "Ａ" To "Ｚ"
							Case Else
								Call MyMsgBox("許可されていない文字が入力されました" & vbNewLine & "この項目は英大文字のみ入力できます")
								GoTo RestoreText
						End Select
					ElseIf Me.AllowUpper = False And Me.AllowLower = True And Me.AllowNumber = False Then
						Select Case strWord
							Case "a" To "z", "ａ" To "ｚ"
							Case Else
								Call MyMsgBox("許可されていない文字が入力されました" & vbNewLine & "この項目は英小文字のみ入力できます")
								GoTo RestoreText
						End Select
					ElseIf Me.AllowUpper = False And Me.AllowLower = False And Me.AllowNumber = True Then
						Select Case strWord
							Case "0" To "9", "０" To "９"
							Case Else
								Call MyMsgBox("許可されていない文字が入力されました" & vbNewLine & "この項目は数字のみ入力できます")
								GoTo RestoreText
						End Select
					ElseIf Me.AllowUpper = True And Me.AllowLower = True And Me.AllowNumber = False Then
						Select Case strWord
							Case "A" To "Z", "Ａ" To "Ｚ", "a" To "z", "ａ" To "ｚ"
							Case Else
								Call MyMsgBox("許可されていない文字が入力されました" & vbNewLine & "この項目は英大文字、英小文字のみ入力できます")
								GoTo RestoreText
						End Select
					ElseIf Me.AllowUpper = True And Me.AllowLower = False And Me.AllowNumber = True Then
						Select Case strWord
							Case "A" To "Z", "Ａ" To "Ｚ", "0" To "9", "０" To "９"
							Case Else
								Call MyMsgBox("許可されていない文字が入力されました" & vbNewLine & "この項目は英大文字、数字のみ入力できます")
								GoTo RestoreText
						End Select
					ElseIf Me.AllowUpper = False And Me.AllowLower = True And Me.AllowNumber = True Then
						Select Case strWord
							Case "a" To "z", "ａ" To "ｚ", "0" To "9", "０" To "９"
							Case Else
								Call MyMsgBox("許可されていない文字が入力されました" & vbNewLine & "この項目は英小文字、数字のみ入力できます")
								GoTo RestoreText
						End Select
					ElseIf Me.AllowUpper = True And Me.AllowLower = True And Me.AllowNumber = True Then
						Select Case strWord
							Case "A" To "Z", "Ａ" To "Ｚ", "a" To "z", "ａ" To "ｚ", "0" To "9", "０" To "９"
							Case Else
								Call MyMsgBox("許可されていない文字が入力されました" & vbNewLine & "この項目は英大文字、英小文字、数字のみ入力できます")
								GoTo RestoreText
						End Select
					End If
				Next i
				' 文字数のチェック
				If Me.intMaxLength > 0 AndAlso LPByteCount(strCheckText) > Me.intMaxLength Then
					Call MyMsgBox("最大文字数を超過しました" & vbNewLine & "バイト数 : " & Me.intMaxLength.ToString())
					Exit Select
				End If

				' バックアップ変数に保存
				strBGText = Me.Text

				' The full text, including anything after the split character, was just saved as
				' the rollback value; while the list is open it goes into OpenText as well.
				If (Me.DroppedDown = True) Then
					Me.OpenText = strBGText
				End If
				Exit Sub
			Case NUM_MODE
				'数字を入力して下さい
				Select Case strCheckText
					' Empty text or a lone sign or point counts as 0, so a number can be typed
					' from its first character without a message.
					Case String.Empty, "-", "."
						strCheckText = CStr(0D)
				End Select

				If IsNumeric(strCheckText) = False Then
					Call MyMsgBox("数値として無効な値が入力されました")
					Exit Select
				End If

				' 数値に変換
				Dim decNum As Decimal = CDec(strCheckText)

				' 文字数のチェック
				' A value short of a positive MinValue passes while typed (more digits can reach
				' it); the Text setter raises it to MinValue on Leave.
				If Me.decMaxValue < decNum Then
					Call MyMsgBox("最大値より大きい値が入力されました" & vbNewLine & "最大値 : " & Me.MaxValue.ToString())
					Exit Select
				ElseIf Math.Min(Me.decMinValue, 0) > decNum Then
					Call MyMsgBox("最小値より小さい値が入力されました" & vbNewLine & "最小値 : " & Me.MinValue.ToString())
					Exit Select
				End If

				' 小数点位置を探す
				intHyphenMarkIdx = InStr(Me.Text, ".")

				' InStr is 1-based, so Text.Length minus the point position is the count of
				' decimals. "12.345" has length 6 and the point at 3, giving 3, which is rejected
				' when DecimalPlace is 2. The whole Text is measured here, not only the key part.
				If intHyphenMarkIdx <> 0 AndAlso Me.Text.Length - intHyphenMarkIdx > Me.intDecimalPlace Then
					Call MyMsgBox("規定の小数桁数を超える値が入力されました" & vbNewLine & "小数桁数 : " & Me.intDecimalPlace.ToString())
				Else
					' Only a value that passes every check reaches decValue; any failure falls
					' through to RestoreText.
					Me.decValue = decNum

					' プルダウンで開いている状態の場合にはバックアップする
					If (Me.DroppedDown = True) Then
						Me.OpenText = CStr(Me.decValue)
					End If
					Exit Sub
				End If
		End Select

' Reached by GoTo from the character checks and by Exit Select from the length, number and range
' checks.
RestoreText:
		Select Case intTextMode

			Case TXT_MODE, DATE_MODE
				If IsNothing(strBGText) Then
					If (IsNothing(Me.OpenText) = False) Then
						strBGText = Me.OpenText
					Else
						Exit Sub
					End If
				End If

				' Assigning Text raises TextChanged again, which runs the checks on the restored
				' text.
				Me.Text = strBGText

				If (Me.intItemsSplitMode = 1) Then
					' The expression reduces to the key length of the restored text, so the caret
					' lands just after the key, before the split character.
					intSelectionStart = intSelectionStart - (intSelectionStart - strBGText.Split(CChar(SPLIT_CHAR))(0).Length)
					If intSelectionStart >= 0 Then
						Me.SelectionStart = intSelectionStart
					Else
						Me.SelectionStart = 0
					End If
				Else
					' 初期カーソル表示を合わせる
					intSelectionStart = intSelectionStart - (strCheckText.Length - strBGText.Length)
					If intSelectionStart >= 0 Then
						Me.SelectionStart = intSelectionStart
					Else
						Me.SelectionStart = 0
					End If

				End If

			Case NUM_MODE
				' A zero value falls back to OpenText when one exists; otherwise the last accepted
				' number is shown as plain digits.
				If Me.decValue = 0 Then
					If (IsNothing(OpenText) = False) Then
						Me.Text = OpenText
					End If
				Else
					Me.Text = Me.decValue.ToString
				End If

				' 初期カーソル表示を合わせる
				intSelectionStart = intSelectionStart - (strCheckText.Length - Me.decValue.ToString.Length)

				If intSelectionStart >= 0 Then
					Me.SelectionStart = intSelectionStart
				Else
					Me.SelectionStart = Me.Text.Length
				End If
		End Select
	End Sub

	'---------------------------------------------------------------------------------
	' メソッド名	：入力開始イベント
	' 機能説明　	：項目にフォーカスされた場合、入力内容をすべて選択状態にする
	' 備考　　　　：SetFocus()でもイベントを渡してくれないので注意
	Private Sub MyEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
		Dim strVal As String
		Dim strDateString As String


		' Set first, so the Text assignments below already show raw numbers and are checked by
		' MyTextChanged.
		Me.intActive = 1


		Select Case intTextMode
			Case NUM_MODE
				' The length of the longer bound plus one: MaxValue 9999 and MinValue -5 give
				' "9999" (4) against "-5" (2), so 5.
				If CStr(Me.decMaxValue).Length > CStr(Me.decMinValue).Length Then
					strVal = CStr(Me.decMaxValue)
				Else
					strVal = CStr(Me.decMinValue)
				End If

				Me.MaxLength = strVal.Length + 1

			Case DATE_MODE
				' A DropDownList holds no free text, so slashes are stripped only for editable
				' styles, leaving just the digits to edit.
				If (Me.DropDownStyle <> ComboBoxStyle.DropDownList) Then
					strDateString = Me.EditDateSrash(Me.Text)
					Me.Text = strDateString
				End If
		End Select

		' The number is shown unformatted for editing; FormatText is applied again on Leave.
		If (Me.intTextMode = NUM_MODE) Then
			Me.Text = Me.decValue.ToString
		End If

		If Me.HighlightText AndAlso Not IsNothing(Me.Text) Then
			If Me.Text.Length > 0 Then
				Me.Select(0, Me.Text.Length)
			End If
		End If

	End Sub

	'---------------------------------------------------------------------------------
	' メソッド名	：クリックイベント
	' 機能説明　	：クリック時に反転を行う
	' 備考　　　　：SetFocus()でもイベントを渡してくれないので注意
	Public Sub MyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click

		' Selects all only on the first click after focus arrives; later clicks place the caret
		' normally until Leave resets the flag.
		If Me.HighlightText And blnHighlightFlg = True Then
			If Not IsNothing(Me.Text) Then
				If (Me.Text.Length > 0) Then
					Me.Select(0, Me.Text.Length)
				End If
			End If
			blnHighlightFlg = False
		End If

	End Sub

	'---------------------------------------------------------------------------------
	' メソッド名	：コンボボックスを抜けた時の戻しイベント '2008.07.14
	' 機能説明　	：非アクティブの場合、戻す
	' 備考　　　　：なし
	Private Sub MyLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
		Dim strCheckDate As String

		' Cleared first, so the Text assignments below take the formatted path of the Text setter
		' and are not rechecked by MyTextChanged.
		Me.intActive = 0

		If Me.HighlightText Then
			blnHighlightFlg = True
		End If

		' 抜けた時のオブジェクトのチェック
		Select Case intTextMode
			Case NUM_MODE
				' 小数点以下の処理
				Call RoundOffFraction(decValue, intDecimalPlace)
				Me.Text = Microsoft.VisualBasic.Format(decValue, strFormat)
			Case DATE_MODE
				If Text <> "" Then
					' An invalid date keeps the text, shows the message and puts focus back on the
					' control; a valid one is rewritten as YYYYMMDD.
					strCheckDate = CheckDateChange(Text)
					If strCheckDate = "" Then
						Call MyMsgBox("日付の入力形式が正しくありません。" & vbCrLf & _
							"日付フォーマットは、「YYYYMMDD」「YYMMDD」で入力して下さい。")
						Me.Focus()
						Exit Sub
					End If
					Text = strCheckDate
				End If
			Case Else
				' Text mode with PressSearchMode 1: on leaving, the key of the last accepted text
				' must equal the key of a list entry.
				If Me.intPressSearchMode = 1 Then
					Dim strHitChk() As String
					Dim i As Integer = 0

					If IsNothing(strBGText) Then
						If (IsNothing(OpenText) = False) Then
							strBGText = OpenText
						Else
							Exit Sub
						End If
					End If

					If strBGText.Trim <> String.Empty Then
						Dim strChkText As String
						If Me.intItemsSplitMode = SPLIT_ON Then
							strChkText = Me.strBGText.Split(CChar(SPLIT_CHAR))(0)
						Else
							strChkText = Me.strBGText
						End If
						If strChkText.Trim = String.Empty Then
							Call MyMsgBox("リスト内に該当するデータがありません")
							Exit Sub
						End If

						' Item keys share their index with Items, so a match can be selected
						' directly; setting SelectedIndex raises SelectedIndexChanged when the
						' index changes.
						strHitChk = Me.getItemsList
						For i = 0 To strHitChk.Length - 1
							If strHitChk(i) = strChkText Then
								Me.SelectedIndex = i
								Exit Sub
							End If
						Next
						Call MyMsgBox("リスト内に該当するデータがありません")
						' When nothing matches, only the key is kept and any text after the split
						' character is dropped.
						Me.Text = strChkText
					End If
				End If
		End Select
	End Sub


	'---------------------------------------------------------------------------------
	' メソッド名	：キープレスチェックイベント
	' 機能説明　	：決まったキー以外は入力ができないようにする
	' 備考　　　　：SetFocus()でもイベントを渡してくれないので注意
	Private Sub MyKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		' Asc gives the character code; 0 serves below as the reject marker.
		Dim intKeyCode As Integer = Asc(e.KeyChar)
		Dim strChkArr() As String
		Dim i As Integer = 0

		Select Case intTextMode
			Case TXT_MODE
				' Enter (code 13) runs the same list match as MyLeave, but a miss only shows the
				' message and leaves the text as it is.
				If intKeyCode = 13 Then
					If Me.intPressSearchMode = 1 Then
						If strBGText.Trim <> String.Empty Then
							Dim strChkText As String
							If Me.intItemsSplitMode = SPLIT_ON Then
								strChkText = Me.strBGText.Split(CChar(SPLIT_CHAR))(0)
							Else
								strChkText = Me.strBGText
							End If
							If strChkText.Trim = String.Empty Then
								Call MyMsgBox("リスト内に該当するデータがありません")
								Exit Sub
							End If

							strChkArr = Me.getItemsList
							For i = 0 To strChkArr.Length - 1
								If strChkArr(i) = strChkText Then
									Me.SelectedIndex = i
									Exit Sub
								End If
							Next
							Call MyMsgBox("リスト内に該当するデータがありません")
						End If
					End If
				End If
				' 数値フォーマットのチェック
			Case NUM_MODE
				Select Case intKeyCode
					' Codes 0-32 (control keys and space) return with Handled left False, so they
					' pass.
					Case 0 To 32 ' バックスペース,SHIFT等
						Exit Sub
					Case 48 To 57 ' 0-9
					Case 45 ' マイナス
						' 既にマイナス記号がある場合は処理しない
						If InStr(Me.Text, "-") <> 0 Then
							' A second minus is refused unless the existing one lies inside the
							' selection that the keystroke will replace.
							If InStr(Me.Text.Substring(Me.SelectionStart, Me.SelectionLength), "-") = 0 Then
								intKeyCode = 0
							End If
						End If

						' 先頭に入力されているかチェック
						If SelectionStart <> 0 Then
							intKeyCode = 0
						End If
					Case 46 ' 小数点(190 テンキーの場合がある)
						' 小数桁数が０以下ならば小数点記号を無視する
						If Me.intDecimalPlace <= 0 Then
							intKeyCode = 0
						End If

						' 既に小数点記号がある場合は処理しない
						If InStr(Me.Text, ".") <> 0 Then
							' As with the minus sign, typing over a selection that contains the
							' existing point is allowed.
							If InStr(Me.Text.Substring(Me.SelectionStart, Me.SelectionLength), ".") = 0 Then
								intKeyCode = 0
							End If
						End If
					Case Else
						intKeyCode = 0
				End Select

				' 許可されていない文字の場合
				If intKeyCode = 0 Then
					' Handled set to True discards the keystroke; only numeric mode sets it, so
					' the other modes receive every key.
					e.Handled = True
				Else
					e.Handled = False
				End If
		End Select
	End Sub

	'---------------------------------------------------------------------------------
	' メソッド名	：選択が変更されたイベント '2008.07.14
	' 機能説明　	：選択が変更されたら、リストの値を取得して画面に設定する
	' 備考　　　　：SetFocus()でもイベントを渡してくれないので注意
	Private Sub IT2EXCcmbBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectedIndexChanged
		Dim strSelectVal As String

		' Reads the key of the newly selected text; in numeric mode it becomes decValue without
		' clamping, and a non-numeric key gives 0.
		If Me.intItemsSplitMode = SPLIT_ON Then
			strSelectVal = Me.Text.Split(CChar(SPLIT_CHAR))(0)
		Else
			strSelectVal = Me.Text
		End If
		' Marks the control active, so later text changes are checked even if Enter has not fired.
		Me.intActive = 1
		Select Case intTextMode
			Case TXT_MODE
			Case NUM_MODE
				If IsNumeric(strSelectVal) Then
					Me.decValue = CDec(strSelectVal)
				Else
					Me.decValue = 0
				End If
		End Select

	End Sub
#End Region

#Region "共通処理定義"
	'---------------------------------------------------------------------------------
	' メソッド名	：MsgBox表示処理
	' 機能説明　	：入力チェックのメッセージを表示する
	' 備考　　　　：なし
	Private Sub MyMsgBox(ByVal strMsg As String)
		Call MsgBox(strMsg, MsgBoxStyle.Information, "入力チェック")
	End Sub

	'---------------------------------------------------------------------------------
	' メソッド名	：バイト数カウント
	' 機能説明　	：文字列のバイト数をチェックする
	' 備考　　　　：なし
	Private Function LPByteCount(ByVal strText As String) As Integer
		' Shift-JIS byte count, the measure for both the full-width test and MaxLength.
		LPByteCount = Encoding.GetEncoding("Shift-JIS").GetByteCount(strText)
	End Function

	''' <summary>
	''' Returns the key part of each item in split mode, or else the whole item text, at the same
	''' index as in Items. When Items is Nothing or empty, the array's first element is an empty
	''' string, so callers can loop without a null check.
	''' </summary>
	Public Function getItemsList() As String()
		'コンボボックスに設定されている値を配列で返す
		Dim strtmpArr() As String

		If IsNothing(Me.Items) Then
			ReDim strtmpArr(1)
			strtmpArr(0) = String.Empty
			Return strtmpArr

		End If

		If Me.Items.Count = 0 Then
			ReDim strtmpArr(1)
			strtmpArr(0) = String.Empty
			Return strtmpArr
		End If

		ReDim strtmpArr(Me.Items.Count)
		For i As Integer = 0 To Me.Items.Count - 1
			If (Me.intItemsSplitMode = SPLIT_ON) Then
				strtmpArr(i) = CStr(Me.Items(i)).Split(CChar(SPLIT_CHAR))(0)
			Else
				strtmpArr(i) = CStr(Me.Items(i))
			End If
		Next i

		Return strtmpArr

	End Function

	''' <summary>
	''' Returns 0 instead of failing when Items is Nothing.
	''' </summary>
	Public Function getItemsCount() As Integer
		'コンボボックスの件数を返す
		'ただし未設定の場合は0を返す
		If IsNothing(Me.Items) Then
			Return 0
		Else
			Return Me.Items.Count
		End If

	End Function

	''' <summary>
	''' Sorts a copy of the items with ArrayList.Sort and refills the list, dropping Nothing
	''' entries. intType 1 adds from the end for descending order and inserts blank items at the
	''' front, so sorted " ", "A", "B" becomes " ", "B", "A". Any other value keeps ascending order.
	''' Returns True in every case.
	''' </summary>
	Public Function MySorted(ByVal intType As Integer) As Boolean
		'コンボボックスの一覧をソートする 
		Dim intMyCnt As Integer
		Dim aryList As New System.Collections.ArrayList

		If IsNothing(Me.Items) Then
			Return True
		End If

		If Me.Items.Count = 0 Then
			Return True
		End If

		aryList.AddRange(Me.Items)
		'ソートを行う
		aryList.Sort()
		'セットし直す
		Me.Items.Clear()

		Select Case intType
			Case 1 '降順
				For intMyCnt = aryList.Count - 1 To 0 Step -1
					If Not IsNothing(aryList.Item(intMyCnt)) Then
						'空白は先頭に置く
						If Trim(CStr(aryList.Item(intMyCnt))) = String.Empty Then
							Me.Items.Insert(0, aryList.Item(intMyCnt))
						Else
							Me.Items.Add(aryList.Item(intMyCnt))
						End If
					End If
				Next

			Case Else '昇順　デフォルト
				For intMyCnt = 0 To aryList.Count - 1
					If Not IsNothing(aryList.Item(intMyCnt)) Then
						Me.Items.Add(aryList.Item(intMyCnt))
					End If
				Next
		End Select

		Return True


	End Function

	'---------------------------------------------------------------------------------
	' メソッド名	：小数点以下の処理
	' 機能説明　	：設定された方法で小数点以下の処理を行う
	' 備考　　　　：なし
	Public Sub RoundOffFraction(ByVal decvaluetext As Decimal, ByVal intDec As Integer)

		Dim decNum As Decimal

		' Works only in numeric mode with Fraction_Mode on; intDec is the number of decimals kept.
		If Me.intTextMode = NUM_MODE And Me.blnFractionMode Then
			Select Case intFractionType
				Case 1 ' 切捨て
					decNum = FuncMath.RoundDown(decvaluetext, intDec)
				Case 2 ' 四捨五入
					decNum = FuncMath.Round(decvaluetext, intDec)

				Case 3 ' 切上げ
					decNum = FuncMath.RoundUp(decvaluetext, intDec)
				Case 4 ' エラー
					' Type 4 ignores intDec and drops the whole fraction with Fix, which truncates
					' toward zero: -2.7 becomes -2.
					decNum = Fix(decvaluetext)
				Case Else ' デフォルト切捨て
					decNum = FuncMath.RoundDown(decvaluetext, intDec)
			End Select

			' Writing through ValueText clamps the result and updates the displayed text.
			Me.ValueText = decNum
		End If

		Exit Sub

	End Sub

	''' <summary>
	''' Accepts 8 digits as YYYYMMDD or 6 as YYMMDD and returns YYYYMMDD, or an empty string for
	''' empty or invalid input.
	''' </summary>
	Public Function CheckDateChange(ByVal strDate As String) As String
		'日付のチェック

		Dim strReturnDate As String
		Dim strTmpYear As String
		Dim strTmpMonth As String
		Dim strTmpDate As String

		Dim strSystemYear As String = Nothing
		Dim strCheckDate As String


		If Microsoft.VisualBasic.Format(Now, "yyyy").Length >= 4 Then
			strSystemYear = Microsoft.VisualBasic.Format(Now, "yyyy")
		End If

		' The length comes from the control's Text, so strDate is expected to be that same text,
		' as MyLeave passes it.
		Select Case Me.Text.Length
			Case Is = 0   '未入力の場合
				Return String.Empty
			Case Is = 8    '西暦４桁月２桁日２桁の場合
				strTmpYear = Mid(strDate, 1, 4)
				strTmpMonth = Mid(strDate, 3, 2)
				strTmpMonth = Mid(strDate, 5, 2)
				strTmpDate = Mid(strDate, 7, 2)
			Case Is = 6    '西暦２桁月２桁日２桁の場合
				' Two-digit years 90-99 become 19xx; any other pair takes the first two digits of
				' the current year as the century.
				If ((Mid(strDate, 1, 2) >= "90") And (Mid(strDate, 1, 2) <= "99")) Then
					strTmpYear = "19" & Mid(strDate, 1, 2)
				Else
					strTmpYear = Mid(strSystemYear, 1, 2) & Mid(strDate, 1, 2)
				End If
				strTmpMonth = Mid(strDate, 1, 2)
				strTmpMonth = Mid(strDate, 3, 2)
				strTmpDate = Mid(strDate, 5, 2)
			Case Else       'その他の場合
				Return String.Empty    '日付でない
		End Select

		strCheckDate = "#" & strTmpMonth & "/" & strTmpDate & "/" & strTmpYear & "#"

		' The composed month/day/year string is checked with IsDate, so impossible dates such as
		' month 13 are rejected.
		If IsDate(strCheckDate) = False Then
			Return String.Empty    '日付でない
		End If

		strReturnDate = strTmpYear & strTmpMonth & strTmpDate

		Return strReturnDate

	End Function

	''' <summary>
	''' Removes every slash, so YYYY/MM/DD becomes YYYYMMDD.
	''' </summary>
	Public Function EditDateSrash(ByVal strDate As String) As String
		EditDateSrash = strDate.Replace("/", "")
	End Function

	Public Function getSplitStringBf() As String

		Try
			' Passes the whole Text and the split character to FuncString; any exception reaches
			' the caller.
			getSplitStringBf = FuncString.getSplitCharBf(Text, SPLIT_CHAR)
		Catch ex As Exception
			Throw ex
		End Try

		Return getSplitStringBf

	End Function

	Public Function getSplitStringAf() As String

		Try
			' Same as getSplitStringBf, but calls getSplitCharAf; any exception reaches the
			' caller.
			getSplitStringAf = FuncString.getSplitCharAf(Text, SPLIT_CHAR)
		Catch ex As Exception
			Throw ex
		End Try

		Return getSplitStringAf

	End Function

	''' <summary>
	''' False detaches MyTextChanged and True attaches it. The Handles clause already attaches it at
	''' construction, so True should follow an earlier False, or the handler runs twice per event.
	''' The other setXxxEvent functions follow the same rule.
	''' </summary>
	Public Function setTextChangeEvent(ByVal blnFlg As Boolean) As Boolean
		If blnFlg = True Then
			AddHandler TextChanged, AddressOf MyTextChanged
		Else
			RemoveHandler TextChanged, AddressOf MyTextChanged
		End If
	End Function

	Public Function setLeaveEvent(ByVal blnFlg As Boolean) As Boolean
		If blnFlg = True Then
			AddHandler Leave, AddressOf MyLeave
		Else
			RemoveHandler Leave, AddressOf MyLeave
		End If

	End Function

	Public Function setClickEvent(ByVal blnFlg As Boolean) As Boolean
		If blnFlg = True Then
			AddHandler Click, AddressOf MyClick
		Else
			RemoveHandler Click, AddressOf MyClick
		End If

	End Function

	Public Function setEnterEvent(ByVal blnFlg As Boolean) As Boolean
		If blnFlg = True Then
			AddHandler Enter, AddressOf MyEnter
		Else
			RemoveHandler Enter, AddressOf MyEnter
		End If

	End Function

	Public Function setKeyPressEvent(ByVal blnFlg As Boolean) As Boolean
		If blnFlg = True Then
			AddHandler KeyPress, AddressOf MyKeyPress
		Else
			RemoveHandler KeyPress, AddressOf MyKeyPress
		End If

	End Function

#End Region

End Class
