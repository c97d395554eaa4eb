' Loads an input file into MemCsv as a list of string arrays, one per non-blank line, after
' checking each line's field count against an XML input definition. Delimited files go straight
' through InputFlat2MemCsv, which reads Shift_JIS lines and splits them with
' clsCommonFunc.CSV2StrAry. Fixed-length files go through Fixed2MemCsv: clsFixConv first writes a
' temporary converted file, strInputFile is redirected to it, and InputFlat2MemCsv(1) then reads
' it using the fixed-length definition. The temporary file is deleted afterwards.
Option Strict On
Option Explicit On 

Imports IT2Logger.clsLogger
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports System.Data.OleDb
Imports System.IO


Partial Public Class clsV7InputProc


#Region "変数"
    'CSVへの変換後の格納用

#End Region

#Region "内部メソッド"

    ''' <summary>
    ''' フラットファイルをCSVに変換します
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InputFlat2MemCsv(Optional ByVal DataInFileType As Integer = 0)
        Dim Reader As StreamReader = Nothing
        Try
            Dim strMemCsvRecord As String
            Dim chk As New clsCommonFunc

            'ユーザ定義ファイルが無い場合、デフォルト定義をコピーする
            If Not System.IO.File.Exists(Me.XmlUserFile) Then
                ' The user definition file is created from the default one, so later runs load the
                ' user file even if it is edited.
                System.IO.File.Copy(Me.XmlDefaultFile, Me.XmlUserFile)
            End If

            '入力定義情報(XML)をメンバ変数に設定する
            Dim in_xml As New clsInputXml(Me.XmlUserFile)
            ' Fixed2MemCsv passes 1, so its converted rows are checked against XmlUserFixedFile
            ' rather than XmlUserFile.
            If DataInFileType = 1 Then
                in_xml = Nothing
                in_xml = New clsInputXml(Me.XmlUserFixedFile)
            End If
            If in_xml.initInputXml = True Then
                Me.ixml = in_xml
            Else
                Throw New Exception("ユーザ定義の入力定義情報がありませんでした" & vbCrLf & Me.XmlDefaultFile)
            End If

            ' MemCsv is replaced on each call, so rows from a previous call are discarded.
            MemCsv = New ArrayList

            '入力ファイルを1レコード分処理
            Reader = New StreamReader(Me.strInputFile, Encoding.GetEncoding("Shift_JIS"))
            ' The body runs at least once. On an empty file ReadLine returns Nothing, and Trim
            ' turns that into an empty string, so no row is added.
            Do

                strMemCsvRecord = ""
                Dim sAryRecord(0) As String

                strMemCsvRecord = Reader.ReadLine

                If Not Trim(strMemCsvRecord) = String.Empty Then
                    '空行の場合、集計に含めない

                    'データレコードインクリメント
                    inputDataCount += 1

                    'データをカンマ分割して配列に格納する
                    If chk.CSV2StrAry(strMemCsvRecord, sAryRecord, Me.strChainCode, Me.strXmlDir) = False Then
                        Throw New Exception(inputDataCount.ToString & "行目処理にて、想定外エラーが発生しました。[CSV分割エラー]")
                    End If

                    ' The field count must equal the definition length exactly. With 10 defined
                    ' fields, 9 values raise the "too few" error here and 11 values raise the "too
                    ' many" error below.
                    If sAryRecord.Length < Me.ixml.getCsvInfoLength Then

                        Throw New IT2InOutException(inputDataCount.ToString & "行目のデータは項目数が足りません。データ項目数=" & Me.ixml.getCsvInfoLength & "個　入力ファイルデータ項目数=" & sAryRecord.Length & "個")
                    End If

                    If sAryRecord.Length > Me.ixml.getCsvInfoLength Then

                        Throw New IT2InOutException(inputDataCount.ToString & "行目のデータは項目数が多すぎます。データ項目数=" & Me.ixml.getCsvInfoLength & "個　入力ファイルデータ項目数=" & sAryRecord.Length & "個")
                    End If

                    '@データマージ
                    MemCsv.Add(sAryRecord)
                End If 'If Not Trim(strMemCsvRecord) = String.Empty Then
            Loop Until Reader.Peek < 0

        Catch In2ex As IT2InOutSystemException

            Throw New Exception("システムエラー" & vbCrLf & In2ex.Message & vbCrLf & vbCrLf & _
                                In2ex.InnerException.Message & vbCrLf & _
                                In2ex.InnerException.StackTrace _
                                )

        Catch In2ex As IT2InOutException

            ' Data errors are rethrown unchanged so callers see the line-specific message, while
            ' other exceptions are wrapped with the method name.
            Throw In2ex

        Catch ex As Exception

            Throw New Exception("想定外エラー：InputFlat2MemCsv:" & ex.Message & vbCrLf & ex.StackTrace)

        Finally
            ' The reader is closed on every exit path, including the rethrows above.
            If Not Reader Is Nothing Then
                Reader.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 固定長ファイルをCSVに変換します
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Fixed2MemCsv()

        Dim fixedRevCsvAfile As String = String.Empty

        Try
            Dim fix As New clsFixConv(Me.strInputFile, Me.XmlUserFixedFile, Me.strChainCode, Me.strXmlDir)
            If fix.Fix2Csv = False Then
                Throw New IT2InOutException(fix.ERR_MSG)
            Else
                fixedRevCsvAfile = fix.strOutputFile
                ' From here on strInputFile names the temporary converted file, not the original
                ' input, and the Finally block deletes that file.
                Me.strInputFile = fix.strOutputFile
            End If
            fix = Nothing
            '固定長リバースファイルをMemCsvへ
            Me.InputFlat2MemCsv(1)

        Catch In2ex As IT2InOutException
            Throw In2ex
        Catch ex As Exception
            log.DEBUG("[Exception!!][Fixed2MemCsv]" & ex.Message)
            log.DEBUG("[Exception!!][Fixed2MemCsv]" & ex.StackTrace)
            Throw New Exception("OnlineFlatCsv2MemCSV:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            ' The path is set only after Fix2Csv succeeds, so a failed conversion leaves nothing
            ' recorded to delete.
            If fixedRevCsvAfile <> String.Empty Then
                If System.IO.File.Exists(fixedRevCsvAfile) = True Then
                    System.IO.File.Delete(fixedRevCsvAfile)
                End If
            End If
        End Try
    End Sub


#End Region

End Class
