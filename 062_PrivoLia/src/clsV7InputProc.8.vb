' Decides whether a received slip row should be imported when a slip with the same key already
' sits in the parent table, and records each decision. Both overlap checks build a WHERE clause
' from the chain code plus key columns of the received row, read the matching parent rows, and
' compare creation stamps. When the received row is as new as or newer than the stored one, the
' stored row's sequence value is queued in CydevikBMSDelDataIndexAry and True is returned;
' otherwise False. createGALROVIKLogMsg separately builds duplicate or correction text into
' GalrovikMsgAry. Callers depend on strDataID, strChainCode, ixml, ParentDBE, info and dateInsert
' being set beforehand.
Imports System.Text
Imports System.IO
Imports System.CodeDom

Imports PrivoLia.clsInOutControl
Imports IT2ShareInfo.clsShareInfo
Imports WeldeVio.clsCL
Imports ZenmeRa.clsBaseEngine
Imports ZenmeRa.clsSqlEngine

Imports GarleDex.clsInOutCtl

Imports System.Windows.Forms

Imports IT2Hashtable

Partial Public Class clsV7InputProc

#Region "変数"

  '受領データ取込日時

  '追加/削除用親データディスティンクト済みのシーケンス(アップデートフラグがTrueとなっている子テーブルのシーケンスは除く）
#End Region

