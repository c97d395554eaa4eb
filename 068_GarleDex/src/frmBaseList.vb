' Declares the public fields a partial Windows Forms list form exposes to client code; there is no
' logic, so each field stays Nothing until assigned.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports WeldeVio
Imports ZenmeRa
Imports Microsoft.Win32

Partial Public Class frmBaseList
    Inherits System.Windows.Forms.Form

    '---[Begin] クライアントで利用する変数 -------------------------------------
    Public Info As IT2ShareInfo.clsShareInfo
    Public scr As clsScreenCtl
    Public dbeCtl As clsDBEngineCtl

    ''' <summary>
    ''' The array starts as Nothing, not empty, so test it before reading its length.
    ''' </summary>
    Public ListDataDataRowAry() As DataRow
    Public ListWHash As IT2EXHashTable

    '---[End] クライアントで利用する変数 ---------------------------------------

    Private components As System.ComponentModel.IContainer

End Class
