' A Windows form that edits two repeat counts, one for barcode information (1 to 5) and one for
' print information (1 to 30), held in a price-tag layout XML file through clsOutputXml. OnLoad
' makes sure the user layout files exist by copying the default file, opens either the fix file or
' the user file depending on intForm, and shows the stored counts. The set button validates the
' input, and on a confirmed change rewrites the loop rows and saves. It then opens a follow-up
' layout dialog. The cancel toolbar puts the stored counts back in the boxes, and closing writes a
' history entry.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports IT2ShareInfo
Imports GarleDex
Imports System.IO

Partial Public Class frmPriceTagNum
    Inherits System.Windows.Forms.Form

#Region "変数定義"
    ''' <summary>
    ''' Shared context supplying the database control, chain and user codes, the chain XML
    ''' directory, the OEM flag and process-history logging.
    ''' </summary>
    Dim info As clsShareInfo
    ''' <summary>
    ''' A value of 1 selects the fix file and the structure dialog. Any other value loads the user
    ''' file. Only 0 opens the CSV output dialog.
    ''' </summary>
    Dim intForm As Integer
    Dim scr As clsScreenCtl

    Const DISPLAY_ID As String = "DISP_FrmPriceTagNum"            '画面ID
    Dim DISPLAY_NAME As String = "PriceTagNum"           '画面名称
    Const c_OUTPUT_DEF_FILE As String = "OUT_PTB_DEF"
    Const c_OUTPUT_USR_FILE As String = "OUT_PTB_USR"
    Const c_OUTPUT_USR_FIX_FILE As String = "OUT_PTB_USR_FIX"

    ''' <summary>
    ''' Loaded in OnLoad; every handler reads and writes counts through it, and it is rebuilt after
    ''' the structure dialog closes.
    ''' </summary>
    Dim outXml As clsOutputXml

    Dim form As frmMapSetStart
    Dim InputUserFile As String
    Dim InputUserFixFile As String
    Dim InputDefFile As String
    '*** 20070406 変更開始 ***
    Dim tmpBarLoopNum As Integer
    ''' <summary>
    ''' Snapshot of the stored counts taken before the setters run, so a "No" at the confirmation
    ''' can restore them.
    ''' </summary>
    Dim tmpPriLoopNum As Integer

    ''' <summary>
    ''' Bound pairs passed to getLoopCsvNo: the barcode pair and the print pair, each used with flag
    ''' 0 and flag 1.
    ''' </summary>
    Const BarLoopHead As Integer = 43
    Const BarLoopEnd As Integer = 237
    Const PriLoopHead As Integer = 301
    Const PriLoopEnd As Integer = 496
    '*** 20070406 変更終了 ***

#End Region

#Region "コンストラクタ"
    Sub New(ByVal paraInfo As clsShareInfo, ByVal paraForm As Integer)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '共有情報の格納
        info = paraInfo
        intForm = paraForm
    End Sub
#End Region

