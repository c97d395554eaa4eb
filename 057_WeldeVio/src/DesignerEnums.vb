' デザイナが IT2EXCtextBox / IT2EXCcmbBox の Integer プロパティ（TextMode / FractionType / SplitMode /
' PressSearchMode）に代入する区分名（002/004/054/056/062/064/068 のデザイナ）。値は本クラスの区分：
' TextMode 0:テキスト 1:数値 2:日付、SplitMode 0:分割なし 1:分割、PressSearchMode 0:なし 1:コード検索、
' FractionType は同じ画面の兄弟コピー（002/054、004/062）が書く数値どおり（多くは 1）

Partial Public Class IT2EXCtextBox
    ''' <summary>
    ''' Only the numeric value reaches the Integer property, so names written by different designers
    ''' may share one value inside an enum.
    ''' </summary>
    Public Enum enumTextMode
        [String] = 0
        Numeric = 1
        ''' <summary>
        ''' value repeats Numeric's 1, which VB allows; either name assigns the same number mode.
        ''' </summary>
        value = 1
    End Enum
    Public Enum EXCtxtDataType
        EXCtxtData_NumericType = 1
    End Enum
    Public Enum EXCtextBoxExModeCst
        Normal = 0
        Digit = 1
    End Enum
    Public Enum FractionMethod
        ''' <summary>
        ''' FractionType names carry whatever number the designer copies wrote; Floor, Ceiling,
        ''' Ft1_0 and the ROUND name all give 1, so the name says nothing about the rounding.
        ''' </summary>
        Floor = 1
    End Enum
    Public Enum INPUT_MODE
        TEXT = 0
        NUMBER = 1
    End Enum
    Public Enum InputType
        AllAll = 0
        AllNumber = 1
    End Enum
    Public Enum TextModeConstants
        TextMode_Text = 0
        TextMode_Numeric = 1
    End Enum
    Public Enum TextModeKB
        NONE = 0
        NUM = 1
    End Enum
    Public Enum TextModes
        ZenHanOK = 0
        NumberOnly = 1
    End Enum
    Public Enum enFractionType
        Ceiling = 1
    End Enum
    Public Enum enTextMode
        H_Text = 0
        H_Number = 1
    End Enum
    Public Enum enmFracType
        Ft1_0 = 1
    End Enum
    Public Enum enmFractionType
        cgMath_FRACTION_TYPE_ROUND = 1
    End Enum
    ''' <summary>
    ''' Two naming sets share 0 and 1 here, so TEXT equals cgTextControl and NUMBER equals
    ''' cgNumberControl.
    ''' </summary>
    Public Enum enmTextMode
        TEXT = 0
        NUMBER = 1
        cgTextControl = 0
        cgNumberControl = 1
    End Enum
    Public Enum modeSet
        _8AlphaNumber_HAN_Input = 0
    End Enum
    Public Enum Text_Mode
        Text_Mode_Standard = 0
        Text_Mode_Number = 1
    End Enum
End Class

Partial Public Class IT2EXCcmbBox
    ''' <summary>
    ''' The combo box declares many enum names that also appear in IT2EXCtextBox; as nested types of
    ''' different classes they do not clash.
    ''' </summary>
    Public Enum EXCcmbDataType
        EXCcmbData_SpecialMode = 0
    End Enum
    Public Enum CAUGHT_STATE
        MATCH_ON_FIRST = 1
    End Enum
    Public Enum Constructor
        Hankaku_Num = 2
    End Enum
    Public Enum sortXY
        sortX = 0
        sortY = 1
    End Enum
    Public Enum EXCcmbBoxModeCst
        Normal = 0
    End Enum
    Public Enum EXCcmbBoxSearchModeCst
        None = 0
    End Enum
    Public Enum EXCcmbBoxSplitModeCst
        None = 0
    End Enum
    Public Enum EnumSplitMode
        NoSplit = 0
    End Enum
    ''' <summary>
    ''' Both members are 0, so either name selects the text mode.
    ''' </summary>
    Public Enum enumTextMode
        NoSelect = 0
        NONE_MODE = 0
    End Enum
    Public Enum FractionMethod
        Floor = 1
    End Enum
    Public Enum INPUT_MODE
        TEXT = 0
    End Enum
    Public Enum ModeConstants
        Text = 0
    End Enum
    Public Enum PressSearchKB
        NONE = 0
    End Enum
    Public Enum PressSearchModeKind
        NoSearch = 0
    End Enum
    Public Enum PressSrcMode
        ''' <summary>
        ''' Per the header, PressSearchMode 1 is code search, whatever these member names suggest.
        ''' </summary>
        PartialForward = 1
    End Enum
    Public Enum SearchMode
        HC_SEARCH_MODE_SLCTSTG = 1
        ''' <summary>
        ''' dynamic duplicates the 1 of the member above it.
        ''' </summary>
        dynamic = 1
    End Enum
    Public Enum SearchType
        ms_None = 0
    End Enum
    Public Enum SortMode
        ASC = 0
    End Enum
    Public Enum SplitMode_Type
        User = 1
    End Enum
    Public Enum SplitType
        ms_None = 0
    End Enum
    Public Enum TextModeConstants
        TextMode_Text = 0
    End Enum
    Public Enum TextModeKB
        NONE = 0
    End Enum
    Public Enum TextModes
        ZenHanOK = 0
    End Enum
    Public Enum enFractionType
        Ceiling = 1
    End Enum
    Public Enum enPressSearchMode
        ByText = 0
    End Enum
    Public Enum enSplitMode
        NonSplit = 0
    End Enum
    Public Enum enTextMode
        H_Text = 0
    End Enum
    Public Enum enmFractionType
        Ft1_0 = 1
    End Enum
    Public Enum enmPressSearchMode
        FintPossibly = 1
    End Enum
    Public Enum enmSplitMode
        [CHAR] = 1
    End Enum
    Public Enum enmTextMode
        Text = 0
    End Enum
    Public Enum enumSearchMode
        [PARTIAL] = 1
    End Enum
    Public Enum enumSortMode
        [FALSE] = 0
    End Enum
    Public Enum keyMode
        valueAndName = 0
    End Enum
    Public Enum modeSet
        Defalt = 0
    End Enum
    Public Enum press_Search_Mode
        always_not = 0
    End Enum
    Public Enum Text_Mode
        Text_Mode_Standard = 0
    End Enum
    Public Enum SPLIT_MODE
        NON_SPLIT = 0
    End Enum
