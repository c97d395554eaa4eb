' デザイナ・コードが WeldeVio の Integer プロパティ（TextMode / FractionType）に代入する区分名（056 のみ）。
' 値は WeldeVio の区分：TextMode 0:テキスト 1:数値 2:日付、FractionType 1（四捨五入、IT2EXCtextBox の既定値）

Namespace IT2CustomControls
    Public Class CustomTextBox
        Public Enum TextModes
            All = 0
        End Enum
    End Class
    Public Class CustomMaskedEditBox
        Public Enum FractionTypes
            [Integer] = 1
        End Enum
    End Class
End Namespace

Namespace IT2Screen
    Public Class ctlMyTextBox
        Public Enum TextModeConstants
            TextNum = 1
        End Enum
    End Class
End Namespace

Namespace ValControl
    Public Class TextValidate
        Public Enum TextMode
            [String] = 0
            NumaricComma = 1
        End Enum
    End Class
End Namespace

Namespace Global.PrivoLia
    Public Class IT2TextBox
        Public Enum InputMode
            StringMode = 0
            NumberDecimalMode = 1
        End Enum
    End Class
End Namespace

Public Module DesignerConst
    'TextMode テキスト
    Public Const CSM_Normal As Integer = 0
End Module

'処理履歴の区分（clsShareInfo.setProcHistory の intLevel：0 通常、9 処理エラー）
Public Enum TratePattern
    TRC_INFO = 0
    TRC_ERR = 9
End Enum
