' Loads product master rows from a Shift_JIS CSV file into the ITMSHO table of an Access MDB
' database, for one partner company chosen from a combo box. On load the form creates the shared
' MyDBCtl object and puts the default database path into TextBox2. TextBox2's change handler then
' opens the database and fills the combo through MakeCombo. Button1 runs InputCheck and then
' SetShoMdb. SetShoMdb validates the whole file into SQL fragments before touching the database.
' Then, inside one transaction, it either replaces all of the company's rows or inserts and
' updates row by row. Button2 closes the database and ends the program.
Option Strict Off
Option Explicit On


Imports System.IO
Imports System.Reflection


Imports IT2EXcom

''' <summary>
''' The form keeps one MyDBCtl connection for its lifetime, and every handler below queries through
''' it and its shared reader p_oleRdr. Each reader opened here is closed before the next query uses
''' the same reader.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#Region " メンバー変数 "

    ''' <summary>
    ''' Default database location shown in TextBox2 at load; when this file is absent the user can
    ''' type or browse for another.
    ''' </summary>
    Private strMDBPath As String = "C:\quateRen\mdb\quateren.mdb"

    Private strPGname As String = "会員生協マスタ登録ツール"
    Private strChainCode As String = "4902220000005"
    Dim DBconFlg As Boolean = False

    ''' <summary>
    ''' Created in OnLoad before anything else uses it; the TextChanged handler, InputCheck,
    ''' MakeCombo and SetShoMdb all rely on it being set.
    ''' </summary>
    Private MyDBCtl As IT2EXcom.TelteVik
    ''' <summary>
    ''' Supplies LenB, which SetShoMdb uses to measure each input character.
    ''' </summary>
    Private myFunc As IT2CmnFunc = New IT2CmnFunc()

    Private cSqlConnection As System.Data.SqlClient.SqlConnection
#End Region

#Region " メソッド "

    ''' <summary>
    ''' Takes the folder part of the running assembly's file location, so "C:\tools\app.exe" gives
    ''' "C:\tools".
    ''' </summary>
    Public Function GetAppPath() As String

        Dim fi As FileInfo
        fi = New FileInfo(Assembly.GetExecutingAssembly().Location)
        Return fi.DirectoryName

    End Function

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, showing one message and returning
    ''' False: input path filled in, input file present, database connected, company selected. The
    ''' company check only tests for non-empty text, so typed text passes as well as a list item.
    ''' </summary>
    Public Function InputCheck() As Boolean

        If Trim(TextBox1.Text) = String.Empty Then
            MsgBox("入力ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End If

        If Not System.IO.File.Exists(TextBox1.Text) Then
            MsgBox("入力ファイルパスに入力されたファイルが存在しません", MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End If

        '
        ' データファイルが開いているか？
        '   （開いていない場合、データ作成を開始してよいか問い合わせ）
        '
        If MyDBCtl.getDBConSts = False Then
            MsgBox("データファイルに接続ができてきません。データファイルパスを確認してください。", MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End If


        If Trim(ComboBox1.Text) = String.Empty Then
            MsgBox("登録先利用会社が選択されていません", MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End If

        Return True

    End Function

#End Region

#Region " イベント "

    ''' <summary>
    ''' Runs the import with the controls that could change the input or start a second run locked.
    ''' The Finally block unlocks them even if SetShoMdb throws. A False result shows no success
    ''' message, because SetShoMdb has either shown its own message or the user declined to
    ''' continue.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fl As Boolean
        If InputCheck() = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Me.Button1.Enabled = False
        Me.Button2.Enabled = False
        Me.TextBox1.ReadOnly = True
        Me.LinkLabel1.Enabled = False

        '
        '所得した情報を商品マスタ会社別へ書き込む
        '
        Try
            fl = SetShoMdb()
        Finally
            Me.Cursor = Cursors.Default
            Me.Button1.Enabled = True
            Me.Button2.Enabled = True
            Me.TextBox1.ReadOnly = False
            Me.LinkLabel1.Enabled = True
        End Try

        If fl = False Then
            Exit Sub
        End If

        MsgBox("商品マスタの登録が正常に終了しました", MsgBoxStyle.Information, Me.Text)


    End Sub

    ''' <summary>
    ''' Opening the chosen file through OpenFile checks that it can be read before its path is
    ''' copied into TextBox1. If that throws, the selected name is still copied, so InputCheck can
    ''' report the problem later.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim ofd As OpenFileDialog = New OpenFileDialog
        With ofd
            .Title = "商品マスタ用入力ファイル選択"
            .Filter = "CSVファイル(*.csv)|*.CSV|すべてファイル|*"
            .FileName = ""
            .InitialDirectory = "c:\"
            .RestoreDirectory = True
            .CheckFileExists = True
            .CheckPathExists = True
        End With

        Dim sm As Stream

        Try
            If ofd.ShowDialog() = DialogResult.OK Then
                '選択されたファイル名をテキストボックスに戻す。
                sm = ofd.OpenFile
                If Not (sm Is Nothing) Then
                    TextBox1.Text = ofd.FileName                 '// 選択したパスを返す
                End If
                sm.Close()
            End If

        Catch ex As Exception
            TextBox1.Text = ofd.FileName
        End Try

    End Sub

    ''' <summary>
    ''' Cancelling leaves FileName empty, so TextBox2 keeps its text. A new path raises
    ''' TextBox2_TextChanged, which opens that database and rebuilds the company list.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        Dim ofd As OpenFileDialog = New OpenFileDialog
        With ofd
            .Title = "iTERANデータファイル選択"
            .Filter = "MDBファイル|*.mdb"
            .FileName = ""
            .InitialDirectory = "c:\"
            .RestoreDirectory = True
            .CheckFileExists = True
            .CheckPathExists = True
        End With

        Try
            ofd.ShowDialog()
            If ofd.FileName <> String.Empty Then
                TextBox2.Text = ofd.FileName                 '//選択したパスを返す
            End If
        Catch ex As Exception
            TextBox2.Text = ofd.FileName
        End Try


    End Sub

    ''' <summary>
    ''' MyDBCtl must exist before the path is assigned, because assigning TextBox2.Text raises
    ''' TextBox2_TextChanged, which opens the database and fills the combo. When the default file is
    ''' missing, the path box becomes editable and the browse link enabled so another file can be
    ''' picked.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyDBCtl = New IT2EXcom.TelteVik(False)

        Me.TextBox2.Text = strMDBPath


        If Not System.IO.File.Exists(TextBox2.Text) Then
            Me.TextBox2.ReadOnly = False
            Me.LinkLabel2.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' While a path is typed, an open is only attempted once the text ends in lowercase ".mdb". Any
    ''' exception, including one from a path shorter than four characters, is swallowed and the
    ''' combo is left as it was.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        Try
            If Trim(Me.TextBox2.Text) = String.Empty Then
                Exit Sub
            End If
            ' Mid is 1-based: for "C:\a.mdb" (length 8) the start is 5, giving ".mdb". A path
            ' ending in ".MDB" does not match and is not opened.
            If Mid(Me.TextBox2.Text, Me.TextBox2.Text.Length - 3) <> ".mdb" Then
                Exit Sub
            End If
            MyDBCtl.strDBpath = Me.TextBox2.Text
            If MyDBCtl.DBOpen = True Then
                MakeCombo()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Lists each distinct code and name pair from ITMTRI under company code '10000' as
    ''' "code:name". SetShoMdb later takes the text before the first colon as the partner code, so
    ''' the format here and the split there must agree.
    ''' </summary>
    Private Sub MakeCombo()
        Dim sql As String
        Me.ComboBox1.Items.Clear()
        sql = " SELECT TRI_TRI_CD,TRI_TRI_NM FROM ITMTRI"
        sql += " WHERE TRI_SYA_CD ='10000'"
        sql += " GROUP BY TRI_TRI_CD,TRI_TRI_NM"
        With MyDBCtl
            .OpenReader(.p_oleRdr, sql)
            While .p_oleRdr.Read
                ComboBox1.Items.Add(.GetString(.p_oleRdr, "TRI_TRI_CD") & ":" & .GetString(.p_oleRdr, "TRI_TRI_NM"))
            End While
            .p_oleRdr.Close()
        End With
        Me.ComboBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Closes the connection only if it is open, then End stops the whole application at once.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        'DB開放
        If MyDBCtl.getDBConSts = True Then
            MyDBCtl.DBClose()
        End If

        End
    End Sub


#End Region



    '
    '入力ファイルの内容を会社別商品マスタに書き込む
    '
    Private Function SetShoMdb() As Boolean

        ' Works in two phases. First, every input line is read and checked, and each good row
        ' becomes three SQL fragments stored at index (line number minus one): INSERT values, an
        ' UPDATE SET and WHERE, and a WHERE clause for counting. A bad row stops reading with a
        ' message and returns False before the database is touched. Second, the fragments run in
        ' one transaction, in delete-and-insert or update mode as chosen by the radio buttons.
        Dim shoData As String
        Dim shoArray() As String
        Dim tmpStr As String
        Dim sr As StreamReader
        Dim Wsql As String
        Dim Wsqlu As String
        Dim ErrFlg As Boolean
        Dim tmpArray() As String
        Dim tmpShoUdtSql() As String
        Dim tmpwhere() As String
        Dim WhereShoCd() As String
        Dim half As String
        Dim l As Long
        Dim UsyaCode As String
        Dim selSQL As String
        Dim s As String

        Dim moveflg As Boolean

        '
        'レコード数
        '
        Dim intARRCnt As Integer
        ' intARRCnt counts every line read, including skipped comma-only lines, so it matches the
        ' file line number shown in messages.
        intARRCnt = 0
        ErrFlg = False
        l = 0
        moveflg = False

        ' The partner code is the text before the first colon of the combo entry, so "123:Name"
        ' gives "123". Single quotes are doubled because the code is placed inside SQL literals.
        UsyaCode = Replace(Me.ComboBox1.Text.Split(":")(0), "'", "''")

        sr = New StreamReader(Me.TextBox1.Text, System.Text.Encoding.GetEncoding("Shift_JIS"))

        ' An empty file gives Peek -1 and is rejected before any parsing.
        If sr.Peek <= 0 Then
            MsgBox("入力ファイルが不正です", MsgBoxStyle.Exclamation, Me.Text)
            sr.Close()
            Return False
        End If

        ' Arrays start with two slots and grow per valid row; slots for skipped lines stay
        ' Nothing, which Trim turns into an empty string, so the write loops skip them.
        ReDim tmpArray(1)
        ReDim tmpShoUdtSql(1)
        ReDim tmpwhere(1)

        Do
            '
            '次のラインを処理する
            '
            shoData = sr.ReadLine
            ' Reading stops at the first blank line or at end of file, where ReadLine returns
            ' Nothing and its Trim compares equal to Nothing. Any rows after a blank line are
            ' ignored.
            intARRCnt = intARRCnt + 1

            '
            '空行検知次、強制FOR抜け
            '
            If Trim(shoData) = Nothing Then
                Exit Do
            End If

            '
            ' 半角以外が含まれていないかチェック
            '
            For l = 1 To shoData.Length
                ' Each character is measured with LenB; any character measuring more than one
                ' stops the whole run and names its line.
                half = Mid(shoData, l, 1)
                If myFunc.LenB(half) > 1 Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータに全角文字が含まれています" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
            Next

            ' Expected columns are: 0 product code, 1 code kind, 2 name, 3 spec, 4 pack quantity,
            ' 5 cost price, 6 selling price. Columns beyond the seventh are ignored. Splitting
            ' happens on every comma, with no quoting.
            shoArray = shoData.Split(",")


            ' A line holding only commas and spaces is skipped but still counted.
            If Trim(shoData.Replace(",", "")) <> String.Empty Then
                '
                ' 項目数チェック
                '
                If shoArray.Length < 7 Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの項目数がたりません。" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If

                '
                ' 商品コードチェック
                '
                If Trim(shoArray(0)) = String.Empty Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの商品コードが設定されていません" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
                '
                ' 商品コード区分チェック
                '
                If Trim(shoArray(1)) = String.Empty Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの商品コード区分が設定されていません" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
                '
                ' 商品名チェック
                '
                If Trim(shoArray(2)) = String.Empty Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの商品名が設定されていません" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
                '
                ' 原単価チェック
                '
                If Trim(shoArray(5)) = String.Empty Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの原単価が設定されていません" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If

                '
                ' 入数ブランク時既定値セット
                '
                If Trim(shoArray(4)) = String.Empty Then
                    ' A blank pack quantity becomes "0" so the range check and the SQL below
                    ' always get a number. The selling price is treated the same way, but the cost
                    ' price must be given.
                    shoArray(4) = "0"
                Else
                    '
                    ' 入数は数値？
                    '
                    If IsNumeric(shoArray(4)) = False Then
                        MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの入数が数値ではありません" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                        ErrFlg = True
                        Exit Do
                    End If
                End If

                '
                ' 原単価は数値？
                '
                If IsNumeric(shoArray(5)) = False Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの原単価が数値ではありません" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
                '
                ' 売単価ブランク時既定値セット
                '
                If Trim(shoArray(6)) = String.Empty Then
                    shoArray(6) = "0"
                Else
                    '
                    ' 売単価は数値？
                    '
                    If IsNumeric(shoArray(6)) = False Then
                        MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの売単価が数値ではありません" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                        ErrFlg = True
                        Exit Do
                    End If
                End If

                '
                ' 長さチェック  B_JHM_CMN_CODE 13
                '
                If Trim(shoArray(0)).Length > 13 Then
                    ' Length limits are checked on trimmed text before quotes are doubled, so a
                    ' code containing a quote passes at its visible length.
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの商品コードは13桁以内で設定してください。" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
                '
                ' 長さチェック  B_JHM_FIL_CHR1 1
                '
                If Trim(shoArray(1)).Length > 1 Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの商品コード区分は1桁以内で設定してください。" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
                '
                ' 長さチェック  B_JHM_SHO_NA 25
                '
                If Trim(shoArray(2)).Length > 25 Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの商品名は25桁以内で設定してください。" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
                '
                ' 長さチェック  B_JHM_SHO_KKK 15
                '
                If Trim(shoArray(3)).Length > 15 Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの規格は15桁以内で設定してください。" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
                '
                ' 値チェック  入数  (0～999,999.99)
                '
                If CDbl(Trim(shoArray(4))) < 0 Or CDbl(Trim(shoArray(4))) > 999999.99 Then
                    ' These CDbl calls are reached only after the IsNumeric checks above. For
                    ' example, quantity "1000000" is numeric but exceeds 999999.99 and stops the
                    ' run.
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの入数は0～999999.99の間で設定してください。" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
                '
                ' 値チェック  原単価  (0～99,999,999.99)
                '
                If CDbl(Trim(shoArray(5))) < 0 Or CDbl(Trim(shoArray(5))) > 99999999.99 Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの原単価は0～9999999.99の間で設定してください。" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If
                '
                ' 値チェック  売単価  (0～99,999,999)
                '
                If CDbl(Trim(shoArray(6))) < 0 Or CDbl(Trim(shoArray(6))) > 99999999 Then
                    MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの売単価は0～9999999の間で設定してください。" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                    ErrFlg = True
                    Exit Do
                End If

                '
                ' 文字列項目のシングルクォートをエスケープ
                '
                For l = 0 To 3
                    ' Only the four text columns are escaped; the three numeric columns have
                    ' already passed IsNumeric.
                    shoArray(l) = Replace(shoArray(l), "'", "''")
                Next

                ReDim Preserve tmpArray(intARRCnt)
                ReDim Preserve tmpShoUdtSql(intARRCnt)
                ReDim Preserve tmpwhere(intARRCnt)
                ReDim Preserve WhereShoCd(intARRCnt)


                '
                'インサート文生成
                '
                tmpArray(intARRCnt - 1) = "'" & Trim(shoArray(0)) & "',"
                ' The values fragment holds seven columns in INSERT order, with text quoted and
                ' numbers bare. It ends with a comma so the insert can append now() and 0 for the
                ' added date and delete flag.
                tmpArray(intARRCnt - 1) &= "'" & Trim(shoArray(1)) & "',"
                tmpArray(intARRCnt - 1) &= "'" & Trim(shoArray(2)) & "',"
                tmpArray(intARRCnt - 1) &= "'" & Trim(shoArray(3)) & "',"
                tmpArray(intARRCnt - 1) &= Trim(shoArray(4)) & ","
                tmpArray(intARRCnt - 1) &= Trim(shoArray(5)) & ","
                tmpArray(intARRCnt - 1) &= Trim(shoArray(6)) & ","

                '
                'アップデート文生成
                '
                tmpShoUdtSql(intARRCnt - 1) = "SHO_FIL_CHR1 = '" & Trim(shoArray(1)) & "',SHO_SHO_NM = '" & Trim(shoArray(2)) & "',"
                ' The UPDATE fragment rewrites every non-key column, stamps SHO_ADD_DT with the
                ' local time as text and clears SHO_DEL_F. It carries its own WHERE on company
                ' '10000', partner code and product code (SHO_JAN_CD).
                tmpShoUdtSql(intARRCnt - 1) &= "SHO_SHO_KKK = '" & Trim(shoArray(3)) & "',SHO_IRISU = '" & Trim(shoArray(4)) & "',"
                tmpShoUdtSql(intARRCnt - 1) &= "SHO_GEN_TAN = '" & Trim(shoArray(5)) & "',SHO_BAI_TAN = '" & Trim(shoArray(6)) & "',"
                tmpShoUdtSql(intARRCnt - 1) &= "SHO_ADD_DT = '" & Now & "'"
                tmpShoUdtSql(intARRCnt - 1) &= ",SHO_DEL_F = 0"

                tmpShoUdtSql(intARRCnt - 1) &= " WHERE SHO_SYA_CD = '10000' AND SHO_TRI_CD = '" & UsyaCode & "' AND SHO_JAN_CD = '" & Trim(shoArray(0)) & "'"

                '
                'whereコピー
                '
                tmpwhere(intARRCnt - 1) = "WHERE SHO_SYA_CD = '10000' AND SHO_TRI_CD = '" & UsyaCode & "' AND SHO_JAN_CD = '" & Trim(shoArray(0)) & "'"

                '
                '商品コード重複チェック
                '
                For l = 0 To WhereShoCd.Length - 1
                    If WhereShoCd(l) = Trim(shoArray(0)) Then
                        MsgBox("入力ファイルに不備があります。" & vbCrLf & intARRCnt & " 行目のデータの商品コードが" & (l + 1) & "行目と重複しています" & vbCrLf & "処理を中止します", MsgBoxStyle.Exclamation, Me.Text)
                        ErrFlg = True
                        Exit Do
                    End If
                Next

                ' The code is recorded only after the duplicate check, so later rows are compared
                ' against it.
                WhereShoCd(intARRCnt - 1) = Trim(shoArray(0))
                tmpStr = ""
            End If

        Loop Until Trim(shoData) = Nothing

        '分岐前処理
        '次ラインの空行チェックに備えるため宣言なし
        sr.Close()
        sr = Nothing

        ' Nothing has been written yet when an error was found, so returning here needs no
        ' rollback.
        If ErrFlg = True Then
            Return False
        Else
            ' This stays True until the successful commit at the end; the early returns below
            ' leave it set.
            MyDBCtl.blnErrMsgMode = True
            '
            '処理分岐
            '
            If rdoDeleIn.Checked = True Then
                '会社にすでにリプレース後存在しているか確認
                '存在する場合警告ダイアログ表示
                '削除命令発行
                selSQL = " SELECT COUNT(*) AS CNT FROM ITMSHO WHERE SHO_SYA_CD ='10000' AND SHO_TRI_CD ='" & UsyaCode & "' "
                ' In delete mode the user is asked to confirm only when the partner already has
                ' rows. Declining returns before any transaction begins.
                With MyDBCtl
                    .OpenReader(.p_oleRdr, selSQL)
                    If .p_oleRdr.Read Then
                        If (.GetInt(.p_oleRdr, "CNT") > 0) Then
                            If (MsgBox("既に商品マスタに登録があります。すべて削除してから登録を行いますが、よろしいですか？", MsgBoxStyle.YesNo, Me.Text) = vbNo) Then
                                .p_oleRdr.Close()
                                Return False
                            End If
                        End If
                    End If
                    .p_oleRdr.Close()
                End With
                MyDBCtl.BeginTrans()

                ' The delete runs after BeginTrans, so the rollback on a failed insert covers it
                ' along with the inserts.
                selSQL = " DELETE FROM ITMSHO WHERE SHO_SYA_CD ='10000' AND SHO_TRI_CD ='" & UsyaCode & "' "
                MyDBCtl.Execute(selSQL)

                '会社にデータ登録
                Wsql = " INSERT INTO ITMSHO (SHO_SYA_CD,SHO_TRI_CD,SHO_SHO_CD,SHO_HSH_CD,SHO_JAN_CD,SHO_FIL_CHR1,"
                ' SHO_SHO_CD and SHO_HSH_CD are filled with a single space, and the product code
                ' from the file goes into SHO_JAN_CD.
                Wsql &= "SHO_SHO_NM,SHO_SHO_KKK,SHO_IRISU,SHO_GEN_TAN,SHO_BAI_TAN,SHO_ADD_DT,SHO_DEL_F) VALUES ("

                '数を加算
                For l = 0 To tmpArray.Length - 1
                    If (Trim(tmpArray(l)) <> String.Empty) Then
                        moveflg = True
                        'SQL発行
                        Wsqlu = Wsql & "'10000','" & UsyaCode & "',' ',' ',"
                        Wsqlu &= tmpArray(l)
                        Wsqlu &= "now(),0 ) "
                        ' Any nonzero result from Execute counts as a failure: the loop stops, and
                        ' the rollback below undoes every statement in the transaction.
                        If MyDBCtl.Execute(Wsqlu) <> 0 Then
                            ErrFlg = True
                            MsgBox("商品マスタ登録に失敗しました", MsgBoxStyle.Exclamation, Me.Text)
                            Exit For
                        End If
                    End If
                Next

            ElseIf rdoUpdate.Checked = True Then
                '更新
                MyDBCtl.BeginTrans()

                Wsql = " INSERT INTO ITMSHO (SHO_SYA_CD,SHO_TRI_CD,SHO_SHO_CD,SHO_HSH_CD,SHO_JAN_CD,SHO_FIL_CHR1,"
                Wsql &= "SHO_SHO_NM,SHO_SHO_KKK,SHO_IRISU,SHO_GEN_TAN,SHO_BAI_TAN,SHO_ADD_DT,SHO_DEL_F) VALUES ("
                For l = 0 To tmpArray.Length - 1
                    If (Trim(tmpArray(l)) <> String.Empty) Then
                        moveflg = True
                        'インサート前に登録数確認
                        selSQL = "SELECT COUNT(*) AS WCNT FROM ITMSHO " & tmpwhere(l)
                        ' In update mode each row first counts the existing rows with the same
                        ' company, partner and product code. A count of zero means insert;
                        ' anything else updates every matching row.
                        With MyDBCtl
                            .OpenReader(.p_oleRdr, selSQL)
                            If .p_oleRdr.Read Then
                                s = MyDBCtl.GetString(.p_oleRdr, "WCNT")
                            End If
                            .p_oleRdr.Close()
                        End With

                        If CDbl(s) = 0 Then
                            'インサート
                            Wsqlu = Wsql & "'10000','" & UsyaCode & "',' ',' ',"
                            Wsqlu &= tmpArray(l)
                            Wsqlu &= "now(),0 ) "

                            If MyDBCtl.Execute(Wsqlu) <> 0 Then
                                ErrFlg = True
                                MsgBox("商品マスタ登録に失敗しました", MsgBoxStyle.Exclamation, Me.Text)
                                Exit For
                            End If

                        Else
                            'アップデート
                            Wsqlu = "UPDATE ITMSHO SET " & tmpShoUdtSql(l)
                            If MyDBCtl.Execute(Wsqlu) <> 0 Then
                                ErrFlg = True
                                MsgBox("商品マスタ登録に失敗しました", MsgBoxStyle.Exclamation, Me.Text)
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If

            ' Any failed statement in either mode ends here, discarding the whole transaction, so
            ' the table never holds part of a file.
            If (ErrFlg = True) Then
                MyDBCtl.RollbackTrans()
                Return False
            End If

            ' moveflg is set only inside the two mode branches. It stays False both when every row
            ' was skipped and when neither radio button is checked. In the second case no
            ' transaction was begun, which is why the rollback is limited to the two modes.
            If moveflg = False Then
                '登録対象が全て空だった場合もコミットする必要がないのでエラー表示
                MsgBox("商品マスタ登録に失敗しました" & vbCrLf & vbCrLf & "登録または更新対象のレコードが存在しませんでした" & vbCrLf & "入力ファイルを見直してください", MsgBoxStyle.Exclamation, Me.Text)
                If rdoDeleIn.Checked = True Or rdoUpdate.Checked = True Then
                    MyDBCtl.RollbackTrans()
                End If
                Return False
            End If
        End If

        ' Reached only with ErrFlg False and moveflg True, meaning one mode ran and all its
        ' statements returned zero.
        MyDBCtl.CommitTrans()
        MyDBCtl.blnErrMsgMode = False
        Return True

    End Function
End Class
