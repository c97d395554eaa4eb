' Main menu form that shows one button per MenuTable row. It fills the chain list from ITMBST and,
' for the chosen chain, the trading-partner list from ITMTRI. Clicking a button runs OpenPart: the
' part's type is resolved by name, SetChain copies the selected chain and partner plus that
' chain's sysconf settings into the shared ITZ99Z, the part's own settings file is read when
' present, PartArgs picks a constructor, and the part is shown either modally or through
' MyClsFormShow. Choosing a partner also runs CheckNewInfo. Option Strict Off is what allows the
' late-bound calls on parts.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Reflection

''' <summary>
''' quateRen 現場版メインメニュー（quateRen.Main が SYSTEM = "G" で開く）。
''' チェーン（ITMBST）と取引先（ITMTRI）を選び、各部品のメニュー画面または起動クラスを開く。
''' </summary>
Public Class quateRenGM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 表示名, "名前空間.クラス, アセンブリ"（app/bin の dll）, 起動クラスの画面番号（MyClsFormShow。空欄はフォーム）。
    ''' 部品がビルドに入ったら、ここに一行足す。見つからない部品は「提供されていません」。
    ''' </summary>
    Public Shared ReadOnly MenuTable As String(,) = {
        {"受発注", "ITAP.ClsITA001, ITAP", ""},
        {"受発注（大臣在庫業者）", "ITAP.ClsITA000, ITAP", ""},
        {"仕入計上受信", "ITIP.ClsITI011, ITIP", ""},
        {"仕入計上承認", "ITIP.ClsITI021, ITIP", ""},
        {"連携データ作成", "ITIP.ClsITI031, ITIP", ""},
        {"出荷確定", "ITCP.ClsPRISATRO011, ITCP", ""},
        {"出荷確定（NSK）", "ITCP.ClsPRISATRO012, ITCP", ""},
        {"出荷報告受信", "ITCP.ClsPRISATRO025, ITCP", ""},
        {"出荷プルーフリスト", "ITCP.ClsPRISATRO031, ITCP", ""},
        {"納品リスト", "ITCP.ClsPRISATRO041, ITCP", ""},
        {"出荷報告リスト", "ITCP.ClsPRISATRO042, ITCP", ""},
        {"出荷報告リスト再出力", "ITCP.ClsPRISATRO043, ITCP", ""},
        {"訂正伝票データ出力", "ITCP.ClsPRISATRO052, ITCP", ""},
        {"製造日照会・修正", "ITCP.ClsPRISATRO071, ITCP", ""},
        {"マスタ保守", "ITEP.ClsITE000, ITEP", ""},
        {"運用保守", "ITFP.ClsITF000, ITFP", ""},
        {"処理履歴照会", "ITGP.ClsITG011, ITGP", ""},
        {"データ出力", "ITHP.ClsITH000, ITHP", ""},
        {"一括受信", "ITJP.ClsITJ012, ITJP", ""},
        {"一括送信", "ITJP.ClsITJ016, ITJP", ""},
        {"初期導入処理", "ITXP.ClsITX091, ITXP", ""},
        {"ホームページ", "ITXP.ClsITX032, ITXP", ""},
        {"お知らせ・アップデート情報", "ITXP.ClsITX033, ITXP", ""},
        {"ITOPBP", "ITOPBP.ClsITOPBP099, ITOPBP", "11"},
        {"ITOPBP 連携", "ITOPBP.ClsITOPBP099, ITOPBP", "21"},
        {"ITOPCP", "ITOPCP.ClsITOPCP011, ITOPCP", ""},
        {"ITOPCP 確認リスト再発行", "ITOPCP.ClsITOPCP031, ITOPCP", ""},
        {"ITOPCP 仕入リスト", "ITOPCP.ClsITOPCP041, ITOPCP", ""},
        {"ITOPCP 仕入データ作成", "ITOPCP.ClsITOPCP051, ITOPCP", ""},
        {"ITOPDP", "ITOPDP.ClsITOPD000, ITOPDP", ""},
        {"ITOPEP", "ITOPEP.ClsITOPEP000, ITOPEP", ""},
        {"ITOPFP", "ITOPFP.ClsITOPFP099, ITOPFP", "0"},
        {"ITOPGP", "ITOPGP.ClsITOPGP021, ITOPGP", ""},
        {"ITOPHP", "ITOPHP.ClsITOPH41, ITOPHP", ""},
        {"ITOPIP", "ITOPIP.ClsITOPIP000, ITOPIP", ""},
        {"ITOPJP", "ITOPJP.ClsITOPJP099, ITOPJP", "0"},
        {"ITOPKP", "ITOPKP.ClsITOPKP000, ITOPKP", ""},
        {"ITOPZP", "ITOPZP.ClsITOPZP099, ITOPZP", "999"}}

    ''' <summary>
    ''' Combo items are "code:name". SelectedCode takes the text before the first colon, and
    ''' SetChain cuts names at code length + 1. So a colon inside a name is kept, but codes must not
    ''' contain one.
    ''' </summary>
    Private Const c_strSep As String = ":"
    '初期導入処理: チェーンが無くても開く (チェーンなしで設定ファイル登録、取引先なしで取引会社登録)
    Private Const c_strSetupClass As String = "ITXP.ClsITX091"
    ''' <summary>
    ''' This is True only while the part being opened is ITXP.ClsITX091. OpenPart sets it just
    ''' before SetChain, which relaxes its selection check for that part.
    ''' </summary>
    Private blnSetupPart As Boolean

    'プロセス取得エラーを無視して強制起動した（quateRen.Main が設定）
    Public blnProcCheckErrMsg As Boolean = False
    'システム切替で渡されたチェーンコード（起動時に選択しておく）
    Public strStartChainCode As String = String.Empty

    Protected WithEvents cboChain As ComboBox
    Protected WithEvents cboVender As ComboBox
    Protected WithEvents btnExit As Button
    Protected pnlMenu As FlowLayoutPanel

    Private ITO99Z As ITOP.ClsITO99Z

    Public Sub New()
        MyBase.New()
        cboChain = New ComboBox With {.Name = "cboChain", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 12), .Width = 300}
        cboVender = New ComboBox With {.Name = "cboVender", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 40), .Width = 300}
        btnExit = New Button With {.Name = "btnExit", .Text = "終了", .Location = New Point(330, 12), .Size = New Size(90, 50)}
        pnlMenu = New FlowLayoutPanel With {.Name = "pnlMenu", .Location = New Point(12, 72), .Size = New Size(420, 506), .AutoScroll = True}
        ' Each button's Tag holds its MenuTable row index, which MenuButton_Click turns back into
        ' the class and form number. Buttons appear in table order.
        For i As Integer = 0 To MenuTable.GetUpperBound(0)
            Dim btn As New Button With {.Text = MenuTable(i, 0), .Tag = i, .Size = New Size(190, 36)}
            AddHandler btn.Click, AddressOf MenuButton_Click
            pnlMenu.Controls.Add(btn)
        Next
        Me.Controls.AddRange(New Control() {cboChain, cboVender, btnExit, pnlMenu})
        Me.ClientSize = New Size(444, 590)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "quateRen/AE 現場版"
    End Sub

    Public Sub New(ByVal chainCode As String)
        Me.New()
        strStartChainCode = chainCode
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Only undeleted rows with BST_DATA_KBN '0' are listed. Adding items does not raise
        ' SelectedIndexChanged; setting SelectedIndex below does, and that loads the partners.
        cboChain.Items.AddRange(ReadList("SELECT DISTINCT BST_SYA_CD, BST_BST_NM FROM ITMBST WHERE BST_DATA_KBN = '0' AND BST_DEL_F = 0 ORDER BY BST_SYA_CD"))
        For i As Integer = 0 To cboChain.Items.Count - 1
            ' A code matching no item, or an empty strStartChainCode, selects nothing here, and
            ' the next line then picks the first chain. If codes repeat, the last match wins.
            If CStr(cboChain.Items(i)).Split(CChar(c_strSep))(0) = strStartChainCode Then cboChain.SelectedIndex = i
        Next
        ' An empty ITMBST leaves both combos empty, so SetChain then fails for every part except
        ' the setup part.
        If cboChain.SelectedIndex < 0 AndAlso cboChain.Items.Count > 0 Then cboChain.SelectedIndex = 0
    End Sub

    'チェーンの取引先を取り直す
    Private Sub cboChain_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboChain.SelectedIndexChanged
        ' Clearing the items resets SelectedIndex to -1 and raises the partner event, whose >= 0
        ' guard ignores it.
        cboVender.Items.Clear()
        ' The chain code is bound as an OleDb positional parameter rather than joined into the SQL
        ' text.
        cboVender.Items.AddRange(ReadList("SELECT DISTINCT TRI_TRI_CD, TRI_TRI_NM FROM ITMTRI WHERE TRI_SYA_CD = ? AND TRI_DEL_F = 0 ORDER BY TRI_TRI_CD", SelectedCode(cboChain)))
        ' Selecting the first partner raises cboVender_SelectedIndexChanged. So CheckNewInfo runs
        ' each time a chain that has partners is chosen.
        If cboVender.Items.Count > 0 Then cboVender.SelectedIndex = 0
    End Sub

    '取引先を選んだら、そのチェーン・取引先の新しいお知らせを確かめる
    Private Sub cboVender_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboVender.SelectedIndexChanged
        If cboVender.SelectedIndex >= 0 Then CheckNewInfo()
    End Sub

    ''' <summary>
    ''' 新しいお知らせの確認（023 INFORMATION.ClsGETINFO）: 実行環境（quateren.xml）の INFO_URL に、お知らせ画面
    ''' （080 ClsITX033）と同じチェーン・取引先・版（点なし）を送る。新しいお知らせ（1）ならその日付でお知らせ画面を開く。
    ''' INFO_URL の無い環境では確かめない。
    ''' </summary>
    Private Sub CheckNewInfo()
        Dim drRows As DataRow() = Nothing
        ' GetConfInfo fills drRows with the matching config rows. When INFO_URL is absent it
        ' returns False and no check is made.
        If Not ITZ99Z.p_ITZ09E.GetConfInfo("INFO_URL", ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0), drRows) Then Exit Sub
        Dim strChain As String = SelectedCode(cboChain)
        Using objInfo As New INFORMATION.ClsGETINFO(CStr(drRows(0)("VALUE")))
            ' Only a result of 1 means new information. The version is sent without dots, so
            ' "2.1.0" becomes "210".
            If objInfo.judgmentNewInfo(strChain, SelectedCode(cboVender), ITZ99Z.p_strVerNo.Replace(".", "")) <> 1 Then Exit Sub
            Dim t As Type = Type.GetType("ITXP.ClsITX033, ITXP", False)
            ' SetChain also loads the chain's sysconf into ITZ99Z before the form is built. A
            ' missing ITXP type or a failing SetChain skips the info form without any message.
            If t Is Nothing OrElse Not SetChain() Then Exit Sub
            Dim frmInfo As Object = Activator.CreateInstance(t, PartArgs(t))
            ' This is a late-bound property set, which works only because Option Strict is Off;
            ' the form must expose a settable newDate.
            frmInfo.newDate = objInfo.getNewDateRegist(strChain)
            Using frm As Form = CType(frmInfo, Form)
                frm.ShowDialog(Me)
            End Using
        End Using
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub MenuButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer = CInt(CType(sender, Button).Tag)
        OpenPart(MenuTable(i, 1), MenuTable(i, 2))
    End Sub

    ''' <summary>部品のメニューを選択中のチェーン・取引先でモーダルに開く。部品が無ければ「提供されていません」。</summary>
    Public Sub OpenPart(ByVal strClass As String, ByVal strFormNo As String)
        Dim t As Type = Nothing
        Try
            ' With throwOnError False, an unknown type gives Nothing. Any FileNotFoundException
            ' raised while loading is caught, so the part is treated the same way as an absent
            ' one.
            t = Type.GetType(strClass, False)
        Catch ex As IO.FileNotFoundException
        End Try
        If t Is Nothing Then
            MsgBox("この機能は提供されていません", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If
        ' This is recomputed on every open, so the relaxed chain check never carries over from the
        ' setup part to the next part.
        blnSetupPart = (t.FullName = c_strSetupClass)
        If Not SetChain() Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, "チェーンと取引先を選択して下さい", Me.Text)
            Exit Sub
        End If
        '部品の業務設定 (conf\<チェーン>\<部品>.xml) を読んでおく: ITCP の画面は読まずに使う (029 のスケジューラ、ITAP のメニューが読むのと同じ)
        If IO.File.Exists(IO.Path.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_strChainCD, t.Namespace & ".xml")) Then ITZ99Z.p_ITZ09E.GetConfFile(t.Namespace)
        ' A part whose constructors match none of the PartArgs shapes gets an empty argument list.
        ' CreateInstance then needs a public parameterless constructor and throws
        ' MissingMethodException without one.
        Dim obj As Object = Activator.CreateInstance(t, PartArgs(t))
        ' Rows with a form number, such as "11" or "999", create a launcher object and call
        ' MyClsFormShow late-bound with that number. Rows with an empty third column must create a
        ' Form.
        If strFormNo <> "" Then
            '起動クラス（ClsITOP?P099 等）
            obj.MyClsFormShow(CInt(strFormNo))
        Else
            ' Using disposes the part's form after ShowDialog returns, so each click builds a
            ' fresh instance.
            Using frm As Form = CType(obj, Form)
                frm.ShowDialog(Me)
            End Using
        End If
    End Sub

    ''' <summary>部品のコンストラクタ: (ITZ99Z, ITO99Z)、(ITZ99Z, 部品の099[, 処理モード])、(ITZ99Z) の順に、無ければ ()</summary>
    Private Function PartArgs(ByVal t As Type) As Object()
        ' The list starts empty. A constructor replaces it only when it has more parameters than
        ' the current choice, so the longest matching constructor wins whatever order reflection
        ' returns, and the first one found wins a tie.
        Dim args As Object() = New Object() {}
        For Each c As ConstructorInfo In t.GetConstructors()
            Dim ps As ParameterInfo() = c.GetParameters()
            ' Only constructors with 1 to 3 parameters are considered, and the first parameter
            ' must be ITZP.ClsITZ99Z, ByRef included.
            If ps.Length = 0 OrElse ps.Length > 3 OrElse ps.Length <= args.Length Then Continue For
            If ParamType(ps(0)) IsNot GetType(ITZP.ClsITZ99Z) Then Continue For
            ' Example: constructors (ITZ99Z) and (ITZ99Z, ClsX098, Integer) give {ITZ99Z, new
            ' ClsX098, 0}. A three-parameter constructor whose last parameter is not Integer is
            ' skipped.
            If ps.Length = 3 AndAlso ParamType(ps(2)) IsNot GetType(Integer) Then Continue For
            If ps.Length = 1 Then
                args = New Object() {ITZ99Z}
            ElseIf ParamType(ps(1)) Is GetType(ITOP.ClsITO99Z) Then
                ' GetITO99Z runs as soon as a candidate matches, even if a longer constructor
                ' replaces this choice later.
                args = New Object() {ITZ99Z, GetITO99Z()}
            Else
                ' Any other second parameter type is created through its parameterless
                ' constructor; a type without one throws here.
                args = New Object() {ITZ99Z, Activator.CreateInstance(ParamType(ps(1)))}
            End If
            '処理モード (ITCP の 031 / 041-043): 021 が 031 に渡すのと同じ 0
            If ps.Length = 3 Then args = New Object() {args(0), args(1), 0}
        Next
        Return args
    End Function

    Private Shared Function ParamType(ByVal p As ParameterInfo) As Type
        ' A ByRef parameter reports a reference type such as ClsITZ99Z&. Comparing its element
        ' type lets ByRef constructors like ClsITOPKP012's still match.
        If p.ParameterType.IsByRef Then Return p.ParameterType.GetElementType()
        Return p.ParameterType
    End Function

    ''' <summary>選択中のチェーン・取引先を ITZ99Z に設定する（チェーンの sysconf、帳票・スキーマパス、モード、VERSION）</summary>
    Private Function SetChain() As Boolean
        ' Without the setup part, both a chain and a partner must be selected. The setup part
        ' passes with either one missing.
        If Not blnSetupPart AndAlso (cboChain.SelectedIndex < 0 OrElse cboVender.SelectedIndex < 0) Then Return False
        Dim drRows As DataRow() = Nothing
        With ITZ99Z
            ' The previous chain and partner are cleared first, so a setup run without a chain
            ' leaves no stale codes in ITZ99Z.
            .p_strChainCD = String.Empty : .p_strChainNM = String.Empty
            .p_strVenderCD = String.Empty : .p_strVenderNM = String.Empty
            ' This returns before any sysconf is loaded. Paths, mode and version keep the values
            ' an earlier selection set.
            If cboChain.SelectedIndex < 0 Then Return True
            .p_strChainCD = SelectedCode(cboChain)
            ' The name is the item text after "code:". For example, "0123:Store" with code "0123"
            ' gives "Store".
            .p_strChainNM = CStr(cboChain.SelectedItem).Substring(.p_strChainCD.Length + 1)
            If cboVender.SelectedIndex >= 0 Then
                .p_strVenderCD = SelectedCode(cboVender)
                .p_strVenderNM = CStr(cboVender.SelectedItem).Substring(.p_strVenderCD.Length + 1)
            End If
            .p_ITZ09E.p_strChainID = .p_strChainCD
            ' This loads the chain's sysconf into p_dsSysConf, which every lookup below reads, so
            ' it must come first. When it returns False, OpenPart shows its selection message.
            If .p_ITZ09E.GetConfFile() = False Then Return False
            .p_strReportPath = .Combine("..\" & .REPORTFLD, .p_strChainCD)
            .p_strSchemaPath = String.Empty
            If .p_ITZ09E.GetConfInfo("DTDPATH", .p_ITZ09E.p_dsSysConf.Tables(0), drRows) Then .p_strSchemaPath = "..\" & CStr(drRows(0)("VALUE"))
            ' The defaults 0 and "STD" stay when the sysconf has no CHAIN_MOD_FLG or VERSION.
            ' drRows is reused for each lookup.
            .p_intChainMod = 0
            If .p_ITZ09E.GetConfInfo("CHAIN_MOD_FLG", .p_ITZ09E.p_dsSysConf.Tables(0), drRows) Then .p_intChainMod = CInt(drRows(0)("VALUE"))
            .p_strVersion = "STD"
            If .p_ITZ09E.GetConfInfo("VERSION", .p_ITZ09E.p_dsSysConf.Tables(0), drRows) Then .p_strVersion = CStr(drRows(0)("VALUE"))
            ' This is rebuilt on every call so it follows the newly chosen chain and partner.
            .p_ITZ09G = New ITZP.ClsITZ09G(.p_ITZ09D, .p_strChainCD, .p_strVenderCD)
        End With
        Return True
    End Function

    ''' <summary>出力用のセッション: ITZ99Z の設定を写し（045 ReportLauncher と同じ項目）、出力用DB（OUT_DBPATH）を開く</summary>
    Private Function GetITO99Z() As ITOP.ClsITO99Z
        ' 部品を開くたびに作り直す (チェーンが替わると OUT_DBPATH も替わる)
        If ITO99Z IsNot Nothing AndAlso ITO99Z.p_ITZ09D.p_oleCon IsNot Nothing Then ITO99Z.p_ITZ09D.p_oleCon.Close()
        ITO99Z = New ITOP.ClsITO99Z(False)
        ITO99Z.p_ITZ09A = ITZ99Z.p_ITZ09A
        ITO99Z.p_ITZ09B = ITZ99Z.p_ITZ09B
        ITO99Z.p_ITZ09C = ITZ99Z.p_ITZ09C
        ITO99Z.p_ITZ09E = ITZ99Z.p_ITZ09E
        ITO99Z.blnDebug = ITZ99Z.blnDebug
        ITO99Z.blnITTMR = ITZ99Z.blnITTMR
        ITO99Z.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        ITO99Z.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
        ITO99Z.p_HTTPLIB = ITZ99Z.p_HTTPLIB
        ITO99Z.p_intChainMod = ITZ99Z.p_intChainMod
        ITO99Z.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
        ITO99Z.p_strChainCD = ITZ99Z.p_strChainCD
        ITO99Z.p_strChainNM = ITZ99Z.p_strChainNM
        ITO99Z.p_strReportPath = ITZ99Z.p_strReportPath
        ITO99Z.p_strSchemaPath = ITZ99Z.p_strSchemaPath
        ITO99Z.p_strSysEnv = ITZ99Z.p_strSysEnv
        ITO99Z.p_strVenderCD = ITZ99Z.p_strVenderCD
        ITO99Z.p_strVenderNM = ITZ99Z.p_strVenderNM
        ITO99Z.p_strVerNo = ITZ99Z.p_strVerNo
        ITO99Z.p_strVersion = ITZ99Z.p_strVersion
        ITO99Z.REPORTFLD = ITZ99Z.REPORTFLD
        ITO99Z.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY
        ' 出力用DBはチェーンの sysconf の OUT_DBPATH (部品の sche_dateGet と同じ)。無ければ ITZ99Z と同じ DBPATH のまま
        Dim drRows As DataRow() = Nothing
        ' A blank OUT_DBPATH counts as absent.
        If ITZ99Z.p_ITZ09E.GetConfInfo("OUT_DBPATH", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drRows) AndAlso Trim(CStr(drRows(0)("VALUE"))) <> String.Empty Then
            ' The current connection is closed before p_ITZ09D is replaced by a database object on
            ' OUT_DBPATH.
            ITO99Z.p_ITZ09D.p_oleCon.Close()
            ITO99Z.p_strDBPath = CStr(drRows(0)("VALUE"))
            ITO99Z.p_ITZ09D = New ITOP.ClsITO09D(ITO99Z.p_strDBPath, False)
        End If
        ' This is built last so it uses whichever database object ends up in p_ITZ09D.
        ITO99Z.p_ITZ09G = New ITZP.ClsITZ09G(ITO99Z.p_ITZ09D, ITO99Z.p_strChainCD, ITO99Z.p_strVenderCD)
        Return ITO99Z
    End Function

    Private Shared Function SelectedCode(ByVal cbo As ComboBox) As String
        Return CStr(cbo.SelectedItem).Split(CChar(c_strSep))(0)
    End Function

    ''' <summary>コードと名称の一覧を "コード:名称" で読む（値はパラメータ）</summary>
    Private Function ReadList(ByVal strSQL As String, ByVal ParamArray values() As Object) As Object()
        Dim items As New List(Of Object)
        ' This uses ITZ99Z's connection directly. The values bind in order to the ? placeholders
        ' in strSQL.
        Using cmd As OleDbCommand = ITZ99Z.p_ITZ09D.p_oleCon.CreateCommand()
            cmd.CommandText = strSQL
            For Each v As Object In values
                cmd.Parameters.AddWithValue("?", v)
            Next
            Using rdr As OleDbDataReader = cmd.ExecuteReader()
                While rdr.Read()
                    ' A NULL name gives "code:". A NULL code would fail in CStr, because CStr
                    ' cannot convert DBNull.
                    items.Add(CStr(rdr(0)) & c_strSep & If(IsDBNull(rdr(1)), "", CStr(rdr(1))))
                End While
            End Using
        End Using
        Return items.ToArray()
    End Function

End Class
