' Appends one Shift_JIS line to a Talneza log in the ErrLog subfolder of info.DIR_WK each time a
' received AOS record is reported against existing data. The line records whether the received
' data overwrote the existing row or was discarded, both creation timestamps, and the row's key
' fields. Any exception during writing or closing is caught and dropped, so the caller continues.
Option Strict Off
Option Explicit On

Partial Public Class clsV7InputProc

    '情報の定義

    'ログファイルの定義

    '取込処理の開始日付


#Region " A O S Databaseに対する処理群 "

    ''' <summary>' 内部関数（柱用）
    ''' AOS Databaseチェック用エラーログ作成関数
    ''' </summary>
    ''' <param name="dataDr">DataRowオブジェクト(list)</param>
    ''' <param name="dbCreationDate"></param>
    ''' <param name="dataCreationDate"></param>
    ''' <param name="type">0:受信データで上書き　1:受信データを破棄</param>
    ''' <remarks></remarks>
    Private Sub CreateTalneZaLogFile(ByVal dataDr As DataRow, _
                              ByVal dbCreationDate As String, _
                              ByVal dataCreationDate As String, _
                              type As Integer)

        Dim LStream As IO.StreamWriter  'ストリーム
        Try
            '==============================
            ' foldername == ErrLog
            ' filename == Talneza_yyyymmddhhmmss.log
            '==============================
            Dim foldername As String = "ErrLog"
            ' The name is built from dateInsert rather than the current clock, so every call made
            ' while dateInsert holds the same value appends to one file.
            Dim filename As String = "Talneza_" & Format(dateInsert, "yyyyMMddHHmmss") & ".log"
            Dim path As String = IO.Path.Combine(info.DIR_WK, foldername)  'フォルダパス
            Dim pathname As String = IO.Path.Combine(path, filename)   'パス+ファイル名
            Dim logtext As String = String.Empty

            If Not IO.Directory.Exists(path) Then IO.Directory.CreateDirectory(path)

            ' The second argument opens the file in append mode, so repeated calls add lines
            ' instead of replacing earlier ones.
            LStream = New IO.StreamWriter(pathname, True, System.Text.Encoding.GetEncoding("shift_jis"))

            logtext = "【受領 "
            ' A type other than 0 or 1 adds no label, so the line starts with just 【受領 before the
            ' timestamps.
            Select Case type
                Case 0
                    logtext &= "受信データで上書】データ内容："
                Case 1
                    logtext &= "受信データを破棄】データ内容："
            End Select
            logtext = logtext & "作成日時(受信データ) = [" & dataCreationDate & "] / "
            logtext = logtext & "作成日時(既存データ) = [" & dbCreationDate & "] / "

            logtext = logtext & "請求取引先コード = ["
            logtext = logtext & GetStringItem(dataDr("AL_CLAIM_CD")) & "] / "

            logtext = logtext & "企業コード = ["
            logtext = logtext & GetStringItem(dataDr("AL_BUYER_CD")) & "] / "

            logtext = logtext & "納品店舗コード = ["
            logtext = logtext & GetStringItem(dataDr("AL_DIRCT_DELV_CD")) & "] / "

            logtext = logtext & "伝票番号 = ["
            logtext = logtext & GetStringItem(dataDr("AL_TRADE_NUMBER")) & "] / "

            logtext = logtext & "納品指定日 = ["
            logtext = logtext & GetStringItem(dataDr("AL_FINL_DELV_DATE")) & "] / "

            logtext = logtext & "伝票区分 = ["
            logtext = logtext & GetStringItem(dataDr("AL_TRADETYPE_CD")) & "] "

            LStream.WriteLine(logtext)

        Catch ex As Exception

        Finally
            Try
                ' If the writer was never created, LStream is Nothing and Close throws; this inner
                ' Try absorbs that.
                LStream.Close()
                LStream = Nothing
            Catch ex As Exception

            End Try
        End Try

    End Sub

#End Region

End Class
