' Partial definition of a Windows Forms window whose constructors supply the shared info object
' the form runs with, either a placeholder built in place or the caller's own instance. Both
' constructors run InitializeComponent before touching info, and Dispose releases the designer's
' component container before handing off to the base form. The remaining fields are the form's
' controls: a search button, an exit toolbar button, labels for columns A to I, and text boxes
' named by column letter and row number.
Imports System.Resources
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports IT2ShareInfo.clsShareInfo
Imports ZenmeRa.clsEngine

Partial Public Class FrmBaseListIP
    Inherits System.Windows.Forms.Form    'メインフォーム
    Public DISPLAY_ID As String = "DISP_FrmBaseListIP"                     ' DISPLAY_ID
    Public DISPLAY_NAME As String = "FrmBaseListIP" ' DISPLAY_NAME
    Public isDetailes As Boolean = True              ' デフォルト
    Public isSearch As Boolean = False              ' デフォルト

    ''' <summary>
    ''' Parameterless constructor. It builds its own clsShareInfo with the same fixed code for chain
    ''' and user, so the form can open without a caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = New IT2ShareInfo.clsShareInfo()
        info.CHAIN_CODE = "9999999999999"
        info.USER_CODE = "9999999999999"
        ' The relative path resolves against the process's current directory, not the executable's
        ' folder, and its last segment matches the chain code set above.
        info.DIR_CHAIN_XML = "..\conf\9999999999999\"

    End Sub

    ''' <summary>
    ''' Because clsShareInfo is a class, info and the caller's variable refer to one object
    ''' afterwards, so settings changed on either side are seen by both.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = paraInfo

    End Sub

    ''' <summary>
    ''' When disposing is False, the call comes from finalization, so only the base class cleans up
    ''' and managed components are left alone.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The Nothing check covers the case where the designer created no component container.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Public WithEvents ctlGamen As System.Windows.Forms.Panel
    Public WithEvents btnSearch As System.Windows.Forms.Button
    Public WithEvents lblColG As System.Windows.Forms.Label
    Public WithEvents lblColH As System.Windows.Forms.Label
    Public WithEvents lblColF As System.Windows.Forms.Label
    Public WithEvents lblColI As System.Windows.Forms.Label
    Public WithEvents lblColE As System.Windows.Forms.Label
    Public WithEvents lblColD As System.Windows.Forms.Label
    Public WithEvents lblColC As System.Windows.Forms.Label
    Public WithEvents lblColB As System.Windows.Forms.Label
    Public WithEvents lblColA As System.Windows.Forms.Label
    Public WithEvents txtColB1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB3 As WeldeVio.IT2EXCtextBox
    Public WithEvents btnColA1 As System.Windows.Forms.Button
    Public WithEvents GrpTarget As System.Windows.Forms.GroupBox
    Public WithEvents lblPayerCd As System.Windows.Forms.Label
    ''' <summary>
    ''' Column G boxes are declared together here, numbered 15 down to 1.
    ''' </summary>
    Public WithEvents txtColG15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColG1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColH15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColI15 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColH14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColI14 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColH13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColI13 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColH12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColI12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColH11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColI11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColE10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColF10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColH10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColI10 As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' Row 9 follows the same column-letter-then-row naming as rows 10 to 15.
    ''' </summary>
    Public WithEvents txtColC9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColD9 As WeldeVio.IT2EXCtextBox
End Class
