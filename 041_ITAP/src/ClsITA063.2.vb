' Declares two WithEvents controls of the form, a date picker and a toolbar button, so Handles
' clauses can bind their events.
Option Explicit On 
Option Strict On

Imports System

Imports ITZP.ClsZ001_CommonUtil
Imports ITZP.ClsZ003_CommonConst
Imports ITZP.ClsZ007_CommonDataBase
Imports ITZP.ClsZ009_CommonVariable

Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form


#Region " 内部変数 "

#End Region


#Region " プロパティ( デザイナから参照しているもの )"

    ''' <summary>
    ''' Private, so only this class can use it.
    ''' </summary>
    Private WithEvents dtpHattyubi As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Protected, so derived forms can reach it too.
    ''' </summary>
    Protected WithEvents tbbHome As System.Windows.Forms.ToolBarButton


#End Region


End Class
