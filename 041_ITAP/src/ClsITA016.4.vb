' Merges one input DataRow into in-memory work tables for four layouts: one header-only layout and
' three that pair a header with a detail row. Each method builds a DataTable.Select filter from
' the header key columns. It reuses the first matching header row or appends a new one, copies
' every non-null input value into it by column name, and fills key columns that are still null
' with String.Empty or 0. The header-plus-detail methods then append a fresh detail row and
' overwrite its key columns from the header row, so both rows share one key.
Option Strict Off
Option Explicit On

Imports ITBP.ClsITK020
Imports ITOP.ClsITM007
Imports ITOP.ClsITS003
Imports ITZP.ClsITZ080
Imports ITOP
Imports ITZP
Imports ITYP
Imports ITEP

Partial Public Class ClsITA016

#Region "機能："
    'データベースのデータからWorkテーブルへセット（受領）
    'データベースのデータからWorkテーブルへセットする
    '特に必要な制御はコメントに記述
#End Region

#Region "受領（入力）に関するWorkレイアウトのセット"
    ''' <summary>
    ''' Header-only variant: upserts one dtDNH row keyed on the five JRH key columns and stamps lngD
    ''' into JRH_ADD_KBN; there is no detail table.
    ''' </summary>
    Private Function LPblnSetWork_Jyuryo(ByRef drInput As DataRow, _
                                         ByRef dtDNH As DataTable, _
                                         ByVal lngD As Long _
                                        ) As Boolean

        Dim strSQL As String                        'SQL文
        Dim dtrSt() As DataRow                      'Work検索用
        Dim drAdd As DataRow                        'Work制御用
        Dim dc As DataColumn                        'Work制御用
        'strSQL を編集
        strSQL = "      JRH_SYA_CD = " & LPstrEditSQL(drInput.Item("JRH_SYA_CD"))
        ' The clauses are joined with AND, so a row matches only when all five key values agree;
        ' the date key passes False as LPstrEditSQL's optional second argument while the text keys
        ' use its default.
        strSQL = strSQL & " AND JRH_MSE_CD = " & LPstrEditSQL(drInput.Item("JRH_MSE_CD"))
        strSQL = strSQL & " AND JRH_TRI_CD = " & LPstrEditSQL(drInput.Item("JRH_TRI_CD"))
        strSQL = strSQL & " AND JRH_NOU_DT = " & LPstrEditSQL(drInput.Item("JRH_NOU_DT"), False)
        strSQL = strSQL & " AND JRH_DEN_NO = " & LPstrEditSQL(drInput.Item("JRH_DEN_NO"))

        '実際のデータが存在するか検索
        dtrSt = dtDNH.Select(strSQL)

        'データが存在しない場合は、データ行を追加
        If dtrSt.GetLength(0) = 0 Then
            ' On no match the blank row is added to dtDNH before any value is set, so it sits in
            ' the table with DBNull columns until the copy loop fills it.
            drAdd = dtDNH.NewRow
            dtDNH.Rows.Add(drAdd)
        Else
            ' When several rows match the filter, only the first is updated and the rest are left
            ' as they are.
            drAdd = dtrSt(0)
        End If

        '各項目を編集
        For Each dc In dtDNH.Columns
            ' DBNull input values are skipped rather than copied, so merging into a reused row
            ' keeps that row's earlier value for any column the input leaves null; drInput must
            ' contain every dtDNH column name, or Item throws.
            If IsDBNull(drInput.Item(dc.ColumnName)) = False Then
                drAdd.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
            End If
        Next
        '未入力項目に以下、スペースを編集
        If IsDBNull(drAdd.Item("JRH_SYA_CD")) = True Then
            ' A key can still be DBNull here only when both the input and any reused row left it
            ' empty; text keys become String.Empty and the date key becomes 0, so none of the five
            ' keys stays null.
            drAdd.Item("JRH_SYA_CD") = String.Empty
        End If
        If IsDBNull(drAdd.Item("JRH_MSE_CD")) = True Then
            drAdd.Item("JRH_MSE_CD") = String.Empty
        End If
        If IsDBNull(drAdd.Item("JRH_TRI_CD")) = True Then
            drAdd.Item("JRH_TRI_CD") = String.Empty
        End If
        If IsDBNull(drAdd.Item("JRH_NOU_DT")) = True Then
            drAdd.Item("JRH_NOU_DT") = 0
        End If
        If IsDBNull(drAdd.Item("JRH_DEN_NO")) = True Then
            drAdd.Item("JRH_DEN_NO") = String.Empty
        End If
        '追加区分を編集
        drAdd.Item("JRH_ADD_KBN") = lngD

        ' Every path that completes returns True; the method has no False result.
        Return True

    End Function
