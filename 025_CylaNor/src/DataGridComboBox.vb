''' <summary>
''' Suppresses key-up messages (WM_KEYUP, 0x101) so the base ComboBox never processes them, and
''' translates between the DisplayMember and ValueMember columns of a DataView data source; each
''' lookup scans rows in order, returns the first match by Object.Equals, and yields DBNull.Value
''' when no row matches.
''' </summary>
Public Class DataGridComboBox
    Inherits System.Windows.Forms.ComboBox
    Dim WM_KEYUP As Integer = &H101
    Protected Overrides Sub WndProc(ByRef theMessage As System.Windows.Forms.Message)
        If theMessage.Msg <> WM_KEYUP Then
            MyBase.WndProc(theMessage)
        End If
    End Sub

    Public Function FindValueMember(ByVal display As Object) As Object
        Dim dv As DataView = DataSource
        For i As Integer = 0 To dv.Count - 1
            If display.Equals(dv.Item(i)(Me.DisplayMember)) Then
                Return dv.Item(i)(Me.ValueMember)
            End If
        Next
        Return System.DBNull.Value
    End Function
    Public Function FindDisplayMember(ByVal value As Object) As Object
        Dim dv As DataView = DataSource
        For i As Integer = 0 To dv.Count - 1
            If value.Equals(dv.Item(i)(Me.ValueMember)) Then
                Return dv.Item(i)(Me.DisplayMember)
            End If
        Next
        Return System.DBNull.Value
    End Function
End Class
