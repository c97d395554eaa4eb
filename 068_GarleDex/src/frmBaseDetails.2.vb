' Part of a details form: its constructors pick a start-up mode and the shared info object, its
' Dispose releases designer components, and it declares the form's search and detail controls. The
' constructor used decides the state later code sees: the one-argument form sets DispayMode to 0,
' and the two-argument form also stores KeyNo and sets DispayMode to 1. The parameterless form
' sets neither, so DispayMode keeps its default.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Partial Public Class frmBaseDetails
    Inherits System.Windows.Forms.Form

#Region "クラス内定数定義"
    ''' <summary>
    ''' The display ID and name are public instance fields, not constants, so any caller holding the
    ''' form can read or overwrite them.
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseList"
    Public DISPLAY_NAME As String = "frmBaseList"

#End Region

#Region "イベント処理"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' A new share-info object is created here because no caller supplied one; DispayMode and
        ' KeyNo are left untouched.
        Me.Info = New IT2ShareInfo.clsShareInfo
    End Sub

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()
        InitializeComponent()

        ' InitializeComponent runs first in every constructor, so the controls already exist
        ' before Info and the mode are assigned.
        Me.Info = paraInfo
        DispayMode = 0
    End Sub

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraKeyNo As String)
        MyBase.New()
        InitializeComponent()

        Me.Info = paraInfo
        ' KeyNo is set only by this overload, which is the one that selects mode 1.
        Me.KeyNo = paraKeyNo
        DispayMode = 1
    End Sub
#End Region


#Region "Windows フォーム デザイナで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose (disposing True), not when
        ' called from the finalizer.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' scr is cleared on both the explicit and the finalizer path, before the base class
        ' finishes disposal.
        scr = Nothing
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods elsewhere in the class attach to these controls' events through
    ''' Handles clauses.
    ''' </summary>
    Public WithEvents ctlPanel As System.Windows.Forms.Panel
    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Three combo boxes, each paired with the label of the same number, sit with the group box
    ''' declared below.
    ''' </summary>
    Public WithEvents cboWhere3 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents grpWhere As System.Windows.Forms.GroupBox
    Public WithEvents lblWhere3 As System.Windows.Forms.Label
    Public WithEvents lblWhere2 As System.Windows.Forms.Label
    Public WithEvents lblWhere1 As System.Windows.Forms.Label
    Public WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Column-1 text boxes cover letters A to T without M and N, which gives 18 boxes, one beside
    ''' each lblDetail label of the same letter.
    ''' </summary>
    Public WithEvents txtDetailH1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailR1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailT1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailJ1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailL1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailP1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailD1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailF1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailO1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailQ1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailS1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailE1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailG1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailK1 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblDetailL As System.Windows.Forms.Label
    Public WithEvents lblDetailJ As System.Windows.Forms.Label
    Public WithEvents lblDetailT As System.Windows.Forms.Label
    Public WithEvents lblDetailH As System.Windows.Forms.Label
    Public WithEvents lblDetailF As System.Windows.Forms.Label
    Public WithEvents lblDetailS As System.Windows.Forms.Label
    Public WithEvents lblDetailK As System.Windows.Forms.Label
    Public WithEvents lblDetailI As System.Windows.Forms.Label
    Public WithEvents lblDetailE As System.Windows.Forms.Label
    Public WithEvents lblDetailC As System.Windows.Forms.Label
    Public WithEvents lblDetailB As System.Windows.Forms.Label
    Public WithEvents lblDetailR As System.Windows.Forms.Label
    Public WithEvents lblDetailQ As System.Windows.Forms.Label
    Public WithEvents lblDetailP As System.Windows.Forms.Label
    Public WithEvents lblDetailO As System.Windows.Forms.Label
    Public WithEvents lblDetailG As System.Windows.Forms.Label
    Public WithEvents lblDetailD As System.Windows.Forms.Label
    Public WithEvents lblDetailA As System.Windows.Forms.Label
    ''' <summary>
    ''' Column-2 boxes cover the same letters except A, B and C, so there are 15 of them; code that
    ''' loops over both columns must skip those three letters.
    ''' </summary>
    Public WithEvents txtDetailT2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailR2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailP2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailL2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailH2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailJ2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailD2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailF2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailO2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailQ2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailS2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailK2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailE2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailG2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI2 As WeldeVio.IT2EXCtextBox
#End Region

End Class
