' Declares part of the FrmV7Support form, adding one public image list field.
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Drawing

Partial Public Class FrmV7Support
    Inherits System.Windows.Forms.Form


#Region "Scherm"

    ''' <summary>
    ''' WithEvents lets Handles clauses in any part of the class catch this list's events; it holds
    ''' Nothing until assigned.
    ''' </summary>
    Public WithEvents oemImageList As System.Windows.Forms.ImageList

#End Region

End Class
