' Moves rows flagged by error sequence numbers out of the parent and child data sets into matching
' error data sets, so only good rows are left and the insert counts shrink by one per moved row.
' With RelationUsedFlg set, every parent and child row whose sequence column equals an error
' number moves. Otherwise the number is taken as a 1-based row position in the parent table, and
' child rows are left alone.
Option Strict Off
Option Explicit On

Imports System.Collections
Imports System.Data.SqlClient
Imports IT2Logger
Imports WeldeVio
Imports TelteVik
Imports GarleDex
Imports IT2ShareInfo
Imports System.Data
Imports Microsoft.VisualBasic
Imports IT2History
Imports System.Windows.Forms            'Add 2013/07/11


Partial Public Class clsV7InputProc

    ' 2007/09/14 Add Start
    ' 2007/09/14 Add End

    'DBInsertで取得した登録件数
    'エラーSEQ保存用

    Private Function setErrDataSet() As Boolean

        Try

            Dim TmpRow As DataRow
            Dim NewRow As DataRow
            'SEQに紐づくerror項目への参照変数
            Dim l_Childrow() As DataRow

            'ErrSeqNoをもとにエラー行を特定

            'DeleteでErrSeqNoずれるのでカウント下から
            For index As Integer = ErrSeqNoLst.Count - 1 To 0 Step -1

                If RelationUsedFlg Then
                    '親データセットから該当エラーSEQすべてに対して
                    l_Childrow = ParentDs.Tables(0).Select(strParentSEQ & "='" & ErrSeqNoLst(index) & "' ")

                    If IsNothing(l_Childrow) Then

                    ElseIf l_Childrow.Length = 0 Then
                        'エラーの場合だけでなく、準備(エラー含む)のパターンもありうる

                    Else
                        For indexRow As Integer = l_Childrow.Length - 1 To 0 Step -1
                            TmpRow = l_Childrow(indexRow)
                            NewRow = ParentErrDs.Tables(0).NewRow()
                            'コピー
                            NewRow.ItemArray = TmpRow.ItemArray

                            ParentErrDs.Tables(0).Rows.Add(NewRow)
                            ' Removing the row keeps it out of the parent data set's later insert.
                            ParentDs.Tables(0).Rows.Remove(TmpRow)

                            'ErrDsへ格納後、件数をデクリメント
                            InsertParentCount -= 1

                        Next

                    End If

                Else
                    ' The error number is treated as 1-based, hence the minus one for the 0-based
                    ' Rows index.
                    TmpRow = ParentDs.Tables(0).Rows(ErrSeqNoLst(index) - 1)
                    NewRow = ParentErrDs.Tables(0).NewRow()
                    'コピー
                    NewRow.ItemArray = TmpRow.ItemArray

                    ParentErrDs.Tables(0).Rows.Add(NewRow)
                    ParentDs.Tables(0).Rows.Remove(TmpRow)

                    'ErrDsへ格納後、件数をデクリメント
                    InsertParentCount -= 1

                End If

                '----------------------------------------------------------------------------------------
                If RelationUsedFlg Then
                    '子データセットから該当エラーSEQすべてに対して
                    l_Childrow = Nothing
                    ' Child rows move for each error number even when no parent row matched it.
                    l_Childrow = ChildDs.Tables(0).Select(strChildSEQ & "='" & ErrSeqNoLst(index) & "' ")

                    If IsNothing(l_Childrow) Then

                    ElseIf l_Childrow.Length = 0 Then
                        'エラーの場合だけでなく、準備(エラー含む)のパターンもありうる
                    Else
                        For indexRow As Integer = l_Childrow.Length - 1 To 0 Step -1
                            TmpRow = l_Childrow(indexRow)
                            NewRow = ChildErrDs.Tables(0).NewRow()
                            'コピー
                            NewRow.ItemArray = TmpRow.ItemArray

                            ChildErrDs.Tables(0).Rows.Add(NewRow)
                            'Childから削除と同時にErrDsへ格納後、件数をデクリメント
                            ChildDs.Tables(0).Rows.Remove(TmpRow)
                            InsertChildCount -= 1
                        Next

                    End If
                End If
            Next

            ' True is the only result; any failure reaches the caller as an exception instead.
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
