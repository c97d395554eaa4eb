<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainWizard
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainWizard))
        Me.lblMarkM14 = New System.Windows.Forms.Label()
        Me.lblMarkM13 = New System.Windows.Forms.Label()
        Me.lblMarkM12 = New System.Windows.Forms.Label()
        Me.lblMarkM11 = New System.Windows.Forms.Label()
        Me.lblMarkM10 = New System.Windows.Forms.Label()
        Me.lblMarkM9 = New System.Windows.Forms.Label()
        Me.lblMarkM8 = New System.Windows.Forms.Label()
        Me.lblMarkM7 = New System.Windows.Forms.Label()
        Me.lblMarkM6 = New System.Windows.Forms.Label()
        Me.lblMarkM5 = New System.Windows.Forms.Label()
        Me.lblMarkM4 = New System.Windows.Forms.Label()
        Me.lblMarkM3 = New System.Windows.Forms.Label()
        Me.lblMarkM2 = New System.Windows.Forms.Label()
        Me.lblMenu8 = New System.Windows.Forms.Label()
        Me.lblMenu14 = New System.Windows.Forms.Label()
        Me.lblMenu13 = New System.Windows.Forms.Label()
        Me.lblMenu12 = New System.Windows.Forms.Label()
        Me.lblMenu11 = New System.Windows.Forms.Label()
        Me.lblMenu10 = New System.Windows.Forms.Label()
        Me.palTitle = New System.Windows.Forms.Panel()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.lblMenu9 = New System.Windows.Forms.Label()
        Me.lblMenu6 = New System.Windows.Forms.Label()
        Me.palMenu = New System.Windows.Forms.Panel()
        Me.lblMarkM1 = New System.Windows.Forms.Label()
        Me.lblMenu1 = New System.Windows.Forms.Label()
        Me.lblMenu7 = New System.Windows.Forms.Label()
        Me.lblMenu5 = New System.Windows.Forms.Label()
        Me.lblMenu4 = New System.Windows.Forms.Label()
        Me.lblMenu3 = New System.Windows.Forms.Label()
        Me.lblMenu2 = New System.Windows.Forms.Label()
        Me.palA = New System.Windows.Forms.Panel()
        Me.palB = New System.Windows.Forms.Panel()
        Me.btnPanCcan = New System.Windows.Forms.Button()
        Me.btnPanCcag = New System.Windows.Forms.Button()
        Me.lblPanCsupplement = New System.Windows.Forms.Label()
        Me.lblPanCExplain = New System.Windows.Forms.Label()
        Me.lblPanCtitle = New System.Windows.Forms.Label()
        Me.btnPanCnew = New System.Windows.Forms.Button()
        Me.lblNavi = New System.Windows.Forms.Label()
        Me.lblExplain = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnFin = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.btnBcenter = New System.Windows.Forms.Button()
        Me.lblMarkM15 = New System.Windows.Forms.Label()
        Me.lblMenu15 = New System.Windows.Forms.Label()
        Me.palTitle.SuspendLayout()
        Me.palMenu.SuspendLayout()
        Me.palA.SuspendLayout()
        Me.palB.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMarkM14
        '
        Me.lblMarkM14.AutoSize = True
        Me.lblMarkM14.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM14.Location = New System.Drawing.Point(1, 280)
        Me.lblMarkM14.Name = "lblMarkM14"
        Me.lblMarkM14.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM14.TabIndex = 55
        Me.lblMarkM14.Text = "⇒"
        Me.lblMarkM14.Visible = False
        '
        'lblMarkM13
        '
        Me.lblMarkM13.AutoSize = True
        Me.lblMarkM13.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM13.Location = New System.Drawing.Point(1, 260)
        Me.lblMarkM13.Name = "lblMarkM13"
        Me.lblMarkM13.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM13.TabIndex = 54
        Me.lblMarkM13.Text = "⇒"
        Me.lblMarkM13.Visible = False
        '
        'lblMarkM12
        '
        Me.lblMarkM12.AutoSize = True
        Me.lblMarkM12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM12.Location = New System.Drawing.Point(1, 240)
        Me.lblMarkM12.Name = "lblMarkM12"
        Me.lblMarkM12.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM12.TabIndex = 53
        Me.lblMarkM12.Text = "⇒"
        Me.lblMarkM12.Visible = False
        '
        'lblMarkM11
        '
        Me.lblMarkM11.AutoSize = True
        Me.lblMarkM11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM11.Location = New System.Drawing.Point(1, 220)
        Me.lblMarkM11.Name = "lblMarkM11"
        Me.lblMarkM11.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM11.TabIndex = 52
        Me.lblMarkM11.Text = "⇒"
        Me.lblMarkM11.Visible = False
        '
        'lblMarkM10
        '
        Me.lblMarkM10.AutoSize = True
        Me.lblMarkM10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM10.Location = New System.Drawing.Point(1, 200)
        Me.lblMarkM10.Name = "lblMarkM10"
        Me.lblMarkM10.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM10.TabIndex = 51
        Me.lblMarkM10.Text = "⇒"
        Me.lblMarkM10.Visible = False
        '
        'lblMarkM9
        '
        Me.lblMarkM9.AutoSize = True
        Me.lblMarkM9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM9.Location = New System.Drawing.Point(1, 180)
        Me.lblMarkM9.Name = "lblMarkM9"
        Me.lblMarkM9.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM9.TabIndex = 50
        Me.lblMarkM9.Text = "⇒"
        Me.lblMarkM9.Visible = False
        '
        'lblMarkM8
        '
        Me.lblMarkM8.AutoSize = True
        Me.lblMarkM8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM8.Location = New System.Drawing.Point(1, 160)
        Me.lblMarkM8.Name = "lblMarkM8"
        Me.lblMarkM8.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM8.TabIndex = 49
        Me.lblMarkM8.Text = "⇒"
        Me.lblMarkM8.Visible = False
        '
        'lblMarkM7
        '
        Me.lblMarkM7.AutoSize = True
        Me.lblMarkM7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM7.Location = New System.Drawing.Point(1, 140)
        Me.lblMarkM7.Name = "lblMarkM7"
        Me.lblMarkM7.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM7.TabIndex = 48
        Me.lblMarkM7.Text = "⇒"
        Me.lblMarkM7.Visible = False
        '
        'lblMarkM6
        '
        Me.lblMarkM6.AutoSize = True
        Me.lblMarkM6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM6.Location = New System.Drawing.Point(1, 120)
        Me.lblMarkM6.Name = "lblMarkM6"
        Me.lblMarkM6.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM6.TabIndex = 47
        Me.lblMarkM6.Text = "⇒"
        Me.lblMarkM6.Visible = False
        '
        'lblMarkM5
        '
        Me.lblMarkM5.AutoSize = True
        Me.lblMarkM5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM5.Location = New System.Drawing.Point(1, 100)
        Me.lblMarkM5.Name = "lblMarkM5"
        Me.lblMarkM5.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM5.TabIndex = 46
        Me.lblMarkM5.Text = "⇒"
        Me.lblMarkM5.Visible = False
        '
        'lblMarkM4
        '
        Me.lblMarkM4.AutoSize = True
        Me.lblMarkM4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM4.Location = New System.Drawing.Point(1, 80)
        Me.lblMarkM4.Name = "lblMarkM4"
        Me.lblMarkM4.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM4.TabIndex = 45
        Me.lblMarkM4.Text = "⇒"
        Me.lblMarkM4.Visible = False
        '
        'lblMarkM3
        '
        Me.lblMarkM3.AutoSize = True
        Me.lblMarkM3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM3.Location = New System.Drawing.Point(1, 60)
        Me.lblMarkM3.Name = "lblMarkM3"
        Me.lblMarkM3.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM3.TabIndex = 44
        Me.lblMarkM3.Text = "⇒"
        Me.lblMarkM3.Visible = False
        '
        'lblMarkM2
        '
        Me.lblMarkM2.AutoSize = True
        Me.lblMarkM2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM2.Location = New System.Drawing.Point(1, 40)
        Me.lblMarkM2.Name = "lblMarkM2"
        Me.lblMarkM2.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM2.TabIndex = 43
        Me.lblMarkM2.Text = "⇒"
        Me.lblMarkM2.Visible = False
        '
        'lblMenu8
        '
        Me.lblMenu8.AutoSize = True
        Me.lblMenu8.Location = New System.Drawing.Point(17, 160)
        Me.lblMenu8.Name = "lblMenu8"
        Me.lblMenu8.Size = New System.Drawing.Size(101, 12)
        Me.lblMenu8.TabIndex = 41
        Me.lblMenu8.Text = " 8　スケジューラ設定"
        '
        'lblMenu14
        '
        Me.lblMenu14.AutoSize = True
        Me.lblMenu14.Location = New System.Drawing.Point(17, 280)
        Me.lblMenu14.Name = "lblMenu14"
        Me.lblMenu14.Size = New System.Drawing.Size(99, 12)
        Me.lblMenu14.TabIndex = 40
        Me.lblMenu14.Text = "14　支払法人マスタ"
        '
        'lblMenu13
        '
        Me.lblMenu13.AutoSize = True
        Me.lblMenu13.Location = New System.Drawing.Point(17, 260)
        Me.lblMenu13.Name = "lblMenu13"
        Me.lblMenu13.Size = New System.Drawing.Size(87, 12)
        Me.lblMenu13.TabIndex = 39
        Me.lblMenu13.Text = "13　発注者マスタ"
        '
        'lblMenu12
        '
        Me.lblMenu12.AutoSize = True
        Me.lblMenu12.Location = New System.Drawing.Point(17, 240)
        Me.lblMenu12.Name = "lblMenu12"
        Me.lblMenu12.Size = New System.Drawing.Size(111, 12)
        Me.lblMenu12.TabIndex = 38
        Me.lblMenu12.Text = "12　納品先マスタ設定"
        '
        'lblMenu11
        '
        Me.lblMenu11.AutoSize = True
        Me.lblMenu11.Location = New System.Drawing.Point(17, 220)
        Me.lblMenu11.Name = "lblMenu11"
        Me.lblMenu11.Size = New System.Drawing.Size(99, 12)
        Me.lblMenu11.TabIndex = 37
        Me.lblMenu11.Text = "11　商品マスタ設定"
        '
        'lblMenu10
        '
        Me.lblMenu10.AutoSize = True
        Me.lblMenu10.Location = New System.Drawing.Point(17, 200)
        Me.lblMenu10.Name = "lblMenu10"
        Me.lblMenu10.Size = New System.Drawing.Size(123, 12)
        Me.lblMenu10.TabIndex = 36
        Me.lblMenu10.Text = "10　自動採番マスタ設定"
        '
        'palTitle
        '
        Me.palTitle.BackColor = System.Drawing.Color.LightSteelBlue
        Me.palTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.palTitle.Controls.Add(Me.lblUser)
        Me.palTitle.Location = New System.Drawing.Point(-2, -2)
        Me.palTitle.Name = "palTitle"
        Me.palTitle.Size = New System.Drawing.Size(655, 31)
        Me.palTitle.TabIndex = 6
        '
        'lblUser
        '
        Me.lblUser.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUser.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblUser.Location = New System.Drawing.Point(3, 9)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(644, 15)
        Me.lblUser.TabIndex = 1
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMenu9
        '
        Me.lblMenu9.AutoSize = True
        Me.lblMenu9.Location = New System.Drawing.Point(17, 180)
        Me.lblMenu9.Name = "lblMenu9"
        Me.lblMenu9.Size = New System.Drawing.Size(121, 12)
        Me.lblMenu9.TabIndex = 35
        Me.lblMenu9.Text = " 9　自動バックアップ設定"
        '
        'lblMenu6
        '
        Me.lblMenu6.AutoSize = True
        Me.lblMenu6.Location = New System.Drawing.Point(17, 120)
        Me.lblMenu6.Name = "lblMenu6"
        Me.lblMenu6.Size = New System.Drawing.Size(127, 12)
        Me.lblMenu6.TabIndex = 33
        Me.lblMenu6.Text = " 6　入出力レイアウト設定"
        '
        'palMenu
        '
        Me.palMenu.BackColor = System.Drawing.Color.White
        Me.palMenu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.palMenu.Controls.Add(Me.lblMarkM15)
        Me.palMenu.Controls.Add(Me.lblMenu15)
        Me.palMenu.Controls.Add(Me.lblMarkM1)
        Me.palMenu.Controls.Add(Me.lblMenu1)
        Me.palMenu.Controls.Add(Me.lblMarkM14)
        Me.palMenu.Controls.Add(Me.lblMarkM13)
        Me.palMenu.Controls.Add(Me.lblMarkM12)
        Me.palMenu.Controls.Add(Me.lblMarkM11)
        Me.palMenu.Controls.Add(Me.lblMarkM10)
        Me.palMenu.Controls.Add(Me.lblMarkM9)
        Me.palMenu.Controls.Add(Me.lblMarkM8)
        Me.palMenu.Controls.Add(Me.lblMarkM7)
        Me.palMenu.Controls.Add(Me.lblMarkM6)
        Me.palMenu.Controls.Add(Me.lblMarkM5)
        Me.palMenu.Controls.Add(Me.lblMarkM4)
        Me.palMenu.Controls.Add(Me.lblMarkM3)
        Me.palMenu.Controls.Add(Me.lblMarkM2)
        Me.palMenu.Controls.Add(Me.lblMenu8)
        Me.palMenu.Controls.Add(Me.lblMenu14)
        Me.palMenu.Controls.Add(Me.lblMenu13)
        Me.palMenu.Controls.Add(Me.lblMenu12)
        Me.palMenu.Controls.Add(Me.lblMenu11)
        Me.palMenu.Controls.Add(Me.lblMenu10)
        Me.palMenu.Controls.Add(Me.lblMenu9)
        Me.palMenu.Controls.Add(Me.lblMenu7)
        Me.palMenu.Controls.Add(Me.lblMenu6)
        Me.palMenu.Controls.Add(Me.lblMenu5)
        Me.palMenu.Controls.Add(Me.lblMenu4)
        Me.palMenu.Controls.Add(Me.lblMenu3)
        Me.palMenu.Controls.Add(Me.lblMenu2)
        Me.palMenu.Location = New System.Drawing.Point(-2, 29)
        Me.palMenu.Name = "palMenu"
        Me.palMenu.Size = New System.Drawing.Size(176, 331)
        Me.palMenu.TabIndex = 7
        '
        'lblMarkM1
        '
        Me.lblMarkM1.AutoSize = True
        Me.lblMarkM1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM1.Location = New System.Drawing.Point(1, 19)
        Me.lblMarkM1.Name = "lblMarkM1"
        Me.lblMarkM1.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM1.TabIndex = 57
        Me.lblMarkM1.Text = "⇒"
        Me.lblMarkM1.Visible = False
        '
        'lblMenu1
        '
        Me.lblMenu1.AutoSize = True
        Me.lblMenu1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMenu1.Location = New System.Drawing.Point(17, 19)
        Me.lblMenu1.Name = "lblMenu1"
        Me.lblMenu1.Size = New System.Drawing.Size(131, 12)
        Me.lblMenu1.TabIndex = 56
        Me.lblMenu1.Text = " 1　利用会社登録（必須）"
        '
        'lblMenu7
        '
        Me.lblMenu7.AutoSize = True
        Me.lblMenu7.Location = New System.Drawing.Point(17, 140)
        Me.lblMenu7.Name = "lblMenu7"
        Me.lblMenu7.Size = New System.Drawing.Size(97, 12)
        Me.lblMenu7.TabIndex = 34
        Me.lblMenu7.Text = " 7　テスト区分設定"
        '
        'lblMenu5
        '
        Me.lblMenu5.AutoSize = True
        Me.lblMenu5.Location = New System.Drawing.Point(17, 100)
        Me.lblMenu5.Name = "lblMenu5"
        Me.lblMenu5.Size = New System.Drawing.Size(95, 12)
        Me.lblMenu5.TabIndex = 32
        Me.lblMenu5.Text = " 5　出荷機能設定"
        '
        'lblMenu4
        '
        Me.lblMenu4.AutoSize = True
        Me.lblMenu4.Location = New System.Drawing.Point(17, 80)
        Me.lblMenu4.Name = "lblMenu4"
        Me.lblMenu4.Size = New System.Drawing.Size(121, 12)
        Me.lblMenu4.TabIndex = 31
        Me.lblMenu4.Text = " 4　マスタ自動登録設定"
        '
        'lblMenu3
        '
        Me.lblMenu3.AutoSize = True
        Me.lblMenu3.Location = New System.Drawing.Point(17, 60)
        Me.lblMenu3.Name = "lblMenu3"
        Me.lblMenu3.Size = New System.Drawing.Size(80, 12)
        Me.lblMenu3.TabIndex = 30
        Me.lblMenu3.Text = " 3　プリンタ設定"
        '
        'lblMenu2
        '
        Me.lblMenu2.AutoSize = True
        Me.lblMenu2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMenu2.Location = New System.Drawing.Point(17, 40)
        Me.lblMenu2.Name = "lblMenu2"
        Me.lblMenu2.Size = New System.Drawing.Size(107, 12)
        Me.lblMenu2.TabIndex = 29
        Me.lblMenu2.Text = " 2　通信設定（必須）"
        '
        'palA
        '
        Me.palA.Controls.Add(Me.palB)
        Me.palA.Location = New System.Drawing.Point(174, 29)
        Me.palA.Name = "palA"
        Me.palA.Size = New System.Drawing.Size(479, 331)
        Me.palA.TabIndex = 8
        '
        'palB
        '
        Me.palB.BackColor = System.Drawing.Color.White
        Me.palB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.palB.Controls.Add(Me.btnPanCcan)
        Me.palB.Controls.Add(Me.btnPanCcag)
        Me.palB.Controls.Add(Me.lblPanCsupplement)
        Me.palB.Controls.Add(Me.lblPanCExplain)
        Me.palB.Controls.Add(Me.lblPanCtitle)
        Me.palB.Controls.Add(Me.btnPanCnew)
        Me.palB.Controls.Add(Me.lblNavi)
        Me.palB.Controls.Add(Me.lblExplain)
        Me.palB.Controls.Add(Me.lblTitle)
        Me.palB.Controls.Add(Me.btnFin)
        Me.palB.Controls.Add(Me.btnNext)
        Me.palB.Controls.Add(Me.btnReturn)
        Me.palB.Controls.Add(Me.btnBcenter)
        Me.palB.Location = New System.Drawing.Point(0, 0)
        Me.palB.Name = "palB"
        Me.palB.Size = New System.Drawing.Size(479, 331)
        Me.palB.TabIndex = 3
        '
        'btnPanCcan
        '
        Me.btnPanCcan.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.btnPanCcan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnPanCcan.Location = New System.Drawing.Point(341, 186)
        Me.btnPanCcan.Name = "btnPanCcan"
        Me.btnPanCcan.Size = New System.Drawing.Size(64, 28)
        Me.btnPanCcan.TabIndex = 14
        Me.btnPanCcan.Text = "キャンセル"
        Me.btnPanCcan.UseVisualStyleBackColor = False
        '
        'btnPanCcag
        '
        Me.btnPanCcag.BackColor = System.Drawing.Color.CornflowerBlue
        Me.btnPanCcag.ForeColor = System.Drawing.Color.White
        Me.btnPanCcag.Location = New System.Drawing.Point(170, 186)
        Me.btnPanCcag.Name = "btnPanCcag"
        Me.btnPanCcag.Size = New System.Drawing.Size(117, 28)
        Me.btnPanCcag.TabIndex = 13
        Me.btnPanCcag.Text = "複写登録"
        Me.btnPanCcag.UseVisualStyleBackColor = False
        '
        'lblPanCsupplement
        '
        Me.lblPanCsupplement.Location = New System.Drawing.Point(40, 246)
        Me.lblPanCsupplement.Name = "lblPanCsupplement"
        Me.lblPanCsupplement.Size = New System.Drawing.Size(410, 45)
        Me.lblPanCsupplement.TabIndex = 12
        Me.lblPanCsupplement.Text = "登録済利用会社の設定変更／削除を行う場合は下記画面から行ってください　　　　　　　　" & _
            "  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※[quateRen/AE TOP画面]⇒画面右上[利用会社の登録]ボタン"
        '
        'lblPanCExplain
        '
        Me.lblPanCExplain.Location = New System.Drawing.Point(40, 76)
        Me.lblPanCExplain.Name = "lblPanCExplain"
        Me.lblPanCExplain.Size = New System.Drawing.Size(375, 91)
        Me.lblPanCExplain.TabIndex = 11
        Me.lblPanCExplain.Text = "quateRen/AEで利用する利用会社を新規に登録します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "　『新規登録』･･･全ての初期設定をはじめから行います" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　『複写登録』･･･登録済の利用会社の設定を一部複写して登録します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "　※登録済の利用会社が存在しない場合は使用できません。"
        '
        'lblPanCtitle
        '
        Me.lblPanCtitle.AutoSize = True
        Me.lblPanCtitle.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPanCtitle.Location = New System.Drawing.Point(24, 22)
        Me.lblPanCtitle.Name = "lblPanCtitle"
        Me.lblPanCtitle.Size = New System.Drawing.Size(256, 27)
        Me.lblPanCtitle.TabIndex = 10
        Me.lblPanCtitle.Text = "利用会社登録（必須）"
        '
        'btnPanCnew
        '
        Me.btnPanCnew.BackColor = System.Drawing.Color.CornflowerBlue
        Me.btnPanCnew.ForeColor = System.Drawing.Color.White
        Me.btnPanCnew.Location = New System.Drawing.Point(42, 186)
        Me.btnPanCnew.Name = "btnPanCnew"
        Me.btnPanCnew.Size = New System.Drawing.Size(117, 28)
        Me.btnPanCnew.TabIndex = 9
        Me.btnPanCnew.Text = "新規登録"
        Me.btnPanCnew.UseVisualStyleBackColor = False
        '
        'lblNavi
        '
        Me.lblNavi.Location = New System.Drawing.Point(53, 199)
        Me.lblNavi.Name = "lblNavi"
        Me.lblNavi.Size = New System.Drawing.Size(410, 45)
        Me.lblNavi.TabIndex = 6
        Me.lblNavi.Text = "必須設定は以上です。これ以降の任意設定を行わない場合は『完了』ボタンを押し、当画面を終了してください"
        '
        'lblExplain
        '
        Me.lblExplain.Location = New System.Drawing.Point(53, 81)
        Me.lblExplain.Name = "lblExplain"
        Me.lblExplain.Size = New System.Drawing.Size(391, 51)
        Me.lblExplain.TabIndex = 5
        Me.lblExplain.Text = "以下のボタンより、オンラインで送受信するための登録を行います。通信設定を行うためには、通信設定情報が必要" & _
            "になります"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(37, 19)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(70, 27)
        Me.lblTitle.TabIndex = 4
        Me.lblTitle.Text = "ダミー"
        '
        'btnFin
        '
        Me.btnFin.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnFin.Location = New System.Drawing.Point(241, 267)
        Me.btnFin.Name = "btnFin"
        Me.btnFin.Size = New System.Drawing.Size(76, 20)
        Me.btnFin.TabIndex = 3
        Me.btnFin.Text = "完了"
        Me.btnFin.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnNext.Location = New System.Drawing.Point(148, 267)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(76, 20)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = "次へ ＞"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnReturn
        '
        Me.btnReturn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnReturn.Location = New System.Drawing.Point(55, 267)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(76, 20)
        Me.btnReturn.TabIndex = 1
        Me.btnReturn.Text = "＜　戻る"
        Me.btnReturn.UseVisualStyleBackColor = False
        '
        'btnBcenter
        '
        Me.btnBcenter.BackColor = System.Drawing.Color.CornflowerBlue
        Me.btnBcenter.ForeColor = System.Drawing.Color.White
        Me.btnBcenter.Location = New System.Drawing.Point(55, 135)
        Me.btnBcenter.Name = "btnBcenter"
        Me.btnBcenter.Size = New System.Drawing.Size(117, 28)
        Me.btnBcenter.TabIndex = 0
        Me.btnBcenter.Text = "設定画面を開く"
        Me.btnBcenter.UseVisualStyleBackColor = False
        '
        'lblMarkM15
        '
        Me.lblMarkM15.AutoSize = True
        Me.lblMarkM15.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMarkM15.Location = New System.Drawing.Point(1, 299)
        Me.lblMarkM15.Name = "lblMarkM15"
        Me.lblMarkM15.Size = New System.Drawing.Size(17, 12)
        Me.lblMarkM15.TabIndex = 59
        Me.lblMarkM15.Text = "⇒"
        Me.lblMarkM15.Visible = False
        '
        'lblMenu15
        '
        Me.lblMenu15.AutoSize = True
        Me.lblMenu15.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMenu15.Location = New System.Drawing.Point(17, 299)
        Me.lblMenu15.Name = "lblMenu15"
        Me.lblMenu15.Size = New System.Drawing.Size(145, 12)
        Me.lblMenu15.TabIndex = 58
        Me.lblMenu15.Text = "15　梱包番号自動採番設定"
        '
        'frmMainWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 355)
        Me.Controls.Add(Me.palTitle)
        Me.Controls.Add(Me.palMenu)
        Me.Controls.Add(Me.palA)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMainWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "初期導入ウィザード"
        Me.palTitle.ResumeLayout(False)
        Me.palMenu.ResumeLayout(False)
        Me.palMenu.PerformLayout()
        Me.palA.ResumeLayout(False)
        Me.palB.ResumeLayout(False)
        Me.palB.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMarkM14 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM13 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM12 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM11 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM10 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM9 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM8 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM7 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM6 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM5 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM4 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM3 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM2 As System.Windows.Forms.Label
    Friend WithEvents lblMenu8 As System.Windows.Forms.Label
    Friend WithEvents lblMenu14 As System.Windows.Forms.Label
    Friend WithEvents lblMenu13 As System.Windows.Forms.Label
    Friend WithEvents lblMenu12 As System.Windows.Forms.Label
    Friend WithEvents lblMenu11 As System.Windows.Forms.Label
    Friend WithEvents lblMenu10 As System.Windows.Forms.Label
    Friend WithEvents palTitle As System.Windows.Forms.Panel
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblMenu9 As System.Windows.Forms.Label
    Friend WithEvents lblMenu6 As System.Windows.Forms.Label
    Friend WithEvents palMenu As System.Windows.Forms.Panel
    Friend WithEvents lblMenu7 As System.Windows.Forms.Label
    Friend WithEvents lblMenu5 As System.Windows.Forms.Label
    Friend WithEvents lblMenu4 As System.Windows.Forms.Label
    Friend WithEvents lblMenu3 As System.Windows.Forms.Label
    Friend WithEvents lblMenu2 As System.Windows.Forms.Label
    Friend WithEvents palA As System.Windows.Forms.Panel
    Friend WithEvents lblMenu1 As System.Windows.Forms.Label
    Friend WithEvents lblMarkM1 As System.Windows.Forms.Label
    Friend WithEvents palB As System.Windows.Forms.Panel
    Friend WithEvents lblNavi As System.Windows.Forms.Label
    Friend WithEvents lblExplain As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnFin As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnReturn As System.Windows.Forms.Button
    Friend WithEvents btnBcenter As System.Windows.Forms.Button
    Friend WithEvents btnPanCcan As System.Windows.Forms.Button
    Friend WithEvents btnPanCcag As System.Windows.Forms.Button
    Friend WithEvents lblPanCsupplement As System.Windows.Forms.Label
    Friend WithEvents lblPanCExplain As System.Windows.Forms.Label
    Friend WithEvents lblPanCtitle As System.Windows.Forms.Label
    Friend WithEvents btnPanCnew As System.Windows.Forms.Button
    Friend WithEvents lblMarkM15 As System.Windows.Forms.Label
    Friend WithEvents lblMenu15 As System.Windows.Forms.Label
End Class
