Option Strict Off
Option Explicit On

Imports ITYP
Imports ITZP.ClsITZ001
Imports ITZP.ClsITZ002
Imports ITZP.ClsITZ003
Imports ITZP.ClsITZ004
Imports ITZP.ClsITZ005
Imports ITOP.ClsITO091
Imports ITOP.ClsITO092
Imports ITOP.ClsITO093
Imports ITAP.ClsITA001

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

End Class
