Imports ITOPEP.ClsITOPEP
Imports ITBP.ClsITBPSS
Imports ITOP.ClsITOOPLOGICUI
Partial Public Class ClsITOPEP021
    Inherits System.Windows.Forms.Form

End Class
