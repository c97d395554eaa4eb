' Fills combo-box item lists from master tables through the ClsITZ09D object passed to the
' constructor. That object's p_oleRdr reader is opened, read and closed inside every method. Each
' GetCboString* method builds a SELECT DISTINCT filtered by the stored chain and vendor codes and
' by a zero DEL_F flag. It then rebuilds the caller's array: a blank padding entry first, then one
' entry per row, either "code" or "code:name" depending on paraMode. GetCboString runs
' caller-supplied SQL into the same array shape, and the GetSortString methods append colon-joined
' rows to a caller's SortedList. The fields strSQL and i are shared by all methods, so calls on
' one instance must not overlap.
Imports System.Data.OleDb
Imports ITYP.ClsITY01D.StockZaiko
Imports ITYP.ClsITY10D.MstData
Imports ITYP.ClsITY10D.TanaoKanri
Imports ITYP.ClsITY10D
Imports ITYP.ClsITY16D.FileMake
Imports ITYP.ClsITY16D
Public Class ClsITZ09G
    Dim ITZ09D As ClsITZ09D
    ''' <summary>
    ''' Rebuilt by every method and left holding the last statement run.
    ''' </summary>
    Dim strSQL As String
    Dim ChainCD As String
    Dim VenderCD As String
    ''' <summary>
    ''' Array index shared by the GetCboString* loops; each method resets it before reading, so its
    ''' value between calls has no meaning.
    ''' </summary>
    Dim i As Integer
    Public Sub New(ByRef objDB As ClsITZ09D, ByVal paraChainCD As String, ByVal paraVenderCD As String)
        ITZ09D = objDB
        ' Single quotes are doubled because both codes are pasted directly into SQL literals by
        ' every query method; for example A'B becomes A''B.
        ChainCD = Replace(paraChainCD, "'", "''")
        VenderCD = Replace(paraVenderCD, "'", "''")
    End Sub

#Region "店舗取得"
    ''' <summary>
    ''' Builds the chain-code list from ITMBST rows with DATA_KBN '0'. paraMode 1 gives "code:name"
    ''' items and any other value gives bare codes, because the inner Select Case has no Case Else.
    ''' </summary>
    Public Sub GetCboStringSYACD(ByRef objBuf() As Object, ByVal paraMode As Integer)
        strSQL = String.Empty
        ' ReDim discards whatever the caller passed in, so objBuf is always rebuilt from scratch
        ' and slot 0 is a blank item.
        ReDim objBuf(0)
        objBuf(0) = New Object()
        objBuf(0) = "          "

        ' DISTINCT applies to every selected column, so in mode 1 a code with two different names
        ' yields two items.
        strSQL = "SELECT DISTINCT BST_SYA_CD"

        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",BST_BST_NM"
        End Select

        strSQL &= vbCrLf
        strSQL &= "FROM  ITMBST "
        strSQL &= "WHERE BST_DATA_KBN = '0'"
        strSQL &= "  AND BST_SYA_CD = '" & ChainCD & "'"
        strSQL &= "  AND BST_TRI_CD = '" & VenderCD & "'"
        strSQL &= "  AND BST_DEL_F = 0"
        strSQL &= "  ORDER BY BST_SYA_CD"

        ' Starting at 0 makes the first row land in slot 1, after the blank item. With two rows in
        ' mode 1 the result is {blank, "c1:n1", "c2:n2"}.
        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    i = i + 1
                    ' Grows the array by one per row; Preserve keeps the items already filled.
                    ReDim Preserve objBuf(i)
                    objBuf(i) = New Object()
                    objBuf(i) = .GetString(.p_oleRdr, 0)
                    Select Case paraMode
                        Case 0
                        Case 1
                            objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                    End Select
                Loop
            End If
            ' Runs after either branch, so the reader is closed even when OpenReader returned
            ' False.
            .p_oleRdr.Close()
        End With
    End Sub
#End Region

#Region "部門取得"
    ''' <summary>
    ''' Same shape as GetCboStringSYACD, but it lists BST_BST_CD from ITMBST rows with DATA_KBN '1'.
    ''' </summary>
    Public Sub GetCboStringBSTCD(ByRef objBuf() As Object, ByVal paraMode As Integer)
        strSQL = String.Empty
        ReDim objBuf(0)
        objBuf(0) = New Object()
        objBuf(0) = "          "

        strSQL = "SELECT DISTINCT BST_BST_CD"

        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",BST_BST_NM"
        End Select

        strSQL &= vbCrLf
        strSQL &= "FROM  ITMBST "
        strSQL &= "WHERE BST_DATA_KBN = '1'"
        strSQL &= "  AND BST_SYA_CD = '" & ChainCD & "'"
        strSQL &= "  AND BST_TRI_CD = '" & VenderCD & "'"
        strSQL &= "  AND BST_DEL_F = 0"
        strSQL &= "  ORDER BY BST_BST_CD"

        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    i = i + 1
                    ReDim Preserve objBuf(i)
                    objBuf(i) = New Object()
                    objBuf(i) = .GetString(.p_oleRdr, 0)
                    Select Case paraMode
                        Case 0
                        Case 1
                            objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                    End Select
                Loop
            End If
            .p_oleRdr.Close()
        End With
    End Sub
