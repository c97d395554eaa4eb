' Gives the form a protected image list field that derived forms can reach.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports ITBP.Com
Imports ITEP.Win
Imports ITYP.Com

Imports ITZP.Com

Partial Public Class ClsITA021
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "


    ''' <summary>
    ''' WithEvents lets methods bind to this list's events through Handles clauses.
    ''' </summary>
    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
#End Region

End Class
