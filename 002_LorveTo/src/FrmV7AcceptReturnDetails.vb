' Detail screen whose mode arrives as the last digit of the key: 0 means accept, 1 means
' accept-correction, and any other digit means return. The constructor strips that digit into
' AR_FLG and chooses DISPLAY_ID. MakeInitDisplay then loads the screen XML named by DISPLAY_ID.
' getListData uses AR_FLG again to choose the SQL name that reads the header row into ListDr. For
' CHAIN_MODE 22001 only, setDisplayShow shows or hides fixed notice labels based on the header's
' AL_FREE code and the detail rows.
Imports WeldeVio
Imports ZenmeRa
Imports PrivoLia
Imports SelsaRex
Imports IT2ShareInfo
Imports GarleDex
Imports GarleDex.clsScreenCtl

Public Class FrmV7AcceptReturnDetails
    Inherits frmBaseDetailsMR

    ' 画面定義XML(EXTRA)のキー名・グリッド名・テーブル名
    Private Const GRID_NAME As String = "mrTmpl_Details1"
    ''' <summary>
    ''' The designer's grid template is captured before setMultiRow, and that call receives it.
    ''' </summary>
    Private MyDefaultTemplate As GrapeCity.Win.MultiRow.Template = Nothing
    ''' <summary>
    ''' These keys are read by getExtraValue in getListData: RL_INDEX when AR_FLG is 2, and AL_INDEX
    ''' otherwise.
    ''' </summary>
    Public Const ex_AL_INDEX As String = "AL_INDEX"
    Public Const ex_RL_INDEX As String = "RL_INDEX"

    Private AR_FLG As Integer = 0

    Public Sub New(ByRef paraInfo As clsShareInfo, ByVal strKeyNo As String)
        MyBase.New(paraInfo, strKeyNo)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ' イベントIDをセットする
        DISPLAY_ID = "DISP_FrmV7AcceptReturnDetails"
        DISPLAY_NAME = "FrmV7AcceptReturnDetails"
        ' The key must end in one digit. For example, "123451" gives AR_FLG 1 and KeyNo "12345". A
        ' non-digit final character fails the implicit String-to-Integer conversion, and an empty
        ' key makes Substring(-1, 1) throw.
        Dim len As Integer = KeyNo.Length - 1
        AR_FLG = KeyNo.Substring(len, 1)
        KeyNo = KeyNo.Substring(0, len)
        ' This replaces the DISPLAY_ID set just above, so the XML loaded in MakeInitDisplay, and
        ' with it the title and extra values, follows the mode.
        If AR_FLG = 0 Then DISPLAY_ID = "DISP_FrmV7AcceptDetails" _
        Else If AR_FLG = 1 Then DISPLAY_ID = "DISP_FrmV7AcceptCorrectDetails" _
        Else DISPLAY_ID = "DISP_FrmV7ReturnDetails"

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            ' 初期表示処理
            Call MakeInitDisplay()

        Catch ex As Exception
            ' Any failure while building the screen is reported with its stack trace, and the form
            ' is disposed.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Call MyBase.Dispose()
        End Try

    End Sub

    Public Overrides Sub MakeInitDisplay()
        Try
            'CLS側のGarleDexの初期化を実施
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            ' The XML file name is DISPLAY_ID plus ".xml" in the chain's XML folder.
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            Me.Text = scr.getMyTitle()
            '========================================================
            'where部を設定する
            With scr
                .setGroupBoxAllObjectProperty(grpWhere, False)
                .setGroupBoxAllObjectProperty(grpList, False)
                .setGroupBoxAllObjectProperty(grpDetails, True)
                .setSimpleObjectProperty(cboKeyNo)
                .setSimpleObjectProperty(lblKeyNo)
                .setSimpleObjectProperty(btnSwitch)
            End With

            Call setBackNextButtonVisible(False)
            '========================================================
            'where部の連動コンボ
            Call setComboWhereGroup()
            '========================================================
            scr.setCollectionInGroupBox(ListObjCollection, grpList)
            ListObjCollection.Add(txtTotal0, txtTotal0.Name)
            ListObjCollection.Add(txtTotal1, txtTotal1.Name)
            ListObjCollection.Add(txtTotal2, txtTotal2.Name)
            ListObjCollection.Add(txtTotal3, txtTotal3.Name)
            Call setToolButton()

            MyDefaultTemplate = GcMultiRow1.Template
            'マルチレイアウトを取得する
            scr.setMultiRow(GcMultiRow1, MyDefaultTemplate, DataSet1.Tables(0), GRID_NAME, "")
            ''''================================================
            '' 日付変換、EV値変換がある場合用ロジック
            Call setComboMakeDataRowAryFromListForm()
            ' The combo is hidden and its current text is copied into a white txtKeyNo, so the key
            ' shows as plain text.
            cboKeyNo.Visible = False
            Me.txtKeyNo.Text = cboKeyNo.Text
            txtKeyNo.BackColor = System.Drawing.Color.White

            ' Only chain mode 25001 shows this Label2 note, which says how the characters of two
            ' items give the signs of quantity and cost. The label is widened and moved to hold
            ' the note.
            If Info.CHAIN_MODE = 25001 Then
                Me.Label2.Text = "取引情報の項目「カテゴリ名称2」の1桁目は数量合計の符号、2桁目は原価金額合計の符号を表します。" + vbNewLine + _
                                 "取引明細情報の項目「規格カナ」の1桁目は出荷数量・受領数量の符号、2桁目は原価金額の符号を表します。"
                Me.Label2.Width = 900
                Me.Label2.Left = 20
                Me.Label2.Font = New Font("MS UI Gothic", 12, FontStyle.Bold)
                Me.Label2.Visible = True
            End If
            Info.setProcHistory(Me.Text, "画面開始", 0)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 一覧で使用するデータを取得する
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub getListData()
        Try
            'ヘッダを読み込む
            Dim where_c As New WeldeVio.IT2EXHashTable
            Dim sqlExName As String = String.Empty
            where_c = scr.getComboSQLWhere(grpWhere.Name)
            ' Only AR_FLG 2 reads through RL_INDEX; every other value uses AL_INDEX.
            ' setDBWhereHash then joins KeyNo to the where hash from grpWhere before the single
            ' row is read.
            If AR_FLG = 2 Then sqlExName = scr.getExtraValue(ex_RL_INDEX) _
            Else sqlExName = scr.getExtraValue(ex_AL_INDEX)

            scr.setDBWhereHash(sqlExName, 0, KeyNo, where_c, "")
            scr.setSingleDBData(grpList.Name, where_c)
            scr.getSingleDBDataRow(ListDr, grpList.Name, 0)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 画面表示
    ''' </summary>
    ''' <remarks></remarks>
    Overrides Sub setDisplayShow()
        Try
            ' The base display runs first. Everything after it only changes label text and
            ' visibility, and only for CHAIN_MODE 22001.
            MyBase.setDisplayShow()
            Dim moji_str As String = String.Empty
            Dim get_1 As Integer = 0
            Dim get_2 As Integer = 0
            Dim get_3 As Integer = 0
            Dim get_6 As Integer = 0
            Dim get_7 As Integer = 0
            Dim flag As Boolean = False
            Dim mc As Integer = 0

            If Info.CHAIN_MODE = 22001 Then
                If Not IsDBNull(ListDr("AL_FREE")) Then
                    moji_str = ListDr("AL_FREE").ToString()
                    ' AL_FREE is split into characters 1, 2, 3–5, 6 and 7. StrConv Narrow turns
                    ' full-width digits into ASCII before parsing, and a missing or non-numeric
                    ' piece becomes 0.
                    get_1 = GetIntegerItem(StrConv(Mid$(moji_str, 1, 1), VbStrConv.Narrow))
                    get_2 = GetIntegerItem(StrConv(Mid$(moji_str, 2, 1), VbStrConv.Narrow))
                    get_3 = GetIntegerItem(StrConv(Mid$(moji_str, 3, 3), VbStrConv.Narrow))
                    get_6 = GetIntegerItem(StrConv(Mid$(moji_str, 6, 1), VbStrConv.Narrow))
                    get_7 = GetIntegerItem(StrConv(Mid$(moji_str, 7, 1), VbStrConv.Narrow))


                    ' A blank AL_FREE leaves Label1–3 as they were.
                    If moji_str.Trim() <> String.Empty Then
                        ' For example, "1103011" gives 1, 1, "030" → 30, 1, 1, so the labels
                        ' appear and Label2 ends with a 30-day inspection limit. Any flag other
                        ' than 1, or blank positions 3–5, hides them.
                        If get_1 = 1 AndAlso get_2 = 1 AndAlso get_6 = 1 AndAlso get_7 = 1 AndAlso Mid$(moji_str, 3, 3).Trim() <> String.Empty AndAlso IsNumeric(Mid$(moji_str, 3, 3).Trim()) Then
                            Label1.Visible = True
                            Label2.Visible = True
                            Label3.Visible = True
                            Label2.Text = "支払期日は、現行の商品取引契約書及び商品取引契約書に関する覚書によります。原料の発注の場" & Chr(13) & Chr(10) & _
                                           "合、支払期日、方法等は原料の売買に関する契約書によります。支払方法は、現行の商品取引契約書" & Chr(13) & Chr(10) & _
                                           "及び商品取引契約書に関する覚書によります。原料の発注の場合、支払期日、方法等は原料の売買に" & Chr(13) & Chr(10) & _
                                           "関する契約書によります。商品受入検査終了日は、納品日の  " & get_3.ToString() & "日以内です。"

                            Label3.Text = "電子記録債権サービスでのお支払の場合、電子記録債権金額は、日生協原価金額に同じです。" & Chr(13) & Chr(10) & _
                                           "電子記録債権満期日は、左記記載の覚書によります。"
                        Else
                            Label1.Visible = False
                            Label2.Visible = False
                            Label3.Visible = False
                        End If
                    End If
                Else
                    Label1.Visible = False
                    Label2.Visible = False
                    Label3.Visible = False
                End If

                ' Label4 appears as soon as any detail row's AD_MINOR_CATEG parses to 1. A null
                ' row array hides it.
                If DetailsDataDataRowAry IsNot Nothing Then
                    For Each dr_temp As DataRow In DetailsDataDataRowAry
                        If Not IsDBNull(dr_temp.Item("AD_MINOR_CATEG")) Then
                            mc = GetIntegerItem(dr_temp.Item("AD_MINOR_CATEG"))

                            If mc = 1 Then
                                flag = True
                                Exit For
                            End If
                        End If
                    Next

                    If flag Then
                        Label4.Text = "原料支給欄 １：支給する原材料の品名、数量、引渡期日、対価、決裁期日、決裁方法等は、" & Chr(13) & Chr(10) & _
                                       "別途交付する「支給原材料明細書」及び「納品明細書」によります。"
                        Label4.Visible = True
                    Else
                        Label4.Visible = False
                    End If
                Else
                    Label4.Visible = False
                End If

            End If
        Catch ex As Exception
            ' Errors here are logged and not rethrown, so the screen still shows without the
            ' notice labels being finished.
            Info.setProcHistory(Me.Text, "日生協BMS下請法文言表示処理にて例外エラー：" & ex.Message, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 for DBNull, for text that does not parse (such as ""), and for any exception, so 0
    ''' also means failure. obj reaches Integer.TryParse through implicit String conversion.
    ''' </summary>
    Private Function GetIntegerItem(obj As Object) As Integer
        Dim Wint As Integer = 0
        Try
            If IsDBNull(obj) Then
                Return 0
            End If

            If Integer.TryParse(obj, Wint) Then
                Return Wint
            End If

            Return 0
        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class