#End Region

#Region "メーカー取得"
    ''' <summary>
    ''' Lists vendor codes from ITMTRI. Modes 0 and 1 restrict to the stored vendor, modes 2 and 3
    ''' list every vendor of the chain, and modes 1 and 3 add the name.
    ''' </summary>
    Public Sub GetCboStringTRICD(ByRef objBuf() As Object, ByVal paraMode As Integer)
        strSQL = String.Empty
        ReDim objBuf(0)
        objBuf(0) = New Object()
        objBuf(0) = "          "

        strSQL = "SELECT DISTINCT TRI_TRI_CD"

        ' Only modes 1 and 3 select TRI_TRI_NM; reading column 1 in any other mode would have no
        ' such column.
        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",TRI_TRI_NM"
            Case 2
            Case 3
                strSQL &= ",TRI_TRI_NM"
        End Select

        strSQL &= vbCrLf
        strSQL &= "FROM  ITMTRI "
        strSQL &= "WHERE TRI_SYA_CD = '" & ChainCD & "'"

        ' Modes 2 and 3 add no vendor condition, so the statement continues straight to the DEL_F
        ' filter.
        Select Case paraMode
            Case 0
                strSQL &= "  AND TRI_TRI_CD = '" & VenderCD & "'"
            Case 1
                strSQL &= "  AND TRI_TRI_CD = '" & VenderCD & "'"
            Case 2
            Case 3
        End Select
        strSQL &= "  AND TRI_DEL_F = 0"
        strSQL &= "  ORDER BY TRI_TRI_CD"

        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    i = i + 1
                    ReDim Preserve objBuf(i)
                    objBuf(i) = New Object()
                    objBuf(i) = .GetString(.p_oleRdr, 0)
                    Select Case paraMode
                        Case 0
                        ' Must match the modes that selected the name column above.
                        Case 1, 3
                            objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                    End Select

                Loop
            End If
            .p_oleRdr.Close()
        End With
    End Sub
#End Region

