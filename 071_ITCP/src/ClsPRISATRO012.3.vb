Imports System.Windows.Forms
Imports ITBP.ClsITBP004
Imports System.Drawing

Partial Public Class ClsPRISATRO012
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

#End Region

End Class
