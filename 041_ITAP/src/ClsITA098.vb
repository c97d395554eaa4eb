' Regroups line-item rows in the first table of a DataSet so that each group becomes one row with
' numbered column sets. A row whose RA05B_GYO_NO is 1 starts a group. Each following row has its
' RA05B_ fields copied into the first row's columns, suffixed with its own RA05B_GYO_NO, and is
' then deleted. The DataSet is changed in place. The ITZ99Z instance given to the constructor only
' decides whether debug message boxes appear.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ99Z

Public Class ClsITA098

#Region "メンバー変数"
    ''' <summary>
    ''' Held only to read DenSet_Val("Mode") and Debag_Flg for the debug message boxes.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
#End Region

#Region "コンストラクタ"
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        '---------------------------------------------------------------------------------------------------------------------------------------
        '機能：コンストラクタ
        '返送値：なし
        '引数  ：paraITZ99Z ：ITZP.ClsITZ99Z
        '---------------------------------------------------------------------------------------------------------------------------------------

        ITZ99Z = paraITZ99Z

    End Sub
#End Region

#Region "DS内を別明細形態に再編成"
    ''' <summary>
    ''' Returns True when every row was processed and False after any exception. The caller's
    ''' DataSet object is modified directly, even though it is passed ByVal.
    ''' </summary>
    Public Function RepairDS_NSK(ByVal dsTemp As DataSet) As Boolean
        '---------------------------------------------------------------------------------------------------------------------------------------
        '機能：DS内を別明細形態に再編成
        '返送値：同上
        '引数  ：dsTemp DS
        '---------------------------------------------------------------------------------------------------------------------------------------
        Dim k As Integer
        Dim intGyoSuu As Integer
        Dim i As Integer
        Dim intMeisaiSuu As Integer
        Dim intRecCnt As Integer = 0
        ' Both arrays have indexes 0 to 15. Str uses 0 to 6 and Dbl uses 0 to 14, one entry per
        ' copied field.
        Dim intMeisaiSuu_Fix As Integer = 15
        Dim Str(intMeisaiSuu_Fix) As String
        Dim Dbl(intMeisaiSuu_Fix) As Double
        Dim drMeisai As DataRow

        Try

            intGyoSuu = dsTemp.Tables(0).Rows.Count

            If ITZ99Z.DenSet_Val("Mode") = ITZ99Z.Debag_Flg Then
                MsgBox("ClsITA098-1" & Chr(13) & Chr(10) & _
                    "明細行総数は" & intGyoSuu.ToString & "行")
            End If

            ' intRecCnt advances only on group-start rows, and each other row is deleted. So every
            ' pass removes a row or advances, and the original count plus one passes is enough.
            ' Example: GYO_NO values 1,2,3,1,2 end after 6 passes with 2 rows.
            For k = 0 To intGyoSuu

                ' Rows before intRecCnt are finished, merged rows. Reaching the current row count
                ' means nothing is left to process.
                If intRecCnt = dsTemp.Tables(0).Rows.Count Then Exit For

                drMeisai = Nothing

                ' Because processed data rows are removed, intRecCnt always points at the next
                ' unprocessed row.
                drMeisai = dsTemp.Tables(0).Rows(intRecCnt)
                ' With Option Strict Off, the cell converts implicitly to Integer. A value that
                ' cannot convert raises an exception that the Catch handles.
                intMeisaiSuu = drMeisai("RA05B_GYO_NO")

                ' Any line number other than 1 is treated as a continuation of the row just above
                ' it.
                If intMeisaiSuu <> 1 Then
                    'データレコードの場合

                    'イレギュラー保存処理
                    Str(0) = drMeisai("RA05B_JAN_CD")
                    ' The values are buffered before the target row is fetched, because drMeisai
                    ' is then reassigned to that row.
                    Str(1) = drMeisai("RA05B_HSH_CD")
                    Str(2) = drMeisai("RA05B_SHO_CD")
                    Str(3) = drMeisai("RA05B_SHO_KANA")
                    Str(4) = drMeisai("RA05B_IRO_KANA")
                    Str(5) = drMeisai("RA05B_SIZ_KANA")
                    Str(6) = drMeisai("RA05B_HTN_KBN")

                    '数字セット
                    Dbl(0) = drMeisai("RA05B_GYO_NO")
                    Dbl(1) = drMeisai("RA05B_IRISU")
                    Dbl(2) = drMeisai("RA05B_HTN_SU")
                    Dbl(3) = drMeisai("RA05B_EDI_TAN")
                    Dbl(4) = drMeisai("RA05B_BAN_SU")
                    Dbl(5) = drMeisai("RA05B_SU")
                    Dbl(6) = drMeisai("RA05B_EDI_SU")
                    Dbl(7) = drMeisai("RA05B_SEI_GEN")
                    Dbl(8) = drMeisai("RA05B_GEN_TAN")
                    Dbl(9) = drMeisai("RA05B_EDI_GNK")
                    Dbl(10) = drMeisai("RA05B_SEI_GNK")
                    Dbl(11) = drMeisai("RA05B_GEN_GAK")
                    Dbl(12) = drMeisai("RA05B_BAI_TAN")
                    Dbl(13) = drMeisai("RA05B_BAI_GAK")
                    Dbl(14) = drMeisai("RA05B_EDI_BIK")

                    drMeisai = Nothing

                    drMeisai = dsTemp.Tables(0).Rows(intRecCnt - 1)

                    drMeisai("RA05B_JAN_CD" & CType(intMeisaiSuu, String)) = Str(0)
                    drMeisai("RA05B_HSH_CD" & CType(intMeisaiSuu, String)) = Str(1)
                    drMeisai("RA05B_SHO_CD" & CType(intMeisaiSuu, String)) = Str(2)
                    drMeisai("RA05B_SHO_KANA" & CType(intMeisaiSuu, String)) = Str(3)
                    drMeisai("RA05B_IRO_KANA" & CType(intMeisaiSuu, String)) = Str(4)
                    drMeisai("RA05B_SIZ_KANA" & CType(intMeisaiSuu, String)) = Str(5)
                    drMeisai("RA05B_HTN_KBN" & CType(intMeisaiSuu, String)) = Str(6)

                    '数字セット
                    drMeisai("RA05B_GYO_NO" & CType(intMeisaiSuu, String)) = Dbl(0)
                    drMeisai("RA05B_IRISU" & CType(intMeisaiSuu, String)) = Dbl(1)
                    drMeisai("RA05B_HTN_SU" & CType(intMeisaiSuu, String)) = Dbl(2)
                    drMeisai("RA05B_EDI_TAN" & CType(intMeisaiSuu, String)) = Dbl(3)
                    drMeisai("RA05B_BAN_SU" & CType(intMeisaiSuu, String)) = Dbl(4)
                    drMeisai("RA05B_SU" & CType(intMeisaiSuu, String)) = Dbl(5)
                    drMeisai("RA05B_EDI_SU" & CType(intMeisaiSuu, String)) = Dbl(6)
                    drMeisai("RA05B_SEI_GEN" & CType(intMeisaiSuu, String)) = Dbl(7)
                    drMeisai("RA05B_GEN_TAN" & CType(intMeisaiSuu, String)) = Dbl(8)
                    drMeisai("RA05B_EDI_GNK" & CType(intMeisaiSuu, String)) = Dbl(9)
                    drMeisai("RA05B_SEI_GNK" & CType(intMeisaiSuu, String)) = Dbl(10)
                    drMeisai("RA05B_GEN_GAK" & CType(intMeisaiSuu, String)) = Dbl(11)
                    drMeisai("RA05B_BAI_TAN" & CType(intMeisaiSuu, String)) = Dbl(12)
                    drMeisai("RA05B_BAI_GAK" & CType(intMeisaiSuu, String)) = Dbl(13)
                    ' After this copy the source row is deleted and intRecCnt is left unchanged.
                    ' The next row then shifts into the same index and is handled on the next
                    ' pass.
                    drMeisai("RA05B_EDI_BIK" & CType(intMeisaiSuu, String)) = Dbl(14)

                    'データレコード自体を削除
                    dsTemp.Tables(0).Rows.RemoveAt(intRecCnt)

                ElseIf intMeisaiSuu = 1 Then

                    '最初の行をクリアする
                    For i = 2 To 6

                        '文字セット
                        drMeisai("RA05B_JAN_CD" & CType(i, String)) = String.Empty
                        ' Slots 2 to 6 of a group's first row are reset when that row is reached,
                        ' before its continuation rows fill them. Slots the group never uses stay
                        ' empty or 0. The unsuffixed columns and slot 1 are left as they were.
                        drMeisai("RA05B_HSH_CD" & CType(i, String)) = String.Empty
                        drMeisai("RA05B_SHO_CD" & CType(i, String)) = String.Empty
                        drMeisai("RA05B_SHO_KANA" & CType(i, String)) = String.Empty
                        drMeisai("RA05B_IRO_KANA" & CType(i, String)) = String.Empty
                        drMeisai("RA05B_SIZ_KANA" & CType(i, String)) = String.Empty
                        drMeisai("RA05B_HTN_KBN" & CType(i, String)) = String.Empty

                        '数字セット
                        drMeisai("RA05B_GYO_NO" & CType(i, String)) = 0
                        drMeisai("RA05B_IRISU" & CType(i, String)) = 0
                        drMeisai("RA05B_HTN_SU" & CType(i, String)) = 0
                        drMeisai("RA05B_EDI_TAN" & CType(i, String)) = 0
                        drMeisai("RA05B_BAN_SU" & CType(i, String)) = 0
                        drMeisai("RA05B_SU" & CType(i, String)) = 0
                        drMeisai("RA05B_EDI_SU" & CType(i, String)) = 0
                        drMeisai("RA05B_SEI_GEN" & CType(i, String)) = 0
                        drMeisai("RA05B_GEN_TAN" & CType(i, String)) = 0
                        drMeisai("RA05B_EDI_GNK" & CType(i, String)) = 0
                        drMeisai("RA05B_SEI_GNK" & CType(i, String)) = 0
                        drMeisai("RA05B_GEN_GAK" & CType(i, String)) = 0
                        drMeisai("RA05B_BAI_TAN" & CType(i, String)) = 0
                        drMeisai("RA05B_BAI_GAK" & CType(i, String)) = 0
                        drMeisai("RA05B_EDI_BIK" & CType(i, String)) = 0

                    Next
                    ' Only group-start rows advance the index, so at the end intRecCnt equals the
                    ' number of merged rows.
                    intRecCnt = intRecCnt + 1
                End If

            Next

            ' The count shown is intRecCnt, the number of rows left after merging.
            If ITZ99Z.DenSet_Val("Mode") = ITZ99Z.Debag_Flg Then
                MsgBox("ClsITA098-2" & Chr(13) & Chr(10) & _
                    "伝票総数は" & intRecCnt.ToString & "伝票")
            End If

        Catch ex As Exception

            ' Rows already merged or deleted before the exception stay that way in the caller's
            ' DataSet.
            MsgBox(ex.ToString)
            RepairDS_NSK = False

            Exit Function

        End Try


        ' Reached only when the loop finished without an exception.
        Return True

    End Function
#End Region

End Class