#Region "商品グループコード取得"
    ''' <summary>
    ''' Lists MSE_GRP_CD from ITMMSE rows with DATA_KBN '0', filtered by chain and vendor.
    ''' </summary>
    Public Sub GetCboStringGRPCD(ByRef objBuf() As Object, ByVal paraMode As Integer)
        strSQL = String.Empty
        ReDim objBuf(0)
        objBuf(0) = New Object()
        objBuf(0) = "          "

        strSQL = "SELECT DISTINCT MSE_GRP_CD"

        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",MSE_MSE_NM"
        End Select

        strSQL &= vbCrLf
        strSQL &= "FROM  ITMMSE "
        strSQL &= "WHERE MSE_DATA_KBN = '0'"
        strSQL &= "  AND MSE_SYA_CD = '" & ChainCD & "'"
        strSQL &= "  AND MSE_TRI_CD = '" & VenderCD & "'"
        strSQL &= "  AND MSE_DEL_F = 0"
        strSQL &= "  ORDER BY MSE_GRP_CD"

        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    i = i + 1
                    ReDim Preserve objBuf(i)
                    objBuf(i) = New Object()
                    objBuf(i) = .GetString(.p_oleRdr, 0)
                    Select Case paraMode
                        Case 0
                        Case 1
                            objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                    End Select

                Loop
            End If
            .p_oleRdr.Close()
        End With
    End Sub
#End Region

#Region "中分類取得"
    ''' <summary>
    ''' Lists MSE_MSE_CD from ITMMSE rows with DATA_KBN '1'. The name column is the same MSE_MSE_NM
    ''' as in the group list.
    ''' </summary>
    Public Sub GetCboStringMSECD(ByRef objBuf() As Object, ByVal paraMode As Integer)
        strSQL = String.Empty
        ReDim objBuf(0)
        objBuf(0) = New Object()
        objBuf(0) = "          "

        strSQL = "SELECT DISTINCT MSE_MSE_CD"

        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",MSE_MSE_NM"
        End Select

        strSQL &= vbCrLf
        strSQL &= "FROM  ITMMSE "
        strSQL &= "WHERE MSE_DATA_KBN = '1'"
        strSQL &= "  AND MSE_SYA_CD = '" & ChainCD & "'"
        strSQL &= "  AND MSE_TRI_CD = '" & VenderCD & "'"
        strSQL &= "  AND MSE_DEL_F = 0"
        strSQL &= "  ORDER BY MSE_MSE_CD"

        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    i = i + 1
                    ReDim Preserve objBuf(i)
                    objBuf(i) = New Object()
                    objBuf(i) = .GetString(.p_oleRdr, 0)
                    Select Case paraMode
                        Case 0
                        Case 1
                            objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                    End Select

                Loop
            End If
            .p_oleRdr.Close()
        End With
    End Sub
#End Region

#Region "ジャンルコード取得"
    ''' <summary>
    ''' Lists SHO_JAN_CD from ITMSHO. strBunrui, when not empty, further restricts the rows to that
    ''' SHO_BUN_CD.
    ''' </summary>
    Public Sub GetCboStringJANCD(ByRef objBuf() As Object, ByVal paraMode As Integer, Optional ByVal strBunrui As String = "")
        strSQL = String.Empty
        ReDim objBuf(0)
        objBuf(0) = New Object()
        ' The blank item is 13 spaces here rather than 10.
        objBuf(0) = "             "

        strSQL = "SELECT DISTINCT SHO_JAN_CD"

        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",SHO_SHO_NM"
        End Select

        strSQL &= vbCrLf
        strSQL &= "FROM  ITMSHO "
        strSQL &= "WHERE SHO_SYA_CD = '" & ChainCD & "'"
        strSQL &= "  AND SHO_TRI_CD = '" & VenderCD & "'"
        strSQL &= "  AND SHO_DEL_F = 0"

        If strBunrui <> String.Empty Then
            ' strBunrui is not covered by the constructor's escaping, so its quotes are doubled
            ' here.
            strSQL &= "  AND SHO_BUN_CD = '" & Replace(strBunrui, "'", "''") & "'"
        End If

        strSQL &= "  ORDER BY SHO_JAN_CD"

        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    ' Rows with an empty code are skipped without advancing i, so no empty item
                    ' follows the blank one.
                    If .GetString(.p_oleRdr, 0) <> String.Empty Then
                        i = i + 1
                        ReDim Preserve objBuf(i)
                        objBuf(i) = New Object()
                        objBuf(i) = .GetString(.p_oleRdr, 0)
                        Select Case paraMode
                            Case 0
                            Case 1
                                objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                        End Select
                    End If
                Loop
            End If
            .p_oleRdr.Close()
        End With
    End Sub
#End Region

#Region "ジャンルコード取得 V2"
    ''' <summary>
    ''' Same as GetCboStringJANCD, except mode 1 also selects SHO_FIL_CHR1 and yields "jan:name:fil"
    ''' items.
    ''' </summary>
    Public Sub GetCboStringJANCD_V2(ByRef objBuf() As Object, ByVal paraMode As Integer, Optional ByVal strBunrui As String = "")
        strSQL = String.Empty
        ReDim objBuf(0)
        objBuf(0) = New Object()
        objBuf(0) = "             "

        strSQL = "SELECT DISTINCT SHO_JAN_CD"

        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",SHO_SHO_NM,SHO_FIL_CHR1"
        End Select

        strSQL &= vbCrLf
        strSQL &= "FROM  ITMSHO "
        strSQL &= "WHERE SHO_SYA_CD = '" & ChainCD & "'"
        strSQL &= "  AND SHO_TRI_CD = '" & VenderCD & "'"
        strSQL &= "  AND SHO_DEL_F = 0"

        If strBunrui <> String.Empty Then
            strSQL &= "  AND SHO_BUN_CD = '" & Replace(strBunrui, "'", "''") & "'"
        End If

        strSQL &= "  ORDER BY SHO_JAN_CD"

        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    If .GetString(.p_oleRdr, 0) <> String.Empty Then
                        i = i + 1
                        ReDim Preserve objBuf(i)
                        objBuf(i) = New Object()
                        objBuf(i) = .GetString(.p_oleRdr, 0)
                        Select Case paraMode
                            Case 0
                            Case 1
                                objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                                ' Column 2 exists only because mode 1 selected SHO_FIL_CHR1 in the
                                ' statement above.
                                objBuf(i) += ":" & .GetString(.p_oleRdr, 2)
                        End Select
                    End If
                Loop
            End If
            .p_oleRdr.Close()
        End With
    End Sub
#End Region

#Region "商品コード取得"

    ''' <summary>
    ''' Lists SHO_SHO_CD from ITMSHO with the same optional SHO_BUN_CD filter and the same
    ''' empty-code skip.
    ''' </summary>
    Public Sub GetCboStringSHOCD(ByRef objBuf() As Object, ByVal paraMode As Integer, Optional ByVal strBunrui As String = "")
        strSQL = String.Empty
        ReDim objBuf(0)
        objBuf(0) = New Object()
        ' The blank item is 20 spaces for this list and for the HSH list.
        objBuf(0) = "                    "

        strSQL = "SELECT DISTINCT SHO_SHO_CD"

        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",SHO_SHO_NM"
        End Select

        strSQL &= vbCrLf
        strSQL &= "FROM  ITMSHO "
        strSQL &= "WHERE SHO_SYA_CD = '" & ChainCD & "'"
        strSQL &= "  AND SHO_TRI_CD = '" & VenderCD & "'"
        strSQL &= "  AND SHO_DEL_F = 0"

        If strBunrui <> String.Empty Then
            strSQL &= "  AND SHO_BUN_CD = '" & Replace(strBunrui, "'", "''") & "'"
        End If

        strSQL &= "  ORDER BY SHO_SHO_CD"

        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    If .GetString(.p_oleRdr, 0) <> String.Empty Then
                        i = i + 1
                        ReDim Preserve objBuf(i)
                        objBuf(i) = New Object()
                        objBuf(i) = .GetString(.p_oleRdr, 0)
                        Select Case paraMode
                            Case 0
                            Case 1
                                objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                        End Select
                    End If
                Loop
            End If
            .p_oleRdr.Close()
        End With
    End Sub

#End Region

#Region "補助コード取得"

    ''' <summary>
    ''' Lists SHO_HSH_CD. In mode 1 it pairs each code with SHO_SHO_NM, so one code sold under
    ''' several names appears once per name.
    ''' </summary>
    Public Sub GetCboStringHSHCD(ByRef objBuf() As Object, ByVal paraMode As Integer, Optional ByVal strBunrui As String = "")
        strSQL = String.Empty
        ReDim objBuf(0)
        objBuf(0) = New Object()
        objBuf(0) = "                    "

        strSQL = "SELECT DISTINCT SHO_HSH_CD"

        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",SHO_SHO_NM"
        End Select

        strSQL &= vbCrLf
        strSQL &= "FROM  ITMSHO "
        strSQL &= "WHERE SHO_SYA_CD = '" & ChainCD & "'"
        strSQL &= "  AND SHO_TRI_CD = '" & VenderCD & "'"
        strSQL &= "  AND SHO_DEL_F = 0"

        If strBunrui <> String.Empty Then
            strSQL &= "  AND SHO_BUN_CD = '" & Replace(strBunrui, "'", "''") & "'"
        End If

        strSQL &= "  ORDER BY SHO_HSH_CD"

        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    If .GetString(.p_oleRdr, 0) <> String.Empty Then
                        i = i + 1
                        ReDim Preserve objBuf(i)
                        objBuf(i) = New Object()
                        objBuf(i) = .GetString(.p_oleRdr, 0)
                        Select Case paraMode
                            Case 0
                            Case 1
                                objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                        End Select
                    End If
                Loop
            End If
            .p_oleRdr.Close()
        End With
    End Sub

#End Region

#Region "OP区分コード"
    ''' <summary>
    ''' Lists COP_COP_CD from ITMCOP; the mode 1 label comes from COP_HSI_NM.
    ''' </summary>
    Public Sub GetCboStringCOPCD(ByRef objBuf() As Object, ByVal paraMode As Integer)
        strSQL = String.Empty
        ReDim objBuf(0)
        objBuf(0) = New Object()
        objBuf(0) = "          "

        strSQL = "SELECT DISTINCT COP_COP_CD"

        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",COP_HSI_NM"
        End Select

        strSQL &= vbCrLf
        strSQL &= "FROM  ITMCOP "
        strSQL &= "WHERE COP_SYA_CD = '" & ChainCD & "'"
        strSQL &= "  AND COP_TRI_CD = '" & VenderCD & "'"
        strSQL &= "  AND COP_DEL_F = 0"
        strSQL &= "  ORDER BY COP_COP_CD"

        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    i = i + 1
                    ReDim Preserve objBuf(i)
                    objBuf(i) = New Object()
                    objBuf(i) = .GetString(.p_oleRdr, 0)
                    Select Case paraMode
                        Case 0
                        Case 1
                            objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                    End Select
                Loop
            End If
            .p_oleRdr.Close()
        End With
    End Sub
