Option Strict Off
Option Explicit On

''' <summary>
''' 仕入計上明細画面の配置。Designer にはコントロールの宣言だけで InitializeComponent が無いので、
''' 宣言されたコントロールを作って並べる: 名前の末尾が数字のもの(明細行 1-9)と、その列見出し(同じ名前で数字なし)は
''' grpDetail の行と列に(OnLoad が grpDetail のコントロールを clcDetail に名前で登録する)、ほかは grpHeader に順に。
''' </summary>
Partial Public Class ClsITI022

    Private Sub InitializeComponent()
        Const c_intRowH As Integer = 22
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or _
                                              Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly
        Dim lstHeader As New List(Of Control)
        Dim lstDetail As New List(Of Control)
        Dim lstStem As New List(Of String)

        Me.components = New System.ComponentModel.Container
        Me.SuspendLayout()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.tbbExit = New System.Windows.Forms.ToolBarButton With {.Text = "終了"}
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar With {.Name = "ctlToolBar_Exit", .ImageList = Me.ctlImageList}
        Me.ctlToolBar_Exit.Buttons.Add(Me.tbbExit)
        Me.ctlPanel = New System.Windows.Forms.Panel With {.Name = "ctlPanel", .Dock = DockStyle.Fill}
        Me.grpHeader = New System.Windows.Forms.GroupBox With {.Name = "grpHeader", .Location = New Point(4, 4), .Size = New Size(980, 150)}
        Me.grpDetail = New System.Windows.Forms.GroupBox With {.Name = "grpDetail", .Location = New Point(4, 160), .Size = New Size(980, 10 * c_intRowH + 40)}
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Name = "ctlVScrollBar", .Location = New Point(988, 160), .Size = New Size(17, 10 * c_intRowH + 40)}

        '宣言されたほかのコントロール(WithEvents のプロパティ)を作る
        For Each prop As Reflection.PropertyInfo In GetType(ClsITI022).GetProperties(flags)
            If Not GetType(Control).IsAssignableFrom(prop.PropertyType) OrElse prop.GetIndexParameters.Length > 0 Then Continue For
            If prop.GetValue(Me, Nothing) IsNot Nothing Then Continue For
            Dim ctl As Control = CType(Activator.CreateInstance(prop.PropertyType), Control)
            ctl.Name = prop.Name
            prop.SetValue(Me, ctl, Nothing)
            Dim strStem As String = prop.Name.TrimEnd("0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c)
            If strStem <> prop.Name And Not strStem.StartsWith("Label") Then
                If Not lstStem.Contains(strStem) Then lstStem.Add(strStem)
                lstDetail.Add(ctl)
            Else
                lstHeader.Add(ctl)
            End If
        Next

        '明細: 列は名前(数字を除く)ごと、行は末尾の番号
        Dim intColW As Integer = Math.Max(40, 960 \ Math.Max(1, lstStem.Count))
        For Each ctl As Control In lstDetail
            Dim strStem As String = ctl.Name.TrimEnd("0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c)
            ctl.Location = New Point(8 + lstStem.IndexOf(strStem) * intColW, 16 + CInt(Val(ctl.Name.Substring(strStem.Length))) * c_intRowH)
            ctl.Size = New Size(intColW - 2, c_intRowH - 2)
            Me.grpDetail.Controls.Add(ctl)
        Next
        For Each ctl As Control In lstHeader.ToArray
            If lstStem.Contains(ctl.Name) Then
                ctl.Location = New Point(8 + lstStem.IndexOf(ctl.Name) * intColW, 16)
                ctl.Size = New Size(intColW - 2, c_intRowH - 2)
                Me.grpDetail.Controls.Add(ctl)
                lstHeader.Remove(ctl)
            End If
        Next
        '見出し: 8 列で順に
        For i As Integer = 0 To lstHeader.Count - 1
            lstHeader(i).Location = New Point(8 + (i Mod 8) * 120, 16 + (i \ 8) * c_intRowH)
            lstHeader(i).Size = New Size(118, c_intRowH - 2)
            Me.grpHeader.Controls.Add(lstHeader(i))
        Next
        Me.grpHeader.Height = 24 + ((lstHeader.Count + 7) \ 8) * c_intRowH
        Me.grpDetail.Top = Me.grpHeader.Bottom + 6
        Me.ctlVScrollBar.Top = Me.grpDetail.Top

        Me.ctlPanel.Controls.Add(Me.grpHeader)
        Me.ctlPanel.Controls.Add(Me.grpDetail)
        Me.ctlPanel.Controls.Add(Me.ctlVScrollBar)
        Me.Controls.Add(Me.ctlPanel)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.ClientSize = New Size(1010, Me.grpHeader.Height + Me.grpDetail.Height + 60)
        Me.Name = "ClsITI022"
        Me.Text = "仕入計上明細"
        Me.ResumeLayout(False)
    End Sub
End Class
