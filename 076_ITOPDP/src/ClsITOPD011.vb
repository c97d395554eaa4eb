' Declares the state of a Windows Forms partial class: helper object references, fixed system
' identifiers, a SQL condition string, a default text constant and an array of strLine values.
Imports System.Data.OleDb
Imports ITZP.ClsITZ99Z
Imports ITOP.ClsITO99Z
Imports ITZP.ClsString

Partial Public Class ClsITOPD011
    Inherits System.Windows.Forms.Form

    Private ITZ99Z As ITZP.ClsITZ99Z

    Private ITOPD099 As ClsITOPD099

    'ýzq׽C
    Private ITO99Z As ITOP.ClsITO99Z

    '(˗Ȳ)
    Private intMaxRow As Integer         '' ō s 
    Private strNow As String             '' ý 
    Private Const strSysID As String = "ITOPD"
    ''' <summary>
    ''' The sub ID is the system ID with "01" appended.
    ''' </summary>
    Private Const strSysSubID As String = "ITOPD01"
    Private strSQL_allWhere As String              '̧قݒ萔

    Private Const c_strNohinDtDef As String = "設定なし"     '[iϴ²ݗp

    Private clcLine() As strLine         '׸ފi짯æ¸ƂĎg)

    Private components As System.ComponentModel.IContainer

End Class
