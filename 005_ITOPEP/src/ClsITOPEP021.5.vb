' Compares ITTSJH slips and their ITTSJM lines with the matching ITTNYH and ITTNYM records for the
' current chain and vendor, and marks each slip as 一致, 差異有り or 比較対象無し. On load the form styles its
' controls from a configuration table and fills the filter combo boxes, partly from ITTSJH and
' partly from the sub-configuration table. The comparison runs in three steps. LPblnReadDB2 runs a
' joined query and copies the result into dtDen and dtDenTemp. MK_DS_Display2 writes a status code
' 1, 2 or 3 into SJH_FIL_NUM4 of each dtDenTemp row and then calls editDs to merge the rows into
' one per slip. MK_SAI_Display then keeps only the rows with the chosen status. Each step indexes
' drcDenTemp by the row count the previous step left in G_intSQLCount, so the steps must run in
' that order.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports ITZP
Imports ITBP
Imports ITYP
Imports ITOP
Imports System.math
Imports ITZP.ClsITZ09G
Imports System.Drawing.Printing

Partial Public Class ClsITOPEP021
    Inherits System.Windows.Forms.Form

#Region "定数宣言"

    '一致、差異、比較対象無し
    Private Const c_STRJOUKYO1 As String = "一致"
    ''' <summary>
    ''' MK_SAI_Display maps these three texts, in order, to the codes 1, 2 and 3 held in
    ''' SJH_FIL_NUM4, and LpsubComboBoxShori preselects the second one.
    ''' </summary>
    Private Const c_STRJOUKYO2 As String = "差異有り"
    Private Const c_STRJOUKYO3 As String = "比較対象無し"
    '///// コントロール定義情報
#End Region

#Region "メンバー変数設定"
    '伝票情報 Wkテーブル

    '処理総件数

    '/// 一覧変数                     
#End Region

#Region "コントロール"
#End Region

#Region "設定情報 デバッグ"
    ''' <summary>
    ''' Overwrites the shared chain and vendor codes with fixed values; every query in this form
    ''' filters ITTSJH by these two codes.
    ''' </summary>
    Private Sub LPsubSetDebugInfo()

        '******* デバッグ情報 *******
        ITZ99Z.p_strChainCD = "4902220000005"
        ITZ99Z.p_strVenderCD = "777777"

    End Sub
#End Region

