' Paints a DataGrid text column with per-value foreground and background colors. setvalue appends
' a value and its two colors to three parallel ArrayLists, changeValue updates the colors of an
' existing value, and Paint looks up each cell's value and swaps in SolidBrushes built from the
' matching colors.
Imports System.Drawing
Imports System.Windows.Forms

Public Class ExDataGridColorTextColumn
    Inherits DataGridTextBoxColumn

    ''' <summary>
    ''' The three lists share an index: entry i of each color list belongs to entry i of _valueAry.
    ''' Duplicate values can be added, but IndexOf lookups only ever reach the first one.
    ''' </summary>
    Dim _valueAry As New ArrayList
    Dim _colorForeAry As New ArrayList
    Dim _colorBackAry As New ArrayList

    '設定新欄位值與對應顏色
    Public Sub setvalue(ByVal obj As Object, ByVal fcolor As Color, ByVal bcolor As Color)
        _valueAry.Add(obj)
        _colorForeAry.Add(fcolor)
        _colorBackAry.Add(bcolor)
    End Sub
    '更改欄位值與對應顏色
    Public Sub changeValue(ByVal obj As Object, ByVal fcolor As Color, ByVal bcolor As Color)
        Try
            ' A value not already registered is ignored here rather than added.
            If _valueAry.Contains(obj) Then
                _colorForeAry.Item(_valueAry.IndexOf(obj)) = fcolor
                _colorBackAry.Item(_valueAry.IndexOf(obj)) = bcolor
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, _
    ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, _
    ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, _
    ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
        Dim newForeBrush As Brush = Nothing
        Dim newBackBrush As Brush = Nothing
        Try
            Dim obj As Object = GetColumnValueAtRow(source, rowNum) '取得欄位值
            ' Null and DBNull cells keep the brushes the grid passed in.
            If Not (obj Is Nothing Or IsDBNull(obj)) Then
                If _valueAry.Contains(obj) Then
                    If Not (IsNothing(_colorForeAry.Item(_valueAry.IndexOf(obj)))) Then
                        newForeBrush = New SolidBrush(_colorForeAry.Item(_valueAry.IndexOf(obj)))  '設定前景色
                        foreBrush = newForeBrush
                    End If
                    If Not (IsNothing(_colorBackAry.Item(_valueAry.IndexOf(obj)))) Then
                        newBackBrush = New SolidBrush(_colorBackAry.Item(_valueAry.IndexOf(obj)))  '設定背景色
                        backBrush = newBackBrush
                    End If
                End If
            End If
            MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
        Catch ex As Exception
            Throw ex
        Finally
            ' Only brushes created in this call are disposed, whether or not painting threw; the
            ' caller's brushes are left alone.
            If Not newForeBrush Is Nothing Then newForeBrush.Dispose()
            If Not newBackBrush Is Nothing Then newBackBrush.Dispose()
        End Try
    End Sub
End Class