End Class

''' <summary>
''' Top-level enums serve designer code that names the enum without a class qualifier; they are
''' separate types from the nested enums of the same name.
''' </summary>
Public Enum TextMode
    CodeOnly = 0
    number = 1
End Enum

Public Enum TextModes
    FreeMode = 0
    Num = 1
End Enum

Public Enum SearchMode
    FreeMode = 0
    ''' <summary>
    ''' FreeMode and smIchiba are both 0.
    ''' </summary>
    smIchiba = 0
End Enum

Public Enum SplitModes
    NonDefined = 0
End Enum

Public Enum splitterType
    spNothing = 0
End Enum

Public Enum clsFindType
    All = 0
End Enum

Public Enum clsTextType
    ZenAll = 0
    AllType = 1
End Enum

Namespace modDefinition
    ''' <summary>
    ''' The namespace exists so designer references written with this qualifier resolve to this
    ''' enum.
    ''' </summary>
    Public Enum TEXT_MODE
        TEXT_MODE_NORMAL = 0
        TEXT_MODE_HAN_NUM = 1
    End Enum
End Namespace

Namespace clsCommon
    Public Enum enmInputMode
        Males = 0
    End Enum
End Namespace

Namespace IT2TextBox
    Public Enum TextModeInfo
        BLK_Alphanumeric = 0
        BLK_Numeric = 1
    End Enum
    Public Enum CHARACTER_TYPE
        FullType = 0
    End Enum
End Namespace

'056 FrmShipTrans の MySorted 区分（1:降順、それ以外:昇順）
Partial Public Class IT2EXCcmbBox
    ''' <summary>
    ''' Neither member is 1, so both give ascending order under the MySorted rule above.
    ''' </summary>
    Public Enum SortConstants
        None = 0
        Str2 = 2
    End Enum
End Class

'clsScreenCtl.setDBWhereHash の項目型区分（0:文字 1:整数 2:Decimal 3:日付）
Public Enum FieldKindNO
    ''' <summary>
    ''' Only the integer kind has a name here.
    ''' </summary>
    Number = 1
End Enum
