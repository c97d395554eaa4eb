' Validates the product code entered in a combo box, either when the box loses focus or when Enter
' is pressed, and builds the INSERT statement that writes one slip row into ITTDNH. Both handlers
' cut the text at its first colon to get the bare code, then run the same checks in a fixed order:
' a classification must be chosen, the code length is checked in chain mode 3, the code must exist
' according to Check_ShoCD (called with the box's display index from LPintGetDisplayIndex), and,
' when intBunruiCheck is 2, the classification must match strBunCD. Only input that passes every
' check reaches the loop that selects the matching list item. LPstrSQLDNHIns reads the edited
' DataRow together with form fields and ITZ99Z settings, so those must be set before it is called,
' and it writes defaults into two blank key columns of the row itself.
Imports ITZP
Imports ITEP

Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form

    'ITZ99Z用クラス

    '// ADD Start 20060802 審査マスタ
    '// ADD End 20060802 審査マスタ

    '// ADD Start 2014/01/27
    '// ADD End 2014/01/27

    '//ADD START 2014/04/01
    '//ADD END 2014/04/01

    '商品コードのフォーカス移動時チェック
    Private Sub cboShoCDLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim cbo As ComboBox                     '対象のコンボボックス
        Dim strCBODAT As String                 'チェック対象のデータ
        Dim strDISPLY_IDX As String             '表示インデックス
        Dim strBunChk As String                 '分類コード（比較用）
        Dim intIDX As Integer

        ' The sender is cast without a type check, so this handler must only be attached to
        ' ComboBox controls; any other sender would throw InvalidCastException.
        cbo = CType(sender, ComboBox)           '対象のコンボボックスを取得

        '表示インデックスを取得（0～）
        Dim intRESULT As Integer = LPintGetDisplayIndex(cbo.Name)
        ' The index is turned into a string because it is passed on unchanged, together with the
        ' code, to Check_ShoCD.
        strDISPLY_IDX = intRESULT.ToString()

        '空白以外が入力されていたら存在チェック実施
        If cbo.Text.Trim <> String.Empty Then

            '入力データの中からコードのみをsubstringで抜き出し
            If (cbo.Text.IndexOf(":") < 0) Then
                strCBODAT = cbo.Text
            Else
                ' Only the part before the first colon is kept, so the text "4901234:りんご" gives
                ' "4901234"; text without a colon, such as a bare typed code, is used whole.
                strCBODAT = cbo.Text.Substring(0, cbo.Text.IndexOf(":"))
            End If

            '分類コードが選択されていない場合、Err
            If (Me.blnBunCD = True) AndAlso (Me.cboBunCD.SelectedIndex = 0) Then
                ' This runs only when blnBunCD is set and the classification box still shows its
                ' first entry (index 0). In that case the product box is deselected with
                ' SelectedIndex -1 rather than given focus again, so the entry is dropped.
                ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=90, _
                 strErrMessage:="分類コードが選択されていません。" & vbCrLf & _
                 "分類コードを選択して下さい。", _
                 strFormText:=Me.Text)
                cbo.SelectedIndex = -1
                Exit Sub
            End If

            ' strCBODAT can be empty even though the text is not blank, for example ":x". An empty
            ' code skips the length rule and goes straight to Check_ShoCD.
            If strCBODAT.Length > 0 Then
                If ITZ99Z.p_intChainMod = 3 Then
                    ' The length rule applies only in chain mode 3, where lengths 7, 8 and 13
                    ' pass: "1234567" is accepted, while "123456" (length 6) stops here.
                    If Not (Integer.Parse(strCBODAT.Length) = 7 Or _
                        Integer.Parse(strCBODAT.Length) = 8 Or _
                        Integer.Parse(strCBODAT.Length) = 13) Then
                        '7桁、8桁、13桁のいずれかでなければエラー。
                        ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=90, _
                         strErrMessage:="商品コードは７桁、８桁、１３桁のいずれかでなければ入力できません。", _
                         strFormText:=Me.Text)
                        ' Focus is put back on the box so the user stays in the field, and the
                        ' typed text is left as it is for correction.
                        cbo.Focus()
                        Exit Sub
                    End If
                End If
            End If

            '入力された商品コードが商品マスタに登録されているか。
            If Me.Check_ShoCD(strCBODAT, strDISPLY_IDX) = False Then
                ' Leaving here also skips the matching loop below, so an unregistered code never
                ' selects a list item.
                ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=90, _
                 strErrMessage:="入力された商品コードは商品マスタに登録されていません。" & vbCrLf & _
                 "商品マスタへの登録を行って下さい。", _
                 strFormText:=Me.Text)
                cbo.Focus()
                Exit Sub
            End If

            ' In mode 2 the trimmed strBunCD is compared with the code part of the classification
            ' box. For example, strBunCD "01" matches the box text "01:野菜" but not "02:果物".
            If (Me.intBunruiCheck = 2) Then

                If (Me.cboBunCD.Text.IndexOf(":") < 0) Then
                    strBunChk = Me.cboBunCD.Text
                Else
                    strBunChk = Me.cboBunCD.Text.Substring(0, Me.cboBunCD.Text.IndexOf(":"))
                End If

                If Me.strBunCD.Trim <> strBunChk.Trim Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=90, _
                     strErrMessage:="指定された分類コードと異なる分類コードの商品コードが入力されました。" & vbCrLf & _
                     "該当分類コードに属する商品コードを指定して下さい。", _
                     strFormText:=Me.Text)
                    cbo.Focus()
                    Exit Sub
                End If
            End If

        End If

        'Cboに登録されたアイテムを参照し、一致する内容があればそのインデックスを設定する
        For intIDX = 0 To cbo.Items.Count - 1

            ' The text does not change during the loop, so with at least one item a blank entry
            ' selects item 0 on the first pass, and with an empty list nothing happens. This check
            ' also comes before strCBODAT is read, because that variable is only assigned for
            ' non-blank text.
            If cbo.Text.Trim = String.Empty Then
                cbo.SelectedIndex = 0
                Exit Sub
            End If

            ' Each item is read as a string, and its code part is cut at the first colon exactly
            ' like the typed text, so "4901234" matches the item "4901234:りんご".
            Dim strCHK As String = cbo.Items(intIDX)

            'データ部からコードのみを抜き出す（比較用）
            If CStr(cbo.Items(intIDX)).IndexOf(":") < 0 Then
                strCHK = cbo.Items(intIDX)
            Else
                strCHK = CStr(cbo.Items(intIDX)).Substring(0, cbo.Items(intIDX).IndexOf(":"))
            End If

            ' The comparison is exact and case-sensitive, and the typed code is not trimmed. If no
            ' item matches, the loop ends with the current selection unchanged.
            If strCBODAT = strCHK Then
                'マッチするアイテムが存在した時の処理
                cbo.SelectedIndex = intIDX
                Exit Sub
            End If
        Next

    End Sub

    ' ADD START 2014/05/14 商品コードのエンターキークリックを追加
    '商品
    Private Sub cboShoCDEnterKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Runs the same checks, in the same order, as cboShoCDLeave, but only for the Return key,
        ' so a code can be confirmed without leaving the box. The two handlers hold duplicate
        ' logic, so a change to one set of checks needs the same change in the other.
        If e.KeyValue = Keys.Return Then
            Dim cbo As ComboBox                     '対象のコンボボックス
            Dim strCBODAT As String                 'チェック対象のデータ
            Dim strDISPLY_IDX As String             '表示インデックス
            Dim intIDX As Integer

            Dim intRESULT As Integer

            cbo = CType(sender, ComboBox)           '対象のコンボボックスを取得

            '表示インデックスを取得（0～）
            intRESULT = LPintGetDisplayIndex(cbo.Name)
            strDISPLY_IDX = intRESULT.ToString()

            '空白以外が入力されていたら存在チェック実施
            If cbo.Text.Trim <> String.Empty Then

                '入力データの中からコードのみをsubstringで抜き出し
                If (cbo.Text.IndexOf(":") < 0) Then
                    strCBODAT = cbo.Text
                Else
                    ' Gives the same result as in the Leave handler: "4901234:りんご" becomes
                    ' "4901234", and ":x" becomes an empty code that skips the length rule.
                    strCBODAT = cbo.Text.Substring(0, cbo.Text.IndexOf(":"))
                End If

                'RevNO CL-0024 Chg Start
                '分類コードが選択されていない場合、Err
                If (Me.blnBunCD = True) AndAlso (Me.cboBunCD.SelectedIndex = 0) Then
                    ' As in the Leave handler, a missing classification deselects the product box
                    ' instead of focusing it again.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=90, _
                     strErrMessage:="分類コードが選択されていません。" & vbCrLf & _
                     "分類コードを選択して下さい。", _
                     strFormText:=Me.Text)
                    cbo.SelectedIndex = -1
                    Exit Sub
                End If
                'RevNO CL-0024 Chg End

                'ADD Start 2010/04/24
                If strCBODAT.Length > 0 Then
                    If ITZ99Z.p_intChainMod = 3 Then
                        ' In chain mode 3 only lengths 7, 8 and 13 are accepted; in every other
                        ' mode any non-empty length goes on to the master check.
                        If Not (Integer.Parse(strCBODAT.Length) = 7 Or _
                            Integer.Parse(strCBODAT.Length) = 8 Or _
                            Integer.Parse(strCBODAT.Length) = 13) Then
                            '7桁、8桁、13桁のいずれかでなければエラー。
                            ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=90, _
                             strErrMessage:="商品コードは７桁、８桁、１３桁のいずれかでなければ入力できません。", _
                             strFormText:=Me.Text)
                            cbo.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                'ADD End 2010/04/24

                '入力された商品コードが商品マスタに登録されているか。
                If Me.Check_ShoCD(strCBODAT, strDISPLY_IDX) = False Then
                    ' Stopping here keeps the typed text and skips the selection loop, so nothing
                    ' in the list is selected for an unregistered code.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=90, _
                     strErrMessage:="入力された商品コードは商品マスタに登録されていません。" & vbCrLf & _
                     "商品マスタへの登録を行って下さい。", _
                     strFormText:=Me.Text)
                    cbo.Focus()
                    Exit Sub
                End If

                '*** ADD START 2014/04/01
                If (Me.intBunruiCheck = 2) Then

                    ' Despite its name, ShoCD holds the code part of the classification box, not a
                    ' product code; it plays the role that strBunChk plays in cboShoCDLeave.
                    Dim ShoCD As String

                    If (Me.cboBunCD.Text.IndexOf(":") < 0) Then
                        ShoCD = Me.cboBunCD.Text
                    Else
                        ShoCD = Me.cboBunCD.Text.Substring(0, Me.cboBunCD.Text.IndexOf(":"))
                    End If

                    If Me.strBunCD.Trim <> ShoCD.Trim Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(MSG_CODE:=90, _
                         strErrMessage:="指定された分類コードと異なる分類コードの商品コードが入力されました。" & vbCrLf & _
                         "該当分類コードに属する商品コードを指定して下さい。", _
                         strFormText:=Me.Text)
                        cbo.Focus()
                        Exit Sub
                    End If
                End If
                '*** ADD END 2014/04/01

            End If

            'Cboに登録されたアイテムを参照し、一致する内容があればそのインデックスを設定する
            For intIDX = 0 To cbo.Items.Count - 1

                ' A blank entry selects item 0 and ends the handler before strCBODAT, which is
                ' unassigned for blank text, is ever compared.
                If cbo.Text.Trim = String.Empty Then
                    'RevNo1.62　つなぎ仕入れの場合も空白は許可（ただしクリアされてしまうのでオリジナル通知書データはクリアされる）
                    cbo.SelectedIndex = 0
                    Exit Sub
                End If

                Dim strCHK As String = cbo.Items(intIDX)

                'データ部からコードのみを抜き出す（比較用）
                If CStr(cbo.Items(intIDX)).IndexOf(":") < 0 Then
                    strCHK = cbo.Items(intIDX)
                Else
                    ' The list item's code is cut at its first colon, the same way as the typed
                    ' code, so both sides of the comparison below are bare codes.
                    strCHK = CStr(cbo.Items(intIDX)).Substring(0, cbo.Items(intIDX).IndexOf(":"))
                End If

                ' Only an exact match changes the selection; after a full pass with no match the
                ' selection stays as it was.
                If strCBODAT = strCHK Then
                    'マッチするアイテムが存在した時の処理
                    cbo.SelectedIndex = intIDX
                    Exit Sub
                End If
            Next

        End If
    End Sub
    ' ADD END   2014/05/14

    '*** ADD START 2014/04/05
    '仮伝票通知データ作成SQL
    Private Function LPstrSQLDNHIns(ByRef drUpdated As DataRow) As String

        '** INSERT用SQL文の編集開始
        LPstrSQLDNHIns = "INSERT INTO ITTDNH("
        ' The column list and the VALUES list must stay in the same order, one for one: the n-th
        ' column here takes the n-th value appended below, starting with DNH_SYA_CD and ending
        ' with DNH_DEL_F.
        LPstrSQLDNHIns &= vbCrLf & " DNH_SYA_CD"            '車 コード
        LPstrSQLDNHIns &= vbCrLf & ",DNH_BST_CD"            '伝票商店コード
        LPstrSQLDNHIns &= vbCrLf & ",DNH_GRP_CD"            '商品グループコード
        LPstrSQLDNHIns &= vbCrLf & ",DNH_MSE_CD"            '商品コード
        LPstrSQLDNHIns &= vbCrLf & ",DNH_TRI_CD"            '取引先コード
        LPstrSQLDNHIns &= vbCrLf & ",DNH_NOU_DT"            '納品日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_DEN_NO"            '伝票番号
        LPstrSQLDNHIns &= vbCrLf & ",DNH_DEN_EDA"           '伝票行
        LPstrSQLDNHIns &= vbCrLf & ",DNH_CMH_NO"            '発注キー
        LPstrSQLDNHIns &= vbCrLf & ",DNH_DAT_KBN"           'データ区分
        LPstrSQLDNHIns &= vbCrLf & ",DNH_SYA_NM"            '車名
        LPstrSQLDNHIns &= vbCrLf & ",DNH_BST_NM"            '仕入先名
        LPstrSQLDNHIns &= vbCrLf & ",DNH_GRP_NM"            '商品グループ名
        LPstrSQLDNHIns &= vbCrLf & ",DNH_MSE_NM"            '商品名
        LPstrSQLDNHIns &= vbCrLf & ",DNH_BUN_CD"            '分類コード
        LPstrSQLDNHIns &= vbCrLf & ",DNH_DEN_KBN"           '手動登録
        LPstrSQLDNHIns &= vbCrLf & ",DNH_TRI_NM1"           '取引先名（１ｓｔ ）
        LPstrSQLDNHIns &= vbCrLf & ",DNH_TRI_NM2"           '取引先名（２ｎｄ）
        LPstrSQLDNHIns &= vbCrLf & ",DNH_TRI_NM3"           '取引先名（３ｒｄ）
        LPstrSQLDNHIns &= vbCrLf & ",DNH_HAT_DT"            '発注日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_BIN"               'ビンロケーション
        LPstrSQLDNHIns &= vbCrLf & ",DNH_URI_KBN"           '売上区分
        LPstrSQLDNHIns &= vbCrLf & ",DNH_BIKO"              '備考
        LPstrSQLDNHIns &= vbCrLf & ",DNH_FIL_CHR1"          '業種存チャーフィールド１
        LPstrSQLDNHIns &= vbCrLf & ",DNH_FIL_CHR2"          '業種存チャーフィールド２
        LPstrSQLDNHIns &= vbCrLf & ",DNH_FIL_CHR3"          '業種存チャーフィールド３
        LPstrSQLDNHIns &= vbCrLf & ",DNH_FIL_CHR4"          '業種存チャーフィールド４
        LPstrSQLDNHIns &= vbCrLf & ",DNH_FIL_CHR5"          '業種存チャーフィールド５
        LPstrSQLDNHIns &= vbCrLf & ",DNH_FIL_NUM1"          '業種存ナンバーフィールド１
        LPstrSQLDNHIns &= vbCrLf & ",DNH_FIL_NUM2"          '業種存ナンバーフィールド２
        LPstrSQLDNHIns &= vbCrLf & ",DNH_FIL_NUM3"          '業種存ナンバーフィールド３
        LPstrSQLDNHIns &= vbCrLf & ",DNH_FIL_NUM4"          '業種存ナンバーフィールド４
        LPstrSQLDNHIns &= vbCrLf & ",DNH_FIL_NUM5"          '業種存ナンバーフィールド５
        LPstrSQLDNHIns &= vbCrLf & ",DNH_TNH_DT"            '訂正納品日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_RCV_DT"            '受領日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_TEL_DT"            '手書き伝票取込済日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_JTS_DT"            '自動振替済み日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_PCK_DT"            'ピッキング済日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_DHK_DT"            '検収済日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_SHK_DT"            '出荷日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_SHH_DT"            '出荷実績作成済日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_SHS_DT"            '出荷処理済み日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_SES_DT"            '請求明細作成済日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_SEL_DT"            '請求指示書発行済日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_SED_DT"            '請求データ作成済日
        LPstrSQLDNHIns &= vbCrLf & ",DNH_SEI_ID"            '請求処理済みID
        LPstrSQLDNHIns &= vbCrLf & ",DNH_ADD_KBN"           '作成区分
        LPstrSQLDNHIns &= vbCrLf & ",DNH_ADD_DT"            '作成日付
        LPstrSQLDNHIns &= vbCrLf & ",DNH_UPD_KBN"           '更新区分
        LPstrSQLDNHIns &= vbCrLf & ",DNH_UPD_DT"            '更新日付
        LPstrSQLDNHIns &= vbCrLf & ",DNH_DEL_F"             '削除フラグ
        LPstrSQLDNHIns &= vbCrLf & ") VALUES ("
        '//ADD START 2014/04/04
        If Trim(drUpdated("DNH_BST_CD") & String.Empty) = String.Empty Then
            ' The blank checks use Trim(value & String.Empty), so a DBNull field counts as blank.
            ' Because the default is written into drUpdated itself, the caller's row keeps it
            ' after the call.
            drUpdated("DNH_BST_CD") = ITZ99Z.p_strChainCD
        End If
        If Trim(drUpdated("DNH_GRP_CD") & String.Empty) = String.Empty Then
            ' A blank group code falls back to the product code. For example, a row with
            ' DNH_MSE_CD "4901234" and an empty DNH_GRP_CD inserts "4901234" in both columns.
            drUpdated("DNH_GRP_CD") = drUpdated("DNH_MSE_CD")
        End If
        '//ADD END 2014/04/04
        LPstrSQLDNHIns &= vbCrLf & " '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"             '車 コード
        ' Row values go through LPstrEditSQL. Text columns pass the flags (True, False), date
        ' columns (False, False) and number columns (False, True).
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_BST_CD"), True, False, "") '伝票商店コード
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_GRP_CD"), True, False, "") '商品グループコード
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_MSE_CD"), True, False, "") '商品コード
        ' The trading partner code is taken from ITZ99Z.p_strVenderCD rather than from drUpdated,
        ' with single quotes doubled.
        LPstrSQLDNHIns &= vbCrLf & ",'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"            '取引先コード
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_NOU_DT"), False, False, "")'納品日
        ' The slip number comes from the text of cboDen, not from the row. The slip line and the
        ' order key that follow are always 0 for rows built here.
        LPstrSQLDNHIns &= vbCrLf & ",'" & Replace(Me.cboDen.Text, "'", "''") & "'"  '伝票番号
        LPstrSQLDNHIns &= vbCrLf & ", 0"                                        '伝票行
        LPstrSQLDNHIns &= vbCrLf & ", 0"                                        '発注キー
        '// UPD START 20090409 INSERTのデータ区分をデフォルトから選択値に変更（新規作成時も同様）
        If ITZ99Z.p_intChainMod = 1 Then      '受注処理モード
            ' Only in mode 1 is the data class taken from the row. Every other mode uses
            ' strDNH_DAT_KBN, so that field must already be set before this is called in those
            ' modes.
            LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_DAT_KBN"), True, False, "")'データ区分 
        Else
            LPstrSQLDNHIns &= vbCrLf & ",'" & Replace(Me.strDNH_DAT_KBN, "'", "''") & "'"           'データ区分
        End If
        '// UPD END 20090409 INSERTのデータ区分をデフォルトから選択値に変更（新規作成時も同様）

        '// UPD START 2014/01/28 RSV2(ADD) V42伝票入力項目追加
        If ITZ99Z.p_intChainMod = 1 Or ITZ99Z.p_intChainMod = 8 Then
            ' This value fills DNH_SYA_NM, the column after DNH_DAT_KBN: modes 1 and 8 use
            ' strBST_KANA, and all other modes use the chain name p_strChainNM.
            LPstrSQLDNHIns &= vbCrLf & ",'" & Replace(Me.strBST_KANA, "'", "''") & "'"
        Else
            LPstrSQLDNHIns &= vbCrLf & ",'" & Replace(ITZ99Z.p_strChainNM, "'", "''") & "'"
        End If

        '// UPD START 20090219
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_BST_NM"), True, False, "") '仕入先名
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_GRP_NM"), True, False, "") '商品グループ名
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_MSE_NM"), True, False, "") '商品名
        '// UPD END 20090219
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_BUN_CD"), True, False, "") '分類コード
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_DEN_KBN"), True, False, "")'手動登録
        '// UPD END 2014/01/28 RSV2(ADD) V42伝票入力項目追加
        If ITZ99Z.p_intChainMod = 1 Or _
           ITZ99Z.p_intChainMod = 3 Or _
           ITZ99Z.p_intChainMod = 8 Then
            ' Modes 1, 3 and 8 put strDNH_TRI_KANA in DNH_TRI_NM1 and empty strings in DNH_TRI_NM2
            ' and DNH_TRI_NM3; all other modes copy the three name fields.
            LPstrSQLDNHIns &= vbCrLf & ",'" & Replace(Me.strDNH_TRI_KANA, "'", "''") & "'"  '仲卸のカナ取引先をセット
            LPstrSQLDNHIns &= vbCrLf & ",''"                                    '仲卸２はセット無し
            LPstrSQLDNHIns &= vbCrLf & ",''"                                    '仲卸３はセット無し
        Else
            '(業種存)
            LPstrSQLDNHIns &= vbCrLf & ",'" & Replace(Me.strDNH_TRI_NM1, "'", "''") & "'"   '取引先名１
            LPstrSQLDNHIns &= vbCrLf & ",'" & Replace(Me.strDNH_TRI_NM2, "'", "''") & "'"   '取引先名２
            LPstrSQLDNHIns &= vbCrLf & ",'" & Replace(Me.strDNH_TRI_NM3, "'", "''") & "'"   '取引先名３
        End If
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_HAT_DT"), False, False, "")'発注日
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_BIN"), True, False, "")    'ビンロケーション
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_URI_KBN"), True, False, "")'売上区分
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_BIKO"), True, False, "")   '備考
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_FIL_CHR1"), True, False, "")'業種存チャーフィールド１
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_FIL_CHR2"), True, False, "")'業種存チャーフィールド２
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_FIL_CHR3"), True, False, "")'業種存チャーフィールド３
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_FIL_CHR4"), True, False, "")'業種存チャーフィールド４
        ' In mode 3, DNH_FIL_CHR5 gets the unquoted literal 1 instead of the row value.
        If ITZ99Z.p_intChainMod = 3 Then
            'チャーフィールド５に1をセット
            LPstrSQLDNHIns &= vbCrLf & ", 1"
        Else
            LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_FIL_CHR5"), True, False, "")'業種存チャーフィールド５
        End If
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_FIL_NUM1"), False, True, "")'業種存ナンバーフィールド１
        ' Mode 1 forces DNH_FIL_NUM2 to 2. In mode 3, by contrast, DNH_FIL_NUM2 comes from the row
        ' while DNH_FIL_CHR5 is set to 1.
        If ITZ99Z.p_intChainMod = 1 Then
            'ナンバーフィールド２に2をセット
            LPstrSQLDNHIns &= vbCrLf & ", 2"
        Else
            LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_FIL_NUM2"), False, True, "")'業種存ナンバーフィールド２
        End If
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_FIL_NUM3"), False, True, "")'業種存ナンバーフィールド３
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_FIL_NUM4"), False, True, "")'業種存ナンバーフィールド４
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_FIL_NUM5"), False, True, "")'業種存ナンバーフィールド５
        LPstrSQLDNHIns &= vbCrLf & ", " & LPstrEditSQL _
                                         (drUpdated("DNH_TNH_DT"), False, False, "")'訂正納品日
        ' Apart from DNH_TNH_DT taken from the row, the processing dates from DNH_RCV_DT through
        ' DNH_SEI_ID start as NULL. The one exception is DNH_TEL_DT, which is stamped with strNow.
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                '受領日
        ' strNow is placed between quotes without doubling any quotes, so it must already hold
        ' text that the database accepts for this column.
        LPstrSQLDNHIns &= vbCrLf & ",'" & Me.strNow & "'"                       '手書き伝票取込済日
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                '自動振替済み日
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                'ピッキング済日
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                '検収済日
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                '出荷日
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                '出荷実績作成済日
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                '出荷処理済み日
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                '請求明細作成済日
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                '請求指示書発行済日
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                '請求データ作成済日
        LPstrSQLDNHIns &= vbCrLf & ", " & "NULL"                                '請求処理済みID
        ' The creation and update kinds are both 1, and both stamps use strNow, so a new row shows
        ' the same time for creation and update. The delete flag starts at 0.
        LPstrSQLDNHIns &= vbCrLf & ", 1"                                        '作成区分
        LPstrSQLDNHIns &= vbCrLf & ",'" & Me.strNow & "'"                       '作成日付
        LPstrSQLDNHIns &= vbCrLf & ", 1"                                        '更新区分
        LPstrSQLDNHIns &= vbCrLf & ",'" & Me.strNow & "'"                       '更新日付
        LPstrSQLDNHIns &= vbCrLf & ", 0"                                        '削除フラグ
        ' Only the statement text is built and returned; executing it is left to the caller.
        LPstrSQLDNHIns &= vbCrLf & ") "
        '** INSERT用SQL文の編集終了

        Return LPstrSQLDNHIns

    End Function
    '*** ADD END 2014/04/05

End Class
