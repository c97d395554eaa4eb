' Maps a property name and a setting string onto properties of Windows Forms controls and of the
' extended IT2EXCtextBox and IT2EXCcmbBox controls. setproperty stores the target, the upper-cased
' property name and the raw setting in class fields. It then picks a private setter by the runtime
' type name, and that setter casts the target and converts the string into the typed property.
' setSpecialProperty applies named presets by calling setproperty several times in a fixed order,
' and forms are handled only through setFormProperty. The private setters take no parameters and
' read only what the last public call stored, and they report their own errors in a message box
' and return False rather than throwing.
Option Strict Off
Option Explicit On

''' <summary>
''' オブジェクトのプロパティ　設定クラス
''' </summary>
''' <remarks></remarks>
Public Class ClsObjectSetProperty

    'Module Variable

    '特殊WeldeVio
    Private EX_objText As IT2EXCtextBox
    ''' <summary>
    ''' These typed fields only hold each private setter's CType result; every call overwrites the
    ''' field for its own control kind, so between calls each holds just the most recent target of
    ''' that kind.
    ''' </summary>
    Private EX_objCombo As IT2EXCcmbBox

    '■通常ライブラリコントロール
    '---通常テキスト
    Private objText As System.Windows.Forms.TextBox
    '---通常コンボボックス
    Private objcombo As System.Windows.Forms.ComboBox
    '---通常ラベル
    Private objLabel As System.Windows.Forms.Label
    '---通常チェックボックス
    Private objCheckbox As System.Windows.Forms.CheckBox
    '---ラジオボタン
    Private objRadiobtn As System.Windows.Forms.RadioButton
    '---ボタン
    Private objButton As System.Windows.Forms.Button

    'フォーム
    Private objForm As System.Windows.Forms.Form

    'グループボックス
    Private objGrpbox As System.Windows.Forms.GroupBox


    ''オブジェクト種別
    '■特殊ライブラリコントロール
    '---拡張テキスト
    Private EX_TEXT_KBN As String = "IT2EXCTEXTBOX"
    '---拡張コンボボックス
    Private EX_COMB_KBN As String = "IT2EXCCMBBOX"
    '---テキストボックス
    Private TEXT_KBN As String = "TEXTBOX"
    '---コンボボックス
    Private COMB_KBN As String = "COMBOBOX"
    '---フォーム
    Private FORM_KBN As String = String.Empty
    '---ラベル
    Private LABEL_KBN As String = "LABEL"
    '---ラジオボタン
    Private RADIO_BTN_KBN As String = "RADIOBUTTON"
    '---ボタン
    Private BUTTON_KBN As String = "BUTTON"
    '---チェックボックス
    Private CHECK_KBN As String = "CHECKBOX"
    '---グループボックス
    Private GRPBOX_KBN As String = "GROUPBOX"

    ''' <summary>
    ''' PRO_NAME, SETTING and OBJECTNAME carry one request from setproperty or setFormProperty into
    ''' the parameterless private setters. PRO_NAME is always stored upper-cased, which is why every
    ''' property Case label is in capitals, while SETTING keeps the caller's original case and
    ''' spacing.
    ''' </summary>
    Private PRO_NAME As String = String.Empty
    Private SETTING As String = String.Empty
    ''' <summary>
    ''' Typed as Object so one field can hold any control kind; each setter recasts it with CType,
    ''' which throws InvalidCastException if the stored object is not the expected type.
    ''' </summary>
    Private OBJECTNAME As Object

    ''文字入力モード
    ''---半角＆数字
    Dim intTEXT_MODE As Integer = 0

    '------------------------
    'Public Methods
    '------------------------

    ''' <summary>
    ''' 特殊プロパティ設定
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <param name="strSpPropertyName"></param>
    ''' <remarks>特殊プロパティを設定する　</remarks>
    Public Sub setSpecialProperty(ByRef obj As Object, _
                        ByVal strSpPropertyName As String)

        ' This Try only rethrows, so exceptions such as a NullReferenceException for a Nothing
        ' preset name, or one from obj.GetType inside setproperty when obj is Nothing, reach the
        ' caller. Conversion failures inside the private setters never arrive here, because those
        ' setters catch them and show a message themselves.
        Try

            ' Preset names are matched case-insensitively, and an unknown name matches no Case and
            ' leaves the control unchanged without any message. The Boolean results of the
            ' setproperty calls are discarded, so if one step fails the later steps still run.
            Select Case strSpPropertyName.ToUpper()
                ' TEXTMODE is passed as the integer 2 although the parameter is a String; with
                ' Option Strict Off it becomes "2", which the extended setters accept through
                ' IsNumeric and Integer.Parse. Each preset sets TEXTMODE first, so a caller that
                ' sets mode-dependent properties such as DECIMALPLACE afterwards sees the preset's
                ' mode.
                Case "DATE_TYPE"
                    setproperty(obj, "TEXTMODE", 2)
                    setproperty(obj, "HANKAKUONLY", "TRUE")
                    ' DATE_TYPE is the only preset that sets an IME mode. On a plain TextBox the
                    ' TEXTMODE, HANKAKUONLY and ALLOW steps fall into the empty Case Else of
                    ' setTEXTboxProperty, so only IMEMODE and MAXLENGTH change it.
                    setproperty(obj, "IMEMODE", "DISABLE")
                    setproperty(obj, "ALLOWNUMBER", "TRUE")
                    setproperty(obj, "ALLOWUPPER", "FALSE")
                    setproperty(obj, "ALLOWLOWER", "FALSE")
                    ' Passed as the string "8", which becomes MaxLength 8 through Integer.Parse on
                    ' both the extended and the plain text box.
                    setproperty(obj, "MAXLENGTH", "8")
                Case "HANKAKU_TYPE"
                    setproperty(obj, "TEXTMODE", 0)
                    setproperty(obj, "HANKAKUONLY", "TRUE")
                    setproperty(obj, "ALLOWNUMBER", "TRUE")
                    setproperty(obj, "ALLOWUPPER", "TRUE")
                    setproperty(obj, "ALLOWLOWER", "TRUE")
                ' Mode 1 is the value every TextMode-gated branch in the extended setters tests
                ' for. After this preset, DECIMALPLACE, FORMATTEXT, MAXVALUE, MINVALUE, VALUETEXT,
                ' FRACTIONMODE and FRACTIONTYPE take effect, and TEXT is stored through a Decimal
                ' conversion.
                Case "NUMERIC_TYPE"
                    setproperty(obj, "TEXTMODE", 1)
                    setproperty(obj, "HANKAKUONLY", "TRUE")
                    setproperty(obj, "ALLOWNUMBER", "TRUE")
                    setproperty(obj, "ALLOWUPPER", "FALSE")
                    setproperty(obj, "ALLOWLOWER", "FALSE")
                ' Same flags as NUMERIC_TYPE except TextMode stays 0, so digits are allowed but
                ' the mode-1-only branches such as DECIMALPLACE are skipped and TEXT is stored as
                ' trimmed text.
                Case "TEXT_NUM_TYPE"
                    setproperty(obj, "TEXTMODE", 0)
                    setproperty(obj, "HANKAKUONLY", "TRUE")
                    setproperty(obj, "ALLOWNUMBER", "TRUE")
                    setproperty(obj, "ALLOWUPPER", "FALSE")
                    setproperty(obj, "ALLOWLOWER", "FALSE")
                ' Only ZENKAKUONLY is set to TRUE; HANKAKUONLY is not reset, so a control that
                ' earlier received HANKAKU_TYPE or another half-width preset keeps HankakuOnly set
                ' as well.
                Case "ZENKAKU_TYPE"
                    setproperty(obj, "TEXTMODE", 0)
                    setproperty(obj, "ZENKAKUONLY", "TRUE")
            End Select
        Catch oExcept As System.Exception
            Throw oExcept
        End Try

    End Sub

    ''' <summary>
    ''' プロパティ設定
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <param name="strPropertyNM"></param>
    ''' <param name="strSet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function setproperty(ByRef obj As Object, _
                        ByVal strPropertyNM As String, _
                        ByVal strSet As String) As Boolean

        ' These three fields must be filled before the dispatch, because the private setters read
        ' them instead of taking parameters; the next call replaces them, so each call acts only
        ' on its own obj.
        OBJECTNAME = obj
        PRO_NAME = strPropertyNM.ToUpper()
        SETTING = strSet

        ' Dispatch compares the runtime type's simple name, upper-cased, with the KBN fields. For
        ' example, a System.Windows.Forms.TextBox gives "TextBox", then "TEXTBOX", and reaches
        ' setTEXTboxProperty. A class derived from one of these controls has its own name and
        ' lands in Case Else. If obj is Nothing, GetType throws a NullReferenceException that is
        ' not caught here.
        Select Case obj.GetType.Name.ToUpper

            ' IT2EXCtextBox upper-cases to "IT2EXCTEXTBOX", the value held in EX_TEXT_KBN;
            ' IT2EXCcmbBox likewise matches EX_COMB_KBN.
            Case EX_TEXT_KBN
                'テキスト
                Call setIT2EXCtextBoxProperty()

            Case EX_COMB_KBN
                'コンボ
                Call setIT2EXCCombBoxProperty()

            Case TEXT_KBN
                'テキスト
                Call setTEXTboxProperty()

            Case COMB_KBN
                'コンボ
                Call setComboBoxProperty()

            Case LABEL_KBN
                'ラベル
                Call setLabelProperty()

            Case RADIO_BTN_KBN
                'ラジオボタン
                Call setRadioBtnProperty()

            Case BUTTON_KBN
                'ボタン
                Call setButtonProperty()

            Case CHECK_KBN
                'チェックボックス
                Call setCheckboxProperty()

            Case GRPBOX_KBN
                'グループボックス
                Call setGroupBoxProperty()

            ' Forms also end here, because a form's type name matches no Case; form properties
            ' have to go through setFormProperty instead.
            Case Else
                MsgBox("制御オブジェクトが想定外です", MsgBoxStyle.Information, "ClsObjectSetProperty")
                Return False
        End Select

        ' Reached for every recognised control type whatever the private setter returned, so True
        ' means only that the type was handled. A failed cast or conversion inside the setter has
        ' already shown its own message but still ends here with True, as does an unrecognised
        ' property name.
        Return True

    End Function

    ''' <summary>
    ''' フォームプロパティ設定
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <param name="strPropertyNM"></param>
    ''' <param name="strSet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function setFormProperty(ByRef obj As Object, _
                        ByVal strPropertyNM As String, _
                        ByVal strSet As String) As Boolean

        ' Same shared-field setup as setproperty, but the target is cast straight to Form without
        ' a type-name check, so any Form subclass is accepted.
        OBJECTNAME = obj
        PRO_NAME = strPropertyNM.ToUpper()
        SETTING = strSet

        Try
            '●キャストし直し
            objForm = CType(OBJECTNAME, System.Windows.Forms.Form)

            '属性判断変数更新
            Select Case PRO_NAME
                ' Boolean properties use CBool on the raw string. "True" or "false" in any case,
                ' and numeric strings such as "0" or "1", convert; text such as "yes" throws
                ' InvalidCastException, which the Catch turns into a message and False.
                Case "CONTROLBOX"
                    objForm.ControlBox = CBool(SETTING)
                Case "HELPBUTTON"
                    objForm.HelpButton = CBool(SETTING)
                ' The accepted names are spelled MAXIMAIZEBOX and MINIMAIZEBOX; a caller passing
                ' MAXIMIZEBOX matches nothing, and the call returns True without changing the
                ' form.
                Case "MAXIMAIZEBOX"
                    objForm.MaximizeBox = CBool(SETTING)
                Case "MINIMAIZEBOX"
                    objForm.MinimizeBox = CBool(SETTING)
                Case "SHOWINTASKBAR"
                    objForm.ShowInTaskbar = CBool(SETTING)
                Case "ENABLED"
                    objForm.Enabled = CBool(SETTING)
                Case "TEXT"
                    ' The title is trimmed, so leading or trailing spaces in SETTING never reach
                    ' Form.Text.
                    objForm.Text = Trim(SETTING)
                ' Unknown property names are ignored and the method still returns True.
                Case Else
            End Select

            Return True

        Catch oExcept As System.Exception
            ' Any failure, including casting a non-Form object, is shown in an information box
            ' with the exception message and yields False instead of propagating.
            MsgBox("フォームのプロパティ設定エラー" & vbNewLine & oExcept.Message.ToString, MsgBoxStyle.Information, "ClsObjectSetProperty")
            Return False
        End Try

    End Function


    '-----------------------------------
    'Private Methods
    '-----------------------------------
    ''' <summary>
    ''' IT2EXCテキストボックスプロパティ設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setIT2EXCtextBoxProperty() As Boolean
        ' Every private setter follows the same shape: cast OBJECTNAME, switch on PRO_NAME,
        ' convert SETTING, and return True. Any exception from the cast or a conversion is shown
        ' in a message box and returns False, and property names with no Case are ignored but
        ' still return True.
        Try
            '●キャストし直し
            EX_objText = CType(OBJECTNAME, IT2EXCtextBox)

            '属性判断変数更新
            Select Case PRO_NAME
                Case "ALLOWLOWER"
                    ' CBool follows the same rules as in setFormProperty: "TRUE" or "FALSE" in any
                    ' case, or numeric strings, convert; anything else throws and is caught below.
                    EX_objText.AllowLower = CBool(SETTING)

                Case "ALLOWNUMBER"
                    EX_objText.AllowNumber = CBool(SETTING)

                Case "ALLOWUPPER"
                    EX_objText.AllowUpper = CBool(SETTING)

                Case "DECIMALPLACE"
                    ' DECIMALPLACE is applied only while TextMode is already 1, so TEXTMODE must
                    ' be set to 1 by an earlier call; in any other mode the value is silently
                    ' dropped. IsNumeric accepts "1.5" but Integer.Parse rejects it, so that input
                    ' ends in the Catch, while a non-numeric string such as "abc" sets 0.
                    If EX_objText.TextMode = 1 Then
                        If IsNumeric(SETTING) Then
                            EX_objText.DecimalPlace = Integer.Parse(SETTING)
                        Else
                            EX_objText.DecimalPlace = 0
                        End If
                    End If

                Case "FORMATTEXT"
                    If EX_objText.TextMode = 1 Then
                        ' Like DECIMALPLACE, this is ignored unless TextMode is 1; the trimmed
                        ' string is stored as given.
                        EX_objText.FormatText = Trim(SETTING)
                    End If

                Case "HANKAKUONLY"
                    EX_objText.HankakuOnly = CBool(SETTING)

                Case "HIGHLIGHTTEXT"
                    EX_objText.HighlightText = CBool(SETTING)

                Case "MAXVALUE"
                    ' Bounds are converted with CDec only after IsNumeric passes, so "12.5" is
                    ' stored as 12.5 and a non-numeric setting becomes 0 instead of failing;
                    ' outside mode 1 nothing is stored.
                    If EX_objText.TextMode = 1 Then
                        If IsNumeric(SETTING) Then
                            EX_objText.MaxValue = CDec(SETTING)
                        Else
                            EX_objText.MaxValue = 0
                        End If
                    End If

                Case "MINVALUE"
                    If EX_objText.TextMode = 1 Then
                        If IsNumeric(SETTING) Then
                            EX_objText.MinValue = CDec(SETTING)
                        Else
                            EX_objText.MinValue = 0
                        End If
                    End If

                Case "MUSTBE"
                    EX_objText.MustBe = CBool(SETTING)

                Case "TEXTMODE"
                    ' TEXTMODE itself is not gated, since it is the value the gated branches test.
                    ' A non-numeric setting resets it to 0, which makes later requests for the
                    ' mode-1-only properties do nothing.
                    If IsNumeric(SETTING) Then
                        EX_objText.TextMode = Integer.Parse(SETTING)
                    Else
                        EX_objText.TextMode = 0
                    End If

                Case "VALUETEXT"
                    If EX_objText.TextMode = 1 Then
                        If IsNumeric(SETTING) Then
                            EX_objText.ValueText = CDec(SETTING)
                        Else
                            EX_objText.ValueText = 0
                        End If
                    End If

                Case "ZENKAKUONLY"
                    EX_objText.ZenkakuOnly = CBool(SETTING)


                    '----------↓拡張共通プロパティ----------
                Case "ENABLED"
                    EX_objText.Enabled = CBool(SETTING)

                Case "TEXT"
                    ' In mode 1 the text goes through Decimal: "012.50" is converted to the
                    ' Decimal 12.50 and, with Option Strict Off, written back as that number's
                    ' text, dropping the leading zero. A non-numeric setting writes 0, and in
                    ' other modes the trimmed string is stored unchanged.
                    If EX_objText.TextMode = 1 Then
                        If IsNumeric(SETTING) Then
                            EX_objText.Text = CDec(SETTING)
                        Else
                            EX_objText.Text = 0
                        End If
                    Else
                        EX_objText.Text = Trim(SETTING)
                    End If
                Case "MAXLENGTH"
                    ' A non-numeric MAXLENGTH is ignored and the old limit is kept; a numeric
                    ' value that is not an integer, such as "8.0", throws in Integer.Parse and
                    ' ends in the Catch.
                    If IsNumeric(SETTING) Then
                        EX_objText.MaxLength = Integer.Parse(SETTING)
                    End If

                Case "READONLY"
                    ' Read-only also takes the box out of the tab order: "TRUE" sets TabStop False
                    ' and "FALSE" sets it back to True, so Tab focus follows editability. The
                    ' plain TextBox branch does not touch TabStop.
                    EX_objText.ReadOnly = CBool(SETTING)
                    EX_objText.TabStop = Not (CBool(SETTING))

                Case "VISIBLE"
                    EX_objText.Visible = CBool(SETTING)

                    '----------↓独自プロパティ----------
                Case "OBJECTJPNAME"
                    EX_objText.ObjectJpName = Trim(SETTING)
                Case "IMEMODE"

                    ' The setting is trimmed and upper-cased, so " hiragana " selects
                    ' ImeMode.Hiragana; any unrecognised value falls back to NoControl instead of
                    ' failing.
                    Select Case Trim(SETTING).ToUpper
                        Case "NOCONTROL"
                            EX_objText.ImeMode = ImeMode.NoControl
                        Case "ON"
                            EX_objText.ImeMode = ImeMode.On
                        Case "OFF"
                            EX_objText.ImeMode = ImeMode.Off
                        Case "DISABLE"
                            EX_objText.ImeMode = ImeMode.Disable
                        Case "HIRAGANA"
                            EX_objText.ImeMode = ImeMode.Hiragana
                        Case "KATAKANA"
                            EX_objText.ImeMode = ImeMode.Katakana
                        Case "KATAKANAHALF"
                            EX_objText.ImeMode = ImeMode.KatakanaHalf
                        Case "ALPHAFULL"
                            EX_objText.ImeMode = ImeMode.AlphaFull
                        Case "ALPHA"
                            EX_objText.ImeMode = ImeMode.Alpha
                        Case Else
                            EX_objText.ImeMode = ImeMode.NoControl
                    End Select

                Case "TEXTALIGN"

                    ' Only CENTER, RIGHT and LEFT are recognised after trimming; anything else,
                    ' such as a label-style value like "MIDDLECENTER", leaves the box
                    ' left-aligned.
                    Select Case Trim(SETTING).ToUpper()
                        Case "CENTER"
                            EX_objText.TextAlign = HorizontalAlignment.Center
                        Case "RIGHT"
                            EX_objText.TextAlign = HorizontalAlignment.Right
                        Case "LEFT"
                            EX_objText.TextAlign = HorizontalAlignment.Left
                        Case Else
                            EX_objText.TextAlign = HorizontalAlignment.Left
                    End Select

                Case "FRACTIONMODE"
                    ' FRACTIONMODE and FRACTIONTYPE, like the other mode-1-only settings, are
                    ' dropped while TextMode is not 1.
                    If EX_objText.TextMode = 1 Then
                        EX_objText.FractionMode = CBool(SETTING)
                    End If

                Case "FRACTIONTYPE"
                    If EX_objText.TextMode = 1 Then
                        If IsNumeric(SETTING) Then
                            EX_objText.FractionType = Integer.Parse(SETTING)
                        Else
                            ' Unlike the other numeric fallbacks, which use 0, a non-numeric
                            ' FRACTIONTYPE defaults to 1.
                            EX_objText.FractionType = 1
                        End If
                    End If
                    '----------↑独自プロパティ----------
                Case "BACKCOLOR"                'マニュアルで追加自動ではされない、コード上最後に記載する
                    ' The trimmed string goes to the control's own BackColorSet member rather than
                    ' to BackColor, so IT2EXCtextBox decides how the name is interpreted.
                    EX_objText.BackColorSet = Trim(SETTING)

                ' Any other name, such as CHECKED, returns True with no change.
                Case Else
            End Select

            Return True

        Catch oExcept As System.Exception
            MsgBox("拡張テキストボックスのプロパティ設定エラー" & vbNewLine & oExcept.Message.ToString, MsgBoxStyle.Information, "ClsObjectSetProperty")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' IT2EXCコンボボックスプロパティ設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setIT2EXCCombBoxProperty() As Boolean
        ' Same flow as the extended text box setter, with extra combo-only properties and some
        ' conversions that lack the IsNumeric guard, as noted below.
        Try
            '●キャストし直し
            EX_objCombo = CType(OBJECTNAME, IT2EXCcmbBox)

            '属性判断変数更新
            Select Case PRO_NAME
                Case "ALLOWLOWER"
                    EX_objCombo.AllowLower = CBool(SETTING)

                Case "ALLOWNUMBER"
                    EX_objCombo.AllowNumber = CBool(SETTING)

                Case "ALLOWUPPER"
                    EX_objCombo.AllowUpper = CBool(SETTING)

                Case "DECIMALPLACE"
                    If EX_objCombo.TextMode = 1 Then
                        If IsNumeric(SETTING) Then
                            EX_objCombo.DecimalPlace = Integer.Parse(SETTING)
                        Else
                            EX_objCombo.DecimalPlace = 0
                        End If
                    End If
                Case "FORMATTEXT"
                    If EX_objCombo.TextMode = 1 Then
                        EX_objCombo.FormatText = Trim(SETTING)
                    End If
                Case "HANKAKUONLY"
                    EX_objCombo.HankakuOnly = CBool(SETTING)

                Case "ZENKAKUONLY"
                    EX_objCombo.ZenkakuOnly = CBool(SETTING)

                Case "HIGHLIGHTTEXT"
                    EX_objCombo.HighlightText = CBool(SETTING)

                Case "MAXVALUE"
                    ' Unlike the text box, MAXVALUE, MINVALUE and VALUETEXT here call CDec without
                    ' an IsNumeric check, so a non-numeric setting throws and ends in the Catch
                    ' with a message instead of storing 0.
                    If EX_objCombo.TextMode = 1 Then
                        EX_objCombo.MaxValue = CDec(SETTING)
                    End If

                Case "MINVALUE"
                    If EX_objCombo.TextMode = 1 Then
                        EX_objCombo.MinValue = CDec(SETTING)
                    End If

                Case "MUSTBE"
                    EX_objCombo.MustBe = CBool(SETTING)

                Case "TEXTMODE"
                    If IsNumeric(SETTING) Then
                        EX_objCombo.TextMode = Integer.Parse(SETTING)
                    Else
                        EX_objCombo.TextMode = 0
                    End If

                Case "VALUETEXT"
                    If EX_objCombo.TextMode = 1 Then
                        EX_objCombo.ValueText = CDec(SETTING)
                    End If


                    '----------↓共通プロパティ----------
                Case "ENABLED"
                    EX_objCombo.Enabled = CBool(SETTING)

                Case "TEXT"
                    ' Same mode-1 rule as the extended text box: numeric text is rewritten through
                    ' Decimal, other text becomes 0, and in other modes the trimmed string is
                    ' stored.
                    If EX_objCombo.TextMode = 1 Then
                        If IsNumeric(SETTING) Then
                            EX_objCombo.Text = CDec(SETTING)
                        Else
                            EX_objCombo.Text = 0
                        End If
                    Else
                        EX_objCombo.Text = Trim(SETTING)
                    End If

                Case "MAXLENGTH"
                    ' Integer.Parse runs with no IsNumeric check, so unlike the extended text box,
                    ' a non-numeric MAXLENGTH throws and is reported instead of being ignored.
                    EX_objCombo.MaxLength = Integer.Parse(SETTING)

                ' There is no READONLY case for this control, so READONLY requests fall to Case
                ' Else, change nothing and return True.
                Case "VISIBLE"
                    EX_objCombo.Visible = CBool(SETTING)

                    '----------↓独自プロパティ設定----------
                Case "OBJECTJPNAME"
                    EX_objCombo.ObjectJpName = Trim(SETTING)

                Case "IMEMODE"

                    Select Case Trim(SETTING).ToUpper
                        Case "NOCONTROL"
                            EX_objCombo.ImeMode = ImeMode.NoControl
                        Case "ON"
                            EX_objCombo.ImeMode = ImeMode.On
                        Case "OFF"
                            EX_objCombo.ImeMode = ImeMode.Off
                        Case "DISABLE"
                            EX_objCombo.ImeMode = ImeMode.Disable
                        Case "HIRAGANA"
                            EX_objCombo.ImeMode = ImeMode.Hiragana
                        Case "KATAKANA"
                            EX_objCombo.ImeMode = ImeMode.Katakana
                        Case "KATAKANAHALF"
                            EX_objCombo.ImeMode = ImeMode.KatakanaHalf
                        Case "ALPHAFULL"
                            EX_objCombo.ImeMode = ImeMode.AlphaFull
                        Case "ALPHA"
                            EX_objCombo.ImeMode = ImeMode.Alpha
                        Case Else
                            EX_objCombo.ImeMode = ImeMode.NoControl
                    End Select

                ' A non-numeric SPLITMODE stores 0, while a non-integer numeric string such as
                ' "1.5" throws in Integer.Parse.
                Case "SPLITMODE"
                    If IsNumeric(SETTING) Then
                        EX_objCombo.SplitMode = Integer.Parse(SETTING)
                    Else
                        EX_objCombo.SplitMode = 0
                    End If

                Case "SPLITCHR"
                    ' SPLITCHR is trimmed before storing, so surrounding spaces in the setting
                    ' never reach SplitChr.
                    EX_objCombo.SplitChr = Trim(SETTING)

                    '----------↓コンボボックス専用プロパティ----------
                Case "DROPDOWNSTYLE"
                    ' The setting is upper-cased but not trimmed here, so " DropDownList" with a
                    ' leading space falls to Case Else and gives DropDown.
                    Select Case SETTING.ToUpper()
                        Case "SIMPLE"
                            EX_objCombo.DropDownStyle = ComboBoxStyle.Simple
                        Case "DROPDOWN"
                            EX_objCombo.DropDownStyle = ComboBoxStyle.DropDown
                        Case "DROPDOWNLIST"
                            EX_objCombo.DropDownStyle = ComboBoxStyle.DropDownList
                        Case Else
                            EX_objCombo.DropDownStyle = ComboBoxStyle.DropDown
                    End Select

                Case "DROPDOWNWIDTH"
                    If IsNumeric(SETTING) Then
                        ' A non-numeric width is ignored and the current DropDownWidth is kept.
                        EX_objCombo.DropDownWidth = Integer.Parse(SETTING)
                    End If

                Case "MAXDROPDOWNITEMS"
                    ' MAXDROPDOWNITEMS and PRESSSEARCHMODE are parsed without a numeric check, so
                    ' bad input ends in the Catch.
                    EX_objCombo.MaxDropDownItems = Integer.Parse(SETTING)

                Case "PRESSSEARCHMODE"
                    EX_objCombo.PressSearchMode = Integer.Parse(SETTING)

                Case "SORTED"
                    EX_objCombo.Sorted = CBool(SETTING)

                Case "FRACTIONMODE"
                    If EX_objCombo.TextMode = 1 Then
                        ' The FRACTIONMODE setting is written to the combo's Fraction_Mode member,
                        ' not FractionMode, and only while TextMode is 1.
                        EX_objCombo.Fraction_Mode = CBool(SETTING)
                    End If

                Case "FRACTIONTYPE"
                    If EX_objCombo.TextMode = 1 Then
                        If IsNumeric(SETTING) Then
                            EX_objCombo.FractionType = Integer.Parse(SETTING)
                        Else
                            EX_objCombo.FractionType = 1
                        End If
                    End If

                Case "BACKCOLOR"                'マニュアルで追加自動ではされない
                    ' As with the extended text box, the trimmed name goes to BackColorSet.
                    EX_objCombo.BackColorSet = Trim(SETTING)

                Case Else
            End Select

            Return True

        Catch oExcept As System.Exception
            MsgBox("拡張コンボボックスのプロパティ設定エラー" & vbNewLine & oExcept.Message.ToString, MsgBoxStyle.Information, "ClsObjectSetProperty")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' テキストボックスプロパティ設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setTEXTboxProperty() As Boolean

        ' A plain TextBox acts only on ENABLED, TEXT, TEXTALIGN, MAXLENGTH, READONLY, VISIBLE,
        ' IMEMODE and BACKCOLOR. TEXTMODE, HANKAKUONLY, the ALLOW names and the other extended
        ' names fall into Case Else and return True, so setSpecialProperty presets only partly
        ' apply here.
        Try
            '●キャストし直し
            objText = CType(OBJECTNAME, System.Windows.Forms.TextBox)

            '属性判断変数更新
            Select Case PRO_NAME
                Case "ENABLED"
                    objText.Enabled = CBool(SETTING)
                Case "TEXT"
                    ' Text is always stored trimmed; this branch has no numeric mode.
                    objText.Text = Trim(SETTING)
                Case "TEXTALIGN"
                    Select Case Trim(SETTING).ToUpper
                        Case "CENTER"
                            objText.TextAlign = HorizontalAlignment.Center
                        Case "RIGHT"
                            objText.TextAlign = HorizontalAlignment.Right
                        Case "LEFT"
                            objText.TextAlign = HorizontalAlignment.Left
                        Case Else
                            objText.TextAlign = HorizontalAlignment.Left
                    End Select
                Case "MAXLENGTH"
                    ' Integer.Parse has no IsNumeric guard here, so "abc" or "8.5" throws and is
                    ' reported by the Catch.
                    objText.MaxLength = Integer.Parse(SETTING)
                Case "READONLY"
                    ' Unlike the extended text box, READONLY here leaves TabStop unchanged.
                    objText.ReadOnly = CBool(SETTING)
                Case "VISIBLE"
                    objText.Visible = CBool(SETTING)
                Case "IMEMODE"
                    ' Not trimmed here, unlike the extended setters, so " ON" with a leading space
                    ' falls to Case Else and gives NoControl.
                    Select Case SETTING.ToUpper()
                        Case "NOCONTROL"
                            objText.ImeMode = ImeMode.NoControl
                        Case "ON"
                            objText.ImeMode = ImeMode.On
                        Case "OFF"
                            objText.ImeMode = ImeMode.Off
                        Case "DISABLE"
                            objText.ImeMode = ImeMode.Disable
                        Case "HIRAGANA"
                            objText.ImeMode = ImeMode.Hiragana
                        Case "KATAKANA"
                            objText.ImeMode = ImeMode.Katakana
                        Case "KATAKANAHALF"
                            objText.ImeMode = ImeMode.KatakanaHalf
                        Case "ALPHAFULL"
                            objText.ImeMode = ImeMode.AlphaFull
                        Case "ALPHA"
                            objText.ImeMode = ImeMode.Alpha
                        Case Else
                            objText.ImeMode = ImeMode.NoControl
                    End Select
                Case "BACKCOLOR"                '標準オブジェクトの場合再定義可能な方なので問題なし
                    ' The trimmed name is looked up with Color.FromName, so a known color name
                    ' such as "Red" is applied directly to BackColor.
                    objText.BackColor = System.Drawing.Color.FromName(Trim(SETTING))

                Case Else
            End Select

            Return True

        Catch oExcept As System.Exception
            MsgBox("テキストボックスのプロパティ設定エラー" & vbNewLine & oExcept.Message.ToString, MsgBoxStyle.Information, "ClsObjectSetProperty")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' コンボボックスプロパティ設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setComboBoxProperty() As Boolean
        ' A plain ComboBox acts only on ENABLED, TEXT, MAXLENGTH, VISIBLE, SORTED, DROPDOWNSTYLE,
        ' DROPDOWNWIDTH, MAXDROPDOWNITEMS, IMEMODE and BACKCOLOR; there is no TEXTALIGN or
        ' READONLY case.
        Try
            '●キャストし直し
            objcombo = CType(OBJECTNAME, System.Windows.Forms.ComboBox)

            '属性判断変数更新
            Select Case PRO_NAME
                Case "ENABLED"
                    objcombo.Enabled = CBool(SETTING)
                Case "TEXT"
                    objcombo.Text = Trim(SETTING)
                    'コンボボックス
                Case "MAXLENGTH"
                    objcombo.MaxLength = Integer.Parse(SETTING)
                Case "VISIBLE"
                    objcombo.Visible = CBool(SETTING)
                    '----------↓コンボボックス　共通処理---------- 
                Case "SORTED"
                    objcombo.Sorted = CBool(SETTING)
                    'コンボボックス専用
                Case "DROPDOWNSTYLE"
                    ' Upper-cased but not trimmed; an unknown style falls back to DropDown.
                    Select Case SETTING.ToUpper()
                        Case "SIMPLE"
                            objcombo.DropDownStyle = ComboBoxStyle.Simple
                        Case "DROPDOWN"
                            objcombo.DropDownStyle = ComboBoxStyle.DropDown
                        Case "DROPDOWNLIST"
                            objcombo.DropDownStyle = ComboBoxStyle.DropDownList
                        Case Else
                            objcombo.DropDownStyle = ComboBoxStyle.DropDown
                    End Select
                Case "DROPDOWNWIDTH"
                    If IsNumeric(SETTING) Then
                        objcombo.DropDownWidth = Integer.Parse(SETTING)
                    End If
                Case "MAXDROPDOWNITEMS"
                    ' No numeric guard here, so non-integer input throws and the Catch reports it.
                    objcombo.MaxDropDownItems = Integer.Parse(SETTING)

                    '----------↓コンボボックス　共通処理---------- 
                Case "IMEMODE"
                    ' As in the plain TextBox branch, the IME setting is upper-cased without
                    ' trimming, and unknown values give NoControl.
                    Select Case SETTING.ToUpper()
                        Case "NOCONTROL"
                            objcombo.ImeMode = ImeMode.NoControl
                        Case "ON"
                            objcombo.ImeMode = ImeMode.On
                        Case "OFF"
                            objcombo.ImeMode = ImeMode.Off
                        Case "DISABLE"
                            objcombo.ImeMode = ImeMode.Disable
                        Case "HIRAGANA"
                            objcombo.ImeMode = ImeMode.Hiragana
                        Case "KATAKANA"
                            objcombo.ImeMode = ImeMode.Katakana
                        Case "KATAKANAHALF"
                            objcombo.ImeMode = ImeMode.KatakanaHalf
                        Case "ALPHAFULL"
                            objcombo.ImeMode = ImeMode.AlphaFull
                        Case "ALPHA"
                            objcombo.ImeMode = ImeMode.Alpha
                        Case Else
                            objcombo.ImeMode = ImeMode.NoControl
                    End Select
                Case "BACKCOLOR"                '標準オブジェクトの場合再定義可能な方なので問題なし
                    ' Same Color.FromName lookup of the trimmed name as in the plain TextBox
                    ' branch.
                    objcombo.BackColor = Color.FromName(Trim(SETTING))
                Case Else
            End Select

            Return True
        Catch oExcept As System.Exception

            MsgBox("コンボボックスのプロパティ設定エラー" & vbNewLine & oExcept.Message.ToString, MsgBoxStyle.Information, "ClsObjectSetProperty")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ラベルプロパティ設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setLabelProperty() As Boolean
        ' Labels act only on ENABLED, TEXT, TEXTALIGN and VISIBLE; other names are ignored and
        ' return True.
        Try
            '●キャストし直し
            objLabel = CType(OBJECTNAME, System.Windows.Forms.Label)

            '属性判断変数更新
            Select Case PRO_NAME
                Case "ENABLED"
                    objLabel.Enabled = CBool(SETTING)
                Case "TEXT"
                    objLabel.Text = Trim(SETTING)
                Case "TEXTALIGN"
                    ' Label alignment uses the nine ContentAlignment names rather than the three
                    ' HorizontalAlignment names used by text boxes. The setting is upper-cased but
                    ' not trimmed, and an unknown value such as "CENTER" gives TopLeft.
                    Select Case SETTING.ToUpper()
                        Case "TOPLEFT"
                            objLabel.TextAlign = ContentAlignment.TopLeft
                        Case "TOPRIGHT"
                            objLabel.TextAlign = ContentAlignment.TopRight
                        Case "TOPCENTER"
                            objLabel.TextAlign = ContentAlignment.TopCenter

                        Case "MIDDLELEFT"
                            objLabel.TextAlign = ContentAlignment.MiddleLeft
                        Case "MIDDLERIGHT"
                            objLabel.TextAlign = ContentAlignment.MiddleRight
                        Case "MIDDLECENTER"
                            objLabel.TextAlign = ContentAlignment.MiddleCenter

                        Case "BOTTOMLEFT"
                            objLabel.TextAlign = ContentAlignment.BottomLeft
                        Case "BOTTOMRIGHT"
                            objLabel.TextAlign = ContentAlignment.BottomRight
                        Case "BOTTOMCENTER"
                            objLabel.TextAlign = ContentAlignment.BottomCenter
                        Case Else
                            objLabel.TextAlign = ContentAlignment.TopLeft
                    End Select
                Case "VISIBLE"
                    objLabel.Visible = CBool(SETTING)
                Case Else
            End Select

            Return True

        Catch oExcept As System.Exception
            MsgBox("ラベルのプロパティ設定エラー" & vbNewLine & oExcept.Message.ToString, MsgBoxStyle.Information, "ClsObjectSetProperty")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' チェックボックスプロパティ設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setCheckboxProperty() As Boolean
        ' Check boxes add CHECKED and CHECKALIGN to the label names; both alignments accept the
        ' same nine ContentAlignment names.
        Try
            '●キャストし直し
            objCheckbox = CType(OBJECTNAME, System.Windows.Forms.CheckBox)

            '属性判断変数更新
            Select Case PRO_NAME
                Case "ENABLED"
                    objCheckbox.Enabled = CBool(SETTING)
                Case "TEXT"
                    objCheckbox.Text = Trim(SETTING)
                Case "TEXTALIGN"
                    Select Case SETTING.ToUpper()
                        Case "TOPLEFT"
                            objCheckbox.TextAlign = ContentAlignment.TopLeft
                        Case "TOPRIGHT"
                            objCheckbox.TextAlign = ContentAlignment.TopRight
                        Case "TOPCENTER"
                            objCheckbox.TextAlign = ContentAlignment.TopCenter

                        Case "MIDDLELEFT"
                            objCheckbox.TextAlign = ContentAlignment.MiddleLeft
                        Case "MIDDLERIGHT"
                            objCheckbox.TextAlign = ContentAlignment.MiddleRight
                        Case "MIDDLECENTER"
                            objCheckbox.TextAlign = ContentAlignment.MiddleCenter

                        Case "BOTTOMLEFT"
                            objCheckbox.TextAlign = ContentAlignment.BottomLeft
                        Case "BOTTOMRIGHT"
                            objCheckbox.TextAlign = ContentAlignment.BottomRight
                        Case "BOTTOMCENTER"
                            objCheckbox.TextAlign = ContentAlignment.BottomCenter
                        Case Else
                            objCheckbox.TextAlign = ContentAlignment.TopLeft
                    End Select
                Case "VISIBLE"
                    objCheckbox.Visible = CBool(SETTING)
                Case "CHECKED"
                    ' CHECKED uses CBool, so "1" checks the box and "0" clears it, just as "TRUE"
                    ' and "FALSE" do.
                    objCheckbox.Checked = CBool(SETTING)
                Case "CHECKALIGN"
                    Select Case SETTING.ToUpper()
                        Case "TOPLEFT"
                            objCheckbox.CheckAlign = ContentAlignment.TopLeft
                        Case "TOPRIGHT"
                            objCheckbox.CheckAlign = ContentAlignment.TopRight
                        Case "TOPCENTER"
                            objCheckbox.CheckAlign = ContentAlignment.TopCenter

                        Case "MIDDLELEFT"
                            objCheckbox.CheckAlign = ContentAlignment.MiddleLeft
                        Case "MIDDLERIGHT"
                            objCheckbox.CheckAlign = ContentAlignment.MiddleRight
                        Case "MIDDLECENTER"
                            objCheckbox.CheckAlign = ContentAlignment.MiddleCenter

                        Case "BOTTOMLEFT"
                            objCheckbox.CheckAlign = ContentAlignment.BottomLeft
                        Case "BOTTOMRIGHT"
                            objCheckbox.CheckAlign = ContentAlignment.BottomRight
                        Case "BOTTOMCENTER"
                            objCheckbox.CheckAlign = ContentAlignment.BottomCenter
                        Case Else
                            ' An unrecognised check alignment defaults to MiddleLeft, whereas an
                            ' unrecognised text alignment above defaults to TopLeft.
                            objCheckbox.CheckAlign = ContentAlignment.MiddleLeft
                    End Select
                Case Else
            End Select

            Return True

        Catch oExcept As System.Exception
            MsgBox("チェックボックスのプロパティ設定エラー" & vbNewLine & oExcept.Message.ToString, MsgBoxStyle.Information, "ClsObjectSetProperty")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' ラジオボタンプロパティ設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setRadioBtnProperty() As Boolean
        ' Radio buttons accept the same names and fallbacks as check boxes: ENABLED, TEXT,
        ' TEXTALIGN, VISIBLE, CHECKED and CHECKALIGN.
        Try
            '●キャストし直し
            objRadiobtn = CType(OBJECTNAME, System.Windows.Forms.RadioButton)

            '属性判断変数更新
            Select Case PRO_NAME
                Case "ENABLED"
                    objRadiobtn.Enabled = CBool(SETTING)
                Case "TEXT"
                    objRadiobtn.Text = Trim(SETTING)
                Case "TEXTALIGN"
                    Select Case SETTING.ToUpper()
                        Case "TOPLEFT"
                            objRadiobtn.TextAlign = ContentAlignment.TopLeft
                        Case "TOPRIGHT"
                            objRadiobtn.TextAlign = ContentAlignment.TopRight
                        Case "TOPCENTER"
                            objRadiobtn.TextAlign = ContentAlignment.TopCenter

                        Case "MIDDLELEFT"
                            objRadiobtn.TextAlign = ContentAlignment.MiddleLeft
                        Case "MIDDLERIGHT"
                            objRadiobtn.TextAlign = ContentAlignment.MiddleRight
                        Case "MIDDLECENTER"
                            objRadiobtn.TextAlign = ContentAlignment.MiddleCenter

                        Case "BOTTOMLEFT"
                            objRadiobtn.TextAlign = ContentAlignment.BottomLeft
                        Case "BOTTOMRIGHT"
                            objRadiobtn.TextAlign = ContentAlignment.BottomRight
                        Case "BOTTOMCENTER"
                            objRadiobtn.TextAlign = ContentAlignment.BottomCenter
                        Case Else
                            objRadiobtn.TextAlign = ContentAlignment.TopLeft
                    End Select
                Case "VISIBLE"
                    objRadiobtn.Visible = CBool(SETTING)
                Case "CHECKED"
                    ' With the default AutoCheck, checking one radio button clears the others in
                    ' the same container, so "TRUE" here can change sibling buttons, while "FALSE"
                    ' only clears this one.
                    objRadiobtn.Checked = CBool(SETTING)
                Case "CHECKALIGN"
                    Select Case SETTING.ToUpper()
                        Case "TOPLEFT"
                            objRadiobtn.CheckAlign = ContentAlignment.TopLeft
                        Case "TOPRIGHT"
                            objRadiobtn.CheckAlign = ContentAlignment.TopRight
                        Case "TOPCENTER"
                            objRadiobtn.CheckAlign = ContentAlignment.TopCenter

                        Case "MIDDLELEFT"
                            objRadiobtn.CheckAlign = ContentAlignment.MiddleLeft
                        Case "MIDDLERIGHT"
                            objRadiobtn.CheckAlign = ContentAlignment.MiddleRight
                        Case "MIDDLECENTER"
                            objRadiobtn.CheckAlign = ContentAlignment.MiddleCenter

                        Case "BOTTOMLEFT"
                            objRadiobtn.CheckAlign = ContentAlignment.BottomLeft
                        Case "BOTTOMRIGHT"
                            objRadiobtn.CheckAlign = ContentAlignment.BottomRight
                        Case "BOTTOMCENTER"
                            objRadiobtn.CheckAlign = ContentAlignment.BottomCenter
                        Case Else
                            ' Fallback is MiddleLeft, matching the check box branch.
                            objRadiobtn.CheckAlign = ContentAlignment.MiddleLeft
                    End Select
                Case Else
            End Select
            Return True

        Catch oExcept As System.Exception
            MsgBox("ラジオボタンのプロパティ設定エラー" & vbNewLine & oExcept.Message.ToString, MsgBoxStyle.Information, "ClsObjectSetProperty")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' グループボックスプロパティ設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setGroupBoxProperty() As Boolean
        ' Group boxes act only on ENABLED, TEXT and VISIBLE; as with any Windows Forms container,
        ' disabling or hiding the box also affects the controls inside it.
        Try
            '●キャストし直し
            objGrpbox = CType(OBJECTNAME, System.Windows.Forms.GroupBox)

            '属性判断変数更新
            Select Case PRO_NAME
                Case "ENABLED"
                    objGrpbox.Enabled = CBool(SETTING)
                Case "TEXT"
                    objGrpbox.Text = Trim(SETTING)
                Case "VISIBLE"
                    objGrpbox.Visible = CBool(SETTING)
                Case Else
            End Select

            Return True

        Catch oExcept As System.Exception
            MsgBox("グループボックスのプロパティ設定エラー" & vbNewLine & oExcept.Message.ToString, MsgBoxStyle.Information, "ClsObjectSetProperty")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ボタンプロパティ設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setButtonProperty() As Boolean
        ' Buttons act only on ENABLED, TEXT, VISIBLE and TEXTALIGN.
        Try
            '●キャストし直し
            objButton = CType(OBJECTNAME, System.Windows.Forms.Button)

            '属性判断変数更新
            Select Case PRO_NAME
                Case "ENABLED"
                    objButton.Enabled = CBool(SETTING)
                Case "TEXT"
                    objButton.Text = Trim(SETTING)
                Case "VISIBLE"
                    objButton.Visible = CBool(SETTING)
                Case "TEXTALIGN"
                    Select Case SETTING.ToUpper()
                        Case "TOPLEFT"
                            objButton.TextAlign = ContentAlignment.TopLeft
                        Case "TOPRIGHT"
                            objButton.TextAlign = ContentAlignment.TopRight
                        Case "TOPCENTER"
                            objButton.TextAlign = ContentAlignment.TopCenter
                        Case "MIDDLELEFT"
                            objButton.TextAlign = ContentAlignment.MiddleLeft
                        Case "MIDDLERIGHT"
                            objButton.TextAlign = ContentAlignment.MiddleRight
                        Case "MIDDLECENTER"
                            objButton.TextAlign = ContentAlignment.MiddleCenter
                        Case "BOTTOMLEFT"
                            objButton.TextAlign = ContentAlignment.BottomLeft
                        Case "BOTTOMRIGHT"
                            objButton.TextAlign = ContentAlignment.BottomRight
                        Case "BOTTOMCENTER"
                            objButton.TextAlign = ContentAlignment.BottomCenter
                        Case Else
                            ' Unlike the other ContentAlignment fallbacks, an unrecognised button
                            ' alignment gives MiddleCenter.
                            objButton.TextAlign = ContentAlignment.MiddleCenter
                    End Select
                Case Else
            End Select

            Return True

        Catch oExcept As System.Exception
            MsgBox("ボタンのプロパティ設定エラー" & vbNewLine & oExcept.Message.ToString, MsgBoxStyle.Information, "ClsObjectSetProperty")
            Return False
        End Try

    End Function

End Class
