' Imports up to four kinds of fixed-layout slip files (IDs TJYFMT, TJRFMT, THPFMT, TSHFMT) into
' datasets and then into the database whose path is held under the OUT_DBPATH system setting.
' ImportData walks p_strFileID and p_strFilePath together by index. For each file it checks the
' first line, loads the layout config for that ID and opens a fresh ITO09D connection. It then
' fills that kind's DataSet, skips the file if no header rows come out, runs a consistency check
' that only raises flags, and commits the rows in a transaction. Callers read the results from the
' public flags and counters.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text

Partial Public Class ClsITA016

    ''' <summary>
    ''' File IDs that run parallel to p_strFilePath: ImportData loops over this array's length and
    ''' reads p_strFilePath at the same index, so the path array needs at least as many entries.
    ''' </summary>
    Public p_strFileID() As String

    '伝票フォーマット
    Public p_strFormat As String

    '集計対象ファイルパス
    Public p_strFilePath() As String

    'データベースパス
    Public p_strMDB() As String

    Public p_intCMHNO As Integer

    ''' <summary>
    ''' Set True once any file has a non-empty first line; at the end of ImportData it also decides
    ''' whether the output connection is closed.
    ''' </summary>
    Public p_blnContainsData As Boolean

    'エラーがあるか
    Public p_blnContainError As Boolean = False
    ''' <summary>
    ''' Each of these per-kind flags is raised together with p_blnContainError and p_blnSeigousei
    ''' when that kind fails its consistency check; the import still goes on to insert the rows.
    ''' </summary>
    Public p_blnContainError_HAT As Boolean = False
    Public p_blnContainError_JRY As Boolean = False
    Public p_blnContainError_HEN As Boolean = False
    Public p_blnContainError_SHR As Boolean = False

    '確納フラグ
    Public p_blnKakuno As Boolean = False

    '整合性エラー有無情報
    Public p_blnSeigousei As Boolean = False

    'ファイルフラグ
    Public p_blnHATCHK As Boolean = False
    ''' <summary>
    ''' These flags, and p_blnHATCHK above, are set True when the matching file's first line is
    ''' empty, so that file was skipped.
    ''' </summary>
    Public p_blnJRYCHK As Boolean = False
    Public p_blnHENCHK As Boolean = False
    Public p_blnSHCHK As Boolean = False

    '発注確納DataSet
    Private dsTemp As DataSet
    ''' <summary>
    ''' One DataSet per slip kind (order, receipt, return/discount, payment), each prepared by its
    ''' LPblnInitDS helper and filled by its LPblnConvert helper.
    ''' </summary>
    Private dsTemp_jyu As DataSet
    Private dsTemp_hen As DataSet
    Private dsTemp_sh As DataSet
    ''' <summary>
    ''' Slip counts taken from the OK* tables after a successful insert and shown in the completion
    ''' message.
    ''' </summary>
    Private intHATcnt As Integer = 0
    Private intJyucnt As Integer = 0
    Private intHencnt As Integer = 0
    Private intSHRcnt As Integer = 0
    ''' <summary>
    ''' ImportData only increments this, once for each file that has an empty first line or yields
    ''' no header rows, so repeated calls add to the same total.
    ''' </summary>
    Public intDATAcnt As Integer = 0


    Public int_DataCHK As Integer = 0
    Public int_dsCHK_HAT As Integer = 0
    Public int_dsCHK_JRY As Integer = 0
    Public int_dsCHK_HEN As Integer = 0
    Public int_dsCHK_SHR As Integer = 0
  
    ''' <summary>
    ''' Receive timestamp fixed when the object is built, normally as yyyy/MM/dd HH:mm:ss.
    ''' </summary>
    Private strReceive As String
    Private Const c_STRFUNCCONF = "ITA01"

    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z
    Private ITA099 As ClsITA099

#Region " 変数等 "
    Private intBaseLen As Integer
    Private intIdtPos As Integer
    Private intIdtLen As Integer
    Private strIdtLine As String
    Private objConfFH As ITZP.ClsITZ09H
    Private objConfDH As ITZP.ClsITZ09H
    Private objConfHO As ITZP.ClsITZ09H
    Private objConfDM As ITZP.ClsITZ09H
    Private objConfMO As ITZP.ClsITZ09H
    Private objConfDT As ITZP.ClsITZ09H
    Private objConfFT As ITZP.ClsITZ09H
    Private aryCol As SortedList
#End Region

#Region "プルーフリスト"
    Private dsProof As DataSet
    Private dsPicking As DataSet
    Private dsDenpyo As DataSet
#End Region

#Region "センター対応"
    Private Const strCheckCenter As String = "\conf\CenterCorrespond.xml"
#End Region

    ''' <summary>
    ''' Builds its own ITZ99Z first, because LPsubSetDebugInfo writes chain and vendor codes into
    ''' it.
    ''' </summary>
    Public Sub New()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        LPsubSetDebugInfo()
        ITA099 = New ClsITA099()
        ' When the four-digit year format comes out shorter than four characters, the date part is
        ' rebuilt from yyMMdd through GetSeireki with the iTeran config table, and the time is
        ' appended.
        If Format(Now, "yyyy").Length < 4 Then
            strReceive = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Now, "HH:mm:ss")
        Else
            strReceive = Format(Now, "yyyy/MM/dd HH:mm:ss")
        End If
    End Sub

    ''' <summary>
    ''' Uses the caller's shared objects and skips LPsubSetDebugInfo, so the chain and vendor codes
    ''' are whatever the caller's ITZ99Z already holds.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraITA099 As ClsITA099)
        '共有オブジェクトを取得
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
        If Format(Now, "yyyy").Length < 4 Then
            strReceive = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Now, "HH:mm:ss")
        Else
            strReceive = Format(Now, "yyyy/MM/dd HH:mm:ss")
        End If
    End Sub

    '---CLASS内マスタ参照用デバッグコード---
    Private Sub LPsubSetDebugInfo()
        ' ImportData later copies these codes into ITO99Z and into the ITO09G object it builds for
        ' each file.
        ITZ99Z.p_strChainCD = "53854455"
        ITZ99Z.p_strVenderCD = "111111"
        ITZ99Z.p_ITZ09E.p_strChainID = "53854455"
    End Sub

    ''' <summary>
    ''' ファイル内容の取り込み
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ImportData() As Boolean
        Dim blnConvertSw As Boolean

        Dim strMSG As String

        Dim srFile As StreamReader
        Dim srFHIN As StreamReader
        Dim lngnum As Integer = 0

        Dim strPHONM As String

        Dim dr() As System.Data.DataRow = Nothing
        Dim strM As String
        Dim strPath As String
        ' With no OUT_DBPATH row, or a blank value, ImportData returns True without opening any
        ' file, and ITO99Z stays Nothing.
        strM = "KUBUN='OUT_DBPATH'"
        dr = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strM)

        If dr.Length > 0 Then
            strPHONM = dr(0).Item("VALUE")
            If Trim(strPHONM) = String.Empty Then
                ITO99Z = Nothing
                Return True
            End If
            strPath = strPHONM
        Else
            ITO99Z = Nothing
            Return True
        End If

        ' ITO99Z receives the same ITZ09A/B/C/E objects and settings as ITZ99Z, so messages,
        ' logging and config go through shared instances.
        ITO99Z = New ITOP.ClsITO99Z(False)
        ITO99Z.p_ITZ09A = ITZ99Z.p_ITZ09A
        ITO99Z.p_ITZ09B = ITZ99Z.p_ITZ09B
        ITO99Z.p_ITZ09C = ITZ99Z.p_ITZ09C
        ITO99Z.p_ITZ09E = ITZ99Z.p_ITZ09E
        ITO99Z.blnDebug = ITZ99Z.blnDebug
        ITO99Z.blnITTMR = ITZ99Z.blnITTMR
        ITO99Z.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        ITO99Z.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
        ITO99Z.p_intChainMod = ITZ99Z.p_intChainMod
        ITO99Z.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
        ITO99Z.p_strChainCD = ITZ99Z.p_strChainCD
        ITO99Z.p_strChainNM = ITZ99Z.p_strChainNM
        ITO99Z.p_strReportPath = ITZ99Z.p_strReportPath
        ITO99Z.p_strSchemaPath = ITZ99Z.p_strSchemaPath
        ITO99Z.p_strSysEnv = ITZ99Z.p_strSysEnv
        ITO99Z.p_strVenderCD = ITZ99Z.p_strVenderCD
        ITO99Z.p_strVenderNM = ITZ99Z.p_strVenderNM
        ITO99Z.p_strVerNo = ITZ99Z.p_strVerNo
        ITO99Z.p_strVersion = ITZ99Z.p_strVersion
        ITO99Z.REPORTFLD = ITZ99Z.REPORTFLD
        ITO99Z.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY

        ' The connection ITO99Z opened by itself is closed and dropped; a new ITO09D pointing at
        ' strPath is opened for each file further down.
        ITO99Z.p_ITZ09D.p_oleCon.Close()
        ITO99Z.p_ITZ09D = Nothing

        ' Any failure in the loop jumps to PrcEnd and leaves the files after it unprocessed.
        For lngnum = 0 To Me.p_strFileID.Length - 1
            Try
                ' This first reader only checks the first line. Comparing a String to Nothing in
                ' VB is also True for an empty string, so a blank first line counts as an empty
                ' file: it is counted, its CHK flag is set and the loop moves on. Otherwise the
                ' file is reopened so the converter reads it from the start.
                srFHIN = New StreamReader(p_strFilePath(lngnum), System.Text.Encoding.GetEncoding("Shift_JIS"))
                If srFHIN.ReadLine = Nothing Then
                    intDATAcnt += 1
                    Select Case p_strFileID(lngnum)
                        Case "TJYFMT"
                            Me.p_blnHATCHK = True
                        Case "TJRFMT"
                            Me.p_blnJRYCHK = True
                        Case "THPFMT"
                            Me.p_blnHENCHK = True
                        Case "TSHFMT"
                            Me.p_blnSHCHK = True
                    End Select
                    srFHIN.Close()
                    Continue For
                Else
                    p_blnContainsData = True
                End If
                srFHIN.Close()
                srFHIN = Nothing
                srFile = New StreamReader(p_strFilePath(lngnum), System.Text.Encoding.GetEncoding("Shift_JIS"))
            Catch exp As Exception
                ' A file that cannot be opened ends the whole import with False.
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "ファイルが存在しません。ファイル名 '" & p_strFilePath(lngnum) & "'", "ClsITA016_" + p_strFileID(lngnum))
                Call ITZ99Z.WriteLog(New String() {"ClsITA016", "ImportData", exp.Message, "ファイル名 = " & p_strFilePath(lngnum) & "'"})
                Return False
            End Try

            ' LPblnGetConfigInfo receives the file ID; on failure the reader and any open output
            ' connection are closed before returning False.
            If LPblnGetConfigInfo(p_strFileID(lngnum)) = False Then
                srFile.Close()
                If ITO99Z.p_ITZ09D IsNot Nothing Then ITO99Z.p_ITZ09D.p_oleCon.Close()
                Return False
            End If

            ' The previous file's connection is closed first, so only one ITO09D connection is
            ' open at a time.
            If ITO99Z.p_ITZ09D IsNot Nothing Then ITO99Z.p_ITZ09D.p_oleCon.Close()
            ITO99Z.p_ITZ09D = New ITOP.ClsITO09D(strPath, False)
            ITO99Z.p_strDBPath = strPath
            ITO99Z.p_ITZ09G = New ITOP.ClsITO09G(CType(ITO99Z.p_ITZ09D, ITOP.ClsITO09D), ITO99Z.p_strChainCD, ITO99Z.p_strVenderCD)

            ' If the DataSet for this kind cannot be prepared, the reader is closed and the import
            ' aborts through PrcEnd.
            Select Case p_strFileID(lngnum)
                Case "TJYFMT"
                    '発注テーブル確保
                    If LPblnInitDS(dsTemp) = False Then
                        srFile.Close()
                        GoTo PrcEnd
                    End If
                Case "TJRFMT"
                    '受領テーブル確保
                    If LPblnInitDS_Jyuryo(dsTemp_jyu) = False Then
                        srFile.Close()
                        GoTo PrcEnd
                    End If
                Case "THPFMT"
                    '返品・値引きテーブル確保
                    If LPblnInitDS_Henpin(dsTemp_hen) = False Then
                        srFile.Close()
                        GoTo PrcEnd
                    End If
                Case "TSHFMT"
                    '支払テーブル確保
                    If LPblnInitDS_Shiharai(dsTemp_sh) = False Then
                        srFile.Close()
                        GoTo PrcEnd
                    End If
            End Select

            ' Each branch closes the reader right after conversion, whatever the result; an
            ' exception also closes the reader and is rethrown to the caller.
            Try
            Select Case p_strFileID(lngnum)
                Case "TJYFMT"
                    blnConvertSw = LPblnConvert(srFile, dsTemp)
                    srFile.Close()
                    If blnConvertSw = False Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "ClsITA016_TJYFMT_CMV")
                        GoTo PrcEnd '中止の場合
                    End If
                Case "TJRFMT"
                    blnConvertSw = LPblnConvert_Jyuryo(srFile, dsTemp_jyu)
                    srFile.Close()
                    If blnConvertSw = False Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "ClsITA016_TJRFMT_CMV")
                        GoTo PrcEnd '中止の場合
                    End If
                Case "THPFMT"
                    blnConvertSw = LPblnConvert_Henpin(srFile, dsTemp_hen)
                    srFile.Close()
                    If blnConvertSw = False Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "ClsITA016_THPFMT_CMV")
                        GoTo PrcEnd '中止の場合
                    End If
                Case "TSHFMT"
                    blnConvertSw = LPblnConvert_Shiharai(srFile, dsTemp_sh)
                    srFile.Close()
                    If blnConvertSw = False Then
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "ClsITA016_TSHFMT_CMV")
                        GoTo PrcEnd '中止の場合
                    End If
            End Select
            Catch
                srFile.Close()
                Throw
            End Try

            '対象ファイル　データ件数チェック
            Select Case p_strFileID(lngnum)
                ' A header table with no rows after conversion means nothing to import, so the
                ' file is counted as empty and both the check and the insert are skipped.
                Case "TJYFMT"
                    If dsTemp.Tables("ITTDNH").Rows.Count = 0 Then
                        intDATAcnt += 1
                        Continue For
                    End If
                Case "TJRFMT"
                    If dsTemp_jyu.Tables("ITTJRH").Rows.Count = 0 Then
                        intDATAcnt += 1
                        Continue For
                    End If
                Case "THPFMT"
                    If dsTemp_hen.Tables("ITTHPH").Rows.Count = 0 Then
                        intDATAcnt += 1
                        Continue For
                    End If
                Case "TSHFMT"
                    If dsTemp_sh.Tables("ITTSHH").Rows.Count = 0 Then
                        intDATAcnt += 1
                        Continue For
                    End If
            End Select

            '整合性チェック
            Select Case p_strFileID(lngnum)
                ' A failed check does not stop the import: the flags are set and a message points
                ' to the proof list, and the rows are still inserted below.
                Case "TJYFMT"
                    If LPblnCheck(dsTemp) = True Then
                    Else
                        p_blnContainError = True
                        p_blnContainError_HAT = True
                        p_blnSeigousei = True
                        strMSG = "データの整合性に矛盾がありました(発注ﾃﾞｰﾀ)" & vbCrLf
                        strMSG = strMSG & "プルーフリストを確認してください。"
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMSG, "ClsITA016")
                    End If

                Case "TJRFMT"
                    If LPblnCheck_Jyuryo(dsTemp_jyu) = True Then
                    Else
                        p_blnContainError = True
                        p_blnContainError_JRY = True
                        p_blnSeigousei = True
                        strMSG = "データの整合性に矛盾がありました(受領ﾃﾞｰﾀ)。" & vbCrLf
                        strMSG = strMSG & "プルーフリストを確認してください。"
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMSG, "ClsITA016_TJRFMT")
                    End If

                Case "THPFMT"
                    If LPblnCheck_Henpin(dsTemp_hen) = True Then
                    Else
                        p_blnContainError = True
                        p_blnContainError_HEN = True
                        p_blnSeigousei = True
                        strMSG = "データの整合性に矛盾がありました(返品・値引きﾃﾞｰﾀ)" & vbCrLf
                        strMSG = strMSG & "プルーフリストを確認してください。"
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMSG, "ClsITA016")
                    End If

                Case "TSHFMT"
                    If LPblnCheck_Shiharai(dsTemp_sh) = True Then
                    Else
                        p_blnContainError = True
                        p_blnContainError_SHR = True
                        p_blnSeigousei = True
                        strMSG = "データの整合性に矛盾がありました(支払ﾃﾞｰﾀ)" & vbCrLf
                        strMSG = strMSG & "プルーフリストを確認してください。"
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, strMSG, "ClsITA016")
                    End If
            End Select

            '確納処理
            Select Case p_strFileID(lngnum)
                ' The TJYFMT branch wraps its insert in ITZ99Z's transaction; the other three use
                ' the per-file ITO99Z connection opened above. A failed insert rolls back only the
                ' current file; files already committed stay.
                Case "TJYFMT"
                    'DB設定・確納処理
                    ITZ99Z.p_ITZ09D.BeginTrans()
                    If LPblnInsertDB(dsTemp) Then
                        intHATcnt = dsTemp.Tables("OKDNH").Rows.Count
                        p_blnKakuno = True
                        ITZ99Z.p_ITZ09D.CommitTrans()
                    Else
                        ITZ99Z.p_ITZ09D.RollbackTrans()
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "ClsITA016_TJYFMT_INS")
                        GoTo PrcEnd
                    End If
                Case "TJRFMT"
                    ITO99Z.p_ITZ09D.BeginTrans()
                    If LPblnInsertDB_Jyuryo(dsTemp_jyu) Then
                        intJyucnt = dsTemp_jyu.Tables("OKJRH").Rows.Count
                        ITO99Z.p_ITZ09D.CommitTrans()
                        p_blnKakuno = True
                    Else
                        ITO99Z.p_ITZ09D.RollbackTrans()
                        Call ITO99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "ClsITA016_TJRFMT_INS")
                        GoTo PrcEnd
                    End If
                Case "THPFMT"
                    ITO99Z.p_ITZ09D.BeginTrans()
                    If LPblnInsertDB_Henpin(dsTemp_hen) Then
                        intHencnt = dsTemp_hen.Tables("OKHPH").Rows.Count
                        ITO99Z.p_ITZ09D.CommitTrans()
                        p_blnKakuno = True
                    Else
                        ITO99Z.p_ITZ09D.RollbackTrans()
                        Call ITO99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "ClsITA016_THPFMT_INS")
                        GoTo PrcEnd
                    End If
                Case "TSHFMT"
                    ITO99Z.p_ITZ09D.BeginTrans()
                    If LPblnInsertDB_Shiharai(dsTemp_sh) Then
                        intSHRcnt = dsTemp_sh.Tables("OKSHH").Rows.Count
                        ITO99Z.p_ITZ09D.CommitTrans()
                        p_blnKakuno = True
                    Else
                        ITO99Z.p_ITZ09D.RollbackTrans()
                        Call ITO99Z.p_ITZ09C.ShowMsgBox(91, "データの取込処理を中止しました", "ClsITA016_TSHFMT_INS")
                        GoTo PrcEnd
                    End If
            End Select
        Next

        ' Normal end of the loop skips the abort block.
        GoTo LastDued

