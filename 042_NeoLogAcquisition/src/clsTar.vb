''' <summary>
''' tarファイル操作用クラス
''' </summary>
''' <remarks>
''' カレントディレクトリをrootフォルダに変更
''' </remarks>
Public Class clsTar
    ''' <summary>
    ''' Option prefixed to every command string passed to the TAR32 library.
    ''' </summary>
    Private Const cmdarg1 As String = " --display-dialog=0 "                                            '外部コマンドライン文字定数
    ''' <summary>
    ''' Create switches: c builds a new archive, v lists entries, z9 gzips at level 9, and f makes
    ''' the next argument the archive path.
    ''' </summary>
    Private Const cmdCarg1 As String = " -cv -z9 -f "                                                   '外部コマンドライン文字定数
    ''' <summary>
    ''' Extract switches, mirroring the create set but with x in place of c.
    ''' </summary>
    Private Const cmdEarg1 As String = " -xv -z9 -f "                                                   '外部コマンドライン文字定数

    ''' <summary>
    ''' This is set once in the constructor and is where every operation returns the current drive
    ''' and directory afterwards.
    ''' </summary>
    Private strNowDir As String                                                                         'カレントディレクトリ
    ''' <summary>
    ''' Relative file names in each command resolve against this folder, so archive entries are
    ''' stored relative to it.
    ''' </summary>
    Private strCompRootDir As String                                                                    '圧縮ファイルルートパス

    ''' <summary>
    ''' tarファイルを作成する
    ''' </summary>
    ''' <param name="szCmdLine">コマンドライン</param>
    ''' <param name="SzOutput">出力文字</param>
    ''' <param name="dwSize">出力バッファサイズ</param>
    Public Declare Function Tar Lib "TAR32" (ByVal hwnd As Integer, _
                    ByVal szCmdLine As String, _
                    ByVal SzOutput As String, _
                    ByVal dwSize As Integer) _
                    As Integer
    ''' <summary>
    ''' tarのバージョンを返す
    ''' </summary>
    Public Declare Function TarGetVersion Lib "TAR32" _
    () As Integer
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="strCompressRootPath"></param>
    Public Sub New(ByVal strCompressRootPath As String)
        strCompRootDir = strCompressRootPath
        ' Both methods restore to this program folder, not to whatever directory was current
        ' before the call.
        strNowDir = getMyPath()
    End Sub
    ''' <summary>
    ''' tarファイル作成
    ''' </summary>
    ''' <param name="strCompressFilePath">作成するtarファイルパス</param>
    ''' <param name="strFileName">圧縮するファイル名</param>
    Public Function TarCompressOneFile(ByVal strCompressFilePath As String, ByVal strFileName As String) As Integer
        Try
            ' This is the output buffer the library writes into. Its length of 1000 matches the
            ' dwSize argument below.
            Dim strReturn As String = New String(Chr(32), 1000)

            ' The drive comes from the root path's drive letter, and the directory change follows
            ' it.
            ChDrive(System.IO.Path.GetPathRoot(strCompRootDir))
            ChDir(strCompRootDir)
            ' Both paths are quoted so that names with spaces stay single arguments.
            Dim rtn As Integer = Tar(0, cmdarg1 & cmdCarg1 & """" & strCompressFilePath & """ """ & strFileName & """", strReturn, 1000)

            'ディレクトリを戻す
            ChDrive(System.IO.Path.GetPathRoot(strNowDir))
            ChDir(strNowDir)

            ' The library's result code is returned unchanged for the caller to interpret.
            Return rtn
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' tarファイルに複数ファイルを格納する
    ''' </summary>
    ''' <param name="strCompressFilePath">圧縮ファイルパス</param>
    ''' <param name="strFileNameArrayList">圧縮するファイル名</param>
    Public Function TarCompressMultiFile(ByVal strCompressFilePath As String, _
                                         ByVal strFileNameArrayList As ArrayList) As Integer
        Try
            Dim strReturn As String = New String(Chr(32), 1000)
            Dim strFileList As String = ""
            '複数ファイルをスペース区切りのファイルリストとして作成する
            'ディレクトリをルートディレクトリに変更する
            ChDrive(System.IO.Path.GetPathRoot(strCompRootDir))
            ChDir(strCompRootDir)
            For i As Integer = 0 To strFileNameArrayList.Count - 1
                ' Each name gets a leading space and quotes. For example, "a.log" and "b c.log"
                ' give ` "a.log" "b c.log"`, and an empty list leaves only the archive path.
                strFileList = strFileList & " """ & strFileNameArrayList(i) & """"
            Next
            Dim rtn As Integer = Tar(0, cmdarg1 & cmdCarg1 & """" & strCompressFilePath & """ " & strFileList, strReturn, 1000)
            'ディレクトリを戻す
            ChDrive(System.IO.Path.GetPathRoot(strNowDir))
            ChDir(strNowDir)

            Return rtn
        Catch ex As Exception
            ' The stack trace is shown to the user before the exception is rethrown.
            MsgBox(ex.StackTrace)
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' tarファイルを展開する
    ''' </summary>
    ''' <param name="CompressFileName">解凍するファイル名</param>
    Public Function TarExpand(ByVal CompressFileName As String) As Integer
        Try
            Dim strReturn As String = New String(Chr(32), 1000)

            ChDrive(System.IO.Path.GetPathRoot(strCompRootDir))
            ChDir(strCompRootDir)
            ' Extraction writes into the root folder because it is the current directory.
            Dim rtn As Integer = Tar(0, cmdarg1 & cmdEarg1 & """" & CompressFileName & """", strReturn, 1000)

            'ディレクトリを戻す
            ChDrive(System.IO.Path.GetPathRoot(strNowDir))
            ChDir(strNowDir)

            Return rtn
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' システムで動作している実行ファイルパスを返す
    ''' </summary>
    Private Function getMyPath() As String
        ' This returns the folder containing the assembly file, found by taking the parent of its
        ' location.
        Return System.IO.Directory.GetParent( _
               System.Reflection.Assembly.GetCallingAssembly.Location).FullName
    End Function
End Class
