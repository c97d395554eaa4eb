' Lists the history of past sends and sends a chosen file. The history is kept in an XML file and
' shown ten rows per page. On request, the chosen file is copied into the work folder, the copy is
' imported inside a database transaction, and the original is sent through the communication
' component; the transaction is committed only when both steps succeed. On load, the controls are
' built from the screen definition XML, then SearchButtonClick reads the history into
' ResultListDs, binds it and orders it into ListDataDataRowAry, which setPaging and setListShow
' page through. After a successful send, a history row is appended, the file path is saved to the
' settings XML for the next start, and the list is reloaded.
Option Strict Off
Option Explicit On 

Imports System.Windows.Forms
Imports System.ComponentModel
Imports WeldeVio.IT2EXHashTable
Imports WeldeVio.IT2EXCtextBox
Imports IT2ShareInfo.clsShareInfo
Imports ZenmeRa.clsDBEngineCtl
Imports GarleDex.clsScreenCtl
Imports WeldeVio.clsCommon
Imports WeldeVio.ClsFuncMathematics
Imports WeldeVio.clsGeneralXml

Public Class FrmOrderObmebexUpload
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Session information passed in by the caller; it supplies the DB engine, the chain and user
    ''' codes, and the conf, work and MDB folders used throughout this form.
    ''' </summary>
    Private Info As IT2ShareInfo.clsShareInfo
    Private scr As GarleDex.clsScreenCtl
    Private dbeCtl As ZenmeRa.clsDBEngineCtl

    '各クラス共通
    'DISPLAY_IDはコントロール定義xml
    'DISPLAY_NAMEはxmlで定義されたタイトル
    Private DISPLAY_ID As String = "DISP_FrmOrderObmebexUpload"
    Private DISPLAY_NAME As String = "FrmOrderObmebexUpload"

    ' == １覧リストの明細行を格納するDataRow型配列 ==
    Private ListDataDataRowAry() As DataRow
    ' == 初期検索条件を格納するためのHashTable ==
    Private ListWHash As WeldeVio.IT2EXHashTable
    ' == 明細行コントロール制御済フラグ ==
    Private DetailCtlFlg As Boolean = False

    ''' <summary>
    ''' Settings file in the chain conf folder holding the last used file path, keyed by DISPLAY_ID
    ''' and FILE_PATH.
    ''' </summary>
    Private SettingGnFileName As String = "GN_ORDER_OBMEBEX_UPLOAD_SETTING.xml"
    ''' <summary>
    ''' Send history file, read from and written to Info.DIR_MDB by getResultXML and setResultXML.
    ''' </summary>
    Private strResultXMLFileName As String = "CK_OBMEBEX_RESULT.xml"
    ''' <summary>
    ''' Holds the send history; its first table is what grpList binds to and what setResultXML
    ''' appends to.
    ''' </summary>
    Private ResultListDs As DataSet

    ''' <summary>
    ''' Assigned only by the constructor that takes a clsShareInfo.
    ''' </summary>
    Private SettingGnFilePath As String

    ''' <summary>
    ''' Recreated on every read or write of the settings file, so it holds whichever file state was
    ''' loaded last.
    ''' </summary>
    Public SettingGn As WeldeVio.clsGeneralXml

    Private prtOut As SelsaRex.clsPrintOutProc


