' Builds the two fixed-layout binary settings files that a TCP/IP transfer run finds in the
' application folder, and can read them back. CreateTCPCtlFile writes Cntrfl from strRecCNTR, 256
' bytes when every value fits its width. CreateTCPSRFile writes SOSNFL for an "SND" run and JUSNFL
' otherwise from strRecSR: a date plus 20 per-file entries, 4096 bytes. Each Create function moves
' any existing file to a .ITB copy, has its LP_Set function fill the structure from configuration
' tables filtered on the current chain and vendor codes, then writes every field at its padded
' width. The LP_Read functions read the same widths in the same order.
Option Strict Off
Option Explicit On
Imports System.IO
Public Class ClsITB022

    'クラス        : ClsITB022
    '処理概要      : TCP/IPプロトコルによる手動送受信
    '引数          : ITZ99Z         ITZ共通クラス
    '戻り値        : TRUE           処理成功
    '              : FALSE          処理失敗

    '構造体
    Public Structure TYPE_REC           'レコード
        ''' <summary>
        ''' Mirrors the management file: the 16-character creation date, then one 20-entry array per
        ''' setting. The file is written column by column, so all 20 values of one array come before
        ''' any value of the next, in the order these members are declared. Each member of a nested
        ''' structure gets its own run of 20.
        ''' </summary>
        Dim ST_DATE As String                   '作成日時
        ''' <summary>
        ''' VBFixedArray(19) records bounds 0 to 19 as metadata only and allocates nothing, so each
        ''' array stays Nothing until Initialize runs. CreateTCPSRFile and LP_ReadTCPSRFile call
        ''' Initialize before any element is indexed.
        ''' </summary>
        <VBFixedArray(19)> Dim ST_DEN_NAME() As String '伝票名称
        <VBFixedArray(19)> Dim ST_REC_SIZE() As String 'レコード長
        <VBFixedArray(19)> Dim ST_DB_SIZE() As String  '展開ファイル長
        ''' <summary>
        ''' Holds each entry's compression flag and transfer mode. In the file the 20 compression
        ''' flags form one 1-byte run and the 20 transfer modes form the next.
        ''' </summary>
        <VBFixedArray(19)> Dim ST_DB_STRUCT() As TYPE_COMP
        '圧縮指定
        '通信形態
        <VBFixedArray(19)> Dim ST_AUTO_TIME() As TYPE_AUTO '自動通信実行時間指定(年月日時分)
        <VBFixedArray(19)> Dim ST_SND_DEL() As String      '送信ファイル消去区分
        ''' <summary>
        ''' Holds the full data-file path, written as 50 bytes. Only entry 0 gets a value, from
        ''' LP_SetTCPSRFile, which refuses paths longer than 50 characters.
        ''' </summary>
        <VBFixedArray(19)> Dim ST_DOS_FILE() As String     'DOSファイル名
        <VBFixedArray(19)> Dim ST_CF_CODE() As String      'CF変換区分
        <VBFixedArray(19)> Dim ST_CYCLE_USE() As String    '世代管理
        <VBFixedArray(19)> Dim ST_FILE_NAME() As String    '短縮ファイル名
        <VBFixedArray(19)> Dim ST_CYCLE() As String        '世代
        <VBFixedArray(19)> Dim ST_SJIS() As String         'SJIS区分
        <VBFixedArray(19)> Dim ST_ORG_TBL() As String      'コードテーブル
        ''' <summary>
        ''' Holds the return-code settings per entry, written as four runs: type 1 byte, interval 5,
        ''' code length 1, code 4.
        ''' </summary>
        <VBFixedArray(19)> Dim ST_CRLF_STRUCT() As TYPE_CRLF
        <VBFixedArray(19)> Dim ST_AUX_CHAR() As String     '補助区分
        ''' <summary>
        ''' Each entry has 17 bytes of content and a 1-byte check flag, written as two separate
        ''' runs.
        ''' </summary>
        <VBFixedArray(19)> Dim ST_AUX_STRUCT() As TYPE_HOJYO '補助内容
        <VBFixedArray(19)> Dim ST_ACCS_MODE() As String    'アクセスモード
        <VBFixedArray(19)> Dim ST_KY_CHAR() As String      '個別データ
        <VBFixedArray(19)> Dim ST_KY_ACCESS() As String    '個別アクセス
        <VBFixedArray(19)> Dim ST_KK_CHAR() As String      '個別誤り
        <VBFixedArray(19)> Dim ST_KK_ACCESS() As String    '個別アクセス
        <VBFixedArray(19)> Dim ST_SHY_CHAR() As String     '全伝票集計
        <VBFixedArray(19)> Dim ST_SHY_ACCESS() As String   '全伝票集計アクセス
        <VBFixedArray(19)> Dim ST_SHK_CHAR() As String     '全伝票誤り集計
        <VBFixedArray(19)> Dim ST_SHK_ACCESS() As String   '全伝票誤り集計アクセス
        <VBFixedArray(19)> Dim ST_SY_CHAR() As String      '全センタ集計
        <VBFixedArray(19)> Dim ST_SY_ACCESS() As String    '全センタ集計アクセス
        <VBFixedArray(19)> Dim ST_FILE_APPEND() As String  'ファイルのAPPEND
        ''' <summary>
        ''' Holds the last transfer date and time and its result, 11 and 9 bytes per entry.
        ''' LP_SetTCPSRFile leaves both empty, so the writer emits spaces.
        ''' </summary>
        <VBFixedArray(19)> Dim ST_LOG_STRUCT() As TYPE_DATETIME '前回通信日時/結果
        <VBFixedArray(19)> Dim ST_ZEROSENDMODE() As String '明細0
        <VBFixedArray(19)> Dim ST_EOFMODE() As String      'EOF圧縮抑止モード
        <VBFixedArray(19)> Dim ST_NONFIXEDLEN() As String  '可変長レイアウト管理
        ''' <summary>
        ''' Written after the last run with no padding. LP_SetTCPSRFile sets it to an empty string,
        ''' so it adds no bytes, and LP_ReadTCPSRFile does not read it.
        ''' </summary>
        Dim ST_DUMMY As String                  'ダミー
        ''' <summary>
        ''' ReDim without Preserve replaces every array with 20 new elements: Nothing strings, or
        ''' structures whose strings are Nothing. Old values are lost, so this must run before
        ''' fields are assigned, and any element left Nothing would make the writer's padding calls
        ''' fail. ST_DATE and ST_DUMMY are not touched.
        ''' </summary>
        Public Sub Initialize()
            ReDim ST_DEN_NAME(19)
            ReDim ST_REC_SIZE(19)
            ReDim ST_DB_SIZE(19)
            ReDim ST_DB_STRUCT(19)
            ReDim ST_AUTO_TIME(19)
            ReDim ST_SND_DEL(19)
            ReDim ST_DOS_FILE(19)
            ReDim ST_CF_CODE(19)
            ReDim ST_CYCLE_USE(19)
            ReDim ST_FILE_NAME(19)
            ReDim ST_CYCLE(19)
            ReDim ST_SJIS(19)
            ReDim ST_ORG_TBL(19)
            ReDim ST_CRLF_STRUCT(19)
            ReDim ST_AUX_CHAR(19)
            ReDim ST_AUX_STRUCT(19)
            ReDim ST_ACCS_MODE(19)
            ReDim ST_KY_CHAR(19)
            ReDim ST_KY_ACCESS(19)
            ReDim ST_KK_CHAR(19)
            ReDim ST_KK_ACCESS(19)
            ReDim ST_SHY_CHAR(19)
            ReDim ST_SHY_ACCESS(19)
            ReDim ST_SHK_CHAR(19)
            ReDim ST_SHK_ACCESS(19)
            ReDim ST_SY_CHAR(19)
            ReDim ST_SY_ACCESS(19)
            ReDim ST_FILE_APPEND(19)
            ReDim ST_LOG_STRUCT(19)
            ReDim ST_ZEROSENDMODE(19)
            ReDim ST_EOFMODE(19)
            ReDim ST_NONFIXEDLEN(19)
        End Sub
    End Structure

    ''' <summary>
    ''' Holds the scheduled date and time for automatic transfer, written as 8 and 5 bytes.
    ''' LP_SetTCPSRFile leaves both empty, so each entry gets spaces.
    ''' </summary>
    Public Structure TYPE_AUTO      '自動通信実行時間指定(年月日時分)
        Dim ST_AUTO_DATE As String      '年月日
        Dim ST_AUTO_TIME As String      '時分
    End Structure

    Public Structure TYPE_COMP      '圧縮指定
        Dim ST_COMPRESS As String       '圧縮区分
        Dim ST_TRAN_MODE As String      '通信モード
    End Structure

    Public Structure TYPE_CRLF
        Dim ST_CRLF_TYPE As String      '区分
        Dim ST_INTERVAL As String       'レコード間隔
        Dim ST_CODELEN As String        '文字数
        Dim ST_CODE As String           '復帰コード
    End Structure

    Public Structure TYPE_DATETIME  '前回通信日時/結果
        Dim ST_LOG_DATETIME As String
        Dim ST_LOG_RESULT As String
    End Structure

    Public Structure TYPE_HOJYO     '補助内容
        Dim STR_AUX As String           '内容
        Dim STR_AUX_CHECK As String     'チェック区分
    End Structure

    ''' <summary>
    ''' Mirrors the control file. Members appear in the order CreateTCPCtlFile writes them and
    ''' LP_ReadTCPCtlFile reads them. Their widths come from the padding in CreateTCPCtlFile and add
    ''' up to 256 bytes.
    ''' </summary>
    Public Structure TYPE_REC_CNTR          '個別レコード↑
        Dim ST_CENTER_NAME As String        'センタ名
        Dim ST_LINE_TYPE As String          '回線種別
        Dim ST_AUTO_DIAL As String          '自動ダイアル方式
        Dim ST_TEL As String                'センタ番号
        ''' <summary>
        ''' Both IDs are held here as hex text, two characters per stored byte. The file holds each
        ''' as 7 raw bytes: the writer passes the text through ITB099.change_to_hex, and the reader
        ''' passes the bytes through ITB099.BArrayToHex.
        ''' </summary>
        Dim ST_YOUR_ID As String            '局番号(16進数)
        Dim ST_MY_ID As String              '自局番号(16進数)
        Dim ST_PASS_MODE As String          'P/パスコード抑止
        Dim ST_PASS_CODE As String          'パスコード区分
        Dim ST_KY_PASS As String            '個別□パスワード
        Dim ST_KK_PASS As String            '個別×パスワード
        Dim ST_HY_PASS As String            '集計□パスワード
        Dim ST_HK_PASS As String            '集計×パスワード
        Dim ST_CONNECT As String            '常時接続
        Dim ST_LINE_NO As String            '回線番号
        Dim ST_R_RONRI_ACK As String        '無応答時リトライ送信数
        Dim ST_TOUT_CNT As String           'タイムアウトカウント数
        Dim ST_SEND_DELAY As String         '送信待ち時間
        Dim ST_PPP_NAME As String           'PPP名称
        Dim ST_IP_ADRS1 As String           'IPアドレス1
        Dim ST_IP_ADRS2 As String           'IPアドレス2
        Dim ST_IP_ADRS3 As String           'IPアドレス3
        Dim ST_IP_ADRS4 As String           'IPアドレス4
        Dim ST_NINSHO As String             '認証ID
        Dim ST_NINSHO_PASS As String        '認証パスワード 
        Dim ST_MULTI_FILE_MODE As String    'マルチファイルモード
        Dim ST_CHK_HOST_NAME As String      '相手先パスワードチェック
        Dim ST_HOST_NAME As String          'ホスト名称
        Dim ST_SEC_TO_PRI As String         'セカンダリは副センタ
        Dim ST_IP_ADRS1A As String          '副センタIPアドレス1
        Dim ST_IP_ADRS2A As String          '副センタIPアドレス2
        Dim ST_IP_ADRS3A As String          '副センタIPアドレス3
        Dim ST_IP_ADRS4A As String          '副センタIPアドレス4
        Dim ST_PULSEDIAL As String          'プッシュ回線使用
        Dim ST_NON_FIX_MODE2 As String      '不定型モード
        Dim ST_FILE_MADE As String          'ファイル作成のみ
        Dim ST_FILE_CONTINUE As String      '継続区分
        Dim ST_DUMMY As String              'ダミー
    End Structure

    'プライベート変数
    Private ITZ99Z As ITZP.ClsITZ99Z                '共通クラス
    ''' <summary>
    ''' Supplies strAppPath, strProcMode and strFileID along with the byte helpers. It also receives
    ''' strFilePath from LP_SetTCPSRFile, the only value this class writes into it.
    ''' </summary>
    Private ITB099 As ClsITB099                     'クラス
    ''' <summary>
    ''' Persists between calls. CreateTCPSRFile and LP_ReadTCPSRFile re-create its arrays on each
    ''' use.
    ''' </summary>
    Private strRecSR As TYPE_REC                    '送受信管理ファイル
    ''' <summary>
    ''' Persists between calls and is not cleared before LP_SetTCPCtlFile fills it. A field that no
    ''' table row supplies keeps its previous value, which is Nothing on a new instance.
    ''' </summary>
    Private strRecCNTR As TYPE_REC_CNTR             '個別情報

    'メソッド
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITB099 As ClsITB099)
        ' Only stores the two shared objects; no file or table is touched until a Create or Read
        ' function runs.
        ITZ99Z = paraITZ99Z
        ITB099 = paraITB099
    End Sub

    ''' <summary>
    ''' Writes Cntrfl from the values LP_SetTCPCtlFile gathers and returns True once the file is
    ''' closed. A failure while padding or writing is not turned into False: the partial file is
    ''' deleted, the .ITB copy is moved back if this call made it, and the exception is rethrown.
    ''' </summary>
    Public Function CreateTCPCtlFile() As Boolean
        'ファイル作成(TCP/IP制御ファイル)
        Dim i, j, intSpace As Integer
        ' Each array has seven bytes, filled from the 14-character hex text of the matching ID.
        Dim btYourId(6) As Byte
        Dim btMyId(6) As Byte
        ' This is a 101-byte scratch array. The whole array goes into the memory stream, but only
        ' the first intSpace bytes reach the file.
        Dim byteSpace(100) As Byte
        Dim strFile As String
        Dim blnMoved As Boolean = False

        'ファイル名称
        strFile = ITZ99Z.Combine(ITB099.strAppPath, "Cntrfl")
        ' Only one backup generation is kept. An older .ITB is deleted first because File.Move
        ' fails when the target already exists.
        If (System.IO.File.Exists(strFile)) Then
            'ファイル有れば前回ファイルは削除
            If (System.IO.File.Exists(strFile & ".ITB") = True) Then
                ' The previous backup is lost here, before the new file has been written.
                System.IO.File.Delete(strFile & ".ITB")
            End If
            ' The current file is moved aside before the configuration is read. If writing the
            ' new file throws, the previous file is put back.
            System.IO.File.Move(strFile, strFile & ".ITB")
            ' Set only after the move succeeds, so the failure path moves a file back only when
            ' one was moved aside.
            blnMoved = True
        End If
        'DBからデータ取得
        LP_SetTCPCtlFile()
        'ファイル書き込み処理
        Dim fs As System.IO.FileStream = New System.IO.FileStream(strFile, System.IO.FileMode.Create)
        Try
        ' Scratch buffer: every field is written into it, read back from the same position, and
        ' those bytes are copied to fs. Each field therefore comes out in the encoding of the
        ' writer chosen for it.
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
        ' Both readers and both writers wrap this one stream and share its Position. That is why
        ' each field records intPosition, seeks back to it, and reads forward from there.
        Dim byteReader As System.IO.BinaryReader = New System.IO.BinaryReader(ms)
        ' The Shift_JIS pair serves the center name and the PPP name. The pair without an encoding
        ' uses UTF-8, the BinaryWriter default, for every other text field.
        Dim byteReader2 As System.IO.BinaryReader = New System.IO.BinaryReader(ms, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Dim byteWriter As System.IO.BinaryWriter = New System.IO.BinaryWriter(ms)
        Dim byteWriter2 As System.IO.BinaryWriter = New System.IO.BinaryWriter(ms, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Dim intPosition As Integer

        With strRecCNTR
            'データ整備
            .ST_CENTER_NAME = .ST_CENTER_NAME.PadRight(40, " "c)
            .ST_LINE_TYPE = .ST_LINE_TYPE.PadRight(1, " "c)
            ' An empty auto-dial value becomes one NUL character, written as a single zero byte.
            ' The line number below is handled the same way.
            .ST_AUTO_DIAL = .ST_AUTO_DIAL.PadRight(1, ControlChars.NullChar)
            .ST_TEL = .ST_TEL.PadRight(40, " "c)
            ' Padding to 7 only matters for short text. A full ID is 14 hex characters, all of
            ' which the slicing loop below uses.
            .ST_YOUR_ID = .ST_YOUR_ID.PadRight(7, ControlChars.NullChar)
            .ST_MY_ID = .ST_MY_ID.PadRight(7, ControlChars.NullChar)
            .ST_PASS_MODE = .ST_PASS_MODE.PadRight(1, " "c)
            .ST_PASS_CODE = .ST_PASS_CODE.PadRight(1, " "c)
            .ST_KY_PASS = .ST_KY_PASS.PadRight(6, " "c)
            .ST_KK_PASS = .ST_KK_PASS.PadRight(6, " "c)
            .ST_HY_PASS = .ST_HY_PASS.PadRight(6, " "c)
            .ST_HK_PASS = .ST_HK_PASS.PadRight(6, " "c)
            .ST_CONNECT = .ST_CONNECT.PadRight(1, " "c)
            .ST_LINE_NO = .ST_LINE_NO.PadRight(1, ControlChars.NullChar)
            .ST_R_RONRI_ACK = .ST_R_RONRI_ACK.PadRight(2, " "c)
            ' Count fields are right-aligned with zeros, so a timeout of "5" becomes "05". The
            ' send-delay default "00" is already full width.
            .ST_TOUT_CNT = .ST_TOUT_CNT.PadLeft(2, "0"c)
            .ST_SEND_DELAY = .ST_SEND_DELAY.PadLeft(2, "0"c)
            .ST_PPP_NAME = .ST_PPP_NAME.PadRight(20, " "c)
            .ST_IP_ADRS1 = .ST_IP_ADRS1.PadLeft(3, "0"c)
            .ST_IP_ADRS2 = .ST_IP_ADRS2.PadLeft(3, "0"c)
            .ST_IP_ADRS3 = .ST_IP_ADRS3.PadLeft(3, "0"c)
            .ST_IP_ADRS4 = .ST_IP_ADRS4.PadLeft(3, "0"c)
            .ST_NINSHO = .ST_NINSHO.PadRight(30, " "c)
            .ST_NINSHO_PASS = .ST_NINSHO_PASS.PadRight(10, " "c)
            .ST_MULTI_FILE_MODE = .ST_MULTI_FILE_MODE.PadRight(1, " "c)
            .ST_CHK_HOST_NAME = .ST_CHK_HOST_NAME.PadRight(1, " "c)
            .ST_HOST_NAME = .ST_HOST_NAME.PadRight(30, " "c)
            .ST_SEC_TO_PRI = .ST_SEC_TO_PRI.PadRight(1, " "c)
            .ST_IP_ADRS1A = .ST_IP_ADRS1A.PadLeft(3, "0"c)
            .ST_IP_ADRS2A = .ST_IP_ADRS2A.PadLeft(3, "0"c)
            .ST_IP_ADRS3A = .ST_IP_ADRS3A.PadLeft(3, "0"c)
            .ST_IP_ADRS4A = .ST_IP_ADRS4A.PadLeft(3, "0"c)
            .ST_PULSEDIAL = .ST_PULSEDIAL.PadRight(1, " "c)
            .ST_NON_FIX_MODE2 = .ST_NON_FIX_MODE2.PadRight(1, " "c)
            .ST_FILE_MADE = .ST_FILE_MADE.PadRight(1, " "c)
            .ST_FILE_CONTINUE = .ST_FILE_CONTINUE.PadRight(1, " "c)
            ' The empty dummy becomes five spaces, which brings the record to 256 bytes when every
            ' other value fits its width.
            .ST_DUMMY = .ST_DUMMY.PadRight(5, " "c)

            'データ出力
            With strRecCNTR
                'センタ名
                intPosition = ms.Position
                ' Write(Char()) emits the encoded bytes with no length prefix, so the seek goes
                ' straight back to intPosition. ReadBytes then takes the 40 bytes of the padded
                ' name, provided each character encodes to one Shift_JIS byte.
                byteWriter2.Write(.ST_CENTER_NAME.ToCharArray)
                byteWriter2.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader2.ReadBytes(.ST_CENTER_NAME.Length), 0, .ST_CENTER_NAME.Length)
                '回線種別
                intPosition = ms.Position
                ' The Write(String) overload puts a length prefix before the text. For strings
                ' under 128 encoded bytes, that prefix is one byte.
                byteWriter.Write(.ST_LINE_TYPE)
                ' The +1 skips that one-byte prefix so only the text bytes are copied. fs receives
                ' .Length bytes, one per character, so the fixed width holds only while each
                ' character encodes to a single byte.
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_LINE_TYPE.Length), 0, .ST_LINE_TYPE.Length)
                '自動ダイアル
                intPosition = ms.Position
                byteWriter.Write(.ST_AUTO_DIAL)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_AUTO_DIAL.Length), 0, .ST_AUTO_DIAL.Length)
                'センタ番号
                intPosition = ms.Position
                byteWriter.Write(.ST_TEL)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_TEL.Length), 0, .ST_TEL.Length)
                'センタ番号(16進数)
                intPosition = ms.Position
                ' Byte j comes from the two characters starting at position 2j+1 of the ID. A
                ' 14-character ID "0102030405060A" is sliced into "01", "02" up to "0A", and each
                ' slice goes to ITB099.change_to_hex. Slices past the end of a shorter ID are
                ' shorter or empty.
                For j = 0 To btYourId.Length - 1
                    btYourId(j) = ITB099.change_to_hex(Mid(.ST_YOUR_ID, (j * 2) + 1, 2))
                Next
                ' The copy in the memory stream is not what reaches the file; fs receives btYourId
                ' itself on the next lines.
                byteWriter.Write(btYourId)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(btYourId, 0, btYourId.Length)
                '自局番号(16進数)
                intPosition = ms.Position
                For j = 0 To btMyId.Length - 1
                    ' The own ID is sliced the same way, two characters per byte, seven bytes in
                    ' all.
                    btMyId(j) = ITB099.change_to_hex(Mid(.ST_MY_ID, (j * 2) + 1, 2))
                Next
                byteWriter.Write(btMyId)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(btMyId, 0, btMyId.Length)
                'パスコード抑止
                intPosition = ms.Position
                byteWriter.Write(.ST_PASS_MODE)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_PASS_MODE.Length), 0, .ST_PASS_MODE.Length)
                'パスコード区分
                intPosition = ms.Position
                byteWriter.Write(.ST_PASS_CODE)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_PASS_CODE.Length), 0, .ST_PASS_CODE.Length)
                '個別□ﾊﾟｽﾜｰﾄﾞ
                intPosition = ms.Position
                byteWriter.Write(.ST_KY_PASS)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_KY_PASS.Length), 0, .ST_KY_PASS.Length)
                '個別×ﾊﾟｽﾜｰﾄﾞ
                intPosition = ms.Position
                byteWriter.Write(.ST_KK_PASS)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_KK_PASS.Length), 0, .ST_KK_PASS.Length)
                '集計□ﾊﾟｽﾜｰﾄﾞ
                intPosition = ms.Position
                byteWriter.Write(.ST_HY_PASS)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_HY_PASS.Length), 0, .ST_HY_PASS.Length)
                '集計×ﾊﾟｽﾜｰﾄﾞ
                intPosition = ms.Position
                byteWriter.Write(.ST_HK_PASS)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_HK_PASS.Length), 0, .ST_HK_PASS.Length)
                '常時接続
                intPosition = ms.Position
                byteWriter.Write(.ST_CONNECT)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_CONNECT.Length), 0, .ST_CONNECT.Length)
                '回線番号
                intPosition = ms.Position
                byteWriter.Write(.ST_LINE_NO)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_LINE_NO.Length), 0, .ST_LINE_NO.Length)
                '無応答時ﾘﾄﾗｲ送信数
                intPosition = ms.Position
                byteWriter.Write(.ST_R_RONRI_ACK)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_R_RONRI_ACK.Length), 0, .ST_R_RONRI_ACK.Length)
                'タイムアウトカウント数
                intPosition = ms.Position
                byteWriter.Write(.ST_TOUT_CNT)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_TOUT_CNT.Length), 0, .ST_TOUT_CNT.Length)
                '送信待ち時間
                intPosition = ms.Position
                byteWriter.Write(.ST_SEND_DELAY)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_SEND_DELAY.Length), 0, .ST_SEND_DELAY.Length)
                'PPP名称
                intPosition = ms.Position
                ' Written through the Shift_JIS writer with the string overload, so the +1 seek
                ' applies as it does for the fields above.
                byteWriter2.Write(.ST_PPP_NAME)
                byteWriter2.Seek(intPosition + 1, SeekOrigin.Begin)
                ' intSpace is how far the name falls short of 20 characters. After PadRight(20),
                ' that is 0 for any name of 20 or fewer characters, so no space bytes follow.
                intSpace = 20 - .ST_PPP_NAME.Length
                fs.Write(byteReader2.ReadBytes(.ST_PPP_NAME.Length), 0, .ST_PPP_NAME.Length)
                intPosition = ms.Position
                For j = 0 To intSpace - 1 Step 1
                    byteSpace(j) = &H20
                Next
                ' All 101 bytes go into the scratch stream. The seek to intPosition + 1 leaves
                ' Position just past the first of them, which is where the next field starts
                ' writing.
                byteWriter.Write(byteSpace)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                ' fs receives only the first intSpace bytes, set to 0x20 (space) by the loop,
                ' taken straight from byteSpace.
                fs.Write(byteSpace, 0, intSpace)
                'IPアドレス１
                intPosition = ms.Position
                byteWriter.Write(.ST_IP_ADRS1)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_IP_ADRS1.Length), 0, .ST_IP_ADRS1.Length)
                'IPアドレス２
                intPosition = ms.Position
                byteWriter.Write(.ST_IP_ADRS2)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_IP_ADRS2.Length), 0, .ST_IP_ADRS2.Length)
                'IPアドレス３
                intPosition = ms.Position
                byteWriter.Write(.ST_IP_ADRS3)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_IP_ADRS3.Length), 0, .ST_IP_ADRS3.Length)
                'IPアドレス４
                intPosition = ms.Position
                byteWriter.Write(.ST_IP_ADRS4)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_IP_ADRS4.Length), 0, .ST_IP_ADRS4.Length)
                '認証ID
                intPosition = ms.Position
                byteWriter.Write(.ST_NINSHO)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_NINSHO.Length), 0, .ST_NINSHO.Length)
                '認証パスワード
                intPosition = ms.Position
                byteWriter.Write(.ST_NINSHO_PASS)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_NINSHO_PASS.Length), 0, .ST_NINSHO_PASS.Length)
                'マルチファイルモード
                intPosition = ms.Position
                byteWriter.Write(.ST_MULTI_FILE_MODE)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_MULTI_FILE_MODE.Length), 0, .ST_MULTI_FILE_MODE.Length)
                '　PC-ホスト名のチェック
                intPosition = ms.Position
                byteWriter.Write(.ST_CHK_HOST_NAME)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_CHK_HOST_NAME.Length), 0, .ST_CHK_HOST_NAME.Length)
                ' ホスト名称
                intPosition = ms.Position
                byteWriter.Write(.ST_HOST_NAME)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_HOST_NAME.Length), 0, .ST_HOST_NAME.Length)
                'ｾｶﾝﾀﾞﾘは副ｾﾝﾀ
                intPosition = ms.Position
                byteWriter.Write(.ST_SEC_TO_PRI)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_SEC_TO_PRI.Length), 0, .ST_SEC_TO_PRI.Length)
                '副センタIPアドレス１
                intPosition = ms.Position
                byteWriter.Write(.ST_IP_ADRS1A)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_IP_ADRS1A.Length), 0, .ST_IP_ADRS1A.Length)
                '副センタIPアドレス２
                intPosition = ms.Position
                byteWriter.Write(.ST_IP_ADRS2A)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_IP_ADRS2A.Length), 0, .ST_IP_ADRS2A.Length)
                '副センタIPアドレス３
                intPosition = ms.Position
                byteWriter.Write(.ST_IP_ADRS3A)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_IP_ADRS3A.Length), 0, .ST_IP_ADRS3A.Length)
                '副センタIPアドレス4
                intPosition = ms.Position
                byteWriter.Write(.ST_IP_ADRS4A)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_IP_ADRS4A.Length), 0, .ST_IP_ADRS4A.Length)
                'ﾌﾟｯｼｭ回線使用
                intPosition = ms.Position
                byteWriter.Write(.ST_PULSEDIAL)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_PULSEDIAL.Length), 0, .ST_PULSEDIAL.Length)
                intPosition = ms.Position
                byteWriter.Write(.ST_NON_FIX_MODE2) '不定型モード
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_NON_FIX_MODE2.Length), 0, .ST_NON_FIX_MODE2.Length)
                intPosition = ms.Position
                byteWriter.Write(.ST_FILE_MADE) 'ファイル作成のみ
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_FILE_MADE.Length), 0, .ST_FILE_MADE.Length)
                intPosition = ms.Position
                byteWriter.Write(.ST_FILE_CONTINUE) 'KEEPモード区分　予備
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_FILE_CONTINUE.Length), 0, .ST_FILE_CONTINUE.Length)
                intPosition = ms.Position
                byteWriter.Write(.ST_DUMMY)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_DUMMY.Length), 0, .ST_DUMMY.Length)
            End With
        End With
        Catch
            ' fs is closed first so its open handle does not block the File.Delete that follows.
            fs.Close()
            System.IO.File.Delete(strFile)
            If (blnMoved = True) Then
                System.IO.File.Move(strFile & ".ITB", strFile)
            End If
            ' Throw with no argument rethrows the original exception with its stack trace, so the
            ' caller sees the real cause after the old file is back in place.
            Throw
        End Try
        ' Reached only when every field has been written without an exception.
        fs.Flush()
        fs.Close()
        Return True
    End Function

    ''' <summary>
    ''' Fills strRecCNTR in three steps. CFTRN (CF010) supplies the center name and number, and
    ''' CFZTCP (CF013) supplies line, ID, password, timeout, PPP, address and host settings; each
    ''' table is loaded, filtered on the chain and vendor codes, and dropped before the next load.
    ''' Fixed defaults then cover the rest. Returns False only when a table fails to load.
    ''' </summary>
    Private Function LP_SetTCPCtlFile() As Boolean
        'TCP/IP個別情報作成
        Dim drConf() As DataRow         'コンフィグ情報
        Dim strWhere As String

        LP_SetTCPCtlFile = False
        '個別情報取得
        If (ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFTRN") = False) Then
            Return False
        End If
        '指定レコードを取得（CF010 取引先ファイル基本情報）
        strWhere = "CF010_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
        ' The filter is a DataTable.Select expression built by quoting the chain and vendor codes
        ' held in ITZ99Z, so only rows for those two codes match.
        strWhere = strWhere & "CF010_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        ' Select returns every matching row, but only the first is used. With no match, the name
        ' and number keep their previous values.
        drConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(strWhere)
        If (drConf.Length() = 0) Then
            'データが存在しない場合はスルー
        Else
            ' A send run takes the sending-side name and telephone columns. Any other mode takes
            ' the receiving-side columns.
            If (ITB099.strProcMode = "SND") Then
                'センタ名
                strRecCNTR.ST_CENTER_NAME = drConf(0).Item("CF010_SND_KANA")
                'センタ番号
                strRecCNTR.ST_TEL = drConf(0).Item("CF010_SND_TEL1")
            Else
                'センタ名
                strRecCNTR.ST_CENTER_NAME = drConf(0).Item("CF010_RCV_KANA")
                'センタ番号
                strRecCNTR.ST_TEL = drConf(0).Item("CF010_RCV_TEL1")
            End If
        End If
        '個別情報解放
        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFTRN")
        '個別情報取得
        If (ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFZTCP") = False) Then
            Return False
        End If
        '指定レコードを取得（CF013 ＴＣＰ相手先システムファイル)
        strWhere = "CF013_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
        strWhere = strWhere & "CF013_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        ' Applies the same chain and vendor filter to the CF013 rows; again only the first match
        ' is read.
        drConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFZTCP").Select(strWhere)
        If (drConf.Length() = 0) Then
            'データが存在しない場合はスルー
        Else
            '回線種別
            strRecCNTR.ST_LINE_TYPE = drConf(0).Item("CF013_LINE_TYPE")
            '局番号(16進数入力)
            strRecCNTR.ST_YOUR_ID = drConf(0).Item("CF013_YOUR_ID")
            '自局番号(16進数入力)
            strRecCNTR.ST_MY_ID = drConf(0).Item("CF013_MY_ID")
            'パスコード区分
            strRecCNTR.ST_PASS_CODE = drConf(0).Item("CF013_PASS_CODE")
            '個別□ｺｰﾄﾞ変換部品パスワード
            strRecCNTR.ST_KY_PASS = drConf(0).Item("CF013_ZG_PASS")
            '個別×ｺｰﾄﾞ変換部品パスワード
            strRecCNTR.ST_KK_PASS = drConf(0).Item("CF013_ZG_PASS")
            '集計□ｺｰﾄﾞ変換部品パスワード
            strRecCNTR.ST_HY_PASS = drConf(0).Item("CF013_ZG_PASS")
            '集計×ｺｰﾄﾞ変換部品パスワード
            strRecCNTR.ST_HK_PASS = drConf(0).Item("CF013_ZG_PASS")
            '常時接続　フラグに変更
            strRecCNTR.ST_CONNECT = drConf(0).Item("CF013_CONNECT")
            'タイムアウトカウント数
            strRecCNTR.ST_TOUT_CNT = drConf(0).Item("CF013_TOUT_CNT")
            'PPP名称
            strRecCNTR.ST_PPP_NAME = drConf(0).Item("CF013_PPP_NAME")
            'IPアドレス1～4
            Dim strSpField() As String = CStr(drConf(0).Item("CF013_IP_ADRS")).Split("."c)
            strRecCNTR.ST_IP_ADRS1 = strSpField(0)
            strRecCNTR.ST_IP_ADRS2 = strSpField(1)
            strRecCNTR.ST_IP_ADRS3 = strSpField(2)
            strRecCNTR.ST_IP_ADRS4 = strSpField(3)
            '認証ID
            strRecCNTR.ST_NINSHO = drConf(0).Item("CF013_NINSHO")
            '認証パスワード
            strRecCNTR.ST_NINSHO_PASS = drConf(0).Item("CF013_NINSHO_PASS")
            'PC - ホスト名称　のチェック
            strRecCNTR.ST_CHK_HOST_NAME = drConf(0).Item("CF013_CHK_HOST_NAME")
            'ホスト名称
            strRecCNTR.ST_HOST_NAME = drConf(0).Item("CF013_HOST_NAME")
            'プッシュ回線使用
            strRecCNTR.ST_PULSEDIAL = drConf(0).Item("CF013_PULSEDIAL")
        End If
        '個別情報解放
        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFZTCP")

        '初期値設定
        strRecCNTR.ST_AUTO_DIAL = ""                    '自動ダイヤル方式
        ' These fixed values are set on every call, whether or not the tables had rows, and none
        ' comes from configuration. The empty auto-dial and line number later pad to a single NUL
        ' byte, and the secondary addresses are already three digits wide.
        strRecCNTR.ST_LINE_NO = ""                      '回線番号
        strRecCNTR.ST_PASS_MODE = "0"                'パスコード抑止
        strRecCNTR.ST_R_RONRI_ACK = "15"     'ﾘﾄﾗｲ送信数 0でなく15に　通信失敗で停止回避
        strRecCNTR.ST_SEND_DELAY = "00"      '送信待ち時間
        strRecCNTR.ST_MULTI_FILE_MODE = "0"             'マルチファイルモード
        strRecCNTR.ST_SEC_TO_PRI = "0"         'セカンダリは副センタ
        strRecCNTR.ST_IP_ADRS1A = "000"            '副センタIPアドレス1
        strRecCNTR.ST_IP_ADRS2A = "000"            '副センタIPアドレス2
        strRecCNTR.ST_IP_ADRS3A = "000"            '副センタIPアドレス3
        strRecCNTR.ST_IP_ADRS4A = "000"            '副センタIPアドレス4
        strRecCNTR.ST_NON_FIX_MODE2 = "0"              '不定型モード
        strRecCNTR.ST_FILE_MADE = "0"              'ファイル作成のみ
        strRecCNTR.ST_FILE_CONTINUE = "0"             '継続区分
        strRecCNTR.ST_DUMMY = ""                        'ダミー

        ' Reached only when both tables loaded.
        LP_SetTCPCtlFile = True

    End Function

    ''' <summary>
    ''' Writes SOSNFL (send) or JUSNFL (receive) in the application folder and keeps the previous
    ''' file as .ITB. Only entry 0 carries partner data; entries 1 to 19 keep the defaults. Returns
    ''' False and restores the previous file, if any, when LP_SetTCPSRFile fails.
    ''' </summary>
    Public Function CreateTCPSRFile() As Boolean

        '送受信管理ファイル作成
        Dim i, j, intSpace As Integer
        ' Serves the same space-fill scratch role as in CreateTCPCtlFile, 101 bytes of which only
        ' intSpace reach the file.
        Dim byteSpace(100) As Byte
        Dim strFile As String
        Dim blnMoved As Boolean = False

        'ファイル名称
        If (ITB099.strProcMode = "SND") Then
            ' Only "SND" selects SOSNFL; any other mode writes JUSNFL.
            strFile = ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL")
        Else
            strFile = ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL")
        End If

        ' Uses the same single-generation backup as the control file: an older .ITB is deleted so
        ' that the move cannot fail on an existing target.
        If (System.IO.File.Exists(strFile)) Then
            'ファイル有れば前回ファイルは削除
            If (System.IO.File.Exists(strFile & ".ITB") = True) Then
                System.IO.File.Delete(strFile & ".ITB")
            End If
            System.IO.File.Move(strFile, strFile & ".ITB")
            ' Set only after the move, so the failure path below restores a file only if this call
            ' moved one aside.
            blnMoved = True
        End If
        '可変長ファイルあれば処理後退避
        If (System.IO.File.Exists(strFile & "EX")) Then
            'ファイル有れば前回ファイルは削除
            If (System.IO.File.Exists(strFile & "EX.ITB") = True) Then
                System.IO.File.Delete(strFile & "EX.ITB")
            End If
            ' The variable-length companion file, if present, is moved to EX.ITB the same way.
            ' blnMoved tracks only the main file, so the failure path moves only the main file
            ' back.
            System.IO.File.Move(strFile & "EX", strFile & "EX.ITB")
        End If

        '送受信管理ファイルレイアウト初期化
        strRecSR.Initialize()

        'DBから送受信管理ファイル作成に必要なデータ取得
        If (LP_SetTCPSRFile() = False) Then
            ' Moving the copy back only when this call made it leaves no file in place when none
            ' existed before.
            If (blnMoved = True) Then
                System.IO.File.Move(strFile & ".ITB", strFile)
            End If
            Return False
        End If
        'ファイル書き込み処理
        Dim fs As System.IO.FileStream = New System.IO.FileStream(strFile, System.IO.FileMode.Create)
        ' Uses the same scratch-stream scheme as CreateTCPCtlFile. Shift_JIS serves the slip names
        ' and the DOS paths, and the default encoding serves everything else.
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
        Dim byteReader As System.IO.BinaryReader = New System.IO.BinaryReader(ms)
        Dim byteReader2 As System.IO.BinaryReader = New System.IO.BinaryReader(ms, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Dim byteWriter As System.IO.BinaryWriter = New System.IO.BinaryWriter(ms)
        Dim byteWriter2 As System.IO.BinaryWriter = New System.IO.BinaryWriter(ms, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Dim intPosition As Integer

        ' Padding first brings each value to its fixed width; the loops below then write the
        ' values run by run.
        With strRecSR

            '先頭の項目
            .ST_DATE = .ST_DATE.PadRight(16, " "c)

            'いっぱいあるもの
            For i = 0 To 19 Step 1
                ' Names are filled with NUL characters, so an empty name becomes 20 zero bytes.
                .ST_DEN_NAME(i) = .ST_DEN_NAME(i).PadRight(20, ControlChars.NullChar)
                ' Numeric fields are zero-filled on the left, so "120" becomes "00120".
                .ST_REC_SIZE(i) = .ST_REC_SIZE(i).PadLeft(5, "0"c)
                .ST_DB_SIZE(i) = .ST_DB_SIZE(i).PadLeft(5, "0"c)
                .ST_DB_STRUCT(i).ST_COMPRESS = .ST_DB_STRUCT(i).ST_COMPRESS.PadRight(1, " "c)
                .ST_DB_STRUCT(i).ST_TRAN_MODE = .ST_DB_STRUCT(i).ST_TRAN_MODE.PadRight(1, " "c)
                .ST_AUTO_TIME(i).ST_AUTO_DATE = .ST_AUTO_TIME(i).ST_AUTO_DATE.PadRight(8, " "c)
                .ST_AUTO_TIME(i).ST_AUTO_TIME = .ST_AUTO_TIME(i).ST_AUTO_TIME.PadRight(5, " "c)
                .ST_SND_DEL(i) = .ST_SND_DEL(i).PadRight(1, " "c)
                ' Paths and short file names are filled with NUL rather than spaces, so the
                ' default empty path becomes 50 zero bytes.
                .ST_DOS_FILE(i) = .ST_DOS_FILE(i).PadRight(50, ControlChars.NullChar)
                .ST_CF_CODE(i) = .ST_CF_CODE(i).PadRight(1, " "c)
                .ST_CYCLE_USE(i) = .ST_CYCLE_USE(i).PadRight(1, " "c)
                .ST_FILE_NAME(i) = .ST_FILE_NAME(i).PadRight(12, ControlChars.NullChar)
                .ST_CYCLE(i) = .ST_CYCLE(i).PadLeft(2, "0"c)
                .ST_SJIS(i) = .ST_SJIS(i).PadRight(1, " "c)
                .ST_ORG_TBL(i) = .ST_ORG_TBL(i).PadRight(1, " "c)
                .ST_CRLF_STRUCT(i).ST_CRLF_TYPE = .ST_CRLF_STRUCT(i).ST_CRLF_TYPE.PadRight(1, " "c)
                ' The default interval "0120" has four characters and becomes "00120" here.
                .ST_CRLF_STRUCT(i).ST_INTERVAL = .ST_CRLF_STRUCT(i).ST_INTERVAL.PadLeft(5, "0"c)
                .ST_CRLF_STRUCT(i).ST_CODELEN = .ST_CRLF_STRUCT(i).ST_CODELEN.PadRight(1, " "c)
                ' The empty return code becomes four spaces. The one-character code-length default
                ' "2" needs no padding.
                .ST_CRLF_STRUCT(i).ST_CODE = .ST_CRLF_STRUCT(i).ST_CODE.PadRight(4, " "c)
                .ST_AUX_CHAR(i) = .ST_AUX_CHAR(i).PadRight(1, ControlChars.NullChar)
                .ST_AUX_STRUCT(i).STR_AUX = .ST_AUX_STRUCT(i).STR_AUX.PadRight(17, ControlChars.NullChar)
                .ST_AUX_STRUCT(i).STR_AUX_CHECK = .ST_AUX_STRUCT(i).STR_AUX_CHECK.PadRight(1, " "c)
                .ST_ACCS_MODE(i) = .ST_ACCS_MODE(i).PadRight(1, " "c)
                .ST_KY_CHAR(i) = .ST_KY_CHAR(i).PadRight(1, " "c)
                .ST_KY_ACCESS(i) = .ST_KY_ACCESS(i).PadRight(6, " "c)
                .ST_KK_CHAR(i) = .ST_KK_CHAR(i).PadRight(1, " "c)
                .ST_KK_ACCESS(i) = .ST_KK_ACCESS(i).PadRight(6, " "c)
                .ST_SHY_CHAR(i) = .ST_SHY_CHAR(i).PadRight(1, " "c)
                .ST_SHY_ACCESS(i) = .ST_SHY_ACCESS(i).PadRight(6, " "c)
                .ST_SHK_CHAR(i) = .ST_SHK_CHAR(i).PadRight(1, " "c)
                .ST_SHK_ACCESS(i) = .ST_SHK_ACCESS(i).PadRight(6, " "c)
                .ST_SY_CHAR(i) = .ST_SY_CHAR(i).PadRight(1, " "c)
                .ST_SY_ACCESS(i) = .ST_SY_ACCESS(i).PadRight(6, " "c)
                .ST_FILE_APPEND(i) = .ST_FILE_APPEND(i).PadRight(1, " "c)
                ' Empty log fields become 11 and 9 spaces.
                .ST_LOG_STRUCT(i).ST_LOG_DATETIME = .ST_LOG_STRUCT(i).ST_LOG_DATETIME.PadRight(11, " "c)
                .ST_LOG_STRUCT(i).ST_LOG_RESULT = .ST_LOG_STRUCT(i).ST_LOG_RESULT.PadRight(9, " "c)
                .ST_ZEROSENDMODE(i) = .ST_ZEROSENDMODE(i).PadRight(1, " "c)
                .ST_EOFMODE(i) = .ST_EOFMODE(i).PadRight(1, " "c)
                .ST_NONFIXEDLEN(i) = .ST_NONFIXEDLEN(i).PadRight(1, " "c)
            Next i

            '先作成日時
            intPosition = ms.Position
            ' Written with the string overload, so the +1 skips the length prefix. The 16 date
            ' bytes, spaces by default, open the file.
            byteWriter.Write(.ST_DATE)
            byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
            fs.Write(byteReader.ReadBytes(.ST_DATE.Length), 0, .ST_DATE.Length)

            '20件の管理情報
            For i = 0 To 19 Step 1
                '伝票名称
                intPosition = ms.Position
                ' Names go through the Shift_JIS writer. As with the PPP name, intSpace is 0 once
                ' a name is padded to 20, so no extra spaces follow.
                byteWriter2.Write(.ST_DEN_NAME(i))
                byteWriter2.Seek(intPosition + 1, SeekOrigin.Begin)
                intSpace = 20 - .ST_DEN_NAME(i).Length
                fs.Write(byteReader2.ReadBytes(.ST_DEN_NAME(i).Length), 0, .ST_DEN_NAME(i).Length)
                intPosition = ms.Position
                For j = 0 To intSpace - 1 Step 1
                    byteSpace(j) = &H20
                Next
                byteWriter.Write(byteSpace)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteSpace, 0, intSpace)
            Next i
            'レコード長
            For i = 0 To 19 Step 1
                ' From here on, each field is a run of 20 values written with Write(Char()). That
                ' overload adds no length prefix, so the seek returns to intPosition itself rather
                ' than one byte past it.
                intPosition = ms.Position
                byteWriter.Write(.ST_REC_SIZE(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_REC_SIZE(i).Length), 0, .ST_REC_SIZE(i).Length)
            Next i
            '展開ファイル長
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_DB_SIZE(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_DB_SIZE(i).Length), 0, .ST_DB_SIZE(i).Length)
            Next i
            '圧縮指定
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_DB_STRUCT(i).ST_COMPRESS.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_DB_STRUCT(i).ST_COMPRESS.Length), 0, .ST_DB_STRUCT(i).ST_COMPRESS.Length)
            Next i
            '通信形態
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_DB_STRUCT(i).ST_TRAN_MODE.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_DB_STRUCT(i).ST_TRAN_MODE.Length), 0, .ST_DB_STRUCT(i).ST_TRAN_MODE.Length)
            Next i
            '自動通信実行時間指定(年月日時分)
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_AUTO_TIME(i).ST_AUTO_DATE.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_AUTO_TIME(i).ST_AUTO_DATE.Length), 0, .ST_AUTO_TIME(i).ST_AUTO_DATE.Length)
            Next i
            ' The time values form their own run, after all 20 dates.
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_AUTO_TIME(i).ST_AUTO_TIME.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_AUTO_TIME(i).ST_AUTO_TIME.Length), 0, .ST_AUTO_TIME(i).ST_AUTO_TIME.Length)
            Next i
            '送信ファイル消去区分
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_SND_DEL(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_SND_DEL(i).Length), 0, .ST_SND_DEL(i).Length)
            Next i
            'DOSファイル名
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                ' Written through the Shift_JIS writer with the string overload, so the prefix is
                ' skipped with +1; each path takes 50 bytes.
                byteWriter2.Write(.ST_DOS_FILE(i))
                byteWriter2.Seek(intPosition + 1, SeekOrigin.Begin)
                ' intSpace is 50 minus the padded length, so 0. LP_SetTCPSRFile refuses a path
                ' longer than 50 characters, so it is never negative.
                intSpace = 50 - .ST_DOS_FILE(i).Length
                fs.Write(byteReader2.ReadBytes(.ST_DOS_FILE(i).Length), 0, .ST_DOS_FILE(i).Length)
                intPosition = ms.Position
                For j = 0 To intSpace - 1 Step 1
                    byteSpace(j) = &H20
                Next
                byteWriter.Write(byteSpace)
                byteWriter.Seek(intPosition + 1, SeekOrigin.Begin)
                fs.Write(byteSpace, 0, intSpace)
            Next i
            'CF変換区分
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_CF_CODE(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_CF_CODE(i).Length), 0, .ST_CF_CODE(i).Length)
            Next i
            '世代管理
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_CYCLE_USE(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_CYCLE_USE(i).Length), 0, .ST_CYCLE_USE(i).Length)
            Next i
            '短縮ファイル名
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_FILE_NAME(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_FILE_NAME(i).Length), 0, .ST_FILE_NAME(i).Length)
            Next i
            '世代
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_CYCLE(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_CYCLE(i).Length), 0, .ST_CYCLE(i).Length)
            Next i
            'SJIS区分
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_SJIS(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_SJIS(i).Length), 0, .ST_SJIS(i).Length)
            Next i
            'コードテーブル
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_ORG_TBL(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_ORG_TBL(i).Length), 0, .ST_ORG_TBL(i).Length)
            Next i
            'ＣＲ区分
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_CRLF_STRUCT(i).ST_CRLF_TYPE.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_CRLF_STRUCT(i).ST_CRLF_TYPE.Length), 0, .ST_CRLF_STRUCT(i).ST_CRLF_TYPE.Length)
            Next i
            'レコード間隔
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_CRLF_STRUCT(i).ST_INTERVAL.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_CRLF_STRUCT(i).ST_INTERVAL.Length), 0, .ST_CRLF_STRUCT(i).ST_INTERVAL.Length)
            Next i
            '文字数
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_CRLF_STRUCT(i).ST_CODELEN.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_CRLF_STRUCT(i).ST_CODELEN.Length), 0, .ST_CRLF_STRUCT(i).ST_CODELEN.Length)
            Next i
            '復帰コード
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_CRLF_STRUCT(i).ST_CODE.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_CRLF_STRUCT(i).ST_CODE.Length), 0, .ST_CRLF_STRUCT(i).ST_CODE.Length)
            Next i
            '補助区分
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_AUX_CHAR(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_AUX_CHAR(i).Length), 0, .ST_AUX_CHAR(i).Length)
            Next i
            '補助内容
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                ' The 17-byte contents of all 20 entries are written first, then the 1-byte check
                ' flags, 340 and 20 bytes.
                byteWriter.Write(.ST_AUX_STRUCT(i).STR_AUX.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_AUX_STRUCT(i).STR_AUX.Length), 0, .ST_AUX_STRUCT(i).STR_AUX.Length)
            Next i
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_AUX_STRUCT(i).STR_AUX_CHECK.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_AUX_STRUCT(i).STR_AUX_CHECK.Length), 0, .ST_AUX_STRUCT(i).STR_AUX_CHECK.Length)
            Next i
            'アクセスモード
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_ACCS_MODE(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_ACCS_MODE(i).Length), 0, .ST_ACCS_MODE(i).Length)
            Next i
            '個別データ
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_KY_CHAR(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_KY_CHAR(i).Length), 0, .ST_KY_CHAR(i).Length)
            Next i
            '個別アクセス
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_KY_ACCESS(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_KY_ACCESS(i).Length), 0, .ST_KY_ACCESS(i).Length)
            Next i
            '個別誤り
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_KK_CHAR(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_KK_CHAR(i).Length), 0, .ST_KK_CHAR(i).Length)
            Next i
            '個別アクセス
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_KK_ACCESS(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_KK_ACCESS(i).Length), 0, .ST_KK_ACCESS(i).Length)
            Next i
            '全伝票集計
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_SHY_CHAR(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_SHY_CHAR(i).Length), 0, .ST_SHY_CHAR(i).Length)
            Next i
            '全伝票集計アクセス
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_SHY_ACCESS(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_SHY_ACCESS(i).Length), 0, .ST_SHY_ACCESS(i).Length)
            Next i
            '全伝票誤り集計
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_SHK_CHAR(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_SHK_CHAR(i).Length), 0, .ST_SHK_CHAR(i).Length)
            Next i
            '全伝票誤り集計アクセス
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_SHK_ACCESS(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_SHK_ACCESS(i).Length), 0, .ST_SHK_ACCESS(i).Length)
            Next i
            '全センタ集計
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_SY_CHAR(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_SY_CHAR(i).Length), 0, .ST_SY_CHAR(i).Length)
            Next i
            '全センタ集計アクセス
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_SY_ACCESS(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_SY_ACCESS(i).Length), 0, .ST_SY_ACCESS(i).Length)
            Next i
            'ファイルのアペンド
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_FILE_APPEND(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_FILE_APPEND(i).Length), 0, .ST_FILE_APPEND(i).Length)
            Next i
            '前回通信日時/結果
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_LOG_STRUCT(i).ST_LOG_DATETIME.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_LOG_STRUCT(i).ST_LOG_DATETIME.Length), 0, .ST_LOG_STRUCT(i).ST_LOG_DATETIME.Length)
            Next i
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_LOG_STRUCT(i).ST_LOG_RESULT.ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_LOG_STRUCT(i).ST_LOG_RESULT.Length), 0, .ST_LOG_STRUCT(i).ST_LOG_RESULT.Length)
            Next i
            '明細0
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_ZEROSENDMODE(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_ZEROSENDMODE(i).Length), 0, .ST_ZEROSENDMODE(i).Length)
            Next i
            'EOF圧縮抑止モード
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_EOFMODE(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_EOFMODE(i).Length), 0, .ST_EOFMODE(i).Length)
            Next i
            '可変長レイアウト管理
            For i = 0 To 19 Step 1
                intPosition = ms.Position
                byteWriter.Write(.ST_NONFIXEDLEN(i).ToCharArray)
                byteWriter.Seek(intPosition, SeekOrigin.Begin)
                fs.Write(byteReader.ReadBytes(.ST_NONFIXEDLEN(i).Length), 0, .ST_NONFIXEDLEN(i).Length)
            Next i
            '最後にダミー
            intPosition = ms.Position
            ' ST_DUMMY is empty, so this writes nothing, and the file ends after 4096 bytes: 16
            ' for the date plus 204 for each of the 20 entries.
            byteWriter.Write(.ST_DUMMY.ToCharArray)
            byteWriter.Seek(intPosition, SeekOrigin.Begin)
            fs.Write(byteReader.ReadBytes(.ST_DUMMY.Length), 0, .ST_DUMMY.Length)

        End With
        ' Reached only when every run has been written.
        fs.Flush()
        fs.Close()

        Return True

    End Function

    ''' <summary>
    ''' Sets defaults for all 20 entries, then fills entry 0 from two tables. CFZTCP (CF013)
    ''' supplies one code that is copied into six flags. CFSNDRCV (CF019), further filtered by
    ''' direction, a fixed '3' and ITB099.strFileID, supplies the slip name, sizes, data path and
    ''' access keys. Returns False when either table fails to load or the resolved path exceeds 50
    ''' characters; entries 1 to 19 keep the defaults.
    ''' </summary>
    Private Function LP_SetTCPSRFile() As Boolean
        'TCP/IP送受信管理ファイル作成

        'レイアウト初期化
        Dim i As Integer
        ' Requires Initialize to have run, because the loop indexes every array; CreateTCPSRFile
        ' calls it just before this function.
        strRecSR.ST_DATE = String.Empty
        strRecSR.ST_DUMMY = String.Empty
        For i = 0 To 19 Step 1
            strRecSR.ST_DEN_NAME(i) = String.Empty
            ' The default record length "00120" and expanded length "02048" are already five
            ' characters, so padding leaves them unchanged.
            strRecSR.ST_REC_SIZE(i) = "00120"
            strRecSR.ST_DB_SIZE(i) = "02048"
            strRecSR.ST_DB_STRUCT(i).ST_COMPRESS = "0"
            strRecSR.ST_DB_STRUCT(i).ST_TRAN_MODE = "0"
            strRecSR.ST_AUTO_TIME(i).ST_AUTO_DATE = String.Empty
            strRecSR.ST_AUTO_TIME(i).ST_AUTO_TIME = String.Empty
            strRecSR.ST_SND_DEL(i) = "0"
            strRecSR.ST_DOS_FILE(i) = String.Empty
            ' "E" is the default for the conversion and individual-data flags, and "H" for the
            ' auxiliary flag; each is one character wide.
            strRecSR.ST_CF_CODE(i) = "E"
            strRecSR.ST_CYCLE_USE(i) = "0"
            strRecSR.ST_FILE_NAME(i) = String.Empty
            strRecSR.ST_CYCLE(i) = "01"
            strRecSR.ST_SJIS(i) = "0"
            strRecSR.ST_ORG_TBL(i) = String.Empty
            strRecSR.ST_CRLF_STRUCT(i).ST_CRLF_TYPE = "0"
            ' This default has four characters; the writer left-pads it to "00120".
            strRecSR.ST_CRLF_STRUCT(i).ST_INTERVAL = "0120"
            strRecSR.ST_CRLF_STRUCT(i).ST_CODELEN = "2"
            strRecSR.ST_CRLF_STRUCT(i).ST_CODE = String.Empty
            strRecSR.ST_AUX_CHAR(i) = "H"
            strRecSR.ST_AUX_STRUCT(i).STR_AUX = String.Empty
            strRecSR.ST_AUX_STRUCT(i).STR_AUX_CHECK = "0"
            strRecSR.ST_ACCS_MODE(i) = "0"
            strRecSR.ST_KY_CHAR(i) = "E"
            strRecSR.ST_KY_ACCESS(i) = String.Empty
            strRecSR.ST_KK_CHAR(i) = String.Empty
            strRecSR.ST_KK_ACCESS(i) = String.Empty
            strRecSR.ST_SHY_CHAR(i) = String.Empty
            strRecSR.ST_SHY_ACCESS(i) = String.Empty
            strRecSR.ST_SHK_CHAR(i) = String.Empty
            strRecSR.ST_SHK_ACCESS(i) = String.Empty
            strRecSR.ST_SY_CHAR(i) = String.Empty
            strRecSR.ST_SY_ACCESS(i) = String.Empty
            strRecSR.ST_FILE_APPEND(i) = "0"
            strRecSR.ST_LOG_STRUCT(i).ST_LOG_DATETIME = String.Empty
            strRecSR.ST_LOG_STRUCT(i).ST_LOG_RESULT = String.Empty
            strRecSR.ST_EOFMODE(i) = "0"
            strRecSR.ST_ZEROSENDMODE(i) = "0"
            strRecSR.ST_NONFIXEDLEN(i) = "0"
        Next i

        '個別情報取得
        Dim drConf() As DataRow         'コンフィグ情報
        Dim strWhere As String
        Dim drSub() As DataRow          '追加情報

        ' The defaults above stay in strRecSR even when this function then returns False;
        ' CreateTCPSRFile then writes nothing.
        LP_SetTCPSRFile = False
        If (ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFZTCP") = False) Then

            ' A failed CFZTCP load returns before CF019 is read, and no new file is written.
            Return False
        End If
        '指定レコードを取得（CF013 ＴＣＰ相手先システムファイル)
        strWhere = "CF013_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
        strWhere = strWhere & "CF013_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        drConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFZTCP").Select(strWhere)
        ' With a CF013 match, its pass-code value replaces six flags of entry 0: the "E" defaults
        ' and the empty error and totals flags alike. With no match they stay "E" or empty.
        If (drConf.Length() = 0) Then
            'データが存在しない場合はスルー
        Else
            'パスコード区分
            strRecSR.ST_CF_CODE(0) = drConf(0).Item("CF013_PASS_CODE")
            '個別データ
            strRecSR.ST_KY_CHAR(0) = drConf(0).Item("CF013_PASS_CODE")
            '個別誤り
            strRecSR.ST_KK_CHAR(0) = drConf(0).Item("CF013_PASS_CODE")
            '全伝票集計
            strRecSR.ST_SHY_CHAR(0) = drConf(0).Item("CF013_PASS_CODE")
            '全伝票誤り集計
            strRecSR.ST_SHK_CHAR(0) = drConf(0).Item("CF013_PASS_CODE")
            '全センタ集計
            strRecSR.ST_SY_CHAR(0) = drConf(0).Item("CF013_PASS_CODE")
        End If
        '個別情報解放
        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFZTCP")
        '個別情報取得
        If (ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFSNDRCV") = False) Then

            Return False
        End If
        '指定レコードを取得（CF019 送受信管理ファイル作成に必要なデータ)
        strWhere = "CF019_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
        strWhere = strWhere & "CF019_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' AND "
        ' The direction code is '1' for a send run and '2' for any other mode.
        If (ITB099.strProcMode = "SND") Then
            strWhere = strWhere & "CF019_SR_KBN = '1' AND "
        Else
            strWhere = strWhere & "CF019_SR_KBN = '2' AND "
        End If
        ' PRT_NO is fixed at '3', so only rows with that value and the current strFileID are
        ' selected.
        strWhere = strWhere & "CF019_PRT_NO = '3' AND "
        strWhere = strWhere & "CF019_FILE_ID = '" & ITB099.strFileID & "'"
        ' Only the first matching row is used. With none, entry 0 keeps its defaults and
        ' ITB099.strFilePath is not set.
        drConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strWhere)
        If (drConf.Length() = 0) Then
            'データが存在しない場合はスルー
        Else
            '伝票名称
            strRecSR.ST_DEN_NAME(0) = drConf(0).Item("CF019_DATA_NM")
            'レコード長
            strRecSR.ST_REC_SIZE(0) = drConf(0).Item("CF019_REC_SIZE")
            '展開ファイル長
            strRecSR.ST_DB_SIZE(0) = drConf(0).Item("CF019_DB_SIZE")
            'DOSファイル
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drSub) = True Then
                strRecSR.ST_DOS_FILE(0) = ITZ99Z.Combine(drSub(0).Item("VALUE"), drConf(0).Item("CF019_PC_FILE_NM"))
                ' The ".dt0" extension is added after the join, so a file name "ABC" ends as
                ' "ABC.dt0".
                strRecSR.ST_DOS_FILE(0) = strRecSR.ST_DOS_FILE(0) & ".dt0"
            Else
                'システム情報無し
                strRecSR.ST_DOS_FILE(0) = drConf(0).Item("CF019_PC_FILE_NM") & ".dt0"
            End If

            ' GetFullPath makes a relative result absolute against the process's current
            ' directory, such as the bare name used when WKPATH is missing. The length check then
            ' measures what will actually be stored.
            strRecSR.ST_DOS_FILE(0) = System.IO.Path.GetFullPath(strRecSR.ST_DOS_FILE(0))
            ' The path field is 50 bytes wide, so a longer path is logged and refused. CFSNDRCV is
            ' dropped before this early return, just as on the normal exit.
            If (strRecSR.ST_DOS_FILE(0).Length > 50) Then
                ITZ99Z.WriteLog({"ClsITB022", "LP_SetTCPSRFile", strRecSR.ST_DOS_FILE(0)})
                ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFSNDRCV")
                Return False
            End If
            ' The accepted path is also stored in ITB099.strFilePath.
            ITB099.strFilePath = strRecSR.ST_DOS_FILE(0)
            '短縮ファイル名
            strRecSR.ST_FILE_NAME(0) = drConf(0).Item("CF019_CT_FILE_NM")
            'SJIS区分
            strRecSR.ST_SJIS(0) = drConf(0).Item("CF019_SJIS")
            'コードテーブル
            strRecSR.ST_ORG_TBL(0) = drConf(0).Item("CF019_ORG_TBL")
            '個別アクセス
            strRecSR.ST_KY_ACCESS(0) = drConf(0).Item("CF019_ZFA_KEY")
            '個別アクセス
            strRecSR.ST_KK_ACCESS(0) = drConf(0).Item("CF019_ZFA_KEY")
            '全伝票集計アクセス
            strRecSR.ST_SHY_ACCESS(0) = drConf(0).Item("CF019_ZFA_KEY")
            '全伝票誤り集計アクセス
            strRecSR.ST_SHK_ACCESS(0) = drConf(0).Item("CF019_ZFA_KEY")
            '全センタ集計アクセス
            strRecSR.ST_SY_ACCESS(0) = drConf(0).Item("CF019_ZFA_KEY")

        End If
        '個別情報解放
        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFSNDRCV")
        ' Reached whether or not CF019 had a matching row.
        Return True
    End Function

    ''' <summary>
    ''' Reads Cntrfl back into strRecCNTR using the same field widths, in the same order, as
    ''' CreateTCPCtlFile writes them, 256 bytes in all. Returns False, after logging, only when the
    ''' file cannot be opened.
    ''' </summary>
    Private Function LP_ReadTCPCtlFile() As Boolean
        'TCP/IP制御ファイル読込

        Dim mfsItb As System.IO.FileStream
        Dim brItb As System.IO.BinaryReader
        Dim i As Integer

        '入力ファイルオープン（制御ファイルはWORKにある）
        Try
            ' The file is opened as "CNTRFL". Windows file names are not case-sensitive by
            ' default, so this matches the file the writer creates as "Cntrfl".
            mfsItb = New System.IO.FileStream(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFL"), System.IO.FileMode.Open)
            brItb = New System.IO.BinaryReader(mfsItb)
        Catch ex As Exception
            mfsItb = Nothing
            ITZ99Z.WriteLog({"ClsITB022", "LP_ReadTCPCtlFile", ex.Message})
            Return False
        End Try

        ' Each ReadBytes count equals a width set by the writer's padding. BinaryReader.ReadBytes
        ' returns a shorter array at end of file instead of throwing, so a truncated file yields
        ' short values rather than an error.
        strRecCNTR.ST_CENTER_NAME = ITB099.BArrayToStr(brItb.ReadBytes(40))
        strRecCNTR.ST_LINE_TYPE = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_AUTO_DIAL = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_TEL = ITB099.BArrayToStr(brItb.ReadBytes(40))
        ' The two IDs are read as 7 raw bytes each and passed to BArrayToHex with a count of 7,
        ' matching the 7 bytes the writer built from hex text.
        strRecCNTR.ST_YOUR_ID = ITB099.BArrayToHex(brItb.ReadBytes(7), 7)
        strRecCNTR.ST_MY_ID = ITB099.BArrayToHex(brItb.ReadBytes(7), 7)
        strRecCNTR.ST_PASS_MODE = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_PASS_CODE = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_KY_PASS = ITB099.BArrayToStr(brItb.ReadBytes(6))
        strRecCNTR.ST_KK_PASS = ITB099.BArrayToStr(brItb.ReadBytes(6))
        strRecCNTR.ST_HY_PASS = ITB099.BArrayToStr(brItb.ReadBytes(6))
        strRecCNTR.ST_HK_PASS = ITB099.BArrayToStr(brItb.ReadBytes(6))
        strRecCNTR.ST_CONNECT = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_LINE_NO = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_R_RONRI_ACK = ITB099.BArrayToStr(brItb.ReadBytes(2))
        strRecCNTR.ST_TOUT_CNT = ITB099.BArrayToStr(brItb.ReadBytes(2))
        strRecCNTR.ST_SEND_DELAY = ITB099.BArrayToStr(brItb.ReadBytes(2))
        ' The PPP name, which the writer encoded in Shift_JIS, goes through BArrayToNStr rather
        ' than BArrayToStr.
        strRecCNTR.ST_PPP_NAME = ITB099.BArrayToNStr(brItb.ReadBytes(20))
        strRecCNTR.ST_IP_ADRS1 = ITB099.BArrayToStr(brItb.ReadBytes(3))
        strRecCNTR.ST_IP_ADRS2 = ITB099.BArrayToStr(brItb.ReadBytes(3))
        strRecCNTR.ST_IP_ADRS3 = ITB099.BArrayToStr(brItb.ReadBytes(3))
        strRecCNTR.ST_IP_ADRS4 = ITB099.BArrayToStr(brItb.ReadBytes(3))
        strRecCNTR.ST_NINSHO = ITB099.BArrayToStr(brItb.ReadBytes(30))
        strRecCNTR.ST_NINSHO_PASS = ITB099.BArrayToStr(brItb.ReadBytes(10))
        strRecCNTR.ST_MULTI_FILE_MODE = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_CHK_HOST_NAME = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_HOST_NAME = ITB099.BArrayToStr(brItb.ReadBytes(30))
        strRecCNTR.ST_SEC_TO_PRI = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_IP_ADRS1A = ITB099.BArrayToStr(brItb.ReadBytes(3))
        strRecCNTR.ST_IP_ADRS2A = ITB099.BArrayToStr(brItb.ReadBytes(3))
        strRecCNTR.ST_IP_ADRS3A = ITB099.BArrayToStr(brItb.ReadBytes(3))
        strRecCNTR.ST_IP_ADRS4A = ITB099.BArrayToStr(brItb.ReadBytes(3))
        strRecCNTR.ST_PULSEDIAL = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_NON_FIX_MODE2 = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_FILE_MADE = ITB099.BArrayToStr(brItb.ReadBytes(1))
        strRecCNTR.ST_FILE_CONTINUE = ITB099.BArrayToStr(brItb.ReadBytes(1))
        ' The five dummy bytes end the 256-byte record; nothing after them is read.
        strRecCNTR.ST_DUMMY = ITB099.BArrayToStr(brItb.ReadBytes(5))

        ' Closing the BinaryReader also closes its underlying stream, so the later Close on mfsItb
        ' has no further effect.
        brItb.Close()
        brItb = Nothing
        mfsItb.Close()
        Return True
    End Function

    ''' <summary>
    ''' Reads SOSNFL for a send run, or JUSNFL otherwise, into strRecSR: one 20-entry run per field,
    ''' in the writer's order, 4096 bytes in all. The trailing dummy is not read. Returns False,
    ''' after logging, only when the file cannot be opened.
    ''' </summary>
    Private Function LP_ReadTCPSRFile() As Boolean
        'TCP/IP送信管理ファイル読込

        Dim mfsItb As System.IO.FileStream
        Dim brItb As System.IO.BinaryReader
        Dim i As Integer

        '入力ファイルオープン（管理ファイルは送受信フォルダにある）
        Try
            ' The mode must match the run that wrote the file, since each mode reads only its own
            ' file name.
            If (ITB099.strProcMode = "SND") Then
                mfsItb = New System.IO.FileStream(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFL"), System.IO.FileMode.Open)
            Else
                mfsItb = New System.IO.FileStream(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFL"), System.IO.FileMode.Open)
            End If
            brItb = New System.IO.BinaryReader(mfsItb)
        Catch ex As Exception
            mfsItb = Nothing
            ITZ99Z.WriteLog({"ClsITB022", "LP_ReadTCPSRFile", ex.Message})
            Return False
        End Try
        '前回の初期化
        strRecSR.Initialize()
        '先頭の項目
        strRecSR.ST_DATE = ITB099.BArrayToStr(brItb.ReadBytes(16))
        '20件の管理情報
        For i = 0 To 19 Step 1
            ' Slip names, written through the Shift_JIS writer, are read with BArrayToNStr. The
            ' DOS paths further down, also written in Shift_JIS, use BArrayToStr.
            strRecSR.ST_DEN_NAME(i) = ITB099.BArrayToNStr(brItb.ReadBytes(20))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_REC_SIZE(i) = ITB099.BArrayToStr(brItb.ReadBytes(5))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_DB_SIZE(i) = ITB099.BArrayToStr(brItb.ReadBytes(5))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_DB_STRUCT(i).ST_COMPRESS = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_DB_STRUCT(i).ST_TRAN_MODE = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_AUTO_TIME(i).ST_AUTO_DATE = ITB099.BArrayToStr(brItb.ReadBytes(8))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_AUTO_TIME(i).ST_AUTO_TIME = ITB099.BArrayToStr(brItb.ReadBytes(5))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_SND_DEL(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            ' Reads 50 bytes per path, the width the writer pads to with NUL characters.
            strRecSR.ST_DOS_FILE(i) = ITB099.BArrayToStr(brItb.ReadBytes(50))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_CF_CODE(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_CYCLE_USE(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_FILE_NAME(i) = ITB099.BArrayToStr(brItb.ReadBytes(12))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_CYCLE(i) = ITB099.BArrayToStr(brItb.ReadBytes(2))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_SJIS(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_ORG_TBL(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_CRLF_STRUCT(i).ST_CRLF_TYPE = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_CRLF_STRUCT(i).ST_INTERVAL = ITB099.BArrayToStr(brItb.ReadBytes(5))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_CRLF_STRUCT(i).ST_CODELEN = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_CRLF_STRUCT(i).ST_CODE = ITB099.BArrayToStr(brItb.ReadBytes(4))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_AUX_CHAR(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            ' The 17-byte contents of all 20 entries come before their 20 check flags, in the
            ' order they were written.
            strRecSR.ST_AUX_STRUCT(i).STR_AUX = ITB099.BArrayToStr(brItb.ReadBytes(17))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_AUX_STRUCT(i).STR_AUX_CHECK = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_ACCS_MODE(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_KY_CHAR(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_KY_ACCESS(i) = ITB099.BArrayToStr(brItb.ReadBytes(6))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_KK_CHAR(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_KK_ACCESS(i) = ITB099.BArrayToStr(brItb.ReadBytes(6))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_SHY_CHAR(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_SHY_ACCESS(i) = ITB099.BArrayToStr(brItb.ReadBytes(6))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_SHK_CHAR(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_SHK_ACCESS(i) = ITB099.BArrayToStr(brItb.ReadBytes(6))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_SY_CHAR(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_SY_ACCESS(i) = ITB099.BArrayToStr(brItb.ReadBytes(6))
        Next i
        For i = 0 To 19 Step 1
            strRecSR.ST_FILE_APPEND(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        ' The last five runs take 11, 9, 1, 1 and 1 bytes per entry and end at byte 4096.
        For i = 0 To 19
            strRecSR.ST_LOG_STRUCT(i).ST_LOG_DATETIME = ITB099.BArrayToStr(brItb.ReadBytes(11))
        Next i
        For i = 0 To 19
            strRecSR.ST_LOG_STRUCT(i).ST_LOG_RESULT = ITB099.BArrayToStr(brItb.ReadBytes(9))
        Next i
        For i = 0 To 19
            strRecSR.ST_ZEROSENDMODE(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19
            strRecSR.ST_EOFMODE(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        For i = 0 To 19
            strRecSR.ST_NONFIXEDLEN(i) = ITB099.BArrayToStr(brItb.ReadBytes(1))
        Next i
        brItb.Close()
        brItb = Nothing
        mfsItb.Close()
        Return True
    End Function

End Class
