Option Strict Off
Option Explicit On

Imports GarleDex
Imports ZenmeRa
Imports DranoVel
Imports WeldeVio
Imports IT2ShareInfo

Partial Public Class FrmBaseList
    Inherits System.Windows.Forms.Form

#Region "メンバ"

    '共有情報
    Public Info As IT2ShareInfo.clsShareInfo
    '画面コントロール
    Public scr As clsScreenCtl
    'データベースコントロール
    Public dbeCtl As clsDBEngineCtl
    '画面名称

    '一覧用データテーブル
    Public ListDataDataRowAry() As DataRow
    '一覧用ハッシュテーブル（KeyST_KEY）
    Public ListWHash As IT2EXHashTable
    '詳細用コントロール初期化有無（Mosaic:False Param:True）

#End Region

#Region "Windows フォーム デザイナによって生成されたコード "

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

#End Region
End Class
