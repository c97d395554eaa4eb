Option Strict Off
Option Explicit On

Imports ITBP
Imports ITZP.ClsITZ000
Imports ITYP
Imports ITOP


Partial Public Class ClsITOPF021
	Inherits System.Windows.Forms.Form
End Class
