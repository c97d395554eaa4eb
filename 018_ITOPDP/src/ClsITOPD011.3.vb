Imports System.Math
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports ITBP

Partial Public Class ClsITOPD011
    Inherits System.Windows.Forms.Form


End Class
