' ITOP: 出力用DB(ITOP?P の各画面)のクラス群。ITZP の同名クラスの派生。
' 呼び出し側が ClsITZ99Z から各フィールドを写し、p_ITZ09D / p_ITZ09G を ClsITO09D / ClsITO09G に差し替える。

''' <summary>出力用DBのシステム共通クラス</summary>
Public Class ClsITO99Z
    Inherits ITZP.ClsITZ99Z

    ' 最後に作られたセッション(ClsITO09D のログ出力先)
    Friend Shared LastSession As ClsITO99Z

    ''' <summary>
    ''' Derives the ITZP classes for the output database and links them through a shared field: each
    ''' ClsITO99Z records itself as LastSession, and each later ClsITO09D takes that session as its
    ''' ITZ99Z, then opens the given MDB and reports success in blnStatus, so the session must exist
    ''' first.
    ''' </summary>
    Public Sub New(Optional ByVal IsMDI As Boolean = False)
        MyBase.New(IsMDI)
        LastSession = Me
    End Sub
End Class

''' <summary>出力用DBのデータ操作共通クラス</summary>
Public Class ClsITO09D
    Inherits ITZP.ClsITZ09D

    Public Sub New(ByVal strMDBPath As String, ByRef blnStatus As Boolean)
        MyBase.New()
        ' エラー時のログは最後に作られた出力用セッションに書く
        Me.ITZ99Z = ClsITO99Z.LastSession
        blnStatus = DBOpen(strMDBPath)
    End Sub
End Class

''' <summary>出力用DBのコード変換(コンボ作成)クラス</summary>
Public Class ClsITO09G
    Inherits ITZP.ClsITZ09G

    Public Sub New(ByRef objDB As ClsITO09D, ByVal strChainCD As String, ByVal strVenderCD As String)
        MyBase.New(objDB, strChainCD, strVenderCD)
    End Sub
End Class

''' <summary>出力用の共通関数クラス</summary>
Public Class ClsITO09C
    Inherits ITZP.ClsITZ09C

    Public Sub New(ByRef objConf As ITZP.ClsITZ09E)
        MyBase.New(objConf)
    End Sub
End Class