#End Region

#Region "返品（入力）に関するWorkレイアウトのセット"
    ''' <summary>
    ''' Header-plus-detail variant keyed on the five HPH columns: upserts the header in dtDNH as the
    ''' header-only method does, then appends one HPM row to dtDNM; lngD goes to both ADD_KBN
    ''' columns and lngF to both UPD_KBN columns.
    ''' </summary>
    Private Function LPblnSetWork_Henpin(ByRef drInput As DataRow, _
                                          ByRef dtDNH As DataTable, _
                                          ByRef dtDNM As DataTable, _
                                          ByVal lngD As Long, _
                                          ByVal lngF As Long _
                                         ) As Boolean

        Dim strSQL As String                        'SQL文
        Dim dtrSt() As DataRow                      'Work検索用
        Dim drAdd As DataRow                        'Work制御用
        Dim drAddM As DataRow                       'Work制御用
        Dim dc As DataColumn                        'Work制御用
        'strSQL を編集
        strSQL = "      HPH_SYA_CD = " & LPstrEditSQL(drInput.Item("HPH_SYA_CD"))
        strSQL = strSQL & " AND HPH_MSE_CD = " & LPstrEditSQL(drInput.Item("HPH_MSE_CD"))
        strSQL = strSQL & " AND HPH_TRI_CD = " & LPstrEditSQL(drInput.Item("HPH_TRI_CD"))
        strSQL = strSQL & " AND HPH_HEN_DT = " & LPstrEditSQL(drInput.Item("HPH_HEN_DT"), False)
        strSQL = strSQL & " AND HPH_DEN_NO = " & LPstrEditSQL(drInput.Item("HPH_DEN_NO"))

        '実際のデータが存在するか検索
        dtrSt = dtDNH.Select(strSQL)

        'データが存在しない場合は、データ行を追加
        If dtrSt.GetLength(0) = 0 Then
            drAdd = dtDNH.NewRow
            dtDNH.Rows.Add(drAdd)
        Else
            ' As in the header-only method, only the first matching header is merged into.
            drAdd = dtrSt(0)
        End If

        '各項目を編集
        For Each dc In dtDNH.Columns
            ' Null input values leave an existing header value untouched here as well.
            If IsDBNull(drInput.Item(dc.ColumnName)) = False Then
                drAdd.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
            End If
        Next
        '未入力項目に以下、スペースを編集
        If IsDBNull(drAdd.Item("HPH_SYA_CD")) = True Then
            drAdd.Item("HPH_SYA_CD") = String.Empty
        End If
        If IsDBNull(drAdd.Item("HPH_MSE_CD")) = True Then
            drAdd.Item("HPH_MSE_CD") = String.Empty
        End If
        If IsDBNull(drAdd.Item("HPH_TRI_CD")) = True Then
            drAdd.Item("HPH_TRI_CD") = String.Empty
        End If
        If IsDBNull(drAdd.Item("HPH_HEN_DT")) = True Then
            drAdd.Item("HPH_HEN_DT") = 0
        End If
        If IsDBNull(drAdd.Item("HPH_DEN_NO")) = True Then
            drAdd.Item("HPH_DEN_NO") = String.Empty
        End If
        '追加区分を編集
        drAdd.Item("HPH_ADD_KBN") = lngD

        '削除区分を編集
        drAdd.Item("HPH_UPD_KBN") = lngF

        '明細Ｍの追加
        drAddM = dtDNM.NewRow
        ' The detail row is never searched for, only appended, so two calls with the same header
        ' keys leave one header row and two detail rows.
        dtDNM.Rows.Add(drAddM)

        '各項目を編集
        For Each dc In dtDNM.Columns
            ' drInput must also carry every dtDNM column name; only those names are read here, so
            ' header columns in the input are not copied into the detail.
            If IsDBNull(drInput.Item(dc.ColumnName)) = False Then
                drAddM.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
            End If
        Next
        'ヘッダーキーの編集
        drAddM.Item("HPM_SYA_CD") = drAdd.Item("HPH_SYA_CD")
        ' These keys are read from the header row after its null defaults, not from drInput, so
        ' the detail keys equal the stored header keys even when the input left a key DBNull.
        drAddM.Item("HPM_MSE_CD") = drAdd.Item("HPH_MSE_CD")
        drAddM.Item("HPM_TRI_CD") = drAdd.Item("HPH_TRI_CD")
        drAddM.Item("HPM_HEN_DT") = drAdd.Item("HPH_HEN_DT")
        drAddM.Item("HPM_DEN_NO") = drAdd.Item("HPH_DEN_NO")
        '追加区分を編集
        drAddM.Item("HPM_ADD_KBN") = lngD
        '削除区分を編集
        drAddM.Item("HPM_UPD_KBN") = lngF

        ' Returns True on every completed path, as the other methods do.
        Return True

    End Function
#End Region

#Region "支払（入力）に関するWorkレイアウトのセット"
    ''' <summary>
    ''' Header-plus-detail variant keyed on SHH_SYA_CD, SHH_TRI_CD and the pair SHH_KIKAN_ST and
    ''' SHH_KIKAN_ED; unlike the HPH filter, no MSE_CD column takes part, and the detail goes to
    ''' dtDNM with SHM columns.
    ''' </summary>
    Private Function LPblnSetWork_Shiharai(ByRef drInput As DataRow, _
                                          ByRef dtDNH As DataTable, _
                                          ByRef dtDNM As DataTable, _
                                          ByVal lngD As Long, _
                                          ByVal lngF As Long _
                                         ) As Boolean

        Dim strSQL As String                        'SQL文
        Dim dtrSt() As DataRow                      'Work検索用
        Dim drAdd As DataRow                        'Work制御用
        Dim drAddS As DataRow                       'Work制御用
        Dim dc As DataColumn                        'Work制御用
        'strSQL を編集
        strSQL = "      SHH_SYA_CD = " & LPstrEditSQL(drInput.Item("SHH_SYA_CD"))
        strSQL = strSQL & " AND SHH_TRI_CD = " & LPstrEditSQL(drInput.Item("SHH_TRI_CD"))
        ' Both period columns pass False to LPstrEditSQL, as the date key does in the other
        ' filters.
        strSQL = strSQL & " AND SHH_KIKAN_ST = " & LPstrEditSQL(drInput.Item("SHH_KIKAN_ST"), False)
        strSQL = strSQL & " AND SHH_KIKAN_ED = " & LPstrEditSQL(drInput.Item("SHH_KIKAN_ED"), False)

        '実際のデータが存在するか検索
        dtrSt = dtDNH.Select(strSQL)

        'データが存在しない場合は、データ行を追加
        If dtrSt.GetLength(0) = 0 Then
            drAdd = dtDNH.NewRow
            dtDNH.Rows.Add(drAdd)
        Else
            drAdd = dtrSt(0)
        End If

        '各項目を編集
        For Each dc In dtDNH.Columns
            If IsDBNull(drInput.Item(dc.ColumnName)) = False Then
                drAdd.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
            End If
        Next
        '未入力項目に以下、スペースを編集
        If IsDBNull(drAdd.Item("SHH_SYA_CD")) = True Then
            drAdd.Item("SHH_SYA_CD") = String.Empty
        End If
        If IsDBNull(drAdd.Item("SHH_TRI_CD")) = True Then
            drAdd.Item("SHH_TRI_CD") = String.Empty
        End If
        If IsDBNull(drAdd.Item("SHH_KIKAN_ST")) = True Then
            ' Both period bounds default to 0 when still null, like the numeric date keys above.
            drAdd.Item("SHH_KIKAN_ST") = 0
        End If
        If IsDBNull(drAdd.Item("SHH_KIKAN_ED")) = True Then
            drAdd.Item("SHH_KIKAN_ED") = 0
        End If
        '追加区分を編集
        drAdd.Item("SHH_ADD_KBN") = lngD

        '削除区分を編集
        drAdd.Item("SHH_UPD_KBN") = lngF
        '明細Ｍの追加
        drAddS = dtDNM.NewRow
        ' Always a new detail row, so repeated calls with the same four keys stack several SHM
        ' rows under one header.
        dtDNM.Rows.Add(drAddS)

        '各項目を編集
        For Each dc In dtDNM.Columns
            If IsDBNull(drInput.Item(dc.ColumnName)) = False Then
                drAddS.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
            End If
        Next
        'ヘッダーキーの編集
        drAddS.Item("SHM_SYA_CD") = drAdd.Item("SHH_SYA_CD")
        ' The four detail keys are copied from the header row, so each SHM row carries the
        ' header's defaulted values.
        drAddS.Item("SHM_TRI_CD") = drAdd.Item("SHH_TRI_CD")
        drAddS.Item("SHM_KIKAN_ST") = drAdd.Item("SHH_KIKAN_ST")
        drAddS.Item("SHM_KIKAN_ED") = drAdd.Item("SHH_KIKAN_ED")
        '追加区分を編集
        drAddS.Item("SHM_ADD_KBN") = lngD
        '削除区分を編集
        drAddS.Item("SHM_UPD_KBN") = lngF


        ' No path returns False.
        Return True

    End Function