#Region "private ログ二ーボーティング・デバッグ用メッセージ格納メソッド"

  ''' <summary>
  ''' [削除][追加]ログ出力用・メッセージ出力データ生成ルーチン
  ''' </summary>
  ''' <param name="delDr">削除データ</param>
  ''' <param name="newDr">新規追加データ</param>
  ''' <param name="errFlag">エラーフラグ</param>
  ''' <remarks></remarks>
  Private Sub createGALROVIKLogMsg(ByVal delDr As DataRow, ByVal newDr As DataRow, ByVal errFlag As Boolean)
    ' errFlag True labels the pair as a duplicate (stored vs received), and False labels it as a
    ' correction (deleted vs correcting). GalrovikMsgAry must be created before the first call.
    Try

      ' The message has two lines separated by CRLF: the first from delDr and the second from
      ' newDr, each listing the same eighteen columns in the same order so the pair can be
      ' compared side by side.
      Dim logStr As String = String.Empty
      If errFlag = True Then
        logStr = "[重複]ＤＢデータ："
      Else
        logStr = "[訂正]削除データ："
      End If

      ' Every column named here must exist in both rows' tables, or Item throws and the Catch
      ' passes the error to the caller.
      logStr &= "受信日 = [" & delDr.Item("AL_RECV_DATE") & "]"
      logStr &= "/請求取引先コード = [" & delDr.Item("AL_CLAIM_CD") & "]"
      logStr &= "/取引番号 = [" & delDr.Item("AL_TRADE_NUMBER") & "]"
      logStr &= "/自由使用欄カナ = [" & delDr.Item("AL_FREE_KANA") & "]"
      logStr &= "/支払法人コード = [" & delDr.Item("AL_PAYER_CD") & "]"
      logStr &= "/発注者コード = [" & delDr.Item("AL_BUYER_CD") & "]"
      logStr &= "/最終納品先コード = [" & delDr.Item("AL_FINL_DELV_CD") & "]"
      logStr &= "/直接納品先コード = [" & delDr.Item("AL_DIRCT_DELV_CD") & "]"
      logStr &= "/計上部署コード = [" & delDr.Item("AL_SHIPLOC_CD") & "]"
      logStr &= "/最終納品日 = [" & delDr.Item("AL_FINL_DELV_DATE") & "]"
      logStr &= "/計上日 = [" & delDr.Item("AL_TRANS_OWNERSHIP_DATE") & "]"
      logStr &= "/商品分類（大） = [" & delDr.Item("AL_MAJOR_CATEG") & "]"
      logStr &= "/商品分類（中） = [" & delDr.Item("AL_SUB_MAJOR_CATEG") & "]"
      logStr &= "/処理種別 = [" & delDr.Item("AL_TRADETYPE_CD") & "]"
      logStr &= "/原価金額合計 = [" & delDr.Item("AL_AMOUNT_ORIGNL_PRICE_TOTAL") & "]"
      logStr &= "/売価金額合計 = [" & delDr.Item("AL_AMOUNT_SELL_PRICE_TOTAL") & "]"
      logStr &= "/数量合計 = [" & delDr.Item("AL_QUANT_TOTAL") & "]"
      logStr &= "/重量合計 = [" & delDr.Item("AL_UNIT_WEIGHT_TOTAL") & "]"

      logStr += vbCrLf

      If errFlag = True Then
        logStr += "[重複]受信データ："
      Else
        logStr += "[訂正]訂正データ："
      End If

      logStr &= "受信日 = [" & newDr.Item("AL_RECV_DATE") & "]"
      logStr &= "/請求取引先コード = [" & newDr.Item("AL_CLAIM_CD") & "]"
      logStr &= "/取引番号 = [" & newDr.Item("AL_TRADE_NUMBER") & "]"
      logStr &= "/自由使用欄カナ = [" & newDr.Item("AL_FREE_KANA") & "]"
      logStr &= "/支払法人コード = [" & newDr.Item("AL_PAYER_CD") & "]"
      logStr &= "/発注者コード = [" & newDr.Item("AL_BUYER_CD") & "]"
      logStr &= "/最終納品先コード = [" & newDr.Item("AL_FINL_DELV_CD") & "]"
      logStr &= "/直接納品先コード = [" & newDr.Item("AL_DIRCT_DELV_CD") & "]"
      logStr &= "/計上部署コード = [" & newDr.Item("AL_SHIPLOC_CD") & "]"
      logStr &= "/最終納品日 = [" & newDr.Item("AL_FINL_DELV_DATE") & "]"
      logStr &= "/計上日 = [" & newDr.Item("AL_TRANS_OWNERSHIP_DATE") & "]"
      logStr &= "/商品分類（大） = [" & newDr.Item("AL_MAJOR_CATEG") & "]"
      logStr &= "/商品分類（中） = [" & newDr.Item("AL_SUB_MAJOR_CATEG") & "]"
      logStr &= "/処理種別 = [" & newDr.Item("AL_TRADETYPE_CD") & "]"
      logStr &= "/原価金額合計 = [" & newDr.Item("AL_AMOUNT_ORIGNL_PRICE_TOTAL") & "]"
      logStr &= "/売価金額合計 = [" & newDr.Item("AL_AMOUNT_SELL_PRICE_TOTAL") & "]"
      logStr &= "/数量合計 = [" & newDr.Item("AL_QUANT_TOTAL") & "]"
      logStr &= "/重量合計 = [" & newDr.Item("AL_UNIT_WEIGHT_TOTAL") & "]"

      GalrovikMsgAry.Add(logStr)


    Catch ex As Exception
      ' Rethrowing means a missing column or an uncreated list stops the surrounding processing
      ' instead of being ignored.
      Throw ex
    End Try

  End Sub

#End Region

  ''' <summary>
  ''' 受領／受領訂正データ同一伝票チェック
  ''' </summary>
  ''' <param name="dataDr">受信データ</param>
  ''' <returns>True:取込対象 / False:破棄</returns>
  ''' <remarks></remarks>
  Private Function DataOverlapCheck(ByVal dataDr As DataRow) As Boolean
    ' ds is declared outside the Try so that the Finally can dispose it on every exit path,
    ' including the early Returns.
    Dim ds As New DataSet
    Try
      Dim whereStr As String = String.Empty
      Dim sqlStr As String = String.Empty
      Dim keyColAry As New ArrayList
      Dim seqStr As String = String.Empty
      Dim dbCreateDate As String = String.Empty
      Dim dataCreateDate As String = String.Empty
      Dim dbDate As Date
      Dim dataDate As Date

      ' REC uses AL_DIRCT_DELV_DATE as the fourth key and RCC uses AL_EXTRA_TEXT1. Any other
      ' strDataID adds no key columns and no accept-type filter, which leaves the chain code as
      ' the only condition.
      Select Case strDataID
        Case "REC"
          keyColAry.Add("AL_SELLER_GLN")
          keyColAry.Add("AL_TRADE_NUMBER")
          keyColAry.Add("AL_FINL_DELV_CD")
          keyColAry.Add("AL_DIRCT_DELV_DATE")
        Case "RCC"
          keyColAry.Add("AL_SELLER_GLN")
          keyColAry.Add("AL_TRADE_NUMBER")
          keyColAry.Add("AL_FINL_DELV_CD")
          keyColAry.Add("AL_EXTRA_TEXT1")
      End Select

      whereStr &= " WHERE " & ParentDBE.getChainCodeDBColumn(ixml.getParentTable()) & " = '" & strChainCode & "'"
      For Each colName As String In keyColAry
        ' Each value is quoted with its single quotes doubled, so a trade number O'1 becomes
        ' 'O''1' and every key is compared as a string.
        whereStr &= " AND " & colName & " = '" & Replace(GetStringItem(dataDr.Item(colName)), "'", "''") & "'"
      Next

      Select Case strDataID
        Case "REC"
          ' AL_ACCEPT_TYPE keeps receipts (0) apart from corrections (1), so a REC row is never
          ' matched against a stored RCC row with identical keys.
          whereStr += " AND AL_ACCEPT_TYPE = 0"
        Case "RCC"
          whereStr += " AND AL_ACCEPT_TYPE = 1"
      End Select

      ' The column named by ixml.getParentSEQCol() is read from this result on overwrite, so it
      ' has to be among the selected columns.
      sqlStr = "SELECT AL_INDEX,AL_DATA_CREATE_DATE,AL_SELLER_GLN,AL_TRADE_NUMBER,AL_FINL_DELV_CD,AL_DIRCT_DELV_DATE,AL_EXTRA_TEXT1 FROM " & ixml.getParentTable() & whereStr
      If ParentDBE.getDataDataSet(ds, ixml.getParentTable(), sqlStr) = False Then
        Throw New Exception("InsertDB:親テーブル既存データ取得に失敗しました" & ParentDBE.ERR_MSG)
      End If

      ' Only the first matching row is examined; any further stored rows with the same key are
      ' neither compared nor queued.
      If ds.Tables(0).Rows.Count > 0 Then
        dbCreateDate = GetStringItem(ds.Tables(0).Rows(0).Item("AL_DATA_CREATE_DATE"))
        dataCreateDate = GetStringItem(dataDr.Item("AL_DATA_CREATE_DATE"))

        ' A received row without a creation stamp cannot be ordered against the stored one, so it
        ' is discarded (type 1).
        If dataCreateDate = String.Empty Then
          CreateCydevikLogFile(dataDr, dbCreateDate, dataCreateDate, 1)
          Return False
        End If

        Try
          ' An unparsable stored stamp becomes Date.MinValue, so any parsable received stamp wins
          ' against it.
          dbDate = Date.Parse(dbCreateDate)
        Catch ex As Exception
          dbDate = Date.MinValue
        End Try

        Try
          ' An unparsable received stamp is treated the opposite way: the received row is
          ' discarded.
          dataDate = Date.Parse(dataCreateDate)
        Catch ex As Exception
          CreateCydevikLogFile(dataDr, dbCreateDate, dataCreateDate, 1)
          Return False
        End Try

        ' Compare returns 0 for identical stamps, so an equally old received row still replaces
        ' the stored one; a received stamp one hour earlier gives -1 and falls through to discard.
        If Date.Compare(dataDate, dbDate) >= 0 Then
          seqStr = GetStringItem(ds.Tables(0).Rows(0).Item(ixml.getParentSEQCol()))
          ' The Contains check queues each stored sequence only once, even when several received
          ' rows match the same stored slip.
          If CydevikBMSDelDataIndexAry.Contains(seqStr) = False Then
            CydevikBMSDelDataIndexAry.Add(seqStr)
          End If
          CreateCydevikLogFile(dataDr, dbCreateDate, dataCreateDate, 0)
          Return True
        End If

        CreateCydevikLogFile(dataDr, dbCreateDate, dataCreateDate, 1)
        Return False
      End If

      ' When no stored slip has these keys, the row is imported and nothing is logged.
      Return True

    Catch ex As Exception
      ' Every failure, including the failed read above, reaches the caller as one exception whose
      ' message carries the inner message after a line break.
      Throw New Exception("受領／受領訂正データ同一伝票チェック処理にて例外エラー発生" & vbCrLf & ex.Message)
    Finally
      If ds IsNot Nothing Then
        ds.Dispose()
        ds = Nothing
      End If
    End Try
  End Function

  ''' <summary>
  ''' 同一伝票チェック結果のログ出力
  ''' </summary>
  ''' <param name="dataDr">受信データ</param>
  ''' <param name="dbCreationDate">作成日時(既存データ)</param>
  ''' <param name="dataCreationDate">作成日時(受信データ)</param>
  ''' <param name="type">0:上書 / 1:破棄</param>
  ''' <remarks></remarks>
  Private Sub CreateCydevikLogFile(ByVal dataDr As DataRow, ByVal dbCreationDate As String, ByVal dataCreationDate As String, ByVal [type] As Integer)
    ' sw starts as Nothing. If the writer is never created, the Close in the Finally fails on
    ' Nothing, and that exception is discarded as well.
    Dim sw As StreamWriter = Nothing
    Try
      ' Logs go to an ErrLog folder under info.DIR_WK, which is created on first use.
      Dim logDirName As String = "ErrLog"
      ' The name comes from dateInsert rather than the current time. While dateInsert stays the
      ' same, every decision appends to one file named CydevikBMS_ plus a 14-digit stamp.
      Dim logFileName As String = "CydevikBMS_" & Format(dateInsert, "yyyyMMddHHmmss") & ".log"
      Dim logDirPath As String = Path.Combine(info.DIR_WK, logDirName)
      Dim logFilePath As String = Path.Combine(logDirPath, logFileName)
      Dim logStr As String = String.Empty

      If Not Directory.Exists(logDirPath) Then
        Directory.CreateDirectory(logDirPath)
      End If

      ' Passing True appends rather than overwrites, and Shift_JIS is the encoding used for the
      ' Japanese labels.
      sw = New StreamWriter(logFilePath, True, Encoding.GetEncoding("shift_jis"))

      ' An unknown strDataID or type leaves the matching part of the prefix empty, but the line is
      ' still written.
      Select Case strDataID
        Case "REC"
          logStr = "【受領 "
        Case "RCC"
          logStr = "【受領訂正 "
      End Select

      Select Case [type]
        Case 0
          logStr += "受信データで上書】データ内容："
        Case 1
          logStr += "受信データを破棄】データ内容："
      End Select

      logStr = logStr & "作成日時(受信データ) = [" & dataCreationDate & "] "
      logStr = logStr & "/ 作成日時(既存データ) = [" & dbCreationDate & "] "

      Select Case strDataID
        Case "REC"
          logStr = logStr & "/ 取引先GLN = [" & GetStringItem(dataDr.Item("AL_SELLER_GLN")) & "] "
          logStr = logStr & "/ 取引番号 = [" & GetStringItem(dataDr.Item("AL_TRADE_NUMBER")) & "] "
          logStr = logStr & "/ 最終納品先コード = [" & GetStringItem(dataDr.Item("AL_FINL_DELV_CD")) & "] "
          logStr = logStr & "/ 納入指定年月日 = [" & GetStringItem(dataDr.Item("AL_DIRCT_DELV_DATE")) & "] "
        Case "RCC"
          logStr = logStr & "/ 取引先GLN = [" & GetStringItem(dataDr.Item("AL_SELLER_GLN")) & "] "
          logStr = logStr & "/ 取引番号 = [" & GetStringItem(dataDr.Item("AL_TRADE_NUMBER")) & "] "
          logStr = logStr & "/ 最終納品先コード = [" & GetStringItem(dataDr.Item("AL_FINL_DELV_CD")) & "] "
          ' For RCC the delivery-date label prints AL_EXTRA_TEXT1, the column that
          ' DataOverlapCheck uses as the fourth key for corrections.
          logStr = logStr & "/ 納入指定年月日 = [" & GetStringItem(dataDr.Item("AL_EXTRA_TEXT1")) & "] "
      End Select

      ' Any failure while opening or writing is swallowed, so a logging problem never changes the
      ' decision the calling check returns.
      sw.WriteLine(logStr)

    Catch ex As Exception
    Finally
      Try
        sw.Close()
        sw = Nothing
      Catch ex As Exception
      End Try
    End Try
  End Sub

  ''' <summary>
  ''' 受領データ同一伝票チェック
  ''' </summary>
  ''' <param name="dataDr">受信データ</param>
  ''' <returns>True:取込対象 / False:破棄</returns>
  ''' <remarks></remarks>
  Private Function DataOverlapCheckTalneZa(ByVal dataDr As DataRow) As Boolean
    ' This check follows the same flow as DataOverlapCheck, but its keys and accept type are fixed
    ' and do not depend on strDataID.
    Dim ds As New DataSet
    Try
      Dim whereStr As String = String.Empty
      Dim sqlStr As String = String.Empty
      Dim keyColAry As New ArrayList
      Dim seqStr As String = String.Empty
      Dim dbCreateDate As String = String.Empty
      Dim dataCreateDate As String = String.Empty

      ' A slip is identified by six columns: claim, buyer, direct delivery, trade number, final
      ' delivery date and trade type.
      keyColAry.Add("AL_CLAIM_CD")
      keyColAry.Add("AL_BUYER_CD")
      keyColAry.Add("AL_DIRCT_DELV_CD")
      keyColAry.Add("AL_TRADE_NUMBER")
      keyColAry.Add("AL_FINL_DELV_DATE")
      keyColAry.Add("AL_TRADETYPE_CD")

      whereStr &= " WHERE " & ParentDBE.getChainCodeDBColumn(ixml.getParentTable()) & " = '" & strChainCode & "'"

      Dim dbDate As Date
      Dim dataDate As Date

      For Each colName As String In keyColAry
        whereStr &= " AND " & colName & " = '" & Replace(GetStringItem(dataDr.Item(colName)), "'", "''") & "'"
      Next

      ' Only receipts (accept type 0) are matched here.
      whereStr += " AND AL_ACCEPT_TYPE = 0"

      ' As in DataOverlapCheck, the sequence column read on overwrite has to be among these
      ' selected columns.
      sqlStr = "SELECT AL_INDEX,AL_DATA_CREATE_DATE,AL_CLAIM_CD,AL_BUYER_CD,AL_DIRCT_DELV_CD,AL_TRADE_NUMBER,AL_FINL_DELV_DATE,AL_TRADETYPE_CD FROM " & ixml.getParentTable() & whereStr
      If ParentDBE.getDataDataSet(ds, ixml.getParentTable(), sqlStr) = False Then
        Throw New Exception("InsertDB:親テーブル既存データ取得に失敗しました" & ParentDBE.ERR_MSG)
      End If

      ' Only the first matching row takes part in the comparison.
      If ds.Tables(0).Rows.Count > 0 Then
        dbCreateDate = GetStringItem(ds.Tables(0).Rows(0).Item("AL_DATA_CREATE_DATE"))
        dataCreateDate = GetStringItem(dataDr.Item("AL_DATA_CREATE_DATE"))

        If dataCreateDate = String.Empty Then
          ' Decisions are logged through CreateTalneZaLogFile, passing 1 when the row is discarded
          ' and 0 when it overwrites.
          CreateTalneZaLogFile(dataDr, dbCreateDate, dataCreateDate, 1)
          Return False
        End If

        Try
          ' A stored stamp that cannot be parsed becomes Date.MinValue, so a parsable received
          ' stamp always wins against it.
          dbDate = Date.Parse(dbCreateDate)
        Catch ex As Exception
          dbDate = Date.MinValue
        End Try

        Try
          dataDate = Date.Parse(dataCreateDate)
        Catch ex As Exception
          CreateTalneZaLogFile(dataDr, dbCreateDate, dataCreateDate, 1)
          Return False
        End Try

        ' An overwrite queues into the same CydevikBMSDelDataIndexAry as DataOverlapCheck, so both
        ' checks feed one shared list without duplicates.
        If Date.Compare(dataDate, dbDate) >= 0 Then
          seqStr = GetStringItem(ds.Tables(0).Rows(0).Item(ixml.getParentSEQCol()))
          If CydevikBMSDelDataIndexAry.Contains(seqStr) = False Then
            CydevikBMSDelDataIndexAry.Add(seqStr)
          End If
          CreateTalneZaLogFile(dataDr, dbCreateDate, dataCreateDate, 0)
          Return True
        End If

        CreateTalneZaLogFile(dataDr, dbCreateDate, dataCreateDate, 1)
        Return False
      End If

      ' When no stored receipt has these keys, the row is imported and nothing is logged.
      Return True

    Catch ex As Exception
      ' The inner message is kept after a line break, so a failed database read can still be
      ' identified by the caller.
      Throw New Exception("受領データ同一伝票チェック処理にて例外エラー発生" & vbCrLf & ex.Message)
    Finally
      If ds IsNot Nothing Then
        ds.Dispose()
        ds = Nothing
      End If
    End Try
  End Function

End Class
