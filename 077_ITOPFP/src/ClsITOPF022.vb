' A dialog that lets the user add one manually entered billing row, with tax worked out from the
' date, into a DataRow the caller supplies. The three-argument constructor is the only one that
' sets ITO99Z and dsTaxInfo, which OnLoad, makeCboBox and getTaxRate all read. The caller must
' also pass the target row through setMyDataRow and the slip numbers already used through
' setMyDenList before showing the form. OnLoad applies control settings from the config table,
' shows the header fields from the row and fills the combo boxes. Changing the amount or the date
' recomputes the tax through getTaxRate, and the add button runs LP_StartCheck, then DispDataSet,
' then closes. The caller reads the same row object back through getMyDataRow and sees the values
' written into it.
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ99B
Imports ITZP.ClsITZ99Z


Public Class ClsITOPF022

#Region "コンストラクタ"
    ''' <summary>
    ''' Builds its own ITZ99Z but leaves ITO99Z and dsTaxInfo unset, so OnLoad and the tax
    ''' recalculation have nothing to read when the form is made this way.
    ''' </summary>
    Public Sub New()
        InitializeComponent()       'この方法は初期化
        ' InitializeComponentの呼び出し。InitializeComponent()中にControlの初期処理がある。
        ITZ99Z = New ITZP.ClsITZ99Z(False)
    End Sub


    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()
        InitializeComponent()

        ITZ99Z = paraITZ99Z
    End Sub

    ''' <summary>
    ''' The tax DataSet passed here is the one getTaxRate searches; its first table is expected to
    ''' hold changeDate and taxRate columns.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z, paraDs As DataSet)
        MyBase.New()
        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
        dsTaxInfo = paraDs
    End Sub

#End Region

#Region "定数定義"

    Private Const c_SYSID As String = "ITOPF"
    Private Const c_SUBSYSID As String = "ITOPF02"
    ''' <summary>
    ''' Names both the config file GetConfFile looks for and the p_dsModConf table that supplies the
    ''' control settings and the CBOMAKE combo rows.
    ''' </summary>
    Private Const c_CLSID As String = "ITOPF021"

#End Region

#Region "プロパティ"

    '共通クラス Moudle
    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z
    Private Zeiritu As Double = 0.05

    '行情報
    Public MyNewDataRow As DataRow
    ''' <summary>
    ''' Holds slip numbers in the same seven-digit zero-padded form that LP_StartCheck builds, so a
    ''' plain string comparison finds duplicates.
    ''' </summary>
    Public MyDenList As String()

    ' 消費税率取得用データセット
    Private dsTaxInfo As DataSet

#End Region

#Region "Form_Load [LOADイベント]"
    ''' <summary>
    ''' If GetConfFile returns False, the method exits before the header display, the combo fill and
    ''' the history log, leaving the form blank.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        MyBase.OnLoad(e)

        '--> 設定ファイルがある？
        With ITO99Z.p_ITZ09E
            If Not .GetConfFile(c_SYSID, c_CLSID, c_CLSID) Then
                Exit Sub
            End If

            '--> コントロールのプロパティ設定
            .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, GrpHead, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, GrpData, .p_dsModConf.Tables(c_CLSID))

            .SetCtlProp(Me.Name, lblMseCD, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblMseNM, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblSime, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblKikan, .p_dsModConf.Tables(c_CLSID))


            .SetCtlProp(Me.Name, lblDenNo, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblKenDT, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblKin, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblTax, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblDenKbn, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblSeiKbn, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblBaiKbn, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblBunCd, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, lblKouCd, .p_dsModConf.Tables(c_CLSID))

            .SetCtlProp(Me.Name, txtDenNo, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, txtKin, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, txtTax, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, cboDenKbn, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, cboSeiKbn, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, cboBaiKbn, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, txtBunCd, .p_dsModConf.Tables(c_CLSID))
            .SetCtlProp(Me.Name, txtKouCd, .p_dsModConf.Tables(c_CLSID))

        End With

        ' ヘッダーデータの表示
        Me.lblDtMseCd.Text = Me.MyNewDataRow("SKH_MSE_CD")
        ' The header values come from MyNewDataRow, so setMyDataRow must already have been called
        ' when the form loads.
        Me.lblDtMseNM.Text = Me.MyNewDataRow("SKH_MSE_NM")
        ' With a numeric value, the pattern inserts slashes between digit groups, so 12345678
        ' becomes 1234/56/78.
        Me.lblDtSime.Text = Format(Me.MyNewDataRow("SKH_SIME_DT"), "####/##/##")
        Me.lblDtKikan.Text = Format(Me.MyNewDataRow("SKH_KIKAN_ST"), "####/##/##") & " ～ " & Format(Me.MyNewDataRow("SKH_KIKAN_ED"), "####/##/##")

        'コンボボックスの作成
        Me.makeCboBox()
        Me.Refresh()
        '初期処理終了

        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
        ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), _
        ITZ99Z.p_ITZ09C.GetFormName(Me) + "開始")

    End Sub
