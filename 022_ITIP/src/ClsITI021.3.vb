Option Strict Off
Option Explicit On
Imports ITYP
Partial Public Class ClsITI021
	Inherits System.Windows.Forms.Form
End Class
