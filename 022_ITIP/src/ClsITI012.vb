' Receives a file for strFileID and rewrites it so that each record sits on its own
' CRLF-terminated line. The caller sets strFileID and p_blnSaiJyushin, calls BiginDownload, and
' then reads lngCMHNO and strOutfileName. BiginDownload runs ClsITB011 in receive mode and copies
' the communication number and received path. It then hands the path to LPblnSplitData. When the
' receive fails, LPstrErr_Msg reads the latest receive history row to choose the message, and no
' split is attempted.
Option Strict Off
Option Explicit On

''' <summary>
''' 仕入計上データの受信。ClsITB011 で受信し、受信ファイルを
''' ファイルIDの設定(FILE / BASELEN, IDTLINE)でレコードごとの行に分けて strOutfileName(.dt 番号 +1)に書く。
''' ClsITI011 と 029/051 のスケジューラが BiginDownload の後 ClsITI013.ImportData に渡す。
''' </summary>
Public Class ClsITI012
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITI099 As ClsITI099

    Public p_blnSaiJyushin As Boolean                   '再受信か否か(画面から設定)
    Public strFileID As String = String.Empty           'ファイルID
    Public strInFileName As String = String.Empty       '受信ファイル
    ''' <summary>
    ''' Set by LPblnSplitData before the file is read, so it holds a name even when reading or
    ''' writing then fails.
    ''' </summary>
    Public strOutfileName As String = String.Empty      '行に分けた受信ファイル
    Public lngCMHNO As Long                             '通信管理番号

    Private Const c_STRClsITI012 As String = "ClsITI012"

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITI099 As ClsITI099)
        ITZ99Z = paraITZ99Z
        ITI099 = paraITI099
    End Sub

    ''' <summary>受信して行に分ける。成功で True</summary>
    Public Function BiginDownload() As Boolean
        Dim objITB011 As New ITBP.ClsITB011(ITZ99Z)
        objITB011.ITB099.strFileID = strFileID
        objITB011.ITB099.strProcMode = "RCV"
        ' With Option Strict Off, the Object returned by IIf is assigned directly: "R" for a
        ' re-receive, otherwise an empty string.
        objITB011.ITB099.strReRunMode = IIf(p_blnSaiJyushin, "R", "")
        If Not objITB011.ControlProc() Then
            ' On failure, lngCMHNO and strInFileName keep their previous values.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, LPstrErr_Msg(), "CLSITB011")
            Return False
        End If
        lngCMHNO = objITB011.ITB099.lngCMHNO
        strInFileName = objITB011.ITB099.strFilePath

        Return LPblnSplitData()
    End Function

    ''' <summary>基本レコード長ごと、または行区切り(IDTLINE)ごとに 1 行にする</summary>
    Private Function LPblnSplitData() As Boolean
        Dim intBaseLen As Integer = 0
        Dim strIdtLine As String = String.Empty
        Dim strData As String
        Dim lstRec As New List(Of String)

        If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", strFileID) Then
            Return False
        End If
        ' Appending String.Empty turns DBNull into an empty string. If a key appears more than
        ' once, the last row wins. Val gives 0 for non-numeric BASELEN.
        For Each dr As DataRow In ITZ99Z.p_ITZ09E.p_dsModConf.Tables(strFileID).Select("KEY1 = 'FILE'")
            Select Case dr("KEY2") & String.Empty
                Case "BASELEN"
                    intBaseLen = CInt(Val(dr("VALUE") & String.Empty))
                Case "IDTLINE"
                    Select Case dr("VALUE") & String.Empty
                        Case "CRLF" : strIdtLine = vbCrLf
                        Case "CR" : strIdtLine = vbCr
                        Case "LF" : strIdtLine = vbLf
                        Case "TAB" : strIdtLine = vbTab
                        Case Else : strIdtLine = dr("VALUE") & String.Empty
                    End Select
            End Select
        Next
        ' At least one of the two settings is required. If both are set, the separator is used and
        ' BASELEN is ignored.
        If strIdtLine = String.Empty And intBaseLen <= 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_基本レコード長未設定", c_STRClsITI012)
            Return False
        End If

        ' The last character of the name is incremented as a number. For example, recv.dt0 becomes
        ' recv.dt1. A non-digit counts as 0, so the new extension becomes dt1.
        strOutfileName = System.IO.Path.ChangeExtension(strInFileName, "dt" & (Val(Right(strInFileName, 1)) + 1))
        Try
            strData = System.IO.File.ReadAllText(strInFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
            If strIdtLine = String.Empty Then
                Dim intPos As Integer = 0
                ' For example, with BASELEN 128 and LenB 300, positions 0, 128 and 256 pass the
                ' test, giving three records starting at 1, 129 and 257.
                Do While intPos * intBaseLen < ITZ99Z.p_ITZ09A.LenB(strData)
                    lstRec.Add(ITZ99Z.p_ITZ09A.MidB(strData, intPos * intBaseLen + 1, intBaseLen))
                    intPos += 1
                Loop
            Else
                ' RemoveEmptyEntries drops blank records, such as those produced by consecutive or
                ' trailing separators.
                lstRec.AddRange(strData.Split(New String() {strIdtLine}, StringSplitOptions.RemoveEmptyEntries))
            End If
            ' Both reading and writing use Shift_JIS, and the output always ends with CRLF. With
            ' no records, the file holds a single CRLF.
            System.IO.File.WriteAllText(strOutfileName, String.Join(vbCrLf, lstRec.ToArray) & vbCrLf, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, ex.Message, c_STRClsITI012)
            ITZ99Z.WriteLog(c_STRClsITI012, "LPblnSplitData", ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>直近の通信履歴の完了コードから受信エラーの文言(2011 は受信データなし)</summary>
    Private Function LPstrErr_Msg() As String
        Dim strCmpCD As String = String.Empty
        Dim strSQL As String
        ' The descending order plus ExecuteScalar returns the completion code of the newest
        ' receive-history row only.
        strSQL = "SELECT CMH_CMP_CD FROM ITCCMH WHERE CMH_SYA_CD = ? AND CMH_TRI_CD = ? AND CMH_SR_KBN = '1' ORDER BY CMH_CMH_NO DESC"
        Using cmd As System.Data.Common.DbCommand = ITZ99Z.p_ITZ09D.p_oleCon.CreateCommand()
            cmd.CommandText = strSQL
            ' The parameters are unnamed and bind by position, so chain code must be added before
            ' vendor code to match the two placeholders.
            For Each strVal As String In New String() {ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD}
                Dim prm As System.Data.Common.DbParameter = cmd.CreateParameter()
                prm.Value = strVal
                cmd.Parameters.Add(prm)
            Next
            Dim obj As Object = cmd.ExecuteScalar()
            If obj IsNot Nothing AndAlso Not IsDBNull(obj) Then strCmpCD = CStr(obj)
        End Using
        ' Only code 2011 means no data. Any other code, or no history row at all, gives the
        ' generic communication message.
        If strCmpCD = "2011" Then
            Return "受信データがありません"
        End If
        Return "通信エラーです"
    End Function
End Class
