Imports System.Data.SqlClient
Imports ITBP.ClsITB020
Imports ITYP.ClsITY012
Imports ITZP.ClsITZ003
Imports ITZP.ClsITZ004
Imports ITZP.ClsITZ004.ClsCD
Imports ITZP.ClsITZ004.ClsWk
Imports ITOP.ClsITO028

Partial Public Class ClsITOPF021
    Inherits System.Windows.Forms.Form

End Class
