' Declares the fields of a partial Windows Forms form that holds shared screen context, the list's
' data rows and hash tables, extra data for added rows and a paging flag, with no logic of its own
' here.
Imports System.Data.SqlClient
Imports IT2ShareInfo.InfoMaster
Imports IT2ShareInfo.DataMaster
Imports WeldeVio.Common
Imports WeldeVio.CtlComn
Imports ZenmeRa

Partial Public Class FrmBaseDetailList
    Inherits System.Windows.Forms.Form

#Region "スクリーン共通情報 | Screen given information "
    Public Info As IT2ShareInfo.clsShareInfo
    Public scr As GarleDex.clsScreenCtl
    Public dbeCtl As ZenmeRa.clsDBEngineCtl
#End Region

#Region "ローカルスクリーン共通情報 | local screen information "
    ''' <summary>
    ''' Public array field, so other code fills or replaces it; it stays Nothing until assigned.
    ''' </summary>
    Public ListDataDataRowAry() As DataRow
    Public ListWHash As WeldeVio.IT2EXHashTable
    Public headObjCollection As Collection
#End Region

#Region "明細リスト追加情報"
    Public AddWHash As WeldeVio.IT2EXHashTable
    Public DETAIL_KEY_NO As String
#End Region

#Region "変数"
    Public pagingFlg As Boolean
    ''' <summary>
    ''' Untyped ArrayList, so readers must cast its entries; Nothing until created.
    ''' </summary>
    Private GroupCollectNameAry As System.Collections.ArrayList                        'グループコレクション
#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
#End Region

End Class