#Region " Windows フォーム デザイナで生成されたコード "

	''' <summary>
	''' Parameterless constructor: fills Info with fixed codes and a conf folder relative to the
	''' working folder, and leaves SettingGnFilePath and prtOut unset.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()

        '-------------------------------------------
        'デバッグ時用コンストラクタ
        Info = New IT2ShareInfo.clsShareInfo
        Info.CHAIN_CODE = "9999999999999" 'チェーン"0000000000000"（いずれ摩りかえる）
        Info.USER_CODE = "9999999999999" '店"0000000000000"（いずれ摩りかえる）
        Info.DIR_CHAIN_XML = "..\conf\" & "9999999999999" & "\"   '実行フォルダ配下のconf下にコントロール定義xmlが存在する前提
        '-------------------------------------------

	End Sub

    ''' <summary>
    ''' Normal constructor: keeps the caller's Info and derives the settings file path from its conf
    ''' folder.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Info = paraInfo

        '汎用設定マスタファイルのフルパス
        SettingGnFilePath = IO.Path.Combine(Info.DIR_CHAIN_XML, SettingGnFileName)

        prtOut = New SelsaRex.clsPrintOutProc(Info)

    End Sub
#End Region

#Region " OnLoadイベントオーバーライド "
    '-----------------------------------------------------------------------
    '機能：OnLoadイベント
    '引数：なし
    '　　：
    '戻値：なし
    '　　：
    '機能：画面起動時に呼ばれる
    '-----------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '明細行データの取得
        MakeInitDisplay()
    End Sub
#End Region

#Region " MakeInitDisplayメソッド "
    '-----------------------------------------------------------------------
    '機能：画面初期表示
    '引数：なし
    '　　：
    '戻値：なし
    '　　：
    '機能：画面初期表示をする
    '-----------------------------------------------------------------------
    Private Sub MakeInitDisplay()
        ' scr must be created and initScreen must run before SearchButtonClick, because binding
        ' and paging go through scr; any failure shows the error and disposes the form.
        Try
            '== 画面初期化処理共通クラスインスタンス化 ==
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            '== 初期画面表示処理実行 ==
            scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            '== タイトルをコントロール定義xmlから設定 ==
            Me.Text = scr.getMyTitle

            'グループボックス設定
            scr.setGroupBoxAllObjectProperty(grpList)
            scr.setGroupBoxAllObjectProperty(grpFileOut, False)
            '単一オブジェクトプロパティ設定
            setSingleObjectProperty()


            '== 一覧明細分の検索処理呼び出し ==
            SearchButtonClick()

            ' Restores the path saved by the last successful send; it stays empty or Nothing when
            ' the settings file cannot be read.
            txtFilePath.Text = getFilePathRec()

            Info.setProcHistory(Me.Text, "画面開始")

        Catch e As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & e.Message & vbCrLf & e.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub
#End Region

#Region " setSingleObjectPropertyメソッド "
    '-----------------------------------------------------------------------
    '機能：単一コントロールプロパティ設定処理
    '引数：なし
    '戻値：なし
    '機能：動的にコントロールの設定を変更する場合の処理をここに記述する
    '-----------------------------------------------------------------------
    Private Sub setSingleObjectProperty()

    End Sub
#End Region

#Region " setListShowメソッド "
    '-----------------------------------------------------------------------
    '機能：一覧明細分データバインド処理
    '引数：なし
    '戻値：なし
    '　　：
    '機能：
    '-----------------------------------------------------------------------
    Private Sub setListShow(ByVal TopDataRowNo As Integer, Optional ByVal StartFlg As Boolean = False)
        Try
            ' TopDataRowNo is the array index of the first row shown, that is (page - 1) * 10. The
            ' visible row count passed next is Length minus that offset, so 23 rows on page 3
            ' gives 23 - 20 = 3 rows shown, with the rest hidden.
            scr.setGroupObjectDataBind(grpList.Name, ListDataDataRowAry, TopDataRowNo)
            '該当データがない場合、空白行を隠す
            scr.setGroupObjectVisibleFlase( _
                  grpList.Name _
                  , CInt(CDec(ListDataDataRowAry.Length) - ((CDec(Me.txtPageNow.ValueText) - 1D) * 10D)))
            ' Callers pass StartFlg = True on the initial and reload display, so the no-data
            ' message appears only when paging.
            If StartFlg = False Then
                If ListDataDataRowAry.Length = 0 Then
                    MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                End If
            End If

        Catch e As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & e.Message & vbCrLf & e.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region " OnClosingイベントオーバーライド "
    '-----------------------------------------------------------------------
    '機能：OnClosingイベント
    '引数：e as CancelEventArgs
    '　　：e.Cancel = TrueならClosingイベントをキャンセル
    '戻値：なし
    '　　：
    '機能：フォームが閉じられる時に呼ばれる
    '-----------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        ' Records the screen end in the process history, matching the start entry written on load.
        Info.setProcHistory(Me.Text, "画面終了")
    End Sub
