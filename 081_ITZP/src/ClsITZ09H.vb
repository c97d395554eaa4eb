' Reads the layout definition for one record name and turns it into record-wide settings and a
' sorted list of column definitions. The constructor stores the helper objects held by the ITZ99Z
' instance and chooses CSV or fixed-width format from the first letter of the record name.
' GetRecordInf must be called after construction. It has ITZ09E load the configuration table named
' after the record, sorts the rows by KEY2, and copies rows whose KEY1 is RECORD into the record
' fields. The other rows are grouped by KEY2 into one column structure each, keyed by start
' position. A missing required setting makes it return False, in most cases after a message
' through ITZ09C's ShowMsgBox.
Partial Public Class ClsITZ09H
    ''' <summary>
    ''' Serves both as the name of the configuration table to load and as the source of the record
    ''' format letter.
    ''' </summary>
    Dim strRecordName As String                         'レイアウト種別
    ''' <summary>
    ''' Besides supplying the ITZ09 helpers below, this object gives access to ITZ09C, which shows
    ''' every error message in this class.
    ''' </summary>
    Dim ITZ99Z As ClsITZ99Z
    Dim ITZ09E As ClsITZ09E
    Dim ITZ09A As ClsITZ09A
    Dim ITZ09B As ClsITZ09B
    '---定義ファイル項目---
    Dim intRecLen As Integer                            'レコード長
    Dim strRecName As String                            'レコード名
    Dim intIDTPOS As Integer                            'レコード識別子位置
    Dim intIDTLEN As Integer                            '　　　　　　　　　長さ
    Dim strIDENT As String                              '　　　　　　　　　定義値
    Dim strRecFormat As String                          'レコード形式(CSV or FIXED)
    ''' <summary>
    ''' Keys are start positions padded to five digits, so text order matches numeric order:
    ''' position 7 becomes "00007" and sorts before 12, which becomes "00012". Two columns with the
    ''' same start position make SortedList.Add throw.
    ''' </summary>
    Dim aryCol As Collections.SortedList                'レコード列情報ソート済み配列

    '************************************************************************************************
    '*  機能      : クラス初期処理                                                                                                 *
    '*  機能説明  : 初期処理                                                                                                   * 
    '************************************************************************************************
    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByVal paraRecordName As String)
        '渡されたパラメータの保持
        ITZ99Z = paraITZ99Z
        ITZ09A = ITZ99Z.p_ITZ09A
        ITZ09E = ITZ99Z.p_ITZ09E
        ITZ09B = ITZ99Z.p_ITZ09B
        strRecordName = paraRecordName

        'レコード形式
        Select Case Left(strRecordName, 1)
            ' Only a leading C selects CSV. F, T and any other letter select FIXED, which later
            ' makes each column length and the record length mandatory.
            Case "C"
                strRecFormat = "CSV"                    'CSV入力
            Case "F"
                strRecFormat = "FIXED"                  '固定長入力
            Case "T"
                strRecFormat = "FIXED"                  '固定長出力
            Case Else
                strRecFormat = "FIXED"                  '固定長
        End Select

    End Sub

    '************************************************************************************************
    '*  機能      : クラス初期処理２                                                                                             *
    '*  機能説明  : 初期処理                                                                                                   * 
    '************************************************************************************************
    Public Function GetRecordInf() As Boolean
        Dim intRow As Integer

        'ローカル変数初期化
        aryCol = Nothing
        ' A fresh list on each call keeps columns from an earlier call from mixing into this one.
        aryCol = New Collections.SortedList         'レコード列情報

        '設定ファイル読込み
        If ITZ09E.GetConfFile("", "", strRecordName) = False Then
            ' Message code 91 is used for every configuration error in this method.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_ファイル読込失敗", "ClsITZ09H")
            Return False
        End If
        '設定ファイル読込み正常
        '設定ファイルのデータテーブル取得
        Dim dt As DataTable = ITZ09E.p_dsModConf.Tables(strRecordName)

        'データソート
        Dim aryDataRow() As DataRow
        ' Sorting by KEY2 places all rows of one column next to each other, which the grouping
        ' loop below relies on. RECORD rows may fall between column groups, but they never touch
        ' strKey2.
        aryDataRow = dt.Select("", "KEY2 ASC")
        ' An upper bound of -1 (no rows) and of 0 (exactly one row) are both rejected.
        If aryDataRow.GetUpperBound(0) <= 0 Then    '設定データが存在しない
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_登録情報なし", "ClsITZ09H")
            Return False
        End If

        ' Holds the KEY2 of the column being built; it stays empty until the first column row is
        ' seen.
        Dim strKey2 As String = String.Empty        '主キー２退避エリア
        strRecName = String.Empty
        intRecLen = 0
        Dim structCol As structCol                  'レコード列情報構造
        Dim intColumn As Integer = 0                'レコード列番号
        structCol = New structCol                   'レコード列情報構造

        'レコード情報・列情報作成
        For intRow = aryDataRow.GetLowerBound(0) To aryDataRow.GetUpperBound(0)
            '区分のチェック
            If IsDBNull(aryDataRow(intRow).Item("KUBUN")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_区分未設定", "ClsITZ09H")
                Return False
            End If
            If IsDBNull(aryDataRow(intRow).Item("KEY1")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー１未設定", "ClsITZ09H")
                Return False
            End If
            If IsDBNull(aryDataRow(intRow).Item("KEY2")) Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_キー２未設定", "ClsITZ09H")
                Return False
            End If

            'レコード情報項目(覚えていればOK)
            If aryDataRow(intRow).Item("KEY1") = "RECORD" Then
                Select Case aryDataRow(intRow).Item("KEY2")
                    Case "NAME"
                        strRecName = aryDataRow(intRow).Item("VALUE")
                    Case "LENGTH"
                        intRecLen = aryDataRow(intRow).Item("VALUE")
                    Case "IDENT"
                        strIDENT = aryDataRow(intRow).Item("VALUE")
                    Case "IDTPOS"
                        intIDTPOS = aryDataRow(intRow).Item("VALUE")
                    Case "IDTLEN"
                        intIDTLEN = aryDataRow(intRow).Item("VALUE")
                End Select
            Else    '列情報項目データ取得
                'レコード名の取得
                If IsDBNull(aryDataRow(intRow).Item("KEY3")) = True Then Return False
                ' A column row without KEY3 has already ended the method above with False and no
                ' message. The first column row sets the group key.
                If strKey2 = String.Empty Then strKey2 = aryDataRow(intRow).Item("KEY2")
                ' A change of KEY2 means the previous column is complete. For example, rows COL01
                ' START=1, LENGTH=5 followed by COL02 START=6 store COL01 under "00001" when the
                ' first COL02 row arrives.
                If aryDataRow(intRow).Item("KEY2") <> strKey2 Then  'レコードが切り替わった
                    If structCol.intPos = 0 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_列位置未設定", "ClsITZ09H")
                        Return False
                    End If
                    ' Only fixed-width columns need a length; CSV columns may leave it at 0.
                    If strRecFormat = "FIXED" Then  'レコード形式が固定長
                        If structCol.intLen = 0 Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_列長未設定", "ClsITZ09H")
                            Return False
                        End If
                    End If
                    If structCol.strType = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_列データ型未設定", "ClsITZ09H")
                        Return False
                    End If
                    aryCol.Add(Format(structCol.intPos, "00000"), structCol)
                    intColumn = intColumn + 1
                    structCol = Nothing                 'レコード列情報構造
                    structCol = New structCol           'レコード列情報構造
                    ' Only these fields are reset explicitly; the others keep what New structCol
                    ' gives them.
                    structCol.intLen = 0
                    structCol.intPos = 0
                    structCol.intDecimal = 0
                    structCol.strFormat = ""
                    structCol.strType = String.Empty
                    ' The group key is updated after the reset, so the current row fills the new
                    ' structure and not the one just stored.
                    strKey2 = aryDataRow(intRow).Item("KEY2")   'レコード切り替わり
                End If
                'レコード列情報取得
                Select Case aryDataRow(intRow).Item("KEY3")
                    Case "NAME"
                        structCol.strName = aryDataRow(intRow).Item("VALUE")    '項目名
                    Case "START"
                        If IsDBNull(aryDataRow(intRow).Item("VALUE")) Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_列開始位置未設定", "ClsITZ09H")
                            Return False
                        End If
                        structCol.intPos = aryDataRow(intRow).Item("VALUE")     '開始位置
                    Case "LENGTH"
                        If strRecFormat = "FIXED" Then  'レコード形式が固定長
                            If IsDBNull(aryDataRow(intRow).Item("VALUE")) Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_列長未設定", "ClsITZ09H")
                                Return False
                            End If
                        End If
                        ' DBNull.ToString gives an empty string, so a CSV column with no length
                        ' value keeps intLen at 0.
                        If aryDataRow(intRow).Item("VALUE").ToString <> String.Empty Then
                            structCol.intLen = aryDataRow(intRow).Item("VALUE")     '長さ
                        End If
                    Case "DATATYPE"
                        If IsDBNull(aryDataRow(intRow).Item("VALUE")) Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_列データ型未設定", "ClsITZ09H")
                            Return False
                        End If
                        structCol.strType = aryDataRow(intRow).Item("VALUE")    'データ型
                    Case "DECIMAL"
                        structCol.intDecimal = aryDataRow(intRow).Item("VALUE") '少数点以下桁数
                    Case "FORMAT"
                        If IsDBNull(aryDataRow(intRow).Item("VALUE")) Then
                            structCol.strFormat = String.Empty                  '書式
                        Else
                            structCol.strFormat = aryDataRow(intRow).Item("VALUE")    '書式
                        End If
                    Case "DEFAULT"
                        If IsDBNull(aryDataRow(intRow).Item("VALUE")) Then
                            structCol.strDefault = String.Empty                 '初期値
                        Else
                            structCol.strDefault = aryDataRow(intRow).Item("VALUE")   '初期値
                        End If
                        ' A numeric default is also stored as an integer from the same VALUE, so
                        ' "10" gives intDefault 10. A non-numeric or empty default leaves
                        ' intDefault untouched.
                        If IsNumeric(structCol.strDefault) Then                 '数値項目
                            structCol.intDefault = aryDataRow(intRow).Item("VALUE")   '初期値
                        End If
                    Case "BINDCOL"
                        structCol.strBindCol = aryDataRow(intRow).Item("VALUE")   'バインド列番号
                    Case "STATIC"
                        If IsDBNull(aryDataRow(intRow).Item("VALUE")) Then
                            structCol.strStatic = String.Empty                  '初期値
                        Else
                            structCol.strStatic = aryDataRow(intRow).Item("VALUE")   '初期値
                        End If
                End Select

            End If

        Next
        'ソート配列に追加
        If strRecFormat = "FIXED" Then  'レコード形式が固定長
            ' The last column never sees a KEY2 change inside the loop, so it is validated and
            ' added here.
            If structCol.intLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_列長未設定", "ClsITZ09H")
                Return False
            End If
        End If
        If structCol.intPos = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_列位置未設定", "ClsITZ09H")
            Return False
        End If
        If structCol.strType = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_列データ型未設定", "ClsITZ09H")
            Return False
        End If
        ' This stores the final column under its padded start position, in the same way as inside
        ' the loop.
        aryCol.Add(Format(structCol.intPos, "00000"), structCol)
        structCol = Nothing                 'レコード列情報構造
        '情報が存在しない
        If strRecFormat = "FIXED" Then  'レコード形式が固定長
            ' The record length is required only for fixed-width records.
            If intRecLen = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード情報未登録", "ClsITZ09H")
                Return False
            End If
        End If
        ' The identifier position is required for every format, while IDENT and IDTLEN are not
        ' checked.
        If intIDTPOS = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "設定ファイル不備_レコード識別子位置未登録", "ClsITZ09H")
            Return False
        End If
        ' On True, the record fields and aryCol hold the complete layout for strRecordName.
        Return True
    End Function


End Class