' Every abort ends here. The result is True if any earlier file failed its consistency check and
' False otherwise. For example, if TJYFMT fails its check but is inserted, and TJRFMT then fails
' conversion, the method returns True.
PrcEnd:
        ITO99Z.p_ITZ09D.p_oleCon.Close()
        ITO99Z = Nothing

        If p_blnSeigousei = True Then
            Return True
        Else
            Return False
        End If

LastDued:
        '【確納処理】部分へ移行できる条件であれば
        If p_blnKakuno = True Then
            strMSG = "データの取り込みが完了しました。" & vbCrLf
            strMSG = strMSG & "【伝票件数】" & vbCrLf
            strMSG = strMSG & "　発注 = " & intHATcnt & vbCrLf
            strMSG = strMSG & "　受領 = " & intJyucnt & vbCrLf
            strMSG = strMSG & "　返品・値引き = " & intHencnt & vbCrLf
            strMSG = strMSG & "　支払 = " & intSHRcnt & vbCrLf

            Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, strMSG, "ClsITA016")
        End If
        ' When every file was empty, no per-file connection was ever opened and ITO99Z.p_ITZ09D is
        ' still Nothing, so closing is limited to the case where data was seen.
        If p_blnContainsData = True Then
            ITO99Z.p_ITZ09D.p_oleCon.Close()
            ITO99Z = Nothing
        End If


        ' True is returned even when consistency errors occurred, so callers must read
        ' p_blnContainError and the per-kind flags to tell the outcomes apart.
        Return True


    End Function

End Class
