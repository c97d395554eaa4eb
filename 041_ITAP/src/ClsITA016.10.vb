Option Strict Off
Option Explicit On

Imports System.Globalization

Partial Public Class ClsITA016

    ''' <summary>
    ''' SQLæ–‡ ITTSHM æ”¯æ‰•ç”¨ INSERT ä½œæˆ
    ''' </summary>
    Private Function LPstrSQLDNMIns_Shiharai(ByRef drH As DataRow, ByRef drUpdated As DataRow, ByRef den_flg As Boolean) As String

        Dim strDoc As String
        Dim strCrLf As String

        strCrLf = vbCrLf

        'â•â•â• ï¼©ï¼®ï¼³ï¼¥ï¼²ï¼´æ–‡ START æ”¯æ‰•ä¼ç¥¨æƒ…å ±
        strDoc = "INSERT INTO ITTSHM("
        ' Every value below must appear in the same order as this column list. A column added to
        ' one list must be added to the other at the same position.
        strDoc = strDoc & strCrLf & "SHM_REC_KBN"   'å‰æ‰•ãƒ¬ã‚³ãƒ¼ãƒ‰åŒºåˆ†      char(1) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_DAT_KBN" 'å‰æ‰•ãƒ‡ãƒ¼ã‚¿åŒºåˆ†      char(2) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_SYA_CD"  'å‰æ‰•é€é‡‘å…ƒé‡‘èæ©Ÿé–¢ã‚³ãƒ¼ãƒ‰      char(4) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_DEN_NO"  'å‰æ‰•ä¼ç¥¨No.      char(8) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_KIKAN_ST"    '.å‰æ‰•å¯¾è±¡æœŸé–“è‡ª      char(6) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_KIKAN_ED"    '.å‰æ‰•å¯¾è±¡æœŸé–“è‡³      char(6) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_TRI_CD"      'å–å¼•å…ˆã‚³ãƒ¼ãƒ‰      char(4) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_MSE_CD"      'é…è³ªã‚³ãƒ¼ãƒ‰      char(3) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_SH_NAIYO"    'å‰æ‰•å†…å®¹      char(8) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_SH_GAK"  'å‰æ‰•é‡‘é¡     varchar(340) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_SHO_GAK" 'æ¶ˆè²»ç¨é¡      char(12) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_TEKI_MEI"    'æ‘˜è¦     varchar(20) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_KEN_DT"  'æ¤œåå°å±Šå‡ºæ—¥      char(8) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_SH_SGN"  'å‰æ‰•å¾´æ±‚è¨˜å·     varchar(1) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_SHO_SGN" 'æ¶ˆè²»ç¨å¾´æ³¨è¨˜å·       varchar(1) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_DEN_SYU" 'ä¼ç¥¨ç¨®åˆ¥    char(10) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_BUN_CD"  'éƒ¨é–€ã‚³ãƒ¼ãƒ‰        char(2) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_SHN_CD"  'å•†å“ã‚³ãƒ¼ãƒ‰        char(4) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_FIL_CHR1"    'äºˆå‚™             varchar(5) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_FIL_CHR2"    'äºˆå‚™             varchar(5) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_FIL_CHR3"    'äºˆå‚™             varchar(5) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_FIL_CHR4"    'äºˆå‚™             varchar(5) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_FIL_CHR5"    'äºˆå‚™             varchar(5) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_FIL_NUM1"    'äºˆå‚™æ•°å€¤1        numeric(1,0) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_FIL_NUM2"    'äºˆå‚™æ•°å€¤2        numeric(1,0) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_FIL_NUM3"    'äºˆå‚™æ•°å€¤3        numeric(1,0) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_FIL_NUM4"    'äºˆå‚™æ•°å€¤4        numeric(1,0) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_FIL_NUM5"    'äºˆå‚™æ•°å€¤5        numeric(1,0) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHM_ADD_KBN"
        strDoc = strDoc & strCrLf & ", SHM_ADD_DT"
        strDoc = strDoc & strCrLf & ", SHM_UPD_KBN"
        strDoc = strDoc & strCrLf & ", SHM_UPD_DT"
        strDoc = strDoc & strCrLf & ", SHM_DEL_F"
        strDoc = strDoc & strCrLf & ") VALUES ("
        ' 'B' is the record kind for this table and '12' the data kind. Both are fixed for every
        ' row built here.
        strDoc = strDoc & strCrLf & "'B'"
        strDoc = strDoc & strCrLf & ", '12'"
        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drH.Item("SHH_SYA_CD"), True)

        ' With p_intChainMod 3 and den_flg False, only the right 7 characters of the slip number
        ' are stored, so "12345678" becomes "2345678". In every other case the full number is
        ' stored.
        If ITZ99Z.p_intChainMod = 3 Then
            '  ä¼ç¥¨No.ãŒãƒ€ãƒŸãƒ¼ã®å ´åˆã‹ã¤ æ‰‹å½¢å¸³ç¥¨å‡ºåŠ›ã®å ´åˆã¯ã€ä¼ç¥¨ï¼®ï¼¯å†ä»˜ç•ªå¾Œã®ç™»éŒ²ã‚’è¡Œã†
            If den_flg = True Then
                strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_DEN_NO"), True) 'æ‰‹å½¢å¸³ç¥¨ã®ä¼ç¥¨ï¼®ï¼¯
            Else
                '2011/10/27ã€€æ‰‹å½¢å‡ºåŠ›ä¸å¯
                strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(Microsoft.VisualBasic.Right(drUpdated.Item("SHM_DEN_NO"), 7), True) 'æ‰‹å½¢å¸³ç¥¨ã®ä¼ç¥¨ï¼®ï¼¯(å³7æ¡)
            End If
        Else
            strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_DEN_NO"), True) 'æ‰‹å½¢å¸³ç¥¨ã®ä¼ç¥¨ï¼®ï¼¯
        End If

        ' This value is written without quotes, so it must be numeric text, or LPstrEditSQL throws
        ' ArgumentException.
        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drH.Item("SHH_KIKAN_ST"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drH.Item("SHH_KIKAN_ED"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drH.Item("SHH_TRI_CD"), True)
        If ITZ99Z.p_intChainMod = 3 Then
            ' With p_intChainMod 3 only the right 3 characters of this code are stored. A shorter
            ' value is kept whole.
            strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(Right(drUpdated.Item("SHM_MSE_CD"), 3), True)
        Else
            strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_MSE_CD"), True)
        End If

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_SH_NAIYO"), True)

        ' Only the two amount columns pass blnReplace, so a null amount is written as 0. A null in
        ' any other column here is written as NULL.
        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_SH_GAK"), False, True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_SHO_GAK"), False, True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_TEKI_MEI"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_KEN_DT"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_SH_SGN"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_SHO_SGN"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_DEN_SYU"), True)
        If ITZ99Z.p_intChainMod = 3 Then
            ' With p_intChainMod 3 only the right 2 characters of this code are stored.
            strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(Right(drUpdated.Item("SHM_BUN_CD"), 2), True)
        Else
            strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_BUN_CD"), True)
        End If


        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_SHN_CD"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_FIL_CHR1"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_FIL_CHR2"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_FIL_CHR3"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_FIL_CHR4"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_FIL_CHR5"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_FIL_NUM1"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_FIL_NUM2"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_FIL_NUM3"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_FIL_NUM4"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("SHM_FIL_NUM5"), False)

        ' Every row gets add and update kind 2, strReceive as both dates, and delete flag 0.
        strDoc = strDoc & strCrLf & ", 2"    'è¿½åŠ åŒºåˆ†       char(1) NOT NULL,
        ' strReceive is placed between quotes as it stands, not through LPstrEditSQL. It must be
        ' set before this call and already fit the column.
        strDoc = strDoc & strCrLf & ",'" & strReceive & "'"    'è¿½åŠ æ—¥        char(7) NOT NULL,
        strDoc = strDoc & strCrLf & ", 2"    'æ›´æ–°åŒºåˆ†       char(1) NOT NULL,
        strDoc = strDoc & strCrLf & ",'" & strReceive & "'"    'æ›´æ–°æ—¥        char(7) NOT NULL,
        strDoc = strDoc & strCrLf & ", 0"    'å‰Šé™¤ãƒ•ãƒ©ã‚°       char(1) NOT NULL,
        strDoc = strDoc & strCrLf & ") "

        LPstrSQLDNMIns_Shiharai = strDoc

    End Function

    ''' <summary>
    ''' SQLæ–‡ ITTSHT æ”¯æ‰•ç”¨ INSERT ä½œæˆ
    ''' </summary>
    Private Function LPstrSQLDNTIns_Shiharai(ByRef drH As DataRow, ByRef drT As DataRow) As String

        Dim strDoc As String
        Dim strCrLf As String

        strCrLf = vbCrLf

        'â•â•â• ï¼©ï¼®ï¼³ï¼¥ï¼²ï¼´æ–‡ START æ”¯æ‰•é›†è¨ˆä¼ç¥¨ãƒ¬ã‚³ãƒ¼ãƒ‰æƒ…å ±
        strDoc = "INSERT INTO ITTSHT("
        ' Every value below must appear in the same order as this column list.
        strDoc = strDoc & strCrLf & "SHT_REC_KBN"   'å‰æ‰•é›†è¨ˆãƒ¬ã‚³ãƒ¼ãƒ‰åŒºåˆ†    char(1) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_DAT_KBN" 'å‰æ‰•é›†è¨ˆãƒ‡ãƒ¼ã‚¿åŒºåˆ†    char(2) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_SYA_CD"  'å‰æ‰•é è¨—é‡‘å…ƒé‡‘èæ©Ÿé–¢ã‚³ãƒ¼ãƒ‰    char(4) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_KIKAN_ST"    '.å‰æ‰•å¯¾è±¡æœŸé–“è‡ª    char(6) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_KIKAN_ED"    'å‰æ‰•å¯¾è±¡æœŸé–“è‡³    char(6) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_TRI_CD"  'å–å¼•å…ˆã‚³ãƒ¼ãƒ‰    char(4) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_REC_REN" 'æ˜ç´°ãƒ¬ã‚³ãƒ¼ãƒ‰é€£ç•ª   varchar(1) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_REC_CNT" 'æ˜ç´°ãƒ¬ã‚³ãƒ¼ãƒˆæ•°     char(6) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_DEN_CNT" 'å‰æ‰•ä¼ç¥¨æ˜ç´°ç·æ¯æ•°   char(7) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_SH_KEI"  'å‰æ‰•ä¼ç¥¨æ˜ç´°ç·é‡‘é¡    varchar(15) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_SHO_KEI" 'æ¶ˆè²»ç¨é¡ç·è¨ˆ  char(12) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_SIME_DT" 'æœˆæ¬¡ç· æ—¥     char(6) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_SH_DT"   'æ”¯æ‰•æ—¥   char(8) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_SH_SGN"  'å‰æ‰•å¾´æ±‚è¨˜å·   varchar(1) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_SHO_SGN" 'æ¶ˆè²»ç¨å¾´æ³¨è¨˜å·    varchar(1) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_FIL_CHR1"    'äºˆå‚™  varchar(5) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_FIL_CHR2"    'äºˆå‚™  varchar(5) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_FIL_CHR3"    'äºˆå‚™  varchar(5) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_FIL_CHR4"    'äºˆå‚™  varchar(5) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_FIL_CHR5"    'äºˆå‚™  varchar(5) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_FIL_NUM1"    'äºˆå‚™æ•°å€¤1   numeric(1,0) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_FIL_NUM2"    'äºˆå‚™æ•°å€¤2   numeric(1,0) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_FIL_NUM3"    'äºˆå‚™æ•°å€¤3   numeric(1,0) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_FIL_NUM4"    'äºˆå‚™æ•°å€¤4   numeric(1,0) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_FIL_NUM5"    'äºˆå‚™æ•°å€¤5   numeric(1,0) NOT NULL,
        strDoc = strDoc & strCrLf & ", SHT_ADD_KBN"
        strDoc = strDoc & strCrLf & ", SHT_ADD_DT"
        strDoc = strDoc & strCrLf & ", SHT_UPD_KBN"
        strDoc = strDoc & strCrLf & ", SHT_UPD_DT"
        strDoc = strDoc & strCrLf & ", SHT_DEL_F"
        strDoc = strDoc & strCrLf & ") VALUES ("
        ' 'T' is the record kind for this table and '12' the data kind, fixed for every row.
        strDoc = strDoc & strCrLf & "'T'"
        strDoc = strDoc & strCrLf & ", '12'"
        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drH.Item("SHH_SYA_CD"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drH.Item("SHH_KIKAN_ST"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drH.Item("SHH_KIKAN_ED"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drH.Item("SHH_TRI_CD"), True)

        ' These counts are written as quoted text, not as numbers.
        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_REC_REN"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_REC_CNT"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_DEN_CNT"), True)

        ' Only the two totals pass blnReplace, so a null total is written as 0.
        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_SH_KEI"), False, True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_SHO_KEI"), False, True)

        ' Both dates are written without quotes and must be numeric text, or LPstrEditSQL throws.
        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_SIME_DT"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_SH_DT"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_SH_SGN"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_SHO_SGN"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_FIL_CHR1"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_FIL_CHR2"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_FIL_CHR3"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_FIL_CHR4"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_FIL_CHR5"), True)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_FIL_NUM1"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_FIL_NUM2"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_FIL_NUM3"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_FIL_NUM4"), False)

        strDoc = strDoc & strCrLf & ", " & LPstrEditSQL(drT.Item("SHT_FIL_NUM5"), False)

        ' Every row gets add and update kind 2, strReceive as both dates, and delete flag 0.
        strDoc = strDoc & strCrLf & ", 2"   'è¿½åŠ åŒºåˆ†  char(1) NOT NULL,
        strDoc = strDoc & strCrLf & ",'" & strReceive & "'" 'è¿½åŠ æ—¥   char(7) NOT NULL,
        strDoc = strDoc & strCrLf & ", 2"   'æ›´æ–°åŒºåˆ†  char(1) NOT NULL,
        strDoc = strDoc & strCrLf & ",'" & strReceive & "'" 'æ›´æ–°æ—¥   char(7) NOT NULL,
        strDoc = strDoc & strCrLf & ", 0"   'å‰Šé™¤ãƒ•ãƒ©ã‚°  char(1) NOT NULL,
        strDoc = strDoc & strCrLf & ") "

        LPstrSQLDNTIns_Shiharai = strDoc

    End Function

    ''' <summary>
    ''' SQLç·¨é›†
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String

        Dim objEdit As Object
        ' A null becomes SQL NULL unless blnReplace is set. With blnReplace it becomes the quoted
        ' txtDefault for text, or for numbers txtDefault as written, or 0 when txtDefault is
        ' empty.
        If IsDBNull(objCol) Then
            If blnReplace = True Then
                If blnString = True Then
                    LPstrEditSQL = "'" & txtDefault & "'"
                Else
                    '2014/04/16 6è¡Œä¸‹è¿½åŠ 
                    If txtDefault = String.Empty Then
                        LPstrEditSQL = "0"
                    Else
                        LPstrEditSQL = txtDefault
                    End If
                End If
            Else
                LPstrEditSQL = "NULL"
            End If
        Else
            objEdit = CStr(objCol)
            If blnString = True Then
                ' Text values pass through ReSNGL before being quoted.
                LPstrEditSQL = "'" & ITZ99Z.p_ITZ09A.ReSNGL(objEdit) & "'"
            Else
                Dim decValue As Decimal
                ' Only the parse result is checked; the original text is written unchanged, so
                ' "1.5E3" goes into the SQL as 1.5E3. NumberStyles.Float rejects "1,000" and "-"
                ' and throws here instead of emitting bad SQL.
                If Not Decimal.TryParse(CStr(objEdit), NumberStyles.Float, CultureInfo.InvariantCulture, decValue) Then
                    Throw New ArgumentException("Value is not a numeric literal: " & CStr(objEdit))
                End If
                LPstrEditSQL = objEdit
            End If
        End If
    End Function

    Private Function LPstrEditSQL(ByRef objCol As Object) As String
        '引数1つの呼び出し: 文字列の値は引用符で囲み、数値・日付はそのまま
        Return LPstrEditSQL(objCol, TypeOf objCol Is String)
    End Function

    ''' <summary>
    ''' UpdateSQLç·¨é›†
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String, ByVal strColName2 As String, ByRef dr As DataRow, ByVal blnString As Boolean, Optional ByVal blnComma As Boolean = True) As String

        'æˆ»ã‚Šå€¤ã‚’å®šç¾©
        Dim strEdit As String

        ' A column is left out of the update when it is null, blank after Trim, or numeric zero.
        ' This builder can therefore never set a column to blank or to zero.
        If IsDBNull(dr.Item(strColName)) = True Then
            LPstrEditUpdSQL = String.Empty
        Else
            If blnString = True Then
                If Trim(dr.Item(strColName)) = String.Empty Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function
                End If
            Else
                ' Val reads only a leading number, so text like "abc" counts as 0 and is skipped.
                ' "12abc" gives 12 and goes on, but LPstrEditSQL then throws because the whole
                ' text is not numeric.
                If Val(dr.Item(strColName)) = 0 Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function
                End If
            End If
            'æ›´æ–°åŒºåˆ† COMMA ã€€ä»˜åŠ ãƒ•ãƒ©ã‚°
            strEdit = "" & vbCrLf
            If blnComma = True Then
                strEdit = strEdit & ","
            End If
            strEdit = strEdit & strColName2 & " = "
            strEdit = strEdit & LPstrEditSQL(dr.Item(strColName), blnString)
            ' blnUpdated is only ever set to True here and never reset, so the caller must clear
            ' it before building a set of assignments.
            blnUpdated = True
            LPstrEditUpdSQL = strEdit
        End If
    End Function

End Class
