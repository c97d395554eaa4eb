' Defines a Windows Forms screen with two construction paths: the parameterless constructor
' creates its own ITZ99Z and ITA099 objects, while the other reuses ones the caller passes in.
' Fields hold per-screen state such as a detail collection, a DataSet and row limits.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

#Region "変数定義"
    Private c_INTMAXDETAIL As Integer = 6  'コントロールの件数
    Private bln_CheckDigit As Boolean = False
    Private clcDetail As New Collection()
    Private dsDenpyo As New DataSet()
    Private intMaxRows As Integer = 20
    Private intBunruiCheck As Integer = 1
    Private strDNH_DAT_KBN As String = "01"
    ''' <summary>
    ''' Upper bound 6 gives seven elements, indexes 0 through 6.
    ''' </summary>
    Private alart(6) As Integer
#End Region

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITA099 = New ClsITA099()
    End Sub

    ''' <summary>
    ''' Uses the caller's ITZ99Z and ITA099 instead of creating new ones.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        InitializeComponent()

        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only when disposing is True, but the base Dispose runs
        ' in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。

    Protected WithEvents tbbNew As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbUpdate As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbDelete As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbCommit As System.Windows.Forms.ToolBarButton

End Class
