Imports System.Windows.Forms
Imports System.ComponentModel
Imports GrapeCity.Win.MultiRow
Imports WeldeVio
Imports IT2ShareInfo

#Region "コード"
Partial Public Class FrmBaseDetailsIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 画面ID
    ''' </summary>
    Public DISPLAY_ID As String

    ''' <summary>
    ''' 画面名
    ''' </summary>
    Public DISPLAY_NAME As String

    ''' <summary>
    ''' LoginInforクラス
    ''' </summary>
    Public info As clsShareInfo

    ''' <summary>
    ''' ScreenControlクラス
    ''' </summary>
    Public scr As clsScreenCtl

    ''' <summary>
    ''' 一覧情報：抽出したデータ内容
    ''' </summary>
    Public keyListDataRow() As DataRow

    ''' <summary>
    ''' 支払先コード（検索条件）
    ''' </summary>
    Public keyPayerCd As String

    ''' <summary>
    ''' 出荷場所コード（検索条件）
    ''' </summary>
    Public keyShiplocCd As String

    ''' <summary>
    ''' 処理年月開始（検索条件）
    ''' </summary>
    Public keyStart As String

    ''' <summary>
    ''' 処理年月完了（検索条件）
    ''' </summary>
    Public keyEnd As String

    ''' <summary>
    ''' 明細情報（検索結果）
    ''' </summary>
    Public detailDataSet As DataSet

    ''' <summary>
    ''' 明細情報：DataRow配列
    ''' </summary>
    Public detailDataRowAry() As DataRow

    ''' <summary>
    ''' 選択された場合のデータ格納用
    ''' </summary>
    Public detailWHash As IT2EXHashTable

    ''' <summary>
    ''' 行数
    ''' </summary>
    Public detailRowNo As Integer

    ''' <summary>
    ''' オブジェクトコレクション
    ''' </summary>
    Public totalObjCollection As Collection

    ''' <summary>
    ''' コンボ作成用データ：DataRow配列
    ''' </summary>
    Public ComboMakeDataDrAry() As DataRow

    ''' <summary>
    ''' データ変更されたかの判断フラグ
    ''' </summary>
    Public blnDataChange As Boolean

#Region "デザイナーで生成されたコード"
    ''' <summary> 
    ''' 必要なデザイナー変数です。
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#End Region

End Class
#End Region