#End Region

#Region "仕入区分コード"
    ''' <summary>
    ''' Lists USO_USO_CD from ITMUSO with the same chain, vendor and DEL_F filters.
    ''' </summary>
    Public Sub GetCboStringUSOCD(ByRef objBuf() As Object, ByVal paraMode As Integer)
        strSQL = String.Empty
        ReDim objBuf(0)
        objBuf(0) = New Object()
        objBuf(0) = "          "

        strSQL = "SELECT DISTINCT USO_USO_CD"

        Select Case paraMode
            Case 0
            Case 1
                strSQL &= ",USO_USO_NM"
        End Select

        strSQL &= vbCrLf
        strSQL &= " FROM  ITMUSO "
        strSQL &= "WHERE USO_SYA_CD = '" & ChainCD & "'"
        strSQL &= "  AND USO_TRI_CD = '" & VenderCD & "'"
        strSQL &= "  AND USO_DEL_F = 0"
        strSQL &= "  ORDER BY USO_USO_CD"

        i = 0
        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    i = i + 1
                    ReDim Preserve objBuf(i)
                    objBuf(i) = New Object()
                    objBuf(i) = .GetString(.p_oleRdr, 0)
                    Select Case paraMode
                        Case 0
                        Case 1
                            objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                    End Select
                Loop
            End If
            .p_oleRdr.Close()
        End With
    End Sub
#End Region

#Region "コンボボックスItem取得"
    ''' <summary>
    ''' Runs paraSQL as given, with no quote escaping, so the caller must build it safely. The
    ''' result is True only when the reader opened, even if it returned no rows; otherwise the
    ''' Function's default is False. Mode 1 requires the statement to return at least two columns.
    ''' </summary>
    Public Function GetCboString(ByRef objBuf() As Object, ByVal paraMode As Integer, ByVal paraSQL As String, Optional ByVal paraSpace As Boolean = True) As Boolean
        strSQL = paraSQL

        ReDim objBuf(0)
        objBuf(0) = New Object()

        If paraSpace = True Then
            ' Nine spaces, unlike the fixed-list methods.
            objBuf(0) = "         "
        End If

        If paraSpace = True Then
            i = 0
        Else
            ' Without the blank item, i starts at -1 so the first row goes into slot 0. ReDim
            ' Preserve objBuf(0) keeps the array at one slot before that slot is overwritten.
            i = -1
        End If

        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                GetCboString = True     '読めたとき True (022 ClsITI031 が結果を見る)
                Do While .p_oleRdr.Read
                    i = i + 1
                    ReDim Preserve objBuf(i)
                    objBuf(i) = New Object()
                    objBuf(i) = .GetString(.p_oleRdr, 0)

                    Select Case paraMode
                        Case 0
                        Case 1
                            objBuf(i) += ":" & .GetString(.p_oleRdr, 1)
                    End Select

                Loop
            End If
            .p_oleRdr.Close()
        End With

        ' Still -1 means no blank item and no rows. The array is reset to a single slot holding
        ' Nothing, replacing the placeholder object.
        If i = -1 Then
            ReDim objBuf(0)
        End If

    End Function
