' Recalculates each detail row's two cost amounts when the delivery date changes, and picks a
' rounding method for each from an effective-date setting read from a per-chain XML file. Each row
' multiplies quantity by unit cost, caps the result, rounds its absolute value and restores the
' sign. It then writes the value to both the on-screen numeric control and the backing data row,
' and calls LPsubSum. GetIntegerItem turns the XML dates and the delivery dates into integers so
' they can be compared.
Option Strict Off
Option Explicit On

Imports System.IO
Imports ITYP.ClsITY012
Imports ITZP
Imports Typ = ITYP

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

#Region "原価金額端数処理有効日付取得処理(dralevik)"
    ''' <summary>
    ''' 原価金額端数処理有効日付取得処理(dralevik)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function NGenGakRoundingFile(ByRef targetDate As Integer) As Boolean
        ' Returns True only when the file exists and its first row's ALTER_DATE was read. A
        ' missing file returns False. On an exception a message is shown and the function ends
        ' without a Return, so it yields the default False and targetDate may be left unchanged.
        Try
            'ファイルパスを取得する
            Dim strRoundSettingPath As String = System.IO.Path.Combine(ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, _
                                                ITZ99Z.p_ITZ09E.p_strChainID), "SEI_GENKIN_ROUNDING.xml")
            'DataSet作成
            Dim ds As New DataSet
            'ファイルの存在無し
            If System.IO.File.Exists(strRoundSettingPath) = False Then
                Return False
            End If
            'XMLを読み込む
            ds.ReadXml(strRoundSettingPath)
            ' Only the first table's first row is used; a non-numeric or DBNull ALTER_DATE becomes
            ' 0 through GetIntegerItem.
            targetDate = GetIntegerItem(ds.Tables(0).Rows(0)("ALTER_DATE"))
            Return True
        Catch ex As Exception
            MsgBox("日生協原価金額端数計算方式取得処理にて例外エラー" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function
#End Region

#Region "原価金額端数処理有効日付取得処理"
    ''' <summary>
    ''' 原価金額端数処理有効日付取得処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GenGakRoundingFile(ByRef targetDate As Integer) As Boolean
        ' Same contract as NGenGakRoundingFile, but reads GENKIN_ROUNDING.xml, which governs the
        ' numGenkin amount rather than numNGenkin.
        Try
            'ファイルパスを取得する
            Dim strRoundSettingPath As String = System.IO.Path.Combine(ITZ99Z.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, _
                                                ITZ99Z.p_ITZ09E.p_strChainID), "GENKIN_ROUNDING.xml")
            'DataSet作成
            Dim ds As New DataSet
            'ファイルの存在無し
            If System.IO.File.Exists(strRoundSettingPath) = False Then
                Return False
            End If
            'XMLを読み込む
            ds.ReadXml(strRoundSettingPath)
            targetDate = GetIntegerItem(ds.Tables(0).Rows(0)("ALTER_DATE"))
            Return True
        Catch ex As Exception
            MsgBox("原価金額端数計算方式取得処理にて例外エラー" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function
#End Region

#Region "納品日変更時自動計算処理"
    ''' <summary>
    ''' 納品日変更時自動計算処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NouDateCangeAutoCalc(ByVal NouDate As String)
        Try
            Dim tmpNum As Integer = LPintAvailableRowCount()
            Dim dblSuryo As Double = 0
            Dim dblTanka As Double = 0
            Dim dblRingiTanka As Double = 0
            Dim dblKingaku As Double = 0
            Dim dblRingiKingaku As Double = 0
            Dim drcTemp As DataRow
            Dim targetDate As Integer = 0
            Dim NouFlg As Boolean = False

            ' Detail controls are named with a 1-based row suffix, while drcDSMTemp is zero-based,
            ' hence lngCounter - 1.
            For lngCounter As Integer = 1 To tmpNum
                ''DS行レコードを取得
                drcTemp = drcDSMTemp(lngCounter - 1)
                dblSuryo = CType(clcDetail("numSuryo" & lngCounter.ToString), Typ.ClsITY012).ValueText
                dblTanka = CType(clcDetail("numGentan" & lngCounter.ToString), Typ.ClsITY012).ValueText
                dblRingiTanka = CType(clcDetail("numNGentan" & lngCounter.ToString), Typ.ClsITY012).ValueText

                ''原価金額計算(数量×原単価)
                ''※原価金額が１０桁を超えている場合は最大値を設定
                dblKingaku = dblTanka * dblSuryo
                ' Amounts above 9999999999 are replaced by that ceiling; IIf evaluates both
                ' branches, and the Decimal result is converted back to Double.
                dblKingaku = IIf(dblKingaku > Decimal.Parse("9999999999"), Decimal.Parse("9999999999"), dblKingaku)

                dblRingiKingaku = dblRingiTanka * dblSuryo
                dblRingiKingaku = IIf(dblRingiKingaku > Decimal.Parse("9999999999"), Decimal.Parse("9999999999"), dblRingiKingaku)

                ''原価金額端数計算
                If dblKingaku > 0 Then
                    NouFlg = False
                Else
                    NouFlg = True
                End If
                ' The settings file is reread for every row. When its date is on or before the
                ' NouDate argument, ITA099.Round is used; otherwise, or when the file is missing
                ' or unreadable, LPdecOpeRound is used.
                If Me.GenGakRoundingFile(targetDate) Then
                    If targetDate <= Me.GetIntegerItem(NouDate) Then
                        dblKingaku = CDbl(ITA099.Round(Math.Abs(dblKingaku), numGenkin1.DecimalPlace))
                    Else
                        dblKingaku = CDbl(LPdecOpeRound("numGenkin", Math.Abs(dblKingaku), numGenkin1.DecimalPlace, 1))
                    End If
                Else
                    dblKingaku = CDbl(LPdecOpeRound("numGenkin", Math.Abs(dblKingaku), numGenkin1.DecimalPlace, 1))
                End If
                If NouFlg Then
                    dblKingaku *= -1
                End If
                If dblRingiKingaku > 0 Then
                    NouFlg = False
                Else
                    NouFlg = True
                End If
                ''原価金額端数計算
                If Me.NGenGakRoundingFile(targetDate) Then
                    ' Unlike the numGenkin case, this comparison uses DSH_NOU_DT from the first
                    ' header row, not the NouDate argument.
                    If targetDate <= Me.GetIntegerItem(drcDSHTemp(0)("DSH_NOU_DT")) Then
                        dblRingiKingaku = CDbl(ITA099.Round(Math.Abs(dblRingiKingaku), numNGenkin1.DecimalPlace))
                    Else
                        dblRingiKingaku = CDbl(LPdecOpeRound("numNGenkin", Math.Abs(dblRingiKingaku), numNGenkin1.DecimalPlace, 1))
                    End If
                Else
                    dblRingiKingaku = CDbl(LPdecOpeRound("numNGenkin", Math.Abs(dblRingiKingaku), numNGenkin1.DecimalPlace, 1))
                End If
                If NouFlg Then
                    dblRingiKingaku *= -1
                End If

                ' The TextChanged handlers are detached so that setting ValueText below does not
                ' fire numCalc_TextChanged; they are reattached after LPsubSum.
                RemoveHandler CType(clcDetail("numGenkin" & lngCounter.ToString), Typ.ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
                RemoveHandler CType(clcDetail("numNGenkin" & lngCounter.ToString), Typ.ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged

                CType(clcDetail("numGenkin" & lngCounter.ToString), Typ.ClsITY012).ValueText = dblKingaku
                CType(clcDetail("numNGenkin" & lngCounter.ToString), Typ.ClsITY012).ValueText = dblRingiKingaku

                drcTemp("DSM_SEI_GNK") = dblKingaku
                drcTemp("DSM_GEN_GAK") = dblRingiKingaku

                ' Sign markers follow the quantity's sign, not the sign of the computed amounts.
                If dblSuryo < 0 Then
                    drcTemp("DSM_SU_FU") = "-"
                    drcTemp("DSM_KIN_FU") = "-"
                Else
                    drcTemp("DSM_SU_FU") = String.Empty
                    drcTemp("DSM_KIN_FU") = String.Empty
                End If

                ''再計算
                LPsubSum()

                AddHandler CType(clcDetail("numGenkin" & lngCounter.ToString), Typ.ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
                AddHandler CType(clcDetail("numNGenkin" & lngCounter.ToString), Typ.ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
            Next lngCounter

        Catch ex As Exception
            MsgBox("納品日変更時自動計算処理にて例外エラー" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region "数値部品型考慮Integer取得..."
    ''' <summary>
    ''' 数値部品型考慮Integer取得...
    ''' </summary>
    ''' <param name="obj">取得対象オブジェクト</param>
    ''' <returns>成功時Integer値</returns>
    ''' <remarks>失敗時は[0]が帰ります</remarks>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Try
            Dim value As Integer = 0
            ' DBNull, text that is not a whole number (for example "12.5") and any conversion
            ' error all yield 0. Callers comparing dates therefore treat a missing date as 0.
            If IsDBNull(obj) Then Return 0
            ' With Option Strict Off, obj is converted to String implicitly before parsing.
            If Integer.TryParse(obj, value) Then
                Return value
            End If
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

End Class