#End Region

#Region "支払（入力）に関するWorkレイアウトのセット（支払の関連データ：ITT232用）"
    ''' <summary>
    ''' Variant of the method above that writes its detail to dtDNT with SHT columns and takes no
    ''' lngF. It sets no UPD_KBN itself, so any such value comes only from drInput or from an
    ''' earlier call on a reused header row.
    ''' </summary>
    Private Function LPblnSetWork_Shiharai_T(ByRef drInput As DataRow, _
                                          ByRef dtDNH As DataTable, _
                                          ByRef dtDNT As DataTable, _
                                          ByVal lngD As Long _
                                         ) As Boolean

        Dim strSQL As String                        'SQL文
        Dim dtrSt() As DataRow                      'Work検索用
        Dim drAdd As DataRow                        'Work制御用
        Dim drAddS As DataRow                       'Work制御用
        Dim dc As DataColumn                        'Work制御用
        'strSQL を編集
        strSQL = "      SHH_SYA_CD = " & LPstrEditSQL(drInput.Item("SHH_SYA_CD"))
        strSQL = strSQL & " AND SHH_TRI_CD = " & LPstrEditSQL(drInput.Item("SHH_TRI_CD"))
        ' The filter matches the one in the method above, so both merge into the same header row
        ' when given the same dtDNH and keys.
        strSQL = strSQL & " AND SHH_KIKAN_ST = " & LPstrEditSQL(drInput.Item("SHH_KIKAN_ST"), False)
        strSQL = strSQL & " AND SHH_KIKAN_ED = " & LPstrEditSQL(drInput.Item("SHH_KIKAN_ED"), False)

        '実際のデータが存在するか検索
        dtrSt = dtDNH.Select(strSQL)

        'データが存在しない場合は、データ行を追加
        If dtrSt.GetLength(0) = 0 Then
            drAdd = dtDNH.NewRow
            dtDNH.Rows.Add(drAdd)
        Else
            drAdd = dtrSt(0)
        End If

        '各項目を編集
        For Each dc In dtDNH.Columns
            If IsDBNull(drInput.Item(dc.ColumnName)) = False Then
                drAdd.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
            End If
        Next
        '未入力項目に以下、スペースを編集
        If IsDBNull(drAdd.Item("SHH_SYA_CD")) = True Then
            drAdd.Item("SHH_SYA_CD") = String.Empty
        End If
        If IsDBNull(drAdd.Item("SHH_TRI_CD")) = True Then
            drAdd.Item("SHH_TRI_CD") = String.Empty
        End If
        If IsDBNull(drAdd.Item("SHH_KIKAN_ST")) = True Then
            drAdd.Item("SHH_KIKAN_ST") = 0
        End If
        If IsDBNull(drAdd.Item("SHH_KIKAN_ED")) = True Then
            drAdd.Item("SHH_KIKAN_ED") = 0
        End If
        '追加区分を編集
        drAdd.Item("SHH_ADD_KBN") = lngD

        '明細Ｍの追加
        drAddS = dtDNT.NewRow
        ' The SHT row is appended unconditionally, never matched against rows already in dtDNT.
        dtDNT.Rows.Add(drAddS)
        '各項目を編集
        For Each dc In dtDNT.Columns
            ' drInput must contain every dtDNT column name, or Item throws during this loop.
            If IsDBNull(drInput.Item(dc.ColumnName)) = False Then
                drAddS.Item(dc.ColumnName) = drInput.Item(dc.ColumnName)
            End If
        Next

        'ヘッダーキーの編集
        drAddS.Item("SHT_SYA_CD") = drAdd.Item("SHH_SYA_CD")
        ' The keys come from the header row after defaulting, keeping the SHT row aligned with its
        ' SHH header.
        drAddS.Item("SHT_TRI_CD") = drAdd.Item("SHH_TRI_CD")
        drAddS.Item("SHT_KIKAN_ST") = drAdd.Item("SHH_KIKAN_ST")
        drAddS.Item("SHT_KIKAN_ED") = drAdd.Item("SHH_KIKAN_ED")
        '追加区分を編集
        drAddS.Item("SHT_ADD_KBN") = lngD

        ' Returns True on every completed path.
        Return True

    End Function
#End Region

End Class