#End Region

#Region " OnClosedイベントオーバーライド "
    '-----------------------------------------------------------------------
    '機能：OnClosedイベント
    '引数：なし
    '　　：
    '戻値：なし
    '　　：
    '機能：フォームが閉じられた時に呼ばれる
    '-----------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
    End Sub
#End Region

#Region " ctlToolBarボタン押下処理 Exit "
    '-----------------------------------------------------------------------
    '機能：終了　ツールバーボタン押下処理
    '引数：sender, ToolBarButtonClickEventArgs
    '戻値：なし
    '　　：
    '機能：フォームを閉じる
    '-----------------------------------------------------------------------
    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        Me.Close()
    End Sub
#End Region

#Region " SearchButtonClickメソッド "
    '-----------------------------------------------------------------------
    '機能：明細部取得処理
    '引数：
    '戻値：なし
    '　　：
    '機能：SQLの実行を司る主ロジックはここに集約する
    '　　：データバインド項目はコントロール定義にも定義すること
    '-----------------------------------------------------------------------
    Private Sub SearchButtonClick()
        ' Order matters: the history must be read and bound before the row array is built, and the
        ' array must exist before setPaging and setListShow use its Length.
        Try
            '== 各Select実行元の条件設定処理 実行 ＆ 明細行の取得
            Dim WhereString As New WeldeVio.IT2EXHashTable

            ' Replaces ResultListDs each time, so a reload after a send picks up the row just
            ' written.
            getResultXML()
            '== 各コントロールとDB項目とのデータバインド処理 ==
            '== 上記で取得したリクエストの配列をココでバインドする ==
            scr.setGroupDBDataSet(ResultListDs, grpList.Name.ToUpper)

            '他のSelect文で使用するWHERE条件 DataSet内のデータをもとに生成する
            makeWhereAddCombo()

            '明細行データの表示処理
            setPaging()
            ' Always starts from the first row, matching the page reset in setPaging.
            setListShow(0, True)

        Catch e As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & e.Message & vbCrLf & e.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub
#End Region