#End Region

#Region "ctlToolBar_ButtonClick [ボタンクリック]"
    ''' <summary>
    ''' ボタンイベント
    ''' </summary>
    ''' <param name="sender">イベントのソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    ''' <history>
    ''''</history>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick
        'ボタンの区分
        Select Case Me.ctlToolBar.Buttons.IndexOf(e.Button)

            ' Only the button's position in the toolbar matters, and any index other than 0 or 2
            ' does nothing. Choosing No keeps the form open, and the row is never touched on this
            ' path because DispDataSet is not called.
            Case 0  ' 戻る
                If MsgBox("入力されたデータは破棄されますが、よろしいですか？", MsgBoxStyle.YesNo, "EDI以外請求データ追加") = MsgBoxResult.No Then
                    Exit Sub
                End If
                '画面終了
                Me.Close()

            ' LP_StartCheck returns 0 on success or 999 on error, so the row is written only after
            ' every check passes.
            Case 2  ' 追加

                'チェックを行う
                If Me.LP_StartCheck <= 0 Then
                    'データの更新
                    Me.DispDataSet()

                    '請求データエリアに表示
                    MsgBox("請求データに追加しました", MsgBoxStyle.Information, "EDI以外請求データ追加")

                    '画面終了
                    Me.Close()
                End If

        End Select

    End Sub
#End Region

#Region "DispDataSet [メインデータ確定処理]"
    ''' <summary>
    ''' Copies the form values into the shared row. Each combo item is "code:name" text, and only
    ''' the part before the colon is stored. The function always returns True.
    ''' </summary>
    Private Function DispDataSet() As Boolean

        '------------------------------
        ' 明細の変更
        '------------------------------
        '　仕入伝票番号：00年00月00日
        ' 仮
        Me.MyNewDataRow("SKH_DEN_NO") = Format(CInt(Me.txtDenNo.Text), "0000000")

        '　請求金額:xxx,xxx,xxx,xxx　 -999,999,999,999
        ' 返品・値引の場合は金額をマイナスにする
        If Me.cboDenKbn.Text = "21:返品" Or Me.cboDenKbn.Text = "11:値引" Or Me.cboDenKbn.Text = "23:返品" Or Me.cboDenKbn.Text = "24:値引" Then
            ' The full combo text must match one of these four literals exactly for the sign to
            ' flip. For example, 1000 entered with "11:値引" is stored as -1000.
            Me.MyNewDataRow("SKH_SK_GAK") = Convert.ToDouble(Me.txtKin.ValueText) * -1
        Else
            ' Any other slip type stores the entered text unchanged and leaves the conversion to
            ' the column type.
            Me.MyNewDataRow("SKH_SK_GAK") = Me.txtKin.ValueText
        End If


        '　伝票区分:00   00:区分不明
        Me.MyNewDataRow("SKH_DEN_KBN") = Me.cboDenKbn.Text.Split(":")(0)
        '  特売区分
        Me.MyNewDataRow("SKH_URI_KBN") = Me.cboBaiKbn.Text.Split(":")(0)
        '   請求区分
        Me.MyNewDataRow("SKH_SK_KBN") = Me.cboSeiKbn.Text.Split(":")(0)

        ' 発注日
        Me.MyNewDataRow("SKH_HAT_DT") = "0"
        '　検収日：00年00月00日
        Me.MyNewDataRow("SKH_KEN_DT") = Me.DTPKenDT.Text.Replace("/", "")

        ' An empty department code becomes "0000". Any other value is padded to four digits, so
        ' "12" becomes "0012".
        If Me.txtBunCd.Text = String.Empty Then
            Me.MyNewDataRow("SKH_BUMON_CD") = "0000"
        Else
            Me.MyNewDataRow("SKH_BUMON_CD") = Format(CInt(Me.txtBunCd.Text), "0000")
        End If


        ' Same rule as the department code: empty becomes "0000", otherwise the value is padded to
        ' four digits.
        If Me.txtKouCd.Text = String.Empty Then
            Me.MyNewDataRow("SKH_KOU_CD") = "0000"
        Else
            Me.MyNewDataRow("SKH_KOU_CD") = Format(CInt(Me.txtKouCd.Text), "0000")
        End If


        '　消費税額：xxx,xxx,xxx,xxx　 -999,999,999,999
        '　返品・値引の場合は金額をマイナスにする
        If Me.cboDenKbn.Text = "21:返品" Or Me.cboDenKbn.Text = "11:値引" Or Me.cboDenKbn.Text = "23:返品" Or Me.cboDenKbn.Text = "24:値引" Then
            ' The tax follows the same sign rule as the amount, so both stay negative together for
            ' returns and discounts.
            Me.MyNewDataRow("SKH_SHO_GAK") = Convert.ToDouble(Me.txtTax.ValueText) * -1
        Else
            Me.MyNewDataRow("SKH_SHO_GAK") = Me.txtTax.ValueText
        End If

        '　枝番
        Me.MyNewDataRow("SKH_SEQ_NO") = 0
        Return True

    End Function