#Region "ロード イベント"
    '******************************************************************************
    '   [機能]  フォームロードされるときに発生する
    '   [引数]  なし
    '   [戻値]  なし
    '******************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Dim con As Control

        MyBase.OnLoad(e)

        'コレクション作成
        For Each con In Me.grpDetail.Controls

            ' Keys each control in grpDetail by its Name so it can be fetched later by name; two
            ' controls with the same name would make Add throw.
            clcDetail.Add(Item:=con, Key:=con.Name)

        Next con

        '*** 画面定義クラス ***
        Dim device As ClsITZ09E

        ' device refers to the shared ITZ99Z.p_ITZ09E object, so the later device = Nothing clears
        ' only this local reference.
        device = ITZ99Z.p_ITZ09E

        ' If the configuration cannot be loaded, the rest of the load is skipped: controls keep
        ' their designer settings, the combo boxes stay empty and no start entry is written.
        If Not device.GetConfFile(c_STRITOPEP, c_STRMODCONF, c_STRMODCONF) Then
            Exit Sub
        End If

        ' フォーム
        device.SetFrmProp(Me.Name, Me, device.p_dsModConf.Tables(c_STRMODCONF))

        ' グループボックス
        device.SetCtlProp(Me.Name, Me.grpCriteria, device.p_dsModConf.Tables(c_STRMODCONF))
        device.SetCtlProp(Me.Name, Me.grpDetail, device.p_dsModConf.Tables(c_STRMODCONF))

        'ヘッダーラベル
        device.SetCtlProp(Me.Name, Me.lblKaiin, device.p_dsModConf.Tables(c_STRMODCONF))         'ヘッダーラベル（検索条件）
        device.SetCtlProp(Me.Name, Me.lblSimeDT, device.p_dsModConf.Tables(c_STRMODCONF))      'ヘッダーラベル（検索条件）
        device.SetCtlProp(Me.Name, Me.lblJoukyo, device.p_dsModConf.Tables(c_STRMODCONF))      'ヘッダーラベル（検索条件）
        device.SetCtlProp(Me.Name, Me.lblDenpyoNO, device.p_dsModConf.Tables(c_STRMODCONF))      'ヘッダーラベル（検索条件）
        '条件ComboBox 
        ITOPEP098.SetHeaderProp(Me.Name, Me.cboKaiin, device.p_dsModConf.Tables(c_STRMODCONF))            '条件ComboBox 会員
        ' The condition combo boxes are styled through ITOPEP098.SetHeaderProp instead of
        ' device.SetCtlProp, using the same configuration table.
        ITOPEP098.SetHeaderProp(Me.Name, Me.cboSimeDT, device.p_dsModConf.Tables(c_STRMODCONF))    '条件ComboBox 〆次日付
        ITOPEP098.SetHeaderProp(Me.Name, Me.cboJoukyo, device.p_dsModConf.Tables(c_STRMODCONF))    '条件ComboBox 状況        
        ITOPEP098.SetHeaderProp(Me.Name, Me.cboSimeDT_TO, device.p_dsModConf.Tables(c_STRMODCONF))    '条件ComboBox 〆次日付(TO)

        'ヘッダーラベル
        device.SetCtlProp(Me.Name, Me.lblMeisai, device.p_dsModConf.Tables(c_STRMODCONF))   '総合計ラベル  
        device.SetCtlProp(Me.Name, Me.lblMSimeDT, device.p_dsModConf.Tables(c_STRMODCONF))   '総合計ラベル         
        device.SetCtlProp(Me.Name, Me.lblSDenTotal, device.p_dsModConf.Tables(c_STRMODCONF))  '伝票合計ラベル  
        device.SetCtlProp(Me.Name, Me.lblDenNO, device.p_dsModConf.Tables(c_STRMODCONF))  '伝票合計ラベル      
        device.SetCtlProp(Me.Name, Me.lblKaiinNM, device.p_dsModConf.Tables(c_STRMODCONF))  '伝票合計ラベル    
        device.SetCtlProp(Me.Name, Me.lblJokyo, device.p_dsModConf.Tables(c_STRMODCONF))  '伝票合計ラベル    
        device.SetCtlProp(Me.Name, Me.lblKDenTotal, device.p_dsModConf.Tables(c_STRMODCONF))  '総合計ラベル
        device.SetCtlProp(Me.Name, Me.lblFree, device.p_dsModConf.Tables(c_STRMODCONF))  '空白ラベル        


        '開放
        device = Nothing

        'ボタン制御・テキスト制御
        LPblnChangeMode(0, 0)

        'コンボボックス処理
        Call LpsubComboBoxShori()

        Me.Refresh()
        ' Logs the start of the screen to the operation history, with the shared chain and vendor
        ' codes and names and the form name followed by 開始.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                            ITZ99Z.p_strChainCD, _
                            ITZ99Z.p_strChainNM, _
                            ITZ99Z.p_strVenderCD, _
                            ITZ99Z.p_strVenderNM, _
                            ITZ99Z.p_ITZ09C.GetFormName(Me), _
                            ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub
#End Region

#Region "画面クロース時に発生"
    '******************************************************************************
    '   [機能]  画面クロースされるときに発生する
    '   [引数]  e ： CancelEventArgs
    '   [戻値]  なし
    '******************************************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

    End Sub
#End Region

#Region "クローズ時、環境変数削除"
    '******************************************************************************
    '   [機能]  フォームCloseされるときに発生する
    '   [引数]  e ： EventArgs
    '   [戻値]  なし
    '******************************************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)

        ' Drops this module's configuration data before logging the end entry, which uses
        ' c_STRFINISH in place of 開始.
        ITZ99Z.p_ITZ09E.DropConfData(c_STRITOPEP, c_STRITOPEP02, c_STRMODCONF)     ' 環境変数を削除

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
                            ITZ99Z.p_strChainCD, _
                            ITZ99Z.p_strChainNM, _
                            ITZ99Z.p_strVenderCD, _
                            ITZ99Z.p_strVenderNM, _
                            ITZ99Z.p_ITZ09C.GetFormName(Me), _
                            ITZ99Z.p_ITZ09C.GetFormName(Me) & c_STRFINISH)
    End Sub
#End Region

    '========================================================================================
    ' << 初期処理　コンボボックス >>
    '========================================================================================
