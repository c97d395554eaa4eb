' Base menu form: the constructor builds a fixed-size, centred dialog with a heading label, a
' toolbar with one close button, four labels in a row, and a panel of ten buttons in two columns.
' The controls are Protected WithEvents so that derived menu forms can set their text and handle
' their events.
Option Strict Off
Option Explicit On

''' <summary>
''' メニュー画面の基底フォーム。ClsITA000/001, ClsITE000, ClsITF000, ClsITH000,
''' ClsITOPD000, ClsITOPEP000, ClsITOPIP000, ClsITOPKP000, ClsITX091 が継承し、lblMenu, ctlToolBar(0番=閉じる),
''' ctlPanel の中の Button1〜Button10 を自分の設定ファイルとデザイナで整える。
''' </summary>
Public Class ClsITZ011
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components owns the ImageList created with it, so disposing it also releases the toolbar
        ' images.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Protected WithEvents lblMenu As System.Windows.Forms.Label
    Protected WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Protected WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
    Protected WithEvents ctlPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Button1–5 sit in the left column at x=12 and Button6–10 in the right column at x=204, with
    ''' rows 54 px apart (y 12, 66, 120, 174, 228). Tab order runs down the left column, then down
    ''' the right.
    ''' </summary>
    Protected WithEvents Button1 As System.Windows.Forms.Button
    Protected WithEvents Button2 As System.Windows.Forms.Button
    Protected WithEvents Button3 As System.Windows.Forms.Button
    Protected WithEvents Button4 As System.Windows.Forms.Button
    Protected WithEvents Button5 As System.Windows.Forms.Button
    Protected WithEvents Button6 As System.Windows.Forms.Button
    Protected WithEvents Button7 As System.Windows.Forms.Button
    Protected WithEvents Button8 As System.Windows.Forms.Button
    Protected WithEvents Button9 As System.Windows.Forms.Button
    Protected WithEvents Button10 As System.Windows.Forms.Button
    ' 見出しと ctlPanel の間の説明ラベル (ClsITOPIP000 が設定ファイルで整える。既定は空)
    Protected WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Label1–4 are 98 px wide at x 0/98/196/294 and y 56, filling 392 of the 394 px width between
    ''' the heading (height 52) and the panel at y 85.
    ''' </summary>
    Protected WithEvents Label2 As System.Windows.Forms.Label
    Protected WithEvents Label3 As System.Windows.Forms.Label
    Protected WithEvents Label4 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.lblMenu = New System.Windows.Forms.Label
        Me.lblMenu.Name = "lblMenu"
        Me.lblMenu.Location = New System.Drawing.Point(0, 0)
        Me.lblMenu.Size = New System.Drawing.Size(336, 52)
        Me.lblMenu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.Add(Me.tbbExit)
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(336, 0)
        Me.ctlToolBar.Size = New System.Drawing.Size(56, 52)
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Location = New System.Drawing.Point(0, 85)
        Me.ctlPanel.Size = New System.Drawing.Size(394, 290)
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New System.Drawing.Point(12, 12)
        Me.Button1.Size = New System.Drawing.Size(180, 44)
        Me.Button1.TabIndex = 0
        Me.ctlPanel.Controls.Add(Me.Button1)
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button2.Name = "Button2"
        Me.Button2.Location = New System.Drawing.Point(12, 66)
        Me.Button2.Size = New System.Drawing.Size(180, 44)
        Me.Button2.TabIndex = 1
        Me.ctlPanel.Controls.Add(Me.Button2)
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button3.Name = "Button3"
        Me.Button3.Location = New System.Drawing.Point(12, 120)
        Me.Button3.Size = New System.Drawing.Size(180, 44)
        Me.Button3.TabIndex = 2
        Me.ctlPanel.Controls.Add(Me.Button3)
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button4.Name = "Button4"
        Me.Button4.Location = New System.Drawing.Point(12, 174)
        Me.Button4.Size = New System.Drawing.Size(180, 44)
        Me.Button4.TabIndex = 3
        Me.ctlPanel.Controls.Add(Me.Button4)
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button5.Name = "Button5"
        Me.Button5.Location = New System.Drawing.Point(12, 228)
        Me.Button5.Size = New System.Drawing.Size(180, 44)
        Me.Button5.TabIndex = 4
        Me.ctlPanel.Controls.Add(Me.Button5)
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button6.Name = "Button6"
        Me.Button6.Location = New System.Drawing.Point(204, 12)
        Me.Button6.Size = New System.Drawing.Size(180, 44)
        Me.Button6.TabIndex = 5
        Me.ctlPanel.Controls.Add(Me.Button6)
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button7.Name = "Button7"
        Me.Button7.Location = New System.Drawing.Point(204, 66)
        Me.Button7.Size = New System.Drawing.Size(180, 44)
        Me.Button7.TabIndex = 6
        Me.ctlPanel.Controls.Add(Me.Button7)
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button8.Name = "Button8"
        Me.Button8.Location = New System.Drawing.Point(204, 120)
        Me.Button8.Size = New System.Drawing.Size(180, 44)
        Me.Button8.TabIndex = 7
        Me.ctlPanel.Controls.Add(Me.Button8)
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button9.Name = "Button9"
        Me.Button9.Location = New System.Drawing.Point(204, 174)
        Me.Button9.Size = New System.Drawing.Size(180, 44)
        Me.Button9.TabIndex = 8
        Me.ctlPanel.Controls.Add(Me.Button9)
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button10.Name = "Button10"
        Me.Button10.Location = New System.Drawing.Point(204, 228)
        Me.Button10.Size = New System.Drawing.Size(180, 44)
        Me.Button10.TabIndex = 9
        Me.ctlPanel.Controls.Add(Me.Button10)
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Location = New System.Drawing.Point(0, 56), .Size = New System.Drawing.Size(98, 24)}
        Me.Label2 = New System.Windows.Forms.Label With {.Name = "Label2", .Location = New System.Drawing.Point(98, 56), .Size = New System.Drawing.Size(98, 24)}
        Me.Label3 = New System.Windows.Forms.Label With {.Name = "Label3", .Location = New System.Drawing.Point(196, 56), .Size = New System.Drawing.Size(98, 24)}
        Me.Label4 = New System.Windows.Forms.Label With {.Name = "Label4", .Location = New System.Drawing.Point(294, 56), .Size = New System.Drawing.Size(98, 24)}
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMenu, Me.ctlPanel, Me.ctlToolBar, Me.Label1, Me.Label2, Me.Label3, Me.Label4})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "ClsITZ011"
    End Sub
End Class