#End Region

#Region "LP_StartCheck"
    ''' <summary>
    ''' 開始前チェック
    ''' </summary>
    ''' <returns>0:成功,999:失敗</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function LP_StartCheck() As Integer
        ' Collects every control that fails a check, with its message stored in Tag, so
        ' SetCtlError can flag them all at once.
        Dim wkCol As New Collection

        ' Clears the marks left by the previous attempt first, so fields the user has since
        ' corrected are not still flagged.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtDenNo)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.DTPKenDT)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtKin)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtTax)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboDenKbn)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboSeiKbn)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboBaiKbn)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtBunCd)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtKouCd)

        ' Trim makes a value of only spaces count as empty. All five required fields are checked
        ' before any error is reported.
        If Trim(Me.txtDenNo.Text) = String.Empty Then
            Me.txtDenNo.Tag = "仕入伝票番号を入力して下さい"
            wkCol.Add(Me.txtDenNo)
        End If

        If Trim(Me.txtKin.Text) = String.Empty Then
            Me.txtKin.Tag = "請求金額を入力して下さい"
            wkCol.Add(Me.txtKin)
        End If

        If Trim(Me.cboDenKbn.Text) = String.Empty Then
            Me.cboDenKbn.Tag = "伝票区分を選択して下さい"
            wkCol.Add(Me.cboDenKbn)
        End If

        If Trim(Me.cboSeiKbn.Text) = String.Empty Then
            Me.cboSeiKbn.Tag = "請求区分を選択して下さい"
            wkCol.Add(Me.cboSeiKbn)
        End If

        If Trim(Me.cboBaiKbn.Text) = String.Empty Then
            Me.cboBaiKbn.Tag = "特売区分を選択して下さい"
            wkCol.Add(Me.cboBaiKbn)
        End If


        ' The duplicate check below runs only after the required fields pass, because it converts
        ' the slip number with CInt.
        If wkCol.Count > 0 Then
            '入力エラー有り
            ITZ99Z.p_ITZ09C.SetCtlError(wkCol)
            LP_StartCheck = 999
            Exit Function
        End If

        '　仕入伝票番号：00年00月00日

        Dim newDenNo As String = Format(CInt(Me.txtDenNo.Text), "0000000")
        ' Normalising to seven digits makes "123" and "0000123" both match "0000123". The loop
        ' stops at the first match and reports only that field.
        For i As Integer = 0 To Me.MyDenList.Length - 1
            If Me.MyDenList(i) = newDenNo Then
                Me.txtDenNo.Tag = "入力した仕入伝票番号は既に請求データとして追加されています"
                wkCol.Add(Me.txtDenNo)
                ITZ99Z.p_ITZ09C.SetCtlError(wkCol)
                LP_StartCheck = 999
                Exit Function

            End If
        Next

        Return 0

    End Function
#End Region

