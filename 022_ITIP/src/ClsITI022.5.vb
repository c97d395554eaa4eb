Option Explicit On 
Partial Public Class ClsITI022
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    '定数宣言

    '変数宣言
#End Region

#Region " Windows フォーム デザイナのサポートに必要なコード "

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使用して変更しないでください。

#End Region


#Region " Function "

    '-----------------------------------------------------------------------
    '機    能：データバインドされていないプロパティの値を設定する。
    '         （データバインドされているプロパティは変換後の値が必要なのでデータバインドでない
    '          プロパティ値は変換後の値を表示する。データバインドされているプロパティは
    '          ClsSpreadの初期表示で変換を行っている）
    '         ・ComboBox項目の設定
    '           RadioButton項目の設定
    '引    数：strName：設定するコントロールの名称
    '         ：strOptionName：変換設定ファイルの設定内容
    '         ：cntCurrentControl：設定するコントロール
    '戻 り 値：なし
    '機能説明：
    '備    考：
    '-----------------------------------------------------------------------
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String

        '変数宣言
        Dim dtConf As DataTable
        Dim drConf() As DataRow

        dtConf = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF)

        '変換設定ファイルの内容をRowに取得
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, dtConf, drConf)
        If drConf.GetLength(0) = 0 Then
            Return Nothing
        End If

        Return CStr(drConf(0)("VALUE"))

    End Function

    '-----------------------------------------------------------------------
    '機    能：スプレッドの行番号を求める。
    '引    数：strName：コントロールの名称
    '戻 り 値：Integer：コントロールに対する行番号
    '機能説明：
    '備    考：
    '-----------------------------------------------------------------------
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer

        '変数宣言
        Dim intLoop As Integer
        Dim strValue As String

        For intLoop = 0 To strName.Length - 1
            If IsNumeric(strName.Chars(intLoop)) Then
                strValue = strValue & strName.Chars(intLoop)
            End If
        Next

        Return CInt(Val(strValue))

    End Function

    '-----------------------------------------------------------------------
    '機    能：スプレッドの行インデックスを求める。
    '引    数：strName：コントロールの名称
    '戻 り 値：Integer：コントロールに対する行インデックス（行番号+スクロールバー値-1）
    '機能説明：
    '備    考：
    '-----------------------------------------------------------------------
    Private Function LPintGetDataIndex(ByVal strName As String) As Integer

        Return LPintGetDisplayIndex(strName) - 1 + (intStartRow - 1)

    End Function

    '-----------------------------------------------------------------------
    '機    能：データバインドに設定されているテーブルの値を取得する。
    '引    数：strName：コントロールの名称
    '         ：drCurrent：現在の行
    '戻 り 値：string：データセットの値
    '機能説明：
    '備    考：
    '-----------------------------------------------------------------------
    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As DataRow) As String

        '変数定義
        Dim dtConf As DataTable
        Dim drConf() As DataRow
        Dim strBindTrn As String
        Dim dcColumn As DataColumn

        dtConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)

        '変換設定ファイルの内容をRowに取得
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtConf, drConf)
        If drConf.GetLength(0) = 0 Then
            Return String.Empty     'データグリッドビュー以外はBINDTRNの設定がないので正常
        End If

        strBindTrn = CStr(drConf(0)("VALUE"))

        '該当カラムを探す
        For Each dcColumn In drCurrent.Table.Columns
            If dcColumn.ColumnName = strBindTrn Then

                ' 該当データがNULLの場合はString.Empty
                If IsDBNull(drCurrent.Item(strBindTrn)) Then
                    Return String.Empty
                Else
                    ' 検体区分の場合は名称とする
                    If strBindTrn = "DSM_SHI_KBN" Then
                        Return LPstrGetName("ITTDSM", "SAMPLEKBN", CStr(drCurrent.Item(strBindTrn)), False)
                    Else
                        Return CStr(drCurrent.Item(strBindTrn))
                    End If
                End If

            End If
        Next

        Return String.Empty

    End Function

    '-----------------------------------------------------------------------
    '機    能：名称配列から名称取得
    '引    数：strKubun     配列区分値
    '         ：strKey1      キー１
    '         ：strKey2　    キー２
    '         ：bolKubun　 キー区分
    '戻 り 値：string　　  名称配列より引き出された名称
    '機能説明：
    '備    考：    
    '-----------------------------------------------------------------------
    Private Function LPstrGetName(ByVal strKubun As String, ByVal strKey1 As String, ByVal strKey2 As String, Optional ByVal bolKubun As Boolean = True) As String

        '変数宣言
        Dim strName As String
        Dim drConf() As DataRow

        '----入力チェック
        If strKey2 = String.Empty Then
            Return String.Empty
        End If

        '----取得データ検索
        '名称配列取得関数実行
        If Not ITZ99Z.p_ITZ09E.GetConfInfo(ITZ99Z.p_ITZ09A.ReSNGL(strKubun), _
                                           ITZ99Z.p_ITZ09A.ReSNGL(strKey1), _
                                           ITZ99Z.p_ITZ09A.ReSNGL(strKey2), _
                                           ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), _
                                           drConf) Then
            Return String.Empty
        End If

        If drConf.GetLength(0) = 0 Then
            Return String.Empty
        ElseIf IsDBNull(drConf(0)("VALUE")) Then
            Return String.Empty
        End If

        '名称を編集
        If bolKubun = True Then
            Return strKey2 + ":" + CStr(drConf(0)("VALUE"))
        Else
            Return CStr(drConf(0)("VALUE"))
        End If

    End Function

    '------------------------------------------------------------------------------------------------------------------------------
    '機能：ToolBarクリック
    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar_Exit.ButtonClick

        Dim clickedButtonName As String = CType(sender, Control).Name '押されたボタン　Name    

        Select Case clickedButtonName

            Case "ctlToolBar_Exit"
                '閉じる
                Me.Close()
        End Select

    End Sub

    '-----------------------------------------------------------------------
    '機    能：スプレッドのVScrollBarChanged処理
    '引    数：sender：発生元
    '         ：e：発生イベント
    '戻 り 値：なし
    '機能説明：
    '備    考：
    '-----------------------------------------------------------------------
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged

        If c_STRSCROLLFLG = 0 Then

            If ctlVScrollBar.Value = 0 Then
                intStartRow = 1
            Else
                intStartRow = ctlVScrollBar.Value
            End If

            LPsubSetEvent(False)
            LPsubDisplay(1)
            LPsubSetEvent(True)

        End If

    End Sub

    '-----------------------------------------------------------------------
    '機    能：更新SQL文編集関数
    '引    数：objCol        対象データ
    '         ：blnString     文字列の場合はTrue 数値の場合はFalse
    '         ：blnReplace    NULL値時の処理
    '                            （True:置換対象文で置換 False:"NULL"文字を返す　初期値）
    '         ：txtDefault    NULL値の時の置対象文　初期値：space
    '戻 り 値：String　　   編集されたSQL文
    '機能説明：データテーブル参照のSQL文を編集する
    '         （出力：項目文(txtDefault値設定時は値比較SQL文)） 
    '         ・文字列の場合は　項目名 = ’項目値’ で編集
    '           数値の場合は　　項目名 = 項目値 で編集
    '　　　　　　[値比較] < 項目名 = 項目値　の場合　True
    '備    考：
    '-----------------------------------------------------------------------
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String

        '変数宣言
        Dim strWork As String

        '--NULLの場合
        If IsDBNull(objCol) = True Then

            'NULL値が置換対象の場合
            If blnReplace = True Then

                '置換対象が文字列の場合項目名 = ’対象文'
                If blnString = True Then
                    Return "'" & txtDefault.Replace("'", "''") & "'"
                Else

                    '置換対象が数値のスペースの場合　項目名 = 0
                    If txtDefault = "" Then
                        Return "0"
                    Else
                        Return txtDefault
                    End If
                End If
            Else

                Return "NULL"
            End If
        End If

        strWork = CStr(objCol)

        '--文字列の場合
        If blnString = True Then
            '項目名 = '値'
            Return "'" & strWork.Replace("'", "''") & "'"
        End If

        '--それ以外
        '項目名 = 値
        Return strWork

    End Function

    '-----------------------------------------------------------------------
    '機    能：更新SQL文編集関数
    '引    数：blnUpdated　 更新データ存在区分
    '         ：strColName　 更新データ項目名
    '         ：drOrigin　   取得時データ
    '         ：drUpdated    画面入力データ
    '         ：blnReplace　 NULL値時の処理
    '                        （True:置換対象文で置換 False:"NULL"文字を返す　初期値）
    '         ：blnComma     カンマ出力区分（True:カンマ出力 False:カンマなし　初期値）
    '戻 り 値：String　　   編集されたSQL文
    '機能説明：更新項目のSQL文を編集する
    '　　　　　（出力：",項目名 = 項目値")
    '　　　    [値比較] 取得時データ <> 画面入力データ　の場合（設定されている場合）  
    '         [NULL値処理] 取得時データ AND 画面入力データ AND 取得時データ <> 画面入力データ　の場合
    '　　　　　　　　NULL項目として処理(txtDefault値で置換)
    '　　　　　　　　"項目名 IS NULL"を返す
    '　　　　　　　　txtDefault設定なしの場合は項目名='0'を返す
    'srpSample：変更前スプレッド srpChanged：変更後スプレッド blnString 項目区分
    '備    考：
    '-----------------------------------------------------------------------
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String, ByRef drOrigin As DataRow, ByRef drUpdated As DataRow, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal blnComma As Boolean = True) As String

        '変数宣言
        Dim strWork As String

        '取得時データ及び画面入力データNULLの場合
        If IsDBNull(drOrigin.Item(strColName)) And _
            IsDBNull(drUpdated.Item(strColName)) Then
            Return String.Empty

            '取得時データと画面入力データが異なる時
        ElseIf Not IsDBNull(drOrigin.Item(strColName)) And _
            Not IsDBNull(drUpdated.Item(strColName)) Then
            If drOrigin.Item(strColName) = drUpdated.Item(strColName) Then
                Return String.Empty
            End If
        End If


        '更新文の作成
        strWork = vbNewLine

        'カンマ出力が必要の場合
        If blnComma = True Then
            strWork = strWork & ","
        End If

        'SQL文の編集
        strWork = strWork & strColName & " = " & LPstrEditSQL(drUpdated.Item(strColName), blnString, blnReplace)

        '取得時データと画面入力データが異なる時
        blnUpdated = True
        Return strWork

    End Function

#End Region

End Class
