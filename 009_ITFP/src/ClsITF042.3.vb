Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class ClsITF042
    Inherits System.Windows.Forms.Form
#Region "TEXT BOX"

#End Region

End Class
