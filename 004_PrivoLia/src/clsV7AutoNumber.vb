' Hands out sequential numbers for each user code and holds them in memory until they are written
' back. GetNextAutoNumber loads the master row on first use, advances within the min–max range,
' wrapping to min, and skips numbers already in table 0 of parentDs. CutDownAutoNumber undoes a
' number whose row was not stored, and CommitAutoNumber writes each changed counter inside the
' engine's current transaction. Callers are expected to take numbers, cut down unused ones, then
' commit.
Imports System.Data.OleDb

' 自動採番 (clsV7InputProc.6 が親行の番号を取り、.7 のコミットで確定する)
' 採番マスタ: エンジン AUTONUMBER のテーブル AUTONUMBER_MASTER、チェーンコード・ユーザコードごとに一行
'   (列名はエンジンの getChainCodeDBColumn / getUserCodeDBColumn、AN_NOW_NUMBER 最後に払い出した番号、
'    AN_MIN_NUMBER / AN_MAX_NUMBER 番号の範囲: MAX を超えると MIN に戻る)
' 番号が既存データ (親 DataSet) で使われていれば次の番号へ (重複チェック数まで)。
Public Class clsV7AutoNumber

    Public Const ENGINE_NAME As String = "AUTONUMBER"
    Public Const TABLE_NAME As String = "AUTONUMBER_MASTER"
    Private Const c_NOW As String = "AN_NOW_NUMBER"
    Private Const c_MIN As String = "AN_MIN_NUMBER"
    Private Const c_MAX As String = "AN_MAX_NUMBER"

    Private info As IT2ShareInfo.clsShareInfo
    Private parentDs As DataSet
    Private searchCols As ArrayList
    Private numberCol As String
    Private checkCount As Integer
    Private userCodeCol As String
    Private engine As ZenmeRa.clsBaseEngine
    ' ユーザコード → {今の番号, 最小, 最大, マスタの番号}
    Private numbers As New Hashtable
    ' 行 → (ユーザコード, 払い出した番号)
    Private lastNumber As New Hashtable

    Public Sub New(ByVal info As IT2ShareInfo.clsShareInfo, ByVal parentDs As DataSet, ByVal searchCols As ArrayList, _
                   ByVal numberCol As String, ByVal checkCount As Integer, Optional ByVal userCodeCol As String = "")
        Me.info = info
        Me.parentDs = parentDs
        Me.searchCols = searchCols
        Me.numberCol = numberCol
        ' Forces at least one attempt in GetNextAutoNumber.
        Me.checkCount = Math.Max(checkCount, 1)
        Me.userCodeCol = userCodeCol
        Me.engine = info.DBECTL.getEngine(ENGINE_NAME)
        If Me.engine Is Nothing Then Throw New Exception("自動採番エンジンがありません：" & ENGINE_NAME)
        ' Starts the engine if it is not running; a failed start throws from the constructor.
        If Not Me.engine.engineStatus() AndAlso Not Me.engine.engineStart(True) Then
            Throw New Exception("自動採番エンジン開始失敗：" & Me.engine.ERR_MSG)
        End If
    End Sub

    ''' <summary>行の次の番号。マスタにユーザの行がなければ空文字</summary>
    Public Function GetNextAutoNumber(ByVal row As DataRow) As String
        Dim userCd As String = getUserCode(row)
        ' A Hashtable returns Nothing for a missing key, so the first request for a user reads the
        ' master.
        Dim num() As Decimal = CType(numbers(userCd), Decimal())
        If num Is Nothing Then
            num = readMaster(userCd)
            ' Nothing is cached when the master row is missing, so a later call reads the master
            ' again.
            If num Is Nothing Then Return String.Empty
            numbers(userCd) = num
        End If
        For i As Integer = 1 To checkCount
            ' With min 1 and max 999: 5 becomes 6, 999 wraps to 1, and 0 (below min) becomes 1; if
            ' 6 and 7 are used, the third attempt gives 8.
            num(0) = If(num(0) >= num(2) OrElse num(0) < num(1), num(1), num(0) + 1)
            If Not isUsed(row, num(0).ToString) Then
                ' num is the cached array itself, so advancing num(0) also advances the cache.
                lastNumber(row) = New Object() {userCd, num(0)}
                Return num(0).ToString
            End If
        Next
        Throw New Exception("自動採番：空き番号がありません（ユーザコード " & userCd & "）")
    End Function

    ''' <summary>格納しなかった行の番号を戻す (その行が最後に払い出したものなら)</summary>
    Public Sub CutDownAutoNumber(ByVal row As DataRow)
        Dim last() As Object = CType(lastNumber(row), Object())
        If last Is Nothing Then Return
        lastNumber.Remove(row)
        Dim num() As Decimal = CType(numbers(last(0)), Decimal())
        ' Undoes only the latest number for that user; 8 goes back to 7, and a value at min goes
        ' back to max, reversing the wrap.
        If num(0) = CDec(last(1)) Then num(0) = If(num(0) <= num(1), num(2), num(0) - 1)
    End Sub

    ''' <summary>払い出した番号をマスタに書く</summary>
    Public Sub CommitAutoNumber()
        For Each userCd As String In numbers.Keys
            Dim num() As Decimal = CType(numbers(userCd), Decimal())
            If num(0) = num(3) Then Continue For
            ' Parameters are added in the order of the ? marks: new number, chain code, user code.
            Dim cmd As OleDbCommand = newCommand("UPDATE " & TABLE_NAME & " SET " & c_NOW & " = ? WHERE " & keyWhere())
            cmd.Parameters.AddWithValue("NOW", num(0))
            cmd.Parameters.AddWithValue("CHAIN", info.CHAIN_CODE)
            cmd.Parameters.AddWithValue("USER", userCd)
            cmd.ExecuteNonQuery()
            ' Updating the baseline stops a repeated commit from writing the same value again.
            num(3) = num(0)
        Next
        ' After a commit, CutDownAutoNumber does nothing for rows numbered before it.
        lastNumber.Clear()
    End Sub

    Private Function getUserCode(ByVal row As DataRow) As String
        If userCodeCol <> String.Empty AndAlso row.Table.Columns.Contains(userCodeCol) _
            AndAlso Not IsDBNull(row(userCodeCol)) Then
            Return CStr(row(userCodeCol))
        End If
        ' Falls back to the signed-in user's code when no user column is set, found or filled.
        Return info.USER_CODE
    End Function

    Private Function keyWhere() As String
        Return engine.getChainCodeDBColumn(TABLE_NAME) & " = ? AND " & engine.getUserCodeDBColumn(TABLE_NAME) & " = ?"
    End Function

    Private Function readMaster(ByVal userCd As String) As Decimal()
        Dim cmd As OleDbCommand = newCommand("SELECT " & c_NOW & ", " & c_MIN & ", " & c_MAX & " FROM " & TABLE_NAME & " WHERE " & keyWhere())
        cmd.Parameters.AddWithValue("CHAIN", info.CHAIN_CODE)
        cmd.Parameters.AddWithValue("USER", userCd)
        Using rd As OleDbDataReader = cmd.ExecuteReader()
            ' Returning inside Using still disposes the reader.
            If Not rd.Read() Then Return Nothing
            Dim now As Decimal = CDec(rd(0))
            Return New Decimal() {now, CDec(rd(1)), CDec(rd(2)), now}
        End Using
    End Function

    ' 既存データに同じ番号 (と同じ重複チェック項目) の行があるか
    Private Function isUsed(ByVal row As DataRow, ByVal number As String) As Boolean
        If parentDs Is Nothing OrElse parentDs.Tables.Count = 0 Then Return False
        For Each dr As DataRow In parentDs.Tables(0).Rows
            ' Deleted rows are skipped because their current values cannot be read; a null number
            ' compares as "".
            If dr.RowState = DataRowState.Deleted OrElse CStr(If(IsDBNull(dr(numberCol)), "", dr(numberCol))) <> number Then Continue For
            Dim same As Boolean = True
            If searchCols IsNot Nothing Then
                For Each col As String In searchCols
                    ' A search column missing from either table does not count as a difference, so
                    ' a matching number with all shared columns equal is treated as used.
                    If row.Table.Columns.Contains(col) AndAlso dr.Table.Columns.Contains(col) _
                        AndAlso CStr(If(IsDBNull(dr(col)), "", dr(col))) <> CStr(If(IsDBNull(row(col)), "", row(col))) Then same = False
                Next
            End If
            If same Then Return True
        Next
        Return False
    End Function

    ' エンジンの接続で (実行中のトランザクションがあればその中で) 実行するコマンド
    Private Function newCommand(ByVal sql As String) As OleDbCommand
        Dim db As TelteVik.clsdbctl = engine.getDBctl()
        Dim cmd As OleDbCommand = db.p_oleCon.CreateCommand()
        cmd.CommandText = sql
        ' Joins the open transaction so the counter update commits or rolls back with the stored
        ' data.
        If db.p_oleTrn IsNot Nothing AndAlso db.p_oleTrn.Connection IsNot Nothing Then cmd.Transaction = db.p_oleTrn
        Return cmd
    End Function

End Class
