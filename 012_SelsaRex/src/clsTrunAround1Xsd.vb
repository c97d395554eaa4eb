' Flattens sorted order lines into one print row per slip for a chain-store unified slip form,
' shaped by an XSD schema. The caller builds the class with a report definition file, sets
' CHAIN_MODE and optionally CodeListFile, then calls setXsd. setXsd reads the definition through
' clsPrintXml to learn which source columns map to which header columns of the print table. Rows
' of the input's first table are sorted and grouped by OL_INDEX, and each group becomes one row
' whose detail fields carry a per-line numeric suffix. CHAIN_MODE picks the sort keys and the
' per-chain rules for the color, quantity, unit and size fields.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.SqlClient
Imports WeldeVio

''' <summary>
''' Pxml is rebuilt on each setXsd call, so one instance can be reused with different CHAIN_MODE
''' values or code list files.
''' </summary>
Public Class clsTrunAround1Xsd

    ''' <summary>
    ''' Reader for the report definition, replaced on every setXsd call and used there to turn
    ''' definition rows into source and schema column names.
    ''' </summary>
    Private Pxml As clsPrintXml
    ''' <summary>
    ''' Path given to the constructor and passed to Pxml.initReadXml; setXsd returns False at once
    ''' if that read fails.
    ''' </summary>
    Private strRptDefFile As String

    ''' <summary>
    ''' Compared with OrderChainData constants; a value matching none of them takes the default
    ''' branches everywhere in setXsd.
    ''' </summary>
    Private chainMode As Integer

    ''' <summary>
    ''' Must be set before setXsd when CHAIN_MODE is CU_KWANG_JU. If it is left empty no code list
    ''' is loaded, Cl stays Nothing, and that mode's unit, cultivation and defrost lookups raise an
    ''' exception that setXsd catches and turns into False.
    ''' </summary>
    Public CodeListFile As String

    ''' <summary>
    ''' The path is only read, so passing it ByRef changes nothing for the caller.
    ''' </summary>
    Public Sub New(ByRef paraRptDefFile As String)
        strRptDefFile = paraRptDefFile
    End Sub

#Region "プロパティー"

    Public Property CHAIN_MODE() As Integer
        Set(ByVal Value As Integer)
            chainMode = Value
        End Set
        Get
            CHAIN_MODE = chainMode
        End Get
    End Property