#Region " makeWhereAddComboメソッド "
    Private Sub makeWhereAddCombo()
        Try
            ' ListDataDataRowAry is not assigned anywhere else in this form; this call is what
            ' supplies it. The send time is stored as a fixed-width, zero-padded string, so the
            ' descending text sort puts the newest sends first.
            scr.getGroupDBDataRowArray(ListDataDataRowAry, Me.grpList.Name, "CKOL_SHIPSEND_DATE desc")

        Catch e As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & e.Message & vbCrLf & e.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region " setPagingメソッド "
    '-----------------------------------------------------------------------
    '機能：ページング機能設定処理
    '引数：なし
    '戻値：なし
    '機能：
    '-----------------------------------------------------------------------
    Private Sub setPaging()
        Try
            ' More than 10 rows means more than one page. With 10 or fewer rows, all paging
            ' controls are hidden and the page stays at 1.
            If ListDataDataRowAry.Length > 10 Then
                Dim workRoundUp As New WeldeVio.ClsFuncMathematics
                ' Length / 10 is passed here, for example 2.3 for 23 rows. The result is stored as
                ' the last page number that picNext_Click compares against.
                Me.txtPageMax.ValueText = workRoundUp.RoundUp(CDec(ListDataDataRowAry.Length / 10), 0)
                Me.txtPageNow.ValueText = 1

                Me.txtPageMax.Visible = True
                Me.txtPageNow.Visible = True
                Me.lblPaging.Visible = True
                ' Previous is hidden on the first page; Next is shown because at least 11 rows
                ' exist.
                Me.picBefore.Visible = False
                Me.picNext.Visible = True

            Else
                Me.txtPageNow.ValueText = 1
                Me.txtPageMax.Visible = False
                Me.txtPageNow.Visible = False
                Me.lblPaging.Visible = False
                Me.picBefore.Visible = False
                Me.picNext.Visible = False
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region " picBefore_Clickイベントハンドラ "
    '-----------------------------------------------------------------------
    '機能：前のページへ クリックイベントハンドラ
    '引数：なし
    '戻値：なし
    '機能：
    '-----------------------------------------------------------------------
    Private Sub picBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBefore.Click
        Try
            ' Previous is only visible from page 2 upward, so the page stays at 1 or above.
            Me.txtPageNow.ValueText -= 1

            ' Reaching page 1 hides Previous; Next is always shown again because moving back
            ' leaves a later page.
            If Me.txtPageNow.ValueText <= 1 Then
                picBefore.Visible = False
                Me.picNext.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If

            ' Converts the page to the first row index: page 2 gives (2 - 1) * 10 = 10.
            setListShow(CInt((CDec(Me.txtPageNow.ValueText) - 1D) * 10D))

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region " picNext_Clickイベントハンドラ "
    '-----------------------------------------------------------------------
    '機能：次のページへ クリックイベントハンドラ
    '引数：なし
    '戻値：なし
    '機能：
    '-----------------------------------------------------------------------
    Private Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try
            ' Next is only visible below the last page, so the page does not pass txtPageMax.
            Me.txtPageNow.ValueText += 1

            ' On the last page Next is hidden; Previous is shown since the page is at least 2
            ' here.
            If Me.txtPageNow.ValueText >= Me.txtPageMax.ValueText Then
                Me.picNext.Visible = False
                picBefore.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If
            setListShow(CInt((CDec(Me.txtPageNow.ValueText) - 1D) * 10D))


        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region " DrItem2Stringメソッド "
    '-----------------------------------------------------------------------
    '機能：DBNullの判定を行いStringにして返す
    '引数：obj   オブジェクト DataRowの項目の内容を渡す
    '戻値：String
    '　　：
    '機能：検索対象オブジェクトがDBNullの場合、Stringに変換できないため
    '　　：ここで""に変換してstringで返す
    '-----------------------------------------------------------------------
    Private Function DrItem2String(ByVal obj As Object) As String
        Try
            ' Both DBNull and Nothing map to an empty string, so CStr only sees real values.
            If IsDBNull(obj) Then
                Return ""
            End If
            If IsNothing(obj) Then
                Return ""
            End If

            Return CStr(obj)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
#End Region

#Region " setFilePathRecメソッド "
    Private Sub setFilePathRec(ByVal strFilePath As String)
        Try
            ' A write failure does not affect the send, which has already been committed by the
            ' time this runs.
            SettingGn = New WeldeVio.clsGeneralXml(SettingGnFilePath)

            ' If the file cannot be opened for writing, the path is silently not saved.
            If SettingGn.initWriteXml = False Then
                Exit Sub
            End If

            ' Uses the same section and key that getFilePathRec reads.
            SettingGn.setEditValue(DISPLAY_ID, "FILE_PATH", strFilePath)

            SettingGn.xmlFileMake()

        Catch e As Exception
            MsgBox("ファイルパスの保存に失敗しました。" & vbCrLf & "ファイルの送信処理には影響は有りませんので、処理を続行してください。", MsgBoxStyle.Information, Me.Text)
        End Try

    End Sub
#End Region