#Region "画面ロード"
    ''' <summary>
    ''' Order matters: screen control is created before any property call, and file paths are built
    ''' before outXml is opened. An exception anywhere logs error level 9 and disposes the form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            '画面制御クラスの初期化
            scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            '画面項目制御情報の読込
            scr.initScreen(info.DIR_CHAIN_XML & "\" & DISPLAY_ID & ".xml")
            'OEMモードだったらオブジェクトのプロパティを設定
            If (info.SYSTEM_OEM_FLG = 1) Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar3.ImageList = Me.oemImageList
                ToolBarButton1.ImageIndex = 0
            End If

            'コントロールのプロパティの設定
            Me.Text = scr.getMyTitle()
            DISPLAY_NAME = Me.Text
            scr.setSimpleObjectProperty(Me.GroupBox1)
            scr.setSimpleObjectProperty(Me.Label3)
            scr.setSimpleObjectProperty(Me.Label4)
            scr.setSimpleObjectProperty(Me.TextBox1)
            scr.setSimpleObjectProperty(Me.TextBox2)
            scr.setSimpleObjectProperty(Me.Label1)
            scr.setSimpleObjectProperty(Me.Label2)
            scr.setSimpleObjectProperty(Me.Button1)

            InputUserFile = info.DIR_CHAIN_XML & "\" & c_OUTPUT_USR_FILE & ".xml"
            InputDefFile = info.DIR_CHAIN_XML & "\" & c_OUTPUT_DEF_FILE & ".xml"
            InputUserFixFile = info.DIR_CHAIN_XML & "\" & c_OUTPUT_USR_FIX_FILE & ".xml"

            ' The default file is copied only when a user file is missing, so existing user edits
            ' are kept. If the default file is missing too, Copy throws and the Catch below
            ' handles it.
            If System.IO.File.Exists(InputUserFile) = False Then
                System.IO.File.Copy(InputDefFile, InputUserFile)
            End If
            If System.IO.File.Exists(InputUserFixFile) = False Then
                System.IO.File.Copy(InputDefFile, InputUserFixFile)
            End If
            'タイトルで処理分岐
            If intForm = 1 Then
                outXml = New clsOutputXml(InputUserFixFile)
            Else
                outXml = New clsOutputXml(InputUserFile)
            End If

            If outXml.initOutputXml = False Then
                MsgBox("画面起動に失敗しました" & ControlChars.CrLf & "ユーザ定義ファイルが存在しませんでした" & InputUserFile, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If
            TextBox1.Text = outXml.getBarcodeLoopNum()
            TextBox2.Text = outXml.getPrintLoopNum()

            info.setProcHistory(DISPLAY_NAME, "画面開始", 0)
        Catch ex As System.Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            info.setProcHistory(DISPLAY_NAME, "画面作成エラー", 9)
            MyBase.Dispose()
        End Try

    End Sub
#End Region

#Region "設定開始ボタンクリック"
    ''' <summary>
    ''' Checks run in a fixed order: empty, then numeric, then range. For example, "0" or "6" for
    ''' the barcode count passes the numeric check but fails the 1 to 5 range.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try

            If TextBox1.Text = "" Then
                MsgBox("バーコード情報繰返し回数が入力されていません。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            If TextBox2.Text = "" Then
                MsgBox("印字情報繰返し回数が入力されていません。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            If Not IsNumeric(TextBox1.Text) Then
                MsgBox("バーコード情報繰返し回数は【数値】を入力してください", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            If Not IsNumeric(TextBox2.Text) Then
                MsgBox("印字情報繰返し回数は【数値】を入力してください", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            If CInt(TextBox1.Text) < 1 Or 5 < CInt(TextBox1.Text) Then
                MsgBox("バーコード情報繰返し回数は【1～5】の範囲で入力してください。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            If CInt(TextBox2.Text) < 1 Or 30 < CInt(TextBox2.Text) Then
                MsgBox("印字情報繰返し回数は【1～30】の範囲で入力してください。", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '*** 20070406 変更開始 ***
            tmpBarLoopNum = outXml.getBarcodeLoopNum
            tmpPriLoopNum = outXml.getPrintLoopNum

            ' Runs only when either count differs from the stored value. If both are unchanged, no
            ' prompt or save happens and control goes straight to the dialog below.
            If outXml.getBarcodeLoopNum <> CDbl(TextBox1.Text) Or outXml.getPrintLoopNum <> CDbl(TextBox2.Text) Then
                ' The setters run before the prompt, so the getters used in setLoopChangeDataRow
                ' already return the new counts.
                outXml.setBarcodeLoopNum(TextBox1.Text)
                outXml.setPrintLoopNum(TextBox2.Text)
                ' The prompt warns that the chosen input/output layout will be reset, and the rows
                ' are rewritten only on Yes.
                If MsgBox("保存してもよろしいですか？" & vbCrLf & "指定の入出力レイアウトが初期化されます。", vbYesNo + vbQuestion, Me.Text) = vbYes Then
                    outXml.setLoopChangeDataRow("BN", outXml.getBarcodeLoopNum)
                    '***10,14変更
                    outXml.setLoopChangeDataRow("BI", outXml.getBarcodeLoopNum)
                    outXml.setLoopChangeDataRow("PN", outXml.getPrintLoopNum)
                    outXml.setLoopChangeDataRow("PI", outXml.getPrintLoopNum)

                    If intForm = 1 Then     'タイトル
                        ' Fix-file mode saves once and skips the getLoopCsvNo recalculation.
                        outXml.SetXmlSaveUserNoSetFix()
                    Else
                        ' The user file is saved, getLoopCsvNo runs over both bound pairs with
                        ' flags 0 and 1, and the file is saved again so those results are stored.
                        outXml.SetXmlSaveUserNoSet()
                        outXml.getLoopCsvNo(BarLoopHead, BarLoopEnd, 0)
                        outXml.getLoopCsvNo(BarLoopHead, BarLoopEnd, 1)
                        outXml.getLoopCsvNo(PriLoopHead, PriLoopEnd, 0)
                        outXml.getLoopCsvNo(PriLoopHead, PriLoopEnd, 1)
                        outXml.SetXmlSaveUserNoSet()
                    End If
                    MsgBox("保存が完了しました", MsgBoxStyle.Information, Me.Text)
                Else
                    ' On "No", the in-memory counts go back to the snapshot and the method exits
                    ' without opening any dialog.
                    outXml.setBarcodeLoopNum(tmpBarLoopNum)
                    outXml.setPrintLoopNum(tmpPriLoopNum)
                    Exit Sub
                End If
            End If
            '*** 20070406 変更終了 ***

            If intForm = 0 Then  '出力情報の設定
                Dim frmTmpMapSetCSVOut As New frmMapSetCSVOut(info, "PTB")
                frmTmpMapSetCSVOut.ShowDialog()
                frmTmpMapSetCSVOut.Dispose()
            Else '***タイトル出力変更時追加
                Dim frmTmpMapSetOutStruct As New frmMapSetOutStruct(info, "PTB")
                frmTmpMapSetOutStruct.ShowDialog()
                frmTmpMapSetOutStruct.Dispose()
                ' The fix file is reopened after the structure dialog, so later clicks work on the
                ' file's current contents rather than the copy loaded earlier.
                outXml = New clsOutputXml(InputUserFixFile)
                If outXml.initOutputXml = False Then
                    MsgBox("画面起動に失敗しました" & ControlChars.CrLf & "ユーザ定義ファイルが存在しませんでした" & InputUserFile, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                    Me.Close()
                End If
            End If

        Catch ex As System.Exception
            MsgBox("値札レイアウト設定において想定外のエラーが発生しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
#End Region

#Region "取消ボタンクリック"
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' Comparing text to the stored counts; if both already match, there is nothing to
            ' revert.
            If TextBox1.Text = outXml.getBarcodeLoopNum And TextBox2.Text = outXml.getPrintLoopNum Then
                Exit Sub
            End If
            TextBox1.Text = outXml.getBarcodeLoopNum
            TextBox2.Text = outXml.getPrintLoopNum
            ' Writes the stored counts back into outXml, so any value left in outXml is replaced
            ' by what the boxes now show.
            outXml.setBarcodeLoopNum(TextBox1.Text)
            outXml.setPrintLoopNum(TextBox2.Text)
        Catch ex As System.Exception
            MsgBox("画面表示に想定外のエラーが発生しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
#End Region

#Region "閉じるボタンクリック"
    Private Sub ToolBar3_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick
        Me.Close()
    End Sub
#End Region

#Region "画面が閉じられる時"
    Protected Overrides Overloads Sub OnClosing(ByVal e As CancelEventArgs)
        ' Logs closing under a fixed screen name rather than DISPLAY_NAME, so this entry does not
        ' follow the title read in OnLoad.
        info.setProcHistory("値札レイアウト設定情報画面", "画面終了", 0)
    End Sub
#End Region

End Class
