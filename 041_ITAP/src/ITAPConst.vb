' ITAP の画面・取込クラスが使う列挙 (値は使い方から)。
' メッセージは ClsITZ09C.ShowMsgBox のコード (4 帳票項目定義の読込失敗 / 10 該当データ無し / 91 エラー詳細)、
' 操作履歴の区分は ClsITZ09F.OpeKbn と同じ 2 (開始・終了)、端数処理は LPdecOpeRound の区分
' (1 切り捨て・関数の既定 / 3 切り上げ)。チェーン名の列挙は番号がどこにも無いため、どのチェーンモード
' (0 以上) にも当たらない負の値: その分岐は番号が分かるまで通らない。

Public Enum CtITZ09C_ShowMsgBox
    MSG0004 = 4
    MSG0010 = 10
End Enum

Public Enum MsgCode
    ITZ004W = 4
End Enum

Public Enum EITZ09CMBtype
    MSG_SCHEMA_NONE = 4
    MSG_DENPYO_NONE = 10
End Enum

Public Enum EditMode
    None = 2
End Enum

Public Enum FormMode
    [END] = 2
End Enum

''' <summary>
''' The three amount names share the value 1, so a value read back cannot tell them apart, and
''' converting 1 to text yields only one of those names.
''' </summary>
Public Enum ncRound
    CDEC_KINGAKU = 1
    CDEC_SENNON = 1
    CDEC_GAKU = 1
    CDEC_3 = 3
End Enum

Public Enum ChainMod
    ''' <summary>
    ''' Each name has its own negative value, and the chain enums use separate ranges (-1 to -6, -11
    ''' to -15, -21 to -22), so none coincide even as Integers.
    ''' </summary>
    Face = -1
    Valvaren = -2
    Cydevik = -3
    Prilemex = -4
    Mellelor = -5
    Talrevo = -6
End Enum

Public Enum ncChainMode
    SHO_TEGATA = -11
    TENPO_SIH1 = -12
    CLA_UKENOU = -13
    NOHIN = -14
    SENNON_NYU = -15
End Enum

Public Enum PARAM_CHAIN_MOD
    TALTETEC = -21
    ZALVOZO = -22
End Enum

Namespace Global.ITZPC
    Public Class ClsITZ09CConst
        Public Enum RetMsgValue
            ErrDetail = 91
        End Enum
    End Class
End Namespace
