''' <summary>
''' 起動 (069 から bin2\DataDeleteTool.exe): インストールフォルダ = exe フォルダの親
''' </summary>
Module StartUp
    <STAThread()> _
    Sub Main()
        Application.Run(New FrmMain(System.IO.Directory.GetParent(Application.StartupPath).FullName))
    End Sub
End Module
