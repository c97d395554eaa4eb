' Extends the GrapeCity MultiRow grid so that its cell validators report every pass or fail into
' one shared error table, and builds those validators from named settings.
' SetValidator.SetValidate maps a setting name such as MAX_LENGTH, RANGE or DATE, with its value,
' to one of the nested validator classes. It gives that validator a tooltip, usually an icon tip,
' and a focus action, then adds it to the cell's Validators. Each Validate override decides the
' result and usually passes it to the grid's SetValidateErrorCells, which adds or removes a
' "row:cell:name" key, so ValidateErrorCount and the GetValidateError accessors track the latest
' recorded outcome of each check on each cell. Every Set method assigns the grid to the
' validator's MultiRowObject, and each Clone override copies that reference and the subclass's own
' fields onto the copy. ContaineValidateProperty only gathers the first value of each known
' setting name into a caller's table.
Option Strict Off
Imports WeldeVio
Imports GrapeCity.Win.MultiRow

''' <summary>
''' マルチロウクラス
''' </summary>
Public Class IT2EXECMultiRow

#Region "マルチロウ GcMultiRow拡張クラス"

    ''' <summary>
    ''' マルチロウクラス
    ''' </summary>
    Public Class GcMultiRow
        Inherits GrapeCity.Win.MultiRow.GcMultiRow

        '入力エラーフラグ
        Private errFlag As Boolean
        '入力エラーカウンタ
        Private ErrorCnt As Integer
        ''' <summary>
        ''' Holds one entry per failing check on a cell: the key is the "row:cell:name" text built
        ''' in SetValidateErrorCells and the value is that cell's name. The accessors below read
        ''' entries by position, so they are meant to be used with an index from 0 up to
        ''' ValidateErrorCount minus one.
        ''' </summary>
        Private ErrorCells As New WeldeVio.IT2EXHashTable

        ''' <summary>
        ''' 入力値検証結果プロパティ
        ''' </summary>
        Public Property ValidateError() As Boolean
            Get
                ' The getter ignores whatever the setter stored and recomputes the flag from the
                ' error table, so it is True exactly when at least one entry remains.
                If Me.ValidateErrorCount > 0 Then
                    errFlag = True
                Else
                    errFlag = False
                End If
                Return errFlag
            End Get
            Set(ByVal propertyValue As Boolean)
                ' A value stored here is replaced as soon as the getter runs, because the getter
                ' derives the flag from ValidateErrorCount.
                errFlag = propertyValue
            End Set
        End Property

        ''' <summary>
        ''' 検証エラーのセル情報格納変数を返します。
        ''' </summary>
        Public ReadOnly Property ValidateErrorCells() As WeldeVio.IT2EXHashTable
            Get
                ' Lets callers walk the failing checks directly; the validators write into this
                ' same field through SetValidateErrorCells.
                Return Me.ErrorCells
            End Get
        End Property

        ''' <summary>
        ''' 検証エラーのセル情報を設定します。
        ''' </summary>
        ''' <param name="pt">セル位置</param>
        ''' <param name="strValidateType">入力値検証名称</param>
        ''' <param name="NotErrFlag">検証成功フラグ</param>
        Public Sub SetValidateErrorCells(ByVal pt As CellPosition, ByVal strValidateType As String, ByVal NotErrFlag As Boolean)
            Try
                Dim CellIndex As String

                ' The key joins row index, cell index and check name, so row 3, cell 5 and
                ' MAX_LENGTH give "3:5:MAX_LENGTH". Because the check name is part of the key,
                ' several validators on one cell keep separate entries, and a pass from one does
                ' not clear another's failure.
                CellIndex = pt.RowIndex & ":" & pt.CellIndex & ":" & strValidateType

                ' A pass removes only this check's entry and does nothing if there is none; a fail
                ' adds the entry only once, so repeated failures on the same cell and check never
                ' create duplicate entries.
                If NotErrFlag Then
                    If Me.ErrorCells.Contains(CellIndex) Then
                        Me.ErrorCells.Remove(CellIndex)
                    End If
                Else
                    Dim CellName As String

                    ' The cell name is stored as the value so GetValidateErrorCellName can return
                    ' it without looking the cell up again.
                    CellName = pt.CellName
                    If Not Me.ErrorCells.Contains(CellIndex) Then
                        Me.ErrorCells.Add(CellIndex, CellName)
                    End If
                End If

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("行インデックス取得エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' 検証エラーセルの数を返します。
        ''' </summary>
        Public ReadOnly Property ValidateErrorCount() As Integer
            Get
                ' Counts failing cell-and-check pairs, not cells: a cell that fails both
                ' MAX_LENGTH and INPUT_TYPE counts as 2.
                Return Me.ErrorCells.Count
            End Get
        End Property

        ''' <summary>
        ''' 検証エラーの行インデックスを返します。
        ''' </summary>
        ''' <param name="index">インデックス番号</param>
        ''' <returns>行インデックス</returns>
        Public Function GetValidateErrorRowIndex(ByVal index As Integer) As Integer
            Try
                ' Takes the key at the given position, splits it on ':' and parses the first part,
                ' so key "3:5:MAX_LENGTH" gives 3. Any failure from the lookup or the parse is
                ' rethrown as a new Exception with the original message appended.
                Return Integer.Parse(Split(Me.ErrorCells.getKey(index).ToString, ":")(0).ToString)
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("行インデックス取得エラー" & vbCrLf & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' 検証エラーのセルインデックスを返します。
        ''' </summary>
        ''' <param name="index">インデックス番号</param>
        ''' <returns>セルインデックス</returns>
        Public Function GetValidateErrorCellIndex(ByVal index As Integer) As Integer
            Try
                ' Same split as GetValidateErrorRowIndex but parses the second part, so
                ' "3:5:MAX_LENGTH" gives 5.
                Return Integer.Parse(Split(Me.ErrorCells.getKey(index).ToString, ":")(1).ToString)
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("セルインデックス取得エラー" & vbCrLf & ex.Message)
            End Try
        End Function
        ''' <summary>
        ''' Returns the third part of the key at the given position, the check name the validator
        ''' passed in, for example "MAX_LENGTH" from "3:5:MAX_LENGTH". These names match the setting
        ''' names taken by SetValidate, except that both ZENKAKUONLY and HANKAKUONLY record under
        ''' EXPRESSION.
        ''' </summary>
        Public Function GetValidateErrorName(ByVal index As Integer) As String
            Try
                Return Split(Me.ErrorCells.getKey(index).ToString, ":")(2).ToString
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("セルインデックス取得エラー" & vbCrLf & ex.Message)
            End Try
        End Function
        ''' <summary>
        ''' 検証エラーのセル名を返します。
        ''' </summary>
        ''' <param name="index">インデックス番号</param>
        ''' <returns>セル名</returns>
        Public Function GetValidateErrorCellName(ByVal index As Integer) As String
            Try
                ' Returns the stored value at the given position, which is the cell name captured
                ' when the failure was first added.
                Return Me.ErrorCells.getItem(index).ToString
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("セル名取得エラー" & vbCrLf & ex.Message)
            End Try
        End Function

    End Class

#End Region

#Region "入力値検証設定クラス"

    ''' <summary>
    ''' マルチロウ入力値検証設定クラス
    ''' </summary>
    Public Class SetValidator

        ''' <summary>
        ''' The grid that every validator built by this instance reports to; each Set method copies
        ''' it into the validator's MultiRowObject.
        ''' </summary>
        Private MultiRowObj As GcMultiRow

        ''' <summary>
        ''' マルチロウクラスをセット入力値検証設定クラス
        ''' </summary>
        Public Sub New(ByVal obj As GcMultiRow)
            ' Failures from validators built by this instance go into this grid's error table,
            ' whichever grid the configured cell actually belongs to.
            Me.MultiRowObj = obj
        End Sub

        ''' <summary>
        ''' マルチロウセルに入力値検証を設定します。
        ''' </summary>
        ''' <param name="cell">入力値検証対象のマルチロウセル</param>
        ''' <param name="strPropertyName">入力値検証チェック名称</param>
        ''' <param name="strPropertyValue">入力値検証チェック値</param>
        ''' <param name="MustBeFlg">必須項目チェック</param>
        Public Sub SetValidate(ByVal cell As GrapeCity.Win.MultiRow.Cell, _
                                    ByVal strPropertyName As String, ByVal strPropertyValue As String, _
                                    ByVal MustBeFlg As Boolean, Optional ByVal optionValue As String = "0")
            Try
                ' One FocusProcess is created per call and added as the last action of whichever
                ' validator this call builds, so validators from separate calls never share it.
                Dim focusProcess1 As New GrapeCity.Win.MultiRow.FocusProcess

                '入力値検証終了後の操作 勝手にフォーカス移動を行わない
                focusProcess1.PreventFocusLeave = False

                '入力値検証取得
                Select Case strPropertyName
                    ' MUSTBE adds the required-input validator whatever strPropertyValue and
                    ' MustBeFlg hold; every other branch forwards MustBeFlg so its own validator
                    ' can fail a Nothing value.
                    Case "MUSTBE"                   '必須入力
                        SetMustBeValidator(cell, focusProcess1)
                    Case "MAX_LENGTH"               '最大文字数入力
                        ' The length setting is parsed inside SetMaxLengthValidator, which quietly
                        ' adds nothing when the text is empty or not an integer.
                        SetMaxLengthValidator(cell, strPropertyValue, MustBeFlg, focusProcess1)
                    Case "INPUT_TYPE"               'セル入力
                        ' INPUT_TYPE always installs the digit-only check; strPropertyValue here
                        ' only moves the icon to the left or right of the cell.
                        SetTypeValidator(cell, strPropertyValue, MustBeFlg, focusProcess1)
                    Case "MAX_VALUE"                '最大値入力
                        ' MAX_VALUE and MIN_VALUE share SetValueValidator; the Boolean chooses the
                        ' comparison, and strPropertyValue must convert with CDec or the whole
                        ' call fails with the wrapped exception.
                        SetValueValidator(cell, True, strPropertyValue, "この項目は " & strPropertyValue & " より小さい数値を入力してください", "入力チェックエラー：最大値:" & strPropertyValue & "超過", MustBeFlg, focusProcess1)
                    Case "MIN_VALUE"                '最小値入力
                        SetValueValidator(cell, False, strPropertyValue, "この項目は " & strPropertyValue & " より大きい数値を入力してください", "入力チェックエラー：最小値:" & strPropertyValue & "未満", MustBeFlg, focusProcess1)
                    Case "ZENKAKUONLY"              '全角検証
                        ' ZENKAKUONLY, HANKAKUONLY and DATE add a validator only when the value is
                        ' "TRUE" in any letter case; any other value returns without changing the
                        ' cell.
                        If strPropertyValue.ToString.ToUpper = "TRUE" Then
                            ' The negated class rejects any character from space to tilde, which
                            ' is printable ASCII, and any character in the half-width katakana
                            ' range, so "ＡＢＣ" passes and "AB" fails; the * lets an empty string
                            ' match.
                            SetExpressionValidator(cell, "^[^ -~｡-ﾟ]*$", "この項目は全角文字を入力してください", "入力チェックエラー：全角文字", MustBeFlg, focusProcess1)
                        Else
                            Exit Sub
                        End If
                    Case "HANKAKUONLY"              '半角検証
                        If strPropertyValue.ToString.ToUpper = "TRUE" Then
                            ' The inverse of the full-width pattern: every character must be
                            ' printable ASCII or half-width katakana, so "AB" passes and "ＡＢ"
                            ' fails.
                            SetExpressionValidator(cell, "^[ -~｡-ﾟ]*$", "この項目は半角文字を入力してください", "入力チェックエラー：半角文字", MustBeFlg, focusProcess1)
                        Else
                            Exit Sub
                        End If
                    Case "RANGE"                    '範囲検証
                        ' RANGE takes its upper bound from strPropertyValue and its lower bound
                        ' from optionValue, which defaults to "0"; RANGE "100" with no option
                        ' therefore checks 0 to 100.
                        SetRangeValidator(cell, strPropertyValue, optionValue, MustBeFlg, focusProcess1)
                    Case "DATE"                     '日付検証
                        If strPropertyValue.ToString.ToUpper = "TRUE" Then
                            SetDateValidator(cell, MustBeFlg, focusProcess1)
                        Else
                            Exit Sub
                        End If
                    Case "PRESS_SEARCH_MODE"        'コンボリスト検証
                        ' NONE leaves the cell without a list check; any other value reaches
                        ' SetComboListValidator only for combo box cells, and other cell types are
                        ' skipped without an error.
                        If strPropertyValue.ToString.ToUpper = "NONE" Then
                            Exit Sub
                        End If
                        If TypeOf cell Is GrapeCity.Win.MultiRow.ComboBoxCell Then
                            SetComboListValidator(cell, strPropertyValue, MustBeFlg, focusProcess1)
                        End If
                End Select

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Collects validation settings without touching any cell. Each recognised name is added
        ''' with its value only on its first occurrence; later duplicates and unknown names are
        ''' ignored. validatePropHash must already exist, since calling Contains on Nothing throws
        ''' and is rethrown wrapped.
        ''' </summary>
        Public Sub ContaineValidateProperty(ByVal strPropertyName As String, _
                                            ByVal strPropertyValue As String, _
                                            ByRef validatePropHash As IT2EXHashTable)
            Try
                '入力値検証取得
                Select Case strPropertyName
                    Case "MUSTBE"                   '必須入力
                        ' Every branch below applies the same first-value-wins rule, so MAX_LENGTH
                        ' "10" followed by MAX_LENGTH "20" leaves "10" in the table.
                        If Not validatePropHash.Contains(strPropertyName) Then
                            validatePropHash.Add(strPropertyName, strPropertyValue)
                        End If
                    Case "MAX_LENGTH"               '最大文字数入力
                        If Not validatePropHash.Contains(strPropertyName) Then
                            validatePropHash.Add(strPropertyName, strPropertyValue)
                        End If
                    Case "INPUT_TYPE"               'セル入力
                        If Not validatePropHash.Contains(strPropertyName) Then
                            validatePropHash.Add(strPropertyName, strPropertyValue)
                        End If
                    Case "MAX_VALUE"                '最大値入力
                        If Not validatePropHash.Contains(strPropertyName) Then
                            validatePropHash.Add(strPropertyName, strPropertyValue)
                        End If
                    Case "MIN_VALUE"                '最小値入力
                        If Not validatePropHash.Contains(strPropertyName) Then
                            validatePropHash.Add(strPropertyName, strPropertyValue)
                        End If
                    Case "ZENKAKUONLY"              '全角検証
                        If Not validatePropHash.Contains(strPropertyName) Then
                            validatePropHash.Add(strPropertyName, strPropertyValue)
                        End If
                    Case "HANKAKUONLY"              '半角検証
                        If Not validatePropHash.Contains(strPropertyName) Then
                            validatePropHash.Add(strPropertyName, strPropertyValue)
                        End If
                    Case "RANGE"                    '範囲検証
                        If Not validatePropHash.Contains(strPropertyName) Then
                            validatePropHash.Add(strPropertyName, strPropertyValue)
                        End If
                    Case "DATE"                     '日付検証
                        If Not validatePropHash.Contains(strPropertyName) Then
                            validatePropHash.Add(strPropertyName, strPropertyValue)
                        End If
                    Case "PRESS_SEARCH_MODE"        'コンボリスト検証
                        If Not validatePropHash.Contains(strPropertyName) Then
                            validatePropHash.Add(strPropertyName, strPropertyValue)
                        End If
                End Select
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' マルチロウセルに必須入力を設定します。
        ''' </summary>
        ''' <param name="cell">必須入力を設定する対象のマルチロウセル</param>
        ''' <param name="focusProcess1">必須入力を設定する対象のフォーカス設定ハンドル</param>
        Private Sub SetMustBeValidator(ByVal cell As GrapeCity.Win.MultiRow.Cell, ByVal focusProcess1 As GrapeCity.Win.MultiRow.FocusProcess)
            Try
                ' Unlike the other builders this one takes no MustBeFlg; the base required-field
                ' check decides the result, and FieldValidator records it under MUSTBE.
                Dim Validator As New FieldValidator              '必須入力検証
                Dim ttpNotify As New GrapeCity.Win.MultiRow.TipNotify   'ツールチップ
                Dim INotify As New GrapeCity.Win.MultiRow.IconNotify    'アイコンtip

                '実行中のマルチロウオブジェクト
                Validator.MultiRowObject = MultiRowObj

                'ツールチップ設定
                ttpNotify.ToolTipTitle = "入力エラー"               'タイトル
                ttpNotify.ToolTipText = "この項目は入力必須です。"  '説明
                ttpNotify.ToolTipIcon = ToolTipIcon.Error           'アイコン

                ' These notifications fire on Input and Leave only, while most other validators
                ' here also react to EndEdit.
                ttpNotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave
                Validator.Actions.Add(ttpNotify)

                'アイコンtip設定
                INotify.IconAlignment = ContentAlignment.MiddleLeft                     'アイコンtip位置
                ' The icon text is fixed here, while the expression and value builders receive
                ' their texts from SetValidate.
                INotify.IconTip = "入力チェックエラー：未入力"                          'アイコンtip内容
                INotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave
                Validator.Actions.Add(INotify)

                'フォーカス設定
                Validator.Actions.Add(focusProcess1)
                ' Actions are added before the validator is attached to the cell: tooltip, then
                ' icon, then the focus process created in SetValidate.
                cell.Validators.Add(Validator)

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' マルチロウセルに正規表現検証を設定します。
        ''' </summary>
        ''' <param name="cell">全角検証を設定する対象のマルチロウセル</param>
        ''' <param name="strExpression">正規表現コード</param>
        ''' <param name="strToolTipText">ツールチップ説明内容</param>
        ''' <param name="strIconTip">アイコンtip説明内容</param>
        ''' <param name="MustBeFlg">必須入力検証に使用</param>
        ''' <param name="focusProcess1">必須入力を設定する対象のフォーカス設定ハンドル</param>
        Private Sub SetExpressionValidator(ByVal cell As GrapeCity.Win.MultiRow.Cell, ByVal strExpression As String,
                                        ByVal strToolTipText As String, ByVal strIconTip As String, ByVal MustBeFlg As Boolean, ByVal focusProcess1 As GrapeCity.Win.MultiRow.FocusProcess)
            Try
                Dim Validator As New ExpressionValidator                    '正規表現検証
                Dim ttpNotify As New GrapeCity.Win.MultiRow.TipNotify       'ツールチップ
                Dim LNotify As New GrapeCity.Win.MultiRow.LineNotify
                Dim INotify As New GrapeCity.Win.MultiRow.IconNotify        'アイコンtip

                ' The pattern comes from SetValidate; MustBeFlg only lowers NullIsValid, so when
                ' it is False the base validator's own default for empty values applies.
                Validator.Expression = strExpression
                Validator.MultiRowObject = MultiRowObj
                If MustBeFlg Then
                    Validator.NullIsValid = False
                End If

                'ツールチップ設定
                ttpNotify.ToolTipTitle = "入力エラー"                   'タイトル
                ttpNotify.ToolTipText = strToolTipText                  '説明
                ttpNotify.ToolTipIcon = ToolTipIcon.Error               'アイコン
                ' Input, Leave and EndEdit all trigger this tooltip, so the message appears while
                ' typing, on commit and when the cell is left.
                ttpNotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave Or GrapeCity.Win.MultiRow.ValidateReasons.EndEdit
                Validator.Actions.Add(ttpNotify)

                'アイコンtip設定
                INotify.IconAlignment = ContentAlignment.MiddleRight    'アイコンtip位置
                ' The icon sits on the right of the cell here, while the value, range and required
                ' builders place theirs on the left.
                INotify.IconTip = strIconTip                            'アイコンtip内容
                INotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave Or GrapeCity.Win.MultiRow.ValidateReasons.EndEdit
                Validator.Actions.Add(INotify)

                'フォーカス設定
                Validator.Actions.Add(focusProcess1)
                cell.Validators.Add(Validator)

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' マルチロウセルに値の比較を設定します。
        ''' </summary>
        ''' <param name="cell">値の比較検証を設定する対象のマルチロウセル</param>
        ''' <param name="flag">最大値(True)／最小値(False)</param>
        ''' <param name="strPropertyValue">最大・最小値</param>
        ''' <param name="strToolTipText">ツールチップ説明内容</param>
        ''' <param name="strIconTip">アイコンtip説明内容</param>
        ''' <param name="MustBeFlg">必須入力検証に使用</param>
        ''' <param name="focusProcess1">必須入力を設定する対象のフォーカス設定ハンドル</param>
        Private Sub SetValueValidator(ByVal cell As GrapeCity.Win.MultiRow.Cell, ByVal flag As Boolean,
                                    ByVal strPropertyValue As String, ByVal strToolTipText As String, ByVal strIconTip As String, ByVal MustBeFlg As Boolean, ByVal focusProcess1 As GrapeCity.Win.MultiRow.FocusProcess)
            Try
                Dim ttpNotify As New GrapeCity.Win.MultiRow.TipNotify       'ツールチップ
                Dim INotify As New GrapeCity.Win.MultiRow.IconNotify        'アイコンtip
                Dim Validator As New ValueValidator                         '値の比較検証

                ' The bound is converted once while building, so a non-numeric setting such as
                ' "abc" fails now through CDec rather than later during validation.
                Validator.RequiredType = GetType(Decimal)
                Validator.ComparedValue = CDec(strPropertyValue)
                Validator.MultiRowObject = MultiRowObj

                '最大値
                If flag Then
                    ' LessOrEqual marks a maximum and GreaterOrEqual a minimum; ValueValidator
                    ' reads this operator both to compare and to choose MAX_VALUE or MIN_VALUE as
                    ' its error name.
                    Validator.ComparedOperator = ValidateComparisonOperator.LessOrEqual
                Else
                    Validator.ComparedOperator = ValidateComparisonOperator.GreaterOrEqual
                End If

                ' MustBe only matters when the edited value is Nothing; an empty string is judged
                ' by the numeric test in ValueValidator.Validate instead.
                Validator.MustBe = MustBeFlg

                'ツールチップ設定
                ttpNotify.ToolTipTitle = "入力エラー"                                          'タイトル
                ttpNotify.ToolTipText = strToolTipText                                         '説明
                ttpNotify.ToolTipIcon = ToolTipIcon.Error                                      'アイコン
                ttpNotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave Or GrapeCity.Win.MultiRow.ValidateReasons.EndEdit
                Validator.Actions.Add(ttpNotify)

                'アイコンtip設定
                INotify.IconAlignment = ContentAlignment.MiddleLeft                            'アイコンtip位置
                ' The icon text is passed in by SetValidate and already contains the bound, for
                ' example "入力チェックエラー：最大値:100超過".
                INotify.IconTip = strIconTip                                                   'アイコンtip内容
                INotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave Or GrapeCity.Win.MultiRow.ValidateReasons.EndEdit
                Validator.Actions.Add(INotify)

                'フォーカス設定
                Validator.Actions.Add(focusProcess1)
                cell.Validators.Add(Validator)

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' マルチロウセルに範囲検証を設定します。
        ''' </summary>
        ''' <param name="cell">値の比較検証を設定する対象のマルチロウセル</param>
        ''' <param name="maxValue">X以上</param>
        ''' <param name="minValue">Y未満</param>
        ''' <param name="MustBeFlg">必須入力検証</param>
        ''' <param name="focusProcess1">必須入力を設定する対象のフォーカス設定ハンドル</param>
        Private Sub SetRangeValidator(ByVal cell As GrapeCity.Win.MultiRow.Cell, ByVal maxValue As String, _
                            ByVal minValue As String, ByVal MustBeFlg As Boolean, ByVal focusProcess1 As GrapeCity.Win.MultiRow.FocusProcess)
            Try
                Dim ttpNotify As New GrapeCity.Win.MultiRow.TipNotify       'ツールチップ
                Dim INotify As New GrapeCity.Win.MultiRow.IconNotify        'アイコンtip
                Dim Validator As New RangeValidator                         '値の比較検証

                ' Both bounds go through CDec, so either can throw. The validator treats them as
                ' inclusive: with 0 and 100, both 0 and 100 pass while 100.5 fails.
                Validator.MaxValue = CDec(maxValue)
                Validator.MinValue = CDec(minValue)
                Validator.RequiredType = GetType(Decimal)
                Validator.MultiRowObject = MultiRowObj
                Validator.MustBe = MustBeFlg

                'ツールチップ設定
                ttpNotify.ToolTipTitle = "入力エラー"                                          'タイトル
                ' The message shows minValue first, which is SetValidate's optionValue, and then
                ' maxValue, which is its strPropertyValue.
                ttpNotify.ToolTipText = "この項目は " + minValue + " ～ " + maxValue + " の範囲内の数値を入力してください"            '説明
                ttpNotify.ToolTipIcon = ToolTipIcon.Error                                      'アイコン
                ttpNotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave Or GrapeCity.Win.MultiRow.ValidateReasons.EndEdit
                Validator.Actions.Add(ttpNotify)

                'アイコンtip設定
                INotify.IconAlignment = ContentAlignment.MiddleLeft                            'アイコンtip位置
                INotify.IconTip = "入力チェックエラー：" + minValue + " ～ " + maxValue + " 範囲内"    'アイコンtip内容
                INotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave Or GrapeCity.Win.MultiRow.ValidateReasons.EndEdit
                Validator.Actions.Add(INotify)

                'フォーカス設定
                Validator.Actions.Add(focusProcess1)
                cell.Validators.Add(Validator)

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' マルチロウセルにセル型の比較を設定します。
        ''' </summary>
        ''' <param name="cell">セル型の比較を設定する対象のマルチロウセル</param>
        ''' <param name="strPropertyValue">DECIMAL_LEFT／DECIMAL_RIGHT</param>
        ''' <param name="MustBeFlg">必須入力検証に使用</param>
        ''' <param name="focusProcess1">必須入力を設定する対象のフォーカス設定ハンドル</param>
        Private Sub SetTypeValidator(ByVal cell As GrapeCity.Win.MultiRow.Cell, ByVal strPropertyValue As String, ByVal MustBeFlg As Boolean, ByVal focusProcess1 As GrapeCity.Win.MultiRow.FocusProcess)
            Try
                Dim Validator As New TypeValidator                      '型の比較検証
                Dim ttpNotify As New GrapeCity.Win.MultiRow.TipNotify   'ツールチップ
                Dim INotify As New GrapeCity.Win.MultiRow.IconNotify    'アイコンtip

                Validator.RequiredType = GetType(Decimal)
                Validator.MultiRowObject = MultiRowObj
                ' NullIsValid is only ever lowered here; when MustBeFlg is False the base class's
                ' default decides how TypeValidator treats a Nothing value.
                If MustBeFlg Then
                    Validator.NullIsValid = False
                End If

                'ツールチップ設定
                ttpNotify.ToolTipTitle = "入力エラー"                           'タイトル
                ' The text asks for half-width numbers, and TypeValidator accepts ASCII digits
                ' only, so signs and decimal points fail as well.
                ttpNotify.ToolTipText = "この項目は半角数値を入力してください"  '説明
                ttpNotify.ToolTipIcon = ToolTipIcon.Error                       'アイコン
                ttpNotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave Or GrapeCity.Win.MultiRow.ValidateReasons.EndEdit
                Validator.Actions.Add(ttpNotify)

                'アイコンtip設定
                Select Case strPropertyValue.ToUpper
                    Case "DECIMAL_RIGHT"                                        '小数位指定（右側寄せ）
                        INotify.IconAlignment = ContentAlignment.MiddleRight    '小数位指定（右側寄せ）
                    Case Else
                        INotify.IconAlignment = ContentAlignment.MiddleLeft     '小数位指定（左側寄せ）
                End Select
                INotify.IconTip = "入力チェックエラー：半角数値入力"           'アイコンtip内容
                INotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave Or GrapeCity.Win.MultiRow.ValidateReasons.EndEdit
                Validator.Actions.Add(INotify)

                'フォーカス設定
                Validator.Actions.Add(focusProcess1)
                cell.Validators.Add(Validator)

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' マルチロウセルに日付検証を設定します。
        ''' </summary>
        ''' <param name="cell">日付検証を設定する対象のマルチロウセル</param>
        ''' <param name="MustBeFlg">必須入力検証に使用</param>
        ''' <param name="focusProcess1">必須入力を設定する対象のフォーカス設定ハンドル</param>
        Private Sub SetDateValidator(ByVal cell As GrapeCity.Win.MultiRow.Cell, ByVal MustBeFlg As Boolean, ByVal focusProcess1 As GrapeCity.Win.MultiRow.FocusProcess)
            Try
                Dim Validator As New DateValidator 'マルチロウ入力チェック - 日付検証
                Dim ttpNotify As New GrapeCity.Win.MultiRow.TipNotify       'ツールチップ
                Dim INotify As New GrapeCity.Win.MultiRow.IconNotify        'アイコンtip

                ' DateValidator declares its own NullIsValid field, defaulting to True, so empty
                ' input passes unless MustBeFlg lowers it here.
                Validator.MultiRowObject = MultiRowObj
                If MustBeFlg Then
                    Validator.NullIsValid = False
                End If

                'ツールチップ設定
                ttpNotify.ToolTipTitle = "入力エラー"       'タイトル
                ttpNotify.ToolTipText = "日付の入力形式が正しくありません。" & vbCrLf & "日付フォーマットは、「YYYYMMDD」「YYMMDD」で入力して下さい。" '説明
                ttpNotify.ToolTipIcon = ToolTipIcon.Error   'アイコン
                ' Date messages fire on DataSourceUpdate and Leave, not on Input, so nothing is
                ' shown while the user is still typing.
                ttpNotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.DataSourceUpdate Or GrapeCity.Win.MultiRow.ValidateReasons.Leave
                Validator.Actions.Add(ttpNotify)

                'アイコンtip設定
                INotify.IconAlignment = ContentAlignment.MiddleRight                        'アイコンtip位置
                INotify.IconTip = "入力チェックエラー：日付"                                'アイコンtip内容
                INotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.DataSourceUpdate Or GrapeCity.Win.MultiRow.ValidateReasons.Leave
                Validator.Actions.Add(INotify)

                'フォーカス設定
                Validator.Actions.Add(focusProcess1)
                ' The validator is attached before the cast below, so a cell that is not a
                ' TextBoxCell keeps the validator even though the call then fails with a wrapped
                ' cast exception. For text cells the 8-character limit matches YYYYMMDD, the
                ' longest form the check accepts.
                cell.Validators.Add(Validator)

                '最大文字数設定
                DirectCast(cell, TextBoxCell).MaxLength = 8

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' マルチロウセルに最大文字数検証を設定します。
        ''' </summary>
        ''' <param name="cell">最大文字数検証を設定する対象のマルチロウセル</param>
        ''' <param name="strPropertyValue">最大文字数検証</param>
        ''' <param name="MustBeFlg">必須入力検証に使用</param>
        ''' <param name="focusProcess1">必須入力を設定する対象のフォーカス設定ハンドル</param>
        Private Sub SetMaxLengthValidator(ByVal cell As GrapeCity.Win.MultiRow.Cell, ByVal strPropertyValue As String, ByVal MustBeFlg As Boolean, ByVal focusProcess1 As GrapeCity.Win.MultiRow.FocusProcess)
            Try
                Dim Validator As New MaxLengthValidator             '文字範囲の検証
                Dim ttpNotify As New GrapeCity.Win.MultiRow.TipNotify   'ツールチップ
                Dim INotify As New GrapeCity.Win.MultiRow.IconNotify    'アイコンtip
                Dim TxtLengh As Integer

                ' The grid is assigned before the early returns, but those returns drop the
                ' validator, so an empty or non-integer setting leaves the cell without any length
                ' check.
                Validator.MultiRowObject = MultiRowObj

                If strPropertyValue Is Nothing OrElse strPropertyValue = String.Empty Then
                    Return
                End If
                ' Integer.TryParse rejects text such as "10.5" or "abc", and the method returns
                ' without adding anything.
                If Not Integer.TryParse(strPropertyValue, TxtLengh) Then
                    Return
                End If

                Validator.MustBe = MustBeFlg
                ' MaxLengthValidator compares the character count of the formatted text with this
                ' value, so with 10 an entry of 11 characters fails.
                Validator.MaxLength = TxtLengh

                'ツールチップ設定
                ttpNotify.ToolTipTitle = "入力エラー"                               'タイトル
                ttpNotify.ToolTipText = "最大文字数の超過 [最大文字数：" & TxtLengh & "バイト] "                                      '説明
                ' With MustBeFlg the same validator also fails a Nothing value, so both causes are
                ' named in the message.
                If MustBeFlg Then
                    ttpNotify.ToolTipText += vbCrLf & "または必須入力エラー"
                End If
                ttpNotify.ToolTipIcon = ToolTipIcon.Error                           'アイコン
                ttpNotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave Or GrapeCity.Win.MultiRow.ValidateReasons.EndEdit
                Validator.Actions.Add(ttpNotify)

                'アイコンtip設定
                INotify.IconAlignment = ContentAlignment.MiddleLeft                 'アイコンtip位置
                ' The icon text repeats the limit across two lines and gains a third line when the
                ' value is required.
                INotify.IconTip = "入力チェックエラー：" & vbCrLf & "最大文字数超過 [最大文字数：" & TxtLengh & "バイト] "
                If MustBeFlg Then
                    INotify.IconTip += vbCrLf & "または必須入力エラー"
                End If
                INotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.Leave Or GrapeCity.Win.MultiRow.ValidateReasons.EndEdit
                Validator.Actions.Add(INotify)

                'フォーカス設定
                Validator.Actions.Add(focusProcess1)
                cell.Validators.Add(Validator)

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' マルチロウセルに入力値検証を設定します。
        ''' </summary>
        ''' <param name="cell">入力値検証対象のマルチロウセル</param>
        ''' <param name="strPropertyValue">入力値検証チェック値</param>
        ''' <param name="MustBeFlg">必須項目チェック</param>
        ''' <param name="focusProcess1">必須入力を設定する対象のフォーカス設定ハンドル</param>
        Private Sub SetComboListValidator(ByVal cell As GrapeCity.Win.MultiRow.Cell, ByVal strPropertyValue As String, ByVal MustBeFlg As Boolean, ByVal focusProcess1 As GrapeCity.Win.MultiRow.FocusProcess)
            Dim candidateArray() As String
            Try
                ' searchMode is kept locally as well as on the validator to pick the notifications
                ' below; a value other than SEARCH or SEARCHCHECK leaves both False, exactly as
                ' SEARCH does.
                Dim searchMode As Boolean = False
                Dim Validator As New ComboListValidator
                Dim ttpNotify As New GrapeCity.Win.MultiRow.TipNotify       'ツールチップ
                Dim INotify As New GrapeCity.Win.MultiRow.IconNotify        'アイコンtip
                Dim combocell As GrapeCity.Win.MultiRow.ComboBoxCell

                ' SetValidate only calls this for ComboBoxCell, so the cast matches the cell it
                ' was given.
                combocell = DirectCast(cell, GrapeCity.Win.MultiRow.ComboBoxCell)

                Select Case strPropertyValue.ToUpper
                    Case "SEARCH"       '通常
                        Validator.searchMode = False
                        searchMode = False
                    Case "SEARCHCHECK"  'チェックあり
                        Validator.searchMode = True
                        searchMode = True
                End Select

                Validator.MultiRowObject = MultiRowObj
                Validator.MustBe = MustBeFlg
                Dim itemlist As New ArrayList

                ' Builds the candidates from the combo items, keeping the part before the first
                ' ':' for items that contain one, so item "01:Tokyo" yields candidate "01". Empty
                ' items become empty candidates at the same position, and ReDim Preserve grows the
                ' array by one per item.
                For rowIndex As Int32 = 0 To combocell.Items.Count - 1 Step 1
                    ReDim Preserve candidateArray(rowIndex)
                    If combocell.Items(rowIndex).ToString <> String.Empty Then
                        Dim strList() As String
                        strList = Split(CStr(combocell.Items(rowIndex)), ":")
                        If strList.Length > 1 Then
                            candidateArray(rowIndex) = strList(0)
                        Else
                            candidateArray(rowIndex) = CStr(combocell.Items(rowIndex))
                        End If
                    Else
                        candidateArray(rowIndex) = String.Empty
                    End If
                Next

                ' The candidate array is built once here, so items added to the combo later are
                ' not known to this validator.
                Validator.Candidates = candidateArray

                'ツールチップ設定
                If searchMode Then
                    ttpNotify.ToolTipTitle = "入力エラー"                           'タイトル
                    ttpNotify.ToolTipText = "コンボボックスリスト内の値を入力してください"  '説明
                    ttpNotify.ToolTipIcon = ToolTipIcon.Error                       'アイコン

                    INotify.IconTip = "入力チェックエラー：コンボボックスリスト入力"
                    INotify.IconAlignment = ContentAlignment.MiddleRight
                    INotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.DataSourceUpdate Or GrapeCity.Win.MultiRow.ValidateReasons.Leave

                    Validator.Actions.Add(INotify)
                Else
                    ttpNotify.ToolTipTitle = "入力情報"                           'タイトル
                    ttpNotify.ToolTipText = "コンボボックスリストにない値が入力されました"  '説明
                    ttpNotify.ToolTipIcon = ToolTipIcon.Info       'アイコン
                End If

                ' The tooltip reason is set after the branch, so both modes show it on Input,
                ' DataSourceUpdate and Leave.
                ttpNotify.DoActionReason = GrapeCity.Win.MultiRow.ValidateReasons.Input Or GrapeCity.Win.MultiRow.ValidateReasons.DataSourceUpdate Or GrapeCity.Win.MultiRow.ValidateReasons.Leave
                Validator.Actions.Add(ttpNotify)

                'フォーカス設定
                Validator.Actions.Add(focusProcess1)
                ' In SEARCHCHECK mode the actions run icon, tooltip, focus process; in SEARCH mode
                ' only tooltip and focus process.
                cell.Validators.Add(Validator)
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー" & vbCrLf & ex.Message)
            End Try
        End Sub

    End Class

#End Region

#Region "正規表現検証クラス"

    ''' <summary>
    ''' マルチロウ正規表現検証クラス
    ''' </summary>
    Private Class ExpressionValidator
        Inherits GrapeCity.Win.MultiRow.RegularExpressionValidator

        ''' <summary>
        ''' Set by SetExpressionValidator and copied by Clone; Validate writes every outcome through
        ''' it.
        ''' </summary>
        Public MultiRowObject As GcMultiRow     '入力チェック対象のマルチロウオブジェクト
        ''' <summary>
        ''' The full-width and half-width checks share this name, so on one cell they share one
        ''' entry and a pass by either removes it.
        ''' </summary>
        Private Const VALIDATE_NAME As String = "EXPRESSION"

        ''' <summary>
        ''' セルの入力チェックを行う
        ''' </summary>
        Protected Overrides Function Validate(ByVal context As GrapeCity.Win.MultiRow.ValidateContext) As Boolean
            Try
                Dim Flg As Boolean

                ' The base regular-expression check decides, and the result is recorded before it
                ' is returned, so the grid's table matches what the notifications show.
                Flg = MyBase.Validate(context)
                MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, Flg)

                Return Flg
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証エラー:[正規表現]" & vbCrLf & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Cloneメソッドをオーバーライド
        ''' </summary>
        Public Overrides Function Clone() As GrapeCity.Win.MultiRow.CellValidator
            Try
                Dim newValidator As ExpressionValidator
                ' The grid reference is a field of this subclass, so it is copied explicitly so
                ' that copies keep reporting to the same grid.
                newValidator = TryCast(MyBase.Clone(), ExpressionValidator)
                newValidator.MultiRowObject = MultiRowObject
                Return newValidator
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー:[正規表現]" & vbCrLf & ex.Message)
            End Try
        End Function
    End Class

#End Region

#Region "セル型検証クラス"

    ''' <summary>
    ''' マルチロウセル型検証クラス
    ''' </summary>
    Private Class TypeValidator
        Inherits GrapeCity.Win.MultiRow.RequiredTypeValidator
        Public MultiRowObject As GcMultiRow     '入力チェック対象のマルチロウオブジェクト
        Private Const VALIDATE_NAME As String = "INPUT_TYPE"

        ''' <summary>
        ''' セルの入力チェックを行う
        ''' </summary>
        Protected Overrides Function Validate(ByVal context As GrapeCity.Win.MultiRow.ValidateContext) As Boolean
            Try
                ' Flg starts False, so any branch that does not set it explicitly reports a
                ' failure.
                Dim Flg As Boolean = False

                ' A Nothing value follows NullIsValid; any other value must be one or more ASCII
                ' digits, so "123" passes while "-5", "1.5", full-width digits and an empty string
                ' all fail.
                If context.EditedFormattedValue Is Nothing Then
                    If Me.NullIsValid Then
                        Flg = True
                    Else
                        Flg = False
                    End If
                ElseIf System.Text.RegularExpressions.Regex.IsMatch(context.EditedFormattedValue.ToString, "^[0-9]+$") Then
                    Flg = True
                Else
                    Flg = False
                End If

                ' Every outcome, including the Nothing case, is recorded under INPUT_TYPE before
                ' it is returned.
                MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, Flg)
                Return Flg

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証エラー:[セル型]" & vbCrLf & ex.Message)
            End Try

        End Function

        ''' <summary>
        ''' Cloneメソッドをオーバーライド
        ''' </summary>
        Public Overrides Function Clone() As GrapeCity.Win.MultiRow.CellValidator
            Try
                Dim newValidator As TypeValidator
                newValidator = TryCast(MyBase.Clone(), TypeValidator)
                ' Copies the grid reference onto the copy, as every Clone override in this class
                ' does.
                newValidator.MultiRowObject = MultiRowObject
                Return newValidator
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー:[セル型]" & vbCrLf & ex.Message)
            End Try
        End Function
    End Class

#End Region

#Region "必須入力検証クラス"

    ''' <summary>
    ''' マルチロウ必須入力検証クラス
    ''' </summary>
    Private Class FieldValidator : Inherits GrapeCity.Win.MultiRow.RequiredFieldValidator
        Public MultiRowObject As GcMultiRow     '入力チェック対象のマルチロウオブジェクト
        Private Const VALIDATE_NAME As String = "MUSTBE"

        ''' <summary>
        ''' セルの入力チェックを行う
        ''' </summary>
        Protected Overrides Function Validate(ByVal context As GrapeCity.Win.MultiRow.ValidateContext) As Boolean
            Dim flg As Boolean
            Try
                ' The result of the base required-field check is recorded under MUSTBE on every
                ' call, pass or fail.
                flg = MyBase.Validate(context)
                MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, flg)
                Return flg
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証エラー:[必須入力]" & vbCrLf & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Cloneメソッドをオーバーライド
        ''' </summary>
        Public Overrides Function Clone() As GrapeCity.Win.MultiRow.CellValidator
            Try
                Dim newValidator As FieldValidator
                newValidator = TryCast(MyBase.Clone(), FieldValidator)
                ' Only the grid reference is added by this subclass, so it is the only field
                ' copied explicitly.
                newValidator.MultiRowObject = MultiRowObject
                Return newValidator
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー:[必須入力]" & vbCrLf & ex.Message)
            End Try
        End Function
    End Class

#End Region


    'マルチロウ入力チェック - 値の比較検証
    ''' <summary>
    ''' マルチロウ値の比較検証クラス
    ''' </summary>
    Private Class ValueValidator
        Inherits GrapeCity.Win.MultiRow.CompareValueValidator
        Public MultiRowObject As GcMultiRow     '入力チェック対象のマルチロウオブジェクト
        Public MustBe As Boolean = False        'ValueがNothing（null）である場合でもエラーとするかどうか。
        ''' <summary>
        ''' The MAX_VALUE and MIN_VALUE validators use separate names. On one cell they therefore
        ''' keep separate error entries, and a pass from one leaves the other's entry.
        ''' </summary>
        Private ReadOnly Property VALIDATE_NAME() As String
            Get
                If Me.ComparedOperator = GrapeCity.Win.MultiRow.ValidateComparisonOperator.LessOrEqual Then
                    Return "MAX_VALUE"
                End If
                Return "MIN_VALUE"
            End Get
        End Property

        ''' <summary>
        ''' セルの入力チェックを行う
        ''' </summary>
        Protected Overrides Function Validate(ByVal context As GrapeCity.Win.MultiRow.ValidateContext) As Boolean
            Try
                ' Flg starts True, so a Nothing value with MustBe False, or an operator other than
                ' the two handled below, ends as a pass.
                Dim Flg As Boolean = True
                Dim ValNo As Decimal = 0.0
                Dim strNo As String = String.Empty

                If Not context.EditedFormattedValue Is Nothing Then
                    'NULL以外の時
                    strNo = context.EditedFormattedValue.ToString
                    ' IsNumeric screens the text first. A lone "-" returns True without recording
                    ' anything, so an earlier entry for the cell stays until the next full check;
                    ' any other non-numeric text, including an empty string, fails and is
                    ' recorded.
                    If Not IsNumeric(strNo) Then
                        If strNo = "-" Then
                            Return True
                        Else
                            Flg = False
                            MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, Flg)
                            Return Flg
                        End If
                    Else
                        ' If Decimal.TryParse rejects text that IsNumeric accepted, the grid's
                        ' edit is cancelled and the comparison below still runs with ValNo at 0.
                        If Not Decimal.TryParse(strNo, ValNo) Then
                            Me.MultiRowObject.CancelEdit()
                        End If

                        ' Worked case: MAX_VALUE 100 with entry "150" gives 100 >= 150, which is
                        ' False; MIN_VALUE 0 with entry "-3" gives 0 <= -3, also False. Both
                        ' limits are inclusive, so 100 and 0 themselves pass.
                        If Me.ComparedOperator = GrapeCity.Win.MultiRow.ValidateComparisonOperator.LessOrEqual Then
                            '最大値
                            If CDec(Me.ComparedValue) >= ValNo Then
                                Flg = True
                            Else
                                Flg = False
                            End If
                        ElseIf Me.ComparedOperator = GrapeCity.Win.MultiRow.ValidateComparisonOperator.GreaterOrEqual Then
                            '最小値
                            If CDec(Me.ComparedValue) <= ValNo Then
                                Flg = True
                            Else
                                Flg = False
                            End If
                        End If

                    End If
                Else
                    'NULLの時
                    If Me.MustBe Then
                        '必須入力チェック
                        Flg = False
                    Else
                        Flg = True

                    End If
                End If
                ' Recorded under MAX_VALUE or MIN_VALUE as chosen by the operator, so a maximum
                ' and a minimum on the same cell keep independent entries.
                MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, Flg)

                Return Flg
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証エラー:[値の比較]" & vbCrLf & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Cloneメソッドをオーバーライド
        ''' </summary>
        Public Overrides Function Clone() As GrapeCity.Win.MultiRow.CellValidator
            Try
                Dim newValidator = TryCast(MyBase.Clone(), ValueValidator)
                newValidator.MultiRowObject = MultiRowObject
                ' MustBe is a field of this subclass, so it is copied together with the grid
                ' reference.
                newValidator.MustBe = MustBe
                Return newValidator
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー:[値の比較]" & vbCrLf & ex.Message)
            End Try

        End Function
    End Class
    'マルチロウ入力チェック - 範囲検証
    ''' <summary>
    ''' マルチロウ範囲検証クラス
    ''' </summary>
    Private Class RangeValidator
        Inherits GrapeCity.Win.MultiRow.RangeValidator
        Public MultiRowObject As GcMultiRow     '入力チェック対象のマルチロウオブジェクト
        ''' <summary>
        ''' Set from MustBeFlg in SetRangeValidator and copied in Clone; it only affects a Nothing
        ''' value.
        ''' </summary>
        Public MustBe As Boolean = False        ' ValueがNothing（null）である場合でもエラーとする場合は true。そうでない場合は False。
        Private Const VALIDATE_NAME As String = "RANGE"

        ''' <summary>
        ''' セルの入力チェックを行う
        ''' </summary>
        Protected Overrides Function Validate(ByVal context As GrapeCity.Win.MultiRow.ValidateContext) As Boolean
            Try
                Dim Flg As Boolean = True
                Dim ValNo As Decimal = 0.0
                Dim strNo As String = String.Empty

                If Not context.EditedFormattedValue Is Nothing Then
                    'NULL以外の時
                    strNo = context.EditedFormattedValue.ToString
                    ' Same screening as ValueValidator: a lone "-" passes without being recorded,
                    ' and any other non-numeric text, including an empty string, fails and is
                    ' recorded.
                    If Not IsNumeric(strNo) Then
                        If strNo = "-" Then
                            Return True
                        Else
                            Flg = False
                            MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, Flg)
                            Return Flg
                        End If
                    Else
                        ' Text that IsNumeric accepts but Decimal.TryParse rejects cancels the
                        ' grid's edit and leaves ValNo at 0 for the range test below.
                        If Not Decimal.TryParse(strNo, ValNo) Then
                            Me.MultiRowObject.CancelEdit()
                        End If

                        ' Inclusive on both ends: with MaxValue 100 and MinValue 0, "0" and "100"
                        ' pass while "-1" and "101" fail.
                        If Me.MaxValue >= ValNo AndAlso Me.MinValue <= ValNo Then
                            '範囲内
                            Flg = True
                        Else
                            Flg = False
                        End If

                    End If
                Else
                    'NULLの時
                    If Me.MustBe Then
                        '必須入力チェック
                        Flg = False
                    Else
                        Flg = True

                    End If
                End If
                ' Every path that reaches here records its outcome under RANGE.
                MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, Flg)

                Return Flg
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証エラー:[範囲検証]" & vbCrLf & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Cloneメソッドをオーバーライド
        ''' </summary>
        Public Overrides Function Clone() As GrapeCity.Win.MultiRow.CellValidator
            Try
                Dim newValidator = TryCast(MyBase.Clone(), RangeValidator)
                newValidator.MultiRowObject = MultiRowObject
                newValidator.MustBe = MustBe
                Return newValidator
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー:[範囲検証]" & vbCrLf & ex.Message)
            End Try

        End Function
    End Class
    'マルチロウ入力チェック - 日付検証
    ''' <summary>
    ''' マルチロウ日付検証クラス
    ''' </summary>
    Private Class DateValidator
        Inherits GrapeCity.Win.MultiRow.CellValidator
        ''' <summary>
        ''' Set by SetDateValidator and copied by Clone; it is also the grid whose DataSource is
        ''' rewritten when a short date is expanded.
        ''' </summary>
        Public MultiRowObject As GcMultiRow     '入力チェック対象のマルチロウオブジェクト
        Public NullIsValid As Boolean = True       'ValueがNothing（null）である場合において検証が成功したと見なす場合は true。そうでない場合は False。
        Private Const VALIDATE_NAME As String = "DATE"
        ''' <summary>
        ''' セルの入力チェックを行う
        ''' </summary>
        Protected Overrides Function Validate(ByVal context As GrapeCity.Win.MultiRow.ValidateContext) As Boolean
            Try
                Dim strCheckDate As String = String.Empty

                ' An empty or Nothing value is recorded as pass or fail by NullIsValid alone,
                ' whatever the validation reason.
                If context.EditedFormattedValue = Nothing OrElse context.EditedFormattedValue.ToString = String.Empty Then
                    If Me.NullIsValid = True Then
                        MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, True)
                        Return True
                    Else
                        MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, False)
                        Return False
                    End If
                Else
                    ' The format check and write-back run only when the reason equals
                    ' DataSourceUpdate alone. For Leave or any other reason, a non-empty value
                    ' returns True without touching the error table, so an earlier DATE entry for
                    ' the cell remains.
                    If context.ValidateReasons = GrapeCity.Win.MultiRow.ValidateReasons.DataSourceUpdate Then
                        ' CheckDateChange returns the YYYYMMDD form, or an empty string for any
                        ' text it cannot read.
                        strCheckDate = CheckDateChange(context.EditedFormattedValue.ToString)
                        If strCheckDate <> String.Empty Then
                            ' Only 6-character input reaches the rewrite, since CheckDateChange
                            ' accepts lengths 6 and 8 only; in a year beginning with 20, "051002"
                            ' is written back as "20051002".
                            If context.EditedFormattedValue.ToString.Length < 8 Then
                                '8桁でないときに8桁に変換する
                                '実行中のマルチロウオブジェクト
                                Dim dtSource As DataTable = Nothing
                                ' The grid's DataSource must be a DataTable, or a DataSet whose
                                ' first table holds the rows; otherwise dtSource stays Nothing and
                                ' the write below fails, rethrown as a date validation error.
                                If TypeOf Me.MultiRowObject.DataSource Is DataTable Then
                                    dtSource = CType(Me.MultiRowObject.DataSource, DataTable)
                                ElseIf TypeOf Me.MultiRowObject.DataSource Is DataSet Then
                                    dtSource = CType(Me.MultiRowObject.DataSource, DataSet).Tables(0)
                                End If

                                ' The cell's DataField names the table column, and the grid row
                                ' index is used directly as the DataTable row index.
                                Dim value As String = CType(Me.MultiRowObject.Rows(context.CellPosition.RowIndex), GrapeCity.Win.MultiRow.Section).Cells(context.CellPosition.CellIndex).DataField
                                dtSource.Rows(context.CellPosition.RowIndex).Item(value) = strCheckDate
                                ' EndEdit commits the rewritten row and leaves the row state of
                                ' every row in the table as it was.
                                dtSource.Rows(context.CellPosition.RowIndex).EndEdit()
                            End If
                            ' The value passed the format check, whether or not it was rewritten,
                            ' so any earlier DATE entry for the cell is removed.
                            MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, True)
                            Return True
                        Else
                            ' A non-empty value that CheckDateChange cannot read fails and is
                            ' recorded under DATE.
                            MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, False)
                            Return False
                        End If
                    Else
                        ' Non-empty values are not checked for reasons other than
                        ' DataSourceUpdate, and nothing is recorded for them.
                        Return True
                    End If
                End If

            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証エラー:[日付入力]" & vbCrLf & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Cloneメソッドをオーバーライド
        ''' </summary>
        Public Overrides Function Clone() As GrapeCity.Win.MultiRow.CellValidator
            Try
                Dim newValidator = TryCast(MyBase.Clone(), DateValidator)
                newValidator.MultiRowObject = MultiRowObject
                newValidator.NullIsValid = NullIsValid
                Return newValidator
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証設定エラー:[日付入力]" & vbCrLf & ex.Message)
            End Try

        End Function

        ''' <summary>
        ''' 日付を YYYYMMDD 形式に変換する
        ''' </summary>
        Private Function CheckDateChange(ByVal strDate As String) As String
            Try
                Dim Year As String = String.Empty
                Dim Month As String = String.Empty
                Dim Day As String = String.Empty

                Dim baseYear As String = String.Empty
                ' baseYear is the current four-digit year; its first two characters supply the
                ' century for six-digit input outside 90 to 99.
                If Format(Date.Now, "yyyy").Length >= 4 Then
                    baseYear = Format(Date.Now, "yyyy")
                End If

                ' Only lengths 8 and 6 are parsed; any other length, 7 for example, returns empty
                ' and makes DateValidator fail.
                Select Case strDate.Length
                    Case 0
                        Return String.Empty
                    Case 8
                        '20051002を2005年10月02日とみなす
                        Year = Mid(strDate, 1, 4)
                        Day = Mid(strDate, 3, 2)
                        Month = Mid(strDate, 5, 2)
                        Day = Mid(strDate, 7, 2)
                    Case 6
                        '051002を2005年10月02日とみなす
                        If Mid(strDate, 1, 2) >= "90" And Mid(strDate, 1, 2) <= "99" Then
                            Year = "19" & Mid(strDate, 1, 2)
                        Else
                            Year = Mid(baseYear, 1, 2) & Mid(strDate, 1, 2)
                        End If
                        ' Characters 3 to 4 are the month and 5 to 6 the day, so "051002" gives
                        ' month 10 and day 02.
                        Day = Mid(strDate, 1, 2)
                        Month = Mid(strDate, 3, 2)
                        Day = Mid(strDate, 5, 2)
                    Case Else
                        Return String.Empty
                End Select

                ' The parts are joined as month/day/year inside # marks and handed to IsDate; only
                ' when it accepts them is the joined year, month and day returned, and otherwise
                ' the empty string signals failure.
                If IsDate("#" & Month & "/" & Day & "/" & Year & "#") Then

                    Return Year & Month & Day
                End If
                Return String.Empty
            Catch ex As Exception
                Throw New System.Exception("日付入力値検証エラー" & vbCrLf & ex.Message)
            End Try
        End Function

    End Class

    ''' <summary>
    ''' マルチロウ最大文字数検証クラス
    ''' </summary>
    Private Class MaxLengthValidator
        Inherits GrapeCity.Win.MultiRow.CellValidator
        Public MultiRowObject As GcMultiRow     '入力チェック対象のマルチロウオブジェクト
        ''' <summary>
        ''' Compared with the character count of the formatted text, not with any byte count.
        ''' </summary>
        Public MaxLength As Integer             'エディタに入力できるデータの最大長
        Public MustBe As Boolean = False        'ValueがNothing（null）である場合でもエラーとするかどうか。
        Private Const VALIDATE_NAME As String = "MAX_LENGTH"

        ''' <summary>
        ''' セルの入力チェックを行う
        ''' </summary>
        Protected Overrides Function Validate(ByVal context As GrapeCity.Win.MultiRow.ValidateContext) As Boolean
            Try
                Dim Flg As Boolean = False
                ' Flg starts False, but every branch below assigns it, so the initial value never
                ' reaches the return.
                If Not context.EditedFormattedValue Is Nothing Then
                    'NULL以外の時
                    If context.EditedFormattedValue.ToString.Length > Me.MaxLength Then
                        Flg = False
                    Else
                        Flg = True
                    End If
                Else
                    'NULLの時
                    If Me.MustBe Then
                        '必須入力チェック
                        Flg = False
                    Else
                        Flg = True
                    End If
                End If

                ' Every outcome is recorded under MAX_LENGTH before it is returned.
                MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, Flg)

                Return Flg
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証エラー:[最大文字数検証]" & vbCrLf & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Cloneメソッドをオーバーライド
        ''' </summary>
        Public Overrides Function Clone() As GrapeCity.Win.MultiRow.CellValidator
            ' MaxLength, MustBe and the grid are all fields of this subclass, so all three are
            ' copied onto the clone.
            Dim newValidator = TryCast(MyBase.Clone(), MaxLengthValidator)
            newValidator.MaxLength = Me.MaxLength
            newValidator.MustBe = Me.MustBe
            newValidator.MultiRowObject = MultiRowObject
            Return newValidator

        End Function
    End Class
    ''' <summary>
    ''' マルチロウコンボボックスリスト内存在確認クラス
    ''' </summary>
    Private Class ComboListValidator : Inherits GrapeCity.Win.MultiRow.IncludeListValidator

        Public MultiRowObject As GcMultiRow     '入力チェック対象のマルチロウオブジェクト
        ''' <summary>
        ''' True only for SEARCHCHECK; it controls whether outcomes are recorded in the grid's error
        ''' table.
        ''' </summary>
        Public searchMode As Boolean = False    '判定実行フラグ
        ''' <summary>
        ''' When True, a Nothing value fails and is recorded at once, even in SEARCH mode.
        ''' </summary>
        Public MustBe As Boolean = False        'ValueがNothing（null）である場合でもエラーとするかどうか。
        Private Const VALIDATE_NAME As String = "PRESS_SEARCH_MODE"

        ''' <summary>
        ''' セルの入力チェックを行う
        ''' </summary>
        Protected Overrides Function Validate(ByVal context As GrapeCity.Win.MultiRow.ValidateContext) As Boolean
            Try
                ' Flg starts False, so an empty string, which skips both matching branches below,
                ' fails.
                Dim Flg As Boolean = False

                'NULLの時
                If MustBe Then
                    If context.EditedFormattedValue Is Nothing Then
                        MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, False)
                        Return False
                    End If
                End If

                ' With MustBe False a Nothing value passes.
                If context.EditedFormattedValue Is Nothing Then
                    Flg = True
                Else
                    '判定リスト作成
                    Dim itemlist As New ArrayList(Me.Candidates)

                    If context.EditedFormattedValue.ToString <> String.Empty Then
                        '値が入力されている場合
                        Dim strList() As String
                        ' Text containing ':' is matched by its part before the first ':', so
                        ' "01:Tokyo" passes when "01" is a candidate.
                        strList = Split(CStr(context.EditedFormattedValue), ":")
                        If strList.Length > 1 Then
                            If itemlist.Contains(strList(0)) Then
                                Flg = True
                            Else
                                Flg = False
                            End If
                        Else
                            ' Text without ':' is compared as the original value object against
                            ' the candidate strings.
                            If itemlist.Contains(context.EditedFormattedValue) Then
                                Flg = True
                            Else
                                Flg = False
                            End If
                        End If
                    End If

                End If

                ' Without searchMode the result is still returned to the grid but never recorded,
                ' so ValidateErrorCount ignores combo mismatches in SEARCH mode.
                If searchMode Then
                    MultiRowObject.SetValidateErrorCells(context.CellPosition, VALIDATE_NAME, Flg)
                End If

                Return Flg
            Catch ex As Exception
                '例外生成
                Throw New System.Exception("入力値検証エラー:[コンボボックス入力値検証]" & vbCrLf & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Cloneメソッドをオーバーライド
        ''' </summary>
        Public Overrides Function Clone() As GrapeCity.Win.MultiRow.CellValidator
            Try
                Dim newValidator = TryCast(MyBase.Clone(), ComboListValidator)
                newValidator.MultiRowObject = MultiRowObject
                ' searchMode and MustBe are fields of this subclass and are copied together with
                ' the grid reference.
                newValidator.searchMode = searchMode
                newValidator.MustBe = MustBe

                Return newValidator
            Catch ex As Exception
                Throw New System.Exception("入力値検証設定エラー:[コンボボックス入力値検証]" & vbCrLf & ex.Message)
            End Try
        End Function
    End Class

End Class
