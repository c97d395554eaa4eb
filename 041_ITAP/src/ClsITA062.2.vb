' A Windows form that keeps grid and slip state in fields, and gets its ITZ99Z and ITA099 objects
' either by creating new ones or by taking the caller's. Dispose releases the designer components
' before the base form.
Option Strict On
Option Explicit On

Imports System.Math
Imports System.Data.SqlClient

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

    Dim clcDetail As New Collection
    Dim dsDenpyo As New DataSet

    Private intMaxRows As Integer = 20                  'グリッドの表示可能行数
    Private intBunruiCheck As Integer = 1
    Private strHTK_KBN As String = "0"             '発注(07)伝票用フラグ
    Private strSSG_KBN As String = "0"             '相殺(08)伝票用フラグ

    Dim myList As New SortedList
    Dim bln128a_0020 As Boolean = False

#Region "コンストラクタ"
    Public Sub New()
        MyBase.New()

        'この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' With no arguments, the form makes its own instances, so it shares nothing with another
        ' form.
        ITZ99Z = New ITZP.ClsITZ99Z
        ITA099 = New ClsITA099
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New()

        'この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' Stores the caller's instances, so this form and its caller work on the same objects.
        ITZ99Z = paraITZ99Z
        ITA099 = paraITA099
    End Sub
#End Region

#Region " Windows フォーム デザイナで生成されたコード "
    ''' <summary>
    ''' The components container is disposed only when disposing is True; the base Form's Dispose
    ''' always runs.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these toolbar buttons.
    ''' </summary>
    Protected WithEvents tbbNew As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbUpdate As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbDelete As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbBack As System.Windows.Forms.ToolBarButton

#End Region

End Class
