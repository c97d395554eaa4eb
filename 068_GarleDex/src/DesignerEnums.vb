' デザイナが WeldeVio の Integer プロパティ（TextMode / FractionType / SplitMode / PressSearchMode）に
' 代入する区分名。値は WeldeVio の区分：TextMode 0:テキスト 1:数値 2:日付、FractionType 兄弟コピーが書く値（四捨五入 1）、
' SplitMode 0:分割なし 1:分割、PressSearchMode 0:なし 1:コード検索

'日付マスク（frmBaseDetailsMR）
Public Enum MaskMode
    ''' <summary>
    ''' Uses the same numbers as the header's TextMode codes: 0 text, 1 numeric, 2 date.
    ''' </summary>
    TextType = 0
    NumericType = 1
    DateType = 2
End Enum

Namespace CCLR004_02.CCEnums
    Public Enum TextMode
        Normal = 0
        Numeric = 1
    End Enum
    Public Enum FractionMode
        round = 1
    End Enum
    Public Enum SplitMode
        None = 0
    End Enum
    Public Enum PressSearchMode
        ReturnTextData = 0
    End Enum
End Namespace

Namespace WPCtl
    Public Enum TextMode
        Normal = 0
        ''' <summary>
        ''' MultiLine shares the value 0 with Normal, so either name assigns the same Integer.
        ''' </summary>
        MultiLine = 0
    End Enum
    Public Enum SplitModeConstants
        Invisible = 0
    End Enum
    Public Enum PressSearchModeConstants
        Invisible = 0
    End Enum
End Namespace

Namespace UCTextBox
    Public Enum MODE
        SpaceMode = 0
        ByteDecimal = 1
    End Enum
    Public Enum FRACTIONTYPES
        ''' <summary>
        ''' The brackets let the VB keyword Default serve as a member name; 1 is the rounding code.
        ''' </summary>
        [DEFAULT] = 1
    End Enum
    Public Enum SEARCHMODE
        Disabled = 0
    End Enum
End Namespace

Namespace MasterDB.ExText
    Public Enum TextMode
        Normal = 0
        Currency = 1
    End Enum
    Public Enum SplitMode
        SplitNone = 0
    End Enum
    Public Enum SearchMode
        Key_None = 0
    End Enum
End Namespace

Namespace CommonConst
    Public Enum TextKBN
        ANY = 0
        ONLY_NUMERIC = 1
    End Enum
End Namespace

Namespace NumericTextBox
    Public Enum enumMode
        ''' <summary>
        ''' The brackets let the keyword Integer be used as a member name.
        ''' </summary>
        [INTEGER] = 1
    End Enum
End Namespace

Namespace NumericComboBox
    Public Enum enumMode
        KANJI = 0
        [INTEGER] = 1
        ''' <summary>
        ''' RANGE_SEARCH has the same value 1 as INTEGER, so the designer passes the same Integer
        ''' for both.
        ''' </summary>
        RANGE_SEARCH = 1
    End Enum
    Public Enum enumSplit
        ID_ONLY = 1
    End Enum
End Namespace

' 002 / 056 のデザイナが使う名前
Public Enum CtlInputMode
    TEXT = 0
End Enum

Public Enum TPKTextBoxMode
    NONE = 0
    ''' <summary>
    ''' 2 is the header's date code for TextMode.
    ''' </summary>
    PERIOD = 2
End Enum

Public Enum TPKFraction
    F5 = 1
End Enum

Namespace CtlTextBox
    Public Enum enumTextMode
        ''' <summary>
        ''' The value 2 is the same date code as PERIOD and DateType.
        ''' </summary>
        YearMonth = 2
    End Enum
End Namespace

Namespace NumTBCtl
    Public Enum FractionTypeENUM
        ROUNDING = 1
    End Enum
End Namespace

Namespace TBCtl
    Public Enum TextModeEnum
        Text = 0
    End Enum
End Namespace
