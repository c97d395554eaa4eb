' ClsPRISATRO053 の残り: コンストラクタ、フィールド、行情報の構造体と、
' 053.vb / 053.2 が呼ぶ補助 (SQL 値の編集、マスタ名の取得、OK 伝票の抽出)。027 の同名メンバと同じ働き。
Imports ITZP

Partial Public Class ClsPRISATRO053

    ''' <summary>
    ''' Both constructors set this, and with the second one it is the caller's own instance;
    ''' GetTblVal relies on it.
    ''' </summary>
    Private PRISATRO099 As ClsPRISATRO099
    Private strErrMsg As String = ""                        '   最初のエラーメッセージ
    Public blnIsInputSent As Boolean                        '   訂正済み未送信の伝票の再訂正を認める

    Private Structure strRec
        '行情報
        Public wk_RecID As String
        Public wk_Ident As String                           '識別子
        Public wk_Usage As String
        Public wk_MultiRec As String
        Public wk_MixedRec As String
        Public wk_RecLen As Integer                         '行長
    End Structure

    ''' <summary>
    ''' Creates its own ITZ99Z and PRISATRO099, so nothing is shared with a caller.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ITZ99Z = New ClsITZ99Z
        PRISATRO099 = New ClsPRISATRO099
    End Sub

    Public Sub New(ByRef paraITZ99Z As ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099)
        MyBase.New()
        ITZ99Z = paraITZ99Z
        PRISATRO099 = paraPRISATRO099
    End Sub

    ' 値を SQL に編集する (文字列は引用符で囲む。DBNull は NULL、blnReplace なら既定値)
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String
        ' A DBNull gives NULL unless blnReplace is set; then strings get the default in quotes and
        ' numbers get the default or 0, so DBNull with blnString False, blnReplace True and an
        ' empty default gives 0.
        If IsDBNull(objCol) Then
            If Not blnReplace Then Return "NULL"
            If blnString Then Return "'" & txtDefault & "'"
            Return IIf(txtDefault = String.Empty, "0", txtDefault)
        End If
        ' Non-numeric values are quoted even when blnString is False, with single quotes doubled,
        ' so O'K becomes 'O''K'.
        If blnString OrElse Not IsNumeric(objCol) Then
            Return "'" & Replace(CStr(objCol), "'", "''") & "'"
        End If
        Return CStr(objCol)
    End Function

    ' テーブルの値を 1 つ取得する (ClsPRISATRO099 / ITAP.ClsITA099 の GetTblVal)
    Private Function GetTblVal(ByRef ITZ09D As ClsITZ09D, ByVal strTable As String, _
                               ByVal strGetCol As String, ByVal ParamArray strWhere() As String) As String
        Return PRISATRO099.GetTblVal(ITZ09D, strTable, strGetCol, strWhere)
    End Function

    ' 取込可の伝票 (見出しと明細) を OK 用テーブル (OKDSH / OKDSM) に写す
    Private Function LPblnOKds(ByRef ds As DataSet, ByVal drH As DataRow, ByVal drM() As DataRow) As Boolean
        ' Each OK table is created on first use as an empty clone of the source row's table, so it
        ' takes that schema; with no detail rows OKDSM is not created, and the result is always
        ' True.
        If Not ds.Tables.Contains("OKDSH") Then LPsubAddTable(ds, drH.Table, "OKDSH")
        ds.Tables("OKDSH").ImportRow(drH)
        For Each dr As DataRow In drM
            If Not ds.Tables.Contains("OKDSM") Then LPsubAddTable(ds, dr.Table, "OKDSM")
            ds.Tables("OKDSM").ImportRow(dr)
        Next
        Return True
    End Function

    Private Sub LPsubAddTable(ByRef ds As DataSet, ByVal dtFrom As DataTable, ByVal strName As String)
        Dim dt As DataTable = dtFrom.Clone()
        dt.TableName = strName
        ds.Tables.Add(dt)
    End Sub

End Class
