' Merges one input row into in-memory slip header and detail work tables. LPblnSetWork finds the
' header row whose key columns match the input, or creates one if none matches. It copies every
' non-null input value whose column name matches, fills null key columns with empty strings and
' stamps the add and update flags. It then always appends a new detail row, copies matching input
' values into it and overwrites its key columns from the header, so repeated calls with one key
' build one header with several details. ITZ99Z.p_intChainMod chooses the key columns.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports ITZP.ClsITZ99Z
Imports ITOP
Imports ITEP
Imports ITBP
Imports ITYP

Partial Public Class ClsITA013
    ''************************************************************************************
    ''*    デ－タテ－ブル更新処理
    ''************************************************************************************


    Private Function LPblnSetWork(ByRef drInput As DataRow, ByRef dtDNH As DataTable, ByRef dtDNM As DataTable, _
                            ByVal lngD As Long, ByVal lngF As Long) As Boolean
        '************************************************************************************
        '*ＲＴＮ        ： LPblnSetWork = TRUE  : 設定完了
        '*処理説明      ：伝票ヘッダ・明細ワークへの設定
        '*関連ＰＧ      ：なし
        '*引数説明      ：drInput   : 入力引数（列名をキーとしたデータロー）
        '*引数説明      ：dtDNH     : 伝票ヘッダワーク
        '*引数説明      ：dtDNM     : 伝票明細ワーク
        '*引数説明      ：lngD      : 追加区分
        '*引数説明      ：lngF      : 更新区分
        '************************************************************************************

        Dim strWHERE As String
        ' drKey holds the header rows matching the key filter, drWork is the header being filled
        ' and drWork2 the new detail row. drInput must contain every column name of both work
        ' tables, because each one is read from it by name.
        Dim drKey() As DataRow
        Dim drWork As DataRow
        Dim drWork2 As DataRow
        Dim dc As DataColumn

        ' Mode 8 keys the header on DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_TRI_CD, DNH_NOU_DT and
        ' DNH_FIL_CHR1, leaving DNH_SYA_CD and DNH_DEN_NO out of the filter.
        Select Case ITZ99Z.p_intChainMod

            '売上伝票の時
            Case 8
                strWHERE = strWHERE & "  DNH_BST_CD = " & LPstrEditSQL(drInput("DNH_BST_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNH_GRP_CD = " & LPstrEditSQL(drInput("DNH_GRP_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNH_MSE_CD = " & LPstrEditSQL(drInput("DNH_MSE_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNH_TRI_CD = " & LPstrEditSQL(drInput("DNH_TRI_CD"), True, False, "")
                ' The date key is passed with False as the second argument, unlike the other key
                ' columns.
                strWHERE = strWHERE & " AND DNH_NOU_DT = " & LPstrEditSQL(drInput("DNH_NOU_DT"), False, False, "")
                strWHERE = strWHERE & " AND DNH_FIL_CHR1 = " & LPstrEditSQL(drInput("DNH_FIL_CHR1"), True, False, "")

            '仕入伝票の時
            Case Else
                ' Other modes also key on DNH_SYA_CD and DNH_DEN_NO but not on DNH_FIL_CHR1; this
                ' branch assigns strWHERE fresh, while mode 8 appends to the still-empty variable.
                strWHERE = "      DNH_SYA_CD = " & LPstrEditSQL(drInput("DNH_SYA_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNH_BST_CD = " & LPstrEditSQL(drInput("DNH_BST_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNH_GRP_CD = " & LPstrEditSQL(drInput("DNH_GRP_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNH_MSE_CD = " & LPstrEditSQL(drInput("DNH_MSE_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNH_TRI_CD = " & LPstrEditSQL(drInput("DNH_TRI_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNH_NOU_DT = " & LPstrEditSQL(drInput("DNH_NOU_DT"), False, False, "")
                strWHERE = strWHERE & " AND DNH_DEN_NO = " & LPstrEditSQL(drInput("DNH_DEN_NO"), True, False, "")
        End Select

        'キーを元に行を取得する
        drKey = dtDNH.Select(strWHERE)

        '無ければ作成する
        If drKey.GetLength(0) = 0 Then
            ' The new header is added to dtDNH at once, so a later call with the same key finds it
            ' through Select instead of creating a second header.
            drWork = dtDNH.NewRow()
            dtDNH.Rows.Add(drWork)
        Else
            ' If several headers match, only the first one is updated.
            drWork = drKey(0)
        End If

        '該当カラムが存在すれば追加する
        For Each dc In dtDNH.Columns
            ' DBNull input values are skipped, so a reused header keeps earlier values the current
            ' input leaves empty, while non-null values overwrite them. Example: the first input
            ' sets a column to 100 and the second has DBNull there, so the column stays 100.
            If Not IsDBNull(drInput(dc.ColumnName)) Then
                drWork(dc.ColumnName) = drInput(dc.ColumnName)
            End If
        Next

        Select Case ITZ99Z.p_intChainMod
            '売上伝票の時
            Case 8
                ' Key columns still null after the copy become empty strings, so the filter
                ' columns and DNH_SYA_CD never stay DBNull when the detail copies them.
                If IsDBNull(drWork("DNH_SYA_CD")) Then
                    drWork("DNH_SYA_CD") = String.Empty
                End If
                If IsDBNull(drWork("DNH_BST_CD")) Then
                    drWork("DNH_BST_CD") = String.Empty
                End If
                If IsDBNull(drWork("DNH_GRP_CD")) Then
                    drWork("DNH_GRP_CD") = String.Empty
                End If
                If IsDBNull(drWork("DNH_MSE_CD")) Then
                    drWork("DNH_MSE_CD") = String.Empty
                End If
                If IsDBNull(drWork("DNH_TRI_CD")) Then
                    drWork("DNH_TRI_CD") = String.Empty
                End If
                If IsDBNull(drWork("DNH_NOU_DT")) Then
                    drWork("DNH_NOU_DT") = String.Empty
                End If
                If IsDBNull(drWork("DNH_FIL_CHR1")) Then
                    drWork("DNH_FIL_CHR1") = String.Empty
                End If

            '仕入伝票の時
            Case Else
                If IsDBNull(drWork("DNH_SYA_CD")) Then
                    drWork("DNH_SYA_CD") = String.Empty
                End If
                If IsDBNull(drWork("DNH_BST_CD")) Then
                    drWork("DNH_BST_CD") = String.Empty
                End If
                If IsDBNull(drWork("DNH_GRP_CD")) Then
                    drWork("DNH_GRP_CD") = String.Empty
                End If
                If IsDBNull(drWork("DNH_MSE_CD")) Then
                    drWork("DNH_MSE_CD") = String.Empty
                End If
                If IsDBNull(drWork("DNH_TRI_CD")) Then
                    drWork("DNH_TRI_CD") = String.Empty
                End If
                If IsDBNull(drWork("DNH_NOU_DT")) Then
                    drWork("DNH_NOU_DT") = String.Empty
                End If
                If IsDBNull(drWork("DNH_DEN_NO")) Then
                    drWork("DNH_DEN_NO") = String.Empty
                End If
        End Select
        ' The flags are rewritten on every call, so on a shared header the last call's lngD and
        ' lngF win.
        drWork("DNH_ADD_KBN") = lngD
        drWork("DNH_UPD_KBN") = lngF

        '行データを取得する
        drWork2 = dtDNM.NewRow()
        ' A detail row is appended on every call, whether or not the header already existed. For
        ' example, three inputs with the same key give one header and three details.
        dtDNM.Rows.Add(drWork2)

        '該当カラムが存在すれば追加する
        For Each dc In dtDNM.Columns
            If Not IsDBNull(drInput(dc.ColumnName)) Then
                drWork2(dc.ColumnName) = drInput(dc.ColumnName)
            End If
        Next

        ' This step runs after the input copy, so the detail's key columns always follow the
        ' header and override any input values in those columns.
        Select Case ITZ99Z.p_intChainMod
            '売上伝票の時
            Case 8
                '自社だけロジック追加
                drWork("DNH_SYA_CD") = ITZ99Z.p_strChainCD


                'ヘッダと同じ
                drWork2("DNM_SYA_CD") = drWork("DNH_SYA_CD")
                ' In mode 8 the header's DNH_SYA_CD was just replaced with ITZ99Z.p_strChainCD,
                ' overriding any input value, and the detail takes that replaced value.
                drWork2("DNM_BST_CD") = drWork("DNH_BST_CD")
                drWork2("DNM_GRP_CD") = drWork("DNH_GRP_CD")
                drWork2("DNM_MSE_CD") = drWork("DNH_MSE_CD")
                drWork2("DNM_TRI_CD") = drWork("DNH_TRI_CD")
                drWork2("DNM_NOU_DT") = drWork("DNH_NOU_DT")
                drWork2("DNM_DEN_NO") = drWork("DNH_DEN_NO")
                drWork2("DNM_FIL_CHR1") = drWork("DNH_FIL_CHR1")

                ' The detail's flags match the header's flags for this call.
                drWork2("DNM_ADD_KBN") = lngD
                drWork2("DNM_UPD_KBN") = lngF

            '仕入伝票の時
            Case Else
                'ヘッダと同じ
                drWork2("DNM_SYA_CD") = drWork("DNH_SYA_CD")
                ' Unlike mode 8, DNM_FIL_CHR1 is not copied here, and the header keeps the input's
                ' company code.
                drWork2("DNM_BST_CD") = drWork("DNH_BST_CD")
                drWork2("DNM_GRP_CD") = drWork("DNH_GRP_CD")
                drWork2("DNM_MSE_CD") = drWork("DNH_MSE_CD")
                drWork2("DNM_TRI_CD") = drWork("DNH_TRI_CD")
                drWork2("DNM_NOU_DT") = drWork("DNH_NOU_DT")
                drWork2("DNM_DEN_NO") = drWork("DNH_DEN_NO")

                drWork2("DNM_ADD_KBN") = lngD
                drWork2("DNM_UPD_KBN") = lngF
        End Select


        ' Returns True on every path. Failures, such as a column missing from drInput, surface as
        ' exceptions rather than False.
        Return True

    End Function

End Class
