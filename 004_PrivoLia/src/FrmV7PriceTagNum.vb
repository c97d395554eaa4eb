''' <summary>
''' Screen for editing two repeat counts, for barcode information and for print information, kept in
''' a user settings XML file through clsOutputXml. OnLoad creates any missing user file by copying
''' the default file, loads the file that intForm selects and shows both counts in the text boxes.
''' Button1 checks the input, asks for confirmation, writes the counts and their loop rows, saves,
''' and then opens a follow-on mapping dialog. The cancel toolbar button and F9 put the text boxes
''' back to the values held in outXml, and the closing hook logs the end of the screen.
''' </summary>
Public Class FrmV7PriceTagNum
    Inherits System.Windows.Forms.Form

    '店舗の情報
    Private info As IT2ShareInfo.clsShareInfo

    '画面制御クラス
    Private scr As GarleDex.clsScreenCtl

    ''' <summary>
    ''' Names the screen-definition XML, read as DISPLAY_ID + ".xml" from the chain XML folder.
    ''' </summary>
    Private Const DISPLAY_ID As String = "DISP_FrmV7PriceTagNum"
    ''' <summary>
    ''' Used as the message-box caption; OnLoad replaces it with the title read from the screen
    ''' definition.
    ''' </summary>
    Private DISPLAY_NAME As String = "PriceTagNum"

    '入出力設定ファイルパス
    Private Const c_OUTPUT_DEF_FILE As String = "OUT_PTB_DEF"      'デフォルト設定選択ファイル
    ''' <summary>
    ''' Base names only; OnLoad appends ".xml" and joins them with the chain XML folder.
    ''' </summary>
    Private Const c_OUTPUT_USR_FILE As String = "OUT_PTB_USR"      'ユーザー設定ファイル(日用)
    Private Const c_OUTPUT_USR_FIX_FILE As String = "OUT_PTB_USR_FIX" 'ユーザー設定ファイル(固定)

    ''' <summary>
    ''' Holds the file chosen by intForm; when intForm is 1, Button1 reloads it from the fixed file
    ''' after the follow-on dialog.
    ''' </summary>
    Private outXml As clsOutputXml
    Private form As frmMapSetStart
    'ファイルパス格納
    Private InputUserFile As String
    Private InputUserFixFile As String
    Private InputDefFile As String

    ''' <summary>
    ''' A value of 1 selects the fixed user file at load and the fixed save path; a value of 0
    ''' selects the daily file and the CSV output dialog.
    ''' </summary>
    Private intForm As Integer

    '変更前の情報
    Private tmpBarLoopNum As Integer
    Private tmpPriLoopNum As Integer

    ''' <summary>
    ''' Start and end values passed to getLoopCsvNo for the barcode range and the print range.
    ''' </summary>
    Const BarLoopHead As Integer = 43
    Const BarLoopEnd As Integer = 237
    Const PriLoopHead As Integer = 301
    Const PriLoopEnd As Integer = 496

    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraForm As Integer)
        MyBase.New()

        InitializeComponent()

        '店舗情報を受け取る
        info = paraInfo
        intForm = paraForm
    End Sub

    '画面が起動された時の処理
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Any failure here is reported, logged with code 9, and the form is disposed.
        Try
            '画面制御クラス作成
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            '帳票画面XMLより帳票設定値の読込
            scr.initScreen(IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID + ".xml"))

            ' A flag value of 1 swaps in the OEM icon, background image and toolbar image list.
            If info.SYSTEM_OEM_FLG = 1 Then
                'OEM元の場合、設定
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                ToolBar3.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            'タイトル
            Me.Text = scr.getMyTitle
            DISPLAY_NAME = Me.Text

            scr.setSimpleObjectProperty(Me.GroupBox1)
            scr.setSimpleObjectProperty(Me.Label3)
            scr.setSimpleObjectProperty(Me.Label4)
            scr.setSimpleObjectProperty(Me.TextBox1)
            scr.setSimpleObjectProperty(Me.TextBox2)
            scr.setSimpleObjectProperty(Me.Label1)
            scr.setSimpleObjectProperty(Me.Label2)

            scr.setSimpleObjectProperty(Me.Button1)

            InputUserFile = IO.Path.Combine(info.DIR_CHAIN_XML, c_OUTPUT_USR_FILE & ".xml")
            InputDefFile = IO.Path.Combine(info.DIR_CHAIN_XML, c_OUTPUT_DEF_FILE & ".xml")
            InputUserFixFile = IO.Path.Combine(info.DIR_CHAIN_XML, c_OUTPUT_USR_FIX_FILE & ".xml")

            ' File.Copy throws if the default file is absent; the Catch then reports it and
            ' disposes the form.
            If Not System.IO.File.Exists(InputUserFile) Then
                '設定ファイルがない場合デフォルトをコピー
                System.IO.File.Copy(InputDefFile, InputUserFile)
            End If

            If Not System.IO.File.Exists(InputUserFixFile) Then
                '設定ファイルがない場合デフォルトをコピー
                System.IO.File.Copy(InputDefFile, InputUserFixFile)
            End If

            If intForm = 1 Then
                'フォーム1の場合
                outXml = New clsOutputXml(InputUserFixFile)
            Else
                'それ以外はユーザー設定(日用)ファイルをセット
                outXml = New clsOutputXml(InputUserFile)
            End If

            ' initOutputXml returning False closes the form before the text boxes are filled.
            If Not (outXml.initOutputXml()) Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "ユーザ定義ファイルが存在しませんでした" & InputUserFile, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If

            TextBox1.Text = CStr(outXml.getBarcodeLoopNum)
            TextBox2.Text = CStr(outXml.getPrintLoopNum)

            ' Logs the start entry with code 0; OnClosing writes the matching end entry.
            info.setProcHistory("値札レイアウト設定情報画面", "画面開始", 0)

        Catch ex As Exception
            '初期化処理に失敗した通知
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            info.setProcHistory("値札レイアウト設定情報画面", "画面作成エラー", 9)
            Me.Dispose()
        End Try
    End Sub

    '設定開始ボタン
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try

            'Check空白エラー
            If TextBox1.Text = "" Then
                MsgBox("バーコード情報繰返し回数が入力されていません。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            If TextBox2.Text = "" Then
                MsgBox("印字情報繰返し回数が入力されていません。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            'Check数値エラー
            If Not IsNumeric(TextBox1.Text) Then
                MsgBox("バーコード情報繰返し回数は【数値】を入力してください", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            If Not IsNumeric(TextBox2.Text) Then
                MsgBox("印字情報繰返し回数は【数値】を入力してください", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            'Checkリミット範囲
            If CInt(TextBox1.Text) < 1 Or CInt(TextBox1.Text) > 5 Then
                MsgBox("バーコード情報繰返し回数は【1～5】の範囲で入力してください。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            If CInt(TextBox2.Text) < 1 Or CInt(TextBox2.Text) > 30 Then
                MsgBox("印字情報繰返し回数は【1～30】の範囲で入力してください。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '変更前の情報を退避
            tmpBarLoopNum = outXml.getBarcodeLoopNum
            tmpPriLoopNum = outXml.getPrintLoopNum

            ' The new counts are written before the question, so the getters below return them; if
            ' the counts are unchanged, the save is skipped and the dialog opens directly.
            If outXml.getBarcodeLoopNum <> TextBox1.Text Or outXml.getPrintLoopNum <> TextBox2.Text Then
                outXml.setBarcodeLoopNum(TextBox1.Text)
                outXml.setPrintLoopNum(TextBox2.Text)

                Dim ret As MsgBoxResult = MsgBox("保存してもよろしいですか？" & vbCrLf & "指定の入出力レイアウトが初期化されます。", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text)

                If ret = MsgBoxResult.Yes Then
                    ' Each loop row pair is resized: BN and BI to the barcode count, PN and PI to
                    ' the print count.
                    outXml.setLoopChangeDataRow("BN", outXml.getBarcodeLoopNum)
                    outXml.setLoopChangeDataRow("BI", outXml.getBarcodeLoopNum)
                    outXml.setLoopChangeDataRow("PN", outXml.getPrintLoopNum)
                    outXml.setLoopChangeDataRow("PI", outXml.getPrintLoopNum)

                    If intForm = 1 Then
                        outXml.SetXmlSaveUserNoSetFix()
                    Else
                        ' The daily file is saved, the CSV items for both ranges are set with
                        ' flags 0 and 1, and the file is saved again.
                        outXml.SetXmlSaveUserNoSet()

                        '各繰返し回数に応じたCSV項目をセット
                        outXml.getLoopCsvNo(BarLoopHead, BarLoopEnd, 0)
                        outXml.getLoopCsvNo(BarLoopHead, BarLoopEnd, 1)
                        outXml.getLoopCsvNo(PriLoopHead, PriLoopEnd, 0)
                        outXml.getLoopCsvNo(PriLoopHead, PriLoopEnd, 1)

                        outXml.SetXmlSaveUserNoSet()
                    End If

                    MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
                Else
                    'はいを押さない場合は値を戻す
                    outXml.setBarcodeLoopNum(tmpBarLoopNum)
                    outXml.setPrintLoopNum(tmpPriLoopNum)
                    Exit Sub
                End If


            End If

            ' Runs after a confirmed save, or directly when the counts are unchanged.
            If intForm = 0 Then
                Dim frmOut As New FrmV7MapSetCSVOut(info, "PTB")
                frmOut.ShowDialog()
                frmOut.Dispose()
            Else
                Dim frmOut As New FrmV7MapSetOutStruct(Me.info, "PTB")
                frmOut.ShowDialog()
                frmOut.Dispose()
                ' Reloads the fixed file after the dialog closes, so later reads come from the
                ' file on disk instead of the earlier in-memory object.
                outXml = New clsOutputXml(InputUserFixFile)

                If Not (outXml.initOutputXml()) Then
                    MsgBox("画面起動に失敗しました" & vbCrLf & "ユーザ定義ファイルが存在しませんでした" & InputUserFile, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            MsgBox("値札レイアウト設定において想定外のエラーが発生しました" & vbCrLf & _
                    ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '取消
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        ' Does nothing when both boxes already match outXml; otherwise it refills them and writes
        ' the same values back.
        Try
            'テキストに代入されている値がすでに保持している値と一致していれば処理を終了する
            If TextBox1.Text = outXml.getBarcodeLoopNum And TextBox2.Text = outXml.getPrintLoopNum Then
                Exit Sub
            Else
                TextBox1.Text = CStr(outXml.getBarcodeLoopNum)
                TextBox2.Text = CStr(outXml.getPrintLoopNum)
                outXml.setBarcodeLoopNum(TextBox1.Text)
                outXml.setPrintLoopNum(TextBox2.Text)

            End If
        Catch ex As Exception
            MsgBox("画面表示に想定外のエラーが発生しました" & vbCrLf & _
            ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    '終了
    Private Sub ToolBar3_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Logs the end entry with code 0.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        info.setProcHistory("値札レイアウト設定情報画面", "画面終了", 0)
    End Sub

    'ファンクションキーの操作
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview stays off while a key is handled; Finally turns it back on on every path.
            Me.KeyPreview = False

            Select Case keyData
                ' Returning True marks F4 and F10 as handled, so they have no effect.
                Case Keys.F4
                    Return True     ' F4 key: キーを殺す
                Case Keys.F9
                    Try
                        'テキストに代入されている値がすでに保持している値と一致していれば処理を終了する
                        If TextBox1.Text = outXml.getBarcodeLoopNum And TextBox2.Text = outXml.getPrintLoopNum Then
                            ' Exit Function returns the default False here, so an F9 with
                            ' unchanged values is not marked handled.
                            Exit Function
                        Else
                            TextBox1.Text = CStr(outXml.getBarcodeLoopNum)
                            TextBox2.Text = CStr(outXml.getPrintLoopNum)
                            outXml.setBarcodeLoopNum(TextBox1.Text)
                            outXml.setPrintLoopNum(TextBox2.Text)

                        End If
                    Catch ex As Exception
                        MsgBox("画面表示に想定外のエラーが発生しました" & vbCrLf & _
                        ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
                    End Try
                    Return True     ' F9 key: 取消
                Case Keys.F10
                    Return True     ' F10 key: キーを殺す
                ' F12 closes the form, the same as the exit toolbar button.
                Case Keys.F12 ' Close(F12)キー
                    Me.Close()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function
End Class