#Region "初期処理　コンボボックス"
    ''' <summary>
    ''' The member list passes 1 as the second argument of LpsubComboBoxset and every other list
    ''' passes 0; that value is handed on unchanged to GetCboString.
    ''' </summary>
    Private Sub LpsubComboBoxShori()
        Call LpsubComboBoxset(c_STRKAIINSEIKYO, 1)          '会員コンボボックス
        Call LpsubComboBoxset(c_STRSIMEDT, 0)               '〆次日付コンボボックス
        Call LpsubComboBoxset(c_STRJOKYO, 0)                '状況コンボボックス
        Call LpsubComboBoxset(c_STRDENNO, 0)                '伝票NOテキストボックス
        Call LpsubComboBoxset(c_STRSIMEDT_TO, 0)               '〆次日付コンボボックス

        ' Setting Text after the status list has been filled preselects 差異有り, so the default
        ' search shows only slips with differences.
        Me.cboJoukyo.Text = c_STRJOUKYO2            '状況に初期値をセット

    End Sub
#End Region

    '========================================================================================
    ' << 請求情報取得 >>
    '========================================================================================
#Region "請求情報取得"
    '******************************************************************************
    '   [機能]  ITTSJH 請求データから、コンボボックスの値を設定する
    '   [引数]  strcboNM：
    '           intCDNM:
    '   [戻値]
    '
    '******************************************************************************
    Private Sub LpsubComboBoxset(ByVal strcboNM As String, ByVal intCDNM As Integer)
        '★★　コンボボックスに値をセットする時使う

        Dim strReadSQL As String = ""
        ' Each of the four Case branches sets this to "True", and it is converted with CBool when
        ' passed to GetCboString.
        Dim strDistinct As String
        Dim strRecSJHairetu() As Object
        Dim strwhere請求 As String = ""
        Dim strWhere会員 As String = ""

        Dim strJoukyoTyui As String = ""
        Dim i As Integer = 0

        strReadSQL = ""
        strWhere会員 = ""

        '状況追加
        'SQL文は上と一緒です
        'その他状況を追加したリストのセットです

        '状況 コンボボックス
        
        strReadSQL = "  SELECT DISTINCT   " & vbCrLf

        ' The member and slip-number cases fall through to the shared FROM/WHERE below. The date
        ' cases write their own full query and jump past it. The status case skips the database
        ' and goes straight to filling its list.
        Select Case strcboNM

            Case c_STRKAIINSEIKYO
                '会員コンボボックス
                strReadSQL = strReadSQL & " ITTSJH.SJH_MSE_CD AS SJH_MSE_CD " & vbCrLf
                ' Both the code and the name are selected so that GetCboString can build the
                ' entries. LPblnReadDB2 later splits the combo text on ":" into code and name.
                strReadSQL = strReadSQL & ",ITTSJH.SJH_MSE_NM " & vbCrLf
                strDistinct = "True"
            ' The date list shows SJH_KEN_DT as its first four, next two and last two characters
            ' joined by slashes, so an eight-digit yyyyMMdd value appears as yyyy/MM/dd.
            Case c_STRSIMEDT, c_STRSIMEDT_TO

                '締次日付コンボボックス
                strReadSQL = strReadSQL & " Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
                strReadSQL = strReadSQL & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
                strReadSQL = strReadSQL & " Mid(ITTSJH.SJH_KEN_DT,7,2) AS KEN_DT " & vbCrLf
                strReadSQL = strReadSQL & " FROM ITTSJH " & vbCrLf

                ' Single quotes in the code are doubled so the value stays inside the SQL string
                ' literal.
                strReadSQL = strReadSQL & " WHERE ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                strReadSQL = strReadSQL & " AND ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strReadSQL = strReadSQL & " AND ITTSJH.SJH_DEL_F = 0 " & vbCrLf

                ' Only rows that have both an ADD_DT and a KEN_DT feed the date lists.
                strReadSQL = strReadSQL & " AND ITTSJH.SJH_ADD_DT IS NOT NULL " & vbCrLf
                strReadSQL = strReadSQL & " AND ITTSJH.SJH_KEN_DT IS NOT NULL " & vbCrLf

                ' The rows are ordered by the formatted date in descending order, so the newest
                ' date is listed first in both the FROM and TO boxes.
                strReadSQL = strReadSQL & " ORDER BY Mid(ITTSJH.SJH_KEN_DT,1,4) & '/' &" & vbCrLf
                strReadSQL = strReadSQL & " Mid(ITTSJH.SJH_KEN_DT,5,2) & '/' &" & vbCrLf
                strReadSQL = strReadSQL & " Mid(ITTSJH.SJH_KEN_DT,7,2) DESC"

                strDistinct = "True"
                ' Skips the shared FROM/WHERE, because this branch has already completed its own
                ' statement.
                GoTo NEXT_READ_SJH

            Case c_STRDENNO
                strReadSQL = strReadSQL & " ITTSJH.SJH_DEN_NO AS SJH_DEN_NO" & vbCrLf
                strDistinct = "True"
            Case c_STRJOKYO
                'その他状況を追加したリストのセットです
                '状況コンボボックス
                ReDim strRecSJHairetu(0)
                ' The status list starts with a single entry of seven spaces, which gives a blank
                ' choice ahead of the configured values. No query runs for this box.
                strRecSJHairetu(0) = New Object
                strRecSJHairetu(0) = Space(7)
                strDistinct = "True"
                GoTo NEXT_SEKYU

        End Select
        ' This FROM/WHERE is shared by the member and slip-number queries; it applies the same
        ' chain, vendor and not-deleted filter as the date query.
        strReadSQL = strReadSQL & " FROM  ITTSJH      " & vbCrLf

        strReadSQL = strReadSQL & " WHERE ITTSJH.SJH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strReadSQL = strReadSQL & " AND   ITTSJH.SJH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strReadSQL = strReadSQL & " AND   ITTSJH.SJH_DEL_F   = " & 0 & vbCrLf
        ' strWhere請求 is never assigned in this method, so it adds nothing to the statement.
        strReadSQL = strReadSQL & strWhere請求

