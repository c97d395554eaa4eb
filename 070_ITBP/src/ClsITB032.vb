Imports System.IO

Public Class ClsITB032
    ''' <summary>
    ''' Shared helper from the caller, used here for path combining, logging, the chain and vendor
    ''' codes, and the configuration loader p_ITZ09E with its datasets.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Shared with the caller: supplies the app folder, the processing mode ("SND" or anything
    ''' else) and the file ID, and receives strFilePath from SetJCASRFile.
    ''' </summary>
    Private ITB099 As ClsITB099

    ''' <summary>
    ''' Send/receive management record. Its arrays stay Nothing until Initialize runs, so
    ''' CreateJCASRFile calls Initialize before SetJCASRFile fills it.
    ''' </summary>
    Private strRecSR As TYPE_REC
    ''' <summary>
    ''' Line control record, filled by SetJCACtlFile, written by CreateJCACtlFile and refilled by
    ''' LP_ReadJCACtlFile.
    ''' </summary>
    Private strRecCNTR As WK_REC_CNTR
    Private strRecPASS As WK_REC_PASS

    ''' <summary>
    ''' Stores the two helpers that every other method reads. Neither is checked for Nothing, so
    ''' later calls fail if either is missing.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                    ByRef paraITB099 As ClsITB099)
        ITZ99Z = paraITZ99Z
        ITB099 = paraITB099
    End Sub


    ''' <summary>
    ''' Returns False when SetJCACtlFile finds no configuration, and in that case the existing
    ''' CNTRFLJ is left untouched because the backup rename comes after that check. Exceptions from
    ''' renaming, creating or writing the file reach the caller.
    ''' </summary>
    Public Function CreateJCACtlFile() As Boolean
        Dim strID As String
        Dim strTime As String
        Dim intCur As Integer
        Dim bytBinary As Byte() = New Byte(6) {}
        Dim bytPic As Byte() = New Byte(6) {}
        Dim bytInput As Byte() = New Byte(100) {}

        Dim objFileStream As FileStream
        Dim objMemoryStream As MemoryStream
        Dim objBinReader As BinaryReader, objStrReader As BinaryReader
        Dim objBinWriter As BinaryWriter, objStrWriter As BinaryWriter

        strID = ITZ99Z.Combine(ITB099.strAppPath, "CNTRFLJ")

        'パラメータ設定
        If SetJCACtlFile() = False Then Return False

        '旧ファイル削除
        If System.IO.File.Exists(strID) Then
            ' Only one backup is kept. An older .ITB is deleted first because File.Move throws
            ' when the destination already exists.
            If System.IO.File.Exists(strID & ".ITB") Then
                System.IO.File.Delete(strID & ".ITB")
            End If
            System.IO.File.Move(strID, strID & ".ITB")
        End If

        'オープン
        objFileStream = _
            New FileStream(strID, FileMode.Create)
        ' FileMode.Create has already created or truncated CNTRFLJ, so a failure below leaves a
        ' partial file while the previous contents sit in the .ITB backup.
        Try

        ' The MemoryStream is a staging buffer: each field is written into it, the position is
        ' moved back, and the same bytes are read out and copied to the file.
        objMemoryStream = New MemoryStream()

        objBinReader = New BinaryReader(objMemoryStream)
        ' Two readers and two writers share the one buffer. The Str pair encodes with Shift_JIS
        ' and is used for the center name here, and for slip names and file paths in the SR file.
        ' The Bin pair uses the BinaryWriter default UTF-8.
        objStrReader = New BinaryReader(objMemoryStream, _
                                System.Text.Encoding.GetEncoding("Shift_JIS"))
        objBinWriter = New BinaryWriter(objMemoryStream)
        objStrWriter = New BinaryWriter(objMemoryStream, _
                                System.Text.Encoding.GetEncoding("Shift_JIS"))

        ' PadRight only lengthens, so a value longer than its width is written whole and shifts
        ' every later field. At their widths the fields add up to
        ' 40+1+1+40+6+8+6+1+1+1+2+1+1+1+146 = 256 bytes. A field left as Nothing would throw here;
        ' SetJCACtlFile sets all fifteen.
        With strRecCNTR

            '初期化
            .ST_CENTER_NAME = .ST_CENTER_NAME.PadRight(40, " "c)
            .ST_LINE_TYPE = .ST_LINE_TYPE.PadRight(1, " "c)
            .ST_AUTO_DIAL = .ST_AUTO_DIAL.PadRight(1, " "c)
            .ST_TEL = .ST_TEL.PadRight(40, " "c)
            .ST_CENTERCODE = .ST_CENTERCODE.PadRight(6, " "c)
            .ST_CUSTOMERCODE = .ST_CUSTOMERCODE.PadRight(8, " "c)
            .ST_PASSWORD = .ST_PASSWORD.PadRight(6, " "c)
            .ST_TRANSPARENT = .ST_TRANSPARENT.PadRight(1, " "c)
            .ST_PORT_NO = .ST_PORT_NO.PadRight(1, " "c)
            .ST_TERM_PASSCHK = .ST_TERM_PASSCHK.PadRight(1, " "c)
            .ST_SEND_DELAY = .ST_SEND_DELAY.PadRight(2, " "c)
            .ST_LINE_SPEED = .ST_LINE_SPEED.PadRight(1, " "c)
            .ST_PORT_NO_EX = .ST_PORT_NO_EX.PadRight(1, " "c)
            .ST_FULL_DUPLEX = .ST_FULL_DUPLEX.PadRight(1, " "c)
            .ST_DUMMY = .ST_DUMMY.PadRight(146, " "c)

            '各項目設定
            intCur = CInt(objMemoryStream.Position)
            ' Write(Char()) emits the encoded characters with no length prefix. Seeking back to
            ' intCur lets ReadBytes return exactly those bytes and leaves the position after them,
            ' ready for the next field. ReadBytes takes .Length bytes, which is a character count,
            ' so a field keeps its width in the file only while each of its characters encodes to
            ' one byte.
            objStrWriter.Write((.ST_CENTER_NAME).ToCharArray)
            objStrWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objStrReader.ReadBytes(.ST_CENTER_NAME.Length), 0, .ST_CENTER_NAME.Length)

            intCur = CInt(objMemoryStream.Position)
            ' From here on each field uses the UTF-8 Bin pair, with the same write, seek back and
            ' read pattern.
            objBinWriter.Write((.ST_LINE_TYPE).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_LINE_TYPE.Length), 0, .ST_LINE_TYPE.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_AUTO_DIAL).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_AUTO_DIAL.Length), 0, .ST_AUTO_DIAL.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_TEL).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_TEL.Length), 0, .ST_TEL.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_CENTERCODE).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_CENTERCODE.Length), 0, .ST_CENTERCODE.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_CUSTOMERCODE).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_CUSTOMERCODE.Length), 0, .ST_CUSTOMERCODE.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_PASSWORD).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_PASSWORD.Length), 0, .ST_PASSWORD.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_TRANSPARENT).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_TRANSPARENT.Length), 0, .ST_TRANSPARENT.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_PORT_NO).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_PORT_NO.Length), 0, .ST_PORT_NO.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_TERM_PASSCHK).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_TERM_PASSCHK.Length), 0, .ST_TERM_PASSCHK.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_SEND_DELAY).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_SEND_DELAY.Length), 0, .ST_SEND_DELAY.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_LINE_SPEED).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_LINE_SPEED.Length), 0, .ST_LINE_SPEED.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_PORT_NO_EX).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_PORT_NO_EX.Length), 0, .ST_PORT_NO_EX.Length)

            intCur = CInt(objMemoryStream.Position)
            objBinWriter.Write((.ST_FULL_DUPLEX).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_FULL_DUPLEX.Length), 0, .ST_FULL_DUPLEX.Length)

            intCur = CInt(objMemoryStream.Position)
            ' SetJCACtlFile leaves ST_DUMMY empty, so this writes the 146 spaces that close the
            ' 256-byte record.
            objBinWriter.Write((.ST_DUMMY).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_DUMMY.Length), 0, .ST_DUMMY.Length)

            ' The file is flushed only on this path. An exception from any earlier step reaches
            ' the caller after the stream is closed.
            objFileStream.Flush()
            objFileStream.Close()

        End With
        Finally
            ' Repeats Close for the path where an exception skipped the Close above; closing a
            ' FileStream that is already closed has no further effect.
            objFileStream.Close()
        End Try

        '正常終了
        Return True

    End Function

    ''' <summary>
    ''' Fills strRecCNTR from the CFTRN and CFJCA company settings. It returns False as soon as
    ''' either table fails to load or has no matching row; in that case fields set from CFTRN
    ''' before the failure stay set.
    ''' </summary>
    Private Function SetJCACtlFile() As Boolean
        Dim aryValue() As System.Data.DataRow
        Dim strCON As String

        '企業初期設定（本部情報）取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFTRN") = False Then
            Return False
        End If

        ' Single quotes are doubled so that a chain or vendor code containing an apostrophe stays
        ' inside its DataTable.Select string literal instead of ending it.
        strCON = "CF010_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' AND "
        strCON = strCON & "CF010_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        aryValue = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select(strCON)
        ' Only the first matching row is used. SND mode takes the sending name and phone columns;
        ' any other mode takes the receiving ones. CStr on a DBNull column throws
        ' InvalidCastException rather than giving False.
        If aryValue.Length <> 0 Then
            If ITB099.strProcMode = "SND" Then
                strRecCNTR.ST_CENTER_NAME = CStr(aryValue(0)("CF010_SND_KANA"))
                strRecCNTR.ST_TEL = CStr(aryValue(0)("CF010_SND_TEL1"))
            Else
                strRecCNTR.ST_CENTER_NAME = CStr(aryValue(0)("CF010_RCV_KANA"))
                strRecCNTR.ST_TEL = CStr(aryValue(0)("CF010_RCV_TEL1"))
            End If
        End If
        ' DropConfData runs before the no-match test so that it happens on both outcomes; aryValue
        ' still holds the selected rows for the length check.
        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFTRN")
        If aryValue.Length = 0 Then Return False

        '企業初期設定（各業種情報）取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFJCA") = False Then
            Return False
        End If

        strCON = "CF012_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' AND "
        strCON = strCON & "CF012_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        aryValue = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFJCA").Select(strCON)
        If aryValue.Length <> 0 Then
            ' Line type, auto dial, port and line speed are shared by both modes; only the center
            ' code, customer code and password have separate SND and RCV columns.
            strRecCNTR.ST_LINE_TYPE = CStr(aryValue(0)("CF012_LINE_TYPE"))
            strRecCNTR.ST_AUTO_DIAL = CStr(aryValue(0)("CF012_AUTO_DIAL"))
            If ITB099.strProcMode = "SND" Then
                strRecCNTR.ST_CENTERCODE = CStr(aryValue(0)("CF012_CENTERCODE_SND"))
                strRecCNTR.ST_CUSTOMERCODE = CStr(aryValue(0)("CF012_CUSTOMERCODE_SND"))
                strRecCNTR.ST_PASSWORD = CStr(aryValue(0)("CF012_PASSWORD_SND"))
            Else
                strRecCNTR.ST_CENTERCODE = CStr(aryValue(0)("CF012_CENTERCODE_RCV"))
                strRecCNTR.ST_CUSTOMERCODE = CStr(aryValue(0)("CF012_CUSTOMERCODE_RCV"))
                strRecCNTR.ST_PASSWORD = CStr(aryValue(0)("CF012_PASSWORD_RCV"))
            End If
            strRecCNTR.ST_PORT_NO = CStr(aryValue(0)("CF012_PORT_NO"))
            strRecCNTR.ST_LINE_SPEED = CStr(aryValue(0)("CF012_LINESPEED"))
        End If
        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFJCA")
        If aryValue.Length = 0 Then Return False

        '固定値
        strRecCNTR.ST_TRANSPARENT = "0"
        ' These fields are constants rather than configuration. ST_DUMMY is left empty so that
        ' CreateJCACtlFile pads it to 146 spaces.
        strRecCNTR.ST_TERM_PASSCHK = "1"
        strRecCNTR.ST_SEND_DELAY = "00"
        strRecCNTR.ST_DUMMY = String.Empty
        strRecCNTR.ST_PORT_NO_EX = "0"
        strRecCNTR.ST_FULL_DUPLEX = "2"

        Return True

    End Function


    ''' <summary>
    ''' Returns False when SetJCASRFile fails or entry 0's path exceeds 50 characters. Unlike
    ''' CreateJCACtlFile, it renames the old files before reading configuration, so a False result
    ''' leaves no file at strID and only the .ITB backups.
    ''' </summary>
    Public Function CreateJCASRFile() As Boolean
        Dim strID As String
        Dim strEX As String
        Dim strTime As String
        Dim intCur As Integer
        Dim intLen As Integer
        Dim bytInput As Byte() = New Byte(100) {}
        Dim i As Integer
        Dim intIdx As Integer

        Dim objFileStream As FileStream
        Dim objMemoryStream As MemoryStream
        Dim objBinReader As BinaryReader, objStrReader As BinaryReader
        Dim objBinWriter As BinaryWriter, objStrWriter As BinaryWriter

        If ITB099.strProcMode = "SND" Then
            strID = ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLJ")
        Else
            strID = ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLJ")
        End If

        '旧ファイル削除
        If System.IO.File.Exists(strID) Then
            If System.IO.File.Exists(strID & ".ITB") Then
                System.IO.File.Delete(strID & ".ITB")
            End If
            System.IO.File.Move(strID, strID & ".ITB")
        End If

        ' The matching FLEX file for the mode is only moved to its .ITB backup; nothing in this
        ' class writes a new one.
        If ITB099.strProcMode = "SND" Then
            If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX")) Then
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB")) Then
                    System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB"))
                End If
                System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX"), ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLEX.ITB"))
            End If
        Else
            If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX")) Then
                If System.IO.File.Exists(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB")) Then
                    System.IO.File.Delete(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB"))
                End If
                System.IO.File.Move(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX"), ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLEX.ITB"))
            End If
        End If
        ' ReDims every array to 20 entries, 0 to 19; without this, SetJCASRFile would index into
        ' Nothing arrays.
        strRecSR.Initialize()

        'パラメータ設定
        If SetJCASRFile() = False Then Return False
        ' Only entry 0 can receive a configured path. A 50-character path fills its slot exactly,
        ' while one of 51 characters makes the method return False after the old files have
        ' already been renamed.
        If strRecSR.ST_DOS_FILE(0).Length > 50 Then Return False

        'オープン
        objFileStream = _
            New FileStream(strID, FileMode.Create)
        ' As in CreateJCACtlFile, the Finally block only closes the stream; exceptions propagate
        ' and the file may be left partly written.
        Try

        objMemoryStream = New MemoryStream()

        objBinReader = New BinaryReader(objMemoryStream)
        objStrReader = New BinaryReader(objMemoryStream, _
                                System.Text.Encoding.GetEncoding("Shift_JIS"))
        objBinWriter = New BinaryWriter(objMemoryStream)
        objStrWriter = New BinaryWriter(objMemoryStream, _
                                System.Text.Encoding.GetEncoding("Shift_JIS"))

        ' Array fields are laid out as runs: all 20 slip names, then all 20 transfer modes, and so
        ' on. One entry's widths add up to 136, so at full width the record is 16 + 20 × 136 +
        ' 1360 = 4096 bytes.
        With strRecSR

            '初期化
            .ST_DATE = .ST_DATE.PadRight(16, " "c)
            For i = 0 To 19
                .ST_DEN_NAME(i) = .ST_DEN_NAME(i).PadRight(20, " "c)
                .ST_TRAN_MODE(i) = .ST_TRAN_MODE(i).PadRight(1, " "c)
                .ST_AUTO_TIME(i).ST_AUTO_DATE = .ST_AUTO_TIME(i).ST_AUTO_DATE.PadRight(8, " "c)
                .ST_AUTO_TIME(i).ST_AUTO_TIME = .ST_AUTO_TIME(i).ST_AUTO_TIME.PadRight(5, " "c)
                .ST_DOS_FILE(i) = .ST_DOS_FILE(i).PadRight(50, " "c)
                .ST_DATA_TYPE(i) = .ST_DATA_TYPE(i).PadRight(2, " "c)
                .ST_DB_SIZE(i) = .ST_DB_SIZE(i).PadRight(4, " "c)
                .ST_REC_SIZE(i) = .ST_REC_SIZE(i).PadRight(4, " "c)
                .ST_SJIS(i) = .ST_SJIS(i).PadRight(1, " "c)
                .ST_ORG_TBL(i) = .ST_ORG_TBL(i).PadRight(1, " "c)
                .ST_CRLF_STRUCT(i).ST_CRLF_TYPE = .ST_CRLF_STRUCT(i).ST_CRLF_TYPE.PadRight(1, " "c)
                .ST_CRLF_STRUCT(i).ST_INTERVAL = .ST_CRLF_STRUCT(i).ST_INTERVAL.PadRight(4, " "c)
                .ST_CRLF_STRUCT(i).ST_CODELEN = .ST_CRLF_STRUCT(i).ST_CODELEN.PadRight(1, " "c)
                .ST_CRLF_STRUCT(i).ST_CODE = .ST_CRLF_STRUCT(i).ST_CODE.PadRight(4, " "c)
                .ST_LOG_STRUCT(i).ST_LOG_DATETIME = .ST_LOG_STRUCT(i).ST_LOG_DATETIME.PadRight(11, " "c)
                .ST_LOG_STRUCT(i).ST_LOG_RESULT = .ST_LOG_STRUCT(i).ST_LOG_RESULT.PadRight(9, " "c)
                .ST_FILE_APPEND(i) = .ST_FILE_APPEND(i).PadRight(1, " "c)
                .ST_ZEROSENDMODE(i) = .ST_ZEROSENDMODE(i).PadRight(1, " "c)
                .ST_SOJU_CNT(i) = .ST_SOJU_CNT(i).PadRight(4, " "c)
                ' ST_FILE_C is the only field padded on the left, so its value is right-aligned in
                ' 2 bytes ("7" becomes " 7").
                .ST_FILE_C(i) = .ST_FILE_C(i).PadLeft(2, " "c)
                .ST_EOFMODE(i) = .ST_EOFMODE(i).PadRight(1, " "c)
                .ST_SND_DEL(i) = .ST_SND_DEL(i).PadRight(1, " "c)
            Next
            ' Set here rather than in SetJCASRFile; these 1360 spaces end the record.
            .ST_DUMMY = Space(1360)

            '各項目設定
            intCur = CInt(objMemoryStream.Position)
            ' SetJCASRFile leaves ST_DATE empty, so this writes 16 spaces.
            objBinWriter.Write((.ST_DATE).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_DATE.Length), 0, .ST_DATE.Length)

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                ' Slip names go through the Shift_JIS writer. As with the center name, each stays
                ' at 20 bytes only while every character encodes to one byte.
                objStrWriter.Write((.ST_DEN_NAME(i)).ToCharArray)
                objStrWriter.Seek(intCur, SeekOrigin.Begin)
                intLen = 20 - .ST_DEN_NAME(i).Length
                objFileStream.Write(objStrReader.ReadBytes(.ST_DEN_NAME(i).Length), 0, .ST_DEN_NAME(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_TRAN_MODE(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_TRAN_MODE(i).Length), 0, .ST_TRAN_MODE(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_AUTO_TIME(i).ST_AUTO_DATE).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_AUTO_TIME(i).ST_AUTO_DATE.Length), 0, .ST_AUTO_TIME(i).ST_AUTO_DATE.Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_AUTO_TIME(i).ST_AUTO_TIME).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_AUTO_TIME(i).ST_AUTO_TIME.Length), 0, .ST_AUTO_TIME(i).ST_AUTO_TIME.Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                ' Unlike Write(Char()), Write(String) puts a length prefix before the text. For up
                ' to 127 encoded bytes that prefix is a single byte, which Seek(intCur + 1) steps
                ' over so that only the path bytes are read back.
                objStrWriter.Write(.ST_DOS_FILE(i))
                objStrWriter.Seek(intCur + 1, SeekOrigin.Begin)
                ' The path is already padded to 50, so intLen is 0 and no space block reaches the
                ' file. A path longer than 50 is refused before the file is opened.
                intLen = 50 - .ST_DOS_FILE(i).Length
                objFileStream.Write(objStrReader.ReadBytes(.ST_DOS_FILE(i).Length), 0, .ST_DOS_FILE(i).Length)

                intCur = CInt(objMemoryStream.Position)
                For intIdx = 0 To intLen - 1
                    bytInput(intIdx) = CByte(Asc(" "))
                Next
                objBinWriter.Write(bytInput)
                objBinWriter.Seek(intCur + 1, SeekOrigin.Begin)
                objFileStream.Write(bytInput, 0, intLen)

            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_DATA_TYPE(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_DATA_TYPE(i).Length), 0, .ST_DATA_TYPE(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_DB_SIZE(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_DB_SIZE(i).Length), 0, .ST_DB_SIZE(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_REC_SIZE(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_REC_SIZE(i).Length), 0, .ST_REC_SIZE(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_SJIS(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_SJIS(i).Length), 0, .ST_SJIS(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_ORG_TBL(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_ORG_TBL(i).Length), 0, .ST_ORG_TBL(i).Length)
            Next

            ' The four CRLF parts of one entry are written together, type, interval, code length
            ' and code (1+4+1+4 = 10 bytes), before the next entry's parts begin.
            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_CRLF_STRUCT(i).ST_CRLF_TYPE).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_CRLF_STRUCT(i).ST_CRLF_TYPE.Length), 0, .ST_CRLF_STRUCT(i).ST_CRLF_TYPE.Length)

                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_CRLF_STRUCT(i).ST_INTERVAL).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_CRLF_STRUCT(i).ST_INTERVAL.Length), 0, .ST_CRLF_STRUCT(i).ST_INTERVAL.Length)

                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_CRLF_STRUCT(i).ST_CODELEN).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_CRLF_STRUCT(i).ST_CODELEN.Length), 0, .ST_CRLF_STRUCT(i).ST_CODELEN.Length)

                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_CRLF_STRUCT(i).ST_CODE).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_CRLF_STRUCT(i).ST_CODE.Length), 0, .ST_CRLF_STRUCT(i).ST_CODE.Length)

            Next

            ' Log date/time and log result go out as two separate 20-entry runs, not paired per
            ' entry.
            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_LOG_STRUCT(i).ST_LOG_DATETIME).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_LOG_STRUCT(i).ST_LOG_DATETIME.Length), 0, .ST_LOG_STRUCT(i).ST_LOG_DATETIME.Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_LOG_STRUCT(i).ST_LOG_RESULT).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_LOG_STRUCT(i).ST_LOG_RESULT.Length), 0, .ST_LOG_STRUCT(i).ST_LOG_RESULT.Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_FILE_APPEND(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_FILE_APPEND(i).Length), 0, .ST_FILE_APPEND(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_ZEROSENDMODE(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_ZEROSENDMODE(i).Length), 0, .ST_ZEROSENDMODE(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_SOJU_CNT(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_SOJU_CNT(i).Length), 0, .ST_SOJU_CNT(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_FILE_C(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_FILE_C(i).Length), 0, .ST_FILE_C(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_EOFMODE(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_EOFMODE(i).Length), 0, .ST_EOFMODE(i).Length)
            Next

            For i = 0 To 19
                intCur = CInt(objMemoryStream.Position)
                objBinWriter.Write((.ST_SND_DEL(i)).ToCharArray)
                objBinWriter.Seek(intCur, SeekOrigin.Begin)
                objFileStream.Write(objBinReader.ReadBytes(.ST_SND_DEL(i).Length), 0, .ST_SND_DEL(i).Length)
            Next

            intCur = CInt(objMemoryStream.Position)
            ' Closes the record with the 1360 spaces set before the writes.
            objBinWriter.Write((.ST_DUMMY).ToCharArray)
            objBinWriter.Seek(intCur, SeekOrigin.Begin)
            objFileStream.Write(objBinReader.ReadBytes(.ST_DUMMY.Length), 0, .ST_DUMMY.Length)


            objFileStream.Flush()
            objFileStream.Close()

        End With
        Finally
            objFileStream.Close()
        End Try

        '正常終了
        Return True
    End Function

    ''' <summary>
    ''' Gives all 20 entries defaults, then overwrites entry 0 from the first CFSNDRCV row matching
    ''' chain, vendor, direction ('1' for SND, '2' otherwise), PRT_NO '2' and ITB099.strFileID.
    ''' Returns False only when the table cannot be loaded. With no matching row it returns True and
    ''' entry 0 keeps its defaults, including an empty path. Requires strRecSR.Initialize to have
    ''' run.
    ''' </summary>
    Private Function SetJCASRFile() As Boolean

        Dim aryValue() As System.Data.DataRow
        Dim aryDirInfo() As System.Data.DataRow
        Dim strCON As String

        Dim intCount As Integer


        '変数初期化
        strRecSR.ST_DATE = String.Empty

        ' Every entry gets these defaults, so the 19 entries never filled from configuration are
        ' written with these placeholders. Fields set to empty strings become all spaces once
        ' CreateJCASRFile pads them.
        For intCount = 0 To 19
            strRecSR.ST_DEN_NAME(intCount) = String.Empty
            strRecSR.ST_TRAN_MODE(intCount) = "0"   '送受手順番号（コード）送受信[UNIX]の場合「0」
            strRecSR.ST_AUTO_TIME(intCount).ST_AUTO_DATE = "--/--/--"
            strRecSR.ST_AUTO_TIME(intCount).ST_AUTO_TIME = "--:--"
            strRecSR.ST_DOS_FILE(intCount) = String.Empty
            strRecSR.ST_DATA_TYPE(intCount) = String.Empty
            strRecSR.ST_DB_SIZE(intCount) = "0256"
            strRecSR.ST_REC_SIZE(intCount) = String.Empty
            strRecSR.ST_SJIS(intCount) = "0"
            strRecSR.ST_ORG_TBL(intCount) = "0"
            strRecSR.ST_CRLF_STRUCT(intCount).ST_CRLF_TYPE = "0"
            strRecSR.ST_CRLF_STRUCT(intCount).ST_INTERVAL = "0128"
            strRecSR.ST_CRLF_STRUCT(intCount).ST_CODELEN = "4"
            strRecSR.ST_CRLF_STRUCT(intCount).ST_CODE = "0d0a"
            strRecSR.ST_LOG_STRUCT(intCount).ST_LOG_DATETIME = "--/-- --:--"
            strRecSR.ST_LOG_STRUCT(intCount).ST_LOG_RESULT = "--------"
            strRecSR.ST_FILE_APPEND(intCount) = "0"
            strRecSR.ST_ZEROSENDMODE(intCount) = "0"
            strRecSR.ST_SOJU_CNT(intCount) = String.Empty
            strRecSR.ST_FILE_C(intCount) = String.Empty
            strRecSR.ST_EOFMODE(intCount) = "0"
            strRecSR.ST_SND_DEL(intCount) = "0"

        Next


        '送受信情報（データ項目（ファイル）名称など）取得
        If ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFSNDRCV") = False Then
            Return False
        End If

        ' Same quote doubling as in SetJCACtlFile; the file ID is escaped the same way.
        strCON = "CF019_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' AND "
        strCON = strCON & "CF019_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' AND "
        If ITB099.strProcMode = "SND" Then
            strCON = strCON & "CF019_SR_KBN = '1' AND "
        Else
            strCON = strCON & "CF019_SR_KBN = '2' AND "
        End If
        strCON = strCON & "CF019_PRT_NO = '2' AND "
        strCON = strCON & "CF019_FILE_ID = '" & Replace(ITB099.strFileID, "'", "''") & "'"
        aryValue = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFSNDRCV").Select(strCON)
        If aryValue.Length <> 0 Then
            strRecSR.ST_DEN_NAME(0) = CStr(aryValue(0)("CF019_DATA_NM"))       'データ名称
            ' WKPATH from the system configuration supplies the folder. When that lookup fails,
            ' only the bare name plus ".dt0" is used, and GetFullPath below resolves it against
            ' the process's current directory.
            If ITZ99Z.p_ITZ09E.GetConfInfo("WKPATH", _
                              ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                              aryDirInfo) = True Then
                ' Only the first WKPATH row is used.
                strRecSR.ST_DOS_FILE(0) = ITZ99Z.Combine(CStr(aryDirInfo(0)("VALUE")), CStr(aryValue(0)("CF019_PC_FILE_NM"))) 'データファイル名称
                strRecSR.ST_DOS_FILE(0) = strRecSR.ST_DOS_FILE(0) & ".dt0"
            Else
                strRecSR.ST_DOS_FILE(0) = CStr(aryValue(0)("CF019_PC_FILE_NM") & ".dt0")    'データファイル名称

            End If
            ' Making the path absolute can lengthen it past the 50-character limit that
            ' CreateJCASRFile checks afterwards.
            strRecSR.ST_DOS_FILE(0) = System.IO.Path.GetFullPath(strRecSR.ST_DOS_FILE(0))
            ' The resolved path is handed back through ITB099.strFilePath only when a row matched;
            ' otherwise that field keeps whatever value it already had.
            ITB099.strFilePath = strRecSR.ST_DOS_FILE(0)
            strRecSR.ST_DATA_TYPE(0) = CStr(aryValue(0)("CF019_DATA_TYPE"))     'データタイプ
            strRecSR.ST_DB_SIZE(0) = CStr(aryValue(0)("CF019_DB_SIZE"))         'あらかじめ用意するデータバッファの個数
            strRecSR.ST_SJIS(0) = CStr(aryValue(0)("CF019_SJIS"))               'コード変換
            strRecSR.ST_ORG_TBL(0) = CStr(aryValue(0)("CF019_ORG_TBL"))         '体系番号
        End If
        ' DropConfData runs whether or not a row matched, since nothing returns between the load
        ' and this call.
        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFSNDRCV")

        '正常終了
        Return True

    End Function

    ''' <summary>
    ''' Reads CNTRFLJ into strRecCNTR with the writer's widths and order, 256 bytes in all. Only
    ''' opening the file is inside Try: an open failure is logged through ITZ99Z.WriteLog and
    ''' returns False, while errors during reading propagate. ReadBytes returns fewer bytes at end
    ''' of file instead of throwing, so a short file gives short or empty strings for the last
    ''' fields.
    ''' </summary>
    Private Function LP_ReadJCACtlFile() As Boolean

        Dim objFileStream As FileStream
        Dim objBinReader As BinaryReader

        Try

            'ファイルオープン
            objFileStream = _
                New FileStream(ITZ99Z.Combine(ITB099.strAppPath, "CNTRFLJ"), _
                FileMode.Open)

            'ベースストリームクラスを使ってファイル読み込み
            objBinReader = New BinaryReader(objFileStream)

        Catch exp As Exception
            objFileStream = Nothing

            '例外が発生
            ITZ99Z.WriteLog("ClsITB032", "LP_ReadJCACtlFile", exp.Message)
            Return False
        End Try

        '-----------------------------------------------------------------------
        '	アプリケーション制御ファイル
        '-----------------------------------------------------------------------
        strRecCNTR.ST_CENTER_NAME = ITB099.BArrayToStr(objBinReader.ReadBytes(40)) '回線名称
        strRecCNTR.ST_LINE_TYPE = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) '電話ファイル
        strRecCNTR.ST_AUTO_DIAL = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) '自動ダイヤル
        strRecCNTR.ST_TEL = ITB099.BArrayToStr(objBinReader.ReadBytes(40)) '自動呼出先の電話番号
        strRecCNTR.ST_CENTERCODE = ITB099.BArrayToStr(objBinReader.ReadBytes(6)) 'センターコード
        strRecCNTR.ST_CUSTOMERCODE = ITB099.BArrayToStr(objBinReader.ReadBytes(8)) '顧客コード
        strRecCNTR.ST_PASSWORD = ITB099.BArrayToStr(objBinReader.ReadBytes(6)) 'パスワード
        strRecCNTR.ST_TRANSPARENT = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) 'TRANS機能の有無
        strRecCNTR.ST_PORT_NO = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) 'ポート番号上位[固定]
        strRecCNTR.ST_TERM_PASSCHK = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) '画面入力時のパスワード
        strRecCNTR.ST_SEND_DELAY = ITB099.BArrayToStr(objBinReader.ReadBytes(2)) '送信前の待ち時間
        strRecCNTR.ST_LINE_SPEED = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) '回線速度（デフォルト値）
        strRecCNTR.ST_PORT_NO_EX = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) 'ポート番号拡張
        strRecCNTR.ST_FULL_DUPLEX = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) '全二重 / 半二重選択
        strRecCNTR.ST_DUMMY = ITB099.BArrayToStr(objBinReader.ReadBytes(146)) 'ダミー

        'ファイルクローズ
        objBinReader.Close()
        objBinReader = Nothing
        ' BinaryReader.Close has already closed the FileStream it wraps, so this Close has no
        ' further effect.
        objFileStream.Close()
        Return True

    End Function

    ''' <summary>
    ''' Reads the SND or other-mode SR file into strRecSR as 20-entry runs per field, using the
    ''' widths CreateJCASRFile writes, 4096 bytes in total. It assigns into the arrays without
    ''' calling Initialize, so they must already exist. Open failures are logged and return False;
    ''' later errors propagate.
    ''' </summary>
    Private Function LP_ReadJCASRFile() As Boolean

        Dim objFileStream As FileStream
        Dim objBinReader As BinaryReader
        Dim intCount As Integer

        Try

            'ファイルオープン
            If ITB099.strProcMode = "SND" Then
                objFileStream = _
               New FileStream(ITZ99Z.Combine(ITB099.strAppPath, "SOSNFLJ"), _
               FileMode.Open)
            Else
                objFileStream = _
                New FileStream(ITZ99Z.Combine(ITB099.strAppPath, "JUSNFLJ"), _
                FileMode.Open)
            End If

            'ベースストリームクラスを使ってファイル読み込み
            objBinReader = New BinaryReader(objFileStream)

        Catch exp As Exception
            objFileStream = Nothing

            '例外が発生
            ITZ99Z.WriteLog("ClsITB032", "LP_ReadJCASRFile", exp.Message)
            Return False
        End Try

        '-----------------------------------------------------------------------
        '	送受信管理ファイル
        '-----------------------------------------------------------------------
        strRecSR.ST_DATE = ITB099.BArrayToNStr(objBinReader.ReadBytes(16))
        For intCount = 0 To 19
            strRecSR.ST_DEN_NAME(intCount) = ITB099.BArrayToNStr(objBinReader.ReadBytes(20)) '伝票名称
        Next
        For intCount = 0 To 19
            strRecSR.ST_TRAN_MODE(intCount) = ITB099.BArrayToNStr(objBinReader.ReadBytes(1)) '送受手順番号（コード）
        Next
        For intCount = 0 To 19
            strRecSR.ST_AUTO_TIME(intCount).ST_AUTO_DATE = ITB099.BArrayToStr(objBinReader.ReadBytes(8)) '自動予約時間
        Next
        For intCount = 0 To 19
            strRecSR.ST_AUTO_TIME(intCount).ST_AUTO_TIME = ITB099.BArrayToStr(objBinReader.ReadBytes(5)) '自動予約時間
        Next
        For intCount = 0 To 19
            strRecSR.ST_DOS_FILE(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(50)) 'DOSファイル名
        Next
        For intCount = 0 To 19
            strRecSR.ST_DATA_TYPE(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(2)) 'ファイルデータタイプ
        Next
        For intCount = 0 To 19
            strRecSR.ST_DB_SIZE(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(4)) 'DBサイズ
        Next
        For intCount = 0 To 19
            strRecSR.ST_REC_SIZE(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(4)) '１レコードのサイズ
        Next
        For intCount = 0 To 19
            strRecSR.ST_SJIS(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) 'コード変換
        Next
        For intCount = 0 To 19
            strRecSR.ST_ORG_TBL(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) '体系番号
        Next
        For intCount = 0 To 19
            strRecSR.ST_CRLF_STRUCT(intCount).ST_CRLF_TYPE = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) 'CR,LF区切り機能タイプ
        Next
        For intCount = 0 To 19
            strRecSR.ST_CRLF_STRUCT(intCount).ST_INTERVAL = ITB099.BArrayToStr(objBinReader.ReadBytes(4)) '1レコード間隔バイト
        Next
        For intCount = 0 To 19
            strRecSR.ST_CRLF_STRUCT(intCount).ST_CODELEN = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) '区切り文字数
        Next
        For intCount = 0 To 19
            strRecSR.ST_CRLF_STRUCT(intCount).ST_CODE = ITB099.BArrayToStr(objBinReader.ReadBytes(4)) '行区切コード
        Next

        For intCount = 0 To 19
            strRecSR.ST_LOG_STRUCT(intCount).ST_LOG_DATETIME = ITB099.BArrayToStr(objBinReader.ReadBytes(11)) '最終受信日時
        Next
        For intCount = 0 To 19
            strRecSR.ST_LOG_STRUCT(intCount).ST_LOG_RESULT = ITB099.BArrayToStr(objBinReader.ReadBytes(9)) '終了結果
        Next
        For intCount = 0 To 19
            strRecSR.ST_FILE_APPEND(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) 'ファイル追加/上書フラグ
        Next
        For intCount = 0 To 19
            strRecSR.ST_ZEROSENDMODE(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) '0件伝票送信モード
        Next
        For intCount = 0 To 19
            strRecSR.ST_SOJU_CNT(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(4)) '受信件数
        Next
        For intCount = 0 To 19
            strRecSR.ST_FILE_C(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(2)) 'ファイル番号
        Next
        For intCount = 0 To 19
            strRecSR.ST_EOFMODE(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) 'EOF処理フラグ
        Next
        For intCount = 0 To 19
            strRecSR.ST_SND_DEL(intCount) = ITB099.BArrayToStr(objBinReader.ReadBytes(1)) 'SEND DELATE FLG
        Next

        ' The last 1360 bytes fill the dummy area.
        strRecSR.ST_DUMMY = ITB099.BArrayToStr(objBinReader.ReadBytes(1360)) 'ダミー

        'ファイルクローズ
        objBinReader.Close()
        objBinReader = Nothing
        objFileStream.Close()
        Return True

    End Function

    ''' <summary>
    ''' Public entry to SetJCASRFile that returns its result. It fills strRecSR and
    ''' ITB099.strFilePath without writing a file. It needs strRecSR's arrays to exist, and in this
    ''' class only CreateJCASRFile calls Initialize.
    ''' </summary>
    Public Function Call_SetJCASRFile() As Boolean
        If SetJCASRFile() = False Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' In-memory form of the SR record. VBFixedArray(19) declares 20 elements for Visual Basic file
    ''' I/O but allocates nothing, so Initialize must create each array before use.
    ''' </summary>
    Structure TYPE_REC
        Public ST_DATE As String
        <VBFixedArray(19)> Public ST_DEN_NAME() As String
        <VBFixedArray(19)> Public ST_TRAN_MODE() As String
        <VBFixedArray(19)> Public ST_AUTO_TIME() As TYPE_AUTO
        <VBFixedArray(19)> Public ST_DOS_FILE() As String
        <VBFixedArray(19)> Public ST_DATA_TYPE() As String
        <VBFixedArray(19)> Public ST_DB_SIZE() As String
        <VBFixedArray(19)> Public ST_REC_SIZE() As String
        <VBFixedArray(19)> Public ST_SJIS() As String
        <VBFixedArray(19)> Public ST_ORG_TBL() As String
        <VBFixedArray(19)> Public ST_CRLF_STRUCT() As TYPE_CRLF
        <VBFixedArray(19)> Public ST_LOG_STRUCT() As TYPE_DATETIME
        <VBFixedArray(19)> Public ST_FILE_APPEND() As String
        <VBFixedArray(19)> Public ST_ZEROSENDMODE() As String
        <VBFixedArray(19)> Public ST_SOJU_CNT() As String
        <VBFixedArray(19)> Public ST_FILE_C() As String
        <VBFixedArray(19)> Public ST_EOFMODE() As String
        <VBFixedArray(19)> Public ST_SND_DEL() As String
        Public ST_DUMMY As String
        ''' <summary>
        ''' Creates each array with 20 elements holding Nothing strings or default structures;
        ''' ST_DATE and ST_DUMMY are not touched. Calling it again discards every entry, since ReDim
        ''' runs without Preserve.
        ''' </summary>
        Public Sub Initialize()
            ReDim ST_DEN_NAME(19)
            ReDim ST_TRAN_MODE(19)
            ReDim ST_AUTO_TIME(19)
            ReDim ST_DOS_FILE(19)
            ReDim ST_DATA_TYPE(19)
            ReDim ST_DB_SIZE(19)
            ReDim ST_REC_SIZE(19)
            ReDim ST_SJIS(19)
            ReDim ST_ORG_TBL(19)
            ReDim ST_CRLF_STRUCT(19)
            ReDim ST_LOG_STRUCT(19)
            ReDim ST_FILE_APPEND(19)
            ReDim ST_ZEROSENDMODE(19)
            ReDim ST_SOJU_CNT(19)
            ReDim ST_FILE_C(19)
            ReDim ST_EOFMODE(19)
            ReDim ST_SND_DEL(19)
        End Sub

    End Structure
    ''' <summary>
    ''' Per-entry date and time slots, 8 and 5 bytes wide, defaulting to "--/--/--" and "--:--".
    ''' </summary>
    Structure TYPE_AUTO
        Public ST_AUTO_DATE As String
        Public ST_AUTO_TIME As String
    End Structure
    ''' <summary>
    ''' Per-entry line-break settings, written at widths of 1, 4, 1 and 4 bytes.
    ''' </summary>
    Structure TYPE_CRLF
        Public ST_CRLF_TYPE As String
        Public ST_INTERVAL As String
        Public ST_CODELEN As String
        Public ST_CODE As String
    End Structure
    ''' <summary>
    ''' Per-entry log date/time and result, 11 and 9 bytes wide, defaulting to dash placeholders.
    ''' </summary>
    Structure TYPE_DATETIME
        Public ST_LOG_DATETIME As String
        Public ST_LOG_RESULT As String
    End Structure

    ''' <summary>
    ''' Line control record. Its fifteen fields are written in declaration order at widths adding up
    ''' to 256 bytes.
    ''' </summary>
    Structure WK_REC_CNTR
        Public ST_CENTER_NAME As String
        Public ST_LINE_TYPE As String
        Public ST_AUTO_DIAL As String
        Public ST_TEL As String
        Public ST_CENTERCODE As String
        Public ST_CUSTOMERCODE As String
        Public ST_PASSWORD As String
        Public ST_TRANSPARENT As String
        Public ST_PORT_NO As String
        Public ST_TERM_PASSCHK As String
        Public ST_SEND_DELAY As String
        Public ST_LINE_SPEED As String
        Public ST_PORT_NO_EX As String
        Public ST_FULL_DUPLEX As String
        Public ST_DUMMY As String
    End Structure

    Structure WK_REC_PASS
        Public ST_PASS_FL_ID As String
        Public ST_PASS_SN As String
        Public ST_DATE As String
        Public ST_TRACE_MODE As String
        Public ST_LOOP_CNT As String
        Public ST_PASSWORD_MODE As String
        Public ST_CODE_TBL As String
        Public ST_IRQ As String
        Public ST_PORT_ADDRESS As String
        Public ST_MEM_ADDRESS As String
        Public ST_LINE_SPEED As String
        Public ST_BSC_TOUT As String
        Public ST_BSC_RETRY1 As String
        Public ST_BSC_RETRY2 As String
        Public ST_AUTO_TIMEOUT As String
        Public ST_RETRY_NUM As String
        Public ST_AUTO_RTY_TIME As String
        Public ST_LICENCE As String
        Public ST_LICENCELEN As String
        Public ST_AUTO_RETRY_CNT As String
        Public ST_AUTO_RETRY_INT As String
        Public ST_LEAD_PAD As String
        Public ST_TR_PAD As String
        Public ST_DUMMY As String
    End Structure
End Class
