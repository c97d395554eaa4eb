''' <summary>
''' Turns quantities, unit prices, tax rates and weights into Decimal results, and every function
''' finishes the same way. It rounds by a mode flag (1 floor, 2 ceiling, anything else half away
''' from zero, so 2.5 gives 3 and -2.5 gives -3), then caps the result at maxValue with no lower
''' bound. The tax functions use BaseTax when taxRate is 0, treat "01" as amount*rate/(100+rate), so
''' 1100 at rate 10 gives 100, and treat "02" as amount*rate/100; in the total variant, mode 3
''' returns the passed detail-tax sum for "01", "02" or "05". Quantity and weight results are
''' rounded to one and three decimals by scaling. Errors yield 0, except VerificationMaxValue, which
''' rethrows.
''' </summary>
Public Class ClsFuncCalculation
    Private Const zero As Decimal = 0

    '*******************************************************************************
    '*
    '*       2011/9/2 変更依頼
    '*
    '*       1.単価と数量から計算する金額計算
    '*
    '*******************************************************************************
    Public Function GetMoneyOfCost(ByVal amount As Decimal, ByVal unitPrice As Decimal, ByVal OrignlPriceType As Integer, ByVal maxValue As Decimal) As Decimal
        Try
            '計算値定義
            Dim CalcValue As Decimal = 0

            '計算（数量×単価）
            CalcValue = amount * unitPrice
            '端数処理(0:四捨五入、1:切捨、2:切上)
            Select Case OrignlPriceType
                Case 1
                    CalcValue = Math.Floor(CalcValue)
                Case 2
                    CalcValue = Math.Ceiling(CalcValue)
                Case Else
                    CalcValue = Fix(CalcValue + 0.5 * Math.Sign(CalcValue))
            End Select
            '上限値と比較(上限値を上回った場合、上限値とする)
            If CalcValue > maxValue Then
                CalcValue = maxValue
            End If

            Return CalcValue
        Catch ex As Exception
            Return zero
        End Try
    End Function

    Public Function GetMoneyOfSalePrice(ByVal amount As Decimal, ByVal unitPrice As Decimal, ByVal SellPriceType As Integer, ByVal maxValue As Decimal) As Decimal
        Try
            '計算値定義
            Dim CalcValue As Decimal = 0

            '計算（数量×単価）
            CalcValue = amount * unitPrice
            '端数処理(0:四捨五入、1:切捨、2:切上)
            Select Case SellPriceType
                Case 1
                    CalcValue = Math.Floor(CalcValue)
                Case 2
                    CalcValue = Math.Ceiling(CalcValue)
                Case Else
                    CalcValue = Fix(CalcValue + 0.5 * Math.Sign(CalcValue))
            End Select
            '上限値と比較(上限値を上回った場合、上限値とする)
            If CalcValue > maxValue Then
                CalcValue = maxValue
            End If

            Return CalcValue
        Catch ex As Exception
            Return zero
        End Try
    End Function

    ''' <summary>
    ''' A taxRate of 0 is treated as unset and replaced by BaseTax, so a zero rate cannot be passed
    ''' in. Any taxType other than 01 or 02 yields 0.
    ''' </summary>
    Public Function GetShipmentAmountOfTax(ByVal valCostMoney As Decimal, ByVal taxType As String, ByVal taxRate As Decimal, ByVal BaseTax As Decimal, ByVal DecimalTaxType As Integer, ByVal maxValue As Decimal) As Decimal
        Try
            If taxRate = 0 Then
                taxRate = BaseTax
            End If
            '計算値定義
            Dim CalcValue As Decimal = 0

            Select Case taxType
                Case "01" ' 内税

                    CalcValue = valCostMoney * taxRate / (100 + taxRate)

                Case "02" ' 外税
                    ' 課税額 =　原価額　ｘ　税率

                    CalcValue = valCostMoney * taxRate / 100

                Case Else
                    CalcValue = 0

            End Select

            '消費税額端数処理(0:四捨五入、1:切捨、2:切上)
            If CalcValue <> 0 Then
                Select Case DecimalTaxType
                    Case 1
                        CalcValue = Math.Floor(CalcValue)
                    Case 2
                        CalcValue = Math.Ceiling(CalcValue)
                    Case Else
                        CalcValue = Fix(CalcValue + 0.5 * Math.Sign(CalcValue))
                End Select
            End If
            '上限値と比較(上限値を上回った場合、上限値とする)
            If CalcValue > maxValue Then
                CalcValue = maxValue
            End If

            Return CalcValue
        Catch ex As Exception
            Return zero
        End Try
    End Function

    Public Function GetClaimAmountOfTax(ByVal valClaimMoney As Decimal, ByVal taxType As String, ByVal taxRate As Decimal, ByVal BaseTax As Decimal, ByVal DecimalTaxIPType As Integer, ByVal maxValue As Decimal) As Decimal
        Try
            If taxRate = 0 Then
                taxRate = BaseTax
            End If
            '計算値定義
            Dim CalcValue As Decimal = 0

            Select Case taxType
                Case "01" ' 内税

                    CalcValue = valClaimMoney * taxRate / (100 + taxRate)

                Case "02" ' 外税
                    ' 課税額 =　料金額　ｘ　税率

                    CalcValue = valClaimMoney * taxRate / 100

                Case Else
                    CalcValue = 0

            End Select

            '消費税額端数処理(0:四捨五入、1:切捨、2:切上)
            If CalcValue <> 0 Then
                Select Case DecimalTaxIPType
                    Case 1
                        CalcValue = Math.Floor(CalcValue)
                    Case 2
                        CalcValue = Math.Ceiling(CalcValue)
                    Case Else
                        CalcValue = Fix(CalcValue + 0.5 * Math.Sign(CalcValue))
                End Select
            End If
            '上限値と比較(上限値を上回った場合、上限値とする)
            If CalcValue > maxValue Then
                CalcValue = maxValue
            End If

            Return CalcValue
        Catch ex As Exception
            Return zero
        End Try
    End Function

    Public Function GetShipmentAmountOfTaxTotal(ByVal valCostMoneyTotal As Decimal, ByVal valDetalisTaxMoneyTotal As Decimal, ByVal taxType As String, ByVal taxRate As Decimal, ByVal BaseTax As Decimal, ByVal DecimalTaxSumType As Integer, ByVal maxValue As Decimal) As Decimal
        Try
            If taxRate = 0 Then
                taxRate = BaseTax
            End If
            '計算値定義
            Dim CalcValue As Decimal = 0
            If DecimalTaxSumType = 3 Then
                Select Case taxType
                    Case "01", "02", "05"
                        CalcValue = valDetalisTaxMoneyTotal
                    Case Else
                        CalcValue = 0
                End Select
            Else
                Select Case taxType
                    Case "01" ' 内税

                        CalcValue = valCostMoneyTotal * taxRate / (100 + taxRate)

                    Case "02" ' 外税
                        ' 課税額 =　原価額　ｘ　税率

                        CalcValue = valCostMoneyTotal * taxRate / 100

                    Case Else
                        CalcValue = 0

                End Select
                '合計消費税端数処理(0:四捨五入、1:切捨、2:切上)
                If CalcValue <> 0 Then
                    Select Case DecimalTaxSumType
                        Case 1
                            CalcValue = Math.Floor(CalcValue)
                        Case 2
                            CalcValue = Math.Ceiling(CalcValue)
                        Case Else
                            CalcValue = Fix(CalcValue + 0.5 * Math.Sign(CalcValue))
                    End Select
                End If
            End If
            '上限値と比較(上限値を上回った場合、上限値とする)
            If CalcValue > maxValue Then
                CalcValue = maxValue
            End If

            Return CalcValue
        Catch ex As Exception
            Return zero
        End Try
    End Function
    Public Function GetMoneyOfCostFromWeight(ByVal weight As Decimal, ByVal unitPrice As Decimal, ByVal unit As String, ByVal OrignlPriceType As Integer, ByVal maxValue As Decimal) As Decimal
        Try
            '計算値定義
            Dim CalcValue As Decimal = 0

            Select Case unit
                Case "01" 'ｔ
                    CalcValue = weight * unitPrice * 1000
                Case "02" 'Kg
                    CalcValue = weight * unitPrice * 10
                Case Else
                    CalcValue = weight * unitPrice
            End Select

            '端数処理(0:四捨五入、1:切捨、2:切上)
            Select Case OrignlPriceType
                Case 1
                    CalcValue = Math.Floor(CalcValue)
                Case 2
                    CalcValue = Math.Ceiling(CalcValue)
                Case Else
                    CalcValue = Fix(CalcValue + 0.5 * Math.Sign(CalcValue))
            End Select
            '上限値と比較(上限値を上回った場合、上限値とする)
            If CalcValue > maxValue Then
                CalcValue = maxValue
            End If

            Return CalcValue
        Catch ex As Exception
            Return zero
        End Try
    End Function
    Public Function GetMoneyOfSalePriceFromWeight(ByVal weight As Decimal, ByVal unitPrice As Decimal, ByVal unit As String, ByVal SellPriceType As Integer, ByVal maxValue As Decimal) As Decimal
        Try
            '計算値定義
            Dim CalcValue As Decimal = 0

            Select Case unit
                Case "01" 'ｔ
                    CalcValue = weight * unitPrice * 1000
                Case "02" 'Kg
                    CalcValue = weight * unitPrice * 10
                Case Else
                    CalcValue = weight * unitPrice
            End Select

            '端数処理(0:四捨五入、1:切捨、2:切上)
            Select Case SellPriceType
                Case 1
                    CalcValue = Math.Floor(CalcValue)
                Case 2
                    CalcValue = Math.Ceiling(CalcValue)
                Case Else
                    CalcValue = Fix(CalcValue + 0.5 * Math.Sign(CalcValue))
            End Select
            '上限値と比較(上限値を上回った場合、上限値とする)
            If CalcValue > maxValue Then
                CalcValue = maxValue
            End If

            Return CalcValue
        Catch ex As Exception
            Return zero
        End Try
    End Function
    Public Function GetQuantFromWeight(ByVal weight As Decimal, ByVal itemWeight As Decimal, ByVal unit As String, ByVal quantType As Integer, ByVal maxValue As Decimal) As Decimal
        Try
            If itemWeight = 0 Then
                itemWeight = 1
            End If
            '計算値定義
            Dim CalcValue As Decimal = 0

            Select Case unit
                Case "01" 'ｔ
                    CalcValue = weight / itemWeight * 1000
                Case "02" 'Kg
                    CalcValue = weight / itemWeight * 1000
                Case Else
                    CalcValue = weight / itemWeight

            End Select
            CalcValue = CalcValue * 10
            '端数処理(0:四捨五入、1:切捨、2:切上)
            Select Case quantType
                Case 1
                    CalcValue = Math.Floor(CalcValue)
                Case 2
                    CalcValue = Math.Ceiling(CalcValue)
                Case Else
                    CalcValue = Fix(CalcValue + 0.5 * Math.Sign(CalcValue))
            End Select
            CalcValue = CalcValue / 10
            '上限値と比較(上限値を上回った場合、上限値とする)
            If CalcValue > maxValue Then
                CalcValue = maxValue
            End If

            Return CalcValue
        Catch ex As Exception
            Return zero
        End Try
    End Function
    Public Function GetWeightFromQuant(ByVal amount As Decimal, ByVal itemWeight As Decimal, ByVal unit As String, ByVal weightType As Integer, ByVal maxValue As Decimal) As Decimal
        Try
            If itemWeight = 0 Then
                Return 0
            End If

            '計算値定義
            Dim CalcValue As Decimal = 0

            Select Case unit
                Case "01" 'ｔ
                    CalcValue = amount * itemWeight / 1000
                Case "02" 'Kg
                    CalcValue = amount * itemWeight / 1000
                Case Else
                    CalcValue = amount * itemWeight
            End Select

            CalcValue = CalcValue * 1000
            '端数処理(0:四捨五入、1:切捨、2:切上)
            Select Case weightType
                Case 1
                    CalcValue = Math.Floor(CalcValue)
                Case 2
                    CalcValue = Math.Ceiling(CalcValue)
                Case Else
                    CalcValue = Fix(CalcValue + 0.5 * Math.Sign(CalcValue))
            End Select
            CalcValue = CalcValue / 1000
            '上限値と比較(上限値を上回った場合、上限値とする)
            If CalcValue > maxValue Then
                CalcValue = maxValue
            End If

            Return CalcValue
        Catch ex As Exception
            Return zero
        End Try
    End Function
    Public Function VerificationMaxValue(ByVal value As Decimal, ByVal maxValue As Decimal) As Decimal
        Try
            If value > maxValue Then
                Return maxValue
            Else
                Return value
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Function
End Class
