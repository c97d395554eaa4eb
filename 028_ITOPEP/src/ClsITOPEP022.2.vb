' Builds the form around the caller's ITZ99Z and ITO99Z references, a fresh ClsITOPEP098, and the
' DEN_NO and MSE_CD strings.
Option Strict On
Option Explicit On 

Imports ITZP
Imports ITOP
Imports System.Math

Partial Public Class ClsITOPEP022
    Inherits System.Windows.Forms.Form


    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z, ByVal paraDEN_NO As String, ByVal paraMSE_CD As String)

        InitializeComponent()

        '指定されたクラス参照を設定
        ITZ99Z = paraITZ99Z             'コードクラス
        ITO99Z = paraITO99Z             '関数クラス
        ITOPEP098 = New ClsITOPEP098    '関数クラス追加インスタンス 

        DEN_NO = paraDEN_NO             'セット
        MSE_CD = paraMSE_CD             'セット

    End Sub


    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components stays Nothing when the designer created none, so this check avoids a null
            ' dereference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base disposal runs whether or not disposing is set.
        MyBase.Dispose(disposing)
    End Sub


End Class
