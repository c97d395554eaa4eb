' Lets the user pick a folder from a drive-and-directory tree. On load, one root node is added per
' drive, with an icon chosen by drive type and a blank child so it shows an expand marker.
' Expanding a node that still holds only that blank child replaces it with the node's
' subdirectories, so folders are read one level at a time. A double-click copies the selected
' node's path into the text box, and OK stores that text in strDir and closes the form.
Imports System.IO
Imports Scripting

Public Class ClsITZ015
   Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナーで生成されたコード "

   Public Sub New()
      MyBase.New()

      'この呼び出しは、Windows フォーム デザイナーで必要です。
      InitializeComponent()

      'InitializeComponent() 呼び出しの後で初期化を追加します。
      '画面サイズの自動調整
      Me.StartPosition = FormStartPosition.CenterScreen

   End Sub

#End Region

    ''' <summary>
    ''' Stays empty unless OK is clicked; it then holds whatever the text box contains.
    ''' </summary>
    Public strDir As String = String.Empty

   Private Sub ClsITZ015_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Dim Fsys As New FileSystemObject
      Dim acDrv As Scripting.Drive
      Dim astrDrive() As String

      Try
         astrDrive = System.IO.Directory.GetLogicalDrives()

         For Each acDrv In Fsys.Drives
            Dim Root As New TreeNode

            'ドライブごとにアイコンの設定をする
            Select Case acDrv.DriveType
               Case DriveTypeConst.Fixed
                  Root.ImageIndex = 0
                  Root.SelectedImageIndex = 0
               Case DriveTypeConst.Removable
                  Root.ImageIndex = 1
                  Root.SelectedImageIndex = 1
               Case DriveTypeConst.CDRom
                  Root.ImageIndex = 2
                  Root.SelectedImageIndex = 2
               Case DriveTypeConst.Remote
                  Root.ImageIndex = 3
                  Root.SelectedImageIndex = 3
               ' Other drive types keep the node's default image settings.
               Case Else

            End Select

            Root.Text = acDrv.Path.ToString
            trrExplr.Nodes.Add(Root)
            ' This blank child lets the drive show an expand marker before its folders are read.
            Root.Nodes.Add("")
            Root = Nothing
         Next
      Catch ex As Exception
               MsgBox("Cannot create initial node:" & ex.ToString())
      End Try

   End Sub

   Private Sub trrExplr_BeforeExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trrExplr.BeforeExpand

      Try
         ' A lone blank child marks a node not yet filled, so each node is enumerated only once.
         If e.Node.GetNodeCount(False) = 1 And e.Node.Nodes.Item(0).Text = "" Then
            e.Node.Nodes(0).Remove()

            EnumerateChildren(e.Node)
         End If
      Catch eException As Exception
         MsgBox("Unable to expand " & e.Node.FullPath & ":" & eException.ToString())
      End Try

   End Sub

   Private Sub EnumerateChildren(ByVal Parent As TreeNode)

      Dim diChild As DirectoryInfo

      ' FullPath joins node texts with the tree's separator, so a root "C:" under a folder
      ' "Windows" gives "C:\Windows\".
      Dim dirTest As New DirectoryInfo(Parent.FullPath & "\")

      Try
         For Each diChild In dirTest.GetDirectories()
            Dim Leaf As New TreeNode
            Leaf.Text = diChild.Name
            Leaf.ImageIndex = 4
            Leaf.SelectedImageIndex = 5
            Parent.Nodes.Add(Leaf)
            Leaf.Nodes.Add("")
         Next
         '、フォルダだけを取得している
      Catch ex As Exception
         '無効な値が検出されました例外が出るが対策はなし
      End Try

   End Sub

   Private Sub trrExplr_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles trrExplr.DoubleClick

      txtPath.Text = trrExplr.SelectedNode.FullPath.ToString()

   End Sub

   Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

      strDir = txtPath.Text
      Me.Close()

   End Sub
End Class
