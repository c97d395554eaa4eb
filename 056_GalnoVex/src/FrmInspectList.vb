Imports IT2ShareInfo
Imports GarleDex
Imports ZenmeRa
Imports WeldeVio
Imports System.Windows.Forms
Imports TelteVik
Imports system.IO
Imports System.IO.StringWriter

Partial Public Class FrmInspectList
    Inherits System.Windows.Forms.Form

#Region "変数定義"

    Private Info As clsShareInfo           'システムコントラール情報

    Private scr As clsScreenCtl         '画面コンロトール
    Private scXml As clsScreenXml         '画面XMLを変換

    Private dbeCtl As clsDBEngineCtl
    ''' <summary>
    ''' A Hashtable keeps keys and values as Object, so every read needs a cast to the stored type.
    ''' A missing key returns Nothing rather than throwing.
    ''' </summary>
    Private localEngineTable As Hashtable         'ローカルのトランザクションエンジン　(トランザクションと１：１)

    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until assigned. Indexing it before
    ''' then throws.
    ''' </summary>
    Private ListDataDataRowAry() As DataRow
    ''' <summary>
    ''' This starts at 0, which matches none of the row suffixes 1 to 15 used by the grid controls.
    ''' </summary>
    Private TempRowNo As Integer         '行No (mod)

    Private ListWHash As IT2EXHashTable 'WHERE句のremark

    ''' <summary>
    ''' Like the other reference fields here, this starts as Nothing and must be created before any
    ''' Add or lookup.
    ''' </summary>
    Private DataSetHash As Hashtable

    Private blnNoMsg As Boolean     'メッセージ出すかどうか


#End Region

    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。

End Class
