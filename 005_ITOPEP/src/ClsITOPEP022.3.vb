Partial Public Class ClsITOPEP022
    Inherits System.Windows.Forms.Form

End Class
