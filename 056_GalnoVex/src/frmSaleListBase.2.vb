' Declares, for one part of a partial form class, the form's controls as public WithEvents fields,
' so other code can reach them and methods with Handles clauses receive their events.
Imports WeldeVio
Partial Public Class frmSaleListBase
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'コードは Windows フォーム デザイナを使用して変更できます。
    'エディタを使って変更しないでください。

    Public WithEvents txtPageNow As WeldeVio.IT2EXCtextBox
    Public WithEvents picNext As System.Windows.Forms.PictureBox
    Public WithEvents txtPageMax As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' ToolBar and ToolBarButton are the older Windows Forms toolbar classes; each ToolBar here has
    ''' one named button field.
    ''' </summary>
    Public WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Public WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Public WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Public WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Ten numbered txtColO text boxes of the WeldeVio type, declared from 10 down to 1.
    ''' </summary>
    Public WithEvents txtColO10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColO1 As WeldeVio.IT2EXCtextBox
#End Region

End Class
