''' <summary>
''' Runs a numbered initial-setup wizard of 14 or 15 steps, with the current step held in mode. Step
''' 1 registers a new user company, optionally copying settings from an existing one, and writes its
''' code and names into the shared info object that every later step reads. For steps 2 and on,
''' MakeInitDisplay redraws the panel, btnBcenter_Click opens that step's dialog and then checks
''' saved XML or database rows to decide whether it is done, and Next, Return and the menu labels
''' move between steps while btnEnabled sets which way is open. Finished steps turn red and set
''' their blnRed flag, and closing asks for confirmation unless all fifteen flags are set.
''' </summary>
Public Class frmMainWizard
    '************************************************************************************************
    '　処理概要　：初期導入ウィザードメニュー
    '　戻り値　　：
    '　機能　　　：
    '　備考　　　：
    '************************************************************************************************
    '共通変数
    Private info As New IT2ShareInfo.clsShareInfo
    '画面制御
    Private scr As New GarleDex.clsScreenCtl
    ''' <summary>
    ''' Current step number, from 1 to 15. It is declared as String, but every reader compares it or
    ''' adds to it as a number through Visual Basic's implicit conversion, so "13" + 1 stores "14"
    ''' and Select Case mode then matches Case 14. MakeInitDisplay assigns it from the requested
    ''' step, and btnNext_Click and btnReturn_Click change it by one before calling MakeInitDisplay.
    ''' </summary>
    Private mode As String

    '初期設定
    Private objSetUser As NorlaTix.FrmV7SetupUser
    ''' <summary>
    ''' Settings dialogs are created anew in btnBcenter_Click for each use, shown modally and
    ''' disposed. The fields only hold the last instance, and the integer arguments passed with info
    ''' differ per step and are passed through unchanged.
    ''' </summary>
    Private objSetCom As NorlaTix.FrmV7SetupCommon
    Private objSetChn As NorlaTix.FrmV7SetupChain

    'マスタ設定
    Private objAutNum As IT2MasterManage.FrmV7AutoNumberingMaster
    ''' <summary>
    ''' Master maintenance dialogs for steps 10 to 14. Each is created with only the shared info and
    ''' disposed as soon as ShowDialog returns, and completion is judged afterwards from the
    ''' database or from saved XML, not from the dialog.
    ''' </summary>
    Private objItmMas As IT2MasterManage.FrmV7ItemMaster  '商品マスタ
    Private objStoMas As IT2MasterManage.FrmV7StoreMaster  '納品先マスタ
    Private objBuyMas As IT2MasterManage.FrmV7BuyerMaster  '発注者マスタ
    Private objPayMas As IT2MasterManage.FrmV7PayerMaster '支払法人マスタ
    Private objSelMas As IT2MasterManage.FrmV7SellerMaster '利用会社マスタ
    '通信
    Private objComm As DranoVel.clsCommXml
    ''' <summary>
    ''' Communication objects used only by the copy path in btnPanCcag_Click. objComm is first built
    ''' for the source user to read its protocol and then rebuilt for the new user. objNeoSetInfo
    ''' supplies the install folder and system name for the per-user communication file.
    ''' </summary>
    Private objCommInfo As DranoVel.clsCommunicationInfo
    Private objNeoSetInfo As CylaNor.clsNeoSetInfo
    Private NeoProc As CylaNor.clsNeoSetInterface
    'PRIVANOLite
    Private LiteInfo As TorlaVel.clsCommInfoXmlForPrivanoLite
    Private objCommPrivano As TorlaVel.clsCommunicationPrivanoXml
    '複写処理
    Private objFrmCoCp As frmConfCopy
    ''' <summary>
    ''' Replaced on each SettingXMLRead call. Only its initWriteXml result is used there, and the
    ''' file is then read directly into a DataSet.
    ''' </summary>
    Private gnrl As WeldeVio.clsGeneralXml

    '協力会社対応_20111003
    '利用会社マスタ(協力会社)
    Private objCydevikSellerMaster As IT2MasterManage.FrmV7CydevikSellerMaster
    '商品マスタ(協力会社)
    Private objCydevikItemMasterList As IT2MasterManage.FrmV7CydevikItemMaster
    '納品先マスタ(協力会社)
    Private objCydevikPostBranchMaster As IT2MasterManage.FrmV7CydevikPostBranchMaster
    '運送店マスタ(協力会社)
    Private objCydevikTransportShopMasterr As IT2MasterManage.FrmV7CydevikTransportShopMaster
    '協力会社対応_20111003

    Private Const c_DISPLAY_ID As String = "DISP_FrmV7SetupWizard"
    ''' <summary>
    ''' Set in OnLoad from the screen title and used as the caption of most message boxes. It stays
    ''' Nothing if OnLoad fails before that point.
    ''' </summary>
    Private DISPLAY_NAME As String

    '初期導入完了判定用
    Private blnRed1 As Boolean = False
    ''' <summary>
    ''' blnRed1 to blnRed15 record which steps count as finished, one flag per step, and they are
    ''' only ever set to True. btnBcenter_Click sets them after a successful check,
    ''' MakeInitDisplay(2) sets the flag for step 1, and the copy path sets steps 1 to 6. OnLoad
    ''' sets step 15 when that step is not offered. frmMainWizard_Close skips its confirmation only
    ''' when all fifteen are True.
    ''' </summary>
    Private blnRed2 As Boolean = False
    Private blnRed3 As Boolean = False
    Private blnRed4 As Boolean = False
    Private blnRed5 As Boolean = False
    Private blnRed6 As Boolean = False
    Private blnRed7 As Boolean = False
    Private blnRed8 As Boolean = False
    Private blnRed9 As Boolean = False
    Private blnRed10 As Boolean = False
    Private blnRed11 As Boolean = False
    Private blnRed12 As Boolean = False
    Private blnRed13 As Boolean = False
    Private blnRed14 As Boolean = False
    Private blnRed15 As Boolean = False

    'メニュー説明部分
    Private strExpM2 As String = "以下のボタンより、オンラインで送受信するための登録を行います" & vbNewLine & _
                                 "通信設定を行うためには、通信設定情報が必要になります"
    ''' <summary>
    ''' Explanation texts shown in lblExplain when a step is active and its MENUn value is not
    ''' FALSE. The number in each name matches the step number.
    ''' </summary>
    Private strExpM3 As String = "以下のボタンより、各種帳票を出力するプリンタの設定を行います" & vbNewLine & _
                                 "設定を行わない場合は「通常使うプリンタ」が自動的に設定されます"

    Private strExpM4 As String = "以下のボタンより、データ受信時に自動的に商品マスタを登録するように設定することができます" & vbNewLine & _
                                 "設定を行わない場合は「新規登録を行う」が自動的に設定されます"
    Private strExpM5 As String = "以下のボタンより、利用する出荷機能を選択します" & vbNewLine & _
                                 "設定を行わない場合は「出荷伝票タイプ」が自動的に設定されます"
    Private strExpM6 As String = "以下のボタンより、各データ種の入出力レイアウト設定を行います" & vbNewLine & _
                                 "設定を行わない場合は「quateRen/AE標準レイアウト」が自動的に設定されます"
    Private strExpM7 As String = "以下のボタンより、テスト区分の設定を行います" & vbNewLine & _
                                 "設定を行わない場合は「テストモード」が自動的に設定されます"
    Private strExpM8 As String = "以下のボタンより、スケジューラの設定を行います" & vbNewLine & _
                                 "スケジューラ設定はiTERAN/AE共通の設定になります"
    Private strExpM9 As String = "以下のボタンより、自動バックアップの設定を行います" & vbNewLine & _
                                 "自動バックアップ設定はiTERAN/AE共通の設定になります"

    ''' <summary>
    ''' Steps 10 to 14 are replaced in OnLoad for CYDEVIK chain mode, so edits here do not reach that
    ''' mode.
    ''' </summary>
    Private strExpM10 As String = "以下のボタンより、自動採番マスタの設定を行います" & vbNewLine & _
                                  "自動採番マスタはデータ受信画面・電話受注入力画面にて利用します" & vbNewLine & _
                                  "※チェーンにより利用できる画面は異なります"
    Private strExpM11 As String = "以下のボタンより、商品マスタの設定を行います" & vbNewLine & _
                                  "商品マスタは電話受注入力画面にて利用します" & vbNewLine & _
                                  "※チェーンにより利用できる画面は異なります"
    Private strExpM12 As String = "以下のボタンより、納品先マスタの設定を行います" & vbNewLine & _
                                  "納品先マスタは電話受注入力画面・請求予定作成画面にて利用します" & vbNewLine & _
                                  "※チェーンにより利用できる画面は異なります"
    Private strExpM13 As String = "以下のボタンより、発注者マスタの設定を行います" & vbNewLine & _
                                  "発注者マスタは電話受注入力画面・請求予定作成画面にて利用します" & vbNewLine & _
                                  "※チェーンにより利用できる画面は異なります"
    Private strExpM14 As String = "以下のボタンより、支払法人マスタの設定を行います" & vbNewLine & _
                                  "支払法人マスタは電話受注入力画面・請求予定作成画面にて利用します" & vbNewLine & _
                                  "※チェーンにより利用できる画面は異なります"
    ''' <summary>
    ''' Step 15's text has no chain-mode variant, because OnLoad replaces only the texts for steps
    ''' 10 to 14.
    ''' </summary>
    Private strExpM15 As String = "以下のボタンより、梱包番号自動採番マスタの設定を行います" & vbNewLine & _
                                  "梱包番号自動採番マスタは出荷梱包紐付け無送信画面にて利用します"

    '納品情報説明部分

    Private Const strNavC1 As String = "必須設定は以上です" & vbNewLine & _
                                 "これ以降の任意設定を行わない場合は『完了』ボタンを押し" & vbNewLine & _
                                 "当画面を終了してください"
    ''' <summary>
    ''' Footer texts for lblNavi. strNavC1 is used only on step 2 and strNavC3 only on the last
    ''' step, which is 14 when menu_cnt is 14 and otherwise 15. strNavC2 is used everywhere else.
    ''' </summary>
    Private Const strNavC2 As String = "これ以降の任意設定を行わない場合は『完了』ボタンを押し" & vbNewLine & _
                                 "当画面を終了してください"
    Private Const strNavC3 As String = "これで全ての設定が完了しました" & vbNewLine & _
                                 "『完了』ボタンを押し、当画面を終了してください"

    ''' <summary>
    ''' Appended after a "code：name" pair in lblUser, so the label names whose settings are being
    ''' made.
    ''' </summary>
    Private Const strSetLbl As String = "の設定を行います"

    '新規作成用
    Private strUsrCode As String = String.Empty
    ''' <summary>
    ''' Filled by the new and copy buttons from the seller master and then copied into
    ''' info.USER_CODE, USER_NAME and USER_NAME_KANA. Nothing else reads them.
    ''' </summary>
    Private strUsrName As String = String.Empty
    Private strUsrKana As String = String.Empty

    'データID定義
    Const c_DATA_ID_ONE As String = "GRP1" '取得データ用１

    ''' <summary>
    ''' Base names of setting XML files under info.DIR_CHAIN_XML. SettingXMLRead appends ".xml", so
    ''' "COMM_INFO" becomes COMM_INFO.xml in the chain folder.
    ''' </summary>
    Const GN_XML_COMMINFO As String = "COMM_INFO" '通信情報設定XMLファイル名
    Const GN_XML_SETCHAIN As String = "GN_SetupChain"
    Const GN_XML_SHIPSET As String = "GN_SHIPMENT_PACKING" '出荷機能設定設定XML
    Const GN_XML_TESTFLG As String = "GN_TEST_FLG" 'テスト区分設定XML
    Const GN_XML_PRIVANO_LITE As String = "COMM_INFO_PRIVANO" 'acms通信情報設定XML


    ''' <summary>
    ''' Root folder taken from info.DIR_ROOT. The copy path uses it as the base of the communication
    ''' install folder.
    ''' </summary>
    Private insPath As String '動作環境
    ''' <summary>
    ''' Rows of the registered user companies for the current chain, loaded by SetSellerCdCmbBox
    ''' when step 1 is drawn. The copy button reads its Count to decide whether any source company
    ''' exists.
    ''' </summary>
    Private cpListDr() As DataRow
    ''' <summary>
    ''' Dialog for step 15, created and disposed in the same way as the other master dialogs.
    ''' </summary>
    Private objPackAutNum As IT2MasterManage.FrmV7PackAutoNumberingMaster


    ''' <summary>
    ''' Number of the last step: 14 by default, or 15 when the screen definition's MENU15 value is
    ''' "TRUE". Both btnEnabled and the step 14 footer depend on it.
    ''' </summary>
    Private menu_cnt As Integer = 14

    ''' <summary>
    ''' Designer constructor. info remains the default instance created by the field initializer,
    ''' and mode is not assigned.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>メニュー 55 (clsDLLcontrol は New(info) で作る): 手順 1 から始める</summary>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo)
        ' Chains to the two-argument constructor with step 1, so the wizard opens on the company
        ' registration panel.
        Me.New(prmInfo, 1)
    End Sub

    ''' <summary>
    ''' Keeps the caller's shared info, whose USER_CODE and names step 1 later overwrites, and
    ''' stores the starting step. The Integer argument becomes the String field through implicit
    ''' conversion.
    ''' </summary>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo, ByRef prmMode As Integer)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        info = prmInfo
        mode = prmMode

    End Sub

    ''' <summary>
    ''' Prepares the screen before it is first shown. It loads the screen definition, sets the
    ''' title, reads MENU15 to fix the step count, draws the starting step and then adjusts texts
    ''' for TYPE_RUN chain mode. Any exception records a history entry and disposes the form instead
    ''' of propagating.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs) '呼び出し元formのload

        Try

            ' 画面制御初期処理
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            ' The screen definition XML in the chain folder supplies the title and every extra
            ' value the wizard reads later, such as MENU4 to MENU15, engine names, table names and
            ' SQL ids.
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, "DISP_FrmV7SetupWizard.xml"))

            Me.Text = scr.getMyTitle()
            DISPLAY_NAME = Me.Text

            '動作環境XML読込
            insPath = info.DIR_ROOT

            'メニュー構成状態取得
            If scr.getExtraValueNonErr("MENU15") = "TRUE" Then
                '15は設定有の場合
                menu_cnt = 15
                ' Only the exact string "TRUE" enables step 15. Any other value, including an
                ' empty one, hides its label.
                lblMenu15.Visible = True
            Else
                ' When step 15 is not offered it counts as finished at once, so the closing check
                ' in frmMainWizard_Close can still find all fifteen flags True.
                blnRed15 = True
                lblMenu15.Visible = False
            End If

            '初期メニュー作成（メニュー「１」）
            Call MakeInitDisplay(mode)

            '運送店の文言設定
            Select Case info.CHAIN_MODE
                ' In CYDEVIK chain mode step 14 becomes the transport-shop master, and the step 10 to
                ' 14 texts drop the note about chains.
                Case IT2ShareInfo.clsShareInfo.DB_CHAIN_MODE.TYPE_RUN 'CYDEVIK
                    ' These replacements run after the first MakeInitDisplay call. That order
                    ' works because step 1 shows none of these texts, and later steps read the
                    ' fields each time they are drawn.
                    lblMenu14.Text = "14　運送店マスタ設定"
                    strExpM10 = "以下のボタンより、自動採番マスタの設定を行います" & vbNewLine & _
                                "自動採番マスタは電話受注入力画面にて利用します"
                    strExpM11 = "以下のボタンより、商品マスタの設定を行います" & vbNewLine & _
                                "商品マスタは電話受注入力画面にて利用します"
                    strExpM12 = "以下のボタンより、納品先マスタの設定を行います" & vbNewLine & _
                                "納品先マスタは電話受注入力画面にて利用します"
                    strExpM13 = "以下のボタンより、発注者マスタの設定を行います" & vbNewLine & _
                                "発注者マスタは電話受注入力画面にて利用します"
                    strExpM14 = "以下のボタンより、運送店マスタの設定を行います" & vbNewLine & _
                                "運送店マスタは電話受注入力画面にて利用します"
            End Select

        Catch ex As Exception
            ' The history entry uses a fixed label and level 9. The exception is not rethrown to
            ' whoever shows the form.
            info.setProcHistory("利用会社マスタ", "画面作成エラー", 9)
            Me.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Redraws the right-hand panel for prmMode and stores that value in mode. Every step label is
    ''' first reset to a regular font with its marker hidden. The chosen step then gets a bold
    ''' label, a visible "⇒" marker, a title, an explanation, a footer and a subject line. Steps 4
    ''' to 14 check their MENUn extra value, and exactly "FALSE" hides the center button and shows a
    ''' not-needed text. Apart from step 2 disabling Return and step 15 disabling Next, button state
    ''' is left to btnEnabled, which the navigation and label handlers call alongside this method.
    ''' </summary>
    Private Sub MakeInitDisplay(ByRef prmMode As Integer)
        '************************************************************************************************
        '　処理概要　：表示の初期化処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            ' Keeping mode in step with the drawn panel is what lets the menu-label handlers work.
            ' They pass a step number but never set mode themselves, and btnBcenter_Click and
            ' btnEnabled then act on the step just shown.
            mode = prmMode
            Me.Refresh()
            lblTitle.Text = Nothing
            lblExplain.Text = Nothing
            lblNavi.Text = Nothing
            lblPanCExplain.Visible = False
            lblPanCsupplement.Visible = False
            lblPanCtitle.Visible = False
            btnPanCnew.Visible = False
            btnPanCcag.Visible = False
            btnPanCcan.Visible = False

            ' A new Font is created for each label on every redraw, so only the current step ends
            ' up bold.
            lblMenu1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu13.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu14.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)
            lblMenu15.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular)

            ' Only Visible is reset here. A marker's red ForeColor from an earlier completion
            ' stays, so returning to a finished step shows its "⇒" in red.
            lblMarkM1.Visible = False
            lblMarkM2.Visible = False
            lblMarkM3.Visible = False
            lblMarkM4.Visible = False
            lblMarkM5.Visible = False
            lblMarkM6.Visible = False
            lblMarkM7.Visible = False
            lblMarkM8.Visible = False
            lblMarkM9.Visible = False
            lblMarkM10.Visible = False
            lblMarkM11.Visible = False
            lblMarkM12.Visible = False
            lblMarkM13.Visible = False
            lblMarkM14.Visible = False
            lblMarkM15.Visible = False

            lblUser.Text = String.Empty

            ' mode is a String, so each Case compares after conversion: "2" matches Case 2. A
            ' value without a Case reaches Case Else, which only shows a message after the reset
            ' above.
            Select Case mode
                Case 1  ' 初期表示
                    lblMenu1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                    lblMarkM1.Visible = True
                    lblMarkM1.Text = "⇒"
                    lblPanCExplain.Visible = True
                    lblPanCsupplement.Visible = True
                    lblPanCtitle.Visible = True
                    btnPanCnew.Visible = True
                    btnPanCcag.Visible = True
                    btnPanCcan.Visible = True
                    ' Loads cpListDr for the copy button. This runs only when step 1 is drawn.
                    SetSellerCdCmbBox()

                ' Reaching step 2 by any route marks step 1 as finished. Return is disabled
                ' because the registration panel is not shown again from here.
                Case 2  ' 通信設定
                    btnBcenter.Visible = True
                    lblMarkM1.ForeColor = System.Drawing.Color.Red
                    lblMenu1.ForeColor = System.Drawing.Color.Red
                    blnRed1 = True
                    lblTitle.Text = "通信設定（必須）"
                    lblMenu2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                    lblMarkM2.Visible = True
                    lblMarkM2.Text = "⇒"
                    lblExplain.Text = strExpM2
                    lblNavi.Text = strNavC1
                    btnReturn.Enabled = False
                    ' The subject line shows the user company for steps 2, 5, 7, 10 and 15, the
                    ' chain for steps 3, 4, 6, 12, 13 and 14, and a fixed text for steps 8 and 9.
                    lblUser.Text = info.USER_CODE & "：" & info.USER_NAME & strSetLbl

                Case 3  ' プリンタ設定
                    btnBcenter.Visible = True
                    lblTitle.Text = "プリンタ設定"
                    lblMenu3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                    lblMarkM3.Visible = True
                    lblMarkM3.Text = "⇒"
                    lblExplain.Text = strExpM3
                    lblNavi.Text = strNavC2
                    lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl

                Case 4  ' マスタ自動登録設定
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU4") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "マスタ自動登録設定（設定不要）"
                        lblMenu4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM4.Visible = True
                        lblMarkM4.Text = "⇒"
                        lblExplain.Text = "当チェーンではマスタ自動登録設定は不要です"
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    Else
                        btnBcenter.Visible = True
                        lblTitle.Text = "マスタ自動登録設定"
                        lblMenu4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM4.Visible = True
                        lblMarkM4.Text = "⇒"
                        lblExplain.Text = strExpM4
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    End If

                Case 5  ' 出荷機能設定
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU5") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "出荷機能設定（設定不要）"
                        lblMenu5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM5.Visible = True
                        lblMarkM5.Text = "⇒"
                        lblExplain.Text = "当チェーンでは出荷機能設定は不要です"
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.USER_CODE & "：" & info.USER_NAME & strSetLbl
                    Else
                        btnBcenter.Visible = True
                        lblTitle.Text = "出荷機能設定"
                        lblMenu5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM5.Visible = True
                        lblMarkM5.Text = "⇒"
                        lblExplain.Text = strExpM5
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.USER_CODE & "：" & info.USER_NAME & strSetLbl
                    End If


                Case 6  ' 入出力レイアウト設定
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU6") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "入出力レイアウト設定（設定不要）"
                        lblMenu6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM6.Visible = True
                        lblMarkM6.Text = "⇒"
                        lblExplain.Text = "当チェーンでは入出力レイアウト設定は不要です"
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    Else
                        btnBcenter.Visible = True
                        lblTitle.Text = "入出力レイアウト設定"
                        lblMenu6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM6.Visible = True
                        lblMarkM6.Text = "⇒"
                        lblExplain.Text = strExpM6
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    End If

                Case 7  ' テスト区分設定
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU7") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "テスト区分設定（設定不要）"
                        lblMenu7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM7.Visible = True
                        lblMarkM7.Text = "⇒"
                        lblExplain.Text = "当チェーンではテスト区分設定は不要です"
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.USER_CODE & "：" & info.USER_NAME & strSetLbl
                    Else
                        btnBcenter.Visible = True
                        lblTitle.Text = "テスト区分設定"
                        lblMenu7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM7.Visible = True
                        lblMarkM7.Text = "⇒"
                        lblExplain.Text = strExpM7
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.USER_CODE & "：" & info.USER_NAME & strSetLbl
                    End If

                Case 8  ' スケジューラ設定
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU8") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "スケジューラ設定（設定不要）"
                        lblMenu8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM8.Visible = True
                        lblMarkM8.Text = "⇒"
                        lblExplain.Text = "当チェーンではスケジューラ設定は不要です"
                        lblNavi.Text = strNavC2
                        ' The scheduler and backup steps show a fixed subject line instead of a
                        ' company or chain.
                        lblUser.Text = "quateRen/AE共通の設定を行います"
                    Else
                        btnBcenter.Visible = True
                        lblTitle.Text = "スケジューラ設定"
                        lblMenu8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM8.Visible = True
                        lblMarkM8.Text = "⇒"
                        lblExplain.Text = strExpM8
                        lblNavi.Text = strNavC2
                        lblUser.Text = "quateRen/AE共通の設定を行います"
                    End If

                Case 9 ' 自動バックアップ設定
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU9") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "自動バックアップ設定（設定不要）"
                        lblMenu9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM9.Visible = True
                        lblMarkM9.Text = "⇒"
                        lblExplain.Text = "当チェーンでは自動バックアップ設定は不要です"
                        lblNavi.Text = strNavC2
                        lblUser.Text = "quateRen/AE共通の設定を行います"
                    Else
                        btnBcenter.Visible = True
                        lblTitle.Text = "自動バックアップ設定"
                        lblMenu9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM9.Visible = True
                        lblMarkM9.Text = "⇒"
                        lblExplain.Text = strExpM9
                        lblNavi.Text = strNavC2
                        lblUser.Text = "quateRen/AE共通の設定を行います"
                    End If

                Case 10 ' 自動採番マスタ
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU10") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "自動採番マスタ設定（設定不要）"
                        lblMenu10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM10.Visible = True
                        lblMarkM10.Text = "⇒"
                        lblExplain.Text = "当チェーンでは自動採番マスタ設定は不要です"
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.USER_CODE & "：" & info.USER_NAME & strSetLbl
                    Else
                        btnBcenter.Visible = True
                        lblTitle.Text = "自動採番マスタ設定"
                        lblMenu10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM10.Visible = True
                        lblMarkM10.Text = "⇒"
                        lblExplain.Text = strExpM10
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.USER_CODE & "：" & info.USER_NAME & strSetLbl
                    End If

                Case 11 ' 商品マスタ
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU11") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "商品マスタ設定（設定不要）"
                        lblMenu11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM11.Visible = True
                        lblMarkM11.Text = "⇒"
                        lblExplain.Text = "当チェーンでは商品マスタ設定は不要です"
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.USER_CODE & "：" & info.USER_NAME & strSetLbl
                    Else
                        btnBcenter.Visible = True
                        lblTitle.Text = "商品マスタ設定"
                        lblMenu11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM11.Visible = True
                        lblMarkM11.Text = "⇒"
                        lblExplain.Text = strExpM11
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    End If

                Case 12 ' 納品先マスタ
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU12") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "納品先マスタ設定（設定不要）"
                        lblMenu12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM12.Visible = True
                        lblMarkM12.Text = "⇒"
                        lblExplain.Text = "当チェーンでは納品先マスタ設定は不要です"
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    Else
                        btnBcenter.Visible = True
                        lblTitle.Text = "納品先マスタ設定"
                        lblMenu12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM12.Visible = True
                        lblMarkM12.Text = "⇒"
                        lblExplain.Text = strExpM12
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    End If

                Case 13 ' 発注者マスタ
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU13") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "発注者マスタ設定（設定不要）"
                        lblMenu13.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM13.Visible = True
                        lblMarkM13.Text = "⇒"
                        lblExplain.Text = "当チェーンでは発注者マスタ設定は不要です"
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    Else
                        btnBcenter.Visible = True
                        lblTitle.Text = "発注者マスタ設定"
                        lblMenu13.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM13.Visible = True
                        lblMarkM13.Text = "⇒"
                        lblExplain.Text = strExpM13
                        lblNavi.Text = strNavC2
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    End If

                Case 14 ' 支払法人マスタ
                    '設定の要否をチェーンマスタのメニュー表示フラグで判定
                    If scr.getExtraValueNonErr("MENU14") = "FALSE" Then
                        btnBcenter.Visible = False
                        lblTitle.Text = "支払法人マスタ設定（設定不要）"
                        lblMenu14.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM14.Visible = True
                        lblMarkM14.Text = "⇒"
                        lblExplain.Text = "当チェーンでは支払法人マスタ設定は不要です"
                        ' With menu_cnt 14 this is the last step, so the footer says all settings
                        ' are complete. With 15 the ordinary optional-settings footer is used.
                        If menu_cnt = 14 Then
                            lblNavi.Text = strNavC3
                        Else
                            lblNavi.Text = strNavC2
                        End If
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    Else
                        btnBcenter.Visible = True
                        '運送店の文言設定
                        Select Case info.CHAIN_MODE
                            ' The title follows the chain mode because OnLoad renamed lblMenu14
                            ' and replaced strExpM14 for TYPE_RUN. The not-needed branch above
                            ' keeps the payer title in every mode.
                            Case IT2ShareInfo.clsShareInfo.DB_CHAIN_MODE.TYPE_RUN 'CYDEVIK
                                lblTitle.Text = "運送店マスタ設定"
                            Case Else
                                lblTitle.Text = "支払法人マスタ設定"
                        End Select
                        lblMenu14.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                        lblMarkM14.Visible = True
                        lblMarkM14.Text = "⇒"
                        lblExplain.Text = strExpM14
                        If menu_cnt = 14 Then
                            lblNavi.Text = strNavC3
                        Else
                            lblNavi.Text = strNavC2
                        End If
                        lblUser.Text = info.CHAIN_CODE & "：" & info.CHAIN_NAME & strSetLbl
                    End If

                Case 15 ' 梱包番号自動採番マスタ
                    ' Step 15 has no MENU15 check here because it is reachable only when OnLoad
                    ' found MENU15 set. Otherwise lblMenu15 is hidden and btnEnabled stops Next at
                    ' step 14.
                    btnBcenter.Visible = True
                    lblTitle.Text = "梱包番号自動採番マスタ設定"
                    lblMenu15.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
                    lblMarkM15.Visible = True
                    lblMarkM15.Text = "⇒"
                    lblExplain.Text = strExpM15
                    lblNavi.Text = strNavC3
                    ' Next is disabled directly because step 15 is always the last step.
                    btnNext.Enabled = False
                    lblUser.Text = info.USER_CODE & "：" & info.USER_NAME & strSetLbl

                Case Else
                    ' Uses the Exclamation style, while btnBcenter_Click shows the same text with
                    ' the Critical style.
                    MsgBox("想定されていない画面への遷移要求がありました。" & vbNewLine & "お手数ですが、一度初期設定ウィザードを終了して、はじめからやり直してください。", MsgBoxStyle.Exclamation, "パラメタ想定外エラー")

            End Select

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens the settings or master dialog for the current step and then decides whether the step
    ''' is now done. On success it clicks Next, which moves mode forward and redraws, and only
    ''' afterwards colors the finished step's label and marker red and sets its flag. The label
    ''' names are fixed per Case, so they still refer to the step just completed. Steps 3, 8 and 9
    ''' advance without any check. A failed check leaves the wizard on the same step.
    ''' </summary>
    Private Sub btnBcenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBcenter.Click
        Dim dtSetDs As DataSet
        Dim strSelect As String = String.Empty
        Dim strTable As String = String.Empty

        '各設定画面表示
        Dim deChainPath As String = info.DIR_CHAIN_XML

        Select Case mode
            Case 2 '通信
                objSetUser = New NorlaTix.FrmV7SetupUser(info, 1, 1)
                Call objSetUser.ShowDialog()
                Call objSetUser.Dispose()
                ' Step 2 counts as done when COMM_INFO.xml has at least one row whose
                ' USER_KEY_CODE equals the current user. A Nothing result from SettingXMLRead,
                ' returned when initWriteXml fails, also leaves the step open.
                dtSetDs = SettingXMLRead(GN_XML_COMMINFO)
                If dtSetDs IsNot Nothing Then
                    strSelect = "USER_KEY_CODE = '" & info.USER_CODE & "'"
                    If dtSetDs.Tables(0).Select(strSelect).Count() > 0 Then
                        btnNext.PerformClick()
                        lblMarkM2.ForeColor = System.Drawing.Color.Red
                        lblMenu2.ForeColor = System.Drawing.Color.Red
                        blnRed2 = True
                    End If
                End If


            Case 3 'プリンタ
                objSetChn = New NorlaTix.FrmV7SetupChain(info, 3, 1)
                Call objSetChn.ShowDialog()
                Call objSetChn.Dispose()

                btnNext.PerformClick()

                lblMarkM3.ForeColor = System.Drawing.Color.Red
                lblMenu3.ForeColor = System.Drawing.Color.Red
                blnRed3 = True

            Case 4 'マスタ自動登録
                objSetChn = New NorlaTix.FrmV7SetupChain(info, 4, 1)
                Call objSetChn.ShowDialog()
                Call objSetChn.Dispose()

                dtSetDs = SettingXMLRead(GN_XML_SETCHAIN)
                If dtSetDs IsNot Nothing Then
                    ' This check does not filter by user. The first table needs more than one row
                    ' in total, so a file holding a single row does not count as configured, while
                    ' any two rows do.
                    If dtSetDs.Tables(0).Select().Count() > 1 Then
                        btnNext.PerformClick()

                        lblMarkM4.ForeColor = System.Drawing.Color.Red
                        lblMenu4.ForeColor = System.Drawing.Color.Red
                        blnRed4 = True
                    End If
                End If


            Case 5 '出荷機能
                objSetUser = New NorlaTix.FrmV7SetupUser(info, 3, 1)
                Call objSetUser.ShowDialog()
                Call objSetUser.Dispose()
                dtSetDs = SettingXMLRead(GN_XML_SHIPSET)
                If dtSetDs IsNot Nothing Then
                    ' Shipment settings and test settings are keyed by KEY1 holding the user code,
                    ' and one matching row is enough.
                    strSelect = "KEY1 = '" & info.USER_CODE & "'"
                    If dtSetDs.Tables(0).Select(strSelect).Count() > 0 Then
                        btnNext.PerformClick()
                        lblMarkM5.ForeColor = System.Drawing.Color.Red
                        lblMenu5.ForeColor = System.Drawing.Color.Red
                        blnRed5 = True
                    End If
                End If
            Case 6 '入出力レイアウト
                objSetChn = New NorlaTix.FrmV7SetupChain(info, 2, 1)
                Call objSetChn.ShowDialog()
                Call objSetChn.Dispose()

                ' Any file under the chain folder or its subfolders whose name contains "_USR"
                ' counts as a saved layout, whichever user created it. Directory.GetFiles throws
                ' if the folder does not exist.
                Dim fileList() As String = System.IO.Directory.GetFiles(deChainPath, "*_USR*", System.IO.SearchOption.AllDirectories)

                If fileList.Count > 0 Then
                    btnNext.PerformClick()
                    lblMarkM6.ForeColor = System.Drawing.Color.Red
                    lblMenu6.ForeColor = System.Drawing.Color.Red
                    blnRed6 = True
                End If

            Case 7 'テストモード
                objSetUser = New NorlaTix.FrmV7SetupUser(info, 2, 1)
                Call objSetUser.ShowDialog()
                Call objSetUser.Dispose()
                dtSetDs = SettingXMLRead(GN_XML_TESTFLG)
                If dtSetDs IsNot Nothing Then
                    strSelect = "KEY1 = '" & info.USER_CODE & "'"
                    If dtSetDs.Tables(0).Select(strSelect).Count() > 0 Then
                        btnNext.PerformClick()
                        lblMarkM7.ForeColor = System.Drawing.Color.Red
                        lblMenu7.ForeColor = System.Drawing.Color.Red
                        blnRed7 = True
                    End If
                End If

            Case 8 'スケジューラ
                objSetCom = New NorlaTix.FrmV7SetupCommon(info, 1, 1)
                Call objSetCom.ShowDialog()
                Call objSetCom.Dispose()

                btnNext.PerformClick()
                lblMarkM8.ForeColor = System.Drawing.Color.Red
                lblMenu8.ForeColor = System.Drawing.Color.Red
                blnRed8 = True
            Case 9  '自動バックアップ
                objSetCom = New NorlaTix.FrmV7SetupCommon(info, 2, 1)
                Call objSetCom.ShowDialog()
                Call objSetCom.Dispose()

                btnNext.PerformClick()

                lblMarkM9.ForeColor = System.Drawing.Color.Red
                lblMenu9.ForeColor = System.Drawing.Color.Red
                blnRed9 = True
            Case 10 '自動採番マスタ
                objAutNum = New IT2MasterManage.FrmV7AutoNumberingMaster(info)
                Call objAutNum.ShowDialog()
                Call objAutNum.Dispose()
                ' Checked per user. checkFinUser rebuilds the screen control for the current user
                ' and filters by both chain and user code, with the SQL id and table name taken
                ' from the screen definition.
                If checkFinUser(scr.getExtraValue("SQL_AUTONUM"), scr.getExtraValue("TABLE_AUTONUM")) Then
                    btnNext.PerformClick()

                    lblMarkM10.ForeColor = System.Drawing.Color.Red
                    lblMenu10.ForeColor = System.Drawing.Color.Red
                    blnRed10 = True
                End If

            Case 11 '商品マスタ
                ' The dialog differs by chain mode, but both dialogs are followed by the same
                ' chain-level row check.
                Select Case info.CHAIN_MODE
                    Case IT2ShareInfo.clsShareInfo.DB_CHAIN_MODE.TYPE_RUN
                        '協力会社用商品マスタ_2011/09/30
                        objCydevikItemMasterList = New IT2MasterManage.FrmV7CydevikItemMaster(info)
                        Call objCydevikItemMasterList.ShowDialog()
                        Call objCydevikItemMasterList.Dispose()
                    Case Else
                        '通常用商品マスタ
                        objItmMas = New IT2MasterManage.FrmV7ItemMaster(info)
                        Call objItmMas.ShowDialog()
                        Call objItmMas.Dispose()
                End Select

                ' checkFinChain filters only by chain code, so items registered by another user
                ' company of the same chain also complete this step.
                If checkFinChain(scr.getExtraValue("SQL_ITEM"), scr.getExtraValue("TABLE_ITEM")) Then
                    btnNext.PerformClick()
                    lblMarkM11.ForeColor = System.Drawing.Color.Red
                    lblMenu11.ForeColor = System.Drawing.Color.Red
                    blnRed11 = True
                End If

            Case 12 '納品先マスタ
                objStoMas = New IT2MasterManage.FrmV7StoreMaster(info)
                Call objStoMas.ShowDialog()
                Call objStoMas.Dispose()
                If checkFinChain(scr.getExtraValue("RECEIVER_SQL_ID"), scr.getExtraValue("TABLE_REC")) Then
                    btnNext.PerformClick()
                    lblMarkM12.ForeColor = System.Drawing.Color.Red
                    lblMenu12.ForeColor = System.Drawing.Color.Red
                    blnRed12 = True
                End If
            Case 13 '発注者マスタ
                objBuyMas = New IT2MasterManage.FrmV7BuyerMaster(info)
                Call objBuyMas.ShowDialog()
                Call objBuyMas.Dispose()
                ' As in step 4, the buyer XML needs more than one row in its first table, with no
                ' user filter.
                dtSetDs = SettingXMLRead("GN_BuyerManage")
                If dtSetDs IsNot Nothing Then
                    If dtSetDs.Tables(0).Select().Count() > 1 Then
                        btnNext.PerformClick()
                        lblMarkM13.ForeColor = System.Drawing.Color.Red
                        lblMenu13.ForeColor = System.Drawing.Color.Red
                        blnRed13 = True
                    End If
                End If

            Case 14 '支払法人マスタ
                Select Case info.CHAIN_MODE
                    Case IT2ShareInfo.clsShareInfo.DB_CHAIN_MODE.TYPE_RUN 'CYDEVIK
                        objCydevikTransportShopMasterr = New IT2MasterManage.FrmV7CydevikTransportShopMaster(info)
                        Call objCydevikTransportShopMasterr.ShowDialog()
                        Call objCydevikTransportShopMasterr.Dispose()
                        ' CYDEVIK mode reads the transport-shop XML and other modes read the payer
                        ' XML. The row test below is shared by both.
                        dtSetDs = SettingXMLRead("GN_TransportShopManage")
                    Case Else
                        objPayMas = New IT2MasterManage.FrmV7PayerMaster(info)
                        Call objPayMas.ShowDialog()
                        Call objPayMas.Dispose()
                        dtSetDs = SettingXMLRead("GN_PayerManage")
                End Select
                If dtSetDs IsNot Nothing Then
                    If dtSetDs.Tables(0).Select().Count() > 1 Then
                        btnNext.PerformClick()
                        lblMarkM14.ForeColor = System.Drawing.Color.Red
                        lblMenu14.ForeColor = System.Drawing.Color.Red
                        blnRed14 = True
                    End If
                End If

            Case 15 '梱包番号自動採番
                objPackAutNum = New IT2MasterManage.FrmV7PackAutoNumberingMaster(info)
                Call objPackAutNum.ShowDialog()
                Call objPackAutNum.Dispose()
                ' Passing True makes checkFinUser use the ENGINE_NAME2 engine instead of
                ' ENGINE_NAME.
                If checkFinUser(scr.getExtraValue("SQL_PACK_AUTONUM"), scr.getExtraValue("TABLE_PACK_AUTONUM"), True) Then
                    btnNext.PerformClick()

                    lblMarkM15.ForeColor = System.Drawing.Color.Red
                    lblMenu15.ForeColor = System.Drawing.Color.Red
                    blnRed15 = True
                End If

            Case Else
                ' Reached for any mode without a Case above, including 1.
                MsgBox("想定されていない画面への遷移要求がありました。" & vbNewLine & "お手数ですが、一度初期設定ウィザードを終了して、はじめからやり直してください。", MsgBoxStyle.Critical, "パラメタ想定外エラー")
        End Select


    End Sub

    ''' <summary>
    ''' Moves one step forward. btnEnabled runs before the redraw so that it sees the new mode. From
    ''' step 13 with menu_cnt 14, mode becomes 14, Next is disabled because 14 is not at most 13,
    ''' and Return stays enabled. btnBcenter_Click also reaches this through PerformClick after a
    ''' completed step.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        '************************************************************************************************
        '　処理概要　：「次へ」ボタンクリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try

            mode = mode + 1
            Call btnEnabled()
            Call MakeInitDisplay(mode)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Moves one step back. From step 3 mode becomes 2, and btnEnabled disables Return because 2 is
    ''' below 3, so step 1 cannot be reached this way.
    ''' </summary>
    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        '************************************************************************************************
        '　処理概要　：「戻る」ボタンクリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            mode = mode - 1
            Call btnEnabled()
            Call MakeInitDisplay(mode)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btnFin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFin.Click
        '************************************************************************************************
        '　処理概要　：「完了」ボタンクリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            ' Closing runs frmMainWizard_Close, which may ask the user and cancel the close.
            Me.Close()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Registers a new user company through the seller master dialog that matches the chain mode,
    ''' then makes it the current user. If the dialog reports no entry, the wizard tries to close,
    ''' and it stays on step 1 if the user declines the closing prompt. On entry, the code is taken
    ''' from the dialog, the name and kana are looked up in the seller master, all three are written
    ''' into info, and step 2 is drawn.
    ''' </summary>
    Private Sub btnPanCnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanCnew.Click
        '************************************************************************************************
        '　処理概要　：パネルC　新規登録ボタンクリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try

            Dim blnEnter As Boolean = False
            Select Case info.CHAIN_MODE
                Case IT2ShareInfo.clsShareInfo.DB_CHAIN_MODE.TYPE_RUN 'CYDEVIK
                    '協力会社用利用会社マスタ呼び出し_2011/09/30
                    '通常利用会社マスタ(新規利用可能画面) '協力会社対応_20111003
                    objCydevikSellerMaster = New IT2MasterManage.FrmV7CydevikSellerMaster(info, 1)
                    Call objCydevikSellerMaster.ShowDialog()
                    Call objCydevikSellerMaster.Dispose()
                    ' blnEnter and strSelCd are read from the dialog object after ShowDialog has
                    ' returned. The copy button uses the same pattern.
                    blnEnter = objCydevikSellerMaster.blnEnter
                Case Else
                    '通常利用会社マスタ 
                    objSelMas = New IT2MasterManage.FrmV7SellerMaster(info, 1)
                    Call objSelMas.ShowDialog()
                    Call objSelMas.Dispose()
                    blnEnter = objSelMas.blnEnter
            End Select

            '中止された場合、このメソッドを抜ける

            If blnEnter = False Then
                Me.Close()
                ' Exit Sub stops the code below from running when the close is cancelled, so info
                ' is left unchanged.
                Exit Sub
            End If

            Select Case info.CHAIN_MODE
                Case IT2ShareInfo.clsShareInfo.DB_CHAIN_MODE.TYPE_RUN 'CYDEVIK
                    strUsrCode = objCydevikSellerMaster.strSelCd
                Case Else
                    'マスタから得られるデータからユーザ情報をセット
                    strUsrCode = objSelMas.strSelCd
            End Select
            ' The name and kana come from the columns named by the CLAIM_NAME and CLAIM_NAME_KANA
            ' extra values. If the lookup fails, getUsrName shows an error and returns an empty
            ' string, and the flow continues with that value.
            strUsrName = getUsrName(scr.getExtraValue("CLAIM_NAME"), strUsrCode)
            strUsrKana = getUsrName(scr.getExtraValue("CLAIM_NAME_KANA"), strUsrCode)

            ' Later steps read these values from info. One of them is checkFinUser, which builds a
            ' new screen control from info.USER_CODE.
            info.USER_CODE = strUsrCode
            info.USER_NAME = strUsrName
            info.USER_NAME_KANA = strUsrKana

            '初期表示へ戻る
            Call MakeInitDisplay(2)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Registers a new user company and can copy settings to it from an existing one. It needs
    ''' cpListDr to hold at least one registered company, runs the same registration as the new
    ''' button, and then asks in frmConfCopy for a source. With no source chosen it goes to step 2.
    ''' With a source it copies communication settings according to the source's protocol, copies
    ''' shipment settings, and reports the result. It then marks steps 1, 3, 4 and 6 done, adds
    ''' steps 2 and 5 when their copies succeeded, and jumps to step 7.
    ''' </summary>
    Private Sub btnPanCcag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanCcag.Click
        '************************************************************************************************
        '　処理概要　：パネルC　複写登録ボタンクリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            Dim strMsg1 As String = String.Empty
            Dim strMsg2 As String = String.Empty

            ' cpListDr is filled only by SetSellerCdCmbBox when step 1 is drawn.
            If cpListDr.Count > 0 Then
                Dim blnEnter As Boolean = False

                Select Case info.CHAIN_MODE
                    Case IT2ShareInfo.clsShareInfo.DB_CHAIN_MODE.TYPE_RUN 'CYDEVIK
                        '協力会社用利用会社マスタ呼び出し_2011/09/30
                        '通常利用会社マスタ(新規利用可能画面) '協力会社対応_20111003
                        objCydevikSellerMaster = New IT2MasterManage.FrmV7CydevikSellerMaster(info, 1)
                        Call objCydevikSellerMaster.ShowDialog()
                        Call objCydevikSellerMaster.Dispose()
                        blnEnter = objCydevikSellerMaster.blnEnter
                    Case Else
                        '通常利用会社マスタ
                        objSelMas = New IT2MasterManage.FrmV7SellerMaster(info, 1)
                        Call objSelMas.ShowDialog()
                        Call objSelMas.Dispose()
                        blnEnter = objSelMas.blnEnter
                End Select

                '中止された場合、このメソッドを抜ける
                If blnEnter = False Then
                    ' As with the new button, a cancelled registration closes the wizard, subject
                    ' to the closing prompt, and nothing is copied.
                    Me.Close()
                Else

                    Select Case info.CHAIN_MODE
                        Case IT2ShareInfo.clsShareInfo.DB_CHAIN_MODE.TYPE_RUN 'CYDEVIK
                            strUsrCode = objCydevikSellerMaster.strSelCd
                        Case Else
                            'マスタから得られるデータからユーザ情報をセット
                            strUsrCode = objSelMas.strSelCd
                    End Select
                    strUsrName = getUsrName(scr.getExtraValue("CLAIM_NAME"), strUsrCode)
                    strUsrKana = getUsrName(scr.getExtraValue("CLAIM_NAME_KANA"), strUsrCode)

                    info.USER_CODE = strUsrCode
                    info.USER_NAME = strUsrName
                    info.USER_NAME_KANA = strUsrKana

                    ' frmConfCopy receives the candidate company rows. Its combo box text, read
                    ' after the dialog closes, is used as the source user code, and an empty text
                    ' means no copy.
                    objFrmCoCp = New frmConfCopy(info, cpListDr)
                    Call objFrmCoCp.ShowDialog()
                    Call objFrmCoCp.Dispose()

                    If objFrmCoCp.cboList.Text = String.Empty Then
                        '初期表示へ戻る
                        Call MakeInitDisplay(2)
                    Else
                        '複写実施
                        Dim delName As String = objFrmCoCp.cboList.Text

                        '通信設定の複写を行う
                        '複写元USER通信方式取得(複写元XML)
                        objCommInfo = New DranoVel.clsCommunicationInfo

                        ' The source user's protocol is read from its communication XML. objComm
                        ' is then rebuilt for the new user, whose data is initialized and given
                        ' the same protocol.
                        objComm = New DranoVel.clsCommXml(info.DIR_CHAIN_XML, delName)
                        objComm.initUcDs()
                        Dim CommProt As String = objComm.getUserUseProtocol()

                        '複写用オブジェクト再生成(複写先XML)
                        objComm = New DranoVel.clsCommXml(info.DIR_CHAIN_XML, info.USER_CODE)
                        'PRIVANONeo インスタンス生成
                        objNeoSetInfo = New CylaNor.clsNeoSetInfo
                        ' Passing the combined path through Uri.LocalPath yields a local path
                        ' string. The system name is the fixed prefix followed by the chain code,
                        ' and it also forms the user name written into the copied file below.
                        objNeoSetInfo.InstallFolder = New System.Uri(System.IO.Path.Combine(insPath, "ACMSliteNeo")).LocalPath
                        objNeoSetInfo.SystemName = "ITRN_" & info.CHAIN_CODE

                        '通信情報設定マスタXML初期化
                        objComm.initCiDs()
                        objComm.initUcDs()

                        objComm.setUserProtocol(CommProt)
                        ' Only JX_NEO and JX_PRIVANO copy communication settings. JX_ARGO, an empty
                        ' value and any other value copy nothing.
                        Select Case CommProt

                            ' Copies the per-user communication file within the work folder. With
                            ' chain code C1, source U1 and new user U2, ITRN_C1_U1.xml is copied
                            ' to ITRN_C1_U2.xml. File.Copy does not overwrite, so an existing
                            ' target throws into the Catch at the end of this method. When the
                            ' source file is missing nothing is copied and strMsg1 stays empty.
                            Case "JX_NEO"
                                '通信情報：XMLコピー(PRIVANO)
                                '協力会社空対応
                                'neo通信情報をコピー
                                Dim pathSrc As String = System.IO.Path.Combine(System.IO.Path.Combine(objNeoSetInfo.InstallFolder, objNeoSetInfo.NeoCommInfoWorkDir), "ITRN_" & info.CHAIN_CODE & "_" & delName & ".xml")
                                Dim pathTrg As String = System.IO.Path.Combine(System.IO.Path.Combine(objNeoSetInfo.InstallFolder, objNeoSetInfo.NeoCommInfoWorkDir), "ITRN_" & info.CHAIN_CODE & "_" & info.USER_CODE & ".xml")

                                If System.IO.File.Exists(pathSrc) Then
                                    '情報読み込み
                                    System.IO.File.Copy(pathSrc, pathTrg)
                                    ' The copy is read back as UTF-8, its User element is
                                    ' rewritten, and the whole text is written back over it in the
                                    ' same encoding.
                                    Dim sr = New System.IO.StreamReader(pathTrg, System.Text.Encoding.GetEncoding("UTF-8"))
                                    Dim FileStr As String = sr.ReadToEnd()
                                    sr.Close()

                                    '文字列置き換え
                                    FileStr = FileStr.Replace("<User>ITRN_" & info.CHAIN_CODE & "_" & delName & "</User>", "<User>" & objNeoSetInfo.SystemName & "_" & info.USER_CODE & "</User>")

                                    '書き込み
                                    Dim sw = New System.IO.StreamWriter(pathTrg, False, System.Text.Encoding.GetEncoding("UTF-8"))
                                    sw.Write(FileStr)
                                    sw.Close()
                                    strMsg1 = "・通信設定" & vbNewLine
                                End If


                            Case "JX_PRIVANO"
                                '協力会社空対応
                                'LiteXMLをコピー
                                If copyLiteXml(delName, "COMM_INFO_PRIVANO.xml") Then
                                    '通信設定マスタコピー成功
                                    strMsg1 = "・通信設定" & vbNewLine
                                Else
                                    '通信設定マスタコピー失敗
                                    MsgBox("PRIVANOLite通信設定の複写処理に失敗しました。" & vbNewLine & _
                                                                                         vbNewLine & _
                                                                                         "通信設定は複写されておりませんので、お手数ですが、通常の通信設定画面より設定を行ってください。" & vbNewLine & _
                                                                                         vbNewLine & _
                                                                                         "※後続の複写処理は継続されます。" & vbNewLine & _
                                                                                         "複写結果はこの後表示されるダイアログの内容を確認してください。", MsgBoxStyle.Exclamation, "PRIVANOLite通信設定複写エラー")

                                End If

                                '2011/11/10 協力会社対応でITERAN_FOMA及びITERAN_ACMSXDCは作れません
                                '⇒NEO/acmsのライブラリで暗号化処理もやっていただけます
                            Case "JX_ARGO", ""
                                '通信設定マスタコピー不要(複写元通信プロトコルから特に処理なし)
                        End Select
                        ' Step 2 counts as done only when a communication copy succeeded.
                        If Not strMsg1 = String.Empty Then
                            blnRed2 = True
                        End If

                        ' Copies the source user's SHIPMENT_TYPE and PACKING_CREATE_CONDITION
                        ' values to the current user in GN_SHIPMENT_PACKING.xml. copyXml shows its
                        ' own message before returning False, so a failure shows two messages.
                        If copyXml(delName, "GN_SHIPMENT_PACKING.xml", "SHIPMENT_TYPE", "PACKING_CREATE_CONDITION") Then
                            '出荷機能設定成功
                            strMsg2 = "・出荷機能設定" & vbNewLine
                            blnRed5 = True
                        Else
                            '出荷機能設定失敗
                            MsgBox("出荷機能の複写処理に失敗しました。" & vbNewLine & _
                                                                        vbNewLine & _
                                                                        "出荷機能設定は複写されておりませんので、お手数ですが、通常の出荷機能設定画面より設定を行ってください。" & vbNewLine & _
                                                                        vbNewLine & _
                                                                        "※後続の複写処理は継続されます。" & vbNewLine & _
                                                                        "複写結果はこの後表示されるダイアログの内容を確認してください。", MsgBoxStyle.Exclamation, "出荷機能設定複写エラー")
                            ' Processing continues to the summary dialog and step 7, with step 5
                            ' left unmarked.
                        End If

                        '2011/11/10 acms関連は他環境と同じく複写先XMLも作成
                        MsgBox("正常に複写されました。" & vbNewLine & _
                                                         "複写された設定は下記の通りです。" & vbNewLine & _
                                                         "" & vbNewLine & _
                                                         strMsg1 & _
                                                         "・プリンタ設定" & vbNewLine & _
                                                         "・マスタ自動登録設定" & vbNewLine & _
                                                         strMsg2 & _
                                                         "・入出力レイアウト設定" & vbNewLine & _
                                                         "" & vbNewLine & _
                                                         "残りの設定は手入力による設定が必要です。" & vbNewLine & _
                                                         "引き続き、初期導入ウィザードに従って設定してください。", MsgBoxStyle.Information, DISPLAY_NAME)

                        ' Steps 2 and 5 turn red only when their copy produced a message line.
                        ' blnRed2 and blnRed5 are set above only when their copy succeeded.
                        If Not strMsg1 = String.Empty Then
                            lblMarkM2.Visible = True
                            lblMarkM2.ForeColor = System.Drawing.Color.Red
                            lblMenu2.ForeColor = System.Drawing.Color.Red
                        End If
                        ' Steps 3, 4 and 6 are marked finished without any check of their saved
                        ' settings.
                        lblMarkM3.Visible = True
                        lblMarkM3.ForeColor = System.Drawing.Color.Red
                        lblMenu3.ForeColor = System.Drawing.Color.Red
                        blnRed3 = True
                        lblMarkM4.Visible = True
                        lblMarkM4.ForeColor = System.Drawing.Color.Red
                        lblMenu4.ForeColor = System.Drawing.Color.Red
                        blnRed4 = True

                        If Not strMsg2 = String.Empty Then
                            lblMarkM5.Visible = True
                            lblMarkM5.ForeColor = System.Drawing.Color.Red
                            lblMenu5.ForeColor = System.Drawing.Color.Red
                        End If
                        lblMarkM6.Visible = True
                        lblMarkM6.ForeColor = System.Drawing.Color.Red
                        lblMenu6.ForeColor = System.Drawing.Color.Red
                        blnRed6 = True

                        '初期表示へGO
                        Call MakeInitDisplay(7)

                        lblMarkM1.ForeColor = System.Drawing.Color.Red
                        lblMenu1.ForeColor = System.Drawing.Color.Red
                        blnRed1 = True

                    End If
                End If

            Else
                '複写元なし 情報メッセージ出力
                MsgBox("登録済の利用会社がないため、複写登録できません。" & vbNewLine & _
                       "新規登録ボタンより、登録を開始してください。", MsgBoxStyle.Information, DISPLAY_NAME)
            End If

        Catch ex As Exception
            ' The message includes the stack trace, and the exception is then rethrown out of the
            ' click handler.
            MsgBox("複写処理に失敗しました" & _
            vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, DISPLAY_NAME)
            Throw ex
        End Try
    End Sub

    Private Sub btnPanCcan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPanCcan.Click
        '************************************************************************************************
        '　処理概要　：パネルC　キャンセルボタンクリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            ' Any exception raised while closing is ignored, and the closing prompt still applies.
            Me.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads a setting XML from the chain folder by its base name. It appends ".xml", asks
    ''' clsGeneralXml whether initWriteXml succeeds for that path, and only then loads the file into
    ''' a new DataSet, of which callers use Tables(0). For "GN_TEST_FLG" the path is
    ''' DIR_CHAIN_XML\GN_TEST_FLG.xml. Any exception is rethrown as a new Exception whose message
    ''' carries the original message and stack trace.
    ''' </summary>
    Private Function SettingXMLRead(ByRef tmpXmlFile As String) As DataSet
        '************************************************************************************************
        '　処理概要　：設定情報を含むXMLを読み込み、データセット型で返却
        '　パラメータ：
        '　戻り値　　：設定情報データセット（読込不可の場合はNothing）
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            Dim grpId1 As String = tmpXmlFile
            Dim deg As String = info.DIR_CHAIN_XML
            Dim path As String = String.Empty

            path = System.IO.Path.Combine(deg, grpId1) & ".xml"

            gnrl = New WeldeVio.clsGeneralXml(path)
            If gnrl.initWriteXml Then


                Dim resDs As New DataSet
                ' ReadXml infers the schema from the file content, so the callers' Tables(0) is
                ' the first table it infers.
                resDs.ReadXml(path)

                Return resDs

            Else
                Return Nothing
            End If

        Catch ex As Exception
            'システムエラー
            Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)

        End Try
    End Function

    ''' <summary>
    ''' The menu-label handlers for steps 2 to 15 share one pattern. They are ignored while step 1
    ''' is shown, and otherwise redraw the clicked step and then refresh the buttons. Once the
    ''' wizard has left step 1, any shown step can be opened directly and in any order.
    ''' </summary>
    Private Sub lblMenu2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu2.Click
        '************************************************************************************************
        '　処理概要　：[2]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            ' Drawing step 2 also marks step 1 finished, just as it does through Next.
            Call MakeInitDisplay(2)
            Call btnEnabled()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu3.Click
        '************************************************************************************************
        '　処理概要　：[3]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(3)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu4.Click
        '************************************************************************************************
        '　処理概要　：[4]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(4)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu5.Click
        '************************************************************************************************
        '　処理概要　：[5]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(5)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu6.Click
        '************************************************************************************************
        '　処理概要　：[6]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(6)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu7.Click
        '************************************************************************************************
        '　処理概要　：[7]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(7)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu8.Click
        '************************************************************************************************
        '　処理概要　：[8]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(8)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu9.Click
        '************************************************************************************************
        '　処理概要　：[9]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(9)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu10.Click
        '************************************************************************************************
        '　処理概要　：[10]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(10)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu11.Click
        '************************************************************************************************
        '　処理概要　：[11]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(11)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu12.Click
        '************************************************************************************************
        '　処理概要　：[12]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(12)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu13.Click
        '************************************************************************************************
        '　処理概要　：[13]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            Call MakeInitDisplay(13)
            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu14.Click
        '************************************************************************************************
        '　処理概要　：[14]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            ' Step 14's title and text depend on the chain mode and on MENU14, as set in OnLoad
            ' and MakeInitDisplay.
            Call MakeInitDisplay(14)

            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lblMenu15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMenu15.Click
        '************************************************************************************************
        '　処理概要　：[15]クリック時の処理
        '　パラメータ：
        '　戻り値　　：なし
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try
            If mode = 1 Then Exit Sub
            ' lblMenu15 is hidden unless MENU15 is "TRUE", so this handler runs only when step 15
            ' is offered.
            Call MakeInitDisplay(15)

            Call btnEnabled()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns one column of the seller-master row for a user code. It starts the engine named by
    ''' ENGINE_NAME if that engine is not running, and loads the seller rows for the current chain
    ''' with the SQL id and table taken from the screen definition. It filters them where the
    ''' USER_CD column equals usrCode and reads column para of the first match. When no row matches,
    ''' indexing with (0) throws, and the Catch shows a message and returns an empty string.
    ''' </summary>
    Private Function getUsrName(ByRef para As String, ByRef usrCode As String) As String
        '************************************************************************************************
        '　処理概要　：利用会社IDから指定パラメータの値を取得
        '　パラメータ：利用会社ID
        '　戻り値　　：取得パラメータ値
        '　機能　　　：利用会社マスタから利用会社IDをキーにパラメータを取得
        '　備考　　　：
        '************************************************************************************************
        Try
            '検索対象バインドマスタOpen(利用会社マスタ)
            Dim saveDs As New DataSet
            Dim mEngine, mSqlCode, mTableCode As String
            mEngine = scr.getExtraValue("ENGINE_NAME")
            mSqlCode = scr.getExtraValue("SELLER_SQL_ID")
            mTableCode = scr.getExtraValue("TABLE_SELLER")
            Dim segEngine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(mEngine)
            If Not segEngine.engineStatus() Then
                segEngine.engineStart(True)
            End If
            Dim whList As New WeldeVio.IT2EXHashTable
            Dim unqList As New WeldeVio.IT2EXHashTable
            scr.setDBWhereHashChainCode(mTableCode, whList)
            segEngine.getDataDataSet(saveDs, mSqlCode, whList, unqList)

            ' The filter joins the column name from the USER_CD extra value with the quoted code,
            ' so code U2 gives "<column>='U2'". The item is returned as a String through implicit
            ' conversion.
            Return saveDs.Tables(0).Select(scr.getExtraValue("USER_CD") & "='" & usrCode & "'")(0).Item(para)


        Catch ex As Exception
            MsgBox("ユーザ名称の取得に失敗しました" & vbCrLf & ex.Message.ToString() & vbCrLf & ex.StackTrace.ToString(), MsgBoxStyle.Critical, DISPLAY_NAME)
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the given query finds at least one row for the current chain and user. It
    ''' rebuilds the screen control, picks the engine by flag, starts that engine if needed, adds
    ''' chain and user code filters for the table, and runs the SQL id. Any exception shows a
    ''' message and returns False, so the step stays open.
    ''' </summary>
    Private Function checkFinUser(ByRef paraSQLID As String, ByRef paraTABLE As String, Optional ByVal flag As Boolean = False) As Boolean
        '************************************************************************************************
        '　処理概要　：マスタ設定の設定済チェック（利用会社単位）
        '　パラメータ：
        '　戻り値　　：
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try

            Dim mSqlCode As String = paraSQLID
            Dim mTableCode As String = paraTABLE
            '画面制御
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, "DISP_FrmV7SetupWizard.xml"))

            '検索対象バインドマスタOpen(通信先マスタ)
            Dim saveDs As New DataSet
            Dim mEngine As String
            If flag = True Then
                mEngine = scr.getExtraValue("ENGINE_NAME2")
            Else
                mEngine = scr.getExtraValue("ENGINE_NAME")
            End If
            Dim segEngine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(mEngine)
            If Not segEngine.engineStatus() Then
                segEngine.engineStart(True)
            End If
            Dim whList As New WeldeVio.IT2EXHashTable
            Dim unqList As New WeldeVio.IT2EXHashTable
            scr.setDBWhereHashChainCode(mTableCode, whList)
            ' Adding the user code filter on top of the chain filter is what makes this check per
            ' user, unlike checkFinChain.
            scr.setDBWhereHashUserCode(mTableCode, whList)
            segEngine.getDataDataSet(saveDs, mSqlCode, whList, unqList)
            If saveDs.Tables(0).Rows.Count = 0 Then
                Return False
            End If
            Return True

        Catch ex As Exception
            MsgBox("マスタ設定の設定済チェックに失敗しました" & vbCrLf & ex.Message.ToString() & vbCrLf & ex.StackTrace.ToString(), MsgBoxStyle.Critical, DISPLAY_NAME)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like checkFinUser, but filters only by chain code and always uses ENGINE_NAME. It
    ''' reuses the form's current scr instead of rebuilding it.
    ''' </summary>
    Private Function checkFinChain(ByRef paraSQLID As String, ByRef paraTABLE As String) As Boolean
        '************************************************************************************************
        '　処理概要　：マスタ設定の設定済チェック（チェーン単位）
        '　パラメータ：
        '　戻り値　　：
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try

            Dim mSqlCode As String = paraSQLID
            Dim mTableCode As String = paraTABLE

            '検索対象バインドマスタOpen(通信先マスタ)
            Dim saveDs As New DataSet
            Dim mEngine As String
            mEngine = scr.getExtraValue("ENGINE_NAME")
            Dim segEngine As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(mEngine)
            If Not segEngine.engineStatus() Then
                segEngine.engineStart(True)
            End If
            Dim whList As New WeldeVio.IT2EXHashTable
            Dim unqList As New WeldeVio.IT2EXHashTable
            scr.setDBWhereHashChainCode(mTableCode, whList)
            segEngine.getDataDataSet(saveDs, mSqlCode, whList, unqList)
            If saveDs.Tables(0).Rows.Count = 0 Then
                Return False
            End If
            Return True

        Catch ex As Exception
            MsgBox("マスタ設定の設定済チェックに失敗しました" & vbCrLf & ex.Message.ToString() & vbCrLf & ex.StackTrace.ToString(), MsgBoxStyle.Critical, DISPLAY_NAME)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies selected values of one user to the current user inside a shared setting XML in the
    ''' chain folder, where gnName already includes ".xml". For each key it reads the value at
    ''' (usrCode, key) and writes it at (info.USER_CODE, key), then writes the file with
    ''' xmlFileMake. With usrCode U1 and key2A SHIPMENT_TYPE, U1's SHIPMENT_TYPE becomes the current
    ''' user's. Each failure shows a message and returns False, and a failure before xmlFileMake
    ''' leaves the file unwritten.
    ''' </summary>
    Private Function copyXml(ByRef usrCode As String, ByRef gnName As String, ByRef key2A As String, Optional ByRef key2B As String = "") As Boolean
        '対象XMLの設定ファイルを自身の環境へコピー
        'Optional 2012/02/13 キー追加

        '設定ファイルオブジェクトインスタンス
        Dim comXml As New WeldeVio.clsGeneralXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, gnName))
        '書き込み可
        If comXml.initWriteXml Then
            '自身のマスタのキーとする箇所に複製元のキーをセット
            If Not comXml.setEditValue(info.USER_CODE, key2A, comXml.getValue(usrCode, key2A)) Then
                MsgBox("設定内容の保存に失敗しました" & vbNewLine & comXml.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return False
            End If
            'Optional 2012/02/13
            If key2B <> "" Then
                If Not comXml.setEditValue(info.USER_CODE, key2B, comXml.getValue(usrCode, key2B)) Then
                    MsgBox("設定内容の保存に失敗しました" & vbNewLine & comXml.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Return False
                End If
            End If

            '設定ファイルを作成
            If Not comXml.xmlFileMake() Then
                MsgBox("設定内容の保存に失敗しました" & vbNewLine & comXml.ERR_MSG, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Return False
            End If

        Else
            '失敗時
            MsgBox("設定内容の保存に失敗しました" & vbNewLine & comXml.ERR_MSG, MsgBoxStyle.Critical, DISPLAY_NAME)
            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' Duplicates a user's rows in a setting XML under the current user code. The file is read into
    ''' ds, and an untouched copy dsbf is taken. Rows of ds whose KEY1 equals usrCode get KEY1
    ''' changed to info.USER_CODE, their values are appended to dsbf, and dsbf is written back. Two
    ''' rows keyed U1 leave the file with those two rows plus two matching rows keyed U2. Existing
    ''' rows for the current user are kept, so repeating the copy adds rows again.
    ''' </summary>
    Private Function copyLiteXml(ByRef usrCode As String, ByRef gnName As String) As Boolean
        '対象XMLの設定ファイルを自身の環境へコピー

        '設定ファイルオブジェクトインスタンス
        Dim comXml As New WeldeVio.clsGeneralXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, gnName))
        Dim key As String = "KEY1"
        Dim code As String = usrCode
        Dim sqlNum As String
        Dim ds As New DataSet
        ds.ReadXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, gnName))
        ' The copy must be taken before the keys change; otherwise the source rows would be
        ' written back under the new code.
        Dim dsbf As DataSet = ds.Copy
        sqlNum = key & "='" & code & "'"
        Dim dr() As DataRow = ds.Tables(0).Select(sqlNum)
        If dr.Length <> 0 Then
            For i = 0 To dr.Length - 1
                dr(i)(key) = info.USER_CODE
            Next
        Else
            ' No source rows means no write. The file is left as it was, and the caller shows the
            ' PRIVANO copy warning.
            Return False
        End If
        For i = 0 To dr.Length - 1
            ' ItemArray copies the field values, so new rows are added to dsbf rather than the
            ' rows of ds being moved.
            dsbf.Tables(0).Rows.Add(dr(i).ItemArray)
        Next i
        dsbf.WriteXml(System.IO.Path.Combine(info.DIR_CHAIN_XML, gnName))
        Return True

    End Function

    ''' <summary>
    ''' Sets the navigation buttons from mode and menu_cnt. Return is enabled only for steps 3 to
    ''' menu_cnt, and Next only up to menu_cnt - 1. With menu_cnt 15, step 2 turns Return off and
    ''' Next on, step 9 turns both on, and step 15 turns Return on and Next off.
    ''' </summary>
    Private Sub btnEnabled()
        '************************************************************************************************
        '　処理概要　：メニュー数に応じた有効フラグ設定
        '　パラメータ：
        '　戻り値　　：
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************
        Try

            If mode >= 3 And mode <= menu_cnt Then
                btnReturn.Enabled = True
            Else
                btnReturn.Enabled = False
            End If

            If mode <= menu_cnt - 1 Then
                btnNext.Enabled = True
            Else
                btnNext.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the registered user companies of the current chain into cpListDr through the screen
    ''' control's data set GRP1, keyed by chain code. cpListDr is the only result, and no control is
    ''' filled here.
    ''' </summary>
    Private Sub SetSellerCdCmbBox(Optional ByVal strWhere As String = Nothing)
        '************************************************************************************************
        '　処理概要　：利用会社コードコンボボックス表示
        '　パラメータ：なし
        '　戻り値　　：なし
        '　機能　　　：利用会社コードコンボボックス表示
        '　備考　　　：
        '************************************************************************************************
        Try
            Dim unqList As New WeldeVio.IT2EXHashTable
            ' The key column name comes from the CHAIN_CD extra value of the screen definition.
            unqList.Add(scr.getExtraValue("CHAIN_CD"), info.CHAIN_CODE)

            '利用会社マスタSQL設定
            scr.setSingleDBData(c_DATA_ID_ONE)
            '利用会社マスタ取得
            scr.getSingleDBDataRowAry(cpListDr, c_DATA_ID_ONE, unqList)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, including closes from the Finish and Cancel buttons and from a
    ''' cancelled registration. When all fifteen step flags are True, the form closes without
    ''' asking. Otherwise it asks Yes/No and cancels the close on No. Exceptions are ignored, so a
    ''' failure here does not block closing.
    ''' </summary>
    Private Sub frmMainWizard_Close(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '************************************************************************************************
        '　処理概要　：ウィザード終了予約
        '　パラメータ：
        '　戻り値　　：
        '　機能　　　：
        '　備考　　　：
        '************************************************************************************************

        Try
            Dim redAll As Boolean = False
            ' blnRed15 is already True when step 15 is not offered, so with 14 steps only the
            ' first fourteen flags decide the outcome.
            If blnRed1 = True And blnRed2 = True And blnRed3 = True And blnRed4 = True And blnRed5 = True And blnRed6 = True And blnRed7 = True And _
               blnRed8 = True And blnRed9 = True And blnRed10 = True And blnRed11 = True And blnRed12 = True And _
               blnRed13 = True And blnRed14 = True And blnRed15 = True Then
                redAll = True
            End If
            If Not redAll Then
                If MsgBox("初期設定ウィザードを終了しますか？" & vbNewLine & "ウィザードを利用しない場合は「各種設定」画面にて、個別に設定を行ってください。", MsgBoxStyle.Question + MsgBoxStyle.YesNo, DISPLAY_NAME) = MsgBoxResult.No Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

End Class
