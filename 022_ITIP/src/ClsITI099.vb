Option Strict Off
Option Explicit On

''' <summary>
''' 仕入計上(ITIP)の共通クラス。各画面・取込クラスが持ち回る。
''' 定数と RoundDown は ITIP.vbproj の Import で各ファイルから名前だけで使う(ClsITI011 の Imports ITIP.ClsITI099 と同じ)。
''' </summary>
Public Class ClsITI099

    '削除フラグ(KSH_DEL_F / KSM_DEL_F / SSH_DEL_F): 0 は有効、9xx は取込チェック(ClsITI013.LPblnCheck)の誤り
    Public Const c_DEL_OFF As Integer = 0
    Public Const c_DEL_SYAERR As Integer = 901        'チェーンコードなし
    Public Const c_DEL_BSTERR As Integer = 902        '部署コードなし
    Public Const c_DEL_TRIERR As Integer = 904        '取引先コードなし
    Public Const c_DEL_SEIERR As Integer = 905        '請求先コードなし
    Public Const c_DEL_KSHSYAERR As Integer = 906     '他チェーンのデータ
    '907 納品日なし、908 納品日の誤り(ClsITI013.9 に数値で)
    Public Const c_DEL_DENERR As Integer = 909        '伝票番号なし
    Public Const c_DEL_DATERR As Integer = 910        'データ作成日の誤り
    Public Const c_DEL_HATERR As Integer = 911        '発注日の誤り
    Public Const c_DEL_GYOERR As Integer = 912        '行番号なし
    Public Const c_DEL_SHOERR As Integer = 913        '商品コードなし
    Public Const c_DEL_RENERR As Integer = 914        '重複
    Public Const c_DEL_HASEQERR As Integer = 915      '訂正の元データなし
    Public Const c_DEL_RENSEQ1ERR As Integer = 916    '登録済の伝票
    Public Const c_DEL_TRKERR As Integer = 917        '取引先マスタに無い取引先
    Public Const c_DEL_EDTERR As Integer = 918        '明細なし

    'リーダーの列位置
    Public Const cPOS00 As Integer = 0

    Public Sub New()
    End Sub

    ''' <summary>切り下げ(s 桁: s が負なら整数部の桁)</summary>
    Public Shared Function RoundDown(ByVal X As Decimal, ByVal s As Integer) As Decimal
        Dim K As Decimal = Math.Pow(10, Math.Abs(s))
        If s > 0 Then
            Return Int(X * K) / K
        Else
            Return Int(X / K) * K
        End If
    End Function

    ''' <summary>
    ''' 画面設定(KEY1 画面, KEY2 コントロール, KEY3 プロパティ, VALUE)を見出しのコントロールに当てる:
    ''' ENABLED, TEXT, VISIBLE, MUSTINPUT(Tag)
    ''' </summary>
    Public Sub SetHeaderProp(ByVal clsPara As String, ByVal ctlPara As System.Windows.Forms.Control, ByVal dtPara As DataTable)
        Dim drwCtl() As DataRow = dtPara.Select("Key1 = '" & clsPara & "' and Key2 = '" & ctlPara.Name & "'")
        For Each dr As DataRow In drwCtl
            Try
                Select Case UCase(dr.Item("Key3") & String.Empty)
                    Case "ENABLED"
                        ctlPara.Enabled = CBool(dr.Item("Value"))
                    Case "TEXT"
                        ctlPara.Text = dr.Item("Value") & String.Empty
                    Case "VISIBLE"
                        ctlPara.Visible = CBool(dr.Item("Value"))
                    Case "MUSTINPUT"
                        ctlPara.Tag = CBool(dr.Item("Value")).ToString
                End Select
            Catch
            End Try
        Next
    End Sub
End Class

''' <summary>画面の状態(ClsITI021.LPblnChangeMode の画面モード): 0 検索</summary>
Public Enum FormControlMode As Integer
    EXECUTE_SEARCH = 0
End Enum
