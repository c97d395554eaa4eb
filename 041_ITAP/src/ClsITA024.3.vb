Imports System.Windows.Forms
Imports ITYP
Imports ITOP
Imports ITBP
Imports ITZP

Partial Public Class ClsITA024
    Inherits Form
#Region " Windows フォーム デザイナ生成コード "

#End Region

End Class