#Region "setMyDataRow"
    ''' <summary>
    ''' 画面データ間の受け渡し（画面データ）
    ''' </summary>
    ''' <param name="paraDR">受け渡しデータ</param>
    ''' <returns>True:成功,False:失敗</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Function setMyDataRow(ByVal paraDR As DataRow) As Boolean
        ' Only the reference is stored, so the writes DispDataSet makes land in the caller's own
        ' row.
        Me.MyNewDataRow = paraDR

        'Form_Loadでのデータ設定を廃止
        Return True
    End Function
#End Region

#Region " getMyDataRow "
    ''' <summary>
    ''' 画面データ間の受け渡し（返り値）
    ''' </summary>
    ''' <returns>画面データ</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Function getMyDataRow() As DataRow
        Return MyNewDataRow
    End Function
#End Region

#Region " 仕入伝票リストセット"
    ''' <summary>
    ''' 仕入伝票一覧の世津
    ''' </summary>
    ''' <param name="data">入力されている伝票一覧</param>
    ''' <returns>True:成功,False:失敗</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Function setMyDenList(ByVal data As String()) As Boolean

        ' The array is kept as given. LP_StartCheck reads its Length, so it must be set before the
        ' add button is pressed.
        Me.MyDenList = data

        Return True
    End Function
#End Region