#Region " getFilePathRecメソッド "
    Private Function getFilePathRec() As String
        Try
            SettingGn = New WeldeVio.clsGeneralXml(SettingGnFilePath)

            ' Exit Function here returns Nothing, which is then assigned to the text box.
            If SettingGn.initReadXml() = False Then
                Exit Function
            End If

            Return SettingGn.getValue(DISPLAY_ID, "FILE_PATH")

        Catch e As Exception
            Return ""
        End Try
    End Function
#End Region


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Anything but Yes cancels before any file is touched.
            If MsgBox("大車輪連携ファイルを送信します。" & vbCrLf & "よろしいですか", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            Fileout()

        Catch ex As Exception
            MsgBox("ファイル送信処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Private Sub Fileout()
        Dim inputManager As PrivoLia.clsFixedFileInput

        Try
            ' checkFilePath shows its own message, so nothing more is reported here.
            If checkFilePath() = False Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ' The work copy under the fixed name CKSASN is overwritten on each send; only this
            ' copy is imported, while the original path is what gets sent.
            System.IO.File.Copy(txtFilePath.Text, System.IO.Path.Combine(Info.DIR_WK, "CKSASN"), True)

            Try
                inputManager = New PrivoLia.clsFixedFileInput(Info.DBECTL, _
                                                                Info.CHAIN_CODE, _
                                                                Info.USER_CODE, _
                                                                Info.DIR_CHAIN_XML, _
                                                                Info.HISTORY_OBJECT)

                ' A nonzero result means the import failed; this exit does not commit or roll
                ' back.
                If inputManager.InputFileForCKFile(System.IO.Path.Combine(Info.DIR_WK, "CKSASN")) <> 0 Then
                    MsgBox("ファイルの取り込みに失敗しました", MsgBoxStyle.Critical, Me.Text)
                    Exit Sub
                End If

            Catch ex As Exception
                MsgBox("ファイルの入力処理でエラーが発生しました。" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End Try

            Try
                Dim comInfo As New DranoVel.clsCommunicationInfo
                Dim comCtl As New DranoVel.clsCommunicationProcMain(Info.DIR_CHAIN_XML, _
                                                                            Info.CHAIN_CODE, _
                                                                            Info.CHAIN_NAME, _
                                                                            Info.USER_CODE, _
                                                                            Info.USER_NAME, _
                                                                            Info.HISTORY_DBCTL_OBJECT)

                ' Sets up a send of type CKA. R_PROC_ERR_FLG = False is treated as failure here
                ' and after SendCommunication, with R_PROC_ERR_MSG shown.
                comInfo = comCtl.initComm("SND", "CKA")

                If comInfo.R_PROC_ERR_FLG = False Then
                    MsgBox(comInfo.R_PROC_ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                    GoTo RollBack
                End If

                ' Sends the file the user chose, not the work copy.
                comInfo = comCtl.SendCommunication(txtFilePath.Text, False)

                If comInfo.R_PROC_ERR_FLG = False Then
                    MsgBox(comInfo.R_PROC_ERR_MSG, MsgBoxStyle.Exclamation, Me.Text)
                    GoTo RollBack
                End If

            Catch ex As Exception
                ' An exception during communication is not shown; it goes straight to rollback and
                ' the generic failure message.
                GoTo RollBack
            End Try

            ' Commit happens only after both the import and the send succeeded, so the imported
            ' data and the sent file stay in step.
            inputManager.engine.engineTransCommit()

            ' The history row stores the work copy's size in bytes as a string, together with the
            ' current time.
            setResultXML(CStr(New IO.FileInfo(System.IO.Path.Combine(Info.DIR_WK, "CKSASN")).Length))

            setFilePathRec(txtFilePath.Text)

            ' Reloads the list so the new history row appears; an error there disposes the form.
            SearchButtonClick()

            MsgBox("ファイル送信処理が完了しました", MsgBoxStyle.Information, Me.Text)
            Exit Sub


RollBack:
            Try
                ' Rollback errors are ignored so that the failure message still appears.
                inputManager.engine.engineTransRollBack()
            Catch ex As Exception

            End Try
            MsgBox("ファイルの送信処理に失敗しました", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub


        Catch ex As Exception
            ' Rolls back on any unexpected error, then rethrows so Button1_Click shows the
            ' details; Finally still resets the cursor, as it also does on every Exit Sub above.
            Try
                inputManager.engine.engineTransRollBack()
            Catch ex2 As Exception

            End Try
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Function checkFilePath() As Boolean
        Try
            ' Empty input is reported before the path functions run.
            If Me.txtFilePath.Text = String.Empty Then
                MsgBox("ファイルパスが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' A bare file name has an empty directory name, which Directory.Exists rejects, so
            ' such input stops here. Invalid path characters throw instead, and the exception goes
            ' back to Fileout.
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Me.txtFilePath.Text)) = False Then
                MsgBox("入力されたファイルパスはディレクトリが存在しません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' Both checks passing means the copy in Fileout has an existing source.
            If System.IO.File.Exists(Me.txtFilePath.Text) = False Then
                MsgBox("入力されたファイルパスは存在しません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' The dialog starts in the current file's folder when that folder exists, otherwise at
            ' the drive root.
            If Me.txtFilePath.Text <> String.Empty Then
                If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Me.txtFilePath.Text)) = True Then
                    Me.OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(Me.txtFilePath.Text)
                    Me.OpenFileDialog1.FileName = Me.txtFilePath.Text
                Else
                    Me.OpenFileDialog1.InitialDirectory = "C:\"
                End If
            Else
                Me.OpenFileDialog1.InitialDirectory = "C:\"
            End If

            ' The text box changes only when the user confirms a file name.
            If Me.OpenFileDialog1.ShowDialog() = DialogResult.OK AndAlso Me.OpenFileDialog1.FileName <> String.Empty Then
                Me.txtFilePath.Text = Me.OpenFileDialog1.FileName
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub


    Private Sub getResultXML()
        Try
            ' With no history file yet, an empty table is built with the two columns that
            ' setResultXML fills, so the first append works.
            If System.IO.File.Exists(System.IO.Path.Combine(Info.DIR_MDB, strResultXMLFileName)) = False Then
                ResultListDs = New DataSet

                Dim tmpDt As New DataTable

                ' These columns are added without a type, so they hold strings, as columns read
                ' back by ReadXml without a schema do too.
                tmpDt.Columns.Add("CKOL_SHIPSEND_DATE")

                tmpDt.Columns.Add("CKOL_EXTRA_NUM3")

                ResultListDs.Tables.Add(tmpDt)

            Else
                ResultListDs = New DataSet

                ' The first table in the file becomes Tables(0), which setResultXML appends to.
                ResultListDs.ReadXml(System.IO.Path.Combine(Info.DIR_MDB, strResultXMLFileName))
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub setResultXML(ByVal longFileSize As String)
        Try
            Dim tmpDr As DataRow
            tmpDr = ResultListDs.Tables(0).NewRow

            ' The zero-padded fixed format keeps text sorting in time order for the descending
            ' sort in makeWhereAddCombo.
            tmpDr("CKOL_SHIPSEND_DATE") = Format(Now, "yyyy-MM-dd HH:mm:ss")
            tmpDr("CKOL_EXTRA_NUM3") = longFileSize


            ResultListDs.Tables(0).Rows.Add(tmpDr)

            ' Caps the history at 20 rows: adding a 21st removes the first row in the table, which
            ' is the earliest one appended.
            If ResultListDs.Tables(0).Rows.Count > 20 Then
                ResultListDs.Tables(0).Rows.RemoveAt(0)
            End If

            ' The whole data set is rewritten each time, so the file always matches the capped
            ' table.
            ResultListDs.WriteXml(System.IO.Path.Combine(Info.DIR_MDB, strResultXMLFileName))

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
