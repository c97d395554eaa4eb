' Builds BMS13 invoice data while optionally showing a progress display. ClaimCreate first loads
' and checks the invoice settings through clsClaimCreateInfo, and stops early if they fail or are
' switched off. Marker files in the XML directory then decide whether a display is shown and which
' kind: an external IT2newDisp.exe process, signalled by a run file in the work directory, or a
' clsThreadDisplay in this process. After clsDBControl creates the data, the Finally block closes
' whichever display was opened.
Imports IT2ShareInfo
Imports System.Windows.Forms

Public Class clsClaimCreate

    Private info As New clsShareInfo         '共有情報
    ''' <summary>
    ''' Marker file created in the work directory before the external display starts, and deleted in
    ''' Finally to signal the end.
    ''' </summary>
    Private Const RunCrs As String = "\RunCrs"
    Private Const NewDispExe As String = "\IT2newDisp.exe"
    ''' <summary>
    ''' If this file exists in the XML directory, no display is shown. If NewDisplayFile exists, the
    ''' external process display is used instead of clsThreadDisplay.
    ''' </summary>
    Private Const NonDisplayFile As String = "NonDisplay.xml"
    Private Const NewDisplayFile As String = "\NewDisplay.xml"

    '*------------------------------------------------------------------------------*
    '*   機能：BMS13請求書作成の初期設定を行う。                                   *
    '*                                                                              *  
    '*   引数：                                                                     *
    '*      I ：ShareInfo     共有情報                                              *
    '*------------------------------------------------------------------------------*
    Public Sub New(ByVal ShareInfo As clsShareInfo)

        info = ShareInfo

    End Sub

    ''' <summary>
    ''' Returns False when the settings fail or an exception occurs. Returns True when the feature
    ''' is switched off or the invoice data is created.
    ''' </summary>
    Public Function ClaimCreate() As Boolean

        Dim dd As clsThreadDisplay

        ' Both flags start True, and the Finally block reads them to choose which display to
        ' close.
        Dim Display As Boolean = True
        Dim NewDisp As Boolean = True
        Try

            Dim ClaimCreateInfo As New clsClaimCreateInfo(info)
            Dim DBControl As New clsDBControl(ClaimCreateInfo)

            If ClaimCreateInfo.GetSettingInfo() = False Then
                '請求書作成基本設定が失敗したとき
                Return False
            End If
            If ClaimCreateInfo.SettingCheck() = False Then
                '請求書作成基本設定が失敗したとき
                Return False
            End If

            If ClaimCreateInfo.USED = False Then
                '請求書作成使いませんに設定されているとき
                Return True
            End If


            If System.IO.File.Exists(info.DIR_XML & NonDisplayFile) Then
                Display = False
            End If
            If System.IO.File.Exists(info.DIR_XML & NewDisplayFile) Then
                NewDisp = False
            End If

            '=================================
            '画面表示
            '非表示のファイルがない時のみ
            If Display Then
                If Not NewDisp Then
                    ' A launch failure is ignored, so invoice creation still runs without a
                    ' display.
                    Try
                        '非表示フラグ用のファイルを作成する(\WK\runcrs)
                        Call createRunFile(info.DIR_WK & RunCrs)
                        'プロセスが起動する
                        Using DispProc As System.Diagnostics.Process = System.Diagnostics.Process.Start(info.DIR_BIN_NEW & NewDispExe, "2")
                        End Using
                        Exit Try
                    Catch ex As Exception
                        Exit Try
                    End Try
                Else
                    dd = New clsThreadDisplay()
                    dd.DisplayStartProc()
                End If
            End If

            DBControl.CreateInvoiceData()

            Return True
        Catch ex As Exception
            '処理エラー
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
            Return False 'それ以外
        Finally
            ' Errors while closing the display are swallowed, so the value already returned is
            ' kept.
            Try
                If Display Then
                    If Not NewDisp Then
                        Call System.IO.File.Delete(info.DIR_WK & RunCrs)
                    Else
                        dd.DisplayEndProc()
                    End If

                End If
            Catch ex As Exception
            End Try
            ' Processes pending window messages before control returns to the caller.
            Call Application.DoEvents()
        End Try

    End Function


    Private Sub createRunFile(ByVal FilePath As String)

        Try

            Using MyFile As System.IO.FileStream = System.IO.File.Create(FilePath)

            End Using

        Catch ex As Exception

        End Try

    End Sub
End Class
