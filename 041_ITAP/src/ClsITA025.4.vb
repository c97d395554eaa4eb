Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class ClsITA025
    Inherits System.Windows.Forms.Form
#Region "フォーム変数 定義 (VB6.0によるWindowsフォームデザイナのサポートに必要)"

#End Region
End Class
