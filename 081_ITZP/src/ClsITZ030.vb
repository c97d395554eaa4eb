' A printer-selection dialog: on load it fills ComboBox1 with the installed printers and
' preselects the one named in PrintDocument1's settings, falling back to the system default. OK
' writes the chosen name back into PrintDocument1.PrinterSettings and closes with DialogResult OK,
' so the caller reads the choice from PrintDocument1 after an OK result. Cancel closes without
' touching the settings.
#Region "生成"
Imports CrystalDecisions.CrystalReports.Engine                                  ''↓2006/01/16
Imports CrystalDecisions.Shared
#End Region

Public Class ClsITZ030

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加してください。

    End Sub

    Private Sub ClsITZ030_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'プリンタ選択コンボボックス生成
        If Not makeCmbBox() Then
            ' makeCmbBox has already shown the exception text by this point, so this second, fixed
            ' message follows it, and the form stays open either way.
            MsgBox("コンボボックス作成失敗", MsgBoxStyle.Critical, "ClsITZ030")
        Else
        End If

    End Sub

    '============================================================================*
    '*  機能   ： 使用可能なプリンタの一覧をコンボボックスへ設定
    '============================================================================*
    Private Function makeCmbBox() As Boolean
        Dim iRow As Integer
        Dim iDefaultPrinter As Integer = 0  'デフォルトプリンタのインデックス
        Try
            ComboBox1.Text = String.Empty
            ComboBox1.Items.Clear()

            '初期設定のプリンタ名称
            Dim prnDt As System.Drawing.Printing.PrinterSettings = Me.PrintDocument1.PrinterSettings
            ' A new PageSettings carries the system default printer, which is the fallback to
            ' preselect when PrintDocument1 names no printer.
            Dim pgstg As New System.Drawing.Printing.PageSettings

            ' With no printers installed, the list stays empty and nothing is selected, yet the
            ' function still reports success.
            If Printing.PrinterSettings.InstalledPrinters.Count <> 0 Then           'インストールされているデバイスがあるか？
                For iRow = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
                    ComboBox1.Items.Add(Printing.PrinterSettings.InstalledPrinters.Item(iRow))
                    If prnDt.PrinterName = String.Empty Then                        'デフォルトプリンタの設定が無い場合
                        'デフォルトプリンタのインデックスを判別
                        If Printing.PrinterSettings.InstalledPrinters.Item(iRow) = pgstg.PrinterSettings.PrinterName Then
                            iDefaultPrinter = iRow
                        End If
                    Else
                        If Printing.PrinterSettings.InstalledPrinters.Item(iRow) = prnDt.PrinterName Then
                            iDefaultPrinter = iRow
                        End If
                    End If
                Next
                ' If no installed name matches, iDefaultPrinter keeps its initial 0, so the first
                ' printer in the list is shown.
                ComboBox1.SelectedIndex = iDefaultPrinter
            End If
            prnDt = Nothing
            makeCmbBox = True

        Catch ex As Exception
            MsgBox(ex.Message.ToString & ex.StackTrace.ToString)
            makeCmbBox = False
        End Try
    End Function

    '==============================================================================
    '  機能: OKボタンが押された時の処理
    '==============================================================================
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' FindStringExact ignores case, so a typed name that differs from an installed printer
        ' only in case still matches, and the name stored is the one from the list item.
        Dim iIndex As Integer = ComboBox1.FindStringExact(ComboBox1.Text)
        If iIndex < 0 Then
            MsgBox("インストールされていないプリンタです", MsgBoxStyle.Exclamation, "プリンタ選択")
            Exit Sub
        End If

        If System.Windows.Forms.MessageBox.Show("設定を保存しますか？", "プリンタ選択", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = DialogResult.Yes Then
            ' DialogResult is set before Close so the modal caller sees OK; answering No leaves
            ' the dialog open with nothing changed.
            DialogResult = Windows.Forms.DialogResult.OK                                                                '設定変更の確認
            ' Only a name that matches an installed printer in the list, typed or picked,
            ' becomes the printer name.
            Me.PrintDocument1.PrinterSettings.PrinterName = ComboBox1.Items(iIndex).ToString
            Me.Close()
        End If

    End Sub

    '==============================================================================
    '  機能: キャンセルボタンが押された時の処理
    '==============================================================================
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

End Class