NEXT_READ_SJH:

        ' GetCboString fills strRecSJHairetu from the query, with the DISTINCT flag as its last
        ' argument.
        Call ITO99Z.p_ITZ09G.GetCboString(strRecSJHairetu, intCDNM, strReadSQL, CBool(strDistinct))
        ' When the query returns no rows, the method exits before the Clear calls, so the combo
        ' box keeps whatever items it already had.
        If strRecSJHairetu.GetLength(0) = 0 Then
            Exit Sub
        End If
NEXT_SEKYU:
        Select Case strcboNM

            Case c_STRKAIINSEIKYO
                '会員コンボボックスに値をセットする
                Me.cboKaiin.Items.Clear()
                ' Clone passes a copy of the array to AddRange, so the items do not share the
                ' working array.
                cboKaiin.Items.AddRange(strRecSJHairetu.Clone)

            Case c_STRSIMEDT
                '〆次日付コンボボックスに値をセットする
                Me.cboSimeDT.Items.Clear()
                cboSimeDT.Items.AddRange(strRecSJHairetu.Clone)
            Case c_STRSIMEDT_TO
                '〆次日付コンボボックスに値をセットする
                Me.cboSimeDT_TO.Items.Clear()
                cboSimeDT_TO.Items.AddRange(strRecSJHairetu.Clone)

            Case c_STRJOKYO
                Dim JOUKYODT() As DataRow
                ' The status values come from the sub-configuration rows with Kubun 'COMBSET' and
                ' Key1 'JOUKYO', sorted by key2. The list order therefore follows key2, not the
                ' order of the rows.
                JOUKYODT = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'JOUKYO'", "key2 ASC")

                '状況コンボボックスに値をセットする
                For i = JOUKYODT.GetLowerBound(0) To JOUKYODT.GetUpperBound(0)
                    strJoukyoTyui = JOUKYODT(i)("Value")
                    ' The array grows by one element per configured row and is appended after the
                    ' blank first entry. For example, three configured rows give a four-item list.
                    ReDim Preserve strRecSJHairetu(UBound(strRecSJHairetu) + 1)
                    strRecSJHairetu(UBound(strRecSJHairetu)) = New Object
                    strRecSJHairetu(UBound(strRecSJHairetu)) = strJoukyoTyui
                Next
                Me.cboJoukyo.Items.Clear()
                cboJoukyo.Items.AddRange(strRecSJHairetu.Clone)

            Case c_STRDENNO


        End Select
    End Sub
#End Region

    '========================================================================================
    ' << メイン処理（データベースを読む）　帳票用データ >>
    '========================================================================================
