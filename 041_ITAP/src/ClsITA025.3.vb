Option Strict On
Option Explicit On

Partial Public Class ClsITA025
    Inherits System.Windows.Forms.Form

#Region "コントロール定義"

#Region "別票1"

#End Region

#Region "別票2"


#End Region

#Region "別票4"

#End Region

#Region "別票3"

#End Region

#End Region

End Class