#Region "makeCboBox コンボボックスへ内容の設定"
    ''' <summary>
    ''' Fills the three combos. Config rows are chosen by KUBUN 'CBOMAKE' and Key2 equal to the
    ''' control name, sorted by Key3, and their VALUE text is added. If any list finds no rows, the
    ''' method returns False and the remaining combos stay empty.
    ''' </summary>
    Public Function makeCboBox() As Boolean
        Dim temp As DataRow()

        Select Case ITZ99Z.p_strChainCD

            ' For this chain code only, the row's closing date is compared with a fixed cutoff.
            ' Before the cutoff a built-in list is used; otherwise the list comes from config.
            Case "10001"
                ' このチェーンの場合のみ、日付によって伝票区分の選択肢を変更
                If Me.MyNewDataRow("SKH_SIME_DT") < "20170220" Then
                    Me.cboDenKbn.Items.Add("21:仕入")
                    Me.cboDenKbn.Items.Add("23:返品")
                    Me.cboDenKbn.Items.Add("24:値引")
                Else
                    temp = ITO99Z.p_ITZ09E.p_dsModConf.Tables(c_CLSID).Select(" KUBUN = 'CBOMAKE' AND Key2 = 'cboDenKbn' ", " Key3 ")

                    If temp.Length = 0 Then
                        Return False
                    End If

                    For i As Integer = 0 To temp.Length - 1
                        Me.cboDenKbn.Items.Add(temp(i)("VALUE"))
                    Next
                    temp = Nothing
                End If

            Case Else
                temp = ITO99Z.p_ITZ09E.p_dsModConf.Tables(c_CLSID).Select(" KUBUN = 'CBOMAKE' AND Key2 = 'cboDenKbn' ", " Key3 ")

                If temp.Length = 0 Then
                    Return False
                End If

                For i As Integer = 0 To temp.Length - 1
                    Me.cboDenKbn.Items.Add(temp(i)("VALUE"))
                Next
                temp = Nothing
        End Select


        ' Index 0 is set here only after the list has been filled, because an empty list would
        ' reject it.
        temp = ITO99Z.p_ITZ09E.p_dsModConf.Tables(c_CLSID).Select(" KUBUN = 'CBOMAKE' AND Key2 = 'cboSeiKbn' ", " Key3 ")

        If temp.Length = 0 Then
            Return False
        End If

        For i As Integer = 0 To temp.Length - 1
            Me.cboSeiKbn.Items.Add(temp(i)("VALUE"))
        Next
        temp = Nothing
        ' デフォルトは一個目
        Me.cboSeiKbn.SelectedIndex = 0


        ' The sale-type combo gets no default selection, so LP_StartCheck flags it until the user
        ' picks a value.
        temp = ITO99Z.p_ITZ09E.p_dsModConf.Tables(c_CLSID).Select(" KUBUN = 'CBOMAKE' AND Key2 = 'cboBaiKbn' ", " Key3 ")

        If temp.Length = 0 Then
            Return False
        End If

        For i As Integer = 0 To temp.Length - 1
            Me.cboBaiKbn.Items.Add(temp(i)("VALUE"))
        Next
        temp = Nothing

    End Function
#End Region


    ''' <summary>
    ''' 仕入金額テキストボックス入力値変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>消費税額の自動計算</remarks>
    ''' <history>
    ''' </history>
    Private Sub txtKin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKin.TextChanged


        ' Truncates with Fix instead of rounding: 1234 at a rate of 0.08 gives 98.72, which
        ' becomes 98. An empty date skips the calculation, and any error leaves the tax unchanged
        ' and only shows a message.
        Try

            Dim checkDate As String = DTPKenDT.Text
            If checkDate <> String.Empty Then
                checkDate = Replace(checkDate, "/", "")

                Me.txtTax.ValueText = Fix(txtKin.ValueText * getTaxRate(checkDate))
            End If


        Catch ex As Exception
            MsgBox("請求消費税額の取得に失敗しました", MsgBoxStyle.Exclamation, "請求消費税額計算")
        End Try
    End Sub

    ''' <summary>
    ''' 仕入日テキストボックス入力値変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>消費税額の再計算処理</remarks>
    ''' <history>
    ''' </history>
    Private Sub DTPKenDT_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTPKenDT.ValueChanged
        ' Repeats the amount handler's calculation, so the tax follows whichever of the amount or
        ' the date changed last.
        Try
            Dim checkDate As String = DTPKenDT.Text
            If checkDate <> String.Empty Then

                checkDate = Replace(checkDate, "/", "")

                Me.txtTax.ValueText = Fix(Me.txtKin.ValueText * getTaxRate(checkDate))
            End If
        Catch ex As Exception
            MsgBox("請求消費税額の取得に失敗しました", MsgBoxStyle.Exclamation, "請求消費税額計算")
        End Try
    End Sub

    ''' <summary>
    ''' 消費税率を取得
    ''' </summary>
    ''' <param name="checkDate">仕入日</param>
    ''' <returns>該当の消費税率（通常 0.05 または 0.08）</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function getTaxRate(ByVal checkDate As String) As Decimal


        ' Returns the rate as a fraction taken from a percent column. Rows are scanned newest
        ' changeDate first, and the first one on or before checkDate wins. Both values are
        ' compared as strings, so they need the same digit-only layout.
        Try
            Dim DataDate As String = String.Empty '検索
            Dim DataTaxRate As Decimal = 0

            ' With no table, or fewer than two rate rows, the rate is 0 and the tax becomes 0.
            If Me.dsTaxInfo.Tables.Count = 0 OrElse Me.dsTaxInfo.Tables(0).Rows.Count < 2 Then
                Return 0
            End If

            Dim rowSelect As DataRow() = Me.dsTaxInfo.Tables(0).Select("", "changeDate DESC")
            For Each rowTmp As DataRow In rowSelect
                DataDate = GetStringItem(rowTmp("changeDate"))
                ' When no row qualifies, DataTaxRate stays 0. For example, with rows of 5 and 8
                ' percent at change dates D1 < D2, a date at or after D2 gives 0.08, a date
                ' between the two gives 0.05, and a date before D1 gives 0.
                If checkDate >= DataDate Then
                    DataTaxRate = GetDecimalItem(rowTmp("taxRate"))
                    Exit For
                End If
            Next rowTmp

            DataTaxRate = DataTaxRate / 100

            Return DataTaxRate

        Catch ex As Exception
            ' Rethrows with a prefix, and the calling handlers catch it and show their own
            ' message.
            Throw New Exception("消費税率取得処理にてエラー" & vbCrLf & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' データセット上のオブジェクトを規定にフォーマットされたString型に変換する
    ''' </summary>
    ''' <param name="obj">変換するオブジェクト</param>
    ''' <returns>変換後のString型データ | 変換中例外：[String].Empty</returns>
    ''' <remarks></remarks>
    Private Function GetStringItem(ByVal obj As Object) As String

        ' A null value becomes an empty string, which compares as earlier than or equal to any
        ' checkDate, so such a rate row always qualifies.
        Try

            If IsDBNull(obj) Then
                Return String.Empty
            Else
                Return obj.ToString
            End If

        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' データセット上のオブジェクトを規定にフォーマットされたcDec型に変換する
    ''' </summary>
    ''' <param name="obj">変換するオブジェクト</param>
    ''' <param name="OverFlowDec">オーバーフロー時の代入値</param>
    ''' <returns>変換後のDecimal型データ | 変換中例外：0</returns>
    ''' <remarks></remarks>
    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = 0) As Decimal

        ' A null value gives 0, text that does not parse gives OverFlowDec (0 by default), and any
        ' exception also gives 0.
        Try

            Dim dec As Decimal = 0

            If IsDBNull(obj) Then
                Return 0
            Else

                If Decimal.TryParse(obj, dec) Then
                    Return dec
                Else
                    Return OverFlowDec
                End If

            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class