#Region "帳票用データ抽出"

    ''' <summary>
    ''' Reads every ITTSJH slip for the current chain and vendor that passes the screen filters,
    ''' joined with its lines and its ITTNYH/ITTNYM counterparts. It returns False and shows message
    ''' 10 when nothing is found.
    ''' </summary>
    Private Function LPblnReadDB2() As Boolean

        'Memberクリア

        strWhereSQL = ""

        ' Any exception raised while clearing the previous result is swallowed, so a failed clear
        ' does not stop the new read.
        Try
            drcDen.Clear()
            drcDenTemp.Clear()
            dtDen.Clear()
            dtDenTemp.Clear()
            dsDen.Clear()
        Catch
        End Try

        Try
            Dim strSQL As String = ""
            Dim strWhere As String = ""

            strWhere = ""
            strSQL = ""

            strSQL = "   SELECT DISTINCT    " & vbCrLf

            strSQL = strSQL & "  ITTSJH.SJH_SYA_CD  " & vbCrLf
            strSQL = strSQL & " ,ITTSJH.SJH_MSE_CD  " & vbCrLf
            strSQL = strSQL & " ,ITTSJH.SJH_TRI_CD  " & vbCrLf
            strSQL = strSQL & " ,ITTSJH.SJH_KEN_DT  " & vbCrLf
            strSQL = strSQL & " ,ITTSJH.SJH_DEN_NO  " & vbCrLf
            strSQL = strSQL & " ,ITTSJH.SJH_GEN_KEI " & vbCrLf
            strSQL = strSQL & " ,ITTSJH.SJH_MSE_NM  " & vbCrLf
            strSQL = strSQL & " ,ITTSJH.SJH_TEI_FLG  " & vbCrLf
            strSQL = strSQL & " ,ITTSJH.SJH_FIL_CHR1  " & vbCrLf
            strSQL = strSQL & " ,ITTSJH.SJH_FIL_NUM4  " & vbCrLf
            strSQL = strSQL & " ,ITTNYH.NYH_SYA_CD  " & vbCrLf
            strSQL = strSQL & " ,ITTNYH.NYH_MSE_CD  " & vbCrLf
            strSQL = strSQL & " ,ITTNYH.NYH_TRI_CD  " & vbCrLf
            strSQL = strSQL & " ,ITTNYH.NYH_DEN_NO  " & vbCrLf
            strSQL = strSQL & " ,ITTNYH.NYH_GEN_KEI " & vbCrLf
            strSQL = strSQL & " ,ITTNYH.NYH_MSE_NM  " & vbCrLf
            strSQL = strSQL & " ,ITTNYH.NYH_FIL_CHR1 " & vbCrLf
            strSQL = strSQL & " ,ITTSJM.SJM_SU      " & vbCrLf
            strSQL = strSQL & " ,ITTSJM.SJM_GEN_TAN " & vbCrLf
            strSQL = strSQL & " ,ITTSJM.SJM_GEN_GAK " & vbCrLf
            strSQL = strSQL & " ,ITTNYM.NYM_SU      " & vbCrLf
            strSQL = strSQL & " ,ITTNYM.NYM_GEN_TAN " & vbCrLf
            strSQL = strSQL & " ,ITTNYM.NYM_GEN_GAK " & vbCrLf

            ' ITTSJM and ITTNYH are joined to the header on company, store, vendor, slip number
            ' and FIL_CHR1. ITTNYM is joined to each ITTSJM line on the same keys plus GYO_NO, so
            ' every line is paired with the counterpart line of the same line number.
            strSQL = strSQL & "FROM ((ITTSJH LEFT JOIN ITTSJM" & vbCrLf
            strSQL = strSQL & "ON  ITTSJM.SJM_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
            strSQL = strSQL & "AND ITTSJM.SJM_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
            strSQL = strSQL & "AND ITTSJM.SJM_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
            strSQL = strSQL & "AND ITTSJM.SJM_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
            strSQL = strSQL & "AND ITTSJM.SJM_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
            strSQL = strSQL & "LEFT JOIN ITTNYH" & vbCrLf
            strSQL = strSQL & "ON  ITTNYH.NYH_SYA_CD = ITTSJH.SJH_SYA_CD" & vbCrLf
            strSQL = strSQL & "AND ITTNYH.NYH_MSE_CD = ITTSJH.SJH_MSE_CD" & vbCrLf
            strSQL = strSQL & "AND ITTNYH.NYH_TRI_CD = ITTSJH.SJH_TRI_CD" & vbCrLf
            strSQL = strSQL & "AND ITTNYH.NYH_DEN_NO = ITTSJH.SJH_DEN_NO" & vbCrLf
            strSQL = strSQL & "AND ITTNYH.NYH_FIL_CHR1 = ITTSJH.SJH_FIL_CHR1)" & vbCrLf
            strSQL = strSQL & "LEFT JOIN ITTNYM" & vbCrLf
            strSQL = strSQL & "ON  ITTNYM.NYM_SYA_CD = ITTSJM.SJM_SYA_CD" & vbCrLf
            strSQL = strSQL & "AND ITTNYM.NYM_MSE_CD = ITTSJM.SJM_MSE_CD" & vbCrLf
            strSQL = strSQL & "AND ITTNYM.NYM_TRI_CD = ITTSJM.SJM_TRI_CD" & vbCrLf
            strSQL = strSQL & "AND ITTNYM.NYM_DEN_NO = ITTSJM.SJM_DEN_NO" & vbCrLf
            strSQL = strSQL & "AND ITTNYM.NYM_GYO_NO = ITTSJM.SJM_GYO_NO" & vbCrLf
            strSQL = strSQL & "AND ITTNYM.NYM_FIL_CHR1 = ITTSJM.SJM_FIL_CHR1" & vbCrLf

            strSQL = strSQL & "WHERE  ITTSJH.SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
            strSQL = strSQL & "AND    ITTSJH.SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSQL = strSQL & "AND    ITTSJH.SJH_DEL_F = 0 " & vbCrLf
            ' Because the joins are LEFT JOINs, a slip with no ITTNYH record has NULL in
            ' NYH_DEL_F. Allowing NULL keeps such slips in the result so they can be marked 3
            ' later.
            strSQL = strSQL & "AND    (ITTNYH.NYH_DEL_F = 0 OR ITTNYH.NYH_DEL_F IS NULL ) " & vbCrLf

            ' 状況を条件に入中
            If G_strKaiin <> String.Empty Then
                ' Although the test is on G_strKaiin, the values come from cboKaiin.Text, which is
                ' split at ":" into the code (part 0) and the name (part 1). Text without a colon
                ' would make index 1 fail.
                strWhereSQL = strWhereSQL & "AND   ITTSJH.SJH_MSE_CD = '" & Replace(cboKaiin.Text.Split(":"c)(0), "'", "''") & "'" & vbCrLf
                strWhereSQL = strWhereSQL & "AND   ITTSJH.SJH_MSE_NM = '" & Replace(cboKaiin.Text.Split(":"c)(1), "'", "''") & "'" & vbCrLf
            Else
            End If

            ' Either date bound may be empty; each non-empty bound adds its own limit, so a FROM
            ' date alone gives an open-ended range.
            If G_strSimeDT <> String.Empty And G_strSimeDT_TO <> String.Empty Then
                ' CDate parses the combo text, and Format turns it back into yyyyMMdd. The result
                ' is compared with SJH_KEN_DT without quotes.
                strWhereSQL = strWhereSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(cboSimeDT.Text), "yyyyMMdd") & vbCrLf
                strWhereSQL = strWhereSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(cboSimeDT_TO.Text), "yyyyMMdd") & vbCrLf
            ElseIf G_strSimeDT <> String.Empty And G_strSimeDT_TO = String.Empty Then
                strWhereSQL = strWhereSQL & " AND ITTSJH.SJH_KEN_DT >= " & Format(CDate(cboSimeDT.Text), "yyyyMMdd") & vbCrLf
            ElseIf G_strSimeDT = String.Empty And G_strSimeDT_TO <> String.Empty Then
                strWhereSQL = strWhereSQL & " AND ITTSJH.SJH_KEN_DT <= " & Format(CDate(cboSimeDT_TO.Text), "yyyyMMdd") & vbCrLf
            End If


            ' No status condition is added to the SQL, because status is only computed after the
            ' read. Here the chosen status is only recorded as a code in c_STRJOUKYO_HANTEI.
            Select Case G_strJoukyo
                Case c_STRJOUKYO1
                    c_STRJOUKYO_HANTEI = 1
                Case c_STRJOUKYO2
                    c_STRJOUKYO_HANTEI = 2
                Case c_STRJOUKYO3
                    c_STRJOUKYO_HANTEI = 3
                Case Else
                    ' 何もしない
            End Select


            If G_strDenpyoNO <> String.Empty Then
                strWhereSQL = strWhereSQL & "AND   ITTSJH.SJH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(G_strDenpyoNO) & "'" & vbCrLf
            Else
            End If


            strSQL = strSQL & strWhereSQL
            ' Sorting by date and then slip number places rows of the same slip next to each
            ' other. editDs depends on this, because it compares only adjacent rows.
            strSQL = strSQL & " ORDER BY ITTSJH.SJH_KEN_DT ASC" & vbCrLf
            strSQL = strSQL & "         ,ITTSJH.SJH_DEN_NO ASC" & vbCrLf

            ITO99Z.p_ITZ09D.OpenDataSet(dsDen, c_STRSSH, strSQL)

            ' Two separate copies are taken: drcDenTemp is edited and shrunk by the later steps,
            ' while drcDen keeps the full result.
            dtDen = dsDen.Tables(c_STRSSH).Copy
            dtDenTemp = dsDen.Tables(c_STRSSH).Copy
            drcDen = dtDen.Rows
            drcDenTemp = dtDenTemp.Rows

            If drcDen.Count = 0 Then
                ' データが取得できない場合、エラーメッセージを表示して、終了
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                Return False
            Else
                ' G_intSQLCount starts equal to the row count of both copies; editDs and
                ' MK_SAI_Display decrease it as they remove rows.
                G_intSQLCount = drcDen.Count
                Return True
            End If
        Catch ex As System.Exception
            Throw ex

        End Try
    End Function
#End Region


    ''' <summary>
    ''' Collapses the per-line rows into one row per slip. The first row of each slip keeps the
    ''' combined status, and the count in G_intSQLCount is reduced to match.
    ''' </summary>
    Private Function editDs() As Boolean
        Try
            Dim strBeforDenNO As String = String.Empty 'データの前行の伝票NO
            Dim strDenNo As String = String.Empty 'データの現在行の伝票NO
            Dim Gernum As Double = 0
            Dim SQLcount As Long = 0
            Dim SAIcount As Integer = 0
            Dim SAIcountBEFOR As Integer = 0
            Dim JOKYOUCD As Long = 0
            For i As Integer = 0 To drcDenTemp.Count - 1
                ' The slip key joins company, vendor, store, slip number and FIL_CHR1 without
                ' separators. Rows with equal keys are treated as lines of one slip.
                strDenNo = CStr(drcDenTemp(i).Item("SJH_SYA_CD").ToString) + drcDenTemp(i).Item("SJH_TRI_CD").ToString + drcDenTemp(i).Item("SJH_MSE_CD").ToString + drcDenTemp(i).Item("SJH_DEN_NO").ToString + drcDenTemp(i).Item("SJH_FIL_CHR1").ToString
                SAIcount = CInt(drcDenTemp(i).Item("SJH_FIL_NUM4"))
                ' On a new key, JOKYOUCD points at the group's first row and the running status is
                ' reset to 0.
                If strDenNo <> strBeforDenNO Then
                    JOKYOUCD = i
                    SAIcountBEFOR = 0
                End If
                ' The status of each line is folded into the first row of its group through
                ' editsai, so that row ends up holding the status of the whole slip.
                drcDenTemp(JOKYOUCD)("SJH_FIL_NUM4") = editsai(SAIcount, SAIcountBEFOR)
                SAIcountBEFOR = CInt(drcDenTemp(JOKYOUCD)("SJH_FIL_NUM4"))
                strBeforDenNO = strDenNo
            Next
            strDenNo = String.Empty
            strBeforDenNO = String.Empty
            SQLcount = drcDenTemp.Count
            For i As Integer = 0 To SQLcount - 1
                ' Gernum advances only when a row is kept, because RemoveAt shifts the later rows
                ' down into the current index. The loop still runs once for each original row.
                strDenNo = CStr(drcDenTemp(Gernum)("SJH_SYA_CD").ToString & drcDenTemp(Gernum)("SJH_TRI_CD").ToString & drcDenTemp(Gernum)("SJH_MSE_CD").ToString & drcDenTemp(Gernum)("SJH_DEN_NO").ToString & drcDenTemp(Gernum)("SJH_FIL_CHR1").ToString)
                If strDenNo = strBeforDenNO Then
                    ' Only later rows of a slip are removed, so the first row, which holds the
                    ' merged status, survives.
                    drcDenTemp.RemoveAt(Gernum)
                    G_intSQLCount -= 1
                Else
                    Gernum += 1
                End If
                strBeforDenNO = strDenNo
            Next
            Return True

        Catch ex As System.Exception
            Throw ex
        End Try

    End Function
    Private Function editsai(ByVal saiNew As Integer, ByVal saiOld As Integer) As Integer
        Select Case saiNew
            Case 1
                Select Case saiOld
                    Case 0
                        editsai = 1
                    Case 1
                        editsai = 1
                    Case 2
                        editsai = 2
                    Case 3
                        editsai = 2
                End Select
            Case 2
                editsai = 2
            Case 3
                Select Case saiOld
                    Case 0
                        editsai = 3
                    Case 1
                        editsai = 2
                    Case 2
                        editsai = 2
                    Case 3
                        editsai = 3
                End Select
            ' A line status other than 1, 2 or 3 counts as a difference.
            Case Else
                editsai = 2
        End Select

    End Function
    ''' <summary>
    ''' Sets the status of every dtDenTemp row in SJH_FIL_NUM4 and then merges the rows per slip
    ''' through editDs. It needs LPblnReadDB2 to have filled drcDenTemp first.
    ''' </summary>
    Private Function MK_DS_Display2() As Boolean
        Try

            For i As Integer = 0 To drcDenTemp.Count - 1

                If Not drcDenTemp(i).Item("SJH_DEN_NO") Is DBNull.Value Then
                    ' A slip with no matching ITTNYH header is marked 3 (比較対象無し).
                    If drcDenTemp(i).Item("NYH_DEN_NO") Is DBNull.Value Then
                        drcDenTemp(i)("SJH_FIL_NUM4") = 3
                    Else
                        ' If the counterpart header total or any counterpart line value is NULL,
                        ' for example when no ITTNYM line has this GYO_NO, the line is marked 2.
                        If Not (IsDBNull(drcDenTemp.Item(i).Item("NYH_GEN_KEI")) Or _
                           IsDBNull(drcDenTemp.Item(i).Item("NYM_SU")) Or _
                           IsDBNull(drcDenTemp.Item(i).Item("NYM_GEN_TAN")) Or _
                           IsDBNull(drcDenTemp.Item(i).Item("NYM_GEN_GAK"))) Then
                            ' A line is marked 1 only when the header totals match and the line's
                            ' quantity, unit price and amount all match. Any single difference
                            ' gives 2.
                            If drcDenTemp.Item(i).Item("NYH_GEN_KEI") = drcDenTemp.Item(i).Item("SJH_GEN_KEI") And _
                               drcDenTemp.Item(i).Item("NYM_SU") = drcDenTemp.Item(i).Item("SJM_SU") And _
                               drcDenTemp.Item(i).Item("NYM_GEN_TAN") = drcDenTemp.Item(i).Item("SJM_GEN_TAN") And _
                               drcDenTemp.Item(i).Item("NYM_GEN_GAK") = drcDenTemp.Item(i).Item("SJM_GEN_GAK") Then
                                drcDenTemp(i)("SJH_FIL_NUM4") = 1
                            Else
                                drcDenTemp(i)("SJH_FIL_NUM4") = 2
                            End If
                        Else
                            drcDenTemp(i)("SJH_FIL_NUM4") = 2

                        End If
                    End If
                Else
                    ' A row without SJH_DEN_NO has no slip to compare and is marked 3.
                    drcDenTemp(i)("SJH_FIL_NUM4") = 3
                End If

            Next
            If editDs() = False Then
                Return False
            End If
            Return True

        Catch ex As Exception
            ' Errors from this step and from editDs are shown with their stack trace, and the
            ' method returns False instead of throwing.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes from drcDenTemp every slip whose merged status differs from the selected status. It
    ''' relies on G_intSQLCount matching the row count that editDs left behind.
    ''' </summary>
    Private Function MK_SAI_Display() As Boolean
        Dim intJoukyoHantei As Integer

        Select Case G_strJoukyo
            Case c_STRJOUKYO1
                intJoukyoHantei = 1
            Case c_STRJOUKYO2
                intJoukyoHantei = 2
            Case c_STRJOUKYO3
                intJoukyoHantei = 3
            Case Else
                ' Any status text other than the three constants, such as the blank first entry,
                ' keeps all rows and returns True without changing the count.
                Return True
        End Select
        '一覧に初期行番号（ここでは「1」）を保持しておき、D/S作成時に使用する
        intStartRow = 1
        '必要な状況だけ残し、残りはカット
        Dim SAIcount As Integer = 0
        Dim drwtempCHE As DataRow
        Dim SAIrecordcount As Integer = 0
        SAIcount = G_intSQLCount
        SAIrecordcount = 0
        ' The loop runs G_intSQLCount times, and the index advances only when a row is kept,
        ' because RemoveAt moves the next row into the current position.
        For i As Integer = 1 To SAIcount
            drwtempCHE = drcDenTemp(SAIrecordcount)
            If Not (drwtempCHE("SJH_FIL_NUM4") = intJoukyoHantei) Then
                drcDenTemp.RemoveAt(SAIrecordcount)
            Else
                SAIrecordcount += 1
            End If
        Next
        ' If no slip has the selected status, message 10 is shown and False is returned. Otherwise
        ' the count is updated to the rows that remain.
        If drcDenTemp.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            Return False
        Else
            G_intSQLCount = drcDenTemp.Count
            Return True
        End If
    End Function
End Class