#End Region

    ''' <summary>
    ''' 印刷用データセットのxsdファイルの作成を行う
    ''' </summary>
    ''' <param name="paraDs">xslデータセット</param>
    ''' <param name="strXsdFile">xslファイルURL</param>
    ''' <returns>True:成功,False:失敗</returns>
    ''' <remarks></remarks>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean

        Try
            Dim cfds As New ClsFuncDataSet
            Dim strIndex As String
            Dim strTempIndex As String
            ' Counts every input row and is never reset per slip; it is only tested for greater
            ' than zero, to know a print row has been started.
            Dim intDetailCnt As Integer
            Dim drPrint As DataRow
            Dim drDefCol() As DataRow
            Dim irow As Integer
            ' One-based position of the current line within its slip, used as the column suffix.
            ' For example, the third detail of a slip writes GTIN_3, SU_3 and so on.
            Dim intDetailLineCnt As Integer
            ' Compared with OL_TRADE_NUMBER_CD only in the NACHI_FUROZENN branch.
            Dim strIriSu As String = "11" 'チェーンストア統一伝票の取引番号区分は11（入数）
            Dim Cl As clsCodeListXml

            Dim drPrintDataList() As DataRow
            Pxml = New clsPrintXml
            If Pxml.initReadXml(strRptDefFile) = False Then
                Return False
            End If
            '---20170911 add code list ----
            If CodeListFile <> String.Empty Then
                ' The code list is loaded before any row is processed, so the CU_KWANG_JU lookups
                ' in the loop can use it.
                Cl = New clsCodeListXml(CodeListFile)

                Cl.initCodeList()
            End If
            ' A fresh dataset whose tables and columns come only from the schema file; Tables(0)
            ' is the print table filled below.
            PrintDataSet = New DataSet
            PrintDataSet.ReadXmlSchema(strXsdFile)
            'セルの印刷データを取得する
            'ヘッダ、明細項目をxsdに合わせる
            Select Case CHAIN_MODE
                Case OrderChainData.CU_KWANG_JU

                    ' Grouping below relies on each slip's rows being adjacent. This order also
                    ' sorts by OL_SHIP_NUMBER ahead of OD_LINE_NO, so lines are numbered in
                    ' ship-number, then line-number order.
                    drPrintDataList = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_SELLER_BRANCH,OL_SHIP_CD,OL_FINL_DELV_DATE,OL_DIRCT_DELV_DATE,OL_DELV_SERVICE_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER,OL_SHIP_NUMBER,OD_LINE_NO")
                Case Else
                    drPrintDataList = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_SELLER_BRANCH,OL_SHIP_CD,OL_FINL_DELV_DATE,OL_DIRCT_DELV_DATE,OL_DELV_SERVICE_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER,OD_LINE_NO")
            End Select
            ' One definition row per header column; it is read once and reused for every slip.
            If Pxml.getDataMapDataRowAry(drDefCol) = False Then
                Return False
            End If
            For Each dr As DataRow In drPrintDataList
                strTempIndex = cfds.DB2String(dr.Item("OL_INDEX"))

                ' An OL_INDEX different from the previous row's starts a new slip. Only adjacent
                ' rows are compared, so an index that reappears after a different one opens a
                ' second print row.
                If strIndex <> strTempIndex Then
                    ' A slip is complete only once the next index appears. This check skips the
                    ' very first row, when no print row exists yet.
                    If intDetailCnt > 0 Then
                        PrintDataSet.Tables(0).Rows.Add(drPrint)
                    End If

                    strIndex = strTempIndex
                    intDetailLineCnt = 0
                    drPrint = PrintDataSet.Tables(0).NewRow
                    ' Header columns are copied only from the first row of each slip. A null
                    ' source value becomes an empty string. A non-null value is copied when the
                    ' definition's code list name is DBNull or empty; when a code list is named,
                    ' the column is left unset.
                    For irow = 0 To drDefCol.Length - 1

                        If IsDBNull(dr.Item(Pxml.getDBColumnName(drDefCol(irow)))) Then

                            cfds.setObj2DrNoNull(drPrint, Pxml.getXSDColumnName(drDefCol(irow)), "")
                        Else
                            If IsDBNull(Pxml.getCodeListName(drDefCol(irow))) Then
                                cfds.setObj2DrNoNull(drPrint, Pxml.getXSDColumnName(drDefCol(irow)), dr.Item(Pxml.getDBColumnName(drDefCol(irow))))
                            Else
                                If Pxml.getCodeListName(drDefCol(irow)) = String.Empty Then
                                    cfds.setObj2DrNoNull(drPrint, Pxml.getXSDColumnName(drDefCol(irow)), dr.Item(Pxml.getDBColumnName(drDefCol(irow))))
                                End If
                            End If
                        End If
                    Next
                End If

                intDetailCnt = intDetailCnt + 1 '明細印刷データ数加算
                intDetailLineCnt = intDetailLineCnt + 1     '明細印刷行数

                ' Detail fields common to every chain mode, each written to the column suffixed
                ' with this line's position.
                cfds.setObj2DrNoNull(drPrint, "GTIN_" & intDetailLineCnt.ToString, dr.Item("OD_GTIN"))
                cfds.setObj2DrNoNull(drPrint, "SHO_CD_A_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_ITEM_CD"))
                cfds.setObj2DrNoNull(drPrint, "SHO_CD_B_" & intDetailLineCnt.ToString, dr.Item("OD_SUPP_ITEM_CD"))
                cfds.setObj2DrNoNull(drPrint, "SHO_NM_A_" & intDetailLineCnt.ToString, dr.Item("OD_ITEM_NAME"))
                cfds.setObj2DrNoNull(drPrint, "SHO_NM_B_" & intDetailLineCnt.ToString, dr.Item("OD_ITEM_KANA"))
                cfds.setObj2DrNoNull(drPrint, "SHO_NM_C_" & intDetailLineCnt.ToString, dr.Item("OD_DETAIL_CATEG"))
                cfds.setObj2DrNoNull(drPrint, "KIKAKU_A_" & intDetailLineCnt.ToString, dr.Item("OD_ITEM_SPEC"))
                cfds.setObj2DrNoNull(drPrint, "KIKAKU_B_" & intDetailLineCnt.ToString, dr.Item("OD_ITEM_SPEC_KANA"))
                cfds.setObj2DrNoNull(drPrint, "SHO_CD_KBN_" & intDetailLineCnt.ToString, dr.Item("OD_ITEM_CD_TYPE"))

                Select Case CHAIN_MODE '--- 20170911 ------
                    Case OrderChainData.CU_KWANG_JU
                        ' The non-null parts below are joined with single spaces in a fixed order,
                        ' and cultivation and defrost codes are translated through the code list.
                        ' For example, with only OD_SIZE_KANA = L and OD_COLOR_KANA = X present,
                        ' the column gets "L X"; with all parts null it gets an empty string.
                        Dim strCOLOR As String = String.Empty

                        If Not IsDBNull(dr.Item("OD_SIZE_KANA")) Then
                            strCOLOR &= cfds.DB2String(dr.Item("OD_SIZE_KANA"))
                        End If
                        If Not IsDBNull(dr.Item("OD_ITEM_SPEC_KANA")) Then
                            ' A space is added only after earlier text, so no separator leads the
                            ' joined text.
                            If strCOLOR <> String.Empty Then
                                strCOLOR &= Space(1)

                            End If
                            strCOLOR &= cfds.DB2String(dr.Item("OD_ITEM_SPEC_KANA"))
                        End If
                        If Not IsDBNull(dr.Item("OD_SIZE_CD")) Then
                            If strCOLOR <> String.Empty Then
                                strCOLOR &= Space(1)

                            End If
                            strCOLOR &= cfds.DB2String(dr.Item("OD_SIZE_CD"))
                        End If
                        If Not IsDBNull(dr.Item("OD_CULT_CD")) Then
                            If strCOLOR <> String.Empty Then
                                strCOLOR &= Space(1)

                            End If
                            ' The cultivation code is printed as its CULTIVATION_CODE list entry,
                            ' not as the raw code.
                            strCOLOR &= Cl.getFindCodeToNoCode("CULTIVATION_CODE", cfds.DB2String(dr.Item("OD_CULT_CD")), 1, ":")

                        End If
                        If Not IsDBNull(dr.Item("OD_COLOR_KANA")) Then
                            If strCOLOR <> String.Empty Then
                                strCOLOR &= Space(1)

                            End If
                            strCOLOR &= cfds.DB2String(dr.Item("OD_COLOR_KANA"))

                        End If
                        If Not IsDBNull(dr.Item("OD_DEFROST_CD")) Then
                            If strCOLOR <> String.Empty Then
                                strCOLOR &= Space(1)

                            End If
                            ' The defrost code is likewise printed through the DEFROST_CODE list.
                            strCOLOR &= Cl.getFindCodeToNoCode("DEFROST_CODE", cfds.DB2String(dr.Item("OD_DEFROST_CD")), 1, ":")

                        End If
                        If Not IsDBNull(dr.Item("OD_COLOR_CD")) Then
                            If strCOLOR <> String.Empty Then
                                strCOLOR &= Space(1)

                            End If
                            strCOLOR &= cfds.DB2String(dr.Item("OD_COLOR_CD"))

                        End If
                        If Not IsDBNull(dr.Item("OD_MINOR_CATEG")) Then
                            If strCOLOR <> String.Empty Then
                                strCOLOR &= Space(1)

                            End If
                            strCOLOR &= cfds.DB2String(dr.Item("OD_MINOR_CATEG"))

                        End If

                        cfds.setObj2DrNoNull(drPrint, "COLOR_" & intDetailLineCnt.ToString, strCOLOR)

                    Case Else

                        ' Other chains print only the color kana in this column.
                        cfds.setObj2DrNoNull(drPrint, "COLOR_" & intDetailLineCnt.ToString, dr.Item("OD_COLOR_KANA"))
                End Select


                Select Case CHAIN_MODE
                    Case OrderChainData.NACHI_FUROZENN


                        ' Without a trade number code the standard quantity mapping applies. A
                        ' code equal to strIriSu changes the mapping: case columns get piece
                        ' quantities, SU columns get weights, TAN_TOU_TAN gets the unit weight
                        ' code, and IRISU is not written.
                        If IsDBNull(dr.Item("OL_TRADE_NUMBER_CD")) Then

                            cfds.setObj2DrNoNull(drPrint, "IRISU_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_ORDER_UNIT"))
                            cfds.setObj2DrNoNull(drPrint, "CASE_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_UNIT_QUANT"))
                            cfds.setObj2DrNoNull(drPrint, "TEI_CASE_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_UNIT_QUANT"))
                            cfds.setObj2DrNoNull(drPrint, "SU_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_QUANT"))
                            cfds.setObj2DrNoNull(drPrint, "TEI_SU_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_QUANT"))
                        Else
                            ' With Option Strict Off, the field value is compared late-bound
                            ' against the string in strIriSu.
                            Select Case dr.Item("OL_TRADE_NUMBER_CD")

                                Case strIriSu
                                    cfds.setObj2DrNoNull(drPrint, "CASE_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_QUANT"))
                                    cfds.setObj2DrNoNull(drPrint, "TEI_CASE_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_QUANT"))
                                    cfds.setObj2DrNoNull(drPrint, "SU_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_WEIGHT"))
                                    cfds.setObj2DrNoNull(drPrint, "TEI_SU_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_WEIGHT"))
                                    cfds.setObj2DrNoNull(drPrint, "TAN_TOU_TAN_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_UNIT_WEIGHT_CD"))
                                Case Else
                                    cfds.setObj2DrNoNull(drPrint, "IRISU_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_ORDER_UNIT"))
                                    cfds.setObj2DrNoNull(drPrint, "CASE_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_UNIT_QUANT"))
                                    cfds.setObj2DrNoNull(drPrint, "TEI_CASE_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_UNIT_QUANT"))
                                    cfds.setObj2DrNoNull(drPrint, "SU_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_QUANT"))
                                    cfds.setObj2DrNoNull(drPrint, "TEI_SU_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_QUANT"))
                            End Select
                        End If
                    Case OrderChainData.CU_KWANG_JU
                        cfds.setObj2DrNoNull(drPrint, "IRISU_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_ORDER_UNIT"))
                        cfds.setObj2DrNoNull(drPrint, "CASE_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_UNIT_QUANT"))
                        cfds.setObj2DrNoNull(drPrint, "TEI_CASE_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_UNIT_QUANT"))
                        cfds.setObj2DrNoNull(drPrint, "SU_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_QUANT"))
                        cfds.setObj2DrNoNull(drPrint, "TEI_SU_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_QUANT"))
                        'add for csv file print ..
                        cfds.setObj2DrNoNull(drPrint, "OD_MINOR_CATEG_" & intDetailLineCnt.ToString, dr.Item("OD_MINOR_CATEG"))
                        cfds.setObj2DrNoNull(drPrint, "OD_DETAIL_CATEG_" & intDetailLineCnt.ToString, dr.Item("OD_DETAIL_CATEG"))

                        cfds.setObj2DrNoNull(drPrint, "OD_ORDER_WEIGHT_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_WEIGHT"))
                        ' The first three comma-separated parts of OL_FREE fill three header-level
                        ' columns; extra parts are ignored, so "a,b,c,d" gives a, b and c. Fewer
                        ' than three parts, including a null field whose ToString is empty, blank
                        ' all three. This runs for every detail line, so the slip's last line
                        ' decides the values.
                        If Split(dr.Item("OL_FREE").ToString, ",").Length < 3 Then
                            cfds.setObj2DrNoNull(drPrint, "OL_FREE1", String.Empty)
                            cfds.setObj2DrNoNull(drPrint, "OL_FREE2", String.Empty)
                            cfds.setObj2DrNoNull(drPrint, "OL_FREE3", String.Empty)

                        Else

                            cfds.setObj2DrNoNull(drPrint, "OL_FREE1", Split(dr.Item("OL_FREE").ToString, ",")(0))
                            cfds.setObj2DrNoNull(drPrint, "OL_FREE2", Split(dr.Item("OL_FREE").ToString, ",")(1))
                            cfds.setObj2DrNoNull(drPrint, "OL_FREE3", Split(dr.Item("OL_FREE").ToString, ",")(2))
                        End If

                        ' In this mode TAN_TOU_TAN takes OD_FIELD_NAME, and ship amounts and ship
                        ' weight are added per line.
                        cfds.setObj2DrNoNull(drPrint, "TAN_TOU_TAN_" & intDetailLineCnt.ToString, dr.Item("OD_FIELD_NAME"))
                        cfds.setObj2DrNoNull(drPrint, "SHIP_GEN_KEI_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_AMOUNT_ORIGNL_PRICE"))
                        cfds.setObj2DrNoNull(drPrint, "SHIP_BAI_KEI_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_AMOUNT_SELL_PRICE"))
                        cfds.setObj2DrNoNull(drPrint, "SHIP_WEIGHT_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_WEIGHT"))
                    Case Else

                        ' Default mapping for every other chain mode: pack count plus order and
                        ' ship quantities in cases and pieces.
                        cfds.setObj2DrNoNull(drPrint, "IRISU_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_ORDER_UNIT"))
                        cfds.setObj2DrNoNull(drPrint, "CASE_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_UNIT_QUANT"))
                        cfds.setObj2DrNoNull(drPrint, "TEI_CASE_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_UNIT_QUANT"))
                        cfds.setObj2DrNoNull(drPrint, "SU_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_QUANT"))

                        cfds.setObj2DrNoNull(drPrint, "TEI_SU_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_QUANT"))


                End Select

                ' CU_KWANG_JU prints the unit through the UNIT_CODE list and uses the unit weight
                ' code as SIZE. Other modes print the raw unit code and the size kana. Cl is used
                ' here for every CU_KWANG_JU line, whatever the row holds.
                If CHAIN_MODE = OrderChainData.CU_KWANG_JU Then
                    cfds.setObj2DrNoNull(drPrint, "TANI_" & intDetailLineCnt.ToString, Cl.getFindCodeToNoCode("UNIT_CODE", cfds.DB2String(dr.Item("OD_ORDER_UNIT_CD")), 1, ":"))


                    cfds.setObj2DrNoNull(drPrint, "SIZE_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_UNIT_WEIGHT_CD"))

                Else
                    cfds.setObj2DrNoNull(drPrint, "TANI_" & intDetailLineCnt.ToString, dr.Item("OD_ORDER_UNIT_CD"))


                    cfds.setObj2DrNoNull(drPrint, "SIZE_" & intDetailLineCnt.ToString, dr.Item("OD_SIZE_KANA"))
                End If
                ' Unit prices and line amounts, both original and selling, are written the same
                ' way for every mode.
                cfds.setObj2DrNoNull(drPrint, "GEN_TAN_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_ORIGNL_PRICE"))
                cfds.setObj2DrNoNull(drPrint, "BAI_TAN_" & intDetailLineCnt.ToString, dr.Item("OD_SHIP_SELL_PRICE"))
                cfds.setObj2DrNoNull(drPrint, "GEN_GAK_" & intDetailLineCnt.ToString, dr.Item("OD_AMOUNT_ORIGNL_PRICE"))
                cfds.setObj2DrNoNull(drPrint, "BAI_GAK_" & intDetailLineCnt.ToString, dr.Item("OD_AMOUNT_SELL_PRICE"))

            Next
            ' The last slip is never followed by an index change, so it is added here. With no
            ' input rows there is no slip to add, and the empty print table is returned.
            If intDetailCnt > 0 Then
                PrintDataSet.Tables(0).Rows.Add(drPrint)
            End If
            ' Marks the added rows unchanged, so the returned dataset carries no pending changes.
            PrintDataSet.AcceptChanges()

            Return True
        Catch ex As Exception

            ' Errors are shown to the user in a message box with the stack trace and are not
            ' rethrown, so callers see only False.
            MsgBox("チェーンストア統一伝票出力エラー:" & ex.Message & ControlChars.CrLf & ex.StackTrace)
            Return False
        End Try

    End Function



End Class
