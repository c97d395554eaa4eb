' Moves every row whose sequence number appears in ErrSeqNoLst from the working data sets into the
' matching error data sets, and lowers the pending insert counts to match. When RelationUsedFlg is
' set, parent and child rows are found by value in their sequence columns. Otherwise each number
' is read as a 1-based row position in the parent table.
Imports System.Data
Imports System.Data.SqlClient

Imports ZenmeRa.clsDBconnetion

Partial Public Class clsV7InputProc

#Region "変数"

#End Region

    ''*******************************************************************************
    ''* 処理概要       : 処理結果から元データのセット
    ''* 戻り値         : 
    ''* 機能説明       :
    ''* 備考           :
    ''* 
    ''*******************************************************************************/
    Private Function setErrDataSet() As Boolean
        Try
            Dim DR() As DataRow
            Dim wds As DataRow
            Dim WDR As DataRow

            '1件エラーがなければ終了
            For RowCnt As Integer = ErrSeqNoLst.Count - 1 To 0 Step -1
                ' The error list is walked from its last entry back. For positional lookups with
                ' an ascending list, such as {2, 5}, row 5 goes first, so row 2 still sits at
                ' index 1 when it is reached.
                If RelationUsedFlg = True Then
                    '親の処理
                    '抜き出して突っ込んでから親を消す
                    'エラー発生行を検索して抜き出してエラーデータセットへ格納後、オリジナルから削除
                    DR = ParentDs.Tables(0).Select(strParentSEQ & "='" & ErrSeqNoLst(RowCnt) & "' ")
                    If IsNothing(DR) = False AndAlso DR.Length <> 0 Then
                        For i As Integer = DR.Length - 1 To 0 Step -1
                            '該当メソッドのデータを取り込み
                            WDR = DR(i)
                            'エラーデータセットから行を生成
                            wds = ParentErrDs.Tables(0).NewRow
                            ' Values are copied into a new row of the error table, because a
                            ' DataRow already in one table cannot be added to another.
                            wds.ItemArray = WDR.ItemArray
                            ParentErrDs.Tables(0).Rows.Add(wds)
                            'オリジナルデータから該当行を削除
                            ParentDs.Tables(0).Rows.Remove(WDR)
                            ' The count drops once per moved row, so two parent rows sharing one
                            ' number lower it by 2.
                            InsertParentCount -= 1
                        Next
                    End If
                    If RelationUsedFlg = True Then
                        '子の処理
                        '抜き出して突っ込んでから子を消す
                        'エラー発生行を検索して抜き出してエラーデータセットへ格納後、オリジナルから削除
                        DR = Nothing
                        ' Child rows are matched on their own sequence column against the same
                        ' error number.
                        DR = ChildDs.Tables(0).Select(strChildSEQ & "='" & ErrSeqNoLst(RowCnt) & "' ")
                        If IsNothing(DR) = False AndAlso DR.Length <> 0 Then
                            For i As Integer = DR.Length - 1 To 0 Step -1
                                '該当メソッドのデータを取り込み
                                WDR = DR(i)
                                'エラーデータセットから行を生成
                                wds = ChildErrDs.Tables(0).NewRow
                                wds.ItemArray = WDR.ItemArray
                                ChildErrDs.Tables(0).Rows.Add(wds)
                                'オリジナルデータから該当行を削除
                                ChildDs.Tables(0).Rows.Remove(WDR)
                                InsertChildCount -= 1
                            Next
                        End If
                    End If
                Else
                    '該当メソッドのデータを取り込み
                    WDR = ParentDs.Tables(0).Rows(ErrSeqNoLst(RowCnt) - 1)
                    'エラーデータセットから行を生成
                    wds = ParentErrDs.Tables(0).NewRow
                    ' In positional mode, number N selects index N-1; for example, 3 takes
                    ' Rows(2).
                    wds.ItemArray = WDR.ItemArray
                    ParentErrDs.Tables(0).Rows.Add(wds)
                    'オリジナルデータから該当行を削除
                    ParentDs.Tables(0).Rows.Remove(WDR)
                    InsertParentCount -= 1
                End If
            Next
            ' True is returned only once all listed rows have been moved.
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


End Class
