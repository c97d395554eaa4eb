' デザイナが IT2EXCtextBox / IT2EXCcmbBox の Integer プロパティ（TextMode / FractionType / SplitMode /
' PressSearchMode）に代入する区分名。値は本クラスの区分：TextMode 0:テキスト 1:数値 2:日付、
' FractionType 1:切捨て 2:四捨五入 3:切上げ 4:ゼロ方向、SplitMode 0:分割なし 1:分割、PressSearchMode 0:なし 1:コード検索

Partial Public Class IT2EXCtextBox
    Public Enum enumTextMode
        value = 1
    End Enum
    Public Enum EXCtxtDataType
        EXCtxtData_NumericType = 1
    End Enum
End Class

Partial Public Class IT2EXCcmbBox
    Public Enum EXCcmbDataType
        EXCcmbData_SpecialMode = 0
    End Enum
End Class

Namespace IT2TextBox
    Public Enum TextModeInfo
        BLK_Alphanumeric = 0
        BLK_Numeric = 1
    End Enum
End Namespace
