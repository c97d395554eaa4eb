Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.Management

Partial Public Class FrmV7Support
	Inherits System.Windows.Forms.Form
End Class
