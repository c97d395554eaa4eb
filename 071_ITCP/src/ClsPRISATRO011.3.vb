Option Strict Off
Option Explicit On
Partial Public Class ClsPRISATRO011
    Inherits System.Windows.Forms.Form
#Region "コンボ用変数定義"
#End Region
#Region "スクロールバー用変数定義"
#End Region
#Region "ツールバー用変数定義"
#End Region
End Class
