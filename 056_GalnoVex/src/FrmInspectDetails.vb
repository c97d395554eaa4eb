' Holds the state of a form: shared objects, a screen helper, a database engine, the row and key
' table passed in by the parent, and the detail rows with their condition table and current
' position. With Option Strict on, values taken from DataRow fields must be converted explicitly.
Option Explicit On 
Option Strict On

Imports WeldeVio
Imports IT2ShareInfo
Imports GarleDex
Imports ZenmeRa

Partial Public Class FrmInspectDetails
    Inherits System.Windows.Forms.Form

    Dim Info As clsShareInfo            ' 共用物件
    Dim scr As clsScreenCtl
    Dim dbeCtl As clsDBEngineCtl            'DB執行工具

    Dim ListDr As System.Data.DataRow                   '父傳入的一筆查詢資料(DataRow)
    Dim ListWHash As WeldeVio.IT2EXHashTable        '父傳入的一筆查詢Key(HashTable)

    Dim DetailDrAry As System.Data.DataRow()             '詳細資料
    Dim DetailWHash As WeldeVio.IT2EXHashTable      '詳細資料條件

    Dim DetailRowNo As Integer                  '目前在第幾筆

    Dim str0 As String
    Dim str1 As String
    Dim str2 As String
    Dim str3 As String
    Dim str4 As String
    Dim str5 As String
    Dim str6 As String

    Private components As System.ComponentModel.IContainer

End Class
