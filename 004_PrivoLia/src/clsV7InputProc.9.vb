' Appends a single Shift_JIS line to an error log file, recording a received data row that
' collided with an existing row and whether the received row overwrote it or was discarded.
Imports System.IO
Imports System.Text
Imports WeldeVio.clsCommon
Imports WeldeVio.modCommon
Imports TelteVik.clsDbCtl
Imports ZenmeRa.clsDataSet
Imports IT2History.modDll
Imports IT2History.clsHistory
Imports IT2logger.clsLogger
Imports GarleDex.clsScreenCtl
Imports IT2ShareInfo.clsShareInfo

Partial Public Class clsV7InputProc

    ''' <summary>
    ''' ファイル入力処理
    ''' </summary>
#Region " ファイル入力処理 "
    ''' <summary>
    ''' The type argument selects the label: 0 means the received data overwrote the existing data,
    ''' and 1 means the received data was discarded.
    ''' </summary>
    Private Sub CreateTalneZaLogFile(ByVal dataDr As DataRow, ByVal dbCreationDate As String, ByVal dataCreationDate As String, ByVal type As Integer)
        Dim sw As StreamWriter = Nothing
        Try
            Dim txtLogDir As String = "ErrLog"
            ' The name depends only on dateInsert, to the second, so every call sharing one
            ' dateInsert value writes to the same file.
            Dim txtLogFileName As String = "Talneza_" & Format(dateInsert, "yyyyMMddHHmmss") & ".log"
            Dim txtLogFordel As String = Path.Combine(info.DIR_WK, txtLogDir)
            Dim txtLogFile As String = Path.Combine(txtLogFordel, txtLogFileName)
            Dim infoText As String = String.Empty
            ' ディレクトリなければ作成する
            If Not Directory.Exists(txtLogFordel) Then
                Directory.CreateDirectory(txtLogFordel)
            End If
            ' The True argument opens in append mode, so repeated calls add lines instead of
            ' replacing the file.
            sw = New StreamWriter(txtLogFile, True, Encoding.GetEncoding("shift_jis"))
            infoText = "【受領 "
            Select Case type
                Case 0
                    infoText &= "受信データで上書】データ内容："
                Case 1
                    infoText &= "受信データを破棄】データ内容："
                ' Any other type leaves the label unfinished, and the line runs straight into the
                ' creation dates.
                Case Else
            End Select
            infoText &= "作成日時(受信データ) = [" & dataCreationDate & "] "
            infoText &= "/ 作成日時(既存データ) = [" & dbCreationDate & "] "
            ' Each named column must exist in dataDr's table; otherwise Item throws, the outer
            ' Catch swallows it, and no line is written.
            infoText &= "/ 請求取引先コード = [" + GetStringItem(dataDr.Item("AL_CLAIM_CD")) + "] "
            infoText &= "/ 企業コード = [" + GetStringItem(dataDr.Item("AL_BUYER_CD")) + "] "
            infoText &= "/ 納品店舗コード = [" + GetStringItem(dataDr.Item("AL_DIRCT_DELV_CD")) + "] "
            infoText &= "/ 伝票番号 = [" + GetStringItem(dataDr.Item("AL_TRADE_NUMBER")) + "] "
            infoText &= "/ 納品指定日 = [" + GetStringItem(dataDr.Item("AL_FINL_DELV_DATE")) + "] "
            infoText &= "/ 伝票区分 = [" + GetStringItem(dataDr.Item("AL_TRADETYPE_CD")) + "] "
            sw.WriteLine(infoText)
        Catch ex As Exception
        Finally
            ' If the writer was never created, Close throws here and is ignored, so a logging
            ' failure never reaches the caller.
            Try
                sw.Close()
                sw = Nothing
            Catch ex As Exception
            End Try
        End Try
    End Sub
#End Region

End Class
