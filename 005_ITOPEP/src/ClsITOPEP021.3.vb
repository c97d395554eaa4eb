Partial Public Class ClsITOPEP021
    Inherits System.Windows.Forms.Form

#Region "フォームデザイナで生成されたコード "
#End Region

End Class
