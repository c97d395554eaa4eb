Imports System.IO
Imports GarleDex
Imports Xunit

Public Class GarleDexTests

    ' 画面定義XML（テスト用に作る）
    Private Shared Function WriteScreenXml(ByVal body As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "garledex_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim p As String = Path.Combine(dir, "DISP_TEST.xml")
        File.WriteAllText(p, "<?xml version=""1.0"" encoding=""utf-8""?><DISP><TITLE><TITLE_NAME>テスト画面</TITLE_NAME></TITLE>" & body & "</DISP>")
        Return p
    End Function

    Private Shared Function GridCol(ByVal colNo As String, ByVal title As String, ByVal props As String) As String
        Return "<GRID_DATA_BIND><GRID_NAME>MrTmpl_List1</GRID_NAME><COL_NO>" & colNo & "</COL_NO><COL_TYPE>0</COL_TYPE><CELL_TITLE>" & title & "</CELL_TITLE><DB_COLUMN_TYPE>0</DB_COLUMN_TYPE>" & props & "</GRID_DATA_BIND>"
    End Function

    Private Shared Function Prop(ByVal name As String, ByVal value As String) As String
        Return "<COL_PROPERTY><COL_PROPERTY_NAME>" & name & "</COL_PROPERTY_NAME><COL_PROPERTY_VALUE>" & value & "</COL_PROPERTY_VALUE></COL_PROPERTY>"
    End Function

    ' 一覧テンプレートを画面定義どおりに組んだ MultiRow グリッド（フォーム上に表示）
    Private Shared Function MakeGrid(ByVal frm As Form, ByVal tbl As DataTable) As IT2EXECMultiRow.GcMultiRow
        Dim xml As String = WriteScreenXml( _
            GridCol("02", "コード", Prop("MUSTBE", "TRUE") & Prop("MAX_LENGTH", "3")) & _
            GridCol("03", "数量", Prop("MAX_VALUE", "100") & Prop("MIN_VALUE", "1")) & _
            GridCol("04", "日付", Prop("DATE", "TRUE")))
        Dim scr As New clsScreenCtl()
        scr.initScreen(xml)
        Dim grid As New IT2EXECMultiRow.GcMultiRow
        grid.Dock = DockStyle.Fill
        frm.Controls.Add(grid)
        scr.setMultiRow(grid, New mrTmpl_List, tbl, "MrTmpl_List1", "")
        grid.DataSource = tbl
        frm.Show()
        Application.DoEvents()
        Return grid
    End Function

    ' 利用者の入力と同じ道：セルを選び、編集して確定する
    Private Shared Sub TypeInto(ByVal grid As IT2EXECMultiRow.GcMultiRow, ByVal row As Integer, ByVal cellName As String, ByVal text As String)
        Dim dgv As DataGridView = CType(grid.Controls(0), DataGridView)
        dgv.CurrentCell = dgv(grid.Rows(row).Cells(cellName).CellIndex, row)
        dgv.BeginEdit(True)
        dgv.EditingControl.Text = text
        dgv.EndEdit()
        Application.DoEvents()
    End Sub

    Private Shared Function ListTable() As DataTable
        Dim tbl As New DataTable("Table1")
        For i As Integer = 1 To 11
            tbl.Columns.Add("Column" & i)
        Next
        tbl.Rows.Add(New Object() {"", "A01", "5", "20240101"})
        tbl.Rows.Add(New Object() {"", "B02", "7", "20240202"})
        Return tbl
    End Function

    <Fact>
    Public Sub ScreenControllerBuildsMultiRowGridFromScreenXml()
        Using frm As New Form
            Dim tbl As DataTable = ListTable()
            Dim grid As IT2EXECMultiRow.GcMultiRow = MakeGrid(frm, tbl)
            Assert.Equal(2, grid.Rows.Count)
            Assert.Equal("B02", grid.Rows(1).Cells("Txt_Cell2").Value)
            Assert.Equal("コード", grid.Template.ColumnHeaders(0).Cells("HeaderCell2").Value)
            Assert.Equal("Column3", grid.Template.Row.Cells("Txt_Cell3").DataField)
            Assert.Equal(Color.Pink, grid.Template.Row.Cells("Txt_Cell2").Style.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub MultiRowValidatorsFlagBadCellsAndClearWhenMended()
        Using frm As New Form
            Dim tbl As DataTable = ListTable()
            Dim grid As IT2EXECMultiRow.GcMultiRow = MakeGrid(frm, tbl)
            TypeInto(grid, 0, "Txt_Cell2", "ABCD")      '最大文字数超過
            Assert.Equal(1, grid.ValidateErrorCount)
            TypeInto(grid, 0, "Txt_Cell2", "")          '必須未入力
            Assert.Equal(1, grid.ValidateErrorCount)
            TypeInto(grid, 0, "Txt_Cell2", "A1")
            Assert.False(grid.ValidateError)
            TypeInto(grid, 1, "Txt_Cell3", "500")       '範囲外
            Assert.True(grid.ValidateError)
            TypeInto(grid, 1, "Txt_Cell3", "100")
            Assert.Equal(0, grid.ValidateErrorCount)
            TypeInto(grid, 1, "Txt_Cell4", "20050231")  '存在しない日付
            Assert.Equal(1, grid.ValidateErrorCount)
            TypeInto(grid, 1, "Txt_Cell4", "051002")    '6桁は8桁に直して書き戻す
            Assert.Equal(0, grid.ValidateErrorCount)
            Assert.Equal("20051002", tbl.Rows(1)("Column4"))
            Assert.Equal("A1", tbl.Rows(0)("Column2"))
        End Using
    End Sub

    <Fact>
    Public Sub ScreenControllerSetsGroupControlsFromScreenXml()
        Dim xml As String = WriteScreenXml( _
            "<OBJ_PROPERTY><OBJ_NAME>txtCode</OBJ_NAME><PROPERTY_NAME>MAXLENGTH</PROPERTY_NAME><PROPERTY_VALUE>5</PROPERTY_VALUE></OBJ_PROPERTY>" & _
            "<OBJ_PROPERTY><OBJ_NAME>txtCode</OBJ_NAME><PROPERTY_NAME>MUSTBE</PROPERTY_NAME><PROPERTY_VALUE>True</PROPERTY_VALUE></OBJ_PROPERTY>" & _
            "<OBJ_PROPERTY><OBJ_NAME>txtQty</OBJ_NAME><PROPERTY_NAME>TEXTMODE</PROPERTY_NAME><PROPERTY_VALUE>1</PROPERTY_VALUE></OBJ_PROPERTY>")
        Dim scr As New clsScreenCtl()
        scr.initScreen(xml)
        Assert.Equal("テスト画面", scr.getMyTitle)
        Using grp As New GroupBox
            grp.Name = "grpHead"
            Dim txtCode As New WeldeVio.IT2EXCtextBox
            txtCode.Name = "txtCode"
            Dim txtQty As New WeldeVio.IT2EXCtextBox
            txtQty.Name = "txtQty"
            grp.Controls.Add(txtCode)
            grp.Controls.Add(txtQty)
            scr.setGroupBoxAllObjectProperty(grp, False)
            Assert.Equal(5, txtCode.MaxLength)
            Assert.True(txtCode.MustBe)
            Assert.Equal(1, txtQty.TextMode)
            Assert.False(txtQty.MustBe)
        End Using
    End Sub

End Class
