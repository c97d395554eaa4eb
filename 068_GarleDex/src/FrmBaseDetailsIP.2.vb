Imports IT2ShareInfo
Imports WeldeVio
Imports GrapeCity.Win.MultiRow

'****************************************************
'*
'*　クラス名　　　：FrmBaseDetailsIP
'*　機能名　　　　：IPネットワーク管理
'*　処理概要　　　：機器情報の一覧を表示し、変更する。
'*　備考　　　　　：
'*
'****************************************************
Partial Public Class FrmBaseDetailsIP
    Inherits System.Windows.Forms.Form

#Region "画面項目定義"




#End Region

#Region "コントロール定義"

    ''' <summary>
    ''' Only one register-category dropdown is declared here, in column G. The 15 suffix does
    ''' not mean that rows 1 to 14 have their own G controls.
    ''' </summary>
    Protected WithEvents cmbColG15 As IT2EXCcmbBox '台帳区分
    ''' <summary>
    ''' Row controls share a numeric suffix from 1 to 15. The type, security classification,
    ''' status and checkbox controls with the same number belong to the same row, so adding a
    ''' row means declaring one control of each kind.
    ''' </summary>
    Protected WithEvents cmbColH1 As IT2EXCcmbBox '種別 1行目
    Protected WithEvents cmbColH2 As IT2EXCcmbBox '種別 2行目
    Protected WithEvents cmbColH3 As IT2EXCcmbBox '種別 3行目
    Protected WithEvents cmbColH4 As IT2EXCcmbBox '種別 4行目
    Protected WithEvents cmbColH5 As IT2EXCcmbBox '種別 5行目
    Protected WithEvents cmbColH6 As IT2EXCcmbBox '種別 6行目
    Protected WithEvents cmbColH7 As IT2EXCcmbBox '種別 7行目
    Protected WithEvents cmbColH8 As IT2EXCcmbBox '種別 8行目
    Protected WithEvents cmbColH9 As IT2EXCcmbBox '種別 9行目
    Protected WithEvents cmbColH10 As IT2EXCcmbBox '種別 10行目
    Protected WithEvents cmbColH11 As IT2EXCcmbBox '種別 11行目
    Protected WithEvents cmbColH12 As IT2EXCcmbBox '種別 12行目
    Protected WithEvents cmbColH13 As IT2EXCcmbBox '種別 13行目
    Protected WithEvents cmbColH14 As IT2EXCcmbBox '種別 14行目
    Protected WithEvents cmbColH15 As IT2EXCcmbBox '種別 15行目
    Protected WithEvents cmbColI1 As IT2EXCcmbBox 'セキュリティ対象区分 1行目
    Protected WithEvents cmbColI2 As IT2EXCcmbBox 'セキュリティ対象区分 2行目
    Protected WithEvents cmbColI3 As IT2EXCcmbBox 'セキュリティ対象区分 3行目
    Protected WithEvents cmbColI4 As IT2EXCcmbBox 'セキュリティ対象区分 4行目
    Protected WithEvents cmbColI5 As IT2EXCcmbBox 'セキュリティ対象区分 5行目
    Protected WithEvents cmbColI6 As IT2EXCcmbBox 'セキュリティ対象区分 6行目
    Protected WithEvents cmbColI7 As IT2EXCcmbBox 'セキュリティ対象区分 7行目
    Protected WithEvents cmbColI8 As IT2EXCcmbBox 'セキュリティ対象区分 8行目
    Protected WithEvents cmbColI9 As IT2EXCcmbBox 'セキュリティ対象区分 9行目
    Protected WithEvents cmbColI10 As IT2EXCcmbBox 'セキュリティ対象区分 10行目
    Protected WithEvents cmbColI11 As IT2EXCcmbBox 'セキュリティ対象区分 11行目
    Protected WithEvents cmbColI12 As IT2EXCcmbBox 'セキュリティ対象区分 12行目
    Protected WithEvents cmbColI13 As IT2EXCcmbBox 'セキュリティ対象区分 13行目
    Protected WithEvents cmbColI14 As IT2EXCcmbBox 'セキュリティ対象区分 14行目
    Protected WithEvents cmbColI15 As IT2EXCcmbBox 'セキュリティ対象区分 15行目
    Protected WithEvents cmbColJ1 As IT2EXCcmbBox 'ステータス 1行目
    Protected WithEvents cmbColJ2 As IT2EXCcmbBox 'ステータス 2行目
    Protected WithEvents cmbColJ3 As IT2EXCcmbBox 'ステータス 3行目
    Protected WithEvents cmbColJ4 As IT2EXCcmbBox 'ステータス 4行目
    Protected WithEvents cmbColJ5 As IT2EXCcmbBox 'ステータス 5行目
    Protected WithEvents cmbColJ6 As IT2EXCcmbBox 'ステータス 6行目
    Protected WithEvents cmbColJ7 As IT2EXCcmbBox 'ステータス 7行目
    Protected WithEvents cmbColJ8 As IT2EXCcmbBox 'ステータス 8行目
    Protected WithEvents cmbColJ9 As IT2EXCcmbBox 'ステータス 9行目
    Protected WithEvents cmbColJ10 As IT2EXCcmbBox 'ステータス 10行目
    Protected WithEvents cmbColJ11 As IT2EXCcmbBox 'ステータス 11行目
    Protected WithEvents cmbColJ12 As IT2EXCcmbBox 'ステータス 12行目
    Protected WithEvents cmbColJ13 As IT2EXCcmbBox 'ステータス 13行目
    Protected WithEvents cmbColJ14 As IT2EXCcmbBox 'ステータス 14行目
    Protected WithEvents cmbColJ15 As IT2EXCcmbBox 'ステータス 15行目
    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses. Because these fields are
    ''' Protected, derived screens can handle their events as well. Assigning a new instance to
    ''' a field moves those handlers to that instance.
    ''' </summary>
    Protected WithEvents chkColA1 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA2 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA3 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA4 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA5 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA6 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA7 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA8 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA9 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA10 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA11 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA12 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA13 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA14 As System.Windows.Forms.CheckBox
    Protected WithEvents chkColA15 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The paging controls are Public, unlike the row controls, so code outside this form's
    ''' class hierarchy can reach them.
    ''' </summary>
    Public WithEvents picBefore As System.Windows.Forms.PictureBox
    Public WithEvents lblPaging As System.Windows.Forms.Label
    Public WithEvents txtPageNow As IT2EXCtextBox
    Public WithEvents picNext As System.Windows.Forms.PictureBox
    Public WithEvents txtPageMax As IT2EXCtextBox
    Public WithEvents oemImageList As System.Windows.Forms.ImageList

#End Region

End Class
