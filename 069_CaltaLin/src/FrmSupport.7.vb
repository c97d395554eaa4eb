' Looks up the chain chosen in a combo box, reads that chain's XML settings file and shows its
' endpoint URL in a label. It also converts loosely typed values to Decimal. The label is cleared
' first, so any early return leaves it blank.
Imports System.IO
Imports IT2Compress
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Data
Partial Public Class FrmSupport
    Inherits System.Windows.Forms.Form

#Region "変数宣言"
#End Region

    ''' <summary>
    ''' チェーン分配URL確認コンボ選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>選択したチェーンのURL確認</remarks>
    Private Sub cboChainForURL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChainForURL.SelectedIndexChanged
        Try
            Dim strChain As String = String.Empty
            Dim strXmlPath As String = String.Empty
            Dim ds As New DataSet

            lblURL.Text = String.Empty

            ' A Nothing or blank selection stops here with the label empty.
            If IsNothing(cboChainForURL.SelectedItem) OrElse GetStringItem(cboChainForURL.SelectedItem) = String.Empty Then Return

            ' The CodeListValue result at index 0 becomes the folder name under conf.
            strChain = CodeListValue(GetStringItem(cboChainForURL.SelectedItem), 0)

            strXmlPath = System.IO.Path.Combine(strMyPath, "conf\" & strChain & "\CommunicationNeo.Xml")
            ' A missing file is not treated as an error.
            If Not System.IO.File.Exists(strXmlPath) Then Return

            ds.ReadXml(strXmlPath)
            ' Only the first row is read; a missing table, column or row throws and is reported by
            ' the message box below.
            lblURL.Text = ds.Tables("CHAIN_INFO").Rows(0)("ENDPOINT_URL").ToString

            ds.Dispose()
            ds = Nothing

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "接続先URL確認")
        End Try
    End Sub

    Private Function GetDecimalItem(ByVal obj As Object) As Decimal
        Try
            Dim sgn As Decimal = 0D
            ' DBNull, unparsable text such as "abc" and conversion errors all give 0, so zero
            ' can't be told apart from bad input; "12.5" gives 12.5.
            If IsDBNull(obj) Then Return 0D

            If Decimal.TryParse(CStr(obj), sgn) Then
                Return sgn
            Else
                Return 0D
            End If
        Catch ex As Exception
            Return 0D
        End Try
    End Function

End Class
