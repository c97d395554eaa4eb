Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ001
Imports ITYP.ClsITY011
Imports ITYP.ClsITY012
Imports ITBP.ClsITB012
Imports ITZP.ClsITZ005

Partial Public Class ClsITOPIP011
    Inherits System.Windows.Forms.Form

End Class
