Option Strict Off
Option Explicit On

Partial Public Class ClsITOPF121
	Inherits System.Windows.Forms.Form
End Class
