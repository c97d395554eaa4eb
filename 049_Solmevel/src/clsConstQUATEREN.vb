''' <summary>FrmZallalix が使う定数</summary>
Public Class clsConstQUATEREN

    ''' <summary>info.CHAIN_MODE の値（043 FrmiTeran が 3 で利用会社の登録を 53 に替えるのと同じ）</summary>
    Public Enum ChainMode As Integer
        BMS_NEW = 3
    End Enum

    ''' <summary>quateRenEndProc に渡す終了区分（Zallalix のプロセス番号）</summary>
    Public Enum EndFlgKind As Integer
        CONFIRM_END_NO_FORCED_ENDLOG = 9
    End Enum

End Class
