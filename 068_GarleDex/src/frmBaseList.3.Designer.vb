Imports System.Windows.Forms

Partial Class frmBaseList
    Inherits System.Windows.Forms.Form

    Public WithEvents oemImageList As System.Windows.Forms.ImageList
End Class
