' Maintains product master rows in the ITMSHO table for the current chain and vendor codes through
' a two-stage form: the user first enters a key, then edits or confirms the record. The toolbar
' handler records the chosen operation in FLG_MODE, checks the key with LP_DataCheckProc, and
' loads or pre-checks the row with LP_DataReadProc. A successful read moves FLG_CTL from KEY to
' DATA; OK then validates the data fields and calls LP_InsertProc, LP_UpdateProc or LP_DeleteProc
' before returning to key entry. OnLoad reads from system configuration which code column is the
' unique key and stores it in ITZ99Z.SHO_UNIQUE_KEY, and the combo lists and the four SQL builders
' branch on it, while many fields and columns also switch on ITZ99Z.p_intChainMod. Deletion only
' sets SHO_DEL_F, and FLG_LD carries that soft-deleted state from the read to OK so that a new
' entry on a deleted key becomes an update.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Public Class ClsITE011
    Inherits ITZP.ClsITZ012
    '機能      商品マスタメンテ
    '説明      商品マスタのメンテナンスを行う
    '          
    '作成日    2003.11.11
    '更新日    
    '履歴      初版
    '
    '**************************************************
    '**          共通クラスの定義                    **
    '--------------------------------------------------
    Public ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Every database call, message box, config lookup and history write here goes through ITZ99Z;
    ''' ITE099 supplies SQEdit, applied to text before it is placed inside quoted SQL literals, and
    ''' receives the display count read in OnLoad. Both are public so the second constructor can
    ''' take a caller's instances.
    ''' </summary>
    Public ITE099 As ClsITE099

    ''' <summary>
    ''' FLG_CTL is the screen stage, KEY or DATA; FLG_MODE is the pending operation, empty, NEW,
    ''' UPDATE or DELETE; FLG_LD is LD when the last row read had a nonzero SHO_DEL_F and empty
    ''' otherwise, and it decides insert versus update when OK is pressed in NEW mode.
    ''' </summary>
    Dim FLG_CTL, FLG_MODE, FLG_LD As String                       '制御情報
    ''' <summary>
    ''' Key value parsed from cbo_KEY1 by LP_DataReadProc; the insert, update and delete statements
    ''' reuse it for the key column, so it must come from the read done for the same record.
    ''' </summary>
    Dim strSHO_CD As String                                       '商品コード
    ''' <summary>
    ''' Timestamp set when OK is pressed, before any write, and used for every date value the write
    ''' procedures set.
    ''' </summary>
    Dim strNow As String                                          '現在の日付
    ''' <summary>
    ''' Scratch text for the chain-mode 3 length test that picks the product code kind.
    ''' </summary>
    Dim strSHO_CD2 As String                                      '商品コード

    '########################################
    '名称　： コンストラクタ 
    '機能　： 
    '返り値： 
    '機能説明：
    '備考： 
    '########################################
    Public Sub New()
        ' Resets the state flags to empty before the designer controls are built, then creates
        ' fresh ITZ99Z and ITE099 instances owned by this form.
        MyBase.New()

        FLG_CTL = ""
        FLG_MODE = ""
        FLG_LD = ""
        strSHO_CD = ""
        strSHO_CD2 = ""
        'Windows フォーム デザイナのサポートに必要です。
        InitializeComponent()

        '共通クラス(データモジュール,ユーティリティ,帳票など)をインスタンス化
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITE099 = New ClsITE099()
    End Sub

    '########################################
    '名称　： コンストラクタ 
    '機能　： 
    '返り値： 
    '機能説明：
    '備考： 
    '########################################
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITE099 As ClsITE099)
        ' Same setup as the parameterless constructor, but assigns the caller's ITZ99Z and ITE099
        ' after InitializeComponent, so the form works on those instances rather than new ones.
        MyBase.New()

        FLG_CTL = ""
        FLG_MODE = ""
        FLG_LD = ""
        strSHO_CD = ""
        strSHO_CD2 = ""
        'Windows フォーム デザイナのサポートに必要です。
        InitializeComponent()

        '共通クラス(データモジュール,ユーティリティ,帳票など)を引き継ぐ
        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099
    End Sub


    '########################################
    '機能　：　開く処理
    '機能説明：画面表示時に行う処理
    '備考　：　 
    '########################################
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim strView() As Object
        Dim drView() As DataRow
        Dim drSysConf() As DataRow

        ' The form opens in key-entry stage; LP_SetDisplayStatus at the end of OnLoad relies on
        ' this to enable only the key panel.
        FLG_CTL = "KEY"

        '設定ファイルの読込み
        If ITZ99Z.p_ITZ09E.GetConfFile("ITEP", "ITE01") Then

            ' Properties for the form, labels and inputs come from the ITE01 table of the loaded
            ' config; text inputs and numeric inputs go through separate setters. If the config
            ' file cannot be loaded, this whole block and the chain-specific settings inside it
            ' are skipped.
            With ITZ99Z.p_ITZ09E
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(cbo_KEY1, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(cbo_KEY2, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(cbo_KEY3, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_KEY1, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_KEY2, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_KEY3, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_BUN_CD, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_SHO_NM, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_SHO_KKK, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_SHO_IRO, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_SHO_SIZ, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_IRISU, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_TANI, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_GEN_TAN, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_BAI_TAN, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_OPT_TAN, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlProp(Me.Name, CType(lbl_SHO_KBN, System.Windows.Forms.Control), .p_dsFuncConf.Tables("ITE01"))
                .SetCtlITY011txt(Me.Name, txt_BUN_CD, .p_dsFuncConf.Tables("ITE01"))
                .SetCtlITY011txt(Me.Name, txt_SHO_NM, .p_dsFuncConf.Tables("ITE01"))
                .SetCtlITY011txt(Me.Name, txt_SHO_KKK, .p_dsFuncConf.Tables("ITE01"))
                .SetCtlITY012txt(Me.Name, num_IRISU, .p_dsFuncConf.Tables("ITE01"))
                .SetCtlITY011txt(Me.Name, txt_TANI, .p_dsFuncConf.Tables("ITE01"))
                .SetCtlITY012txt(Me.Name, num_GEN_TAN, .p_dsFuncConf.Tables("ITE01"))
                .SetCtlITY012txt(Me.Name, num_BAI_TAN, .p_dsFuncConf.Tables("ITE01"))
                .SetCtlITY012txt(Me.Name, num_OPT_TAN, .p_dsFuncConf.Tables("ITE01"))
                .SetCtlITY011txt(Me.Name, txt_SHO_IRO, .p_dsFuncConf.Tables("ITE01"))
                .SetCtlITY011txt(Me.Name, txt_SHO_SIZ, .p_dsFuncConf.Tables("ITE01"))

                .SetCtlITY012txt(Me.Name, num_BANDSU, .p_dsFuncConf.Tables("ITE01"))

                ' ver.1.4.0.0 add start 2013/02/04（納品書・請求書に商品コード区分の印字対応）
                Select Case ITZ99Z.p_intChainMod
                    ' For chain mode 8 the code kind field is enabled before its configured
                    ' properties are applied; other chain modes leave its enabled state as
                    ' designed.
                    Case 8
                        '商品コード区分を使用
                        txt_SHO_KBN.Enabled = True

                    Case Else

                End Select

                .SetCtlITY011txt(Me.Name, txt_SHO_KBN, .p_dsFuncConf.Tables("ITE01"))
                ' ver.1.4.0.0 add end 2013/02/04（納品書・請求書に商品コード区分の印字対応）

                ' Ver 7.5 表示件数の設定
                drView = .p_dsFuncConf.Tables(0).Select("Key1 = 'DISPLAY_MODE' and Key2 = 'NUMBER'")
                If drView.Length > 0 Then
                    ITE099.p_intDISP_Num = drView(0)("Value")
                End If

                ' Ver 8.9 2017.06 入数の上限変更
                Select Case ITZ99Z.p_intChainMod
                    ' Chain mode 2 raises the pack quantity limit to 9999, assigned after the
                    ' configured properties so this is the limit in force once the form opens.
                    Case 2
                        num_IRISU.MaxValue = 9999

                End Select

            End With

        Else
            '処理なし 
        End If

        ' Ver6.0.0 11.5月9日出荷対応 start
        '共有情報で保持している商品マスタの一意キーを参照し、キーのコンボボックスを設定する
        With ITZ99Z.p_ITZ09E
            ' The ITMSHO entry of the system config names the unique key column as JAN_CD, SHO_CD
            ' or HSH_CD; its first row's VALUE is stored in ITZ99Z.SHO_UNIQUE_KEY, which the read,
            ' the three writes and the combo click handler all branch on.
            If .GetConfInfo("ITMSHO", .p_dsSysConf.Tables(0), drSysConf) Then
                ITZ99Z.SHO_UNIQUE_KEY = drSysConf(0)("VALUE")
                Select Case ITZ99Z.SHO_UNIQUE_KEY
                    ' In each of the three cases key 1 shows the unique key column, loaded with
                    ' second argument 1, and keys 2 and 3 show the other two codes loaded with 0;
                    ' JAN code combos cap input at 13 characters and the other code combos at 20.
                    Case "JAN_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringJANCD(strView, 1, "")
                        ' strView is refilled for each combo, so Clone hands each combo its own
                        ' copy of the array before the next call reuses the variable.
                        Me.cbo_KEY1.Items.AddRange(strView.Clone())
                        Me.cbo_KEY1.MaxLength = 13
                        ITZ99Z.p_ITZ09G.GetCboStringSHOCD(strView, 0, "")
                        Me.cbo_KEY2.Items.AddRange(strView.Clone())
                        Me.cbo_KEY2.MaxLength = 20
                        ITZ99Z.p_ITZ09G.GetCboStringHSHCD(strView, 0, "")
                        Me.cbo_KEY3.Items.AddRange(strView.Clone())
                        Me.cbo_KEY3.MaxLength = 20
                    Case "SHO_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringSHOCD(strView, 1, "")
                        Me.cbo_KEY1.Items.AddRange(strView.Clone())
                        Me.cbo_KEY1.MaxLength = 20
                        ITZ99Z.p_ITZ09G.GetCboStringJANCD(strView, 0, "")
                        Me.cbo_KEY2.Items.AddRange(strView.Clone())
                        Me.cbo_KEY2.MaxLength = 13
                        ITZ99Z.p_ITZ09G.GetCboStringHSHCD(strView, 0, "")
                        Me.cbo_KEY3.Items.AddRange(strView.Clone())
                        Me.cbo_KEY3.MaxLength = 20
                    Case "HSH_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringHSHCD(strView, 1, "")
                        Me.cbo_KEY1.Items.AddRange(strView.Clone())
                        Me.cbo_KEY1.MaxLength = 20
                        ITZ99Z.p_ITZ09G.GetCboStringJANCD(strView, 0, "")
                        Me.cbo_KEY2.Items.AddRange(strView.Clone())
                        Me.cbo_KEY2.MaxLength = 13
                        ITZ99Z.p_ITZ09G.GetCboStringSHOCD(strView, 0, "")
                        Me.cbo_KEY3.Items.AddRange(strView.Clone())
                        Me.cbo_KEY3.MaxLength = 20

                    ' A key name other than the three handled loads no combo items.
                    Case Else

                End Select
            Else
                ' Without the config entry SHO_UNIQUE_KEY is not assigned here and the combos stay
                ' empty, but the form still continues to open.
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "商品マスタの一意キーが特定できません", Me.Text)
            End If
        End With
        ' Ver6.0.0 11.5月9日出荷対応 end

        ' Ver 6.0.0 
        Select Case ITZ99Z.p_intChainMod
            ' Chain modes 2 and 9 cap key 1 at 9 characters whatever the unique key is, overriding
            ' the 13 or 20 set above.
            Case 2, 9
                Me.cbo_KEY1.MaxLength = 9
        End Select

        ' Ver 8.5.2 カナ入力制限無し
        Select Case ITZ99Z.p_intChainMod
            ' Chain mode 9 opens the product name field in half-width katakana input mode.
            Case 9
                ' 20120328七五三用追加
                Me.txt_SHO_NM.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
            Case Else
        End Select

        '画面表示制御
        LP_SetDisplayStatus()


        '画面初期化
        LP_InitForm()

        'セットした設定で画面表示
        Me.Refresh()
        '操作履歴の書込み
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")
    End Sub

    '########################################
    '機能　：　閉じる処理
    '機能説明：閉じる処理を行う
    '備考　：　
    '########################################
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    '########################################
    '機能　：　閉じた後の処理
    '機能説明：閉じた後の処理を行う
    '備考　：　
    '########################################
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        '設定ファイルの削除            
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ITE01")
        ' Both DropConfData calls release the ITE01 config data, the second also passing
        ' CLSITE011, before the end of the screen is written to the operation history.
        ITZ99Z.p_ITZ09E.DropConfData("ITEP", "ITE01", "CLSITE011")
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    '########################################
    '機能　：　業務ボタンが押された時の処理
    '機能説明：各種業務を行う。新規、修正、削除などの処理を行う
    '　　　　：チェーン別に振り分けを行いコマンドの判断をする。
    '備考　：　 
    '########################################
    Protected Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        '---------------------------------------------------------------------
        'ABSTRACT  : Toolbar By Button Number
        'RETURN    : None
        '----------------------------------------------------------------------

        Select Case CType(sender, System.Windows.Forms.Control).Name

            ' Both toolbars route here; the sender's control name separates the exit toolbar from
            ' the main one, and exit closes the form without any stage change.
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"

                'ボタンはインデックスで判定する
                Dim nButtonIndex As Integer
                ' Buttons are identified by position in the toolbar's collection, so reordering
                ' them changes which branch runs: 0 home, 1 new, 2 update, 3 delete, 4 OK.
                nButtonIndex = Me.ctlToolBar.Buttons.IndexOf(e.Button)



                Select Case nButtonIndex
                    ' Abandons any pending operation and returns to an empty key-entry screen
                    ' without writing anything.
                    Case 0  'HOME画面へ戻る

                        FLG_MODE = ""
                        FLG_CTL = "KEY"

                        '画面初期化
                        LP_InitForm()

                    Case 1 'NEW画面へ

                        ' FLG_MODE is set before the key check, because LP_DataReadProc reads it
                        ' to decide what counts as a successful read.
                        FLG_MODE = "NEW"
                        'キーのチェック

                        If LP_DataCheckProc() = False Then
                            ' A missing key exits before LP_SetDisplayStatus, leaving the screen
                            ' in key stage with FLG_MODE already set; pressing another operation
                            ' button simply overwrites it.
                            Exit Sub
                        End If

                        ' For NEW the read succeeds when no row exists or the row is soft-deleted;
                        ' an existing live row, or a query that cannot be opened, makes it fail,
                        ' so message 11 is shown and the stage stays KEY.
                        If LP_DataReadProc() = True Then
                            'データが読みこまれたので確定した
                            FLG_CTL = "DATA"
                        Else
                            ITZ99Z.p_ITZ09C.ShowMsgBox(11, Nothing, Me.Text)
                        End If

                    Case 2 '修正

                        FLG_MODE = "UPDATE"
                        'キーのチェック


                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        End If

                        ' For UPDATE the read succeeds only for an existing live row and fills the
                        ' data fields; a missing or soft-deleted row leads to message 10 and the
                        ' stage stays KEY.
                        If LP_DataReadProc() = True Then

                            FLG_CTL = "DATA"
                        Else
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        End If

                    Case 3 '削除

                        ' DELETE goes through the same read as UPDATE, so the record is loaded and
                        ' shown before OK marks it deleted.
                        FLG_MODE = "DELETE"
                        'キーのチェック


                        If LP_DataCheckProc() = False Then
                            Exit Sub
                        End If

                        If LP_DataReadProc() = True Then

                            FLG_CTL = "DATA"
                        Else
                            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                        End If

                    Case 4 'OK

                        ' strNow is built once per OK press, before validation; when the year
                        ' string is shorter than four characters the date is built instead through
                        ' GetSeireki with the p_dsiTeranConf table and EditDateSrash, and both
                        ' paths append the time as HH:mm:ss.
                        If Format(Date.Now, "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
                        Else
                            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
                        End If

                        'データのチェック
                        If LP_DataCheckProc() = False Then
                            ' With FLG_CTL at DATA the check now covers keys 2 and 3 and the
                            ' product name instead of key 1; on failure the screen stays in data
                            ' stage so the user can correct the fields.
                            Exit Sub
                        End If

                        Select Case FLG_MODE
                            Case "NEW"

                                ' A NEW key that matched a soft-deleted row revives that row
                                ' through LP_UpdateProc instead of inserting, since the row is
                                ' still in the table.
                                If FLG_LD = "LD" Then
                                    'データが削除されていたのでデータの更新としてみる

                                    If LP_UpdateProc() = False Then
                                        'DBエラー
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)

                                    End If

                                Else
                                    'インサート
                                    If LP_InsertProc() = False Then
                                        'DBエラー
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(6, Nothing, Me.Text)
                                    End If
                                End If
                            Case "UPDATE"

                                ' Write failures show a message per operation, 6 for either NEW
                                ' path, 7 for update and 8 for delete, but the flow continues to
                                ' the reset below.
                                If LP_UpdateProc() = False Then
                                    'DBエラー
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(7, Nothing, Me.Text)

                                End If
                            Case "DELETE"
                                If LP_DeleteProc() = False Then
                                    'DBエラー
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(8, Nothing, Me.Text)
                                End If

                            Case Else
                                '処理なし
                        End Select
                        ' Success or failure, OK ends in key stage with a cleared form, so data
                        ' entered before a failed write is not kept on screen.
                        FLG_CTL = "KEY"
                        FLG_MODE = ""
                        '画面初期化
                        LP_InitForm()

                    ' Unknown indices do nothing here; the display refresh below still runs after
                    ' every main toolbar click that did not exit early.
                    Case Else


                End Select
                '画面表示制御
                Call LP_SetDisplayStatus()
            Case Else
        End Select


    End Sub
    '########################################
    '機能　：　画面入力制御処理
    '機能説明：各ボタン、項目を制御する  
    '　　　　  
    '備考　：　 
    '########################################
    Private Sub LP_SetDisplayStatus()

        ' Enables controls from FLG_CTL and FLG_MODE; any other FLG_CTL value leaves every control
        ' as it was.
        Select Case FLG_CTL
            Case "KEY" 'キーの入力段階
                ' In key stage only the key panel and the operation buttons are usable, and OK
                ' stays disabled until a read succeeds.
                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbNew.Enabled = True
                Me.tbbUpdate.Enabled = True
                Me.tbbDelete.Enabled = True
                Me.tbbCommit.Enabled = False
                ctlKeyPanel.Enabled = True
                ctlDataPanel.Enabled = False


            ' In data stage the operation buttons are locked so FLG_MODE cannot change mid-edit,
            ' while Home and Exit stay available to abandon the operation.
            Case "DATA" 'データ入力段階
                Me.tbbExit.Enabled = True
                Me.tbbHome.Enabled = True
                Me.tbbNew.Enabled = False
                Me.tbbUpdate.Enabled = False
                Me.tbbDelete.Enabled = False
                Me.tbbCommit.Enabled = True
                ctlKeyPanel.Enabled = False
                ' DELETE keeps the data panel disabled, so the loaded record is only shown for
                ' confirmation and cannot be edited before it is marked deleted.
                If FLG_MODE = "DELETE" Then
                    ctlDataPanel.Enabled = False
                Else
                    ctlDataPanel.Enabled = True

                    Me.lbl_BUN_CD.Enabled = True

                End If

            Case Else
                '処理なし
        End Select
    End Sub

    '########################################
    '名称　： 画面初期化処理 
    '機能　：　画面表示を初期化する
    '返り値： 
    '機能説明：  
    '備考：  
    '########################################
    Private Sub LP_InitForm()

        'キーのクリア
        Me.cbo_KEY1.Text = ""
        Me.cbo_KEY2.Text = ""
        Me.cbo_KEY3.Text = ""

        'データのクリア


        Me.txt_BUN_CD.Text = ""
        ' Numeric inputs are reset to 0 rather than left empty, so a NEW record starts with zero
        ' quantities and prices.
        Me.txt_SHO_NM.Text = ""
        Me.txt_SHO_KKK.Text = ""
        Me.txt_SHO_IRO.Text = ""
        Me.txt_SHO_SIZ.Text = ""
        Me.num_IRISU.Text = 0
        Me.txt_TANI.Text = ""
        Me.num_GEN_TAN.Text = 0
        Me.num_BAI_TAN.Text = 0
        Me.num_OPT_TAN.Text = 0
        ' The registration and update date boxes are cleared here and locked just below; only
        ' LP_DataReadProc fills them.
        Me.txt_ADD_DT.Text = ""
        Me.txt_UPD_DT.Text = ""


        'コントロールロック

        ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_ADD_DT)
        ITZ99Z.p_ITZ09C.SetCtlLock(Me.txt_UPD_DT)

        'エラー解除

        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_KEY1)
        ' Together with key 1 above, these are all the controls LP_DataCheckProc can mark, so no
        ' error mark survives a reset.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_KEY2)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cbo_KEY3)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_SHO_NM)

        ' The box count and code kind fields are reset too, though only some chain modes fill or
        ' store them.
        Me.num_BANDSU.Text = 0
        Me.txt_SHO_KBN.Text = ""
    End Sub

    '########################################
    '名称　： データ読込み処理 
    '機能　：データ読込み処理を行う。コマンドによりキー読込み処理
    '返り値： 
    '機能説明： キーの登録があればデータを取得する 
    '備考：  
    '########################################
    Private Function LP_DataReadProc() As Boolean
        '---------------------------------------------------------------------
        'ABSTRACT  : 読込み処理
        'RETURN    : True  : メニュー表示
        '            False : エラー
        '----------------------------------------------------------------------

        Dim strSQL As String
        ' Selects the ITMSHO row for the current chain and vendor codes plus the parsed unique
        ' key; besides the return value, the read sets FLG_LD and strSHO_CD for the later write.
        strSQL = ""
        strSQL = strSQL & "SELECT * FROM ITMSHO " '商品マスタから商品コード
        strSQL = strSQL & "WHERE SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strSQL = strSQL & "AND   SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"

        'キーの分解を行う

        Dim nStr_Pos As Integer
        ' Only the text before the first colon is the key: 'A123:Cup' gives position 5 and key
        ' 'A123'; with no colon the position becomes length plus one, so 'A123' gives 5 and is
        ' taken whole.
        nStr_Pos = InStr(Trim(Me.cbo_KEY1.Text), ":")
        If nStr_Pos = 0 Then
            nStr_Pos = Len(Trim(Me.cbo_KEY1.Text)) + 1
        End If
        ' strSHO_CD is stored after SQEdit, so the write procedures place it into their SQL
        ' without escaping it again.
        Me.strSHO_CD = ITE099.SQEdit(Mid(Trim(Me.cbo_KEY1.Text), 1, nStr_Pos - 1))

        ' The key value is compared against the column named by SHO_UNIQUE_KEY, the same column
        ' the writes later use in their WHERE clause.
        Select Case ITZ99Z.SHO_UNIQUE_KEY
            Case "JAN_CD"
                strSQL = strSQL & "AND   SHO_JAN_CD = '" & strSHO_CD & "'"
            Case "SHO_CD"
                strSQL = strSQL & "AND   SHO_SHO_CD = '" & strSHO_CD & "'"
            Case "HSH_CD"
                strSQL = strSQL & "AND   SHO_HSH_CD = '" & strSHO_CD & "'"
        End Select
        With ITZ99Z.p_ITZ09D
            ' Every return path below closes p_oleRdr before returning, so the shared reader is
            ' free for the next query.
            If .OpenReader(.p_oleRdr, strSQL) Then
                If .p_oleRdr.Read Then
                    'データが取得できた場合
                    If .GetDouble(.p_oleRdr, "SHO_DEL_F") = 0 Then
                        FLG_LD = ""
                    Else
                        'データは削除されている
                        FLG_LD = "LD"

                    End If

                    If FLG_LD = "LD" Then
                        ' A soft-deleted row counts as not found for UPDATE and DELETE, so the
                        ' caller shows message 10.
                        If FLG_MODE = "UPDATE" Or FLG_MODE = "DELETE" Then
                            .p_oleRdr.Close()
                            Return False
                        Else
                            'このフラグをもとにInsertかUpdateが判定される
                            If ITZ99Z.p_intChainMod = CInt("3") Then
                                strSHO_CD2 = Me.cbo_KEY1.Text
                                If strSHO_CD2.Length = 7 Then
                                    Me.txt_SHO_KBN.Text = "P"
                                ElseIf strSHO_CD2.Length = 8 Or strSHO_CD2.Length = 13 Then
                                    Me.txt_SHO_KBN.Text = "J"
                                Else
                                    Me.txt_SHO_KBN.Text = ""
                                End If
                            End If
                            .p_oleRdr.Close()
                            Return True
                        End If
                    ElseIf FLG_LD = "" And FLG_MODE = "NEW" Then
                        .p_oleRdr.Close()
                        Return False
                    Else
                        'ユニークキーによって取得したデータをキーに設定する。
                        Select Case ITZ99Z.SHO_UNIQUE_KEY
                            Case "JAN_CD"
                                Me.cbo_KEY2.Text = IIf(.GetString(.p_oleRdr, "SHO_SHO_CD") = String.Empty, Space(20), .GetString(.p_oleRdr, "SHO_SHO_CD"))
                                Me.cbo_KEY3.Text = IIf(.GetString(.p_oleRdr, "SHO_HSH_CD") = String.Empty, Space(20), .GetString(.p_oleRdr, "SHO_HSH_CD"))
                            Case "SHO_CD"
                                Me.cbo_KEY2.Text = IIf(.GetString(.p_oleRdr, "SHO_JAN_CD") = String.Empty, Space(20), .GetString(.p_oleRdr, "SHO_JAN_CD"))
                                Me.cbo_KEY3.Text = IIf(.GetString(.p_oleRdr, "SHO_HSH_CD") = String.Empty, Space(20), .GetString(.p_oleRdr, "SHO_HSH_CD"))
                            Case "HSH_CD"
                                ' ver.1.8.1.0 change start（拡張で半角のトリムがされない為）
                                Select Case ITZ99Z.p_intChainMod
                                    ' Chain mode 9 shows the JAN code trimmed, without space
                                    ' padding, and leaves key 3 unfilled.
                                    Case 9
                                        Me.cbo_KEY2.Text = .GetString(.p_oleRdr, "SHO_JAN_CD").Trim
                                    Case Else
                                        Me.cbo_KEY2.Text = IIf(.GetString(.p_oleRdr, "SHO_JAN_CD") = String.Empty, Space(20), .GetString(.p_oleRdr, "SHO_JAN_CD"))
                                        Me.cbo_KEY3.Text = IIf(.GetString(.p_oleRdr, "SHO_SHO_CD") = String.Empty, Space(20), .GetString(.p_oleRdr, "SHO_SHO_CD"))

                                End Select

                            Case Else

                        End Select

                        ' ver.1.4.0.0 add start 2013/02/04（納品書・請求書に商品コード区分の印字対応）
                        ' 商品コード区分を取得
                        ' 長さにより判定する
                        Select Case ITZ99Z.p_intChainMod
                            ' Chain mode 3 derives the code kind from key length: 7 characters
                            ' give P, 8 or 13 give J, anything else empty; for example a
                            ' 13-character key such as 4901234567894 gives J.
                            Case CInt("3")
                                Select Case FLG_MODE
                                    Case "NEW"
                                        strSHO_CD2 = Me.cbo_KEY1.Text
                                    Case Else
                                        strSHO_CD2 = strSHO_CD
                                End Select
                                If strSHO_CD2.Length = 7 Then
                                    '7桁の場合は、自社商品コード
                                    Me.txt_SHO_KBN.Text = "P"
                                ElseIf strSHO_CD2.Length = 8 Or strSHO_CD2.Length = 13 Then
                                    '8桁・13桁はJANコードとする
                                    Me.txt_SHO_KBN.Text = "J"
                                Else
                                    Me.txt_SHO_KBN.Text = ""
                                End If

                            ' Chain mode 8 reads the code kind stored in SHO_FIL_CHR1 instead of
                            ' deriving it.
                            Case 8
                                '管理者が商品コード区分を直接設定する
                                Me.txt_SHO_KBN.Text = .GetString(.p_oleRdr, "SHO_FIL_CHR1")

                            Case Else

                        End Select
                        ' ver.1.4.0.0 add end 2013/02/04（納品書・請求書に商品コード区分の印字対応）

                        Me.txt_BUN_CD.Text = .GetString(.p_oleRdr, "SHO_BUN_CD")
                        Me.txt_SHO_NM.Text = .GetString(.p_oleRdr, "SHO_SHO_NM")

                        ' Ver1.8.0.0 add start 2013/10/31
                        Select Case ITZ99Z.p_intChainMod
                            ' Chain mode 1 shows the spec from SHO_FIL_CHR1 rather than
                            ' SHO_SHO_KKK, the same column LP_UpdateProc writes it to for that
                            ' mode.
                            Case 1
                                Me.txt_SHO_KKK.Text = .GetString(.p_oleRdr, "SHO_FIL_CHR1")
                            Case Else
                                Me.txt_SHO_KKK.Text = .GetString(.p_oleRdr, "SHO_SHO_KKK")

                        End Select
                        ' Ver1.8.0.0 add end 2013/10/31

                        Me.txt_SHO_IRO.Text = .GetString(.p_oleRdr, "SHO_SHO_IRO")
                        Me.txt_SHO_SIZ.Text = .GetString(.p_oleRdr, "SHO_SHO_SIZ")
                        Me.num_IRISU.Text = .GetDouble(.p_oleRdr, "SHO_IRISU")

                        Me.txt_TANI.Text = .GetString(.p_oleRdr, "SHO_TANI")
                        Me.num_GEN_TAN.Text = .GetDouble(.p_oleRdr, "SHO_GEN_TAN")
                        Me.num_BAI_TAN.Text = .GetDouble(.p_oleRdr, "SHO_BAI_TAN")
                        ' Ver1.8.0.0 add start 2013/10/31
                        Select Case ITZ99Z.p_intChainMod
                            ' Chain mode 1 shows the option price from SHO_FIL_NUM1 instead of
                            ' SHO_OPT_TAN.
                            Case 1
                                Me.num_OPT_TAN.Text = .GetDouble(.p_oleRdr, "SHO_FIL_NUM1")
                            Case Else
                                Me.num_OPT_TAN.Text = .GetDouble(.p_oleRdr, "SHO_OPT_TAN")
                        End Select
                        ' Ver1.8.0.0 add end 2013/10/31

                        Me.txt_ADD_DT.Text = VB.Format(.GetDate(.p_oleRdr, "SHO_ADD_DT"), "F")
                        Me.txt_UPD_DT.Text = VB.Format(Now, "F")

                        Select Case ITZ99Z.p_intChainMod
                            ' Chain mode 2 shows the delivery box count stored in SHO_FIL_NUM1.
                            Case 2
                                ' 商品マスタの納品箱数を引き取る
                                Me.num_BANDSU.Text = .GetInt(.p_oleRdr, "SHO_FIL_NUM1")
                            Case Else

                        End Select

                        .p_oleRdr.Close()
                        Return True
                    End If
                Else
                    '取得できなかった場合
                    .p_oleRdr.Close()
                    ' With no row, FLG_LD is cleared so that OK in NEW mode inserts.
                    FLG_LD = ""
                    ' Only NEW accepts a missing row; chain mode 3 derives the code kind from the
                    ' raw key text with the same length rule used above.
                    If FLG_MODE = "NEW" Then
                        ' ver.1.4.0.0 add start 2013/02/04（納品書・請求書に商品コード区分の印字対応）
                        If ITZ99Z.p_intChainMod = CInt("3") Then
                            '区分を表示
                            strSHO_CD2 = Me.cbo_KEY1.Text
                            ' 商品コードの長さで判定する
                            If strSHO_CD2.Length = 7 Then
                                ' 7桁の場合は、自社商品コード
                                Me.txt_SHO_KBN.Text = "P"
                            ElseIf strSHO_CD2.Length = 8 Or strSHO_CD2.Length = 13 Then
                                ' 8桁・13桁はJANコード扱い
                                Me.txt_SHO_KBN.Text = "J"
                            Else
                                Me.txt_SHO_KBN.Text = ""
                            End If
                        End If
                        ' ver.1.4.0.0 add end 2013/02/04（納品書・請求書に商品コード区分の印字対応）
                        Return True
                    Else
                        ' UPDATE and DELETE need an existing row, so a missing one fails the read.
                        Return False
                    End If
                End If
            Else
                ' If the query cannot be opened, message 5 is shown and the read fails for every
                ' mode, after which the caller shows its own message too.
                ITZ99Z.p_ITZ09C.ShowMsgBox(5, Nothing, Me.Text)
                'データベースエラーの表示
                .p_oleRdr.Close()
                Return False
            End If
        End With

    End Function

    '########################################
    '名称　： インサート関数
    '機能　： データのインサートを行う
    '返り値： 
    '機能説明：  
    '備考：  
    '########################################
    Private Function LP_InsertProc() As Boolean

        Dim strSQL As String

        '表示されていないキーは、キー１の値を設定する
        If Not cbo_KEY2.Visible Then
            ' Hidden keys 2 and 3 copy the full cbo_KEY1 text, so every code column receives a
            ' value; LP_UpdateProc instead leaves hidden columns untouched.
            cbo_KEY2.Text = cbo_KEY1.Text
        End If
        If Not cbo_KEY3.Visible Then
            cbo_KEY3.Text = cbo_KEY1.Text
        End If

        Select Case ITZ99Z.p_intChainMod
            Case 9
                ' Chain mode 9 does not require key 2, and a blank one is written as a single
                ' space rather than an empty string.
                If cbo_KEY2.Text.Trim() = "" Then
                    cbo_KEY2.Text = " "
                End If
        End Select

        '商品マスタへの登録

        strSQL = "INSERT INTO ITMSHO VALUES("
        ' Values are positional, so their order must follow the ITMSHO column order; the three
        ' code cases show that order as JAN, SHO, HSH right after the chain and vendor codes.
        strSQL = strSQL & "'" & ITZ99Z.p_strChainCD & "',"
        strSQL = strSQL & "'" & ITZ99Z.p_strVenderCD & "',"

        ' strSHO_CD fills the unique key's slot and is already escaped; the other two slots take
        ' keys 2 and 3 in that column order.
        Select Case ITZ99Z.SHO_UNIQUE_KEY
            Case "JAN_CD"
                strSQL = strSQL & "'" & strSHO_CD & "',"
                strSQL = strSQL & "'" & ITE099.SQEdit(cbo_KEY2.Text) & "',"
                strSQL = strSQL & "'" & ITE099.SQEdit(cbo_KEY3.Text) & "',"
            Case "SHO_CD"
                strSQL = strSQL & "'" & ITE099.SQEdit(cbo_KEY2.Text) & "',"
                strSQL = strSQL & "'" & strSHO_CD & "',"
                strSQL = strSQL & "'" & ITE099.SQEdit(cbo_KEY3.Text) & "',"
            Case "HSH_CD"
                strSQL = strSQL & "'" & ITE099.SQEdit(cbo_KEY2.Text) & "',"
                strSQL = strSQL & "'" & ITE099.SQEdit(cbo_KEY3.Text) & "',"
                strSQL = strSQL & "'" & strSHO_CD & "',"
            Case Else

        End Select

        strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_SHO_NM.Text) & "',"

        Select Case ITZ99Z.p_intChainMod
            ' Chain mode 1 leaves the spec slot empty, because its spec is written to the spare
            ' text slot further down.
            Case 1
                ' 該当チェーンは使用不可なために発生
                strSQL = strSQL & "'" & "" & "',"
            Case Else
                strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_SHO_KKK.Text) & "',"
        End Select

        strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_SHO_IRO.Text) & "',"
        strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_SHO_SIZ.Text) & "',"
        ' Numeric inputs are written unquoted from ValueText, while text inputs are quoted after
        ' SQEdit.
        strSQL = strSQL & Me.num_IRISU.ValueText & ","
        strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_TANI.Text) & "',"
        strSQL = strSQL & Me.num_GEN_TAN.ValueText & ","
        strSQL = strSQL & Me.num_BAI_TAN.ValueText & ","
        strSQL = strSQL & Me.num_OPT_TAN.ValueText & ","
        strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_BUN_CD.Text) & "',"
        ' Ver1.8.0.0 add start 2013/10/31
        Select Case ITZ99Z.p_intChainMod
            ' The first spare text slot carries the spec for chain mode 1 and the code kind for
            ' modes 3 and 8, and is empty otherwise; the slot after it is always empty.
            Case 1
                strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_SHO_KKK.Text) & "',"
            Case 3, 8
                strSQL = strSQL & "'" & ITE099.SQEdit(Me.txt_SHO_KBN.Text) & "',"
            Case Else
                strSQL = strSQL & "'" & "" & "',"
        End Select
        strSQL = strSQL & "'" & "" & "',"
        ' Ver1.8.0.0 add end 2013/10/31

        ' 納品箱数を設定 
        Select Case ITZ99Z.p_intChainMod
            ' Only chain mode 2 stores the delivery box count; every other mode writes 0.
            Case 2
                strSQL = strSQL & Me.num_BANDSU.ValueText & ","
            Case Else
                strSQL = strSQL & "0" & ","
        End Select

        strSQL = strSQL & "0" & ","
        strSQL = strSQL & "1" & ","
        ' Both timestamps come from strNow, which the OK handler sets before it calls this.
        strSQL = strSQL & "'" & strNow & "',"
        strSQL = strSQL & "1" & ","
        strSQL = strSQL & "'" & strNow & "',"
        strSQL = strSQL & "0" & ")"

        ' The insert runs in its own transaction, committed when Execute succeeds and rolled back
        ' otherwise, and that outcome is the return value.
        ITZ99Z.p_ITZ09D.BeginTrans()
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            LP_InsertProc = True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            LP_InsertProc = False
        End If

    End Function

    '########################################
    '名称　： アップデート関数
    '機能　： データの更新を行う
    '返り値： 
    '機能説明：  
    '備考：  
    '########################################
    Private Function LP_UpdateProc() As Boolean

        Dim strSQL As String

        Select Case ITZ99Z.p_intChainMod
            Case 9
                ' Same single-space rule for a blank key 2 in chain mode 9 as on insert.
                If cbo_KEY2.Text.Trim() = "" Then
                    cbo_KEY2.Text = " "
                End If
        End Select

        strSQL = "UPDATE ITMSHO SET "

        ' Only visible keys 2 and 3 are written and hidden ones keep their stored codes; each
        ' clause ends with a comma, which is valid because the product name clause follows.
        Select Case ITZ99Z.SHO_UNIQUE_KEY
            Case "JAN_CD"
                If cbo_KEY2.Visible Then
                    strSQL = strSQL & "SHO_SHO_CD = '" & ITE099.SQEdit(cbo_KEY2.Text) & "',"
                End If
                If cbo_KEY3.Visible Then
                    strSQL = strSQL & "SHO_HSH_CD = '" & ITE099.SQEdit(cbo_KEY3.Text) & "',"
                End If
            Case "SHO_CD"
                If cbo_KEY2.Visible Then
                    strSQL = strSQL & "SHO_JAN_CD = '" & ITE099.SQEdit(cbo_KEY2.Text) & "',"
                End If
                If cbo_KEY3.Visible Then
                    strSQL = strSQL & "SHO_HSH_CD = '" & ITE099.SQEdit(cbo_KEY3.Text) & "',"
                End If
            Case "HSH_CD"
                If cbo_KEY2.Visible Then
                    strSQL = strSQL & "SHO_JAN_CD = '" & ITE099.SQEdit(cbo_KEY2.Text) & "',"
                End If
                If cbo_KEY3.Visible Then
                    strSQL = strSQL & "SHO_SHO_CD = '" & ITE099.SQEdit(cbo_KEY3.Text) & "',"
                End If
        End Select

        strSQL = strSQL & "SHO_SHO_NM = '" & ITE099.SQEdit(Me.txt_SHO_NM.Text) & "',"

        Select Case ITZ99Z.p_intChainMod
            ' Chain mode 1 writes the spec to SHO_FIL_CHR1 and leaves SHO_SHO_KKK unchanged.
            Case 1
                strSQL = strSQL & "SHO_FIL_CHR1 = '" & ITE099.SQEdit(Me.txt_SHO_KKK.Text) & "',"
            Case Else
                strSQL = strSQL & "SHO_SHO_KKK = '" & ITE099.SQEdit(Me.txt_SHO_KKK.Text) & "',"
        End Select

        strSQL = strSQL & "SHO_SHO_IRO = '" & ITE099.SQEdit(Me.txt_SHO_IRO.Text) & "',"
        strSQL = strSQL & "SHO_SHO_SIZ = '" & ITE099.SQEdit(Me.txt_SHO_SIZ.Text) & "',"
        strSQL = strSQL & "SHO_IRISU = " & Me.num_IRISU.ValueText & ","
        strSQL = strSQL & "SHO_TANI = '" & ITE099.SQEdit(Me.txt_TANI.Text) & "',"
        strSQL = strSQL & "SHO_GEN_TAN = " & Me.num_GEN_TAN.ValueText & ","
        strSQL = strSQL & "SHO_BAI_TAN = " & Me.num_BAI_TAN.ValueText & ","
        strSQL = strSQL & "SHO_OPT_TAN = " & Me.num_OPT_TAN.ValueText & ","
        strSQL = strSQL & "SHO_BUN_CD = '" & ITE099.SQEdit(Me.txt_BUN_CD.Text) & "',"

        ' Mode 2 stores the box count in SHO_FIL_NUM1, and modes 3 and 8 store the code kind in
        ' SHO_FIL_CHR1; other modes leave those columns as they are.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                ' 納品箱数を設定
                strSQL = strSQL & "SHO_FIL_NUM1 = " & Me.num_BANDSU.ValueText & ","
            Case 3, 8
                ' 商品コード区分を設定
                strSQL = strSQL & "SHO_FIL_CHR1 = '" & ITE099.SQEdit(Me.txt_SHO_KBN.Text) & "',"
        End Select

        ' FLG_LD is LD here only for NEW on a soft-deleted row, which is re-registered with a
        ' fresh registration flag and date.
        If FLG_LD = "LD" Then
            '削除されていたデータは登録し直す
            strSQL = strSQL & "SHO_ADD_KBN = 1,"
            strSQL = strSQL & "SHO_ADD_DT = '" & strNow & "',"
        End If

        strSQL = strSQL & "SHO_UPD_KBN = 1,"
        strSQL = strSQL & "SHO_UPD_DT = '" & strNow & "',"
        ' SHO_DEL_F is reset to 0 on every update, which is what revives a soft-deleted row; plain
        ' updates reach here only for live rows, so for them it stays 0.
        strSQL = strSQL & "SHO_DEL_F = 0"

        strSQL = strSQL & " WHERE "

        strSQL = strSQL & "SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
        strSQL = strSQL & "SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' AND "

        ' The row is found by strSHO_CD from the preceding read, not by the current key 1 text;
        ' the key panel is disabled during data stage, so the two match.
        Select Case ITZ99Z.SHO_UNIQUE_KEY
            Case "JAN_CD"
                strSQL = strSQL & "SHO_JAN_CD = '" & strSHO_CD & "'"
            Case "SHO_CD"
                strSQL = strSQL & "SHO_SHO_CD = '" & strSHO_CD & "'"
            Case "HSH_CD"
                strSQL = strSQL & "SHO_HSH_CD = '" & strSHO_CD & "'"
        End Select

        ' Same commit or rollback pattern as LP_InsertProc.
        ITZ99Z.p_ITZ09D.BeginTrans()
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            LP_UpdateProc = True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()
            LP_UpdateProc = False
        End If

    End Function

    '########################################
    '名称　： デリート関数
    '機能　： 削除フラグを設定する
    '返り値： 
    '機能説明：  
    '備考：  
    '########################################
    Private Function LP_DeleteProc() As Boolean

        Dim strSQL As String

        ' Deletion is a soft delete: the row stays with SHO_DEL_F set to 1 and a new update stamp,
        ' so a later NEW on the same key finds it and revives it.
        strSQL = "UPDATE ITMSHO SET "

        strSQL = strSQL & "SHO_UPD_KBN = 1,"
        strSQL = strSQL & "SHO_UPD_DT = '" & strNow & "', "
        strSQL = strSQL & "SHO_DEL_F = 1"

        strSQL = strSQL & " WHERE "

        strSQL = strSQL & "SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "' AND "
        strSQL = strSQL & "SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "' AND "


        ' Matched on strSHO_CD from the preceding read, like LP_UpdateProc.
        Select Case ITZ99Z.SHO_UNIQUE_KEY
            Case "JAN_CD"
                strSQL = strSQL & "SHO_JAN_CD = '" & strSHO_CD & "'"
            Case "SHO_CD"
                strSQL = strSQL & "SHO_SHO_CD = '" & strSHO_CD & "'"
            Case "HSH_CD"
                strSQL = strSQL & "SHO_HSH_CD = '" & strSHO_CD & "'"
        End Select

        ITZ99Z.p_ITZ09D.BeginTrans()
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            ITZ99Z.p_ITZ09D.CommitTrans()
            LP_DeleteProc = True
        Else
            ITZ99Z.p_ITZ09D.RollbackTrans()

            LP_DeleteProc = False
        End If

    End Function

    '########################################
    '名称　： データチェック処理 
    '機能　： 
    '返り値： 
    '機能説明：  
    '備考：  
    '########################################
    Private Function LP_DataCheckProc() As Boolean
        '---------------------------------------------------------------------
        'ABSTRACT  : データチェック処理
        '            キーの項目について入力されているかのチェックをする
        '            表示している必須入力項目がすべて入力されているか？
        '            未入力の項目があった場合にエラーコントロールコレクションにコントロールオブジェクト
        '            を追加し、エラーコントロールセットを返す
        'RETURN    : True  : チェックOK
        '            False : エラーあり
        '----------------------------------------------------------------------
        Dim objErrorColl As VB.Collection             '//エラーコントロールコレクション

        ' Controls that fail a check are collected with their message in Tag, and SetCtlError
        ' receives the collection even when it is empty.
        objErrorColl = New VB.Collection
        '//チェックIN:キー項目

        If FLG_CTL = "KEY" Then
            'キーのチェック

            ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_KEY1)
            ' In key stage only key 1 is checked, and only when visible; a blank or space-only
            ' entry fails.
            If Me.cbo_KEY1.Visible = True Then
                If VB.Trim(Me.cbo_KEY1.Text) = String.Empty Then
                    Me.cbo_KEY1.Tag = "キー項目は必須入力です"
                    objErrorColl.Add(cbo_KEY1)
                End If
            End If
        Else

            ' In data stage the error marks on keys 2, 3 and the name are cleared before
            ' rechecking, so a corrected field loses its mark.
            ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_KEY2)
            ITZ99Z.p_ITZ09C.ReleaseCtlError(cbo_KEY3)

            ITZ99Z.p_ITZ09C.ReleaseCtlError(txt_SHO_NM)

            Select Case ITZ99Z.p_intChainMod
                ' Chain mode 9 skips the key 2 check; the write procedures then store a blank key
                ' 2 as a single space.
                Case 9
                    ' 必須チェックをしない。
                Case Else
                    If cbo_KEY2.Visible = True Then
                        If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY2) Then
                            cbo_KEY2.Tag = "必須項目に入力してください"
                            objErrorColl.Add(cbo_KEY2)
                        End If
                    End If
            End Select
            ' Key 3 is checked only when visible, while the product name is required in every
            ' data-stage check.
            If cbo_KEY3.Visible = True Then
                If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.cbo_KEY3) Then
                    cbo_KEY3.Tag = "必須項目に入力してください"
                    objErrorColl.Add(cbo_KEY3)
                End If
            End If

            If Not ITZ99Z.p_ITZ09C.TextInputCheck(Me.txt_SHO_NM) Then
                Me.txt_SHO_NM.Tag = "品名は必須入力です"
                objErrorColl.Add(txt_SHO_NM)
            End If

        End If

        '//エラーバックによる処理(チェックIN)
        ITZ99Z.p_ITZ09C.SetCtlError(objErrorColl)
        ' The check passes only when nothing was collected.
        If objErrorColl.Count = 0 Then

            Return True
        Else
            Return False
        End If

    End Function

    '##############################################################
    '機能           ComboBoxカスタムコントロール
    '機能説明       ドロップダウンリストが開いておりコントロールのスクロール中にマウス
    '　　　         クリック またはスペースキーを押した時の処理
    '##############################################################
    Private Sub cbo_KEY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_KEY1.Click, cbo_KEY2.Click, cbo_KEY3.Click
        ' strView is an untyped Object filled by the GetCboString calls; with Option Strict Off,
        ' its Clone call is resolved at run time.
        Dim strView As Object
        Dim cboname As String
        cboname = CType(sender, System.Windows.Forms.Control).Name
        ' Each click reloads the list of the clicked combo, clearing it first so the items do not
        ' pile up on those added in OnLoad; sources and lengths follow the same key mapping as
        ' OnLoad.
        Select Case cboname
            Case "cbo_KEY1"
                Select Case ITZ99Z.SHO_UNIQUE_KEY
                    Case "JAN_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringJANCD(strView, 1, "")
                        Me.cbo_KEY1.Items.Clear()
                        Me.cbo_KEY1.Items.AddRange(strView.Clone())
                        Me.cbo_KEY1.MaxLength = 13
                    Case "SHO_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringSHOCD(strView, 1, "")
                        Me.cbo_KEY1.Items.Clear()
                        Me.cbo_KEY1.Items.AddRange(strView.Clone())
                        Me.cbo_KEY1.MaxLength = 20
                    Case "HSH_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringHSHCD(strView, 1, "")
                        Me.cbo_KEY1.Items.Clear()
                        Me.cbo_KEY1.Items.AddRange(strView.Clone())
                        Select Case ITZ99Z.p_intChainMod
                            ' On reload, chain modes 2 and 9 cap key 1 at 9 characters, as in
                            ' OnLoad.
                            Case 2, 9
                                Me.cbo_KEY1.MaxLength = 9
                            Case Else
                                Me.cbo_KEY1.MaxLength = 20
                        End Select

                End Select
                ' Chain modes 2 and 9 end with the 9-character cap on key 1 for every unique key,
                ' matching the cap applied at the end of OnLoad.
                Select Case ITZ99Z.p_intChainMod
                    Case 2, 9
                        Me.cbo_KEY1.MaxLength = 9
                End Select
            Case "cbo_KEY2"
                Select Case ITZ99Z.SHO_UNIQUE_KEY
                    Case "JAN_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringSHOCD(strView, 0, "")
                        Me.cbo_KEY2.Items.Clear()
                        Me.cbo_KEY2.Items.AddRange(strView.Clone())
                        Me.cbo_KEY2.MaxLength = 20
                    Case "SHO_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringJANCD(strView, 0, "")

                        Me.cbo_KEY2.Items.Clear()
                        Me.cbo_KEY2.Items.AddRange(strView.Clone())
                        Me.cbo_KEY2.MaxLength = 13

                    Case "HSH_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringJANCD(strView, 0, "")

                        Me.cbo_KEY2.Items.Clear()
                        Me.cbo_KEY2.Items.AddRange(strView.Clone())
                        Me.cbo_KEY2.MaxLength = 13
                End Select
            Case "cbo_KEY3"
                Select Case ITZ99Z.SHO_UNIQUE_KEY
                    Case "JAN_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringHSHCD(strView, 0, "")
                        Me.cbo_KEY3.Items.Clear()
                        Me.cbo_KEY3.Items.AddRange(strView.Clone())
                        Me.cbo_KEY3.MaxLength = 20
                    Case "SHO_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringHSHCD(strView, 0, "")
                        Me.cbo_KEY3.Items.Clear()
                        Me.cbo_KEY3.Items.AddRange(strView.Clone())
                        Me.cbo_KEY3.MaxLength = 20
                    Case "HSH_CD"
                        ITZ99Z.p_ITZ09G.GetCboStringSHOCD(strView, 0, "")
                        Me.cbo_KEY3.Items.Clear()
                        Me.cbo_KEY3.Items.AddRange(strView.Clone())
                        Me.cbo_KEY3.MaxLength = 20
                End Select
            Case Else
        End Select
    End Sub

End Class