#End Region

#Region "ＳｏｒｔコンボボックスItem取得"
    ''' <summary>
    ''' Appends rows to the caller's SortedList without clearing it first. Each value is
    ''' "col0:col1", keyed 1, 2, 3 in read order, so rows ("A","x") and ("B","y") add {1:"A:x",
    ''' 2:"B:y"}.
    ''' </summary>
    Public Sub GetSortString(ByRef objBuf As SortedList, ByVal paraSQL As String)
        strSQL = paraSQL

        ' This local i shadows the class field, so this method leaves the shared index untouched.
        Dim i As Integer
        Dim strValue As String
        Dim strValue2 As String

        Dim intKey As Long = 0

        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    intKey = intKey + 1
                    ' The Long counter is narrowed into an Integer key; numeric ordering of these
                    ' keys keeps the list in read order.
                    i = intKey
                    strValue = .GetString(.p_oleRdr, 0)
                    strValue2 = .GetString(.p_oleRdr, 1)
                    strValue = strValue & ":" & strValue2

                    ' SortedList.Add throws if the key already exists. A list that already holds
                    ' integer keys from an earlier call would therefore fail on the first repeated
                    ' number.
                    objBuf.Add(i, strValue)

                Loop
            End If
            .p_oleRdr.Close()
        End With

    End Sub
#End Region

#Region "ＳｏｒｔコンボボックスItem取得"
    ''' <summary>
    ''' Same as GetSortString, but the statement must return at least four columns, joined as
    ''' "c0:c1:c2:c3".
    ''' </summary>
    Public Sub GetSortString2(ByRef objBuf As SortedList, ByVal paraSQL As String)
        strSQL = paraSQL

        Dim i As Integer
        Dim strValue As String
        Dim strValue2 As String
        Dim strValue3 As String
        Dim strValue4 As String

        Dim intKey As Long = 0

        With ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    intKey = intKey + 1
                    i = intKey
                    strValue = .GetString(.p_oleRdr, 0)
                    strValue2 = .GetString(.p_oleRdr, 1)
                    strValue3 = .GetString(.p_oleRdr, 2)
                    strValue4 = .GetString(.p_oleRdr, 3)
                    ' No column is skipped when empty, so an empty field shows up as two adjacent
                    ' colons, for example "A::C:D".
                    strValue = strValue & ":" & strValue2 & ":" & strValue3 & ":" & strValue4

                    objBuf.Add(i, strValue)

                Loop
            End If
            .p_oleRdr.Close()
        End With

    End Sub
#End Region
End Class
