' Loads an input file into the shared MemCsv list as one string array per non-blank line, checking
' each line's field count against an XML input definition that also becomes the shared ixml.
' Fixed2MemCsv first converts a fixed-length file to a temporary CSV with clsFixConv. It then
' points strInputFile at that CSV, loads it with the fixed-length definition, and deletes the
' temporary file afterwards.
Imports System.IO
Imports WeldeVio
Imports System.Text

Partial Public Class clsV7InputProc


    ''' <summary>
    ''' A DataInFileType of 1 selects the fixed-length definition file; any other value keeps the
    ''' user definition.
    ''' </summary>
    Private Sub InputFlat2MemCsv(Optional ByVal DataInFileType As Integer = 0)

        Dim infile As IO.StreamReader = Nothing

        Try
            Dim InputData As String '入力データ１行

            Dim CsvData() As String
            Dim cCommon As clsCommonFunc = New clsCommonFunc()

            '基本共通情報の読み込み

            If File.Exists(XmlUserFile) = False Then
                ' Seeds the user definition from the default one on first use, so the definition
                ' file read next exists.
                File.Copy(XmlDefaultFile, XmlUserFile)
            End If

            Dim ixml2 As clsInputXml = New clsInputXml(XmlUserFile)

            If DataInFileType = 1 Then  '固定長ファイル
                ixml2 = Nothing
                ixml2 = New clsInputXml(XmlUserFixedFile)
            End If

            ' The shared ixml is replaced only when the new definition initialises successfully.
            If ixml2.initInputXml() = True Then
                ixml = ixml2
            Else
                Throw New Exception("ユーザ定義の入力定義情報がありませんでした" & vbCrLf & XmlDefaultFile)
            End If

            '読み込みメモリ
            MemCsv = New ArrayList

            infile = New IO.StreamReader(strInputFile, System.Text.Encoding.GetEncoding("Shift_JIS"))

            Do
                InputData = ""
                ReDim CsvData(0)

                'データを１行読み込み
                InputData = infile.ReadLine()

                ' Blank or whitespace-only lines are skipped and not counted, so the line numbers
                ' in error messages count data lines only.
                If (Trim(InputData) <> String.Empty) Then
                    '■■読み込んだデータを一旦全てメモリに格納（文字型配列で）■■

                    inputDataCount += 1
                    '行単位分割

                    If cCommon.CSV2StrAry(InputData, CsvData, strChainCode, strXmlDir) = False Then
                        Throw New Exception(inputDataCount.ToString & "行目処理にて、想定外エラーが発生しました。[CSV分割エラー]")
                    End If
                    ' The field count must match the definition exactly: with 10 defined fields, a
                    ' line of 9 raises the too-few error and a line of 11 raises the too-many
                    ' error.
                    If CsvData.Length < ixml.getCsvInfoLength() Then
                        Throw New IT2InOutException(inputDataCount.ToString & "行目のデータは項目数が足りません。データ項目数=" & _
                        CStr(ixml.getCsvInfoLength()) & "個　入力ファイルデータ項目数=" & CsvData.Length & "個")
                    ElseIf CsvData.Length > ixml.getCsvInfoLength() Then
                        Throw New IT2InOutException(inputDataCount.ToString & "行目のデータは項目数が多すぎます。データ項目数=" & _
                        CStr(ixml.getCsvInfoLength()) & "個　入力ファイルデータ項目数=" & CsvData.Length & "個")
                    Else
                        MemCsv.Add(CsvData)
                    End If
                End If

                ' Peek is checked after the line is handled, so the last line is processed before
                ' the loop ends at end of stream.
                If infile.Peek < 0 Then
                    Exit Do
                End If
            Loop

        Catch exSys As IT2InOutSystemException
            Throw New Exception("システムエラー" & vbCrLf & exSys.Message & vbCrLf & vbCrLf & exSys.InnerException.Message & vbCrLf & exSys.InnerException.StackTrace)
        Catch exBaseIT2 As IT2InOutException

            ' IT2InOutException passes through unchanged so its user-facing message survives,
            ' while other exceptions are wrapped with the method name.
            Throw exBaseIT2
        Catch ex As Exception
            Throw New Exception("想定外エラー：InputFlat2MemCsv:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            If infile IsNot Nothing Then
                Call infile.Close()
            End If
        End Try

    End Sub

    Private Sub Fixed2MemCsv()

        Dim strTmpFile As String = String.Empty

        Try

            Dim c1 As clsFixConv = New clsFixConv(strInputFile, XmlUserFixedFile, strChainCode, strXmlDir)
            If c1.Fix2Csv() = False Then
                Throw New IT2InOutException(c1.ERR_MSG)
            End If
            strTmpFile = c1.strOutputFile
            strInputFile = c1.strOutputFile
            c1 = Nothing

            '固定長入力定義でxmlを読んでから後の処理をする
            InputFlat2MemCsv(1)

        Catch ext As IT2InOutException
            Throw ext
        Catch ex As Exception
            log.DEBUG("[Exception!!][Fixed2MemCsv]" & ex.Message)
            log.DEBUG("[Exception!!][Fixed2MemCsv]" & ex.StackTrace)
            Throw New Exception("OnlineFlatCsv2MemCSV:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            ' The temporary CSV is removed whether loading succeeded or failed; if conversion
            ' failed, strTmpFile is still empty and nothing is deleted.
            If strTmpFile <> String.Empty Then
                If File.Exists(strTmpFile) Then
                    File.Delete(strTmpFile)
                End If
            End If
        End Try

    End Sub

End Class
