' Builds one fixed-width text record from a data row by walking the class's layout aryCol, whose
' structCol entries give each field's bound column, start position, width, type code, default,
' static key and format. The column's data type picks how a value is read. strRoot with the
' strStatic key picks a column or a filler, and strType sets padding and sign before the value is
' cut to width and appended. A terminal identifier is spliced in once at intIDTPOS and the line is
' padded to intRecLen, so aryCol and these fields must be set before the call. A field that throws
' is rebuilt in the Catch block instead.
Option Strict Off
Option Explicit On

Imports System.Data.sqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

'**********************************************************************************
'　処理名：ファイルヘッダー情報作成クラス（会計）
'
'　構成順に連結したレコード項目変数を保持
'
'　備　考：
'**********************************************************************************
Partial Public Class ClsITZ09H

#Region "ファイル作成処理"
    '********************************************************************************
    '　機能：作成データを1レコード文字列を編集する
    '
    '　引数：DataRow   : IN 会計データ
    '　　　：strRoot   : IN 処理区分
    '　　　：otStr     :OUT 編集後１レコード文字列
    '
    '　戻値：True:正常終了 / False:エラー
    '
    '　機能：
    '　備考：
    '********************************************************************************
    Public Function ConvData(ByVal inRow As DataRow, ByVal strRoot As String, ByRef otStr As String) As Boolean

        ' Builds one record line from inRow. Each entry of aryCol, taken in index order, is placed
        ' at its intPos and cut to its intLen. strRoot "3" takes real values for most keyed
        ' fields, while "2" and "4" write blanks or zeros. Any other strRoot leaves the value read
        ' from the bound column. Returns False with otStr empty when a numeric field cannot be
        ' parsed and has no "0" default.
        Dim intLen As Integer '桁数
        Dim intPos As Integer '出力インデックス
        Dim i As Integer
        Dim wkCnt As Integer
        Dim wkStr As String
        ' Sign character for the S9 and 9S fallbacks in the Catch block. It is reset to "+" for
        ' each failing field and replaced only when strStatic supplies its own sign.
        Dim wkKeiStr As String
        ' Numeric value parsed back from the field text in the Double and other-type branches. Its
        ' sign, not the text, decides which sign S9 and 9S fields get.
        Dim wkTeg As Double
        Dim wkIntStr As String
        Dim wkFmtStr As String
        ' Decimal part of the number mask, such as ".00" for two places, or empty when intDecimal
        ' is 0.
        Dim wkDecStr As String
        ' Filler for X-type fields of columns that are neither String, DateTime nor Double, used
        ' when their value reads "0".
        Dim wkSP As String
        Dim wkDate As Date
        Dim strColSet As structCol
        ' The row's own table, read only to look up the data type of each bound column.
        Dim inTbl As DataTable
        ' Run date and time as text. CDate parses it back wherever a date field has no stored
        ' value, and in several Catch fallbacks.
        Dim wkDateStr As String

        ' The run timestamp is captured once, so every date field in the record uses the same
        ' value. LTIME and STIME read Now again, so they can differ from the date fields by the
        ' time elapsed.
        wkDateStr = Now.ToString
        ' A current calendar that gives fewer than four year digits is rebuilt through
        ' ITZ09B.GetSeireki and EditDateSrash. This keeps wkDateStr in the "yyyy/MM/dd HH:mm:ss"
        ' shape that CDate reads back below.
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            ' The current date as yyMMdd is passed with the first table of ITZ09E.p_dsiTeranConf
            ' to GetSeireki, and the current time is appended after one space.
            wkDateStr = ITZ09B.EditDateSrash(ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))) & " " & Format(System.DateTime.Now, "HH:mm:ss")
        Else
            ' With a four-digit year the timestamp is formatted directly from Now.
            wkDateStr = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If


        ' The line under construction. Each field pads it to its own start, so starting empty lets
        ' the first field begin at its intPos.
        wkStr = String.Empty

        ' A missing row stops before otStr is assigned, so the caller's otStr keeps whatever it
        ' held.
        If IsNothing(inRow) Then '会計データクラスが空
            ' The message box is modal, so the caller only receives False after it is closed.
            MsgBox("パラメータエラー")       'メッセージ
            Return False
        End If
        inTbl = inRow.Table

        ' Cleared only after the null check. A False return from inside the loop therefore leaves
        ' otStr empty, not partly built.
        otStr = String.Empty

        ' Fields are taken in index order from 0 to Count - 1. Each one's place comes from padding
        ' the line built so far to its intPos.
        For i = 1 To aryCol.Count
            ' GetByIndex returns Object. Option Strict Off lets it be assigned to the structCol
            ' variable without an explicit cast.
            strColSet = aryCol.GetByIndex(i - 1)
            ' Each branch appends to wkStr only as its last step. A field that throws therefore
            ' adds nothing itself, and the Catch block supplies its value instead.
            Try
                ' intLen is the width that every branch below pads or cuts to.
                intLen = strColSet.intLen   '長さ
                intPos = strColSet.intPos

                '　（ターミナル：IDT項目）本項目に到達する手前かつ現在のファイル文字列長がIDT項目より小さい場合
                If intPos > intIDTPOS And ITZ09A.LenB(wkStr) + 1 <= intIDTPOS Then
                    wkStr = ITZ09A.RPadB(wkStr, intIDTPOS - 1)    'ターミナル番号の前まで空白で桁合わせ
                    wkStr += ITZ09A.RPadB(strIDENT, intIDTLEN) 'ターミナル名称セット
                End If

                ' Every field starts at position intPos, so the line is padded up to intPos - 1
                ' before appending. Gaps in the layout become spaces.
                wkStr = ITZ09A.RPadB(wkStr, intPos - 1)    '桁合わせ


                ' The branch is chosen by the column's data type, not by strType. strType then
                ' decides the fill and sign inside each branch.
                Select Case inTbl.Columns(strColSet.strBindCol).DataType.ToString
                    ' A String column is read, possibly replaced through its strStatic key, edited
                    ' by strType, and then forced to exactly intLen.
                    Case "System.String" '文字列項目

                        'データ部編集
                        ' A null X column with a configured default takes the default here; any
                        ' other null cannot go into the String and is filled by the Catch block.
                        If IsDBNull(inRow.Item(strColSet.strBindCol)) And strColSet.strType = "X" And Not IsNothing(strColSet.strDefault) Then
                            wkIntStr = strColSet.strDefault
                        Else
                            wkIntStr = inRow.Item(strColSet.strBindCol)
                        End If
                        ' strStatic keys are looked at only for X and N types. 9, S9 and 9S only
                        ' reshape the text already read from the column.
                        Select Case strColSet.strType
                            Case "X"
                                If IsDBNull(wkIntStr) Then
                                    If Not IsDBNull(strColSet.strDefault) Then
                                        wkIntStr = strColSet.strDefault
                                    End If
                                End If
                                '編集対象は退避した項目ではない
                                Select Case strColSet.strStatic
                                    Case "SSH_NOS_CD"    ' 送信者ＩＤ（社員コード(SSH_SEI_CD)に置き換え）
                                        ' An empty sender ID is replaced by the SSH_SEI_CD column.
                                        If inRow.Item(strColSet.strBindCol) = "" Then
                                            wkIntStr = inRow("SSH_SEI_CD")
                                        Else
                                            wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End If
                                    ' Route "3" reads the column literally named by strStatic,
                                    ' here SSH_TRI_CD, instead of the bound column. Routes "2" and
                                    ' "4" keep the bound column.
                                    Case "SSH_TRI_CD"    ' 取引先コード用の追加文字列作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strStatic)
                                        End Select
                                    ' Route "3" writes 13 spaces in place of the bound value.
                                    ' Routes "2" and "4" keep the bound value.
                                    Case "SSH_SSB_CD"    ' 部門コード用の追加文字列作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                            Case "3"
                                                wkIntStr = Space(13)
                                        End Select
                                    ' From BUN to INM, routes "2" and "4" write a run of spaces
                                    ' whose width is fixed in each case, and route "3" writes the
                                    ' bound column. If that width differs from intLen, the pad and
                                    ' cut at the end of this branch still make the field exactly
                                    ' intLen.
                                    Case "BUN"    ' 文目用の空白文字列作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(4)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    Case "DEN"    ' 伝票№用の空白文字列作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(2)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    Case "TRI"    ' 取引先コード用の空白文字列作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(8)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    Case "MSG"    ' メッセージ用の空白文字列作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                ' The message field is blanked with 30 spaces on
                                                ' routes "2" and "4".
                                                wkIntStr = Space(30)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    Case "TOK"    ' 特区ブロックNO 空白作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(1)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    Case "KIK"    ' 機械ID   空白作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(15)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    Case "NBS"    ' 入力装置ID   空白作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(13)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    Case "SCD"    ' 作成者ID  空白作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(7)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    Case "ICD"    ' 承認者ID  空白作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(7)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    Case "SNM"    ' 作成者氏名  空白作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(5)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    Case "INM"    ' 承認者氏名  空白作成
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(7)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                    ' Unlike the keys above, this one keeps the real value for
                                    ' routes "2" and "4" and blanks it for route "3".
                                    Case "KPN_RYU"    ' 拡張部予備  空白は2件繋がっているので2件コーディング
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                            Case "3"
                                                wkIntStr = Space(2)
                                        End Select
                                End Select
                            ' An N field keeps the value read from the bound column unless its
                            ' strStatic key is SNM.
                            Case "N"
                                Select Case strColSet.strStatic
                                    ' Only the SNM key is handled for "N" fields. Routes "2" and
                                    ' "4" empty it so it comes out as full-width blanks.
                                    Case "SNM"

                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = ""
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                        End Select
                                End Select
                                ' Both outcomes pad to 100 full-width spaces and then cut with
                                ' LeftB. Any intLen up to 100 is filled with full-width blanks.
                                If IsDBNull(Trim(wkIntStr)) Then
                                    wkIntStr = wkIntStr.PadRight(100, "　")

                                    wkIntStr = ITZ09A.LeftB(wkIntStr, strColSet.intLen)
                                Else
                                    wkIntStr = wkIntStr.PadRight(100, "　")
                                    wkIntStr = ITZ09A.LeftB(wkIntStr, strColSet.intLen)
                                End If

                            ' Text for a 9 field is only zero-filled on the left. It is not
                            ' checked to be numeric here.
                            Case "9"
                                If IsDBNull(Trim(wkIntStr)) Then
                                    ' Blank or empty "9" text becomes intLen zeros. The literal
                                    ' holds 20 zeros, so a wider field gets only 20 here before
                                    ' the final cut.
                                    wkIntStr = Left("00000000000000000000", strColSet.intLen)
                                Else
                                    ' Trim makes a value of only spaces count as empty, so such a
                                    ' value also becomes all zeros.
                                    If Trim(wkIntStr) = String.Empty Then
                                        wkIntStr = Left("00000000000000000000", strColSet.intLen)
                                    Else
                                        ' PadLeft never shortens, so text longer than intLen
                                        ' passes through here and is cut by the append below.
                                        wkIntStr = wkIntStr.PadLeft(strColSet.intLen, "0")

                                    End If


                                End If
                            Case "S9"
                                If IsDBNull(Trim(wkIntStr)) Then
                                    ' Blank S9 text becomes "+" followed by intLen - 1 zeros. With
                                    ' intLen 5 the result is "+0000".
                                    wkIntStr = Left("+0000000000000000000", strColSet.intLen)
                                Else
                                    If Trim(wkIntStr) = String.Empty Then
                                        wkIntStr = Left("+0000000000000000000", strColSet.intLen)
                                    Else
                                        ' String "S9" values always get "+", whatever the text
                                        ' holds. The digits fill intLen - 1. Example: "123" with
                                        ' intLen 6 gives "+00123".
                                        wkIntStr = wkIntStr.PadLeft(strColSet.intLen - 1, "0")
                                        wkIntStr = "+" & wkIntStr
                                    End If

                                End If
                            Case "9S"
                                If IsDBNull(Trim(wkIntStr)) Then
                                    ' Blank 9S text keeps the rightmost intLen characters of the
                                    ' literal, so the zeros come first and "+" comes last. With
                                    ' intLen 5 the result is "0000+".
                                    wkIntStr = Right("0000000000000000000+", strColSet.intLen)
                                Else
                                    If Trim(wkIntStr) = String.Empty Then
                                        wkIntStr = Right("0000000000000000000+", strColSet.intLen)
                                    Else
                                        ' The sign goes last here. Example: "123" with intLen 6
                                        ' gives "00123+".
                                        wkIntStr = wkIntStr.PadLeft(strColSet.intLen - 1, "0")
                                        wkIntStr = wkIntStr & "+"
                                    End If

                                End If
                        End Select

                        ' Every string field is padded and then cut to exactly intLen, whatever
                        ' the steps above produced.
                        wkStr += ITZ09A.LeftB(ITZ09A.RPadB(wkIntStr, intLen), intLen) 'ここで必ず編集長さに切る

                    ' A DateTime column is turned into text by strFormat and then aligned by
                    ' strType.
                    Case "System.DateTime" '日付
                        ' A null date is filled from the run timestamp. WYMD is only converted to
                        ' Japanese-era form on this path. A stored date with WYMD falls to Case
                        ' Else and comes out as yyyyMMdd.
                        If IsDBNull(inRow.Item(strColSet.strBindCol)) = True Then

                            Select Case strColSet.strFormat 'フォーマット

                                Case "LYMD"
                                    wkIntStr = Format(CDate(wkDateStr), "yyyyMMdd")
                                Case "SYMD"
                                    ' SYMD keeps only two year digits, giving six characters.
                                    wkIntStr = Format(CDate(wkDateStr), "yyMMdd")
                                Case "LTIME"
                                    wkIntStr = Format(Now, "HHmmss")
                                Case "STIME"
                                    wkIntStr = Format(Now, "HHmm")
                                Case "WYMD"
                                    ' GetWareki receives the run date as yyyyMMdd together with
                                    ' the first table of ITZ09E.p_dsiTeranConf.
                                    wkIntStr = ITZ09B.GetWareki(Format(CDate(wkDateStr), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))
                                Case Else
                                    ' Any other format, including an empty one, falls back to
                                    ' yyyyMMdd.
                                    wkIntStr = Format(CDate(wkDateStr), "yyyyMMdd")
                            End Select

                        Else

                            Select Case strColSet.strFormat 'フォーマット

                                Case "LYMD"
                                    ' The stored value is passed to Format as Object. Since it
                                    ' holds a DateTime, the date pattern is applied to it.
                                    wkIntStr = Format(inRow.Item(strColSet.strBindCol), "yyyyMMdd")
                                Case "SYMD"
                                    wkIntStr = Format(inRow.Item(strColSet.strBindCol), "yyMMdd")
                                Case "LTIME"
                                    ' Stored LTIME and STIME values take the time part of the
                                    ' column value, not the current time.
                                    wkIntStr = Format(inRow.Item(strColSet.strBindCol), "HHmmss")
                                Case "STIME"
                                    wkIntStr = Format(inRow.Item(strColSet.strBindCol), "HHmm")
                                Case Else
                                    wkIntStr = Format(inRow.Item(strColSet.strBindCol), "yyyyMMdd")
                            End Select
                        End If

                        'データ部編集
                        If strColSet.strType = "X" Or strColSet.strType = "N" Then
                            ' X and N dates are left-aligned and space-filled to intLen.
                            wkIntStr = ITZ09A.RPadB(wkIntStr, intLen)
                        Else
                            ' Other types are zero-filled on the left, and the rightmost intLen
                            ' characters are kept. A six-character SYMD value in an 8-wide 9 field
                            ' gets two leading zeros, while a value longer than intLen loses its
                            ' leftmost characters.
                            wkIntStr = "00000000000000" & wkIntStr
                            wkIntStr = ITZ09A.RightB(wkIntStr, intLen)
                        End If
                        wkStr += wkIntStr


                    ' A Double column is taken as text, optionally replaced through its strStatic
                    ' key, parsed back to a number, formatted with a zero mask, signed, and cut to
                    ' intLen.
                    Case "System.Double" '数値

                        ' Option Strict Off converts the Double to text under the current culture.
                        ' A DBNull fails this conversion and sends the field to the Catch block.
                        wkIntStr = inRow.Item(strColSet.strBindCol)


                        '退避した項目の場合の取り扱い
                        Select Case strColSet.strStatic

                            ' Routes "2" and "4" prefer the column named by strStatic and fall
                            ' back to the bound column when it is null. Route "3" drops a leading
                            ' non-digit such as a minus sign, so the amount goes out unsigned.
                            Case "SSS_SU"
                                Select Case strRoot
                                    Case "2", "4"
                                        ' Here strStatic is read as a column name, not as a
                                        ' literal value.
                                        If IsDBNull(inRow.Item(strColSet.strStatic)) Then
                                            wkIntStr = inRow.Item(strColSet.strBindCol)
                                        Else
                                            wkIntStr = inRow.Item(strColSet.strStatic)
                                        End If
                                    Case "3"
                                        wkIntStr = inRow.Item(strColSet.strBindCol)

                                        If IsNumeric(Left(inRow.Item(strColSet.strBindCol), 1)) Then
                                            wkIntStr = wkIntStr
                                        Else
                                            wkIntStr = Mid(wkIntStr, 2)
                                        End If
                                End Select
                            ' Routes "2" and "4" write zero. Route "3" uses SSM_SU times
                            ' SSM_GEN_TAN. Its first character is stripped only when SSM_SU itself
                            ' starts with a non-digit. Example: -3 times 100 gives "-300", which
                            ' becomes "300".
                            Case "NGK"
                                Select Case strRoot

                                    Case "2", "4"
                                        ' The ten zeros still pass IsNumeric below and parse to 0,
                                        ' so the field comes out as intLen zeros.
                                        wkIntStr = "0000000000"
                                    Case "3"
                                        wkIntStr = (inRow.Item("SSM_SU") * inRow.Item("SSM_GEN_TAN"))


                                        If IsNumeric(Left(inRow.Item("SSM_SU"), 1)) Then
                                            wkIntStr = wkIntStr
                                        Else
                                            wkIntStr = Mid(wkIntStr, 2)
                                        End If
                                End Select
                            ' Same rule as SSS_SU, with SSS_STN_SU as the preferred column for
                            ' routes "2" and "4".
                            Case "SSS_STN_SU"
                                Select Case strRoot
                                    Case "2", "4"
                                        If IsDBNull(inRow.Item(strColSet.strStatic)) Then
                                            wkIntStr = inRow.Item(strColSet.strBindCol)
                                        Else
                                            wkIntStr = inRow.Item(strColSet.strStatic)
                                        End If
                                    Case "3"
                                        wkIntStr = inRow.Item(strColSet.strBindCol)

                                        If IsNumeric(Left(inRow.Item(strColSet.strBindCol), 1)) Then
                                            wkIntStr = wkIntStr
                                        Else
                                            wkIntStr = Mid(wkIntStr, 2)
                                        End If
                                End Select
                        End Select

                        ' Text that does not parse becomes 0 only when strDefault is "0".
                        ' Otherwise the whole record is rejected with False.
                        If IsNumeric(wkIntStr) Then
                            ' CDbl parses the text back, so a leading minus kept by the steps
                            ' above makes wkTeg negative.
                            wkTeg = CDbl(wkIntStr)
                        Else
                            ' Trim lets a default written with surrounding spaces still count as
                            ' "0".
                            Select Case Trim(strColSet.strDefault)
                                Case "0"
                                    wkTeg = 0
                                Case Else
                                    ' This return happens inside the loop, so the fields after
                                    ' this one are not processed.
                                    Return False
                            End Select
                        End If

                        ' The mask has at most 14 integer digits. It reserves intDecimal places
                        ' for decimals, plus one for the sign in S9 and 9S. Example: S9 with
                        ' intLen 9 and intDecimal 2 gives mask "000000.00". Then 1234.5 becomes
                        ' "001234.50", the sign makes it "+001234.50", and removing the point
                        ' leaves "+00123450", 9 characters.
                        wkFmtStr = "00000000000000"

                        Select Case strColSet.strType
                            Case "9"
                                ' An unsigned field gives intLen - intDecimal integer zeros. With
                                ' intLen 7 and intDecimal 2, the mask becomes "00000.00", and once
                                ' the point is removed the text is 7 characters long.
                                wkFmtStr = Left(wkFmtStr, strColSet.intLen - strColSet.intDecimal)
                            Case "S9"
                                ' A length that comes out negative makes Left raise an exception,
                                ' which sends the field to the Catch block.
                                wkFmtStr = Left(wkFmtStr, strColSet.intLen - strColSet.intDecimal - 1)
                            Case "9S"
                                wkFmtStr = Left(wkFmtStr, strColSet.intLen - strColSet.intDecimal - 1)
                        End Select

                        ' Format rounds to the mask's decimal places. With intDecimal 0, a value
                        ' of 12.6 in the mask "000" gives "013".
                        If strColSet.intDecimal <> 0 Then
                            wkDecStr = "00000000000000"

                            ' Left can take at most the 14 zeros held in the literal, so more than
                            ' 14 decimal places still gives a 14-zero decimal mask.
                            wkDecStr = Left(wkDecStr, strColSet.intDecimal)

                            wkDecStr = "." & wkDecStr
                        Else
                            wkDecStr = ""
                        End If

                        '編集
                        Select Case strColSet.strFormat
                            ' With strFormat "X" or "N" the mask is not applied. The raw text is
                            ' kept, but a sign is still added for S9 and 9S.
                            Case "X", "N"
                            ' Every other format applies the mask, so integer digits are
                            ' zero-filled to the mask width and decimals are rounded to intDecimal
                            ' places.
                            Case Else
                                wkFmtStr = wkFmtStr & wkDecStr
                                ' Math.Abs removes the sign. Only S9 and 9S write it back, so a
                                ' negative value in a "9" field comes out unsigned.
                                wkIntStr = Format(Math.Abs(wkTeg), wkFmtStr)
                        End Select

                        Select Case strColSet.strType
                            Case "S9"
                                ' A zero value counts as non-negative and gets "+".
                                If wkTeg < 0 Then
                                    wkIntStr = "-" & wkIntStr
                                Else
                                    wkIntStr = "+" & wkIntStr
                                End If
                            Case "9S"
                                If wkTeg < 0 Then
                                    wkIntStr = wkIntStr & "-"
                                Else
                                    wkIntStr = wkIntStr & "+"
                                End If
                        End Select

                        ' The decimal point is dropped, so decimals are implied by intDecimal
                        ' rather than written.
                        wkIntStr = wkIntStr.Replace(".", vbNullString)

                        ' Keeping the rightmost intLen characters drops overflowing high digits.
                        ' Example: 1234567 in a 5-wide "9" field becomes "34567".
                        wkIntStr = Right(wkIntStr, strColSet.intLen)
                        ' Unlike the String branch, this append relies only on the Right cut
                        ' above, so the text is at most intLen characters long and is never
                        ' padded.
                        wkStr += wkIntStr

                    ' This branch covers the remaining column types, such as integer columns. A
                    ' value that may hold a date is reshaped by strFormat.
                    Case Else
                        '退避した項目の場合の取り扱い
                        wkIntStr = inRow.Item(strColSet.strBindCol)
                        Select Case strColSet.strStatic

                            ' Routes "2" and "4" use the column named by strStatic, or "1" when it
                            ' is null. Route "3" always writes "1".
                            Case "SSS_SEI_GYO"
                                Select Case strRoot
                                    Case "2", "4"
                                        If IsDBNull(inRow.Item(strColSet.strStatic)) Then
                                            wkIntStr = "1"
                                        Else
                                            wkIntStr = inRow.Item(strColSet.strStatic)
                                        End If
                                    Case "3"
                                        wkIntStr = "1"
                                End Select
                        End Select

                        ' Same rule as the Double branch: text that cannot be parsed becomes 0
                        ' only with a "0" default. Otherwise the whole record is rejected.
                        If IsNumeric(wkIntStr) Then
                            wkTeg = CDbl(wkIntStr)
                        Else
                            Select Case Trim(strColSet.strDefault)
                                Case "0"
                                    wkTeg = 0
                                Case Else
                                    Return False
                            End Select
                        End If

                        ' This mask has no decimal part, so intDecimal is not used for these
                        ' columns.
                        wkFmtStr = "00000000000000"
                        ' For "X" fields a value of "0" is replaced by intLen - 1 spaces. That is
                        ' taken from a 10-space string, so at most 10 spaces.
                        wkSP = Space(10)

                        Select Case strColSet.strType
                            Case "9"
                                ' Example: 42 in a 5-wide 9 field formats as "00042".
                                wkFmtStr = Left(wkFmtStr, strColSet.intLen)
                            Case "S9"
                                wkFmtStr = Left(wkFmtStr, strColSet.intLen - 1)
                            Case "9S"
                                wkFmtStr = Left(wkFmtStr, strColSet.intLen - 1)
                            Case "X"
                                ' With intLen 1 this yields an empty filler.
                                wkSP = Left(wkSP, strColSet.intLen - 1)
                        End Select

                        '編集
                        Select Case strColSet.strType
                            Case "X"
                                ' The comparison is made on text, so only a value that reads
                                ' exactly "0" is blanked. Any other X value keeps its raw text,
                                ' unformatted.
                                If wkIntStr = "0" Then
                                    wkIntStr = wkSP
                                End If
                            Case Else
                                ' With no decimal places in the mask, Format rounds any fraction
                                ' to a whole number.
                                wkIntStr = Format(Math.Abs(wkTeg), wkFmtStr)
                        End Select

                        ' The formatted number is read as a yyyyMMdd or HHmmss figure. SYMD takes
                        ' six characters from the third onward, dropping the first two. Example:
                        ' an 8-digit value yields its last six digits.
                        Select Case strColSet.strFormat 'フォーマット
                            Case "LYMD"
                                wkIntStr = ITZ09A.LeftB(wkIntStr, 8)
                            Case "SYMD"
                                wkIntStr = ITZ09A.MidB(wkIntStr, 3, 6)
                            Case "LTIME"
                                wkIntStr = ITZ09A.LeftB(wkIntStr, 6)
                            Case "STIME"
                                wkIntStr = ITZ09A.LeftB(wkIntStr, 4)
                            Case "WYMD"
                                ' The first eight characters are passed to GetWareki with the
                                ' first table of ITZ09E.p_dsiTeranConf.
                                wkIntStr = ITZ09B.GetWareki(ITZ09A.LeftB(wkIntStr, 8), ITZ09E.p_dsiTeranConf.Tables(0))
                        End Select

                        ' For S9 and 9S the mask was one shorter than intLen, so adding the sign
                        ' brings the text back to intLen characters.
                        Select Case strColSet.strType
                            Case "S9"
                                If wkTeg < 0 Then
                                    wkIntStr = "-" & wkIntStr
                                Else
                                    wkIntStr = "+" & wkIntStr
                                End If
                            Case "9S"
                                If wkTeg < 0 Then
                                    wkIntStr = wkIntStr & "-"
                                Else
                                    wkIntStr = wkIntStr & "+"
                                End If
                        End Select


                        ' The value is appended as produced. Its width comes from the mask, the
                        ' format cut and the sign added above.
                        wkStr += wkIntStr

                End Select

            Catch ex As Exception

                '例外処理がおきたときに落ちないようにするための処理
                wkIntStr = ""
                ' Default sign for the S9 and 9S fallbacks below. It is replaced only when
                ' strStatic gives its own sign.
                wkKeiStr = "+"
                ' An empty strFormat builds the value by strType. A date format writes the run
                ' timestamp instead, and an unknown format leaves the value empty.
                Select Case strColSet.strFormat
                    ' Only fields with an empty strFormat get a fallback built from their type and
                    ' static key.
                    Case String.Empty

                        Select Case strColSet.strType
                            ' An X fallback starts empty unless strStatic holds text.
                            Case "X"
                                ' A strStatic that is not one of the keys below is written as a
                                ' literal value.
                                If strColSet.strStatic <> String.Empty Then
                                    wkIntStr = strColSet.strStatic
                                End If

                                'データ部編集
                                Select Case strColSet.strStatic
                                    ' A null sender value and an empty one both fall back to the
                                    ' SSH_SEI_CD column.
                                    Case "SSH_NOS_CD"    ' 送信者ＩＤ（社員コード(SSH_SEI_CD)に置き換え）
                                        If IsDBNull(inRow.Item(strColSet.strBindCol)) = True Then
                                            wkIntStr = inRow.Item("SSH_SEI_CD")
                                        Else
                                            If inRow.Item(strColSet.strBindCol) = "" Then
                                                wkIntStr = inRow.Item("SSH_SEI_CD")
                                            Else
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                            End If
                                        End If
                                    ' Route "3" writes "+" when the first character of SSS_SU is a
                                    ' digit and "-" otherwise. When SSS_SU is null, SSM_SU is
                                    ' tested instead. Routes "2" and "4" write one space.
                                    Case "SFU"
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(1)
                                            Case "3"
                                                If IsDBNull(inRow.Item("SSS_SU")) Then
                                                    ' Only the first character is inspected, so a value
                                                    ' starting with any non-digit gives "-".
                                                    If IsNumeric(Left(inRow.Item("SSM_SU"), 1)) Then
                                                        wkIntStr = "+"
                                                    Else
                                                        wkIntStr = "-"
                                                    End If
                                                Else
                                                    If IsNumeric(Left(inRow.Item("SSS_SU"), 1)) Then
                                                        wkIntStr = "+"
                                                    Else
                                                        wkIntStr = "-"
                                                    End If
                                                End If
                                        End Select
                                    ' Same sign rule as SFU, reading the same columns.
                                    Case "KFU"
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(1)
                                            Case "3"
                                                If IsDBNull(inRow.Item("SSS_SU")) Then
                                                    If IsNumeric(Left(inRow.Item("SSM_SU"), 1)) Then
                                                        wkIntStr = "+"
                                                    Else
                                                        wkIntStr = "-"
                                                    End If
                                                Else
                                                    If IsNumeric(Left(inRow.Item("SSS_SU"), 1)) Then
                                                        wkIntStr = "+"
                                                    Else
                                                        wkIntStr = "-"
                                                    End If
                                                End If
                                        End Select
                                    Case "DAT_DT"    ' 基準日
                                        ' The run date is written whatever the route.
                                        wkIntStr = Format(CDate(wkDateStr), "yyyyMMdd")
                                    ' Routes "2" and "4" prefer SSS_SEI_DT and fall back to
                                    ' SSM_SEI_DT when it is null. Route "3" uses SSM_SEI_DT only.
                                    ' A zero date becomes 8 spaces.
                                    Case "SEI"    ' 請求日、発注日
                                        Select Case strRoot
                                            Case "2", "4"
                                                If IsDBNull(inRow.Item("SSS_SEI_DT")) Then
                                                    If inRow.Item("SSM_SEI_DT") = 0 Then
                                                        wkIntStr = Space(8)
                                                    Else
                                                        ' A non-zero value is written as its text, with no
                                                        ' date formatting applied.
                                                        wkIntStr = inRow.Item("SSM_SEI_DT")
                                                    End If
                                                Else
                                                    If inRow.Item("SSS_SEI_DT") = 0 Then
                                                        wkIntStr = Space(8)
                                                    Else
                                                        wkIntStr = inRow.Item("SSS_SEI_DT")
                                                    End If
                                                End If
                                            Case "3"
                                                ' Route "3" never reads SSS_SEI_DT.
                                                If inRow.Item("SSM_SEI_DT") = 0 Then
                                                    wkIntStr = Space(8)
                                                Else
                                                    wkIntStr = inRow.Item("SSM_SEI_DT")
                                                End If
                                        End Select
                                    ' Same rule as the billing date above, using the SHO_DT
                                    ' columns.
                                    Case "SHM"    ' 納品日
                                        Select Case strRoot
                                            Case "2", "4"
                                                If IsDBNull(inRow.Item("SSS_SHO_DT")) Then
                                                    If inRow.Item("SSM_SHO_DT") = 0 Then
                                                        wkIntStr = Space(8)
                                                    Else
                                                        wkIntStr = inRow.Item("SSM_SHO_DT")
                                                    End If
                                                Else
                                                    If inRow.Item("SSS_SHO_DT") = 0 Then
                                                        wkIntStr = Space(8)
                                                    Else
                                                        wkIntStr = inRow.Item("SSS_SHO_DT")
                                                    End If
                                                End If
                                            Case "3"
                                                If inRow.Item("SSM_SHO_DT") = 0 Then
                                                    wkIntStr = Space(8)
                                                Else
                                                    wkIntStr = inRow.Item("SSM_SHO_DT")
                                                End If
                                        End Select
                                    ' Same choice as in the String branch: route "3" reads the
                                    ' SSH_TRI_CD column itself.
                                    Case "SSH_TRI_CD"
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = inRow.Item(strColSet.strBindCol)
                                            Case "3"
                                                wkIntStr = inRow.Item(strColSet.strStatic)
                                        End Select
                                    ' Unlike the String branch, a null bound value on routes "2"
                                    ' and "4" becomes 13 spaces here.
                                    Case "SSH_SSB_CD"
                                        Select Case strRoot
                                            Case "2", "4"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(13)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                            Case "3"
                                                wkIntStr = Space(13)
                                        End Select
                                    ' From here to INM, route "3" checks the bound column for
                                    ' DBNull and writes that key's width of spaces instead. On
                                    ' this path a null value therefore does not stop the field.
                                    Case "BUN"
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(4)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(4)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select
                                    Case "DEN"
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(2)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(2)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select
                                    Case "TRI"  '取引先コード
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(8)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(8)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select
                                    Case "MSG"  'メッセージ
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(30)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(30)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select
                                    Case "TOK" '特区ブロックNO
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(1)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(1)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select
                                    Case "KIK" '機械ID
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(15)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(15)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select
                                    Case "NBS" '入力装置ID
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(13)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(13)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select
                                    Case "SCD" '作成者ID
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(7)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(7)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select
                                    Case "ICD" '承認者ID
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(7)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(7)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select

                                    Case "SNM"  '作成者氏名
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(5)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(5)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select

                                    Case "INM"  '承認者氏名
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = Space(7)
                                            Case "3"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(7)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                        End Select

                                    ' Routes "2" and "4" keep the bound value, or write two spaces
                                    ' when it is null. Route "3" always writes two spaces.
                                    Case "KPN_RYU"  '拡張部予備
                                        Select Case strRoot
                                            Case "2", "4"
                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = Space(2)
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If
                                            Case "3"
                                                wkIntStr = Space(2)
                                        End Select


                                End Select


                                ' "X" fields are filled with half-width spaces, while "N" fields
                                ' below use full-width spaces.
                                wkIntStr = wkIntStr.PadRight(100)
                                ' The pad to 100 half-width spaces must cover the widest field,
                                ' because LeftB then cuts the text to intLen.
                                wkIntStr = ITZ09A.LeftB(wkIntStr, strColSet.intLen)
                            Case "N"

                                ' A non-empty strStatic is first written as a literal, and only
                                ' the SNM key then replaces it.
                                If strColSet.strStatic <> String.Empty Then
                                    wkIntStr = strColSet.strStatic
                                End If

                                '退避した項目の場合の取り扱い


                                Select Case strColSet.strStatic
                                    ' Route "3" turns a null into an empty string, so the field
                                    ' ends as full-width blanks.
                                    Case "SNM" '作成者氏名

                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = ""
                                            Case "3"


                                                If IsDBNull(inRow.Item(strColSet.strBindCol)) Then
                                                    wkIntStr = ""
                                                Else
                                                    wkIntStr = inRow.Item(strColSet.strBindCol)
                                                End If

                                        End Select
                                End Select
                                wkIntStr = wkIntStr.PadRight(100, "　")
                                wkIntStr = ITZ09A.LeftB(wkIntStr, strColSet.intLen)
                            ' A 9 fallback starts from the strStatic text, or from an empty
                            ' string. The keys below replace it with an amount column on route
                            ' "3".
                            Case "9"


                                If strColSet.strStatic <> String.Empty Then
                                    wkIntStr = strColSet.strStatic
                                End If

                                '退避した項目の場合の取り扱い
                                Select Case strColSet.strStatic
                                    ' On this path route "3" takes SSM_GEN_GAK directly, not the
                                    ' product used above. A leading non-digit is dropped.
                                    Case "NGK"
                                        ' Routes "2" and "4" write ten zeros, which the zero-fill
                                        ' and cut below resize to intLen.
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = "0000000000"
                                            Case "3"
                                                If IsNumeric(Left(inRow.Item("SSM_GEN_GAK"), 1)) Then
                                                    wkIntStr = inRow.Item("SSM_GEN_GAK")
                                                Else
                                                    wkIntStr = Mid(inRow.Item("SSM_GEN_GAK"), 2)
                                                End If

                                        End Select
                                    ' GEN uses SSM_SEI_GAK with the same rule as NGK.
                                    Case "GEN"
                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = "0000000000"
                                            Case "3"
                                                If IsNumeric(Left(inRow.Item("SSM_SEI_GAK"), 1)) Then
                                                    wkIntStr = inRow.Item("SSM_SEI_GAK")
                                                Else
                                                    wkIntStr = Mid(inRow.Item("SSM_SEI_GAK"), 2)
                                                End If

                                        End Select
                                    ' BAI uses SSM_BAI_GAK with the same rule as NGK.
                                    Case "BAI"

                                        Select Case strRoot
                                            Case "2", "4"
                                                wkIntStr = "0000000000"
                                            Case "3"

                                                If IsNumeric(Left(inRow.Item("SSM_BAI_GAK"), 1)) Then
                                                    wkIntStr = inRow.Item("SSM_BAI_GAK")
                                                Else
                                                    wkIntStr = Mid(inRow.Item("SSM_BAI_GAK"), 2)
                                                End If

                                        End Select
                                End Select

                                ' Left-fill with zeros and keep the rightmost intLen characters.
                                wkIntStr = wkIntStr.PadLeft(100, "0")
                                ' Example: "123" in a 6-wide field gives "000123". A longer value
                                ' keeps its rightmost intLen characters.
                                wkIntStr = ITZ09A.RightB(wkIntStr, strColSet.intLen)

                            Case "S9"
                                '退避している項目の場合
                                If strColSet.strStatic <> String.Empty Then
                                    ' The first character of strStatic is treated as the sign and
                                    ' placed before the last intLen - 1 characters.
                                    wkIntStr = ITZ09A.MidB(strColSet.strStatic, 2, 0) '2文字目から最後まで
                                    wkKeiStr = ITZ09A.LeftB(strColSet.strStatic, 1) '最初の一文字 
                                End If

                                wkIntStr = wkIntStr.PadLeft(100, "0")
                                ' Example: with strStatic "-15" and intLen 5, the sign "-" is
                                ' placed before "0015", giving "-0015". With an empty strStatic
                                ' and intLen 5, the result is "+0000".
                                wkIntStr = wkKeiStr & ITZ09A.RightB(wkIntStr, strColSet.intLen - 1) 'KEIを左の最初において最後から引いた文字列を付加

                            Case "9S"

                                '退避している項目の場合
                                If strColSet.strStatic <> String.Empty Then
                                    ' The last character of strStatic is treated as the sign and
                                    ' kept at the end of the field.
                                    wkIntStr = ITZ09A.MidB(strColSet.strStatic, 1, ITZ09A.LenB(strColSet.strStatic) - 1) '最初からデータの最後から2文字目まで
                                    wkKeiStr = ITZ09A.RightB(strColSet.strStatic, 1) 'データの最後の文字
                                End If

                                ' Example: with strStatic "15-" and intLen 5, the zero-filled
                                ' digits and the trailing sign give "0015-".
                                wkIntStr = wkIntStr.PadLeft(100, "0") & wkKeiStr '最初から引いた文字列の右側に最後の文字を追加
                                wkIntStr = ITZ09A.RightB(wkIntStr, strColSet.intLen)
                        End Select

                    Case "LYMD" 'フォーマット
                        wkIntStr = Format(CDate(wkDateStr), "yyyyMMdd")
                    Case "SYMD"
                        wkIntStr = Format(CDate(wkDateStr), "yyMMdd")
                    Case "LTIME"
                        wkIntStr = Format(Now, "HHmmss")
                    Case "STIME"
                        wkIntStr = Format(Now, "HHmm")
                    Case "WYMD"
                        wkIntStr = ITZ09B.GetWareki(Format(CDate(wkDateStr), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))
                    Case Else
                End Select

                ' An empty value becomes intLen spaces for "X" and "N", and zeros for other types.
                ' Example: an empty 4-wide "9" field gives "0000".
                If strColSet.strType = "X" Or strColSet.strType = "N" Then
                    wkIntStr = ITZ09A.RPadB(wkIntStr, intLen)
                Else
                    ' Prefixing 14 zeros and keeping the rightmost intLen characters leaves values
                    ' already sized to intLen unchanged. Short values, such as date text from the
                    ' strFormat cases, are zero-filled on the left.
                    wkIntStr = "00000000000000" & wkIntStr
                    wkIntStr = ITZ09A.RightB(wkIntStr, intLen)
                End If
                ' The fallback value is appended at the position the Try block had already padded
                ' to, or at the current end of the line if the exception came earlier.
                wkStr += wkIntStr

            End Try
        Next

        ' The finished line is padded to the fixed record length intRecLen.
        wkStr = ITZ09A.RPadB(wkStr, intRecLen)
        ' otStr is assigned only here and at the initial clear. When the loop returns False, the
        ' caller therefore sees an empty string, never part of a record.
        otStr = wkStr
        Return True
    End Function


#End Region


End Class
