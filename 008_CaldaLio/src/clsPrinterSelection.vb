''' <summary>
''' Shows a printer-selection dialog. On load it may swap the window icon, then fills ComboBox1 with
''' the installed printers and preselects the one named in PrintDocument1's settings, or the system
''' default when that name is empty. OK writes the chosen name back into
''' PrintDocument1.PrinterSettings after a Yes/No confirmation. SystemOemFlg must be set before the
''' form loads.
''' </summary>
Public Class clsPrinterSelection
    ''' <summary>
    ''' Read only during Load. It is compared with the number 1, so a value of "1" switches the
    ''' icon.
    ''' </summary>
    Public SystemOemFlg As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' フォームロード処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub clsPrinterSelection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' OEMのアイコン表示
        setOEMDisp()

        ' プリンターコンボボックス作成
        If makeCmbBox() = False Then
            'ただし、ここの経路を通ることはまれ
            MsgBox("コンボボックス作成失敗", MsgBoxStyle.Critical, "clsPrinterSelection")
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>プリンタセレクトコンボボックスVの文字列初期化
    ''' </summary>
    ''' <remarks>コンボボックス(ComboBox1)にOSに登録されているプリンタ名を入れます。
    ''' <para>例外エラー：なし(プリンタが選択されてない状態の場合、無事にmakeCmbBox=Trueがリターンされます)</para>
    ''' </remarks>
    Private Function makeCmbBox() As Boolean
        Dim n As Integer
        Dim ps As System.Drawing.Printing.PrinterSettings
        ' Starts at 0, so the first printer is selected when no name matches.
        Dim default_prt As Integer = 0
        Try
            'コンボボックスの初期化
            ComboBox1.Text = String.Empty
            ComboBox1.Items.Clear()

            ps = PrintDocument1.PrinterSettings
            ' A new PageSettings carries the system default printer, which is used when
            ' PrintDocument1 names none.
            Dim Pa As New Printing.PageSettings

            ' With no printers the list stays empty, no index is set, and the function still
            ' returns True.
            If Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
            Else
                'プリンタ名をコンボボックスに表示する。
                For n = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
                    ComboBox1.Items.Add(Printing.PrinterSettings.InstalledPrinters(n))
                    If ps.PrinterName = String.Empty Then
                        If Printing.PrinterSettings.InstalledPrinters(n) = Pa.PrinterSettings.PrinterName Then
                            default_prt = n
                        End If
                    Else
                        ' For example, with printers A, B, C and ps naming B, default_prt becomes
                        ' 1.
                        If Printing.PrinterSettings.InstalledPrinters(n) = ps.PrinterName Then
                            default_prt = n
                        End If
                    End If
                Next n
                'コンボボックスのカーソルをセットする。
                ComboBox1.SelectedIndex = default_prt
            End If
            ps = Nothing
            Return True
        Catch ex As Exception
            ' After this message, Load shows its own failure box as well.
            MsgBox(ex.Message.ToString + ex.StackTrace.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' "OK"クリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only on Yes is the result set to OK and the name copied. On No the dialog stays open.
        If MsgBox("選択されたプリンタ情報で初期化を行います。" & vbCrLf & "設定内容を保存しますか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "プリンタ選択") = vbYes Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            PrintDocument1.PrinterSettings.PrinterName = ComboBox1.Text
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' "キャンセル"クリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Leaves PrintDocument1's printer unchanged.
        Me.Close()
    End Sub

    ''' <summary>
    ''' OEMのアイコン表示を変更する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setOEMDisp()
        Try
            If SystemOemFlg = 1 Then
                ' The icon is loaded from a wk folder beside the assembly's parent folder. Any
                ' failure is ignored and the current icon is kept.
                Dim path As String = System.Reflection.Assembly.GetCallingAssembly.Location
                path = System.IO.Directory.GetParent(path).FullName
                Icon = New System.Drawing.Icon(System.IO.Path.Combine(path, "..\wk\ico2_garnemex.ico"))
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
